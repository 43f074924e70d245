' Exports rows of table 様式2H as comma-separated lines appended to a text file, with one public
' function for each record type from 02109 to 02113. Each function selects the rows for one year,
' prefecture number and insurer number through DBC.ExecuteSql2. It writes one code page 932
' (Shift_JIS) line per row, and each line starts with a quoted key. The functions share two class
' fields: OUTCNT is reset at the start of every call and counts that call's lines, and CHKCNT adds
' up those counts across calls. Because every call appends, several functions can write to the
' same path one after another.
Imports System.IO
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

#Region "宣言"
#Region "HANBAI用"
    '出力件数（行数）
#End Region
#End Region

    ''' <summary>
    ''' Writes one record-type 02109 line for each matching row to pPATH. It returns True on
    ''' success; a failure inside the Try comes back as an exception whose message starts with the
    ''' function name, not as False. A failure while opening the file happens before the Try, so it
    ''' reaches the caller without the prefix, and the Finally block does not run.
    ''' </summary>
    Public Function 基FD02109(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim strSQL As String
        Dim DT1 As OdbcDataReader = Nothing

        Dim WW_LINEbuf As String
        Dim flgOUT As Boolean

        strSQL = ""
        WW_LINEbuf = ""
        flgOUT = False
        '***************************
        '*  項目
        '***************************
        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.H081 As tb1_H081"
        strSQL += ",tb1.H088 As tb1_H088"
        strSQL += ",tb1.H089 As tb1_H089"
        strSQL += ",tb1.H090 As tb1_H090"
        '********* テーブル名 tb1 *******
        strSQL += " from 様式2H As tb1 "
        ' The year is placed in a quoted SQL literal, so each single quote in it is doubled to
        ' keep the literal closed, e.g. O'X becomes 'O''X'.
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' CLng turns the prefecture and insurer numbers into plain integers, so no quoting is
        ' needed. Non-numeric text throws here, before the output file is opened or touched.
        strSQL += "  " & " and   tb1.都道府県番号=" & CLng(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL += "  " & " and   tb1.保険者番号=" & CLng(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The WHERE clause fixes all three sort columns, so every returned row has the same key,
        ' and the ORDER BY only settles the order among any duplicates.
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02109 = False
        ' Code page 932 decides the bytes written for the Japanese text and the quoted key.
        ' Whatever reads the file must decode it with the same code page.
        Dim hEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        '----------------------------------------------------------------------------
        '  書込みファイルオープン処理
        '----------------------------------------------------------------------------
        Dim sw As New StreamWriter(pPATH, True, hEncoding)
        ' flgOUT stays True until the normal path has closed the writer, which tells the Finally
        ' block whether it still has to close it after an exception.
        flgOUT = True
        Try
            ' Resetting OUTCNT before the query means a failure before the first row leaves it at
            ' 0. The Finally block then treats the file as empty and does not add anything to
            ' CHKCNT.
            OUTCNT = 0
            DT1 = DBC.ExecuteSql2(strSQL)
            ' When the query returns no rows, no line is written, OUTCNT stays 0, and a file that
            ' is still empty is deleted in the Finally block.
            If DT1.HasRows() Then
                Do Until Not DT1.Read
                    '年度
                    Dim NENDO As DateTime = DT1("tb1_年度")
                    '年度
                    Dim w_nendo As String = DT1("tb1_年度")
                    '都道府県番号
                    Dim w_pref As String = DT1("tb1_都道府県番号")
                    ' The insurer number is passed to Refer together with 保険者マスタ and OLDHCD. A
                    ' result of "0" is treated the same as no result, so the key falls back to the
                    ' row's own insurer number.
                    Dim w_hcd1 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DT1("tb1_保険者番号"))
                    If w_hcd1 = "0" Then
                        w_hcd1 = ""
                    End If

                    Dim w_hcd2 As String
                    ' Val reads the leading digits and ToString("000") pads them to at least three
                    ' digits. For example, "12" gives "012" and 5 gives "005", but 1234 stays
                    ' "1234", which makes the key one digit longer.
                    w_hcd2 = Val(CStr(If(w_hcd1 <> "", w_hcd1, DT1("tb1_保険者番号")))).ToString("000")

                    WW_LINEbuf = ""
                    ' Builds the key from the record type, the last two digits of the year, the
                    ' two-digit prefecture and the three-digit insurer code. For example, year
                    ' 2019, prefecture 1 and insurer "5" give "02109" & "19" & "01" & "005", which
                    ' is written as "021091901005" in quotes. 年度 must convert to a DateTime here;
                    ' otherwise the row throws and the whole call fails.
                    WW_LINEbuf += """" & "02109" & NENDO.ToString("yyyy").Substring(2, 2) & Val(DT1("tb1_都道府県番号")).ToString("00") & w_hcd2 & """"

                    WW_LINEbuf += "," & DT1("tb1_H081")
                    ' Fix drops the fractional part toward zero, so 12.7 is written as 12 and -3.5
                    ' as -3. H081 is written as it is read.
                    WW_LINEbuf += "," & Fix(DT1("tb1_H088"))
                    WW_LINEbuf += "," & Fix(DT1("tb1_H089"))
                    WW_LINEbuf += "," & Fix(DT1("tb1_H090"))

                    ' Every finished line passes through CNM_CUT before it is written, and only
                    ' then is it counted in OUTCNT.
                    sw.WriteLine(CNM_CUT(WW_LINEbuf))
                    OUTCNT = OUTCNT + 1
                Loop
            End If

            ' Closing here flushes the appended lines before the Finally block checks the file
            ' length. If the writer were still open, the length could read 0 and a file that had
            ' lines would be deleted.
            sw.Close()
            flgOUT = False
            Exit Try
        Catch ex As Exception
            ' Wraps the error with the function name and keeps the original exception as the inner
            ' exception. The Finally block still closes the writer and the reader before the
            ' exception leaves the function.
            Throw New Exception("基FD02109 " & ex.Message, ex)
        Finally
            ' This branch runs only when an exception skipped the normal close, so the writer is
            ' never closed twice on the success path.
            If flgOUT = True Then
                sw.Close()
            End If
            'エラーなし　OUTCNT=0 削除
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' A file that got no lines from this call is deleted while it is still empty; lines
                ' earlier appends wrote stay. An exception before the first row also ends up here.
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT grows by this call's line count whenever the file was not deleted. If the
                ' file was already empty, or held only lines from earlier calls, OUTCNT may be 0
                ' here, which adds nothing.
                CHKCNT = CHKCNT + OUTCNT
            End If

            '終了処理
            If DT1 IsNot Nothing Then
                ' The reader is released on every path. It stays Nothing if the exception came
                ' before ExecuteSql2 returned.
                DT1.Dispose()
            End If

        End Try

        基FD02109 = True

    End Function

    ''' <summary>
    ''' Same flow as 基FD02109, but it writes record type 02110 from the A-suffixed columns H081A,
    ''' H088A, H089A and H090A.
    ''' </summary>
    Public Function 基FD02110(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim strSQL As String
        Dim DT1 As OdbcDataReader = Nothing

        Dim WW_LINEbuf As String
        Dim flgOUT As Boolean

        strSQL = ""
        WW_LINEbuf = ""
        flgOUT = False
        '***************************
        '*  項目
        '***************************
        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.H081A As tb1_H081A"
        strSQL += ",tb1.H088A As tb1_H088A"
        strSQL += ",tb1.H089A As tb1_H089A"
        strSQL += ",tb1.H090A As tb1_H090A"
        '********* テーブル名 tb1 *******
        strSQL += " from 様式2H As tb1 "
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL += "  " & " and   tb1.都道府県番号=" & CLng(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL += "  " & " and   tb1.保険者番号=" & CLng(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02110 = False
        Dim hEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        '----------------------------------------------------------------------------
        '  書込みファイルオープン処理
        '----------------------------------------------------------------------------
        Dim sw As New StreamWriter(pPATH, True, hEncoding)
        flgOUT = True
        Try
            OUTCNT = 0
            DT1 = DBC.ExecuteSql2(strSQL)
            If DT1.HasRows() Then
                Do Until Not DT1.Read
                    Dim NENDO As DateTime = DT1("tb1_年度")
                    '年度
                    Dim w_nendo As String = DT1("tb1_年度")
                    '都道府県番号
                    Dim w_pref As String = DT1("tb1_都道府県番号")
                    Dim w_hcd1 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DT1("tb1_保険者番号"))
                    If w_hcd1 = "0" Then
                        w_hcd1 = ""
                    End If

                    Dim w_hcd2 As String
                    w_hcd2 = Val(CStr(If(w_hcd1 <> "", w_hcd1, DT1("tb1_保険者番号")))).ToString("000")

                    WW_LINEbuf = ""
                    WW_LINEbuf += """" & "02110" & NENDO.ToString("yyyy").Substring(2, 2) & Val(DT1("tb1_都道府県番号")).ToString("00") & w_hcd2 & """"

                    ' Unlike 基FD02109, these four values go through no Fix, so a fractional value
                    ' is written with its fraction, in the text form that concatenation gives it.
                    WW_LINEbuf += "," & DT1("tb1_H081A")
                    WW_LINEbuf += "," & DT1("tb1_H088A")
                    WW_LINEbuf += "," & DT1("tb1_H089A")
                    WW_LINEbuf += "," & DT1("tb1_H090A")

                    sw.WriteLine(CNM_CUT(WW_LINEbuf))
                    OUTCNT = OUTCNT + 1
                Loop
            End If

            sw.Close()
            flgOUT = False
            Exit Try
        Catch ex As Exception
            Throw New Exception("基FD02110 " & ex.Message, ex)
        Finally
            If flgOUT = True Then
                sw.Close()
            End If
            'エラーなし　OUTCNT=0 削除
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' As in 基FD02109, the file is removed only when it exists and has zero bytes.
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            '終了処理
            If DT1 IsNot Nothing Then
                DT1.Dispose()
            End If

        End Try

        基FD02110 = True

    End Function

    ''' <summary>
    ''' Same flow as 基FD02109 for record type 02111, reading the B-suffixed columns H081B, H088B,
    ''' H089B and H090B.
    ''' </summary>
    Public Function 基FD02111(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim strSQL As String
        Dim DT1 As OdbcDataReader = Nothing

        Dim WW_LINEbuf As String
        Dim flgOUT As Boolean

        strSQL = ""
        WW_LINEbuf = ""
        flgOUT = False
        '***************************
        '*  項目
        '***************************
        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.H081B As tb1_H081B"
        strSQL += ",tb1.H088B As tb1_H088B"
        strSQL += ",tb1.H089B As tb1_H089B"
        strSQL += ",tb1.H090B As tb1_H090B"
        '********* テーブル名 tb1 *******
        strSQL += " from 様式2H As tb1 "
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL += "  " & " and   tb1.都道府県番号=" & CLng(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL += "  " & " and   tb1.保険者番号=" & CLng(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02111 = False
        Dim hEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        '----------------------------------------------------------------------------
        '  書込みファイルオープン処理
        '----------------------------------------------------------------------------
        Dim sw As New StreamWriter(pPATH, True, hEncoding)
        flgOUT = True
        Try
            OUTCNT = 0
            DT1 = DBC.ExecuteSql2(strSQL)
            If DT1.HasRows() Then
                Do Until Not DT1.Read
                    Dim NENDO As DateTime = DT1("tb1_年度")
                    '年度
                    Dim w_nendo As String = DT1("tb1_年度")
                    '都道府県番号
                    Dim w_pref As String = DT1("tb1_都道府県番号")
                    Dim w_hcd1 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DT1("tb1_保険者番号"))
                    If w_hcd1 = "0" Then
                        w_hcd1 = ""
                    End If

                    Dim w_hcd2 As String
                    w_hcd2 = Val(CStr(If(w_hcd1 <> "", w_hcd1, DT1("tb1_保険者番号")))).ToString("000")

                    WW_LINEbuf = ""
                    WW_LINEbuf += """" & "02111" & NENDO.ToString("yyyy").Substring(2, 2) & Val(DT1("tb1_都道府県番号")).ToString("00") & w_hcd2 & """"

                    ' All four B columns are concatenated as read, so each field carries whatever
                    ' text its database value converts to.
                    WW_LINEbuf += "," & DT1("tb1_H081B")
                    WW_LINEbuf += "," & DT1("tb1_H088B")
                    WW_LINEbuf += "," & DT1("tb1_H089B")
                    WW_LINEbuf += "," & DT1("tb1_H090B")

                    sw.WriteLine(CNM_CUT(WW_LINEbuf))
                    OUTCNT = OUTCNT + 1
                Loop
            End If

            sw.Close()
            flgOUT = False
            Exit Try
        Catch ex As Exception
            Throw New Exception("基FD02111 " & ex.Message, ex)
        Finally
            If flgOUT = True Then
                sw.Close()
            End If
            'エラーなし　OUTCNT=0 削除
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            '終了処理
            If DT1 IsNot Nothing Then
                DT1.Dispose()
            End If

        End Try

        基FD02111 = True

    End Function

    ''' <summary>
    ''' Writes record type 02112 with 13 value fields per line. The selected columns run H091
    ''' through H100, and each base column from H092 onward is followed by its A and B variants.
    ''' </summary>
    Public Function 基FD02112(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim strSQL As String
        Dim DT1 As OdbcDataReader = Nothing

        Dim WW_LINEbuf As String
        Dim flgOUT As Boolean

        strSQL = ""
        WW_LINEbuf = ""
        flgOUT = False
        '***************************
        '*  項目
        '***************************
        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.H091 As tb1_H091"
        strSQL += ",tb1.H092 As tb1_H092"
        strSQL += ",tb1.H092A As tb1_H092A"
        strSQL += ",tb1.H092B As tb1_H092B"
        strSQL += ",tb1.H094 As tb1_H094"
        strSQL += ",tb1.H095 As tb1_H095"
        strSQL += ",tb1.H095A As tb1_H095A"
        strSQL += ",tb1.H095B As tb1_H095B"
        strSQL += ",tb1.H097 As tb1_H097"
        strSQL += ",tb1.H098 As tb1_H098"
        strSQL += ",tb1.H098A As tb1_H098A"
        strSQL += ",tb1.H098B As tb1_H098B"
        strSQL += ",tb1.H100 As tb1_H100"
        '********* テーブル名 tb1 *******
        strSQL += " from 様式2H As tb1 "
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL += "  " & " and   tb1.都道府県番号=" & CLng(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL += "  " & " and   tb1.保険者番号=" & CLng(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02112 = False
        Dim hEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        '----------------------------------------------------------------------------
        '  書込みファイルオープン処理
        '----------------------------------------------------------------------------
        Dim sw As New StreamWriter(pPATH, True, hEncoding)
        flgOUT = True
        Try
            OUTCNT = 0
            DT1 = DBC.ExecuteSql2(strSQL)
            If DT1.HasRows() Then
                Do Until Not DT1.Read
                    Dim NENDO As DateTime = DT1("tb1_年度")
                    '年度
                    Dim w_nendo As String = DT1("tb1_年度")
                    '都道府県番号
                    Dim w_pref As String = DT1("tb1_都道府県番号")
                    Dim w_hcd1 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DT1("tb1_保険者番号"))
                    If w_hcd1 = "0" Then
                        w_hcd1 = ""
                    End If

                    Dim w_hcd2 As String
                    w_hcd2 = Val(CStr(If(w_hcd1 <> "", w_hcd1, DT1("tb1_保険者番号")))).ToString("000")

                    WW_LINEbuf = ""
                    WW_LINEbuf += """" & "02112" & NENDO.ToString("yyyy").Substring(2, 2) & Val(DT1("tb1_都道府県番号")).ToString("00") & w_hcd2 & """"

                    ' Each field comes out in the same order as the SELECT list above, so when a
                    ' column is added or moved, the SELECT and this list must change together.
                    WW_LINEbuf += "," & DT1("tb1_H091")
                    WW_LINEbuf += "," & DT1("tb1_H092")
                    WW_LINEbuf += "," & DT1("tb1_H092A")
                    WW_LINEbuf += "," & DT1("tb1_H092B")
                    WW_LINEbuf += "," & DT1("tb1_H094")
                    WW_LINEbuf += "," & DT1("tb1_H095")
                    WW_LINEbuf += "," & DT1("tb1_H095A")
                    WW_LINEbuf += "," & DT1("tb1_H095B")
                    WW_LINEbuf += "," & DT1("tb1_H097")
                    WW_LINEbuf += "," & DT1("tb1_H098")
                    WW_LINEbuf += "," & DT1("tb1_H098A")
                    WW_LINEbuf += "," & DT1("tb1_H098B")
                    WW_LINEbuf += "," & DT1("tb1_H100")

                    sw.WriteLine(CNM_CUT(WW_LINEbuf))
                    OUTCNT = OUTCNT + 1
                Loop
            End If

            sw.Close()
            flgOUT = False
            Exit Try
        Catch ex As Exception
            Throw New Exception("基FD02112 " & ex.Message, ex)
        Finally
            If flgOUT = True Then
                sw.Close()
            End If
            'エラーなし　OUTCNT=0 削除
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            '終了処理
            If DT1 IsNot Nothing Then
                DT1.Dispose()
            End If

        End Try

        基FD02112 = True

    End Function

    ''' <summary>
    ''' Writes record type 02113, where each line carries twelve value fields, and only three of
    ''' them come from 様式2H.
    ''' </summary>
    Public Function 基FD02113(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim strSQL As String
        Dim DT1 As OdbcDataReader = Nothing

        Dim WW_LINEbuf As String
        Dim flgOUT As Boolean

        strSQL = ""
        WW_LINEbuf = ""
        flgOUT = False
        '***************************
        '*  項目
        '***************************
        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.H093 As tb1_H093"
        strSQL += ",tb1.H096 As tb1_H096"
        strSQL += ",tb1.H099 As tb1_H099"
        '********* テーブル名 tb1 *******
        strSQL += " from 様式2H As tb1 "
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL += "  " & " and   tb1.都道府県番号=" & CLng(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL += "  " & " and   tb1.保険者番号=" & CLng(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02113 = False
        Dim hEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        '----------------------------------------------------------------------------
        '  書込みファイルオープン処理
        '----------------------------------------------------------------------------
        Dim sw As New StreamWriter(pPATH, True, hEncoding)
        flgOUT = True
        Try
            OUTCNT = 0
            DT1 = DBC.ExecuteSql2(strSQL)
            If DT1.HasRows() Then
                Do Until Not DT1.Read
                    Dim NENDO As DateTime = DT1("tb1_年度")
                    '年度
                    Dim w_nendo As String = DT1("tb1_年度")
                    '都道府県番号
                    Dim w_pref As String = DT1("tb1_都道府県番号")
                    Dim w_hcd1 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DT1("tb1_保険者番号"))
                    If w_hcd1 = "0" Then
                        w_hcd1 = ""
                    End If

                    Dim w_hcd2 As String
                    w_hcd2 = Val(CStr(If(w_hcd1 <> "", w_hcd1, DT1("tb1_保険者番号")))).ToString("000")

                    WW_LINEbuf = ""
                    WW_LINEbuf += """" & "02113" & NENDO.ToString("yyyy").Substring(2, 2) & Val(DT1("tb1_都道府県番号")).ToString("00") & w_hcd2 & """"

                    ' The fixed zeros fill fields 1 to 3, 5 to 7 and 9 to 11 of each line. This
                    ' puts H093 in field 4, H096 in field 8 and H099 in field 12.
                    WW_LINEbuf += "," & 0
                    WW_LINEbuf += "," & 0
                    WW_LINEbuf += "," & 0
                    ' H093, H096 and H099 are concatenated as read, with no Fix applied.
                    WW_LINEbuf += "," & DT1("tb1_H093")
                    WW_LINEbuf += "," & 0
                    WW_LINEbuf += "," & 0
                    WW_LINEbuf += "," & 0
                    WW_LINEbuf += "," & DT1("tb1_H096")
                    WW_LINEbuf += "," & 0
                    WW_LINEbuf += "," & 0
                    WW_LINEbuf += "," & 0
                    WW_LINEbuf += "," & DT1("tb1_H099")

                    sw.WriteLine(CNM_CUT(WW_LINEbuf))
                    OUTCNT = OUTCNT + 1
                Loop
            End If

            sw.Close()
            flgOUT = False
            Exit Try
        Catch ex As Exception
            Throw New Exception("基FD02113 " & ex.Message, ex)
        Finally
            If flgOUT = True Then
                sw.Close()
            End If
            'エラーなし　OUTCNT=0 削除
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' As in the other functions, deletion needs both OUTCNT of 0 and a zero-length
                ' file, so a file with earlier appended content is kept.
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            '終了処理
            If DT1 IsNot Nothing Then
                ' Disposing here releases the reader whether the loop finished or an exception is
                ' on its way out to the caller.
                DT1.Dispose()
            End If

        End Try

        基FD02113 = True

    End Function

End Class
