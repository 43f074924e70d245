Option Explicit On

Imports System.Data.SqlClient
Imports System.Globalization
Imports Microsoft.Reporting.WebForms

Partial Public Class FPDCLASSck
    '基本情報

    Public Function 基FD021F3入1(ByVal gINDX As Integer, ByVal gNO1 As Integer, ByVal gNO2 As Integer, ByVal gNO3 As Integer, ByVal gNO4 As Integer) As Boolean
        基FD021F3入1 = False

        ' Copies entered figures from the shared 入力WK work array into the 様式21HF3 and 様式21HF32
        ' tables. 入力WK is indexed (field, row): field 21 is the year as yyyyMMdd text, 22 the
        ' prefecture number, 23 the insurer number, 24 the item number, 25 the form code, and
        ' fields 1 to 5 carry the values. gINDX picks the column suffix, and gNO1 to gNO4 pick
        ' which item numbers feed which columns. The method returns False only when 入力WK is
        ' Nothing.
        Dim WW_FLG As String
        Dim WW_SQL As String = ""
        Dim WW_YYYY As String
        Dim WW_IDX As Integer
        Dim WW_IDX2 As Integer
        Dim WW_NENDO2 As String
        Dim WW_RET As Integer

        Try
            ' With no work array nothing is written, and the False result lets the caller tell
            ' this case apart from a completed run.
            If 入力WK Is Nothing Then
                基FD021F3入1 = False
                Exit Function
            End If

            WW_SQL = ""
            ' Rows run along the second dimension. The first row whose field 0 is Nothing or empty
            ' ends the scan, so filled rows after a blank one are never processed.
            For WW_IDX2 = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, WW_IDX2) Is Nothing Then
                    Exit For
                End If
                If 入力WK(0, WW_IDX2) = "" Then
                    Exit For
                End If
                ' "20230401" becomes "2023/04/01", the form used for the 年度 key in both WHERE
                ' clauses. Text shorter than eight characters makes Substring throw, which aborts
                ' the whole call.
                WW_NENDO2 = 入力WK(21, WW_IDX2)
                WW_YYYY = WW_NENDO2.Substring(0, 4) + "/" + WW_NENDO2.Substring(4, 2) + "/" + WW_NENDO2.Substring(6, 2)

                'チェック
                If 入力WK(25, WW_IDX2) = "1F3" And
                    (入力WK(24, WW_IDX2) = gNO1 Or 入力WK(24, WW_IDX2) = gNO2 Or 入力WK(24, WW_IDX2) = gNO3 Or 入力WK(24, WW_IDX2) = gNO4) And
                    ワーク参照2("CONTL", "SEL", "NENDO = " + 入力WK(21, WW_IDX2) + " AND TCD = " + 入力WK(22, WW_IDX2) + " AND HCD = " + 入力WK(23, WW_IDX2), 0) = 1 Then
                    '更新
                    WW_FLG = ""

                    ' This point is reached only when the row's form code is "1F3", its item
                    ' number equals one of gNO1 to gNO4, and the CONTL lookup on its year,
                    ' prefecture and insurer returns 1 for SEL. Other rows are skipped silently.
                    ' WW_FLG starts empty so the first SET item gets no leading comma.
                    WW_FLG = ""
                    WW_SQL = ""
                    WW_SQL &=
                        "UPDATE 様式21HF3"
                    WW_SQL &=
                vbNullString & "   SET "
                    '(事業）
                    If 入力WK(24, WW_IDX2) = gNO1 Then
                        ' Each column name is a three-digit item prefix plus gINDX padded to two
                        ' digits, so gINDX 3 gives H01003 and H07103. The text value is quoted
                        ' with its single quotes doubled. The numeric values below go through
                        ' SQL数値_84, which throws on anything that is not a plain decimal or NULL.
                        WW_SQL &= WW_FLG & "H010" & Val(gINDX).ToString("00") & " = '" & Replace(入力WK(1, WW_IDX2), "'", "''") & "'"
                        WW_FLG = ","
                    End If
                    '(①)
                    If 入力WK(24, WW_IDX2) = gNO1 Then
                        ' A gNO1 row fills five columns from fields 1 to 5, and a gNO2 row fills
                        ' four columns from fields 2 to 5. Unless two of the gNO values are equal,
                        ' at most one group applies to a row.
                        WW_SQL &= WW_FLG & "H071" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(2, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(②)
                    If 入力WK(24, WW_IDX2) = gNO1 Then
                        WW_SQL &= WW_FLG & "H078" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(3, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(②の旧)
                    If 入力WK(24, WW_IDX2) = gNO1 Then
                        WW_SQL &= WW_FLG & "H079" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(4, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(②の新)
                    If 入力WK(24, WW_IDX2) = gNO1 Then
                        WW_SQL &= WW_FLG & "H080" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(5, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(分譲マンション用【マンション再生】)
                    If 入力WK(24, WW_IDX2) = gNO2 Then
                        WW_SQL &= WW_FLG & "H081" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(2, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(被災区分所有建築物敷地【マンション再生】)
                    If 入力WK(24, WW_IDX2) = gNO2 Then
                        WW_SQL &= WW_FLG & "H088" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(3, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(被災区分所有建築物敷地【マンション再生】の旧)
                    If 入力WK(24, WW_IDX2) = gNO2 Then
                        WW_SQL &= WW_FLG & "H089" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(4, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(被災区分所有建築物敷地【マンション再生】の新)
                    If 入力WK(24, WW_IDX2) = gNO2 Then
                        WW_SQL &= WW_FLG & "H090" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(5, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '省令８条
                    WW_SQL &= WW_FLG & "省令8条 = " & "'" & ワーク参照2("CONTL", "算定省令", "NENDO=" & 入力WK(21, WW_IDX2) & " AND TCD=" & 入力WK(22, WW_IDX2) & " AND HCD=" & 入力WK(23, WW_IDX2), 0) & "'"
                    ' 省令8条 is appended for every matched row. For gNO3 and gNO4 rows the statement
                    ' therefore sets only that column, but it is executed only for gNO1 and gNO2
                    ' rows.
                    WW_FLG = ","
                    WW_SQL &=
                        vbNullString & " WHERE "
                    WW_SQL &= "年度 = '" & Replace(WW_YYYY, "'", "''") & "'"
                    WW_SQL &= " AND 都道府県番号 = " & SQL数値_84(入力WK(22, WW_IDX2))
                    WW_SQL &= " AND 保険者番号 = " & SQL数値_84(入力WK(23, WW_IDX2))
                    '更新
                    If 入力WK(24, WW_IDX2) = gNO1 Or 入力WK(24, WW_IDX2) = gNO2 Then
                        ' WW_RET is not examined, so an UPDATE that matches no row passes without
                        ' notice.
                        WW_RET = DBC.ExecuteSql5(WW_SQL)
                    End If

                    ' The 様式21HF32 statement is rebuilt from scratch. For gNO1 and gNO2 rows its
                    ' SET list stays empty, which is why execution below is limited to gNO3 and
                    ' gNO4 rows.
                    WW_FLG = ""
                    WW_SQL = ""
                    WW_SQL &=
                            "UPDATE 様式21HF32"
                    WW_SQL &=
                    vbNullString & "   SET "
                    '(分譲マンション用【旧耐性基準】)
                    If 入力WK(24, WW_IDX2) = gNO3 Then
                        ' gNO3 rows fill H091, H098, H099 and H100, and gNO4 rows fill H101, H108,
                        ' H109 and H110. Both take fields 2 to 5 with the same gINDX suffix.
                        WW_SQL &= WW_FLG & "H091" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(2, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(被災区分所有建築物敷地【旧耐性基準】)
                    If 入力WK(24, WW_IDX2) = gNO3 Then
                        WW_SQL &= WW_FLG & "H098" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(3, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(被災区分所有建築物敷地【旧耐性基準】の旧)
                    If 入力WK(24, WW_IDX2) = gNO3 Then
                        WW_SQL &= WW_FLG & "H099" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(4, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(被災区分所有建築物敷地【旧耐性基準】の新)
                    If 入力WK(24, WW_IDX2) = gNO3 Then
                        WW_SQL &= WW_FLG & "H100" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(5, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(老健) 
                    If 入力WK(24, WW_IDX2) = gNO4 Then
                        WW_SQL &= WW_FLG & "H101" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(2, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(合計)
                    If 入力WK(24, WW_IDX2) = gNO4 Then
                        WW_SQL &= WW_FLG & "H108" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(3, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(前回提出分)
                    If 入力WK(24, WW_IDX2) = gNO4 Then
                        WW_SQL &= WW_FLG & "H109" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(4, WW_IDX2))
                        WW_FLG = ","
                    End If
                    '(今回提出分)
                    If 入力WK(24, WW_IDX2) = gNO4 Then
                        WW_SQL &= WW_FLG & "H110" & Val(gINDX).ToString("00") & " = " & SQL数値_84(入力WK(5, WW_IDX2))
                        WW_FLG = ","
                    End If
                    WW_SQL &=
                        vbNullString & " WHERE "
                    WW_SQL &= "年度 = '" & Replace(WW_YYYY, "'", "''") & "'"
                    WW_SQL &= " AND 都道府県番号 = " & SQL数値_84(入力WK(22, WW_IDX2))
                    WW_SQL &= " AND 保険者番号 = " & SQL数値_84(入力WK(23, WW_IDX2))
                    '更新
                    If 入力WK(24, WW_IDX2) = gNO3 Or 入力WK(24, WW_IDX2) = gNO4 Then
                        WW_RET = DBC.ExecuteSql5(WW_SQL)
                    End If
                End If

            Next

        Catch ex As Exception
            ' Any failure ends the loop, including a FormatException from an empty numeric field.
            ' Updates already executed for earlier rows are not undone by this method. The
            ' original error is kept as InnerException.
            Throw New Exception("基FD021F3入1 " & ex.Message, ex)
        End Try

        '正常終了
        基FD021F3入1 = True
    End Function

    ''' <summary>
    ''' Records only the input flag. For rows with form code "1F3", item number 17 and a CONTL SEL
    ''' value of 1, it sets 入力フラグ in 様式21HF32 from field 1, using the same row scan and
    ''' stop-at-blank rule as 基FD021F3入1.
    ''' </summary>
    Public Function 基FD021F3入2() As Boolean
        基FD021F3入2 = False

        Dim WW_FLG As String
        Dim WW_SQL As String = ""
        Dim WW_YYYY As String
        Dim WW_IDX As Integer
        Dim WW_IDX2 As Integer
        Dim WW_NENDO2 As String
        Dim WW_RET As Integer

        Try
            If 入力WK Is Nothing Then
                基FD021F3入2 = False
                Exit Function
            End If

            WW_SQL = ""
            For WW_IDX2 = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, WW_IDX2) Is Nothing Then
                    Exit For
                End If
                If 入力WK(0, WW_IDX2) = "" Then
                    Exit For
                End If
                WW_NENDO2 = 入力WK(21, WW_IDX2)
                WW_YYYY = WW_NENDO2.Substring(0, 4) + "/" + WW_NENDO2.Substring(4, 2) + "/" + WW_NENDO2.Substring(6, 2)

                'チェック
                '様式21HF32
                If 入力WK(25, WW_IDX2) = "1F3" And 入力WK(24, WW_IDX2) = 17 And
                    ワーク参照2("CONTL", "SEL", "NENDO = " + 入力WK(21, WW_IDX2) + " AND TCD = " + 入力WK(22, WW_IDX2) + " AND HCD = " + 入力WK(23, WW_IDX2), 0) = 1 Then
                    '更新
                    WW_FLG = ""

                    WW_FLG = ""
                    WW_SQL = ""
                    WW_SQL &=
                            "UPDATE 様式21HF32"
                    WW_SQL &=
                    vbNullString & "   SET "
                    '申請内容（1）入力フラグ
                    If 入力WK(24, WW_IDX2) = 17 Then
                        ' Field 1 must be numeric or NULL. An empty value throws and aborts the
                        ' remaining rows.
                        WW_SQL &= WW_FLG & "入力フラグ = " & SQL数値_84(入力WK(1, WW_IDX2))
                        WW_FLG = ","
                    End If

                    WW_SQL &=
                        vbNullString & " WHERE "
                    WW_SQL &= "年度 = '" & Replace(WW_YYYY, "'", "''") & "'"
                    WW_SQL &= " AND 都道府県番号 = " & SQL数値_84(入力WK(22, WW_IDX2))
                    WW_SQL &= " AND 保険者番号 = " & SQL数値_84(入力WK(23, WW_IDX2))
                    '更新
                    If 入力WK(24, WW_IDX2) = 17 Then
                        WW_RET = DBC.ExecuteSql5(WW_SQL)
                    End If
                End If


            Next

        Catch ex As Exception
            Throw New Exception("基FD021F3入2 " & ex.Message, ex)
        End Try

        '正常終了
        基FD021F3入2 = True
    End Function

    ''' <summary>
    ''' Deletes 様式21HF3 rows for every CONTL entry with field 106 equal to 1 and field 14 equal to
    ''' 0, scanning up to the first entry whose field 0 is empty. 様式21HF32 rows are not touched
    ''' here.
    ''' </summary>
    Public Function 基FD021F3削() As Boolean
        基FD021F3削 = False

        Dim WW_SQL As String
        Dim WW_RET As Integer
        Try
            For WW_IDX2 As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, WW_IDX2) = "" Then Exit For
                '導入・有効(今回対象データ)の場合
                If CONTL(106, WW_IDX2) = 1 And CONTL(14, WW_IDX2) = 0 Then
                    Dim WW_YYYY As String
                    Dim WW_NENDO As String = CONTL(1, WW_IDX2)
                    ' The Date from Date.Parse is turned back into a String using the current
                    ' culture's date format. The 年度 literal therefore follows the server culture,
                    ' not the fixed yyyy/MM/dd form the update methods use.
                    WW_YYYY = Date.Parse(WW_NENDO.Substring(0, 4) + "/" + WW_NENDO.Substring(4, 2) + "/" + WW_NENDO.Substring(6, 2))
                    WW_SQL = ""
                    WW_SQL &= "DELETE FROM 様式21HF3"
                    WW_SQL &= " WHERE "
                    WW_SQL &= "年度 = '" & WW_YYYY & "'"
                    WW_SQL &= " AND 都道府県番号 = " & CONTL(2, WW_IDX2)
                    WW_SQL &= " AND 保険者番号 = " & CONTL(3, WW_IDX2)
                    WW_RET = DBC.ExecuteSql5(WW_SQL)

                End If
            Next
            基FD021F3削 = True

        Catch ex As Exception
            Throw New Exception("基FD021F3削 " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Inserts an empty 様式21HF3 row for each CONTL entry that matches three conditions: the
    ''' requested prefecture, a True result from the Exist check for that year, and fields 106 and
    ''' 14 both equal to 1. The prefecture is compared as two-digit text, so an argument of "5"
    ''' matches a CONTL value of "05" only.
    ''' </summary>
    Public Function 基FD021F3前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD021F3前 = False

        Dim WW_SQL As String
        Dim WW_RET As Integer
        Try
            For WW_IDX2 As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, WW_IDX2) = "" Then Exit For
                'すでに対象県番である、対象に県番であり導入届受理(有効)

                If CONTL(2, WW_IDX2) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                   Exist(2, Decimal.Parse(CONTL(3, WW_IDX2)), "様式21HF3", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & CONTL(2, WW_IDX2)) = True And
                    CONTL(106, WW_IDX2) = 1 And CONTL(14, WW_IDX2) = 1 Then
                    WW_SQL = ""
                    WW_SQL &= "Insert Into 様式21HF3"
                    WW_SQL &= "  ("
                    '県番-保険者
                    WW_SQL &= "年度"
                    WW_SQL &= ",都道府県番号"
                    WW_SQL &= ",保険者番号"
                    WW_SQL &= ",H01001"
                    WW_SQL &= ",H01002"
                    WW_SQL &= ",H01003"
                    WW_SQL &= ",H01004"
                    WW_SQL &= ",H01005"
                    WW_SQL &= ",H01006"
                    WW_SQL &= ",H01007"
                    WW_SQL &= ",H01008"
                    WW_SQL &= ",H01009"
                    WW_SQL &= ",省令8条"
                    WW_SQL &= ") Values  ("
                    '県番-保険者
                    WW_SQL &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    WW_SQL &= "," & CONTL(2, WW_IDX2)
                    WW_SQL &= "," & CONTL(3, WW_IDX2)
                    WW_SQL &= ",''"
                    WW_SQL &= ",''"
                    WW_SQL &= ",''"
                    WW_SQL &= ",''"
                    WW_SQL &= ",''"
                    WW_SQL &= ",''"
                    WW_SQL &= ",''"
                    WW_SQL &= ",''"
                    WW_SQL &= ",''"
                    WW_SQL &= ",''"
                    WW_SQL &= ")"

                    WW_RET = DBC.ExecuteSql5(WW_SQL)

                End If
            Next
            基FD021F3前 = True

        Catch ex As Exception
            Throw New Exception("基FD021F3前 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Checks text bound for an unquoted SQL numeric literal and returns it trimmed. Nothing
    ''' becomes "", and NULL in any letter case passes through unchanged. Any other text must parse
    ''' as an invariant-culture decimal with an optional sign and decimal point. For example, "
    ''' -12.5 " returns "-12.5", while "1,000", "1e3" and "" throw FormatException.
    ''' </summary>
    Private Shared Function SQL数値_84(ByVal value As String) As String
        Dim WW_VAL As String = If(value, "").Trim()
        Dim WW_DEC As Decimal
        If String.Equals(WW_VAL, "NULL", StringComparison.OrdinalIgnoreCase) Then Return WW_VAL
        If Not Decimal.TryParse(WW_VAL, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, WW_DEC) Then
            Throw New FormatException("数値ではありません: " & WW_VAL)
        End If
        Return WW_VAL
    End Function

End Class
