' Exports rows of the 様式24HF2 table to a Shift_JIS (code page 932) CSV file, with one method for
' each key prefix from 5F212 to 5F217, each selecting the rows for one year, prefecture number and
' insurer number. Every method follows the same path: open the file for append, build a query and
' run it through DBC.ExecuteSql2, turn each row into a quoted key plus six comma-separated values,
' pass the line through CNM_CUT and write it. The methods share the OUTCNT and CHKCNT counters:
' OUTCNT is reset at the start of each call and counts that call's lines, and CHKCNT adds them up
' over calls. Option Strict Off lets the reader's Object values be assigned to Date and String
' variables and concatenated without explicit casts.
Option Strict Off

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes one line per matching row to pPATH and returns True when it finishes; a failure
    ''' inside the Try reaches the caller as a wrapped exception, not as a False result. Unlike the
    ''' other methods, it takes all six values from the table: A441 to A443, then A114 to A116.
    ''' </summary>
    Public Function 基FD025F212(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim s As String = ""
        Dim WW_LINEstr As String = ""
        Dim WW_NOWNEN As Date
        Dim WW_NOWTODOUFUKEN As String
        Dim wHCD As String
        Dim WW_NOWHCD As String

        Dim WW_COLTBL() As String
        '----------------------------------------------------------------------
        Dim Encoding932 As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append is set to True, so lines are added after any existing content. The writer is
        ' created before the Try, so a failure to open the file propagates unwrapped, skips the
        ' Finally block and leaves OUTCNT unreset.
        Dim objFileSt As New System.IO.StreamWriter(pPATH, True, Encoding932)
        Dim WW_FILEopen As Boolean = False
        ' The flag marks that the writer still needs closing. The normal path clears it after its
        ' own Close, so the Finally block closes the writer only after an exception.
        WW_FILEopen = True
        Try
            Dim WW_DR As DataRow
            'データベースから取得するSQL文の設定

            OUTCNT = 0


            '入力パラメータ指定
            'SQL文のWHERE句の設定
            s = "select "
            s = s & " tb1.年度 As tb1_年度"
            s = s & ",tb1.都道府県番号 As tb1_都道府県番号"
            s = s & ",tb1.保険者番号 As tb1_保険者番号"

            s = s & ",tb1.A441 As tb1_A441"
            s = s & ",tb1.A442 As tb1_A442"
            s = s & ",tb1.A443 As tb1_A443"

            s = s & ",tb1.A114 As tb1_A114"
            s = s & ",tb1.A115 As tb1_A115"
            s = s & ",tb1.A116 As tb1_A116"

            s = s & " from 様式24HF2 As tb1 "
            ' The year is sent as a quoted literal with any single quotes doubled. The prefecture
            ' and insurer numbers go through Val and appear as bare numbers: "07" becomes 7, and
            ' text with no leading digits becomes 0.
            s = s & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
            s = s & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

            基FD025F212 = False
            '*** CSVファイルヘ合計行を出力 2019/09/05 ***

            'While文(1)START ----------------------------
            wR = DBC.ExecuteSql2(s)
            ' With no rows the loop is skipped, OUTCNT stays 0, and the Finally block may delete
            ' the file.
            If wR.HasRows = True Then
                While wR.Read


                    ' The year column must convert to a Date; a value that cannot be converted
                    ' throws and ends the call with the wrapped exception. Only its four-digit
                    ' year is used below.
                    WW_NOWNEN = wR("tb1_年度")
                    WW_NOWTODOUFUKEN = wR("tb1_年度")
                    WW_NOWTODOUFUKEN = wR("tb1_都道府県番号")

                    ' Refer is called with the table name, the OLDHCD column and an HCD condition
                    ' built from the row's insurer number. A result of "0" is handled the same as
                    ' an empty result, and an empty result falls back to the row's own insurer
                    ' number.
                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & wR("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    ' Val followed by ToString("000") pads the chosen code to three digits. For
                    ' example, Refer returning "42" gives "042", while a "0" result with insurer
                    ' number 7 gives "007". A code of 1000 or more keeps all its digits and makes
                    ' the key longer.
                    WW_NOWHCD = Val(If(wHCD <> "", wHCD, CStr(wR("tb1_保険者番号")))).ToString("000")


                    WW_LINEstr = ""

                    ' The key joins the literal prefix, the last two digits of the year, the
                    ' prefecture number padded to two digits and the three-digit code, all inside
                    ' double quotes. For example, year 2021, prefecture 13 and code "042" give
                    ' "5F2122113042".
                    WW_LINEstr = WW_LINEstr & """" & "5F212" & WW_NOWNEN.ToString("yyyy").Substring(2, 2) & Val(wR("tb1_都道府県番号")).ToString("00") & WW_NOWHCD &
                        """"
                    '客区分単位の固定部分を付加
                    '★商品計

                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A441")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A442")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A443")

                    ' The second group of values is A114 to A116, which gives six value fields
                    ' after the key.
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A114")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A115")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A116")

                    ' Each line passes through CNM_CUT before it is written. OUTCNT rises only
                    ' after WriteLine returns, so a write that throws is not counted.
                    objFileSt.WriteLine(CNM_CUT(WW_LINEstr))
                    OUTCNT = OUTCNT + 1

                End While
            End If

            ' Closing here flushes the buffer before the Finally block checks the file length.
            objFileSt.Close()           'ファイルクローズ
            WW_FILEopen = False
            'While文(1)END ------------------------------
            Exit Try

        Catch ex As Exception
            ' Keeps the original exception as InnerException and puts the method name in front of
            ' its message. The Finally block runs before the caller sees the exception, so the
            ' file is closed and the counters are settled first.
            Throw New Exception("基FD025F212 " + ex.Message, ex)
        Finally
            ' On the exception path the writer is still open at this point. Closing it flushes any
            ' buffered lines, so the size test and the delete below work on the file's real
            ' content.
            If WW_FILEopen = True Then
                objFileSt.Close()           'ファイルクローズ
            End If
            ' Runs on success and on failure. Because the file was opened for append, a call that
            ' writes no rows deletes the file only while it is empty, keeping lines that earlier
            ' calls added to the same path. If a call fails partway through, the rows it already
            ' wrote stay in the file and are added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                Call System.IO.File.Delete(pPATH)                   'ファイルを削除
            Else                                    'それ以外は
                CHKCNT = CHKCNT + OUTCNT                             'トータル出力件数を計算
            End If
            ' wR stays Nothing if DBC.ExecuteSql2 throws, hence the check before disposing.
            If wR IsNot Nothing Then
                wR.Dispose()
            End If
        End Try
        基FD025F212 = True
    End Function
    ''' <summary>
    ''' ファイル出力処理
    ''' </summary>
    Public Function 基FD025F213(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim s As String = ""
        Dim WW_LINEstr As String = ""
        Dim WW_NOWNEN As Date
        Dim WW_NOWTODOUFUKEN As String
        Dim wHCD As String
        Dim WW_NOWHCD As String

        Dim WW_COLTBL() As String
        '----------------------------------------------------------------------
        Dim Encoding932 As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Same append-mode writer as in 基FD025F212. Because it is created outside the Try, a
        ' failure to open it skips the Finally block.
        Dim objFileSt As New System.IO.StreamWriter(pPATH, True, Encoding932)
        Dim WW_FILEopen As Boolean = False
        WW_FILEopen = True
        Try
            Dim WW_DR As DataRow
            'データベースから取得するSQL文の設定

            OUTCNT = 0


            '入力パラメータ指定
            'SQL文のWHERE句の設定
            s = "select "
            s = s & " tb1.年度 As tb1_年度"
            s = s & ",tb1.都道府県番号 As tb1_都道府県番号"
            s = s & ",tb1.保険者番号 As tb1_保険者番号"

            ' The query differs from 基FD025F212 only in the value columns it selects, here A124 to
            ' A126.
            s = s & ",tb1.A124 As tb1_A124"
            s = s & ",tb1.A125 As tb1_A125"
            s = s & ",tb1.A126 As tb1_A126"


            s = s & " from 様式24HF2 As tb1 "
            ' Same filter rules: a quoted year with doubled single quotes, and prefecture and
            ' insurer numbers converted by Val.
            s = s & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
            s = s & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

            基FD025F213 = False
            '*** CSVファイルヘ合計行を出力 2019/09/05 ***

            'While文(1)START ----------------------------
            wR = DBC.ExecuteSql2(s)
            If wR.HasRows = True Then
                While wR.Read


                    WW_NOWNEN = wR("tb1_年度")
                    WW_NOWTODOUFUKEN = wR("tb1_年度")
                    WW_NOWTODOUFUKEN = wR("tb1_都道府県番号")

                    ' Same code choice as in 基FD025F212: the OLDHCD value from Refer, unless it is
                    ' "0" or empty, in which case the row's insurer number is used.
                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & wR("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    WW_NOWHCD = Val(If(wHCD <> "", wHCD, CStr(wR("tb1_保険者番号")))).ToString("000")


                    WW_LINEstr = ""

                    ' Key built as in 基FD025F212 with prefix 5F213. For example, year 2020,
                    ' prefecture 1 and code "123" give "5F2132001123".
                    WW_LINEstr = WW_LINEstr & """" & "5F213" & WW_NOWNEN.ToString("yyyy").Substring(2, 2) & Val(wR("tb1_都道府県番号")).ToString("00") & WW_NOWHCD &
                        """"
                    '客区分単位の固定部分を付加
                    '★商品計
                    WW_LINEstr = WW_LINEstr & "," & "0"
                    ' The first three value fields are always the literal 0 in this method. Each
                    ' line still has six value fields, and only the last three come from the
                    ' table.
                    WW_LINEstr = WW_LINEstr & "," & "0"
                    WW_LINEstr = WW_LINEstr & "," & "0"

                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A124")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A125")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A126")

                    ' OUTCNT counts this call's lines only; CHKCNT is updated from it in the
                    ' Finally block.
                    objFileSt.WriteLine(CNM_CUT(WW_LINEstr))
                    OUTCNT = OUTCNT + 1

                End While
            End If


            ' Closed here so the file is flushed before the length test in the Finally block.
            objFileSt.Close()           'ファイルクローズ
            WW_FILEopen = False
            'While文(1)END ------------------------------
            Exit Try

        Catch ex As Exception
            ' Wrapped with the method name like the other methods, so the message shows which
            ' method failed.
            Throw New Exception("基FD025F213 " + ex.Message, ex)
        Finally
            If WW_FILEopen = True Then
                objFileSt.Close()           'ファイルクローズ
            End If
            ' As in 基FD025F212, a call that finds no rows deletes the file only if no earlier call
            ' appended lines to it.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                Call System.IO.File.Delete(pPATH)                   'ファイルを削除
            Else                                    'それ以外は
                CHKCNT = CHKCNT + OUTCNT                             'トータル出力件数を計算
            End If
            ' Disposed last, after the file work; a query that threw leaves wR as Nothing.
            If wR IsNot Nothing Then
                wR.Dispose()
            End If
        End Try
        基FD025F213 = True

    End Function
    ''' <summary>
    ''' Same steps as 基FD025F213, with key prefix 5F214 and the values A304 to A306 after three zero
    ''' fields.
    ''' </summary>
    Public Function 基FD025F214(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim s As String = ""
        Dim WW_LINEstr As String = ""
        Dim WW_NOWNEN As Date
        Dim WW_NOWTODOUFUKEN As String
        Dim wHCD As String
        Dim WW_NOWHCD As String

        Dim WW_COLTBL() As String
        '----------------------------------------------------------------------
        Dim Encoding932 As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Opened for append before the Try, so several calls with the same pPATH build up one
        ' file.
        Dim objFileSt As New System.IO.StreamWriter(pPATH, True, Encoding932)
        Dim WW_FILEopen As Boolean = False
        WW_FILEopen = True
        Try
            Dim WW_DR As DataRow
            'データベースから取得するSQL文の設定

            OUTCNT = 0


            '入力パラメータ指定
            'SQL文のWHERE句の設定
            s = "select "
            s = s & " tb1.年度 As tb1_年度"
            s = s & ",tb1.都道府県番号 As tb1_都道府県番号"
            s = s & ",tb1.保険者番号 As tb1_保険者番号"

            s = s & ",tb1.A304 As tb1_A304"
            s = s & ",tb1.A305 As tb1_A305"
            s = s & ",tb1.A306 As tb1_A306"


            s = s & " from 様式24HF2 As tb1 "
            ' Year, prefecture and insurer filters follow the same quoting and Val rules as the
            ' other methods.
            s = s & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
            s = s & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

            基FD025F214 = False
            '*** CSVファイルヘ合計行を出力 2019/09/05 ***

            'While文(1)START ----------------------------
            wR = DBC.ExecuteSql2(s)
            If wR.HasRows = True Then
                While wR.Read


                    WW_NOWNEN = wR("tb1_年度")
                    WW_NOWTODOUFUKEN = wR("tb1_年度")
                    WW_NOWTODOUFUKEN = wR("tb1_都道府県番号")

                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & wR("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    ' An OLDHCD result of "0" or empty falls back to the row's insurer number
                    ' before padding to three digits.
                    WW_NOWHCD = Val(If(wHCD <> "", wHCD, CStr(wR("tb1_保険者番号")))).ToString("000")


                    WW_LINEstr = ""

                    ' For example, year 2019, prefecture 40 and code "008" give "5F2141940008".
                    WW_LINEstr = WW_LINEstr & """" & "5F214" & WW_NOWNEN.ToString("yyyy").Substring(2, 2) & Val(wR("tb1_都道府県番号")).ToString("00") & WW_NOWHCD &
                        """"
                    '客区分単位の固定部分を付加
                    '★商品計

                    WW_LINEstr = WW_LINEstr & "," & "0"
                    ' Fixed zero fields keep the six-value layout shared with the other methods.
                    WW_LINEstr = WW_LINEstr & "," & "0"
                    WW_LINEstr = WW_LINEstr & "," & "0"

                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A304")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A305")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A306")

                    ' The write happens before the count rises, so OUTCNT never counts a line that
                    ' failed to write.
                    objFileSt.WriteLine(CNM_CUT(WW_LINEstr))
                    OUTCNT = OUTCNT + 1

                End While
            End If

            objFileSt.Close()           'ファイルクローズ
            WW_FILEopen = False
            'While文(1)END ------------------------------
            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD025F214 " + ex.Message, ex)
        Finally
            If WW_FILEopen = True Then
                objFileSt.Close()           'ファイルクローズ
            End If
            ' The file is removed only when this call wrote nothing and the file is empty, so a
            ' call with no results never erases lines from earlier calls on the same path.
            ' Otherwise this call's count, including a partial count after a failure, is added to
            ' CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                Call System.IO.File.Delete(pPATH)                   'ファイルを削除
            Else                                    'それ以外は
                CHKCNT = CHKCNT + OUTCNT                             'トータル出力件数を計算
            End If
            ' Disposed whether the call succeeded or threw, once the reader exists.
            If wR IsNot Nothing Then
                wR.Dispose()
            End If
        End Try
        基FD025F214 = True

    End Function
    ''' <summary>
    ''' Same steps as 基FD025F213, with key prefix 5F215 and the values A204 to A206 after three zero
    ''' fields.
    ''' </summary>
    Public Function 基FD025F215(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim s As String = ""
        Dim WW_LINEstr As String = ""
        Dim WW_NOWNEN As Date
        Dim WW_NOWTODOUFUKEN As String
        Dim wHCD As String
        Dim WW_NOWHCD As String

        Dim WW_COLTBL() As String
        '----------------------------------------------------------------------
        Dim Encoding932 As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objFileSt As New System.IO.StreamWriter(pPATH, True, Encoding932)
        Dim WW_FILEopen As Boolean = False
        WW_FILEopen = True
        Try
            Dim WW_DR As DataRow
            'データベースから取得するSQL文の設定

            OUTCNT = 0


            '入力パラメータ指定
            'SQL文のWHERE句の設定
            s = "select "
            s = s & " tb1.年度 As tb1_年度"
            s = s & ",tb1.都道府県番号 As tb1_都道府県番号"
            s = s & ",tb1.保険者番号 As tb1_保険者番号"

            s = s & ",tb1.A204 As tb1_A204"
            s = s & ",tb1.A205 As tb1_A205"
            s = s & ",tb1.A206 As tb1_A206"


            s = s & " from 様式24HF2 As tb1 "
            ' The same filter rules apply, so a prefecture argument of "13" and one of "013"
            ' select the same rows.
            s = s & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
            s = s & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

            基FD025F215 = False
            '*** CSVファイルヘ合計行を出力 2019/09/05 ***

            'While文(1)START ----------------------------
            wR = DBC.ExecuteSql2(s)
            If wR.HasRows = True Then
                While wR.Read


                    WW_NOWNEN = wR("tb1_年度")
                    WW_NOWTODOUFUKEN = wR("tb1_年度")
                    WW_NOWTODOUFUKEN = wR("tb1_都道府県番号")

                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & wR("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    ' The three-digit code comes from OLDHCD when Refer returns something other
                    ' than "0" or empty, and otherwise from the row's insurer number.
                    WW_NOWHCD = Val(If(wHCD <> "", wHCD, CStr(wR("tb1_保険者番号")))).ToString("000")


                    WW_LINEstr = ""

                    ' For example, year 2022, prefecture 27 and code "301" give "5F2152227301".
                    WW_LINEstr = WW_LINEstr & """" & "5F215" & WW_NOWNEN.ToString("yyyy").Substring(2, 2) & Val(wR("tb1_都道府県番号")).ToString("00") & WW_NOWHCD &
                        """"
                    '客区分単位の固定部分を付加
                    '★商品計

                    WW_LINEstr = WW_LINEstr & "," & "0"
                    WW_LINEstr = WW_LINEstr & "," & "0"
                    WW_LINEstr = WW_LINEstr & "," & "0"

                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A204")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A205")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A206")

                    ' Lines go through CNM_CUT just as in the other methods.
                    objFileSt.WriteLine(CNM_CUT(WW_LINEstr))
                    OUTCNT = OUTCNT + 1

                End While
            End If

            objFileSt.Close()           'ファイルクローズ
            WW_FILEopen = False
            'While文(1)END ------------------------------
            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD025F215 " + ex.Message, ex)
        Finally
            If WW_FILEopen = True Then
                objFileSt.Close()           'ファイルクローズ
            End If
            ' Same delete-or-count rule as the other methods; CHKCNT also grows on a failed call
            ' that wrote some lines.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                Call System.IO.File.Delete(pPATH)                   'ファイルを削除
            Else                                    'それ以外は
                CHKCNT = CHKCNT + OUTCNT                             'トータル出力件数を計算
            End If
            If wR IsNot Nothing Then
                wR.Dispose()
            End If
        End Try
        基FD025F215 = True

    End Function
    ''' <summary>
    ''' Same steps as 基FD025F213, with key prefix 5F216 and the values A214 to A216 after three zero
    ''' fields.
    ''' </summary>
    Public Function 基FD025F216(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim s As String = ""
        Dim WW_LINEstr As String = ""
        Dim WW_NOWNEN As Date
        Dim WW_NOWTODOUFUKEN As String
        Dim wHCD As String
        Dim WW_NOWHCD As String

        Dim WW_COLTBL() As String
        '----------------------------------------------------------------------
        Dim Encoding932 As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objFileSt As New System.IO.StreamWriter(pPATH, True, Encoding932)
        Dim WW_FILEopen As Boolean = False
        WW_FILEopen = True
        Try
            Dim WW_DR As DataRow
            'データベースから取得するSQL文の設定

            OUTCNT = 0


            '入力パラメータ指定
            'SQL文のWHERE句の設定
            s = "select "
            s = s & " tb1.年度 As tb1_年度"
            s = s & ",tb1.都道府県番号 As tb1_都道府県番号"
            s = s & ",tb1.保険者番号 As tb1_保険者番号"

            s = s & ",tb1.A214 As tb1_A214"
            s = s & ",tb1.A215 As tb1_A215"
            s = s & ",tb1.A216 As tb1_A216"


            s = s & " from 様式24HF2 As tb1 "
            s = s & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
            s = s & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

            基FD025F216 = False
            '*** CSVファイルヘ合計行を出力 2019/09/05 ***

            'While文(1)START ----------------------------
            wR = DBC.ExecuteSql2(s)
            If wR.HasRows = True Then
                While wR.Read


                    WW_NOWNEN = wR("tb1_年度")
                    WW_NOWTODOUFUKEN = wR("tb1_年度")
                    WW_NOWTODOUFUKEN = wR("tb1_都道府県番号")

                    ' Refer is called once per row, so each row can get its own OLDHCD lookup.
                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & wR("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    WW_NOWHCD = Val(If(wHCD <> "", wHCD, CStr(wR("tb1_保険者番号")))).ToString("000")


                    WW_LINEstr = ""

                    ' For example, year 2018, prefecture 5 and code "017" give "5F2161805017".
                    WW_LINEstr = WW_LINEstr & """" & "5F216" & WW_NOWNEN.ToString("yyyy").Substring(2, 2) & Val(wR("tb1_都道府県番号")).ToString("00") & WW_NOWHCD & """"

                    '客区分単位の固定部分を付加
                    '★商品計

                    WW_LINEstr = WW_LINEstr & "," & "0"
                    WW_LINEstr = WW_LINEstr & "," & "0"
                    WW_LINEstr = WW_LINEstr & "," & "0"

                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A214")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A215")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A216")

                    ' OUTCNT rises once per written line.
                    objFileSt.WriteLine(CNM_CUT(WW_LINEstr))
                    OUTCNT = OUTCNT + 1

                End While
            End If

            objFileSt.Close()           'ファイルクローズ
            WW_FILEopen = False
            'While文(1)END ------------------------------
            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD025F216 " + ex.Message, ex)
        Finally
            If WW_FILEopen = True Then
                objFileSt.Close()           'ファイルクローズ
            End If
            ' An empty file left only by this call is deleted; a file that earlier calls wrote to
            ' stays.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                Call System.IO.File.Delete(pPATH)                   'ファイルを削除
            Else                                    'それ以外は
                CHKCNT = CHKCNT + OUTCNT                             'トータル出力件数を計算
            End If
            If wR IsNot Nothing Then
                wR.Dispose()
            End If
        End Try
        基FD025F216 = True

    End Function
    ''' <summary>
    ''' Same steps as 基FD025F213, with key prefix 5F217 and the values A314 to A316 after three zero
    ''' fields.
    ''' </summary>
    Public Function 基FD025F217(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim s As String = ""
        Dim WW_LINEstr As String = ""
        Dim WW_NOWNEN As Date
        Dim WW_NOWTODOUFUKEN As String
        Dim wHCD As String
        Dim WW_NOWHCD As String

        Dim WW_COLTBL() As String
        '----------------------------------------------------------------------
        Dim Encoding932 As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objFileSt As New System.IO.StreamWriter(pPATH, True, Encoding932)
        Dim WW_FILEopen As Boolean = False
        WW_FILEopen = True
        Try
            Dim WW_DR As DataRow
            'データベースから取得するSQL文の設定

            OUTCNT = 0


            '入力パラメータ指定
            'SQL文のWHERE句の設定
            s = "select "
            s = s & " tb1.年度 As tb1_年度"
            s = s & ",tb1.都道府県番号 As tb1_都道府県番号"
            s = s & ",tb1.保険者番号 As tb1_保険者番号"

            s = s & ",tb1.A314 As tb1_A314"
            s = s & ",tb1.A315 As tb1_A315"
            s = s & ",tb1.A316 As tb1_A316"


            s = s & " from 様式24HF2 As tb1 "
            s = s & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
            s = s & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

            基FD025F217 = False
            '*** CSVファイルヘ合計行を出力 2019/09/05 ***

            'While文(1)START ----------------------------
            wR = DBC.ExecuteSql2(s)
            If wR.HasRows = True Then
                While wR.Read


                    WW_NOWNEN = wR("tb1_年度")
                    WW_NOWTODOUFUKEN = wR("tb1_年度")
                    WW_NOWTODOUFUKEN = wR("tb1_都道府県番号")

                    ' A "0" result from Refer is cleared so that the row's insurer number is used
                    ' instead.
                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & wR("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    WW_NOWHCD = Val(If(wHCD <> "", wHCD, CStr(wR("tb1_保険者番号")))).ToString("000")


                    WW_LINEstr = ""

                    ' For example, year 2023, prefecture 47 and code "250" give "5F2172347250".
                    WW_LINEstr = WW_LINEstr & """" & "5F217" & WW_NOWNEN.ToString("yyyy").Substring(2, 2) & Val(wR("tb1_都道府県番号")).ToString("00") &
                        WW_NOWHCD & """"

                    '客区分単位の固定部分を付加
                    '★商品計

                    WW_LINEstr = WW_LINEstr & "," & "0"
                    WW_LINEstr = WW_LINEstr & "," & "0"
                    WW_LINEstr = WW_LINEstr & "," & "0"

                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A314")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A315")
                    WW_LINEstr = WW_LINEstr & "," & wR("tb1_A316")

                    ' Each line is passed through CNM_CUT, and OUTCNT counts this call's lines.
                    objFileSt.WriteLine(CNM_CUT(WW_LINEstr))
                    OUTCNT = OUTCNT + 1

                End While
            End If

            objFileSt.Close()           'ファイルクローズ
            WW_FILEopen = False
            'While文(1)END ------------------------------
            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD025F217 " + ex.Message, ex)
        Finally
            If WW_FILEopen = True Then
                objFileSt.Close()           'ファイルクローズ
            End If
            ' The length check runs only when OUTCNT is 0 and the file exists, and the writer has
            ' already been closed at that point.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                Call System.IO.File.Delete(pPATH)                   'ファイルを削除
            Else                                    'それ以外は
                CHKCNT = CHKCNT + OUTCNT                             'トータル出力件数を計算
            End If
            ' The reader is disposed after the counters are settled, on both the success and the
            ' failure paths.
            If wR IsNot Nothing Then
                wR.Dispose()
            End If
        End Try
        基FD025F217 = True

    End Function
End Class
