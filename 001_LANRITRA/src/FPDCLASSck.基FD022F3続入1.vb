Imports System.Globalization
Imports CHKIB.COM
Imports CHKIB.ZA010CLS
Imports Microsoft.Reporting.WebForms

Partial Public Class FPDCLASSck
    '
    '********************************************************************************************
    ''' <summary>
    ''' 高額療養費多数回数データ（題７・８・９）
    ''' </summary>
    '''<remarks></remarks>
    Public Function 基FD022F3続入1(gINDX As Integer,
                               gNO1 As Integer, gNO2 As Integer, gNO3 As Integer, gNO4 As Integer) As Boolean
        '
        基FD022F3続入1 = False
        Try
            ' Without loaded input, False is returned and the database is not touched. Otherwise
            ' True comes back only after every record is processed, and any exception is rethrown
            ' with the function name prefixed.
            If 入力WK Is Nothing Then
                基FD022F3続入1 = False
                Exit Function
            End If
            Dim WH As String = ""
            ' 入力WK holds one record per second-dimension index, with the field number in the first
            ' dimension. The scan stops at the first record whose field 0 is Nothing or empty, so
            ' records after such a gap are never processed.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1 Step 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If
                Dim wNen As String = 入力WK(21, i)
                ' Field 21 must hold at least eight characters in yyyyMMdd order, and they are
                ' regrouped as yyyy/MM/dd for the 年度 key. A shorter value throws and ends the
                ' whole run, and the updates from earlier records have already been executed by
                ' then.
                Dim wYYYY As String = wNen.Substring(0, 4) + "/" + wNen.Substring(4, 2) + "/" + wNen.Substring(6, 2)
                Dim wTuki As String = 入力WK(22, i)
                Dim wHnum As String = 入力WK(23, i)
                ' A record is applied only when its kind is 2F7, its item number matches one of
                ' the four given numbers, and the CONTL lookup for its year, prefecture and
                ' insurer returns 1. And is used rather than AndAlso, so the lookup runs even for
                ' records that fail the first two tests.
                If 入力WK(25, i) = "2F7" And
                   (入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2 Or 入力WK(24, i) = gNO3 Or 入力WK(24, i) = gNO4) _
                    And ワーク参照2("CONTL", "SEL", "NENDO = " + 入力WK(21, i) + " AND TCD = " + 入力WK(22, i) +
                                        " AND HCD = " + 入力WK(23, i), 0) = 1 Then
                    Dim RC As Integer = 0
                    Dim wQ As String = ""
                    wQ = ""
                    'Update
                    WH = ""
                    WH = WH + "UPDATE 様式22HF3N"
                    WH = WH + "   SET "

                    If 入力WK(24, i) = gNO1 Then
                        ' Column names join a three-character prefix with gINDX padded to two
                        ' digits, so gINDX 3 turns H010 into H01003, one of the suffix 01 to 04
                        ' blocks the export reads. Text field 1 is quoted with single quotes
                        ' doubled, and fields 2 to 5 go through SQL数値_125.
                        WH = WH + wQ + "H010" + Val(gINDX).ToString("00") + " = '" + SQL文字_125(入力WK(1, i)) + "'"
                        wQ = ","
                    End If


                    If 入力WK(24, i) = gNO1 Then
                        WH = WH + wQ + "H071" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(2, i))
                        wQ = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        WH = WH + wQ + "H078" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(3, i))
                        wQ = ","
                    End If


                    If 入力WK(24, i) = gNO1 Then
                        WH = WH + wQ + "H079" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(4, i))
                        wQ = ","
                    End If


                    If 入力WK(24, i) = gNO1 Then
                        WH = WH + wQ + "H080" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(5, i))
                        wQ = ","
                    End If


                    ' Items matching gNO2 write the same input fields 2 to 5, but into the H081,
                    ' H088, H089 and H090 columns instead of the gNO1 columns.
                    If 入力WK(24, i) = gNO2 Then
                        WH = WH + wQ + "H081" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(2, i))
                        wQ = ","
                    End If


                    If 入力WK(24, i) = gNO2 Then
                        WH = WH + wQ + "H088" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(3, i))
                        wQ = ","
                    End If


                    If 入力WK(24, i) = gNO2 Then
                        WH = WH + wQ + "H089" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(4, i))
                        wQ = ","
                    End If


                    If 入力WK(24, i) = gNO2 Then
                        WH = WH + wQ + "H090" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(5, i))
                        wQ = ","
                    End If
                    ' 省令8条 is assigned in every 様式22HF3N statement, taken from the CONTL 算定省令
                    ' value for the same key. Because this assignment is always present, the SET
                    ' list of this statement is never empty.
                    WH = WH + wQ + "省令8条 = '" + SQL文字_125(ワーク参照2("CONTL", "算定省令", "NENDO=" + wNen + " AND TCD=" + wTuki + " AND HCD=" + wHnum, 0)) + "'"
                    wQ = ","

                    ' The key is the year, prefecture and insurer triple, the same one the export
                    ' uses to join 様式22HF3N and 様式22HF32N.
                    WH = WH + " WHERE "
                    WH = WH + "年度 = '" + SQL文字_125(wYYYY) + "'"
                    WH = WH + " AND 都道府県番号 = " + SQL数値_125(入力WK(22, i))
                    WH = WH + " AND 保険者番号 = " + SQL数値_125(入力WK(23, i))
                    ' This statement is built for every qualifying record, but it runs only for
                    ' gNO1 or gNO2 items.
                    If 入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2 Then
                        RC = DBC.ExecuteSql5(WH)
                    End If
                    '
                    wQ = ""
                    'Update
                    WH = ""
                    ' Only gNO3 and gNO4 items add columns to this 様式22HF32N statement. For other
                    ' items its SET list stays empty and the statement is not executed.
                    WH = WH + "UPDATE 様式22HF32N"
                    WH = WH + "   SET "
                    If 入力WK(24, i) = gNO3 Then
                        WH = WH + wQ + "H091" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(2, i))
                        wQ = ","
                    End If

                    If 入力WK(24, i) = gNO3 Then
                        WH = WH + wQ + "H098" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(3, i))
                        wQ = ","
                    End If


                    If 入力WK(24, i) = gNO3 Then
                        WH = WH + wQ + "H099" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(4, i))
                        wQ = ","
                    End If


                    If 入力WK(24, i) = gNO3 Then
                        WH = WH + wQ + "H100" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(5, i))
                        wQ = ","
                    End If


                    If 入力WK(24, i) = gNO4 Then
                        WH = WH + wQ + "H101" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(2, i))
                        wQ = ","
                    End If


                    If 入力WK(24, i) = gNO4 Then
                        WH = WH + wQ + "H108" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(3, i))
                        wQ = ","
                    End If


                    If 入力WK(24, i) = gNO4 Then
                        WH = WH + wQ + "H109" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(4, i))
                        wQ = ","
                    End If


                    If 入力WK(24, i) = gNO4 Then
                        WH = WH + wQ + "H110" + Val(gINDX).ToString("00") + " = " + SQL数値_125(入力WK(5, i))
                        wQ = ","
                    End If
                    WH = WH + " WHERE "
                    WH = WH + "年度 = '" + SQL文字_125(wYYYY) + "'"
                    WH = WH + " AND 都道府県番号 = " + SQL数値_125(入力WK(22, i))
                    WH = WH + " AND 保険者番号 = " + SQL数値_125(入力WK(23, i))
                    ' With four distinct item numbers, a record runs exactly one of the two
                    ' updates.
                    If 入力WK(24, i) = gNO3 Or 入力WK(24, i) = gNO4 Then
                        RC = DBC.ExecuteSql5(WH)
                    End If

                End If
            Next
            '
        Catch ex As Exception
            Throw New Exception("基FD022F3続入1 " + ex.Message, ex)
        End Try
        基FD022F3続入1 = True
Exit_Renamed:
        Return 基FD022F3続入1
    End Function
    ''' <summary>
    ''' 高額療養費内訳書他（題１７）
    ''' </summary>
    '''<remarks></remarks>
    Public Function 基FD022F3続入2() As Boolean
        '
        基FD022F3続入2 = False
        Try
            If 入力WK Is Nothing Then
                基FD022F3続入2 = False
                Exit Function
            End If
            Dim WH As String = ""
            For i As Integer = 0 To 入力WK.GetLength(1) - 1 Step 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If
                Dim wNen As String = 入力WK(21, i)
                Dim wYYYY As String = wNen.Substring(0, 4) + "/" + wNen.Substring(4, 2) + "/" + wNen.Substring(6, 2)
                ' Item 17 is fixed here. Its field 1 becomes the 入力フラグ of 様式22HF32N, the value the
                ' export appends last on each line.
                If 入力WK(25, i) = "2F7" And 入力WK(24, i) = 17 _
                    And ワーク参照2("CONTL", "SEL", "NENDO = " + 入力WK(21, i) + " AND TCD = " + 入力WK(22, i) + " AND HCD = " + 入力WK(23, i), 0) = 1 Then
                    Dim RC As Integer = 0
                    Dim wQ As String = ""
                    wQ = ""
                    'Update
                    WH = ""
                    WH = WH + "UPDATE 様式22HF32N"
                    WH = WH + "   SET "
                    If 入力WK(24, i) = 17 Then
                        ' Field 1 must be numeric, because SQL数値_125 throws otherwise.
                        WH = WH + wQ + "入力フラグ = " + SQL数値_125(入力WK(1, i))
                        wQ = ","
                    End If
                    WH = WH + " WHERE "
                    WH = WH + "年度 = '" + SQL文字_125(wYYYY) + "'"
                    WH = WH + " AND 都道府県番号 = " + SQL数値_125(入力WK(22, i))
                    WH = WH + " AND 保険者番号 = " + SQL数値_125(入力WK(23, i))
                    If 入力WK(24, i) = 17 Then
                        RC = DBC.ExecuteSql5(WH)
                    End If

                End If
            Next
            '
        Catch ex As Exception
            Throw New Exception("基FD022F3続入2 " + ex.Message, ex)
        End Try
        基FD022F3続入2 = True
Exit_Renamed:
        Return 基FD022F3続入2
    End Function
    '
    Public Function 基FD022F3続削() As Boolean
        基FD022F3続削 = False
        Try
            Dim WH As String = ""
            ' CONTL is scanned the same way as 入力WK and stops at the first record whose field 0 is
            ' empty.
            For i As Integer = 0 To CONTL.GetLength(1) - 1 Step 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                ' A record whose field 106 is 1 and field 26 is 0 loses its 様式22HF3N row, and
                ' 様式22HF32N is not touched here. Records whose field 26 is 1 are the ones
                ' 基FD022F3続前 inserts for.
                If CONTL(106, i) = 1 And CONTL(26, i) = 0 Then
                    Dim wNen As String = CONTL(1, i)
                    ' Date.Parse checks the yyyyMMdd text. Assigning the Date to a String then
                    ' formats it with the current culture, so the 年度 literal here can differ in
                    ' form from the yyyy/MM/dd text the update methods use.
                    Dim wYYYY As String = Date.Parse(wNen.Substring(0, 4) + "/" + wNen.Substring(4, 2) + "/" + wNen.Substring(6, 2))
                    'Delete
                    WH = ""
                    WH = WH + "DELETE FROM 様式22HF3N"
                    WH = WH + " WHERE "
                    WH = WH + "年度 = '" + wYYYY + "'"
                    WH = WH + " AND 都道府県番号 = " + SQL数値_125(CONTL(2, i))
                    WH = WH + " AND 保険者番号 = " + SQL数値_125(CONTL(3, i))
                    ' The result is discarded, and each matching record issues its own DELETE.
                    Call DBC.ExecuteSql5(WH)
                End If
            Next
            '
            基FD022F3続削 = True
Exit_Renamed:
        Catch ex As Exception
            Throw New Exception("基FD022F3続削 " + ex.Message, ex)
        End Try
    End Function
    '
    Public Function 基FD022F3続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD022F3続前 = False
        Try
            Dim WH As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1 Step 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                ' The prefecture argument goes through Val and two-digit padding, so "7" becomes
                ' "07", and is then compared as text with CONTL field 2. Exist gets the insurer
                ' number parsed as Decimal, which throws on a non-numeric field 3. Because And
                ' does not short-circuit, that parse and call happen for every record, even in
                ' other prefectures.
                If (CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式22HF3N", "保険者番号", "年度 = '" + gﾈﾝﾄﾞ + "' AND 都道府県番号 = " + CONTL(2, i))) And
                  CONTL(106, i) = 1 And CONTL(26, i) = 1 Then
                    WH = ""
                    WH = WH + "Insert Into 様式22HF3N"
                    WH = WH + "  ("
                    WH = WH + "年度"
                    WH = WH + ",都道府県番号"
                    WH = WH + ",保険者番号"
                    WH = WH + ",H01001"
                    WH = WH + ",H01002"
                    WH = WH + ",H01003"
                    WH = WH + ",H01004"
                    WH = WH + ",H01005"
                    WH = WH + ",H01006"
                    WH = WH + ",H01007"
                    WH = WH + ",H01008"
                    WH = WH + ",H01009"
                    WH = WH + ",省令8条"
                    WH = WH + ") Values  ("
                    ' A blank year is written as SQL null. Any other year is quoted with single
                    ' quotes doubled.
                    WH = WH + If(gﾈﾝﾄﾞ.Trim = "", "null", "'" + SQL文字_125(gﾈﾝﾄﾞ) + "'")
                    WH = WH + "," + SQL数値_125(CONTL(2, i))
                    WH = WH + "," + SQL数値_125(CONTL(3, i))
                    ' The nine H010xx text columns and 省令8条 start as empty strings, ten values for
                    ' the ten names listed after the key columns. The numeric H columns get no
                    ' values here.
                    WH = WH + ",''"
                    WH = WH + ",''"
                    WH = WH + ",''"
                    WH = WH + ",''"
                    WH = WH + ",''"
                    WH = WH + ",''"
                    WH = WH + ",''"
                    WH = WH + ",''"
                    WH = WH + ",''"
                    WH = WH + ",''"
                    WH = WH + ")"
                    Call DBC.ExecuteSql5(WH)
                End If
            Next
            '
            基FD022F3続前 = True
Exit_Renamed:
        Catch ex As Exception
            Throw New Exception("基FD022F3続前 " + ex.Message, ex)
        End Try
    End Function
    '
    Private Shared Function SQL文字_125(ByVal value As String) As String
        ' Nothing becomes an empty string, so callers always get text to wrap in quotes. Embedded
        ' single quotes are doubled, so a'b gives a''b.
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function
    '
    Private Shared Function SQL数値_125(ByVal value As String) As String
        ' Parsing uses the invariant culture, so a comma is always a thousands separator and a
        ' period the decimal point: "1,234.50" gives "1234.50", keeping the scale. An empty,
        ' Nothing or non-numeric value throws, which ends the calling method through its Catch.
        Return Decimal.Parse(value, NumberStyles.Number Or NumberStyles.AllowExponent, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function
End Class
