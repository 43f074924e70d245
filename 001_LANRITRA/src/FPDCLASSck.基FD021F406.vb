' Exports insurer statistics from three tables (様式21HF43, 様式21HF4, 様式21HF42) into comma-separated
' lines appended to a Shift_JIS (code page 932) file. Each function runs the same steps: build a
' SELECT filtered by year, prefecture number and insurer number; read the rows through
' DBC.ExecuteSql2; swap in the insurer's OLDHCD from 保険者マスタ when one exists; write one line per
' row through CNM_CUT. The functions share the class counters OUTCNT and CHKCNT. OUTCNT is reset
' on each call and holds only that call's row count, while CHKCNT keeps a running total across
' calls. Several functions can therefore append to the same pPATH, one after another.
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    '様式21の４の２　２２年
    Public Function 基FD021F406(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wkstring As String = ""
        ' Stays True from opening the writer until the normal Close, so the Finally block closes
        ' the file only when an exception cut the loop short.
        Dim FILEOPEN As Boolean = False

        'ＳＱＬ文
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX chooses which numbered group of H192/H195/H198 columns to read, padded to two
        ' digits; for example, pINDX = 3 selects H19203, H19503 and H19803, and each is aliased to
        ' a fixed name so the loop can read any group the same way.
        SQL = SQL & ",tb1.H192" & pINDX.ToString("00") & " As tb1_H192"
        SQL = SQL & ",tb1.H195" & pINDX.ToString("00") & " As tb1_H195"
        SQL = SQL & ",tb1.H198" & pINDX.ToString("00") & " As tb1_H198"
        SQL = SQL & " from 様式21HF43 As tb1 "
        ' The year is compared as quoted text, with single quotes doubled so the value cannot end
        ' the literal early.
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val makes the prefecture and insurer numbers numeric: non-numeric text becomes 0, and
        ' "12A" becomes 12. Both are placed in the SQL unquoted.
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F406 = False

        ' Code page 932 is Shift_JIS, so Japanese text in the rows is written with that byte
        ' encoding.
        Dim W_ENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The True argument opens in append mode, so lines from earlier calls on the same path are
        ' kept. The writer is created before the Try block, so an error opening the file is not
        ' wrapped with the function name.
        Dim objWriter As New System.IO.StreamWriter(pPATH, True, W_ENC)

        FILEOPEN = True

        Try

            ' OUTCNT is reset inside the Try block. If the query fails, it is still 0 when the
            ' Finally block decides whether to delete the file.
            OUTCNT = 0 '件数初期化

            ' Rows come from a forward-only ODBC reader; it is disposed in the Finally block
            ' whether or not the loop finished.
            RS = DBC.ExecuteSql2(SQL)

            If RS.HasRows Then


                Do Until Not RS.Read()
                    ' The year column is read as a Date; only its four-digit year is used later,
                    ' to build the record key.
                    Dim W_年度 As Date = RS("tb1_年度")
                    Dim W_年度文字列 As String = RS("tb1_年度")
                    Dim W_都道府県 As String = RS("tb1_都道府県番号")
                    ' Looks up OLDHCD in 保険者マスタ for this row's insurer number. A result of "0" is
                    ' treated as no old code, just like an empty result.
                    Dim W_HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If W_HCD = "0" Then
                        W_HCD = ""
                    End If
                    ' Uses the old code when one was found, otherwise the table's insurer number,
                    ' then zero-pads it to three digits through Val. For example, "42" gives
                    ' "042", and a value of 1000 or more gives four digits, making the key longer.
                    Dim W_保険者番号 As String = Val(CStr(If(W_HCD <> "", W_HCD, RS("tb1_保険者番号")))).ToString("000")

                    ' The caller's row position p行 sets two digits of the key. This lets the same
                    ' function produce keys such as 1F401 or 1F402 for different column groups.
                    Dim W_Index As String = p行.ToString("00")

                    wkstring = ""
                    ' The key is "1F4", then the two-digit p行, the last two digits of the year,
                    ' the two-digit prefecture and the three-digit insurer. For example, p行 = 5,
                    ' prefecture 1 and insurer 42 give "1F405" + YY + "01042", wrapped in double
                    ' quotes.
                    wkstring = wkstring & """1F4" & W_Index & W_年度.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & W_保険者番号 & """"
                    ' Nine value fields follow the key: zeros fill positions 1, 2, 4, 5, 7 and 8,
                    ' and the three selected columns fill positions 3, 6 and 9.
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & RS("tb1_H192")
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & RS("tb1_H195")
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & RS("tb1_H198")
                    ' CNM_CUT is applied to the whole line just before writing, and the loop moves
                    ' on only after the line is written.
                    objWriter.WriteLine(CNM_CUT(wkstring))

                    OUTCNT = OUTCNT + 1 '件数カウント

                Loop

            End If
            ' The normal close flushes the file. Clearing FILEOPEN afterwards stops the Finally
            ' block from closing it a second time.
            objWriter.Close()
            FILEOPEN = False

        Catch ex As Exception
            ' Adds the function name to the message and keeps the original exception as the inner
            ' exception. As a result the function either returns True or throws; the earlier False
            ' is never returned.
            Throw New Exception("基FD021F406 " & ex.Message, ex)
        Finally
            ' Runs on both the success path and the error path, and only closes the writer if the
            ' normal close was not reached.
            If FILEOPEN Then
                '書込ファイルクローズ
                objWriter.Close()
            End If
            '件数が０件ならファイル削除
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' Because the writer appends, a file that already held lines is kept when this
                ' call adds none; only an empty file is deleted.
                System.IO.File.Delete(pPATH)
            Else
                ' Adds this call's rows to the running total, which spans every function and call
                ' in this class. When no rows were written but the file already held lines, this
                ' adds nothing.
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' RS is still Nothing if the query threw before returning a reader, hence the check.
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基FD021F406 = True

    End Function
    '様式21の４２
    Public Function 基FD021F413(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wkstring As String = ""
        Dim FILEOPEN As Boolean = False

        'ＳＱＬ文
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' This form reads ten consecutive columns, H091I to H100I, rather than a numbered group,
        ' so it has no pINDX or p行 parameter.
        SQL = SQL & ",tb1.H091I As tb1_H091I"
        SQL = SQL & ",tb1.H092I As tb1_H092I"
        SQL = SQL & ",tb1.H093I As tb1_H093I"
        SQL = SQL & ",tb1.H094I As tb1_H094I"
        SQL = SQL & ",tb1.H095I As tb1_H095I"
        SQL = SQL & ",tb1.H096I As tb1_H096I"
        SQL = SQL & ",tb1.H097I As tb1_H097I"
        SQL = SQL & ",tb1.H098I As tb1_H098I"
        SQL = SQL & ",tb1.H099I As tb1_H099I"
        SQL = SQL & ",tb1.H100I As tb1_H100I"
        ' Reads from 様式21HF4, unlike the other functions, which use 様式21HF43 or 様式21HF42.
        SQL = SQL & " from 様式21HF4 As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F413 = False

        Dim W_ENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objWriter As New System.IO.StreamWriter(pPATH, True, W_ENC)

        FILEOPEN = True

        Try

            ' Reset per call, just as in 基FD021F406, so several functions can append to one path
            ' while CHKCNT collects their combined count.
            OUTCNT = 0 '件数初期化

            RS = DBC.ExecuteSql2(SQL)

            If RS.HasRows Then


                Do Until Not RS.Read()
                    Dim W_年度 As Date = RS("tb1_年度")
                    Dim W_年度文字列 As String = RS("tb1_年度")
                    Dim W_都道府県 As String = RS("tb1_都道府県番号")
                    ' Same old-code substitution as in 基FD021F406: a non-empty, non-"0" OLDHCD
                    ' replaces the table's insurer number in the key.
                    Dim W_HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If W_HCD = "0" Then
                        W_HCD = ""
                    End If
                    Dim W_保険者番号 As String = Val(CStr(If(W_HCD <> "", W_HCD, RS("tb1_保険者番号")))).ToString("000")

                    wkstring = ""
                    ' The key prefix is fixed at 1F425; the year, prefecture and insurer digits
                    ' are built the same way as in 基FD021F406.
                    wkstring = wkstring & """1F425" & W_年度.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & W_保険者番号 & """"

                    ' One leading zero field comes first, followed by the ten columns in ascending
                    ' order, giving eleven value fields after the key.
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & RS("tb1_H091I")
                    wkstring = wkstring & "," & RS("tb1_H092I")
                    wkstring = wkstring & "," & RS("tb1_H093I")
                    wkstring = wkstring & "," & RS("tb1_H094I")
                    wkstring = wkstring & "," & RS("tb1_H095I")
                    wkstring = wkstring & "," & RS("tb1_H096I")
                    wkstring = wkstring & "," & RS("tb1_H097I")
                    wkstring = wkstring & "," & RS("tb1_H098I")
                    wkstring = wkstring & "," & RS("tb1_H099I")
                    wkstring = wkstring & "," & RS("tb1_H100I")

                    objWriter.WriteLine(CNM_CUT(wkstring))

                    OUTCNT = OUTCNT + 1 '件数カウント

                Loop

            End If
            ' Same close-then-clear order as above, so the Finally block does not close the writer
            ' twice.
            objWriter.Close()
            FILEOPEN = False

        Catch ex As Exception
            Throw New Exception("基FD021F413 " & ex.Message, ex)
        Finally
            If FILEOPEN Then
                '書込ファイルクローズ
                objWriter.Close()
            End If
            '件数が０件ならファイル削除
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' Because the writer appends, a file that already held lines is kept when this
                ' call adds none; only an empty file is deleted.
                System.IO.File.Delete(pPATH)
            Else
                ' The shared total grows by this call's count, which is 0 when the file was left
                ' non-empty with no new rows.
                CHKCNT = CHKCNT + OUTCNT
            End If

            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD021F413 = True

    End Function

    '様式21の４２　単年
    Public Function 基FD021F414(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wkstring As String = ""
        Dim FILEOPEN As Boolean = False

        'ＳＱＬ文
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' Three fixed columns, H112I, H115I and H118I, are read from 様式21HF42.
        SQL = SQL & ",tb1.H112I As tb1_H112I"
        SQL = SQL & ",tb1.H115I As tb1_H115I"
        SQL = SQL & ",tb1.H118I As tb1_H118I"
        SQL = SQL & " from 様式21HF42 As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F414 = False

        Dim W_ENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objWriter As New System.IO.StreamWriter(pPATH, True, W_ENC)

        FILEOPEN = True

        Try

            ' Counting restarts here, so the empty-file check in Finally looks only at this call's
            ' output.
            OUTCNT = 0 '件数初期化

            RS = DBC.ExecuteSql2(SQL)

            If RS.HasRows Then


                Do Until Not RS.Read()
                    Dim W_年度 As Date = RS("tb1_年度")
                    Dim W_年度文字列 As String = RS("tb1_年度")
                    Dim W_都道府県 As String = RS("tb1_都道府県番号")
                    Dim W_HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If W_HCD = "0" Then
                        W_HCD = ""
                    End If
                    Dim W_保険者番号 As String = Val(CStr(If(W_HCD <> "", W_HCD, RS("tb1_保険者番号")))).ToString("000")

                    wkstring = ""
                    ' Fixed key prefix 1F426, built the same way as in 基FD021F413.
                    wkstring = wkstring & """1F426" & W_年度.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & W_保険者番号 & """"
                    ' Same nine-field layout as 基FD021F406: zeros in positions 1, 2, 4, 5, 7 and
                    ' 8, and the three selected columns in 3, 6 and 9.
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & RS("tb1_H112I")
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & RS("tb1_H115I")
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & RS("tb1_H118I")

                    objWriter.WriteLine(CNM_CUT(wkstring))

                    OUTCNT = OUTCNT + 1 '件数カウント

                Loop

            End If
            ' Flushes and closes on the normal path before FILEOPEN is cleared.
            objWriter.Close()
            FILEOPEN = False

        Catch ex As Exception
            Throw New Exception("基FD021F414 " & ex.Message, ex)
        Finally
            If FILEOPEN Then
                '書込ファイルクローズ
                objWriter.Close()
            End If
            '件数が０件ならファイル削除
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' Because the writer appends, a file that already held lines is kept when this
                ' call adds none; only an empty file is deleted.
                System.IO.File.Delete(pPATH)
            Else
                ' Adds this call's rows to the running total kept across calls.
                CHKCNT = CHKCNT + OUTCNT
            End If

            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD021F414 = True

    End Function

    '様式21の４３　１枚目
    Public Function 基FD021F415(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wkstring As String = ""
        Dim FILEOPEN As Boolean = False

        'ＳＱＬ文
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' Three fixed columns, H172I, H175I and H178I, are read from 様式21HF43, the same table
        ' 基FD021F406 reads with its pINDX-selected groups.
        SQL = SQL & ",tb1.H172I As tb1_H172I"
        SQL = SQL & ",tb1.H175I As tb1_H175I"
        SQL = SQL & ",tb1.H178I As tb1_H178I"
        SQL = SQL & " from 様式21HF43 As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F415 = False

        Dim W_ENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objWriter As New System.IO.StreamWriter(pPATH, True, W_ENC)

        FILEOPEN = True

        Try

            ' Reset per call so the Finally block can tell whether this call wrote any line.
            OUTCNT = 0 '件数初期化

            RS = DBC.ExecuteSql2(SQL)

            If RS.HasRows Then


                Do Until Not RS.Read()
                    Dim W_年度 As Date = RS("tb1_年度")
                    Dim W_年度文字列 As String = RS("tb1_年度")
                    Dim W_都道府県 As String = RS("tb1_都道府県番号")
                    Dim W_HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If W_HCD = "0" Then
                        W_HCD = ""
                    End If
                    Dim W_保険者番号 As String = Val(CStr(If(W_HCD <> "", W_HCD, RS("tb1_保険者番号")))).ToString("000")
                    wkstring = ""
                    ' Fixed key prefix 1F427; the remaining key digits follow the same year,
                    ' prefecture and insurer rules.
                    wkstring = wkstring & """1F427" & W_年度.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & W_保険者番号 & """"
                    ' Same nine-field pattern, with the selected columns in positions 3, 6 and 9
                    ' and zeros elsewhere.
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & RS("tb1_H172I")
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & RS("tb1_H175I")
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & RS("tb1_H178I")

                    objWriter.WriteLine(CNM_CUT(wkstring))

                    OUTCNT = OUTCNT + 1 '件数カウント

                Loop

            End If
            ' Normal close; the flag is cleared right after so the Finally block skips a second
            ' close.
            objWriter.Close()
            FILEOPEN = False

        Catch ex As Exception
            Throw New Exception("基FD021F415 " & ex.Message, ex)
        Finally
            If FILEOPEN Then
                '書込ファイルクローズ
                objWriter.Close()
            End If
            '件数が０件ならファイル削除
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' Because the writer appends, a file that already held lines is kept when this
                ' call adds none; only an empty file is deleted.
                System.IO.File.Delete(pPATH)
            Else
                ' Accumulates into the shared total, including a zero when nothing was written.
                CHKCNT = CHKCNT + OUTCNT
            End If

            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD021F415 = True

    End Function

    '様式21の４３　２枚目
    Public Function 基FD021F416(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wkstring As String = ""
        Dim FILEOPEN As Boolean = False

        'ＳＱＬ文
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' Ten consecutive columns, H131I to H140I, are read from 様式21HF42; this is the same table
        ' as 基FD021F414, but a different set of columns.
        SQL = SQL & ",tb1.H131I As tb1_H131I"
        SQL = SQL & ",tb1.H132I As tb1_H132I"
        SQL = SQL & ",tb1.H133I As tb1_H133I"
        SQL = SQL & ",tb1.H134I As tb1_H134I"
        SQL = SQL & ",tb1.H135I As tb1_H135I"
        SQL = SQL & ",tb1.H136I As tb1_H136I"
        SQL = SQL & ",tb1.H137I As tb1_H137I"
        SQL = SQL & ",tb1.H138I As tb1_H138I"
        SQL = SQL & ",tb1.H139I As tb1_H139I"
        SQL = SQL & ",tb1.H140I As tb1_H140I"
        SQL = SQL & " from 様式21HF42 As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F416 = False

        Dim W_ENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objWriter As New System.IO.StreamWriter(pPATH, True, W_ENC)

        FILEOPEN = True

        Try

            ' Per-call counter, reset before the query runs.
            OUTCNT = 0 '件数初期化

            RS = DBC.ExecuteSql2(SQL)

            If RS.HasRows Then


                Do Until Not RS.Read()
                    Dim W_年度 As Date = RS("tb1_年度")
                    Dim W_年度文字列 As String = RS("tb1_年度")
                    Dim W_都道府県 As String = RS("tb1_都道府県番号")
                    ' The old-code lookup runs once per row, so each row costs one extra call to
                    ' Refer.
                    Dim W_HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If W_HCD = "0" Then
                        W_HCD = ""
                    End If
                    Dim W_保険者番号 As String = Val(CStr(If(W_HCD <> "", W_HCD, RS("tb1_保険者番号")))).ToString("000")
                    wkstring = ""
                    ' Fixed key prefix 1F428, built the same way as in the other functions.
                    wkstring = wkstring & """1F428" & W_年度.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & W_保険者番号 & """"
                    ' One zero field and then ten column values, the same eleven-field layout as
                    ' 基FD021F413.
                    wkstring = wkstring & "," & 0
                    wkstring = wkstring & "," & RS("tb1_H131I")
                    wkstring = wkstring & "," & RS("tb1_H132I")
                    wkstring = wkstring & "," & RS("tb1_H133I")
                    wkstring = wkstring & "," & RS("tb1_H134I")
                    wkstring = wkstring & "," & RS("tb1_H135I")
                    wkstring = wkstring & "," & RS("tb1_H136I")
                    wkstring = wkstring & "," & RS("tb1_H137I")
                    wkstring = wkstring & "," & RS("tb1_H138I")
                    wkstring = wkstring & "," & RS("tb1_H139I")
                    wkstring = wkstring & "," & RS("tb1_H140I")

                    objWriter.WriteLine(CNM_CUT(wkstring))

                    OUTCNT = OUTCNT + 1 '件数カウント

                Loop

            End If
            ' Normal close before FILEOPEN is cleared, so the Finally block does not close again.
            objWriter.Close()
            FILEOPEN = False

        Catch ex As Exception
            Throw New Exception("基FD021F416 " & ex.Message, ex)
        Finally
            ' Closes the writer only when an exception skipped the normal close.
            If FILEOPEN Then
                '書込ファイルクローズ
                objWriter.Close()
            End If
            '件数が０件ならファイル削除
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' Because the writer appends, a file that already held lines is kept when this
                ' call adds none; only an empty file is deleted.
                System.IO.File.Delete(pPATH)
            Else
                ' The last function also adds its count to the running total that all five
                ' functions share.
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader is disposed last, after the file has been closed and the empty-file check
            ' has run.
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基FD021F416 = True

    End Function


End Class
