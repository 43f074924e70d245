' Exports rows of the 様式24H0 table as comma-separated text lines, with one public function for
' each record code from 02402 to 02406. Each function reads a different set of H columns for one
' 年度, 都道府県番号 and 保険者番号. Every function follows the same path: build the SQL, open the target file
' for appending in code page 932, run the query through DBC.ExecuteSql2, replace the insurer
' number from 保険者マスタ with Refer, and write one CNM_CUT-processed line per row. The functions share
' the class fields OUTCNT and CHKCNT: OUTCNT is reset at the start of each call and counts that
' call's lines, and CHKCNT adds those counts up across calls. Several functions can append to the
' same path in turn, because a call deletes the file only when it wrote nothing and the file is
' still empty.
Imports System.Data.Odbc
Imports System.IO

Imports System.Text
Imports System.IO.Compression


Partial Public Class FPDCLASSck


#Region "宣言"
#End Region

    ''' <summary>
    ''' Writes the 02402 records: a key field, two zero fields, then H013A–H016A and H037–H040 in
    ''' that order. It returns True when it finishes. Any failure after the file is opened is
    ''' rethrown with the function name added, so a caller never gets False from it.
    ''' </summary>
    Public Function 基FD02402(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim rtn As Boolean
        Dim RSCnt As OdbcDataReader = Nothing

        Dim SqlQuery As String = ""
        Dim WriteData As String = ""
        Dim WK_HCD As String

        ' Set to True once the writer is open and cleared after the normal Close inside Try;
        ' Finally reads it to close the writer only when that Close was not reached.
        Dim ﾌｧｲﾙ書込 As Boolean = False

        'SQL文の取得 
        SqlQuery = "select "
        SqlQuery += " tb1.年度 As tb1_年度"
        SqlQuery += ",tb1.都道府県番号 As tb1_都道府県番号"
        SqlQuery += ",tb1.保険者番号 As tb1_保険者番号"
        SqlQuery += ",tb1.H013A As tb1_H013A"
        SqlQuery += ",tb1.H014A As tb1_H014A"
        SqlQuery += ",tb1.H015A As tb1_H015A"
        SqlQuery += ",tb1.H016A As tb1_H016A"
        SqlQuery += ",tb1.H037 As tb1_H037"
        SqlQuery += ",tb1.H038 As tb1_H038"
        SqlQuery += ",tb1.H039 As tb1_H039"
        SqlQuery += ",tb1.H040 As tb1_H040"
        SqlQuery += " from 様式24H0 As tb1 "
        ' 年度 is compared as a quoted string with single quotes doubled. Both numbers pass through
        ' Val and are embedded as numeric literals, so "13" gives 都道府県番号=13 and a non-numeric
        ' argument becomes 0.
        SqlQuery += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""

        ' Every key column is already fixed by the WHERE clause, so the sort only matters when the
        ' table holds several rows for the same key.
        SqlQuery += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        rtn = False
        ' Code page 932 is Shift_JIS. The writer opens with append set to True, so any existing
        ' content at pPATH is kept. It is created before Try, so a failure to open the file
        ' propagates unwrapped and skips the cleanup in Finally.
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objFileStream As New System.IO.StreamWriter(pPATH, True, sjis)
        ﾌｧｲﾙ書込 = True

        Try

            ' OUTCNT is a class field shared by all the export functions, so it is reset here
            ' before this call starts counting.
            OUTCNT = 0

            RSCnt = DBC.ExecuteSql2(SqlQuery)
            ' With no matching rows nothing is written and OUTCNT stays 0, which lets Finally
            ' delete the file if it is still empty.
            If RSCnt.HasRows = True Then
                ' Loops while Read returns True, once per result row.
                Do Until RSCnt.Read() <> True

                    ' The 年度 value is converted to Date only to take its year. The key uses the
                    ' last two digits of that year, so 2019 gives "19".
                    Dim w年度 As Date = RSCnt("tb1_年度")
                    Dim WNEN As String = RSCnt("tb1_年度")
                    Dim WTODOUFUKENBANGOU As String = RSCnt("tb1_都道府県番号")


                    ' Looks up OLDHCD in 保険者マスタ for this row's insurer. A result of "0" is treated
                    ' as no old code.
                    WK_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RSCnt("tb1_保険者番号"))
                    If WK_HCD = "0" Then
                        WK_HCD = ""
                    End If
                    ' Uses the old code when one was found, otherwise the row's own 保険者番号, and
                    ' formats it through Val with at least three digits: 7 becomes "007", and 1234
                    ' keeps all four digits.
                    Dim WHCD As String = Val(CStr(If(WK_HCD <> "", WK_HCD, RSCnt("tb1_保険者番号")))).ToString("000")

                    WriteData = ""
                    ' The first field is a quoted key made of the record code, two-digit year,
                    ' two-digit prefecture and three-digit insurer code. For 年度 2019, 都道府県番号 1 and
                    ' insurer 23 it is "024021901023".
                    WriteData &= """02402" & w年度.ToString("yyyy").Substring(2, 2) &
                        Val(RSCnt("tb1_都道府県番号")).ToString("00") & WHCD & """"
                    ' The two fields after the key are written as the literal 0 for every row of
                    ' this record.
                    WriteData &= "," & 0      '処理年月
                    WriteData &= "," & 0      '"審査年月
                    WriteData &= "," & RSCnt("tb1_H013A")      '"H013A
                    WriteData &= "," & RSCnt("tb1_H014A")      '"H014A
                    WriteData &= "," & RSCnt("tb1_H015A")      '"H015A
                    WriteData &= "," & RSCnt("tb1_H016A")      '"H016A
                    WriteData &= "," & RSCnt("tb1_H037")      '"H037
                    WriteData &= "," & RSCnt("tb1_H038")      '"H038
                    WriteData &= "," & RSCnt("tb1_H039")      '"H039
                    WriteData &= "," & RSCnt("tb1_H040")      '"H040

                    ' Each line passes through CNM_CUT before it is written, and OUTCNT counts
                    ' only lines handed to the writer.
                    objFileStream.WriteLine(CNM_CUT(WriteData))
                    OUTCNT += 1

                Loop
            End If

            ' The normal Close flushes the file before the flag is cleared, so Finally does not
            ' close it a second time.
            objFileStream.Close()
            ﾌｧｲﾙ書込 = False

        Catch ex As Exception
            ' Adds the function name in front of the message and keeps the original as
            ' InnerException, so the caller can tell which record type failed.
            Throw New Exception("基FD02402 " & ex.Message, ex)
        Finally
            If ﾌｧｲﾙ書込 = True Then
                objFileStream.Close()
            End If
            ' A call that wrote no rows removes the file if it is empty. Rows already written
            ' before an exception stay in the file and are counted.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)        '作成ファイルを削除
            Else
                ' CHKCNT is not reset in this file, so it keeps a running total of lines across
                ' export calls.
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed on both the success and the failure path. It stays Nothing if
            ' ExecuteSql2 itself threw.
            If RSCnt IsNot Nothing Then RSCnt.Dispose()
        End Try

        ' Reached only when no exception escaped the Try block.
        rtn = True
        Return rtn
    End Function


    ''' <summary>
    ''' Same flow as 基FD02402, but it writes record code 02403 with only the four B columns
    ''' H013B–H016B after the two zero fields.
    ''' </summary>
    Public Function 基FD02403(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim rtn As Boolean
        Dim RSCnt As OdbcDataReader = Nothing

        Dim SqlQuery As String = ""
        Dim WriteData As String = ""
        Dim WK_HCD As String

        Dim ﾌｧｲﾙ書込 As Boolean = False

        'SQL文の取得 
        SqlQuery = "select "
        SqlQuery += " tb1.年度 As tb1_年度"
        SqlQuery += ",tb1.都道府県番号 As tb1_都道府県番号"
        SqlQuery += ",tb1.保険者番号 As tb1_保険者番号"
        SqlQuery += ",tb1.H013B As tb1_H013B"
        SqlQuery += ",tb1.H014B As tb1_H014B"
        SqlQuery += ",tb1.H015B As tb1_H015B"
        SqlQuery += ",tb1.H016B As tb1_H016B"
        SqlQuery += " from 様式24H0 As tb1 "
        SqlQuery += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""

        SqlQuery += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        rtn = False
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objFileStream As New System.IO.StreamWriter(pPATH, True, sjis)
        ﾌｧｲﾙ書込 = True

        Try

            ' Reset for each call so the empty-file check in Finally sees only this function's
            ' lines, not those of an earlier export to the same path.
            OUTCNT = 0

            RSCnt = DBC.ExecuteSql2(SqlQuery)
            If RSCnt.HasRows = True Then
                Do Until RSCnt.Read() <> True

                    Dim w年度 As Date = RSCnt("tb1_年度")
                    Dim WNEN As String = RSCnt("tb1_年度")
                    Dim WTODOUFUKENBANGOU As String = RSCnt("tb1_都道府県番号")


                    ' Same OLDHCD substitution as the other exports: an old code is used instead
                    ' of 保険者番号 unless the lookup returns "0".
                    WK_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RSCnt("tb1_保険者番号"))
                    If WK_HCD = "0" Then
                        WK_HCD = ""
                    End If
                    Dim WHCD As String = Val(CStr(If(WK_HCD <> "", WK_HCD, RSCnt("tb1_保険者番号")))).ToString("000")

                    WriteData = ""
                    ' The key prefix is 02403, and the rest of the key is built as in 基FD02402,
                    ' giving "024031901023" for the same 2019, 1, 23 example.
                    WriteData &= """02403" & w年度.ToString("yyyy").Substring(2, 2) &
                        Val(RSCnt("tb1_都道府県番号")).ToString("00") & WHCD & """"
                    WriteData &= "," & 0      '処理年月
                    WriteData &= "," & 0      '"審査年月
                    WriteData &= "," & RSCnt("tb1_H013B")      '"H013B
                    WriteData &= "," & RSCnt("tb1_H014B")      '"H014B
                    WriteData &= "," & RSCnt("tb1_H015B")      '"H015B
                    WriteData &= "," & RSCnt("tb1_H016B")      '"H016B

                    ' One line per row, so for this record OUTCNT equals the number of rows the
                    ' query returned when no error occurs.
                    objFileStream.WriteLine(CNM_CUT(WriteData))
                    OUTCNT += 1

                Loop
            End If

            objFileStream.Close()
            ﾌｧｲﾙ書込 = False

        Catch ex As Exception
            ' The prefix names this function, so a failure can be traced to record 02403.
            Throw New Exception("基FD02403 " & ex.Message, ex)
        Finally
            If ﾌｧｲﾙ書込 = True Then
                objFileStream.Close()
            End If
            ' Deletes the file when this call wrote nothing and the file is empty. Otherwise the
            ' count is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)        '作成ファイルを削除
            Else
                CHKCNT += OUTCNT
            End If
            If RSCnt IsNot Nothing Then RSCnt.Dispose()
        End Try

        rtn = True
        Return rtn
    End Function


    ''' <summary>
    ''' Writes record code 02404: H023–H030 followed by H041, nine data fields after the two zeros.
    ''' </summary>
    Public Function 基FD02404(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim rtn As Boolean
        Dim RSCnt As OdbcDataReader = Nothing

        Dim SqlQuery As String = ""
        Dim WriteData As String = ""
        Dim WK_HCD As String

        Dim ﾌｧｲﾙ書込 As Boolean = False

        'SQL文の取得 
        SqlQuery = "select "
        SqlQuery += " tb1.年度 As tb1_年度"
        SqlQuery += ",tb1.都道府県番号 As tb1_都道府県番号"
        SqlQuery += ",tb1.保険者番号 As tb1_保険者番号"
        SqlQuery += ",tb1.H023 As tb1_H023"
        SqlQuery += ",tb1.H024 As tb1_H024"
        SqlQuery += ",tb1.H025 As tb1_H025"
        SqlQuery += ",tb1.H026 As tb1_H026"
        SqlQuery += ",tb1.H027 As tb1_H027"
        SqlQuery += ",tb1.H028 As tb1_H028"
        SqlQuery += ",tb1.H029 As tb1_H029"
        SqlQuery += ",tb1.H030 As tb1_H030"
        SqlQuery += ",tb1.H041 As tb1_H041"
        SqlQuery += " from 様式24H0 As tb1 "
        SqlQuery += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""

        SqlQuery += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        rtn = False
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Opens in append mode, so lines of this record type follow whatever earlier exports
        ' already wrote to pPATH.
        Dim objFileStream As New System.IO.StreamWriter(pPATH, True, sjis)
        ﾌｧｲﾙ書込 = True

        Try

            OUTCNT = 0

            RSCnt = DBC.ExecuteSql2(SqlQuery)
            If RSCnt.HasRows = True Then
                Do Until RSCnt.Read() <> True

                    Dim w年度 As Date = RSCnt("tb1_年度")
                    Dim WNEN As String = RSCnt("tb1_年度")
                    Dim WTODOUFUKENBANGOU As String = RSCnt("tb1_都道府県番号")


                    ' A null 保険者番号 would still be concatenated into the condition text. The Refer
                    ' result is only replaced when it is exactly "0".
                    WK_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RSCnt("tb1_保険者番号"))
                    If WK_HCD = "0" Then
                        WK_HCD = ""
                    End If
                    Dim WHCD As String = Val(CStr(If(WK_HCD <> "", WK_HCD, RSCnt("tb1_保険者番号")))).ToString("000")

                    WriteData = ""
                    ' The year, prefecture and insurer parts have fixed widths of 2, 2 and 3
                    ' digits whenever the values fit, so every key for one insurer has the same
                    ' length.
                    WriteData &= """02404" & w年度.ToString("yyyy").Substring(2, 2) &
                        Val(RSCnt("tb1_都道府県番号")).ToString("00") & WHCD & """"
                    WriteData &= "," & 0      '処理年月
                    WriteData &= "," & 0      '"審査年月
                    WriteData &= "," & RSCnt("tb1_H023")      '"H023
                    WriteData &= "," & RSCnt("tb1_H024")      '"H024
                    WriteData &= "," & RSCnt("tb1_H025")      '"H025
                    WriteData &= "," & RSCnt("tb1_H026")      '"H026
                    WriteData &= "," & RSCnt("tb1_H027")      '"H027
                    WriteData &= "," & RSCnt("tb1_H028")      '"H028
                    WriteData &= "," & RSCnt("tb1_H029")      '"H029
                    WriteData &= "," & RSCnt("tb1_H030")      '"H030

                    ' H041 is the last field of the 02404 line, after the eight H023–H030 values.
                    WriteData &= "," & RSCnt("tb1_H041")      '"H041

                    objFileStream.WriteLine(CNM_CUT(WriteData))
                    OUTCNT += 1

                Loop
            End If

            objFileStream.Close()
            ﾌｧｲﾙ書込 = False

        Catch ex As Exception
            Throw New Exception("基FD02404 " & ex.Message, ex)
        Finally
            If ﾌｧｲﾙ書込 = True Then
                objFileStream.Close()
            End If
            ' Deletes the file when this call wrote nothing and the file is empty. Otherwise the
            ' count is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)        '作成ファイルを削除
            Else
                ' Lines already written by this call are added to the shared total even when an
                ' exception stopped the loop partway.
                CHKCNT += OUTCNT
            End If
            If RSCnt IsNot Nothing Then RSCnt.Dispose()
        End Try

        rtn = True
        Return rtn
    End Function


    ''' <summary>
    ''' Writes record code 02405: the A variants H023A–H026A, then H047–H050.
    ''' </summary>
    Public Function 基FD02405(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim rtn As Boolean
        Dim RSCnt As OdbcDataReader = Nothing

        Dim SqlQuery As String = ""
        Dim WriteData As String = ""
        Dim WK_HCD As String

        Dim ﾌｧｲﾙ書込 As Boolean = False

        'SQL文の取得 
        SqlQuery = "select "
        SqlQuery += " tb1.年度 As tb1_年度"
        SqlQuery += ",tb1.都道府県番号 As tb1_都道府県番号"
        SqlQuery += ",tb1.保険者番号 As tb1_保険者番号"
        SqlQuery += ",tb1.H023A As tb1_H023A"
        SqlQuery += ",tb1.H024A As tb1_H024A"
        SqlQuery += ",tb1.H025A As tb1_H025A"
        SqlQuery += ",tb1.H026A As tb1_H026A"
        SqlQuery += ",tb1.H047 As tb1_H047"
        SqlQuery += ",tb1.H048 As tb1_H048"
        SqlQuery += ",tb1.H049 As tb1_H049"
        SqlQuery += ",tb1.H050 As tb1_H050"
        SqlQuery += " from 様式24H0 As tb1 "
        SqlQuery += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""

        SqlQuery += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        rtn = False
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened before the query runs, so the file exists even when no rows match.
        ' That is why the Finally check removes an empty file.
        Dim objFileStream As New System.IO.StreamWriter(pPATH, True, sjis)
        ﾌｧｲﾙ書込 = True

        Try

            OUTCNT = 0

            RSCnt = DBC.ExecuteSql2(SqlQuery)
            If RSCnt.HasRows = True Then
                Do Until RSCnt.Read() <> True

                    Dim w年度 As Date = RSCnt("tb1_年度")
                    Dim WNEN As String = RSCnt("tb1_年度")
                    Dim WTODOUFUKENBANGOU As String = RSCnt("tb1_都道府県番号")


                    WK_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RSCnt("tb1_保険者番号"))
                    If WK_HCD = "0" Then
                        WK_HCD = ""
                    End If
                    ' For a row whose 保険者番号 is 5 and whose OLDHCD lookup returns "0", the key ends
                    ' in "005".
                    Dim WHCD As String = Val(CStr(If(WK_HCD <> "", WK_HCD, RSCnt("tb1_保険者番号")))).ToString("000")

                    WriteData = ""
                    WriteData &= """02405" & w年度.ToString("yyyy").Substring(2, 2) &
                        Val(RSCnt("tb1_都道府県番号")).ToString("00") & WHCD & """"
                    WriteData &= "," & 0      '処理年月
                    WriteData &= "," & 0      '"審査年月
                    WriteData &= "," & RSCnt("tb1_H023A")      '"H023A
                    WriteData &= "," & RSCnt("tb1_H024A")      '"H024A
                    WriteData &= "," & RSCnt("tb1_H025A")      '"H025A
                    WriteData &= "," & RSCnt("tb1_H026A")      '"H026A

                    ' The H047–H050 values follow the four A columns directly, so this line has
                    ' ten fields after the key.
                    WriteData &= "," & RSCnt("tb1_H047")      '"H047
                    WriteData &= "," & RSCnt("tb1_H048")      '"H048
                    WriteData &= "," & RSCnt("tb1_H049")      '"H049
                    WriteData &= "," & RSCnt("tb1_H050")      '"H050

                    objFileStream.WriteLine(CNM_CUT(WriteData))
                    OUTCNT += 1

                Loop
            End If

            objFileStream.Close()
            ﾌｧｲﾙ書込 = False

        Catch ex As Exception
            ' The prefix names this function, so a failure can be traced to record 02405.
            Throw New Exception("基FD02405 " & ex.Message, ex)
        Finally
            If ﾌｧｲﾙ書込 = True Then
                objFileStream.Close()
            End If
            ' Deletes the file when this call wrote nothing and the file is empty. Otherwise the
            ' count is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)        '作成ファイルを削除
            Else
                CHKCNT += OUTCNT
            End If
            If RSCnt IsNot Nothing Then RSCnt.Dispose()
        End Try

        rtn = True
        Return rtn
    End Function


    ''' <summary>
    ''' Writes record code 02406 with only the B variants H023B–H026B, the same shape as 基FD02403
    ''' but for the H023 group.
    ''' </summary>
    Public Function 基FD02406(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim rtn As Boolean
        Dim RSCnt As OdbcDataReader = Nothing

        Dim SqlQuery As String = ""
        Dim WriteData As String = ""
        Dim WK_HCD As String

        Dim ﾌｧｲﾙ書込 As Boolean = False

        'SQL文の取得 
        SqlQuery = "select "
        SqlQuery += " tb1.年度 As tb1_年度"
        SqlQuery += ",tb1.都道府県番号 As tb1_都道府県番号"
        SqlQuery += ",tb1.保険者番号 As tb1_保険者番号"
        SqlQuery += ",tb1.H023B As tb1_H023B"
        SqlQuery += ",tb1.H024B As tb1_H024B"
        SqlQuery += ",tb1.H025B As tb1_H025B"
        SqlQuery += ",tb1.H026B As tb1_H026B"
        SqlQuery += " from 様式24H0 As tb1 "
        SqlQuery += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""

        SqlQuery += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        rtn = False
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objFileStream As New System.IO.StreamWriter(pPATH, True, sjis)
        ﾌｧｲﾙ書込 = True

        Try

            OUTCNT = 0

            RSCnt = DBC.ExecuteSql2(SqlQuery)
            If RSCnt.HasRows = True Then
                Do Until RSCnt.Read() <> True

                    ' If the 年度 value cannot be converted to Date, the conversion throws and the
                    ' error is rethrown with the 基FD02406 prefix.
                    Dim w年度 As Date = RSCnt("tb1_年度")
                    Dim WNEN As String = RSCnt("tb1_年度")
                    Dim WTODOUFUKENBANGOU As String = RSCnt("tb1_都道府県番号")


                    WK_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RSCnt("tb1_保険者番号"))
                    If WK_HCD = "0" Then
                        WK_HCD = ""
                    End If
                    Dim WHCD As String = Val(CStr(If(WK_HCD <> "", WK_HCD, RSCnt("tb1_保険者番号")))).ToString("000")

                    WriteData = ""
                    WriteData &= """02406" & w年度.ToString("yyyy").Substring(2, 2) &
                        Val(RSCnt("tb1_都道府県番号")).ToString("00") & WHCD & """"
                    WriteData &= "," & 0      '処理年月
                    WriteData &= "," & 0      '"審査年月
                    WriteData &= "," & RSCnt("tb1_H023B")      '"H023B
                    WriteData &= "," & RSCnt("tb1_H024B")      '"H024B
                    WriteData &= "," & RSCnt("tb1_H025B")      '"H025B
                    WriteData &= "," & RSCnt("tb1_H026B")      '"H026B


                    ' CNM_CUT gets the complete line, including the quoted key, before it is
                    ' written.
                    objFileStream.WriteLine(CNM_CUT(WriteData))
                    OUTCNT += 1

                Loop
            End If

            objFileStream.Close()
            ﾌｧｲﾙ書込 = False

        Catch ex As Exception
            Throw New Exception("基FD02406 " & ex.Message, ex)
        Finally
            If ﾌｧｲﾙ書込 = True Then
                objFileStream.Close()
            End If
            ' Deletes the file when this call wrote nothing and the file is empty. Otherwise the
            ' count is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                ' An existing file that already held lines from another export has a nonzero
                ' length, so it is kept even when this call wrote nothing.
                File.Delete(pPATH)        '作成ファイルを削除
            Else
                CHKCNT += OUTCNT
            End If
            If RSCnt IsNot Nothing Then RSCnt.Dispose()
        End Try

        ' The return value is True whenever control gets here; a failure is reported only through
        ' the exception.
        rtn = True
        Return rtn
    End Function


End Class
