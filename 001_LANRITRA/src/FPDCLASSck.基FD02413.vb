' Exports rows of the 様式24H0 table as comma-separated lines appended to a text file in code page
' 932 (Shift_JIS), with one method for each record code from 02413 to 02417. Each method builds a
' query for one year, prefecture number and insurer number, reads the matching rows through
' DBC.ExecuteSql2, and writes one line per row. The first field of each line is quoted and joins
' the record code, a two-digit year, a two-digit prefecture number and a three-digit insurer
' number, with the insurer part taken from OLDHCD in 保険者マスタ through Refer when one is mapped. All
' five methods share the class fields OUTCNT, which is reset on each call, and CHKCNT, which these
' methods only ever increase by the lines written. The file is opened in append mode, so several
' calls in sequence can fill the same path.
Imports System.Data.Common
Imports System.Data.Odbc
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes the 02413 lines from the ten H-columns H091 to H100 of the table. It returns True on
    ''' success, and any failure inside the Try leaves as an exception whose message starts with the
    ''' method name, so this method never actually returns False.
    ''' </summary>
    Public Function 基FD02413(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SSQL As String = ""
        Dim strOUT As String = ""
        Dim blnWriteOpen As Boolean = False

        SSQL = ""
        SSQL = SSQL & "select "
        SSQL = SSQL & " tb1.年度 As tb1_年度"
        SSQL = SSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SSQL = SSQL & ",tb1.保険者番号 As tb1_保険者番号"
        SSQL = SSQL & ",tb1.H091 As tb1_H091"
        SSQL = SSQL & ",tb1.H091A As tb1_H091A"
        SSQL = SSQL & ",tb1.H092 As tb1_H092"
        SSQL = SSQL & ",tb1.H094 As tb1_H094"
        SSQL = SSQL & ",tb1.H094A As tb1_H094A"
        SSQL = SSQL & ",tb1.H095 As tb1_H095"
        SSQL = SSQL & ",tb1.H097 As tb1_H097"
        SSQL = SSQL & ",tb1.H097A As tb1_H097A"
        SSQL = SSQL & ",tb1.H098 As tb1_H098"
        SSQL = SSQL & ",tb1.H100 As tb1_H100"
        SSQL = SSQL & " from 様式24H0 As tb1 "
        ' The year is embedded as a quoted literal with its single quotes doubled. Prefecture and
        ' insurer go through Val and become bare numbers, so "13" becomes 13, and non-numeric text
        ' such as "x" becomes 0.
        SSQL = SSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SSQL = SSQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SSQL = SSQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' Every returned row has the same three values that the WHERE clause fixes, so this
        ' ordering does not separate rows from one another.
        SSQL = SSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02413 = False

        ' The writer is opened before the Try and in append mode. If opening fails, the exception
        ' leaves without the method-name prefix and OUTCNT and CHKCNT stay untouched. A successful
        ' open creates the file if it is missing, and that is why the Finally may need to delete
        ' an empty one.
        Dim WR As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        ' Records that WR is still open, so the Finally closes it only if the Try did not reach
        ' its own Close.
        blnWriteOpen = True

        Try

            ' Reset inside the Try because the Finally decides on deletion from this value. If the
            ' query fails, it stays 0 and the file is removed while it is still empty.
            OUTCNT = 0
            DR = DBC.ExecuteSql2(SSQL)
            If DR.HasRows Then
                Do Until DR.Read = False

                    ' The year column is converted to DateTime and only the last two digits of its
                    ' year are used, so a 2023 value gives "23". A value that cannot convert
                    ' throws here and gets the method-name prefix.
                    Dim vnum As DateTime = DR("tb1_年度")
                    Dim vnen As String = DR("tb1_年度")
                    Dim vtodo As String = DR("tb1_都道府県番号")
                    ' Looks up this insurer's OLDHCD in 保険者マスタ. A result of "0" is handled the
                    ' same as an empty result, meaning no mapped number.
                    Dim vhoken As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If (vhoken = "0") Then
                        vhoken = ""
                    End If
                    ' Takes the looked-up number when there is one and otherwise the row's 保険者番号,
                    ' then pads it to three digits through Val. OLDHCD "7" gives "007", and with
                    ' no mapping an insurer number of 12 gives "012". A value above 999 keeps all
                    ' its digits and makes the key longer.
                    Dim vhokenS As String = Val(CStr(If(vhoken <> "", vhoken, DR("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    ' Worked key: record code 02413, year 2023, prefecture 1 and insurer part
                    ' "012" produce the quoted field "024132301012".
                    strOUT = strOUT & """02413" & vnum.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & vhokenS & """"

                    ' Column values are appended as the reader returns them, with no quoting or
                    ' formatting, so only the key field is quoted.
                    strOUT = strOUT & "," & DR("tb1_H091")
                    strOUT = strOUT & "," & DR("tb1_H091A")
                    strOUT = strOUT & "," & DR("tb1_H092")
                    strOUT = strOUT & "," & DR("tb1_H094")
                    strOUT = strOUT & "," & DR("tb1_H094A")
                    strOUT = strOUT & "," & DR("tb1_H095")
                    strOUT = strOUT & "," & DR("tb1_H097")
                    strOUT = strOUT & "," & DR("tb1_H097A")
                    strOUT = strOUT & "," & DR("tb1_H098")
                    strOUT = strOUT & "," & DR("tb1_H100")

                    ' Each line passes through CNM_CUT before it is written. OUTCNT counts only
                    ' lines that were actually written.
                    WR.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1

                Loop

            End If

            ' Closing here flushes the buffered text before the Finally measures or deletes the
            ' file.
            WR.Close()
            blnWriteOpen = False

            ' Leaves the Try here. The Finally still runs, and then execution continues to the
            ' True assignment.
            Exit Try

        Catch ex As Exception
            ' Wraps the error with the method name so the caller can tell which record code
            ' failed. The Finally runs before the exception leaves, so the writer and reader are
            ' released and the count or delete step is still applied.
            Throw New Exception("基FD02413 " & ex.Message, ex)
        Finally
            ' This is true only when an exception hit before the Close in the Try, so this code
            ' never closes the writer twice.
            If blnWriteOpen Then
                WR.Close()
            End If
            ' An empty run deletes the file at pPATH only while it is still empty, so lines appended
            ' by earlier calls are kept. When rows are written, they are added to CHKCNT even if the
            ' loop stopped partway through with an error.
            If (OUTCNT = 0) And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' DR stays Nothing if ExecuteSql2 threw, so it is checked before disposal.
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基FD02413 = True

    End Function

    ''' <summary>
    ''' Writes the 02414 lines in the nine-value layout that 基FD02415 and 基FD02416 also use. The
    ''' three table columns sit at positions three, six and nine, and every other position is a
    ''' literal 0, unlike 基FD02413, which writes ten table columns.
    ''' </summary>
    Public Function 基FD02414(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SSQL As String = ""
        Dim strOUT As String = ""
        Dim blnWriteOpen As Boolean = False

        SSQL = ""
        SSQL = SSQL & "select "
        SSQL = SSQL & " tb1.年度 As tb1_年度"
        SSQL = SSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SSQL = SSQL & ",tb1.保険者番号 As tb1_保険者番号"
        SSQL = SSQL & ",tb1.H092A As tb1_H092A"
        SSQL = SSQL & ",tb1.H095A As tb1_H095A"
        SSQL = SSQL & ",tb1.H098A As tb1_H098A"
        SSQL = SSQL & " from 様式24H0 As tb1 "
        SSQL = SSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SSQL = SSQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SSQL = SSQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SSQL = SSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02414 = False

        ' Append mode lets successive calls for different insurers or years add their lines to one
        ' file at pPATH.
        Dim WR As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        blnWriteOpen = True

        Try

            OUTCNT = 0
            DR = DBC.ExecuteSql2(SSQL)
            If DR.HasRows Then
                Do Until DR.Read = False

                    Dim vnum As DateTime = DR("tb1_年度")
                    Dim vnen As String = DR("tb1_年度")
                    Dim vtodo As String = DR("tb1_都道府県番号")
                    Dim vhoken As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If (vhoken = "0") Then
                        vhoken = ""
                    End If
                    ' Follows the same insurer-number rule as the other methods: the looked-up
                    ' OLDHCD wins unless it is empty or "0".
                    Dim vhokenS As String = Val(CStr(If(vhoken <> "", vhoken, DR("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    ' Only the record code differs in this key. With year 2023, prefecture 13 and
                    ' insurer 5, the field is "024142313005".
                    strOUT = strOUT & """02414" & vnum.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & vhokenS & """"

                    strOUT = strOUT & "," & 0                   'H091	市町村_かつ_一部事務組合（再掲）＿該当なし実施数（認定外含む）
                    strOUT = strOUT & "," & 0                   'H091A	市町村_かつ_一部事務組合（再掲）＿該当なし実施数（認定）
                    strOUT = strOUT & "," & DR("tb1_H092A")     'H092A	市町村_かつ_一部事務組合（再掲）＿モデル契約締結数（認定）
                    strOUT = strOUT & "," & 0                   'H094	エリア外町村＿該当なし実施数（認定外含む）
                    strOUT = strOUT & "," & 0                   'H094A	エリア外町村＿該当なし実施数（認定）
                    strOUT = strOUT & "," & DR("tb1_H095A")     'H095A	エリア外町村＿モデル契約締結数（認定）
                    strOUT = strOUT & "," & 0                   'H097	事業未実施の保険者＿該当なし実施数（認定外含む）
                    strOUT = strOUT & "," & 0                   'H097A	事業未実施の保険者＿該当なし実施数（認定）
                    strOUT = strOUT & "," & DR("tb1_H098A")     'H098A	事業未実施の保険者＿モデル契約締結数（認定）

                    WR.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1

                Loop

            End If

            WR.Close()
            blnWriteOpen = False

            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD02414 " & ex.Message, ex)
        Finally
            If blnWriteOpen Then
                WR.Close()
            End If
            ' Because the first operator is And and not AndAlso, File.Exists is evaluated even
            ' when OUTCNT is nonzero. The length check is reached only when OUTCNT is 0 and the
            ' file exists.
            If (OUTCNT = 0) And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基FD02414 = True

    End Function

    ''' <summary>
    ''' Same nine-position layout as 基FD02414, but filled from the B-suffixed columns H092B, H095B
    ''' and H098B.
    ''' </summary>
    Public Function 基FD02415(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SSQL As String = ""
        Dim strOUT As String = ""
        Dim blnWriteOpen As Boolean = False

        SSQL = ""
        SSQL = SSQL & "select "
        SSQL = SSQL & " tb1.年度 As tb1_年度"
        SSQL = SSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SSQL = SSQL & ",tb1.保険者番号 As tb1_保険者番号"
        SSQL = SSQL & ",tb1.H092B As tb1_H092B"
        SSQL = SSQL & ",tb1.H095B As tb1_H095B"
        SSQL = SSQL & ",tb1.H098B As tb1_H098B"
        SSQL = SSQL & " from 様式24H0 As tb1 "
        SSQL = SSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SSQL = SSQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SSQL = SSQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SSQL = SSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02415 = False

        Dim WR As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        blnWriteOpen = True

        Try

            OUTCNT = 0
            DR = DBC.ExecuteSql2(SSQL)
            If DR.HasRows Then
                Do Until DR.Read = False

                    Dim vnum As DateTime = DR("tb1_年度")
                    Dim vnen As String = DR("tb1_年度")
                    Dim vtodo As String = DR("tb1_都道府県番号")
                    Dim vhoken As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If (vhoken = "0") Then
                        vhoken = ""
                    End If
                    Dim vhokenS As String = Val(CStr(If(vhoken <> "", vhoken, DR("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    ' Record code 02415 leads the key, and the rest of the key is built exactly as
                    ' in 基FD02413.
                    strOUT = strOUT & """02415" & vnum.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & vhokenS & """"

                    strOUT = strOUT & "," & 0                   'H091	市町村_かつ_一部事務組合（再掲）＿該当なし実施数（認定外含む）
                    strOUT = strOUT & "," & 0                   'H091A	市町村_かつ_一部事務組合（再掲）＿該当なし実施数（認定）
                    strOUT = strOUT & "," & DR("tb1_H092B")
                    strOUT = strOUT & "," & 0                   'H094	エリア外町村＿該当なし実施数（認定外含む）
                    strOUT = strOUT & "," & 0                   'H094A	エリア外町村＿該当なし実施数（認定）
                    strOUT = strOUT & "," & DR("tb1_H095B")
                    strOUT = strOUT & "," & 0                   'H097	事業未実施の保険者＿該当なし実施数（認定外含む）
                    strOUT = strOUT & "," & 0                   'H097A	事業未実施の保険者＿該当なし実施数（認定）
                    strOUT = strOUT & "," & DR("tb1_H098B")

                    WR.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1
                Loop
            End If

            WR.Close()
            blnWriteOpen = False

            Exit Try

        Catch ex As Exception
            ' Because this throws from the Catch, any failure skips the True assignment after End
            ' Try.
            Throw New Exception("基FD02415 " & ex.Message, ex)
        Finally
            If blnWriteOpen Then
                WR.Close()
            End If
            If (OUTCNT = 0) And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基FD02415 = True

    End Function

    ''' <summary>
    ''' Same nine-position layout again, filled from H093, H096 and H099, with the other six
    ''' positions always 0.
    ''' </summary>
    Public Function 基FD02416(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SSQL As String = ""
        Dim strOUT As String = ""
        Dim blnWriteOpen As Boolean = False

        SSQL = ""
        SSQL = SSQL & "select "
        SSQL = SSQL & " tb1.年度 As tb1_年度"
        SSQL = SSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SSQL = SSQL & ",tb1.保険者番号 As tb1_保険者番号"
        SSQL = SSQL & ",tb1.H093 As tb1_H093"
        SSQL = SSQL & ",tb1.H096 As tb1_H096"
        SSQL = SSQL & ",tb1.H099 As tb1_H099"
        SSQL = SSQL & " from 様式24H0 As tb1 "
        SSQL = SSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SSQL = SSQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SSQL = SSQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SSQL = SSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02416 = False

        Dim WR As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        blnWriteOpen = True

        Try

            OUTCNT = 0
            DR = DBC.ExecuteSql2(SSQL)
            If DR.HasRows Then
                Do Until DR.Read = False

                    Dim vnum As DateTime = DR("tb1_年度")
                    Dim vnen As String = DR("tb1_年度")
                    Dim vtodo As String = DR("tb1_都道府県番号")
                    Dim vhoken As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If (vhoken = "0") Then
                        vhoken = ""
                    End If
                    Dim vhokenS As String = Val(CStr(If(vhoken <> "", vhoken, DR("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    ' The key is built as in the other methods, with 02416 in front.
                    strOUT = strOUT & """02416" & vnum.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & vhokenS & """"

                    strOUT = strOUT & "," & 0                   'H091	市町村_かつ_一部事務組合（再掲）＿該当なし実施数（認定外含む）
                    strOUT = strOUT & "," & 0                   'H091A	市町村_かつ_一部事務組合（再掲）＿該当なし実施数（認定）
                    strOUT = strOUT & "," & DR("tb1_H093")
                    strOUT = strOUT & "," & 0                   'H094	エリア外町村＿該当なし実施数（認定外含む）
                    strOUT = strOUT & "," & 0                   'H094A	エリア外町村＿該当なし実施数（認定）
                    strOUT = strOUT & "," & DR("tb1_H096")
                    strOUT = strOUT & "," & 0                   'H097	事業未実施の保険者＿該当なし実施数（認定外含む）
                    strOUT = strOUT & "," & 0                   'H097A	事業未実施の保険者＿該当なし実施数（認定）
                    strOUT = strOUT & "," & DR("tb1_H099")

                    WR.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1
                Loop
            End If

            WR.Close()
            blnWriteOpen = False

            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD02416 " & ex.Message, ex)
        Finally
            If blnWriteOpen Then
                WR.Close()
            End If
            If (OUTCNT = 0) And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基FD02416 = True

    End Function

    ''' <summary>
    ''' Writes the 02417 lines in the same ten-value layout as 基FD02413, taken from the A-prefixed
    ''' columns A111 to A120 of the same table instead of the H-columns.
    ''' </summary>
    Public Function 基FD02417(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing
        Dim SSQL As String = ""
        Dim strOUT As String = ""
        Dim blnWriteOpen As Boolean = False

        SSQL = ""
        SSQL = SSQL & "select "
        SSQL = SSQL & " tb1.年度 As tb1_年度"
        SSQL = SSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SSQL = SSQL & ",tb1.保険者番号 As tb1_保険者番号"
        SSQL = SSQL & ",tb1.A111 As tb1_A111"
        SSQL = SSQL & ",tb1.A111A As tb1_A111A"
        SSQL = SSQL & ",tb1.A112 As tb1_A112"
        SSQL = SSQL & ",tb1.A114 As tb1_A114"
        SSQL = SSQL & ",tb1.A114A As tb1_A114A"
        SSQL = SSQL & ",tb1.A115 As tb1_A115"
        SSQL = SSQL & ",tb1.A117 As tb1_A117"
        SSQL = SSQL & ",tb1.A117A As tb1_A117A"
        SSQL = SSQL & ",tb1.A118 As tb1_A118"
        SSQL = SSQL & ",tb1.A120 As tb1_A120"
        SSQL = SSQL & " from 様式24H0 As tb1 "
        SSQL = SSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SSQL = SSQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SSQL = SSQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SSQL = SSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02417 = False

        Dim WR As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        blnWriteOpen = True

        Try

            OUTCNT = 0
            DR = DBC.ExecuteSql2(SSQL)
            If DR.HasRows Then
                Do Until DR.Read = False

                    Dim vnum As DateTime = DR("tb1_年度")
                    Dim vnen As String = DR("tb1_年度")
                    Dim vtodo As String = DR("tb1_都道府県番号")
                    Dim vhoken As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If (vhoken = "0") Then
                        vhoken = ""
                    End If
                    Dim vhokenS As String = Val(CStr(If(vhoken <> "", vhoken, DR("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    ' With record code 02417, year 2024, prefecture 27 and an OLDHCD of 140, the
                    ' key is "024172427140".
                    strOUT = strOUT & """02417" & vnum.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & vhokenS & """"

                    strOUT = strOUT & "," & DR("tb1_A111")
                    strOUT = strOUT & "," & DR("tb1_A111A")
                    strOUT = strOUT & "," & DR("tb1_A112")
                    strOUT = strOUT & "," & DR("tb1_A114")
                    strOUT = strOUT & "," & DR("tb1_A114A")
                    strOUT = strOUT & "," & DR("tb1_A115")
                    strOUT = strOUT & "," & DR("tb1_A117")
                    strOUT = strOUT & "," & DR("tb1_A117A")
                    strOUT = strOUT & "," & DR("tb1_A118")
                    strOUT = strOUT & "," & DR("tb1_A120")

                    WR.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1
                Loop
            End If

            WR.Close()
            blnWriteOpen = False

            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD02417 " & ex.Message, ex)

        Finally
            If blnWriteOpen Then
                WR.Close()
            End If
            If (OUTCNT = 0) And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file handling, whether or not the query or
            ' the loop failed.
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基FD02417 = True

    End Function

End Class
