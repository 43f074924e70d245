Option Strict Off
Option Explicit On

Partial Public Class FPDCLASSck

#Region "基FD024F3続入1"

    '      【   機能   】  基FD024F3続の入力制御チェック
    '      【 戻り値 】  True:正常       False:エラー

    Public Function 基FD024F3続入1(ByVal gINDX As Integer, ByVal gNO1 As Integer, ByVal gNO2 As Integer, ByVal gNO3 As Integer, ByVal gNO4 As Integer, ByVal gNO5 As Integer) As Boolean
        ' Exit Function returns the Boolean default, False, so a missing 入力WK is the only path
        ' that gives False; every other failure throws.
        Dim WW_RESULT As Boolean = False
        Try
            If 入力WK Is Nothing Then
                WW_RESULT = False
                Exit Function
            End If
            '下記は任意に作成しています
            Dim WW_SQLtxt As String = ""
            ' 入力WK is indexed as (column, row), so this walks rows along the second dimension.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1

                ' The first row whose column 0 is Nothing or empty ends the scan, and filled rows
                ' after it are ignored.
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then Exit For
                Dim WYEAR As String = 入力WK(21, i)
                ' Column 21 holds the year as yyyyMMdd digits, so "20240401" becomes "2024/04/01".
                ' A value shorter than eight characters makes Substring throw, and the wrapped
                ' exception ends the method.
                Dim WDATE As String = Replace(WYEAR.Substring(0, 4) & "/" & WYEAR.Substring(4, 2) & "/" & WYEAR.Substring(6, 2), "'", "''")
                Dim WW_TCD As String = 入力WK(22, i)
                Dim WW_HCD As String = 入力WK(23, i)
                ' A row is used only when its kind code is "4F7", its column 24 equals one of the
                ' five gNO values, and ワーク参照2 returns 1 for its year, prefecture and insurer. With
                ' Option Strict Off, column 24 is compared to the integers as a number, so "05"
                ' matches 5 and non-numeric text throws. And does not short-circuit, so ワーク参照2 is
                ' called for every row. If two gNO values are equal, a matching row runs both
                ' statements below.
                If 入力WK(25, i) = "4F7" And (入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2 Or 入力WK(24, i) = gNO3 Or 入力WK(24, i) = gNO4 Or 入力WK(24, i) = gNO5) And
                        ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                    Dim WW_PTNO$ = ""
                    ' WW_PTNO is the separator. It is empty before the first SET item and ","
                    ' after it, so every later assignment is comma-prefixed.
                    WW_PTNO = ""
                    WW_SQLtxt = ""
                    ' The first statement targets 様式24HF03N. A gNO1 row fills H010, H071, H078,
                    ' H079 and H080, and a gNO3 row fills H081, H088, H089 and H090. Each column
                    ' name gets gINDX as two digits, so gINDX 3 gives H01003.
                    WW_SQLtxt += "UPDATE 様式24HF03N"
                    WW_SQLtxt += "   SET "
                    If 入力WK(24, i) = gNO1 Then
                        ' H010 takes column 1 as quoted text with apostrophes doubled. The other
                        ' assignments take columns 2 to 5 as numbers.
                        WW_SQLtxt += WW_PTNO + "H010" & gINDX.ToString("00") & " = '" & Replace(入力WK(1, i), "'", "''") & "'"
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        ' SQL数値_196 throws on a non-numeric cell. This ends the loop partway, so
                        ' statements already sent for earlier rows have run.
                        WW_SQLtxt += WW_PTNO + "H071" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(2, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WW_SQLtxt += WW_PTNO + "H078" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(3, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WW_SQLtxt += WW_PTNO + "H079" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(4, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WW_SQLtxt += WW_PTNO + "H080" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(5, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        WW_SQLtxt += WW_PTNO + "H081" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(2, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        WW_SQLtxt += WW_PTNO + "H088" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(3, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        WW_SQLtxt += WW_PTNO + "H089" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(4, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        WW_SQLtxt += WW_PTNO + "H090" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(5, i))
                        WW_PTNO = ","
                    End If
                    ' 省令8条 is appended for every matched row, after any numeric columns. Its value
                    ' is read through ワーク参照2 from CONTL for the same year, prefecture and insurer.
                    WW_SQLtxt += WW_PTNO & "省令8条 = '" & Replace(ワーク参照2("CONTL", "算定省令",
                                                     "NENDO=" & WYEAR & " AND TCD=" & WW_TCD & " AND HCD=" & WW_HCD, 0), "'", "''") & "'"
                    WW_PTNO = ","
                    WW_SQLtxt += " WHERE "
                    ' Rows are matched by the yyyy/MM/dd year text, the prefecture from column 22
                    ' and the insurer from column 23.
                    WW_SQLtxt += "年度 = '" & WDATE & "'"
                    WW_SQLtxt += " AND 都道府県番号 = " & SQL数値_196(入力WK(22, i))
                    WW_SQLtxt += " AND 保険者番号 = " & SQL数値_196(入力WK(23, i))
                    ' Only gNO1 and gNO3 rows send this statement. For other matched rows, the
                    ' built text is discarded.
                    If 入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO3 Then
                        Dim WW_CNT As Integer = DBC.ExecuteSql5(WW_SQLtxt)
                    End If
                    ' The separator is reset so that the second SET list starts without a leading
                    ' comma.
                    WW_PTNO$ = ""
                    WW_SQLtxt = ""
                    ' The second statement targets 様式24HF032N. gNO2 fills H111, H118, H119 and
                    ' H120, gNO4 fills H091, H098, H099 and H100, and gNO5 fills H101, H108, H109
                    ' and H110, each from columns 2 to 5.
                    WW_SQLtxt += "UPDATE 様式24HF032N"
                    WW_SQLtxt += "   SET "
                    If 入力WK(24, i) = gNO2 Then
                        WW_SQLtxt += WW_PTNO + "H111" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(2, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO2 Then
                        WW_SQLtxt += WW_PTNO + "H118" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(3, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO2 Then
                        WW_SQLtxt += WW_PTNO + "H119" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(4, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO2 Then
                        WW_SQLtxt += WW_PTNO + "H120" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(5, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO4 Then
                        WW_SQLtxt += WW_PTNO + "H091" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(2, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO4 Then
                        WW_SQLtxt += WW_PTNO + "H098" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(3, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO4 Then
                        WW_SQLtxt += WW_PTNO + "H099" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(4, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO4 Then
                        WW_SQLtxt += WW_PTNO + "H100" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(5, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO5 Then
                        WW_SQLtxt += WW_PTNO + "H101" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(2, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO5 Then
                        WW_SQLtxt += WW_PTNO + "H108" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(3, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO5 Then
                        WW_SQLtxt += WW_PTNO + "H109" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(4, i))
                        WW_PTNO = ","
                    End If
                    If 入力WK(24, i) = gNO5 Then
                        WW_SQLtxt += WW_PTNO + "H110" & gINDX.ToString("00") & " = " & SQL数値_196(入力WK(5, i))
                        WW_PTNO = ","
                    End If
                    WW_SQLtxt += " WHERE "
                    WW_SQLtxt += "年度 = '" & WDATE & "'"
                    WW_SQLtxt += " AND 都道府県番号 = " & SQL数値_196(入力WK(22, i))
                    WW_SQLtxt += " AND 保険者番号 = " & SQL数値_196(入力WK(23, i))
                    ' A gNO1 or gNO3 row adds no assignment here and would leave "SET  WHERE" with
                    ' nothing to set. This test sends the statement only for gNO2, gNO4 or gNO5
                    ' rows.
                    If 入力WK(24, i) = gNO2 Or 入力WK(24, i) = gNO4 Or 入力WK(24, i) = gNO5 Then
                        Dim WW_CNT As Integer = DBC.ExecuteSql5(WW_SQLtxt)
                    End If
                End If
            Next
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("基FD024F3続入1 " & ex.Message, ex)
        End Try
        ' True is reached only when the loop finishes without an exception.
        WW_RESULT = True
        Return WW_RESULT

    End Function
#End Region

#Region "基FD024F3続入2"

    '      【   機能   】  基FD024F3続の入力制御チェック
    '      【 戻り値 】  True:正常       False:エラー
    Public Function 基FD024F3続入2() As Boolean
        ' As in 基FD024F3続入1, Exit Function returns the default False when there is no input array.
        Dim WW_RESULT As Boolean = False
        Try
            If 入力WK Is Nothing Then
                WW_RESULT = False
                Exit Function
            End If
            '下記は任意に作成しています
            Dim WW_SQLtxt As String = ""
            For i As Integer = 0 To 入力WK.GetLength(1) - 1

                ' Scanning stops at the first row with an empty column 0.
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then Exit For
                Dim WYEAR As String = 入力WK(21, i)
                ' Column 21 must be yyyyMMdd text, and for example "20250101" gives "2025/01/01".
                Dim WDATE As String = Replace(WYEAR.Substring(0, 4) & "/" & WYEAR.Substring(4, 2) & "/" & WYEAR.Substring(6, 2), "'", "''")
                ' Only "4F7" rows whose column 24 equals 21 and whose CONTL SEL value is 1 are
                ' used. Each one sets 入力フラグ in 様式24HF032N from column 1.
                If 入力WK(25, i) = "4F7" And 入力WK(24, i) = 21 And
                        ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                    Dim WW_PTNO$ = ""
                    WW_PTNO = ""
                    WW_SQLtxt = ""
                    WW_SQLtxt += "UPDATE 様式24HF032N"
                    WW_SQLtxt += "   SET "
                    ' The outer test already requires column 24 to be 21, so this branch and the
                    ' execute check below always hold here.
                    If 入力WK(24, i) = 21 Then
                        WW_SQLtxt += WW_PTNO + "入力フラグ = " & SQL数値_196(入力WK(1, i))
                        WW_PTNO = ","
                    End If
                    WW_SQLtxt += " WHERE "
                    WW_SQLtxt += "年度 = '" & WDATE & "'"
                    WW_SQLtxt += " AND 都道府県番号 = " & SQL数値_196(入力WK(22, i))
                    WW_SQLtxt += " AND 保険者番号 = " & SQL数値_196(入力WK(23, i))
                    If 入力WK(24, i) = 21 Then
                        Dim WW_CNT As Integer = DBC.ExecuteSql5(WW_SQLtxt)
                    End If
                End If
            Next
        Catch ex As Exception
            ' Failures are rethrown with the method name prefixed.
            Throw New Exception("基FD024F3続入2 " & ex.Message, ex)
        End Try
        WW_RESULT = True
        Return WW_RESULT

    End Function

    ''' <summary>
    ''' It checks that the text parses as a decimal under the invariant culture with Float style,
    ''' which allows a sign, a decimal point, an exponent and surrounding spaces but no thousands
    ''' separators. It returns the original text, not the parsed number, so " 1.5e2" passes with its
    ''' spaces.
    ''' </summary>
    Private Shared Function SQL数値_196(ByVal value As String) As String
        Dim n As Decimal
        ' Nothing or unparseable text raises FormatException with the value in the message.
        If value Is Nothing OrElse Not Decimal.TryParse(value, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, n) Then
            Throw New FormatException("数値ではありません: " & value)
        End If
        Return value
    End Function
#End Region

#Region "基FD024F3続削"
    ''' <summary>
    ''' It deletes the 様式24HF03N row for each CONTL entry whose column 106 is 1 and column 46 is 0.
    ''' It returns True after a full pass and throws on any failure.
    ''' </summary>
    Public Function 基FD024F3続削() As Boolean
        Dim WW_RESULT As Boolean = False
        Try
            '下記は任意に作成しています
            Dim WW_SQLtxt As String = ""
            ' CONTL is indexed as (column, row), like 入力WK.
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                ' The first row with an empty column 0 ends the scan.
                If CONTL(0, i) = "" Then Exit For
                If CONTL(106, i) = 1 And CONTL(46, i) = 0 Then
                    Dim WYEAR As String = CONTL(1, i)
                    Dim WW_DATE As Date
                    ' Column 1 must be yyyyMMdd text. "20240401" parses as 1 April 2024, and a
                    ' shorter value throws.
                    WW_DATE = Date.Parse(WYEAR.Substring(0, 4) + "/" + WYEAR.Substring(4, 2) + "/" + WYEAR.Substring(6, 2))
                    WW_SQLtxt = ""
                    WW_SQLtxt += "DELETE FROM 様式24HF03N"
                    WW_SQLtxt += " WHERE "
                    ' & turns the Date back into text in the current culture's date format,
                    ' whereas the update methods compare against the yyyy/MM/dd text directly.
                    WW_SQLtxt += "年度 = '" & WW_DATE & "'"
                    ' Prefecture and insurer numbers from CONTL columns 2 and 3 go in unquoted, as
                    ' numbers.
                    WW_SQLtxt += " AND 都道府県番号 = " & CONTL(2, i)
                    WW_SQLtxt += " AND 保険者番号 = " & CONTL(3, i)
                    Dim WW_CNT As Integer = DBC.ExecuteSql5(WW_SQLtxt)
                End If
            Next
            WW_RESULT = True
        Catch ex As Exception
            Throw New Exception("基FD024F3続削 " + ex.Message, ex)
        End Try
        Return WW_RESULT
    End Function
#End Region

#Region "基FD024F3続前"
    ''' <summary>
    ''' It inserts an empty 様式24HF03N row for each CONTL entry of the given prefecture that passes
    ''' the Exist check and has column 106 set to 1 and column 46 set to 1. The delete method picks
    ''' column 46 = 0, so one CONTL row qualifies for deletion or insertion, never both.
    ''' </summary>
    Public Function 基FD024F3続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim WW_RESULT As Boolean = False
        Try
            '下記は任意に作成しています
            Dim WW_SQLtxt As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                ' The prefecture parameter is compared as two digits, so "7" matches "07".
                ' Decimal.Parse throws if column 3 is not numeric. And does not short-circuit, so
                ' Exist is called for every row that is not cut off by the empty-row test.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式24HF03N", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & CONTL(2, i)) And CONTL(106, i) = 1 And CONTL(46, i) = 1 Then
                    WW_SQLtxt = ""
                    WW_SQLtxt += "Insert Into 様式24HF03N"
                    WW_SQLtxt += "  ("
                    WW_SQLtxt += "年度"
                    WW_SQLtxt += ",都道府県番号"
                    WW_SQLtxt += ",保険者番号"
                    WW_SQLtxt += ",H01001"
                    WW_SQLtxt += ",H01002"
                    WW_SQLtxt += ",H01003"
                    WW_SQLtxt += ",H01004"
                    WW_SQLtxt += ",省令8条"
                    WW_SQLtxt += ") Values  ("
                    ' A blank year inserts null. Otherwise it is quoted with apostrophes doubled.
                    WW_SQLtxt += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    WW_SQLtxt += "," & CONTL(2, i)
                    WW_SQLtxt += "," & CONTL(3, i)
                    ' H01001 to H01004 and 省令8条 start as empty text. These are the columns
                    ' 基FD024F3続入1 fills when gINDX is 1 to 4.
                    WW_SQLtxt += ",''"
                    WW_SQLtxt += ",''"
                    WW_SQLtxt += ",''"
                    WW_SQLtxt += ",''"
                    WW_SQLtxt += ",''"
                    WW_SQLtxt += ")"
                    Dim WW_CNT As Integer = DBC.ExecuteSql5(WW_SQLtxt)
                End If
            Next
            ' True is returned only after every CONTL row has been examined.
            WW_RESULT = True
        Catch ex As Exception
            Throw New Exception("基FD024F3続前 " + ex.Message, ex)
        End Try
        Return WW_RESULT
    End Function
#End Region

#Region "基FD024F32続削"

    '      【   機能   】  基FD024F32続の前入力制御チェック
    '      【 戻り値 】  True:正常       False:エラー
    Public Function 基FD024F32続削() As Boolean
        Dim WW_RESULT As Boolean = False
        Try
            '下記は任意に作成しています
            Dim WW_SQLtxt As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                ' Same selection as 基FD024F3続削, with column 106 set to 1 and column 46 set to 0,
                ' but the rows are removed from 様式24HF032N.
                If CONTL(106, i) = 1 And CONTL(46, i) = 0 Then
                    Dim WYEAR As String = CONTL(1, i)
                    Dim WW_DATE As Date
                    ' A year shorter than eight characters makes Substring throw, and the
                    ' exception is rethrown with the method name.
                    WW_DATE = Date.Parse(WYEAR.Substring(0, 4) + "/" + WYEAR.Substring(4, 2) + "/" + WYEAR.Substring(6, 2))
                    WW_SQLtxt = ""
                    WW_SQLtxt += "DELETE FROM 様式24HF032N"
                    WW_SQLtxt += " WHERE "
                    WW_SQLtxt += "年度 = '" & WW_DATE & "'"
                    WW_SQLtxt += " AND 都道府県番号 = " & CONTL(2, i)
                    WW_SQLtxt += " AND 保険者番号 = " & CONTL(3, i)
                    Dim WW_CNT As Integer = DBC.ExecuteSql5(WW_SQLtxt)
                End If
            Next
            WW_RESULT = True
        Catch ex As Exception
            Throw New Exception("基FD024F32続削 " + ex.Message, ex)
        End Try
        Return WW_RESULT
    End Function
#End Region

#Region "基FD024F32続前"

    '      【   機能   】  基FD024F32続の前入力制御チェック
    '      【 戻り値 】  True:正常       False:エラー
    Public Function 基FD024F32続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim WW_RESULT As Boolean = False
        Try
            '下記は任意に作成しています
            Dim WW_SQLtxt As String = ""
            ' The same prefecture, Exist, column 106 and column 46 tests as 基FD024F3続前 apply,
            ' against 様式24HF032N.
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, Decimal.Parse(CONTL(3, i)), "様式24HF032N", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & CONTL(2, i)) And
                    CONTL(106, i) = 1 And CONTL(46, i) = 1 Then
                    WW_SQLtxt = ""
                    ' Only the three key columns are written. Every other column gets whatever the
                    ' table supplies for a missing value, until 基FD024F3続入1 or 基FD024F3続入2 updates
                    ' it.
                    WW_SQLtxt += "Insert Into 様式24HF032N"
                    WW_SQLtxt += "  ("
                    WW_SQLtxt += "年度"
                    WW_SQLtxt += ",都道府県番号"
                    WW_SQLtxt += ",保険者番号"
                    WW_SQLtxt += ") Values  ("
                    ' A blank year becomes null, as in 基FD024F3続前.
                    WW_SQLtxt += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    WW_SQLtxt += "," & CONTL(2, i)
                    WW_SQLtxt += "," & CONTL(3, i)
                    WW_SQLtxt += ")"
                    Dim WW_CNT As Integer = DBC.ExecuteSql5(WW_SQLtxt)
                End If
            Next
            WW_RESULT = True
        Catch ex As Exception
            ' The original exception is kept as the inner exception.
            Throw New Exception("基FD024F32続前 " + ex.Message, ex)
        End Try
        Return WW_RESULT
    End Function
#End Region

End Class
