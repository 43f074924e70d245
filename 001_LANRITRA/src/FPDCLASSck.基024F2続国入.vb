' Copies per-insurer values from the shared two-dimensional work array 様式24HF02WK into the
' 様式24HF02N table, and appends three kinds of Shift_JIS CSV records read from the 様式24HF03 and
' 様式24HF032 tables. The update method walks the array column by column and asks ワーク参照2 whether
' each entry qualifies. It then sends one UPDATE per qualifying entry through DBC. The three
' export methods share one shape: they build a SELECT whose column names end in the two-digit
' pINDX, open the target file for append and write one line per row through CNM_CUT. In Finally
' they close the writer, delete a file left empty and add the call's row count to CHKCNT. OUTCNT
' is reset at the start of each export call, so CHKCNT is the running total across calls.
Imports System.Data.Odbc
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns False without touching the database when the work array is Nothing. Otherwise it
    ''' returns True after processing the leading filled columns, and rethrows any failure wrapped
    ''' with the method name. pﾈﾝﾄﾞ must be parseable by Date.Parse because it is converted for the
    ''' CONTL lookup, while the UPDATE's WHERE clause uses it as the raw string.
    ''' </summary>
    Public Function 基024F2続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        基024F2続国入 = False

        Try
            If 様式24HF02WK Is Nothing Then
                基024F2続国入 = False
                Exit Function
            End If

            Dim SQLjoin As String = ""
            ' Each column s of the work array is one entry. The row index selects the field: 1 is
            ' the prefecture, 2 the insurer, 3 a flag, and rows 4 to 38 hold the values written
            ' below.
            For s As Integer = 0 To 様式24HF02WK.GetLength(1) - 1 Step 1
                ' The first column whose row 0 is Nothing or whose row 1 is empty ends the loop,
                ' so entries after a gap are never processed even if they are filled.
                If 様式24HF02WK(0, s) Is Nothing OrElse 様式24HF02WK(1, s) = "" Then
                    Exit For
                Else
                    Dim wk As Object = 様式24HF02WK(0, s)
                    Dim zID As String

                    ' Looks up the CONTL/SEL work value for this year (formatted yyyyMMdd),
                    ' prefecture and insurer, with 0 as the fallback. Val turns the codes into
                    ' numbers, so "13" gives 13 but a non-numeric "abc" gives 0.
                    Dim w_出力順 As Double = ワーク参照2("CONTL", "SEL", String.Format("NENDO='{0}' AND TCD={1} AND HCD={2}", Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd"), Val(様式24HF02WK(1, s)), Val(様式24HF02WK(2, s))), 0)
                    ' Only entries whose lookup result is 1 and whose row 3 equals 2 are written.
                    ' All others are skipped silently and do not change the return value. Both
                    ' operands are evaluated because And does not short-circuit.
                    If w_出力順 = 1 And 様式24HF02WK(3, s) = 2 Then
                        zID = ""
                        zID = ""
                        ' SQLjoin is rebuilt from scratch for each qualifying entry, so exactly
                        ' one UPDATE is sent per entry.
                        SQLjoin = ""
                        SQLjoin &= "UPDATE 様式24HF02N"
                        SQLjoin &= "   SET "
                        ' zID supplies the separator: it is empty before the first assignment and
                        ' a comma before every later one.
                        SQLjoin &= zID & "H001 = " & Val(様式24HF02WK(4, s))
                        zID = ","
                        ' Text fields are quoted with apostrophes doubled, and numeric fields go
                        ' through Val, so a blank or non-numeric cell is written as 0. Each of the
                        ' four groups (suffixes 01 to 04) takes seven consecutive rows: a text
                        ' H010 field, then H056, H066, H057, H058, H059 and H060. A group starts
                        ' at row 5 + 7 × (group − 1), so group 3 starts at row 19.
                        SQLjoin &= zID & "H01001 = '" & Replace(様式24HF02WK(5, s), "'", "''") & "'"
                        zID = ","
                        SQLjoin &= zID & "H05601 = " & Val(様式24HF02WK(6, s))
                        zID = ","
                        SQLjoin &= zID & "H06601 = " & Val(様式24HF02WK(7, s))
                        zID = ","
                        SQLjoin &= zID & "H05701 = " & Val(様式24HF02WK(8, s))
                        zID = ","
                        SQLjoin &= zID & "H05801 = " & Val(様式24HF02WK(9, s))
                        zID = ","
                        SQLjoin &= zID & "H05901 = " & Val(様式24HF02WK(10, s))
                        zID = ","
                        SQLjoin &= zID & "H06001 = " & Val(様式24HF02WK(11, s))
                        zID = ","
                        SQLjoin &= zID & "H01002 = '" & Replace(様式24HF02WK(12, s), "'", "''") & "'"
                        zID = ","
                        SQLjoin &= zID & "H05602 = " & Val(様式24HF02WK(13, s))
                        zID = ","
                        SQLjoin &= zID & "H06602 = " & Val(様式24HF02WK(14, s))
                        zID = ","
                        SQLjoin &= zID & "H05702 = " & Val(様式24HF02WK(15, s))
                        zID = ","
                        SQLjoin &= zID & "H05802 = " & Val(様式24HF02WK(16, s))
                        zID = ","
                        SQLjoin &= zID & "H05902 = " & Val(様式24HF02WK(17, s))
                        zID = ","
                        SQLjoin &= zID & "H06002 = " & Val(様式24HF02WK(18, s))
                        zID = ","
                        SQLjoin &= zID & "H01003 = '" & Replace(様式24HF02WK(19, s), "'", "''") & "'"
                        zID = ","
                        SQLjoin &= zID & "H05603 = " & Val(様式24HF02WK(20, s))
                        zID = ","
                        SQLjoin &= zID & "H06603 = " & Val(様式24HF02WK(21, s))
                        zID = ","
                        SQLjoin &= zID & "H05703 = " & Val(様式24HF02WK(22, s))
                        zID = ","
                        SQLjoin &= zID & "H05803 = " & Val(様式24HF02WK(23, s))
                        zID = ","
                        SQLjoin &= zID & "H05903 = " & Val(様式24HF02WK(24, s))
                        zID = ","
                        SQLjoin &= zID & "H06003 = " & Val(様式24HF02WK(25, s))
                        zID = ","
                        SQLjoin &= zID & "H01004 = '" & Replace(様式24HF02WK(26, s), "'", "''") & "'"
                        zID = ","
                        SQLjoin &= zID & "H05604 = " & Val(様式24HF02WK(27, s))
                        zID = ","
                        SQLjoin &= zID & "H06604 = " & Val(様式24HF02WK(28, s))
                        zID = ","
                        SQLjoin &= zID & "H05704 = " & Val(様式24HF02WK(29, s))
                        zID = ","
                        SQLjoin &= zID & "H05804 = " & Val(様式24HF02WK(30, s))
                        zID = ","
                        SQLjoin &= zID & "H05904 = " & Val(様式24HF02WK(31, s))
                        zID = ","
                        SQLjoin &= zID & "H06004 = " & Val(様式24HF02WK(32, s))
                        zID = ","
                        ' Rows 33 to 38 fill the six I-suffixed columns, in the same order as the
                        ' per-group numeric fields.
                        SQLjoin &= zID & "H056I = " & Val(様式24HF02WK(33, s))
                        zID = ","
                        SQLjoin &= zID & "H066I = " & Val(様式24HF02WK(34, s))
                        zID = ","
                        SQLjoin &= zID & "H057I = " & Val(様式24HF02WK(35, s))
                        zID = ","
                        SQLjoin &= zID & "H058I = " & Val(様式24HF02WK(36, s))
                        zID = ","
                        SQLjoin &= zID & "H059I = " & Val(様式24HF02WK(37, s))
                        zID = ","
                        SQLjoin &= zID & "H060I = " & Val(様式24HF02WK(38, s))
                        zID = ","

                        ' The target row is keyed by year (the raw pﾈﾝﾄﾞ string), prefecture and
                        ' insurer. An entry with no matching row updates nothing.
                        SQLjoin &= " WHERE "
                        SQLjoin &= "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                        SQLjoin &= " AND 都道府県番号 = " & Val(様式24HF02WK(1, s))
                        SQLjoin &= " AND 保険者番号 = " & Val(様式24HF02WK(2, s))


                        Dim w_件数 As Integer = DBC.ExecuteSql5(SQLjoin)

                    End If
                End If
            Next

            基024F2続国入 = True

        Catch ex As Exception
            ' The original exception is kept as InnerException and the message is prefixed with
            ' the method name, so callers can tell which step failed.
            Throw New Exception("基024F2続国入 " & ex.Message, ex)
        Finally

        End Try


    End Function
    ''' <summary>
    ''' Appends one CSV line per matching 様式24HF03 row to pPATH, and returns True once the Finally
    ''' block has finished; failures are rethrown wrapped. pINDX picks which numbered column set is
    ''' read, and p行 is embedded in each record key.
    ''' </summary>
    Public Function 基FD024F301(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim OdbcReader As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim OUTSTR As String = ""
        Dim blnTRANS As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Column names end in pINDX as two digits, so pINDX 3 selects H01003, H07103 and so on.
        ' The aliases drop the suffix, which lets the read loop stay the same for every index.
        SQL &= ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQL &= ",tb1.H071" & pINDX.ToString("00") & " As tb1_H071"
        SQL &= ",tb1.H078" & pINDX.ToString("00") & " As tb1_H078"
        SQL &= ",tb1.H079" & pINDX.ToString("00") & " As tb1_H079"
        SQL &= ",tb1.H080" & pINDX.ToString("00") & " As tb1_H080"

        SQL &= " from 様式24HF03 As tb1 "
        ' Prefecture and insurer numbers pass through Val, so they are embedded as numbers, while
        ' the year is quoted with apostrophes doubled.
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
            & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
            & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F301 = False
        Dim SW As System.IO.StreamWriter
        ' --------------------------------------------CSV出力
        Dim enc As System.Text.Encoding
        ' ｼﾌﾄJISで書き込む
        enc = System.Text.Encoding.GetEncoding(932)
        ' The file is opened in append mode with code page 932 (Shift_JIS) and is created if
        ' missing. This happens before Try, so a failure to open is not wrapped and skips the
        ' Finally cleanup.
        SW = New System.IO.StreamWriter(pPATH, True, enc)
        ' blnTRANS records that SW is still open, so Finally closes it only when the normal path
        ' did not.
        blnTRANS = True

        Try
            ' OUTCNT counts only this call's rows. If this call writes nothing and the file is
            ' still empty, the check at the end deletes the file.
            OUTCNT = 0
            OdbcReader = DBC.ExecuteSql2(SQL)
            If OdbcReader.HasRows = True Then
                Do While OdbcReader.Read
                    ' The year column is converted to Date implicitly; a value that cannot be
                    ' converted throws and ends the export.
                    Dim w_年度 As Date = OdbcReader.Item("tb1_年度")
                    Dim w_year As String = OdbcReader.Item("tb1_年度")
                    Dim w_区分 As String = OdbcReader.Item("tb1_都道府県番号")
                    ' When the insurer master has an OLDHCD for this insurer, it replaces the
                    ' current number in the key. A value of "0" is treated the same as having no
                    ' old code.
                    Dim w_保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdbcReader.Item("tb1_保険者番号"))
                    If w_保険者 = "0" Then w_保険者 = ""
                    ' Val followed by "000" pads the code to three digits. For example, OLDHCD "0"
                    ' with insurer 7 gives "007", while OLDHCD "45" gives "045".
                    Dim w_FILE As String = Val(If(w_保険者 <> "", w_保険者, OdbcReader.Item("tb1_保険者番号"))).ToString("000")
                    Dim w_行数 As String = p行.ToString("00")
                    OUTSTR = ""
                    ' The quoted key is "4F3", then the two-digit p行, the last two digits of the
                    ' year, the two-digit prefecture and the three-digit code. With p行 5,
                    ' prefecture 13 and code 7 it reads "4F305yy13007", where yy is the two year
                    ' digits.
                    OUTSTR &= """" & "4F3" & w_行数 & w_年度.ToString("yyyy").Substring(2, 2) & Val(OdbcReader.Item("tb1_都道府県番号")).ToString("00") & w_FILE & """"
                    ' H010 is the one quoted text field; the remaining values are written
                    ' unquoted, as they come from the reader.
                    OUTSTR &= ",""" & OdbcReader.Item("tb1_H010") & """"
                    OUTSTR &= "," & OdbcReader.Item("tb1_H071")
                    OUTSTR &= "," & OdbcReader.Item("tb1_H078")
                    OUTSTR &= "," & OdbcReader.Item("tb1_H079")
                    OUTSTR &= "," & OdbcReader.Item("tb1_H080")
                    '------------------------------------------------
                    SW.WriteLine(CNM_CUT(OUTSTR))
                    '------------------------------------------------
                    OUTCNT = OUTCNT + 1


                Loop
            End If

            ' ------------------------------------------
            SW.Close()
            ' Cleared right after the close so that Finally does not close the writer a second
            ' time.
            blnTRANS = False

        Catch ex As Exception
            Throw New Exception("基FD024F301 " & ex.Message, ex)
        Finally
            ' ------------------------------------------
            If blnTRANS = True Then
                SW.Close()
            End If

            ' When earlier calls have already written to the same file, it is non-empty and stays
            ' even if this call wrote nothing; CHKCNT then grows by 0.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT is never reset in these methods, so it keeps accumulating over every
                ' export call.
                CHKCNT += OUTCNT
            End If

            ' The reader is disposed whether or not the read loop finished.
            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()
        End Try

        基FD024F301 = True

    End Function
    ''' <summary>
    ''' Follows the same flow as 基FD024F301, but reads table 様式24HF032 and its H111, H118, H119 and
    ''' H120 columns for index pINDX.
    ''' </summary>
    Public Function 基FD024F302(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        Dim OdbcReader As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim OUTSTR As String = ""
        Dim blnTRANS As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H111" & pINDX.ToString("00") & " As tb1_H111"
        SQL &= ",tb1.H118" & pINDX.ToString("00") & " As tb1_H118"
        SQL &= ",tb1.H119" & pINDX.ToString("00") & " As tb1_H119"
        SQL &= ",tb1.H120" & pINDX.ToString("00") & " As tb1_H120"

        ' Unlike the other two exports, this one reads 様式24HF032, with the same year, prefecture
        ' and insurer filter.
        SQL &= " from 様式24HF032 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
            & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
            & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F302 = False
        Dim SW As System.IO.StreamWriter
        ' --------------------------------------------CSV出力
        Dim enc As System.Text.Encoding
        ' ｼﾌﾄJISで書き込む
        enc = System.Text.Encoding.GetEncoding(932)
        SW = New System.IO.StreamWriter(pPATH, True, enc)
        blnTRANS = True

        Try
            OUTCNT = 0
            OdbcReader = DBC.ExecuteSql2(SQL)
            If OdbcReader.HasRows = True Then
                Do While OdbcReader.Read
                    Dim w_年度 As Date = OdbcReader.Item("tb1_年度")
                    Dim w_year As String = OdbcReader.Item("tb1_年度")
                    Dim w_区分 As String = OdbcReader.Item("tb1_都道府県番号")
                    Dim w_保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdbcReader.Item("tb1_保険者番号"))
                    If w_保険者 = "0" Then w_保険者 = ""
                    Dim w_FILE As String = Val(If(w_保険者 <> "", w_保険者, OdbcReader.Item("tb1_保険者番号"))).ToString("000")
                    Dim w_行数 As String = p行.ToString("00")
                    OUTSTR = ""
                    OUTSTR &= """" & "4F3" & w_行数 & w_年度.ToString("yyyy").Substring(2, 2) & Val(OdbcReader.Item("tb1_都道府県番号")).ToString("00") & w_FILE & """"
                    ' A literal unquoted 0 fills the second field, where 基FD024F301 writes the
                    ' quoted H010 text, so all three record types have six fields.
                    OUTSTR &= "," & 0
                    OUTSTR &= "," & OdbcReader.Item("tb1_H111")
                    OUTSTR &= "," & OdbcReader.Item("tb1_H118")
                    OUTSTR &= "," & OdbcReader.Item("tb1_H119")
                    OUTSTR &= "," & OdbcReader.Item("tb1_H120")
                    '------------------------------------------------
                    SW.WriteLine(CNM_CUT(OUTSTR))
                    '------------------------------------------------
                    OUTCNT = OUTCNT + 1


                Loop
            End If

            ' ------------------------------------------
            SW.Close()
            blnTRANS = False

        Catch ex As Exception
            Throw New Exception("基FD024F302 " & ex.Message, ex)
        Finally
            ' ------------------------------------------
            If blnTRANS = True Then
                SW.Close()
            End If


            ' The same rule as the first export applies here: only a zero-length file is deleted,
            ' and otherwise this call's count is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()

        End Try

        基FD024F302 = True

    End Function
    ''' <summary>
    ''' Follows the same flow as 基FD024F301 on table 様式24HF03, reading the H081, H088, H089 and H090
    ''' column set for index pINDX.
    ''' </summary>
    Public Function 基FD024F303(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim OdbcReader As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim OUTSTR As String = ""
        Dim blnTRANS As Boolean = False


        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H081" & pINDX.ToString("00") & " As tb1_H081"
        SQL &= ",tb1.H088" & pINDX.ToString("00") & " As tb1_H088"
        SQL &= ",tb1.H089" & pINDX.ToString("00") & " As tb1_H089"
        SQL &= ",tb1.H090" & pINDX.ToString("00") & " As tb1_H090"

        SQL &= " from 様式24HF03 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
            & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
            & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F303 = False
        Dim SW As System.IO.StreamWriter
        ' --------------------------------------------CSV出力
        Dim enc As System.Text.Encoding
        ' ｼﾌﾄJISで書き込む
        enc = System.Text.Encoding.GetEncoding(932)
        SW = New System.IO.StreamWriter(pPATH, True, enc)
        blnTRANS = True

        Try
            OUTCNT = 0
            OdbcReader = DBC.ExecuteSql2(SQL)
            If OdbcReader.HasRows = True Then
                Do While OdbcReader.Read
                    Dim w_年度 As Date = OdbcReader.Item("tb1_年度")
                    Dim w_year As String = OdbcReader.Item("tb1_年度")
                    Dim w_区分 As String = OdbcReader.Item("tb1_都道府県番号")
                    Dim w_保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdbcReader.Item("tb1_保険者番号"))
                    If w_保険者 = "0" Then w_保険者 = ""
                    Dim w_FILE As String = Val(If(w_保険者 <> "", w_保険者, OdbcReader.Item("tb1_保険者番号"))).ToString("000")
                    Dim w_行数 As String = p行.ToString("00")
                    OUTSTR = ""
                    OUTSTR &= """" & "4F3" & w_行数 & w_年度.ToString("yyyy").Substring(2, 2) & Val(OdbcReader.Item("tb1_都道府県番号")).ToString("00") & w_FILE & """"
                    ' As in 基FD024F302, a constant 0 takes the place of the text field.
                    OUTSTR &= "," & 0
                    ' Fix drops the fractional part toward zero, so 12.7 becomes 12 and -3.5
                    ' becomes -3. As a result, these four values are written as whole numbers.
                    OUTSTR &= "," & Fix(OdbcReader.Item("tb1_H081"))
                    OUTSTR &= "," & Fix(OdbcReader.Item("tb1_H088"))
                    OUTSTR &= "," & Fix(OdbcReader.Item("tb1_H089"))
                    OUTSTR &= "," & Fix(OdbcReader.Item("tb1_H090"))
                    '------------------------------------------------
                    SW.WriteLine(CNM_CUT(OUTSTR))
                    '------------------------------------------------
                    OUTCNT = OUTCNT + 1


                Loop
            End If

            ' ------------------------------------------
            SW.Close()
            blnTRANS = False

        Catch ex As Exception
            Throw New Exception("基FD024F303 " & ex.Message, ex)
        Finally
            ' ------------------------------------------
            If blnTRANS = True Then
                SW.Close()
            End If

            ' A file created empty by this call's append open is removed here when no rows
            ' matched.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()
        End Try

        基FD024F303 = True


    End Function
End Class
