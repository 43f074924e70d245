' Writes rows of table 様式24HF2 for one year, prefecture number and insurer number to a CSV file
' encoded in code page 932 (Shift_JIS), with one method for each record code from 5F223 to 5F228.
' Every method takes the same path: it builds a filtered query, opens the target file for append,
' reads rows through DBC.ExecuteSql2, and resolves the insurer code through Refer on 保険者マスタ. It
' then writes a quoted key plus six fields, passing each line through CNM_CUT. The methods share
' two class counters: OUTCNT is reset at the start of each call and counts that call's lines, and
' CHKCNT adds up each call's count, so it totals lines over successive calls. Because the file is
' appended to, several methods can write to one path in turn.
Imports System.IO
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Appends one line per matching row, with key prefix 5F223 followed by columns A471, A472,
    ''' A473, A064, A065 and A066 in that order. It returns True whenever it returns normally, and
    ''' any failure inside the Try reaches the caller as an exception.
    ''' </summary>
    Public Function 基FD025F223(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RET As Boolean
        Dim DBDR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim OUTDATA As String = ""
        Dim WW_ERR As Boolean = False
        ' Each selected column gets a tb1_ alias, and the reader is indexed by those alias names
        ' below, so renaming an alias means changing the matching DBDR(...) lookup too.
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.A471 As tb1_A471"
        strSQL &= ",tb1.A472 As tb1_A472"
        strSQL &= ",tb1.A473 As tb1_A473"
        strSQL &= ",tb1.A064 As tb1_A064"
        strSQL &= ",tb1.A065 As tb1_A065"
        strSQL &= ",tb1.A066 As tb1_A066"
        strSQL &= " from 様式24HF2 As tb1 "
        ' The year is quoted as a string with single quotes doubled. The prefecture and insurer
        ' numbers pass through Val and are inserted as bare numbers, so "013" becomes 13 and a
        ' non-numeric value becomes 0.
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
           & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
           & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The WHERE clause already fixes all three sort keys, so this ordering only affects rows
        ' that share the same year, prefecture and insurer.
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RET = False

        ' The writer is opened with append set to True and before the Try. If opening fails, the
        ' exception propagates without the method-name prefix and the Finally cleanup never runs.
        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim writer As New StreamWriter(pPATH, True, enc)
        ' WW_ERR stays True until the Try finishes normally, so the Finally block closes the
        ' writer only when the Try did not reach its own Close.
        WW_ERR = True
        Try
            ' CSVファイル出力
            OUTCNT = 0
            ' OUTCNT was just reset, so after the loop it holds only this call's line count. The
            ' reader is disposed in the Finally block whether or not the loop succeeds.
            DBDR = DBC.ExecuteSql2(strSQL)
            ' With no rows the loop is skipped and OUTCNT stays 0, which is the case the Finally
            ' block uses when deciding whether to delete the file.
            If DBDR.HasRows Then
                While DBDR.Read
                    ' The year column is converted implicitly to Date, and only its four-digit
                    ' year is used later. A value that cannot be converted throws, and the Catch
                    ' rethrows it with the method-name prefix.
                    Dim xxx As Date = DBDR("tb1_年度")
                    Dim wﾈﾝﾄﾞ As String = DBDR("tb1_年度")
                    Dim wﾄﾄﾞｳﾌｹﾝ As String = DBDR("tb1_都道府県番号")
                    ' Looks up OLDHCD in 保険者マスタ for the row's insurer number as HCD. A result of
                    ' "0" is cleared so that it counts as no mapping, like an empty result.
                    Dim H_CD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DBDR("tb1_保険者番号"))
                    If H_CD = "0" Then
                        H_CD = ""
                    End If
                    ' Uses the mapped code if there is one, otherwise the row's own insurer
                    ' number, and formats it to at least three digits. For example, with no
                    ' mapping and number 7 it gives "007", with mapping "12" it gives "012", and
                    ' 1234 stays "1234" because the format pads but never truncates.
                    Dim 保険者番号 As String = Val(CStr(If(H_CD <> "", H_CD, DBDR("tb1_保険者番号")))).ToString("000")

                    OUTDATA = ""
                    ' Builds the quoted key from the record code, two-digit year, two-digit
                    ' prefecture and insurer digits. For example, year 2021, prefecture 3 and
                    ' insurer "007" give "5F2232103007" inside double quotes. The data fields that
                    ' follow are unquoted.
                    OUTDATA &= """5F223" & xxx.ToString("yyyy").Substring(2, 2) & Val(DBDR("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    OUTDATA &= "," & DBDR("tb1_A471")     'A471
                    OUTDATA &= "," & DBDR("tb1_A472")     'A472
                    OUTDATA &= "," & DBDR("tb1_A473")     'A473
                    OUTDATA &= "," & DBDR("tb1_A064")     'A064
                    OUTDATA &= "," & DBDR("tb1_A065")     'A065
                    OUTDATA &= "," & DBDR("tb1_A066")     'A066
                    ' CNM_CUT is applied to the whole assembled line, and OUTCNT counts only lines
                    ' that were actually written.
                    writer.WriteLine(CNM_CUT(OUTDATA))
                    OUTCNT += 1
                End While
            End If
            ' Closing here flushes the appended lines before WW_ERR is cleared, so a successful
            ' run never closes the writer twice.
            writer.Close()
            WW_ERR = False
        Catch ex As Exception
            ' Prefixes the method name so a caller running several of these exports can tell which
            ' record failed; the original exception is kept as InnerException.
            Throw New Exception("基FD025F223 " & ex.Message, ex)
        Finally
            If WW_ERR Then
                writer.Close()
            End If
            ' Because the file is opened for append, a call that writes no rows deletes the file
            ' only while it is empty, keeping lines appended by earlier calls to the same path. If
            ' the loop fails part way, the rows already written still count toward CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' DBDR is still Nothing if ExecuteSql2 threw, hence the check before Dispose.
            If DBDR IsNot Nothing Then
                DBDR.Dispose()
            End If
        End Try

        ' This is reached only when no exception escaped, so the result is always True.
        RET = True

        Return RET
    End Function
    ''' <summary>
    ''' Writes record 5F224 rows from the same table and filter as 基FD025F223. Only the selected
    ''' columns and the field layout differ.
    ''' </summary>
    Public Function 基FD025F224(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RET As Boolean
        Dim DBDR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim OUTDATA As String = ""
        Dim WW_ERR As Boolean = False
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Only A074 to A076 are read, because the first three fields of this record are constants.
        strSQL &= ",tb1.A074 As tb1_A074"
        strSQL &= ",tb1.A075 As tb1_A075"
        strSQL &= ",tb1.A076 As tb1_A076"
        strSQL &= " from 様式24HF2 As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
           & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
           & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RET = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim writer As New StreamWriter(pPATH, True, enc)
        WW_ERR = True
        Try
            ' CSVファイル出力
            OUTCNT = 0
            DBDR = DBC.ExecuteSql2(strSQL)
            If DBDR.HasRows Then
                While DBDR.Read
                    ' As in the other methods, only the year part of this Date is used in the key.
                    Dim xxx As Date = DBDR("tb1_年度")
                    Dim wﾈﾝﾄﾞ As String = DBDR("tb1_年度")
                    Dim wﾄﾄﾞｳﾌｹﾝ As String = DBDR("tb1_都道府県番号")
                    Dim H_CD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DBDR("tb1_保険者番号"))
                    If H_CD = "0" Then
                        H_CD = ""
                    End If
                    Dim 保険者番号 As String = Val(CStr(If(H_CD <> "", H_CD, DBDR("tb1_保険者番号")))).ToString("000")

                    OUTDATA = ""
                    OUTDATA &= """5F224" & xxx.ToString("yyyy").Substring(2, 2) & Val(DBDR("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' Fields A070 to A072 are always written as literal 0, so every line still has
                    ' six fields after the key.
                    OUTDATA &= "," & 0            'A070
                    OUTDATA &= "," & 0            'A071
                    OUTDATA &= "," & 0            'A072
                    OUTDATA &= "," & DBDR("tb1_A074")     'A074
                    OUTDATA &= "," & DBDR("tb1_A075")     'A075
                    OUTDATA &= "," & DBDR("tb1_A076")     'A076
                    writer.WriteLine(CNM_CUT(OUTDATA))
                    OUTCNT += 1
                End While
            End If
            writer.Close()
            WW_ERR = False
        Catch ex As Exception
            Throw New Exception("基FD025F224 " & ex.Message, ex)
        Finally
            If WW_ERR Then
                writer.Close()
            End If
            ' An empty file is deleted only if this call wrote nothing; otherwise this call's
            ' count is added to the shared CHKCNT total.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If DBDR IsNot Nothing Then
                DBDR.Dispose()
            End If
        End Try

        RET = True

        Return RET
    End Function
    ''' <summary>
    ''' Writes record 5F225 rows: three constant zero fields followed by A324 to A326 from 様式24HF2.
    ''' </summary>
    Public Function 基FD025F225(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RET As Boolean
        Dim DBDR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim OUTDATA As String = ""
        Dim WW_ERR As Boolean = False
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.A324 As tb1_A324"
        strSQL &= ",tb1.A325 As tb1_A325"
        strSQL &= ",tb1.A326 As tb1_A326"
        strSQL &= " from 様式24HF2 As tb1 "
        ' Because of Val, an empty or non-numeric prefecture or insurer argument filters on 0
        ' instead of raising an error.
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
           & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
           & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RET = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim writer As New StreamWriter(pPATH, True, enc)
        WW_ERR = True
        Try
            ' CSVファイル出力
            OUTCNT = 0
            DBDR = DBC.ExecuteSql2(strSQL)
            If DBDR.HasRows Then
                While DBDR.Read
                    Dim xxx As Date = DBDR("tb1_年度")
                    Dim wﾈﾝﾄﾞ As String = DBDR("tb1_年度")
                    Dim wﾄﾄﾞｳﾌｹﾝ As String = DBDR("tb1_都道府県番号")
                    ' Refer is called once per row, so each written line can need its own lookup.
                    Dim H_CD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DBDR("tb1_保険者番号"))
                    If H_CD = "0" Then
                        H_CD = ""
                    End If
                    Dim 保険者番号 As String = Val(CStr(If(H_CD <> "", H_CD, DBDR("tb1_保険者番号")))).ToString("000")

                    OUTDATA = ""
                    OUTDATA &= """5F225" & xxx.ToString("yyyy").Substring(2, 2) & Val(DBDR("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' A310 to A312 are not selected and are always written as 0.
                    OUTDATA &= "," & 0            'A310
                    OUTDATA &= "," & 0            'A311
                    OUTDATA &= "," & 0            'A312
                    OUTDATA &= "," & DBDR("tb1_A324")     'A324
                    OUTDATA &= "," & DBDR("tb1_A325")     'A325
                    OUTDATA &= "," & DBDR("tb1_A326")     'A326
                    writer.WriteLine(CNM_CUT(OUTDATA))
                    OUTCNT += 1
                End While
            End If
            writer.Close()
            WW_ERR = False
        Catch ex As Exception
            Throw New Exception("基FD025F225 " & ex.Message, ex)
        Finally
            If WW_ERR Then
                writer.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If DBDR IsNot Nothing Then
                DBDR.Dispose()
            End If
        End Try

        RET = True

        Return RET
    End Function
    ''' <summary>
    ''' Writes record 5F226 rows: zeros for A240 to A242, then A244 to A246 from the same filtered
    ''' row.
    ''' </summary>
    Public Function 基FD025F226(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RET As Boolean
        Dim DBDR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim OUTDATA As String = ""
        Dim WW_ERR As Boolean = False
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.A244 As tb1_A244"
        strSQL &= ",tb1.A245 As tb1_A245"
        strSQL &= ",tb1.A246 As tb1_A246"
        strSQL &= " from 様式24HF2 As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
           & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
           & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RET = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim writer As New StreamWriter(pPATH, True, enc)
        WW_ERR = True
        Try
            ' CSVファイル出力
            OUTCNT = 0
            DBDR = DBC.ExecuteSql2(strSQL)
            If DBDR.HasRows Then
                While DBDR.Read
                    ' The two-digit year in the key comes from this value. For example, any date
                    ' in 2019 gives "19".
                    Dim xxx As Date = DBDR("tb1_年度")
                    Dim wﾈﾝﾄﾞ As String = DBDR("tb1_年度")
                    Dim wﾄﾄﾞｳﾌｹﾝ As String = DBDR("tb1_都道府県番号")
                    Dim H_CD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DBDR("tb1_保険者番号"))
                    If H_CD = "0" Then
                        H_CD = ""
                    End If
                    Dim 保険者番号 As String = Val(CStr(If(H_CD <> "", H_CD, DBDR("tb1_保険者番号")))).ToString("000")

                    OUTDATA = ""
                    OUTDATA &= """5F226" & xxx.ToString("yyyy").Substring(2, 2) & Val(DBDR("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' Constant zeros stand in for A240 to A242; only the last three fields come
                    ' from the database.
                    OUTDATA &= "," & 0            'A240
                    OUTDATA &= "," & 0            'A241
                    OUTDATA &= "," & 0            'A242
                    OUTDATA &= "," & DBDR("tb1_A244")     'A244
                    OUTDATA &= "," & DBDR("tb1_A245")     'A245
                    OUTDATA &= "," & DBDR("tb1_A246")     'A246
                    writer.WriteLine(CNM_CUT(OUTDATA))
                    OUTCNT += 1
                End While
            End If
            writer.Close()
            WW_ERR = False
        Catch ex As Exception
            Throw New Exception("基FD025F226 " & ex.Message, ex)
        Finally
            If WW_ERR Then
                writer.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If DBDR IsNot Nothing Then
                DBDR.Dispose()
            End If
        End Try

        RET = True

        Return RET
    End Function
    ''' <summary>
    ''' Writes record 5F227 rows: zeros for A250 to A252, then A254 to A256. The file handling is
    ''' the same as in the other methods.
    ''' </summary>
    Public Function 基FD025F227(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RET As Boolean
        Dim DBDR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim OUTDATA As String = ""
        Dim WW_ERR As Boolean = False
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.A254 As tb1_A254"
        strSQL &= ",tb1.A255 As tb1_A255"
        strSQL &= ",tb1.A256 As tb1_A256"
        strSQL &= " from 様式24HF2 As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
           & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
           & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RET = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim writer As New StreamWriter(pPATH, True, enc)
        WW_ERR = True
        Try
            ' CSVファイル出力
            OUTCNT = 0
            DBDR = DBC.ExecuteSql2(strSQL)
            If DBDR.HasRows Then
                While DBDR.Read
                    Dim xxx As Date = DBDR("tb1_年度")
                    Dim wﾈﾝﾄﾞ As String = DBDR("tb1_年度")
                    Dim wﾄﾄﾞｳﾌｹﾝ As String = DBDR("tb1_都道府県番号")
                    Dim H_CD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DBDR("tb1_保険者番号"))
                    If H_CD = "0" Then
                        H_CD = ""
                    End If
                    Dim 保険者番号 As String = Val(CStr(If(H_CD <> "", H_CD, DBDR("tb1_保険者番号")))).ToString("000")

                    OUTDATA = ""
                    ' The prefecture part is padded to two digits, so 3 becomes "03", while 13 and
                    ' 47 stay as they are.
                    OUTDATA &= """5F227" & xxx.ToString("yyyy").Substring(2, 2) & Val(DBDR("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' A250 to A252 are written as literal 0 and do not depend on the row.
                    OUTDATA &= "," & 0            'A250
                    OUTDATA &= "," & 0            'A251
                    OUTDATA &= "," & 0            'A252
                    OUTDATA &= "," & DBDR("tb1_A254")     'A254
                    OUTDATA &= "," & DBDR("tb1_A255")     'A255
                    OUTDATA &= "," & DBDR("tb1_A256")     'A256
                    writer.WriteLine(CNM_CUT(OUTDATA))
                    OUTCNT += 1
                End While
            End If
            writer.Close()
            WW_ERR = False
        Catch ex As Exception
            Throw New Exception("基FD025F227 " & ex.Message, ex)
        Finally
            If WW_ERR Then
                writer.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If DBDR IsNot Nothing Then
                DBDR.Dispose()
            End If
        End Try

        RET = True

        Return RET
    End Function
    ''' <summary>
    ''' Writes record 5F228 rows: zeros for A330 to A332, then A334 to A336, appended to pPATH like
    ''' the other records.
    ''' </summary>
    Public Function 基FD025F228(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RET As Boolean
        Dim DBDR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim OUTDATA As String = ""
        Dim WW_ERR As Boolean = False
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.A334 As tb1_A334"
        strSQL &= ",tb1.A335 As tb1_A335"
        strSQL &= ",tb1.A336 As tb1_A336"
        strSQL &= " from 様式24HF2 As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
           & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
           & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RET = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim writer As New StreamWriter(pPATH, True, enc)
        WW_ERR = True
        Try
            ' CSVファイル出力
            OUTCNT = 0
            DBDR = DBC.ExecuteSql2(strSQL)
            If DBDR.HasRows Then
                While DBDR.Read
                    Dim xxx As Date = DBDR("tb1_年度")
                    Dim wﾈﾝﾄﾞ As String = DBDR("tb1_年度")
                    Dim wﾄﾄﾞｳﾌｹﾝ As String = DBDR("tb1_都道府県番号")
                    Dim H_CD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DBDR("tb1_保険者番号"))
                    If H_CD = "0" Then
                        H_CD = ""
                    End If
                    Dim 保険者番号 As String = Val(CStr(If(H_CD <> "", H_CD, DBDR("tb1_保険者番号")))).ToString("000")

                    OUTDATA = ""
                    ' The key starts with 5F228 and is then built the same way as in the other
                    ' methods, for example "5F2282103007" for year 2021, prefecture 3 and insurer
                    ' "007".
                    OUTDATA &= """5F228" & xxx.ToString("yyyy").Substring(2, 2) & Val(DBDR("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    OUTDATA &= "," & 0            'A330
                    OUTDATA &= "," & 0            'A331
                    OUTDATA &= "," & 0            'A332
                    OUTDATA &= "," & DBDR("tb1_A334")     'A334
                    OUTDATA &= "," & DBDR("tb1_A335")     'A335
                    OUTDATA &= "," & DBDR("tb1_A336")     'A336
                    writer.WriteLine(CNM_CUT(OUTDATA))
                    OUTCNT += 1
                End While
            End If
            writer.Close()
            WW_ERR = False
        Catch ex As Exception
            Throw New Exception("基FD025F228 " & ex.Message, ex)
        Finally
            If WW_ERR Then
                writer.Close()
            End If
            ' Because OUTCNT is reset inside the Try, this check sees only this call's lines, even
            ' if an earlier call to the same path wrote some.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If DBDR IsNot Nothing Then
                DBDR.Dispose()
            End If
        End Try

        RET = True

        Return RET
    End Function
End Class
