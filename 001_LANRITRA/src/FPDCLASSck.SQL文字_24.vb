' Maintains the 様式24HF02N table and exports it. Two methods copy rows of the 入力WK grid into
' existing records with UPDATE statements. One method deletes and one inserts blank records, both
' driven by the CONTL grid. 基FD024F2続国 writes the selected records for a year and prefecture to a
' Shift_JIS CSV file. Every statement is built as text, with values passed through SQL文字_24 or
' SQL数値_24 and run through DBC. Records are keyed by 年度, 都道府県番号 and 保険者番号, so the update methods
' change only records that already exist for that key, such as those 基FD024F2続前 inserts.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Makes a value fit inside a single-quoted SQL literal by doubling each quote, so it's becomes
    ''' it''s; Nothing converts to an empty string first.
    ''' </summary>
    Private Shared Function SQL文字_24(pVAL As Object) As String
        Return Convert.ToString(pVAL).Replace("'", "''")
    End Function

    Private Shared Function SQL数値_24(pVAL As Object) As String
        ' Parses with Float style under the invariant culture, so a sign, a decimal point and an
        ' exponent are accepted but a thousands separator is not: " 1.50 " gives "1.50" and "2e1"
        ' gives "20". Blank or non-numeric input throws FormatException, which the callers' Catch
        ' blocks wrap.
        Return Decimal.Parse(Convert.ToString(pVAL).Trim(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Writes one numbered slot of 様式24HF02N from 入力WK: gINDX picks the column suffix, and gNO1 is
    ''' the number that field 24 of a grid row must carry. Returns False only when 入力WK is Nothing;
    ''' otherwise it returns True or throws the wrapped exception.
    ''' </summary>
    Public Function 基FD024F2続入2(gINDX As Integer, gNO1 As Integer) As Boolean
        基FD024F2続入2 = False
        Try
            If 入力WK Is Nothing Then
                基FD024F2続入2 = False
                Exit Function
            End If

            Dim SQLtext As String = ""
            ' 入力WK is indexed (field, row), so the loop walks the second dimension and stops at
            ' the first row whose field 0 is empty.
            For vI = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, vI) Is Nothing OrElse 入力WK(0, vI) = "" Then Exit For
                Dim vNEN = 入力WK(21, vI)
                ' Field 21 holds an eight-digit date such as 20240401, rewritten as 2024/04/01 for
                ' the 年度 comparison; a shorter value makes Substring throw.
                Dim vNEN01 = vNEN.Substring(0, 4) + "/" + vNEN.Substring(4, 2) + "/" + vNEN.Substring(6, 2)

                ' A row is written only when its type is 4F6, its number equals gNO1 and the CONTL
                ' lookup keyed on year, prefecture and insurer returns 1. VB And evaluates all
                ' three operands, so the lookup runs for every row.
                If 入力WK(25, vI) = "4F6" And 入力WK(24, vI) = gNO1 And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, vI) & " AND TCD = " & 入力WK(22, vI) & " AND HCD = " & 入力WK(23, vI), 0) = 1 Then
                    Dim vCOMMA As String = ""
                    vCOMMA = ""
                    SQLtext = ""
                    SQLtext = SQLtext & "UPDATE 様式24HF02N"
                    SQLtext = SQLtext & "   SET "
                    ' Column names join a prefix with gINDX padded to two digits, so gINDX 3 sets
                    ' H01003 from field 1 as text and H05603 through H06003 from fields 2 to 7 as
                    ' numbers. The repeated gNO1 test always holds inside this branch, so every
                    ' column is set and vCOMMA separates them.
                    If 入力WK(24, vI) = gNO1 Then : SQLtext = SQLtext & vCOMMA & "H010" & Val(gINDX).ToString("00") & " = '" & SQL文字_24(入力WK(1, vI)) & "'" : vCOMMA = "," : End If
                    If 入力WK(24, vI) = gNO1 Then : SQLtext = SQLtext & vCOMMA & "H056" & Val(gINDX).ToString("00") & " = " & SQL数値_24(入力WK(2, vI)) : vCOMMA = "," : End If
                    If 入力WK(24, vI) = gNO1 Then : SQLtext = SQLtext & vCOMMA & "H066" & Val(gINDX).ToString("00") & " = " & SQL数値_24(入力WK(3, vI)) : vCOMMA = "," : End If
                    If 入力WK(24, vI) = gNO1 Then : SQLtext = SQLtext & vCOMMA & "H057" & Val(gINDX).ToString("00") & " = " & SQL数値_24(入力WK(4, vI)) : vCOMMA = "," : End If
                    If 入力WK(24, vI) = gNO1 Then : SQLtext = SQLtext & vCOMMA & "H058" & Val(gINDX).ToString("00") & " = " & SQL数値_24(入力WK(5, vI)) : vCOMMA = "," : End If
                    If 入力WK(24, vI) = gNO1 Then : SQLtext = SQLtext & vCOMMA & "H059" & Val(gINDX).ToString("00") & " = " & SQL数値_24(入力WK(6, vI)) : vCOMMA = "," : End If
                    If 入力WK(24, vI) = gNO1 Then : SQLtext = SQLtext & vCOMMA & "H060" & Val(gINDX).ToString("00") & " = " & SQL数値_24(入力WK(7, vI)) : vCOMMA = "," : End If
                    ' The record is matched by the reformatted year plus the prefecture and
                    ' insurer numbers from fields 22 and 23.
                    SQLtext = SQLtext & " WHERE "
                    SQLtext = SQLtext & "年度 = '" & SQL文字_24(vNEN01) & "'"
                    SQLtext = SQLtext & " AND 都道府県番号 = " & SQL数値_24(入力WK(22, vI))
                    SQLtext = SQLtext & " AND 保険者番号 = " & SQL数値_24(入力WK(23, vI))
                    If 入力WK(24, vI) = gNO1 Then
                        ' Each qualifying row runs its own UPDATE at once; the count returned by
                        ' ExecuteSql5 is not examined.
                        Dim iRtn As Integer = DBC.ExecuteSql5(SQLtext)
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any failure, including a bad date or number, is rethrown with the method name
            ' prefixed and the original kept as InnerException.
            Throw New Exception("基FD024F2続入2 " + ex.Message, ex)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same walk over 入力WK as 基FD024F2続入2 but fixed to row number 6, writing the I-suffixed columns
    ''' and 省令8条 instead of a numbered slot.
    ''' </summary>
    Public Function 基FD024F2続入3() As Boolean
        基FD024F2続入3 = False
        Try
            If 入力WK Is Nothing Then
                基FD024F2続入3 = False
                Exit Function
            End If

            Dim SQLtext As String = ""
            For vI = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, vI) Is Nothing OrElse 入力WK(0, vI) = "" Then Exit For
                Dim vNEN = 入力WK(21, vI)
                Dim vNEN01 = vNEN.Substring(0, 4) + "/" + vNEN.Substring(4, 2) + "/" + vNEN.Substring(6, 2)
                Dim vTCD = 入力WK(22, vI)
                Dim vHCD = 入力WK(23, vI)

                ' Only rows typed 4F6 with number 6 that the CONTL SEL lookup reports as 1 produce
                ' an UPDATE.
                If 入力WK(25, vI) = "4F6" And 入力WK(24, vI) = 6 And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, vI) & " AND TCD = " & 入力WK(22, vI) & " AND HCD = " & 入力WK(23, vI), 0) = 1 Then
                    Dim vCOMMA As String = ""
                    vCOMMA = ""
                    SQLtext = ""
                    SQLtext = SQLtext & "UPDATE 様式24HF02N"
                    SQLtext = SQLtext & "   SET "
                    ' Fields 2 to 7 map to H056I, H066I, H057I, H058I, H059I and H060I; field 1 is
                    ' not written here.
                    If 入力WK(24, vI) = 6 Then : SQLtext = SQLtext & vCOMMA & "H056I = " & SQL数値_24(入力WK(2, vI)) : vCOMMA = "," : End If
                    If 入力WK(24, vI) = 6 Then : SQLtext = SQLtext & vCOMMA & "H066I = " & SQL数値_24(入力WK(3, vI)) : vCOMMA = "," : End If
                    If 入力WK(24, vI) = 6 Then : SQLtext = SQLtext & vCOMMA & "H057I = " & SQL数値_24(入力WK(4, vI)) : vCOMMA = "," : End If
                    If 入力WK(24, vI) = 6 Then : SQLtext = SQLtext & vCOMMA & "H058I = " & SQL数値_24(入力WK(5, vI)) : vCOMMA = "," : End If
                    If 入力WK(24, vI) = 6 Then : SQLtext = SQLtext & vCOMMA & "H059I = " & SQL数値_24(入力WK(6, vI)) : vCOMMA = "," : End If
                    If 入力WK(24, vI) = 6 Then : SQLtext = SQLtext & vCOMMA & "H060I = " & SQL数値_24(入力WK(7, vI)) : vCOMMA = "," : End If
                    ' 省令8条 takes the CONTL 算定省令 value for the same year, prefecture and insurer,
                    ' quoted as text, and is appended after the six numeric columns without a
                    ' condition.
                    SQLtext = SQLtext & vCOMMA & "省令8条 = '" & SQL文字_24(ワーク参照2("CONTL", "算定省令", "NENDO=" & vNEN & " AND TCD=" & vTCD & " AND HCD=" & vHCD, 0)) & "'" : vCOMMA = "," '①④⑤⑥
                    SQLtext = SQLtext & " WHERE "
                    SQLtext = SQLtext & "年度 = '" & SQL文字_24(vNEN01) & "'"
                    SQLtext = SQLtext & " AND 都道府県番号 = " & SQL数値_24(入力WK(22, vI))
                    SQLtext = SQLtext & " AND 保険者番号 = " & SQL数値_24(入力WK(23, vI))
                    If 入力WK(24, vI) = 6 Then
                        Dim iRtn As Integer = DBC.ExecuteSql5(SQLtext)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD024F2続入3 " + ex.Message, ex)
        End Try
        Return True
    End Function
#Region "未使用"
    ''' <summary>
    ''' Deletes the 様式24HF02N record for each CONTL row whose field 106 is 1 and field 45 is 0,
    ''' keyed by the year in field 1 and the prefecture and insurer in fields 2 and 3.
    ''' </summary>
    Public Function 基FD024F2続削() As Boolean
        基FD024F2続削 = False
        Try
            Dim SQLtext As String = ""
            For vI = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, vI) = "" Then Exit For
                If CONTL(106, vI) = 1 And CONTL(45, vI) = 0 Then
                    Dim vNEN As String = CONTL(1, vI)
                    ' DateTime.Parse reads 20240401 as 2024/04/01; assigning the DateTime to a
                    ' String then formats it with the current culture, so the text compared with
                    ' 年度 follows the machine's date settings.
                    Dim vNEN01 As String = DateTime.Parse(vNEN.Substring(0, 4) + "/" + vNEN.Substring(4, 2) + "/" + vNEN.Substring(6, 2))
                    SQLtext = ""
                    SQLtext = SQLtext & "DELETE FROM 様式24HF02N"
                    SQLtext = SQLtext & " WHERE "
                    SQLtext = SQLtext & "年度 = '" & SQL文字_24(vNEN01) & "'"
                    SQLtext = SQLtext & " AND 都道府県番号 = " & SQL数値_24(CONTL(2, vI))
                    SQLtext = SQLtext & " AND 保険者番号 = " & SQL数値_24(CONTL(3, vI))
                    Dim iRtn As Integer = DBC.ExecuteSql5(SQLtext)
                End If
            Next
            ' Returns True after all rows, even when no row qualified.
            Return True
        Catch ex As Exception
            Throw New Exception("基FD024F2続削 " + ex.Message, ex)
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Inserts a blank 様式24HF02N record for each CONTL row of the requested prefecture whose fields
    ''' 106 and 45 are both 1 and for which Exist, queried on the given year and prefecture, gives a
    ''' true result.
    ''' </summary>
    Public Function 基FD024F2続前(gﾈﾝﾄﾞ As String, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD024F2続前 = False
        Try
            Dim SQLtext As String = ""
            'INSERT
            For vI = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, vI) = "" Then Exit For
                ' Field 2 is compared with gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ padded to two digits, so "7" matches
                ' "07". Because And evaluates every operand, Decimal.Parse of field 3 runs for
                ' each row and throws on a non-numeric insurer number.
                If CONTL(2, vI) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, vI)), "様式24HF02N", "保険者番号", "年度 = '" & SQL文字_24(gﾈﾝﾄﾞ) & "' AND 都道府県番号 = " & SQL数値_24(CONTL(2, vI))) And _
                CONTL(106, vI) = 1 And CONTL(45, vI) = 1 Then
                    SQLtext = ""
                    SQLtext = SQLtext & "Insert Into 様式24HF02N"
                    SQLtext = SQLtext & "  ("
                    SQLtext = SQLtext & "年度"
                    SQLtext = SQLtext & ",都道府県番号"
                    SQLtext = SQLtext & ",保険者番号"
                    SQLtext = SQLtext & ",H01001"
                    SQLtext = SQLtext & ",H01002"
                    SQLtext = SQLtext & ",H01003"
                    SQLtext = SQLtext & ",H01004"
                    SQLtext = SQLtext & ",省令8条"
                    SQLtext = SQLtext & ") Values  ("
                    ' A blank year is stored as NULL; otherwise the year text is quoted as given.
                    SQLtext = SQLtext & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & SQL文字_24(gﾈﾝﾄﾞ) & "'")
                    SQLtext = SQLtext & "," & SQL数値_24(CONTL(2, vI))
                    SQLtext = SQLtext & "," & SQL数値_24(CONTL(3, vI))
                    ' The slot type columns H01001 to H01004 and 省令8条 start as empty strings, one
                    ' literal per column listed above; adding a column needs a matching value
                    ' here.
                    SQLtext = SQLtext & ",''"
                    SQLtext = SQLtext & ",''"
                    SQLtext = SQLtext & ",''"
                    SQLtext = SQLtext & ",''"
                    SQLtext = SQLtext & ",''"
                    SQLtext = SQLtext & ")"
                    Dim iRtn As Integer = DBC.ExecuteSql5(SQLtext)
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New Exception("基FD024F2続前 " + ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Exports the 様式24HF02N records for one year and prefecture to a comma-separated file at
    ''' pPATH, one line per record, and adds the line count to CHKCNT.
    ''' </summary>
    Public Function 基FD024F2続国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        'fpdckB08.vbからの決めうちです

        Dim OdrDr As OdbcDataReader = Nothing
        Dim SQLtext As String = ""
        Dim strWk As String = ""
        Dim o_ErrFlg As Boolean = False
        ''2024/08/07 add 本修正ではＵＫを含めない。 Start
        SQLtext = "select "
        SQLtext = SQLtext & " tb1.年度 As tb1_年度"
        SQLtext = SQLtext & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtext = SQLtext & ",tb1.保険者番号 As tb1_保険者番号"
        SQLtext = SQLtext & ",tb1.H001 As tb1_H001"
        SQLtext = SQLtext & ",tb1.H01001 As tb1_H01001"
        SQLtext = SQLtext & ",tb1.H05601 As tb1_H05601"
        SQLtext = SQLtext & ",tb1.H06601 As tb1_H06601"
        SQLtext = SQLtext & ",tb1.H05701 As tb1_H05701"
        SQLtext = SQLtext & ",tb1.H05801 As tb1_H05801"
        SQLtext = SQLtext & ",tb1.H05901 As tb1_H05901"
        SQLtext = SQLtext & ",tb1.H06001 As tb1_H06001"
        SQLtext = SQLtext & ",tb1.H01002 As tb1_H01002"
        SQLtext = SQLtext & ",tb1.H05602 As tb1_H05602"
        SQLtext = SQLtext & ",tb1.H06602 As tb1_H06602"
        SQLtext = SQLtext & ",tb1.H05702 As tb1_H05702"
        SQLtext = SQLtext & ",tb1.H05802 As tb1_H05802"
        SQLtext = SQLtext & ",tb1.H05902 As tb1_H05902"
        SQLtext = SQLtext & ",tb1.H06002 As tb1_H06002"
        SQLtext = SQLtext & ",tb1.H01003 As tb1_H01003"
        SQLtext = SQLtext & ",tb1.H05603 As tb1_H05603"
        SQLtext = SQLtext & ",tb1.H06603 As tb1_H06603"
        SQLtext = SQLtext & ",tb1.H05703 As tb1_H05703"
        SQLtext = SQLtext & ",tb1.H05803 As tb1_H05803"
        SQLtext = SQLtext & ",tb1.H05903 As tb1_H05903"
        SQLtext = SQLtext & ",tb1.H06003 As tb1_H06003"
        SQLtext = SQLtext & ",tb1.H01004 As tb1_H01004"
        SQLtext = SQLtext & ",tb1.H05604 As tb1_H05604"
        SQLtext = SQLtext & ",tb1.H06604 As tb1_H06604"
        SQLtext = SQLtext & ",tb1.H05704 As tb1_H05704"
        SQLtext = SQLtext & ",tb1.H05804 As tb1_H05804"
        SQLtext = SQLtext & ",tb1.H05904 As tb1_H05904"
        SQLtext = SQLtext & ",tb1.H06004 As tb1_H06004"
        SQLtext = SQLtext & ",tb1.H056I As tb1_H056I"
        SQLtext = SQLtext & ",tb1.H066I As tb1_H066I"
        SQLtext = SQLtext & ",tb1.H057I As tb1_H057I"
        SQLtext = SQLtext & ",tb1.H058I As tb1_H058I"
        SQLtext = SQLtext & ",tb1.H059I As tb1_H059I"
        SQLtext = SQLtext & ",tb1.H060I As tb1_H060I"
        SQLtext = SQLtext & " from 様式24HF02N As tb1 "
        ' The join keeps only insurers listed in 県集計保険者 for the same year with DIV K and 集計SEL01
        ' equal to 1; insurer number 0 is excluded.
        SQLtext = SQLtext & " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        SQLtext = SQLtext & " " &
            " where " &
            " tb2.DIV='K' " &
            "  and  " & " tb2.集計SEL01=1 " &
            "  and  " & " tb1.年度='" & SQL文字_24(pﾈﾝﾄﾞ) & "' " &
            "  and  " & " tb1.都道府県番号=" & SQL数値_24(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and  " & " tb1.保険者番号<>0 "
        ''2024/08/07 add 本修正ではＵＫを含めない。 End
        SQLtext = SQLtext & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "
        基FD024F2続国 = False

        Dim wEncoding As System.Text.Encoding
        ' Code page 932 is Shift_JIS, the encoding the file is written in.
        wEncoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened before Try with append False, so an existing file is overwritten,
        ' and a failure here propagates unwrapped without the Finally cleanup.
        Dim objSW As New System.IO.StreamWriter(pPATH, False, wEncoding)
        ' o_ErrFlg stays True until the normal Close, telling Finally whether it still has to
        ' close the writer.
        o_ErrFlg = True
        Try
            ' OUTCNT is reset on each call and counts written lines; Finally relies on it.
            OUTCNT = 0

            OdrDr = DBC.ExecuteSql2(SQLtext)
            If OdrDr.HasRows Then
                Do Until OdrDr.Read = False
                    ' CDate parses pﾈﾝﾄﾞ for each record, and only its two-digit year is kept, so
                    ' 2024/04/01 gives 24.
                    Dim dtNENDO = CDate(pﾈﾝﾄﾞ)
                    ' Refer looks up OLDHCD for the insurer in 保険者マスタ; a value of 0 is treated as
                    ' none.
                    Dim vOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdrDr("tb1_保険者番号"))
                    If vOLDHCD = "0" Then vOLDHCD = ""
                    ' An older number, when present, replaces the current one in the output; with
                    ' OLDHCD 0 and insurer 7 the line carries 007.
                    Dim vOUTHCD As String = If(vOLDHCD <> "", vOLDHCD, OdrDr("tb1_保険者番号"))

                    strWk = ""
                    strWk = strWk & Val(dtNENDO.ToString("yy")).ToString("00")
                    strWk = strWk & "," & Val(OdrDr("tb1_都道府県番号")).ToString("00")     '出力の場合2桁ゼロサプレス
                    strWk = strWk & "," & Val(vOUTHCD).ToString("000")  '出力の場合3桁ゼロサプレス
                    strWk = strWk & "," & OdrDr("tb1_H001")     '/*様式番号*/
                    ' Type codes are wrapped in double quotes only when non-empty; the numeric
                    ' fields pass through Val, so non-numeric text becomes 0.
                    strWk = strWk & "," & If(OdrDr("tb1_H01001") <> "", """" & OdrDr("tb1_H01001") & """", "") '/*①新規継続種別*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05601"))   '/*①短期(新規)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H06601"))   '/*①短期(継続)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05701"))   '/*①「給付の種類割合(新規)」*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05801"))   '/*①割合(新規)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05901"))   '/*①「給付の種類割合(継続)」*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H06001"))   '/*①割合(継続)*/
                    strWk = strWk & "," & If(OdrDr("tb1_H01002") <> "", """" & OdrDr("tb1_H01002") & """", "") '/*②新規継続種別*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05602"))   '/*②短期(新規)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H06602"))   '/*②短期(継続)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05702"))   '/*②「給付の種類割合(新規)」*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05802"))   '/*②割合(新規)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05902"))   '/*②「給付の種類割合(継続)」*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H06002"))   '/*②割合(継続)*/
                    strWk = strWk & "," & If(OdrDr("tb1_H01003") <> "", """" & OdrDr("tb1_H01003") & """", "") '/*③新規継続種別*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05603"))   '/*③短期(新規)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H06603"))   '/*③短期(継続)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05703"))   '/*③「給付の種類割合(新規)」*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05803"))   '/*③割合(新規)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05903"))   '/*③「給付の種類割合(継続)」*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H06003"))   '/*③割合(継続)*/
                    strWk = strWk & "," & If(OdrDr("tb1_H01004") <> "", """" & OdrDr("tb1_H01004") & """", "") '/*④新規継続種別*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05604"))   '/*④短期(新規)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H06604"))   '/*④短期(継続)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05704"))   '/*④「給付の種類割合(新規)」*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05804"))   '/*④割合(新規)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H05904"))   '/*④「給付の種類割合(継続)」*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H06004"))   '/*④割合(継続)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H056I"))   '/*⑥短期(新規)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H066I"))   '/*⑥短期(継続)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H057I"))   '/*⑥「給付の種類割合(新規)」*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H058I"))   '/*⑥割合(新規)*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H059I"))   '/*⑥「給付の種類割合(継続)」*/
                    strWk = strWk & "," & Val(OdrDr("tb1_H060I"))   '/*⑥割合(継続)*/

                    ' Each line goes through CNM_CUT before it is written.
                    objSW.WriteLine(CNM_CUT(strWk))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            ' Closing here flushes the file, and clearing the flag stops Finally from closing it a
            ' second time.
            objSW.Close() : o_ErrFlg = False

            Return True

        Catch ex As Exception
            Throw New Exception("基FD024F2続国 " + ex.Message, ex)
        Finally
            If o_ErrFlg = True Then
                objSW.Close()
            End If
            ' Finally runs on success and on error. A file with no lines is deleted; otherwise the
            ' count, including a partial one from a failed run, is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file has been settled.
            If OdrDr IsNot Nothing Then OdrDr.Dispose()
        End Try

    End Function

End Class
