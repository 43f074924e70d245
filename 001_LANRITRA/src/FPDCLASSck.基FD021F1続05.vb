' Five routines each read the rows of a 様式21HF table that match one year, prefecture number and
' insurer number, and append one comma-separated line per row to the text file at pPATH.
' 基FD021F1続05 and 基FD021F1続06 take a column index pINDX and a line number p行, which shape the
' column names and the key. 基FD021F1続13, 基FD021F1続14 and 基FD021F1続15 use fixed columns and a fixed
' key prefix. Every routine resets the shared OUTCNT counter and adds its row count to CHKCNT
' unless it deletes the file, so callers can run several of them in turn against one path to build
' a single file. The insurer part of each key comes from Refer on 保険者マスタ, or from the row itself
' when Refer gives "0" or an empty string.
Imports System.IO
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Appends one line per matching 様式21HF12N row to pPATH and returns True; failures are reported
    ''' only as exceptions.
    ''' </summary>
    Public Function 基FD021F1続05(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim WRITECN As String = ""

        Dim READDR As Odbc.OdbcDataReader = Nothing

        Dim SQLSTC As String = ""
        Dim C年度, C連番 As String
        Dim サ取得日 As DateTime
        Dim w更新年 As String
        Dim 現在番号 As String

        Dim wk保険者番号 As String

        SQLSTC = "select "
        SQLSTC &= " tb1.年度 As tb1_年度"
        SQLSTC &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTC &= ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX picks the column set, so pINDX = 3 gives H06303 to H06603; each is aliased to a
        ' fixed name so the reading code does not depend on the index.
        SQLSTC &= ",tb1.H063" + pINDX.ToString("00") + " As tb1_H063"
        SQLSTC &= ",tb1.H064" + pINDX.ToString("00") + " As tb1_H064"
        SQLSTC &= ",tb1.H065" + pINDX.ToString("00") + " As tb1_H065"
        SQLSTC &= ",tb1.H066" + pINDX.ToString("00") + " As tb1_H066"
        SQLSTC &= " from 様式21HF12N As tb1 "
        ' The year is compared as a quoted string with single quotes doubled, while both numbers
        ' go through Val, so "013" becomes 13 and text that does not start with a digit becomes 0.
        SQLSTC &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " & _
                  " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                  "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)


        SQLSTC &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Const MSW As Integer = 932
        基FD021F1続05 = False
        ' The writer opens in append mode with the code page 932 encoding before the Try, so lines
        ' from earlier calls on the same path are kept. A failure to open escapes without the
        ' method-name prefix and without the Finally cleanup.
        Dim sw As System.IO.StreamWriter = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(MSW))
        ' Records whether the writer still needs closing, so the Finally block closes it only when
        ' the Try was left before the normal Close.
        Dim swOpen As Boolean = True

        Try
            ' OUTCNT is instance state, reset here so that the Finally block sees only this call's
            ' row count.
            Me.OUTCNT = 0
            READDR = Me.DBC.ExecuteSql2(SQLSTC)

            If READDR.HasRows = True Then
                Do While READDR.Read
                    サ取得日 = READDR("tb1_年度")
                    C年度 = READDR("tb1_年度")
                    C連番 = READDR("tb1_都道府県番号")

                    ' Two-digit year for the key: a 年度 in 2023 gives "2023" and then "23".
                    w更新年 = サ取得日.ToString("yyyy").Substring(2, 2)

                    '保険者番号変換
                    wk保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & READDR("tb1_保険者番号"))
                    ' A "0" from Refer counts as no match, so the key falls back to the row's own
                    ' 保険者番号. Either value then goes through Val and is padded to three digits, so
                    ' 42 becomes "042" while 1234 keeps four digits and lengthens the key.
                    If wk保険者番号 = "0" Then
                        wk保険者番号 = ""
                    End If

                    現在番号 = Val(CStr(If(wk保険者番号 <> "", wk保険者番号, READDR("tb1_保険者番号")))).ToString("000")
                    ' p行 is padded to two digits, so 7 gives "07"; a value of 100 or more widens
                    ' the key.
                    Dim w行No As String = p行.ToString("00")

                    WRITECN = ""
                    ' Key example: p行 7, year 2023, prefecture 13 and insurer 42 give
                    ' "1F5072313042", written inside double quotes as the first CSV field.
                    WRITECN &= """1F5" & w行No & w更新年 & Val(READDR("tb1_都道府県番号")).ToString("00") & 現在番号 & """"
                    ' Three literal 0 fields sit between the key and the four data columns.
                    WRITECN &= "," & 0
                    WRITECN &= "," & 0
                    WRITECN &= "," & 0

                    ' Column values are appended in their default string form with no quoting.
                    WRITECN &= "," & READDR("tb1_H063")
                    WRITECN &= "," & READDR("tb1_H064")
                    WRITECN &= "," & READDR("tb1_H065")
                    WRITECN &= "," & READDR("tb1_H066")


                    ' Each finished line passes through CNM_CUT before it is written.
                    sw.WriteLine(Me.CNM_CUT(WRITECN))
                    Me.OUTCNT += 1       'チェック件数
                Loop
            End If
            'テキスト保存
            sw.Close()
            ' Cleared after the normal Close so the Finally block does not close the writer a
            ' second time.
            swOpen = False

        Catch ex As Exception
            ' Prefixes the method name to the message and keeps the original as the inner
            ' exception; the Finally block still runs before the exception propagates.
            Throw New Exception("基FD021F1続05 " & ex.Message, ex)
        Finally
            If swOpen Then
                sw.Close()
            End If
            ' This runs only after the writer is closed, so the file can be deleted. OUTCNT counts
            ' only this call's rows, so a file that gets no rows here is removed only while it is
            ' empty, keeping lines that earlier calls appended to it.
            If (Me.OUTCNT = 0) And (File.Exists(pPATH) = True) AndAlso New FileInfo(pPATH).Length = 0 Then
                '対象件数が０の場合、テキストファイル削除
                File.Delete(pPATH)
            Else
                ' CHKCNT keeps a running total across calls and grows only on this branch.
                Me.CHKCNT = Me.CHKCNT + Me.OUTCNT         '全チェック件数
            End If

            ' The reader is disposed last, after the file work, whether or not an error occurred;
            ' it is still Nothing if ExecuteSql2 threw.
            If READDR IsNot Nothing Then READDR.Dispose()

        End Try
        Return True

    End Function
    ''' <summary>
    ''' Follows the same flow as 基FD021F1続05 but reads 様式21HF13N and the H113 to H116 column set;
    ''' its keys use the same 1F5 format.
    ''' </summary>
    Public Function 基FD021F1続06(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim WRITECN As String = ""

        Dim READDR As Odbc.OdbcDataReader = Nothing

        Dim SQLSTC As String = ""
        Dim C年度, C連番 As String
        Dim サ取得日 As DateTime
        Dim w更新年 As String
        Dim 現在番号 As String

        Dim wk保険者番号 As String

        SQLSTC = "select "
        SQLSTC &= " tb1.年度 As tb1_年度"
        SQLSTC &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTC &= ",tb1.保険者番号 As tb1_保険者番号"
        ' With pINDX = 12 the columns become H11312 to H11612; "00" sets only a minimum width, so
        ' an index above 99 gives three digits.
        SQLSTC &= ",tb1.H113" + pINDX.ToString("00") + " As tb1_H113"
        SQLSTC &= ",tb1.H114" + pINDX.ToString("00") + " As tb1_H114"
        SQLSTC &= ",tb1.H115" + pINDX.ToString("00") + " As tb1_H115"
        SQLSTC &= ",tb1.H116" + pINDX.ToString("00") + " As tb1_H116"
        SQLSTC &= " from 様式21HF13N As tb1 "
        SQLSTC &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " & _
            " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
            "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)


        SQLSTC &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Const MSW As Integer = 932
        基FD021F1続06 = False
        Dim sw As System.IO.StreamWriter = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(MSW))
        Dim swOpen As Boolean = True

        Try
            Me.OUTCNT = 0
            READDR = Me.DBC.ExecuteSql2(SQLSTC)

            If READDR.HasRows = True Then
                Do While READDR.Read
                    サ取得日 = READDR("tb1_年度")
                    C年度 = READDR("tb1_年度")
                    C連番 = READDR("tb1_都道府県番号")

                    w更新年 = サ取得日.ToString("yyyy").Substring(2, 2)

                    '保険者番号変換
                    wk保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & READDR("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then
                        wk保険者番号 = ""
                    End If

                    現在番号 = Val(CStr(If(wk保険者番号 <> "", wk保険者番号, READDR("tb1_保険者番号")))).ToString("000")
                    Dim w行No As String = p行.ToString("00")

                    WRITECN = ""
                    ' Example: p行 1, 年度 2020, prefecture 1 and a Refer result of 5 give
                    ' "1F5012001005".
                    WRITECN &= """1F5" & w行No & w更新年 & Val(READDR("tb1_都道府県番号")).ToString("00") & 現在番号 & """"
                    WRITECN &= "," & 0
                    WRITECN &= "," & 0
                    WRITECN &= "," & 0

                    WRITECN &= "," & READDR("tb1_H113")
                    WRITECN &= "," & READDR("tb1_H114")
                    WRITECN &= "," & READDR("tb1_H115")
                    WRITECN &= "," & READDR("tb1_H116")


                    sw.WriteLine(Me.CNM_CUT(WRITECN))
                    Me.OUTCNT += 1       'チェック件数
                Loop
            End If
            'テキスト保存
            sw.Close()
            swOpen = False

        Catch ex As Exception
            ' Rethrown failures carry the prefix 基FD021F1続06, which tells callers which export
            ' step failed.
            Throw New Exception("基FD021F1続06 " & ex.Message, ex)
        Finally
            If swOpen Then
                sw.Close()
            End If
            ' This check follows the writer's Close. A file with no rows from this call is
            ' deleted only while it is empty, so lines appended to it earlier are kept.
            If (Me.OUTCNT = 0) And (File.Exists(pPATH) = True) AndAlso New FileInfo(pPATH).Length = 0 Then
                '対象件数が０の場合、テキストファイル削除
                File.Delete(pPATH)
            Else
                Me.CHKCNT = Me.CHKCNT + Me.OUTCNT         '全チェック件数
            End If

            If READDR IsNot Nothing Then READDR.Dispose()

        End Try
        Return True

    End Function
    ''' <summary>
    ''' Takes no index or line number. It reads eleven fixed I-suffixed columns of 様式21HF1N and
    ''' writes them after a single 0 field, under a key whose prefix 1F525 fixes the line-number
    ''' part.
    ''' </summary>
    Public Function 基FD021F1続13(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim WRITECN As String = ""

        Dim READDR As Odbc.OdbcDataReader = Nothing

        Dim SQLSTC As String = ""
        Dim C年度, C連番 As String
        Dim サ取得日 As DateTime
        Dim w更新年 As String
        Dim 現在番号 As String

        Dim wk保険者番号 As String

        SQLSTC = "select "
        SQLSTC &= " tb1.年度 As tb1_年度"
        SQLSTC &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTC &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTC &= ",tb1.H011I As tb1_H011I"
        SQLSTC &= ",tb1.H012I As tb1_H012I"
        SQLSTC &= ",tb1.H013I As tb1_H013I"
        SQLSTC &= ",tb1.H014I As tb1_H014I"
        SQLSTC &= ",tb1.H015I As tb1_H015I"
        SQLSTC &= ",tb1.H016I As tb1_H016I"
        SQLSTC &= ",tb1.H017I As tb1_H017I"
        SQLSTC &= ",tb1.H018I As tb1_H018I"
        SQLSTC &= ",tb1.H019I As tb1_H019I"
        SQLSTC &= ",tb1.H020I As tb1_H020I"
        SQLSTC &= ",tb1.H022I As tb1_H022I"
        SQLSTC &= " from 様式21HF1N As tb1 "
        SQLSTC &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " & _
        " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
        "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)


        SQLSTC &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Const MSW As Integer = 932
        基FD021F1続13 = False
        Dim sw As System.IO.StreamWriter = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(MSW))
        Dim swOpen As Boolean = True

        Try
            Me.OUTCNT = 0
            READDR = Me.DBC.ExecuteSql2(SQLSTC)

            If READDR.HasRows = True Then
                Do While READDR.Read
                    サ取得日 = READDR("tb1_年度")
                    C年度 = READDR("tb1_年度")
                    C連番 = READDR("tb1_都道府県番号")

                    w更新年 = サ取得日.ToString("yyyy").Substring(2, 2)

                    '保険者番号変換
                    wk保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & READDR("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then
                        wk保険者番号 = ""
                    End If

                    現在番号 = Val(CStr(If(wk保険者番号 <> "", wk保険者番号, READDR("tb1_保険者番号")))).ToString("000")

                    WRITECN = ""
                    ' Key example: 年度 2021, prefecture 27 and insurer 3 give "1F5252127003".
                    WRITECN &= """1F525" & w更新年 & Val(READDR("tb1_都道府県番号")).ToString("00") & 現在番号 & """"
                    ' Only one 0 field here, against three in the other routines.
                    WRITECN &= "," & 0

                    WRITECN &= "," & READDR("tb1_H011I")
                    WRITECN &= "," & READDR("tb1_H012I")
                    WRITECN &= "," & READDR("tb1_H013I")
                    WRITECN &= "," & READDR("tb1_H014I")
                    WRITECN &= "," & READDR("tb1_H015I")
                    WRITECN &= "," & READDR("tb1_H016I")
                    WRITECN &= "," & READDR("tb1_H017I")
                    WRITECN &= "," & READDR("tb1_H018I")
                    WRITECN &= "," & READDR("tb1_H019I")
                    WRITECN &= "," & READDR("tb1_H020I")

                    WRITECN &= "," & READDR("tb1_H022I")


                    sw.WriteLine(Me.CNM_CUT(WRITECN))
                    Me.OUTCNT += 1       'チェック件数
                Loop
            End If
            'テキスト保存
            sw.Close()
            swOpen = False

        Catch ex As Exception
            Throw New Exception("基FD021F1続13 " & ex.Message, ex)
        Finally
            If swOpen Then
                sw.Close()
            End If
            ' The file length is read only for an existing path: And evaluates both of its
            ' operands, but AndAlso skips the FileInfo check when the file does not exist.
            If (Me.OUTCNT = 0) And (File.Exists(pPATH) = True) AndAlso New FileInfo(pPATH).Length = 0 Then
                '対象件数が０の場合、テキストファイル削除
                File.Delete(pPATH)
            Else
                Me.CHKCNT = Me.CHKCNT + Me.OUTCNT         '全チェック件数
            End If

            If READDR IsNot Nothing Then READDR.Dispose()

        End Try
        Return True

    End Function
    ''' <summary>
    ''' Reads H023I to H026I from 様式21HF12N, the same table 基FD021F1続05 uses, and writes them under
    ''' the fixed prefix 1F526 after three 0 fields.
    ''' </summary>
    Public Function 基FD021F1続14(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim WRITECN As String = ""

        Dim READDR As Odbc.OdbcDataReader = Nothing

        Dim SQLSTC As String = ""
        Dim C年度, C連番 As String
        Dim サ取得日 As DateTime
        Dim w更新年 As String
        Dim 現在番号 As String

        Dim wk保険者番号 As String

        SQLSTC = "select "
        SQLSTC &= " tb1.年度 As tb1_年度"
        SQLSTC &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTC &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTC &= ",tb1.H023I As tb1_H023I"
        SQLSTC &= ",tb1.H024I As tb1_H024I"
        SQLSTC &= ",tb1.H025I As tb1_H025I"
        SQLSTC &= ",tb1.H026I As tb1_H026I"
        SQLSTC &= " from 様式21HF12N As tb1 "
        SQLSTC &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " & _
            " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
            "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)


        SQLSTC &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Const MSW As Integer = 932
        基FD021F1続14 = False
        Dim sw As System.IO.StreamWriter = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(MSW))
        Dim swOpen As Boolean = True

        Try
            Me.OUTCNT = 0
            READDR = Me.DBC.ExecuteSql2(SQLSTC)

            If READDR.HasRows = True Then
                Do While READDR.Read
                    サ取得日 = READDR("tb1_年度")
                    C年度 = READDR("tb1_年度")
                    C連番 = READDR("tb1_都道府県番号")

                    ' Year example: 年度 1999 gives "99", so the key cannot tell centuries apart.
                    w更新年 = サ取得日.ToString("yyyy").Substring(2, 2)

                    '保険者番号変換
                    wk保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & READDR("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then
                        wk保険者番号 = ""
                    End If

                    現在番号 = Val(CStr(If(wk保険者番号 <> "", wk保険者番号, READDR("tb1_保険者番号")))).ToString("000")

                    WRITECN = ""
                    ' Key example: 年度 2022, prefecture 40 and insurer 150 give "1F5262240150".
                    WRITECN &= """1F526" & w更新年 & Val(READDR("tb1_都道府県番号")).ToString("00") & 現在番号 & """"
                    WRITECN &= "," & 0
                    WRITECN &= "," & 0
                    WRITECN &= "," & 0

                    WRITECN &= "," & READDR("tb1_H023I")
                    WRITECN &= "," & READDR("tb1_H024I")
                    WRITECN &= "," & READDR("tb1_H025I")
                    WRITECN &= "," & READDR("tb1_H026I")


                    sw.WriteLine(Me.CNM_CUT(WRITECN))
                    Me.OUTCNT += 1       'チェック件数
                Loop
            End If
            'テキスト保存
            sw.Close()
            swOpen = False

        Catch ex As Exception
            Throw New Exception("基FD021F1続14 " & ex.Message, ex)
        Finally
            If swOpen Then
                sw.Close()
            End If
            ' If an exception leaves the Try before any row is written, OUTCNT is still 0, so an
            ' empty file is also removed on the failure path.
            If (Me.OUTCNT = 0) And (File.Exists(pPATH) = True) AndAlso New FileInfo(pPATH).Length = 0 Then
                '対象件数が０の場合、テキストファイル削除
                File.Delete(pPATH)
            Else
                Me.CHKCNT = Me.CHKCNT + Me.OUTCNT         '全チェック件数
            End If

            If READDR IsNot Nothing Then READDR.Dispose()

        End Try
        Return True

    End Function
    ''' <summary>
    ''' Reads H093I to H096I from 様式21HF13N, the table 基FD021F1続06 uses, and writes them under
    ''' prefix 1F527 after three 0 fields.
    ''' </summary>
    Public Function 基FD021F1続15(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim WRITECN As String = ""

        Dim READDR As Odbc.OdbcDataReader = Nothing

        Dim SQLSTC As String = ""
        Dim C年度, C連番 As String
        Dim サ取得日 As DateTime
        Dim w更新年 As String
        Dim 現在番号 As String

        Dim wk保険者番号 As String

        SQLSTC = "select "
        SQLSTC &= " tb1.年度 As tb1_年度"
        SQLSTC &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTC &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTC &= ",tb1.H093I As tb1_H093I"
        SQLSTC &= ",tb1.H094I As tb1_H094I"
        SQLSTC &= ",tb1.H095I As tb1_H095I"
        SQLSTC &= ",tb1.H096I As tb1_H096I"
        SQLSTC &= " from 様式21HF13N As tb1 "
        SQLSTC &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " & _
            " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
            "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)


        SQLSTC &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Const MSW As Integer = 932
        基FD021F1続15 = False
        Dim sw As System.IO.StreamWriter = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(MSW))
        Dim swOpen As Boolean = True

        Try
            Me.OUTCNT = 0
            READDR = Me.DBC.ExecuteSql2(SQLSTC)

            If READDR.HasRows = True Then
                Do While READDR.Read
                    サ取得日 = READDR("tb1_年度")
                    C年度 = READDR("tb1_年度")
                    C連番 = READDR("tb1_都道府県番号")

                    w更新年 = サ取得日.ToString("yyyy").Substring(2, 2)

                    '保険者番号変換
                    wk保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & READDR("tb1_保険者番号"))
                    ' When Refer gives "0", the row's own insurer number is used, so insurer 7
                    ' gives "007" in the key.
                    If wk保険者番号 = "0" Then
                        wk保険者番号 = ""
                    End If

                    現在番号 = Val(CStr(If(wk保険者番号 <> "", wk保険者番号, READDR("tb1_保険者番号")))).ToString("000")

                    WRITECN = ""
                    WRITECN &= """1F527" & w更新年 & Val(READDR("tb1_都道府県番号")).ToString("00") & 現在番号 & """"
                    WRITECN &= "," & 0
                    WRITECN &= "," & 0
                    WRITECN &= "," & 0

                    WRITECN &= "," & READDR("tb1_H093I")
                    WRITECN &= "," & READDR("tb1_H094I")
                    WRITECN &= "," & READDR("tb1_H095I")
                    WRITECN &= "," & READDR("tb1_H096I")


                    ' These lines follow whatever earlier calls already appended to pPATH.
                    sw.WriteLine(Me.CNM_CUT(WRITECN))
                    Me.OUTCNT += 1       'チェック件数
                Loop
            End If
            'テキスト保存
            sw.Close()
            swOpen = False

        Catch ex As Exception
            Throw New Exception("基FD021F1続15 " & ex.Message, ex)
        Finally
            If swOpen Then
                sw.Close()
            End If
            If (Me.OUTCNT = 0) And (File.Exists(pPATH) = True) AndAlso New FileInfo(pPATH).Length = 0 Then
                '対象件数が０の場合、テキストファイル削除
                File.Delete(pPATH)
            Else
                Me.CHKCNT = Me.CHKCNT + Me.OUTCNT         '全チェック件数
            End If

            If READDR IsNot Nothing Then READDR.Dispose()

        End Try
        ' Reached only when no exception escaped, so a returned result is always True.
        Return True

    End Function

End Class
