Partial Public Class FPDCLASSck

    'CSV出力処理
    Public Function 基FD024F105(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' DR stays Nothing until ExecuteSql2 returns, and is disposed in the Finally block after
        ' the file work is finished.
        Dim DR As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim wrtline As String = ""
        ' FileOpen is True from the moment the writer exists until the normal path closes it, and
        ' the Finally block closes the writer only while it is still True.
        Dim FileOpen As Boolean = False


        'SQL文の設定（テーブルからデータを抽出）
        SQLtxt = "select "

        '年度
        SQLtxt &= " tb1.年度 As tb1_年度"
        '都道府県
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        '保険者番号
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX picks the column set by its two-digit suffix: pINDX 3 selects H06303 to H06603 and
        ' H07703 to H08003. Each column gets a fixed alias without the suffix, so the reading loop
        ' is the same for every index. An index above 99 yields three digits, such as H063100.
        SQLtxt &= ",tb1.H063" & pINDX.ToString("00") & " As tb1_H063"
        SQLtxt &= ",tb1.H064" & pINDX.ToString("00") & " As tb1_H064"
        SQLtxt &= ",tb1.H065" & pINDX.ToString("00") & " As tb1_H065"
        SQLtxt &= ",tb1.H066" & pINDX.ToString("00") & " As tb1_H066"
        SQLtxt &= ",tb2.H077" & pINDX.ToString("00") & " As tb2_H077"
        SQLtxt &= ",tb2.H078" & pINDX.ToString("00") & " As tb2_H078"
        SQLtxt &= ",tb2.H079" & pINDX.ToString("00") & " As tb2_H079"
        SQLtxt &= ",tb2.H080" & pINDX.ToString("00") & " As tb2_H080"

        SQLtxt &= " from 様式24HF012 As tb1 "
        ' The inner join yields a row only when both tables hold the same year, prefecture and
        ' insurer. A key present in only one table writes nothing.
        SQLtxt &= " inner join 様式24HF013 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"

        '固定抽出項目
        SQLtxt &= "  where tb1.年度=" & SQL文字列_170(pﾈﾝﾄﾞ)
        ' Unlike 基FD024F113 and 基FD024F114, which double the quotes and apply Val inline, the year
        ' and both numbers go through SQL文字列_170 and SQL数値_170.
        SQLtxt &= "   and   tb1.都道府県番号=" & SQL数値_170(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLtxt &= "   and   tb1.保険者番号=" & SQL数値_170(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        ' The columns are qualified with tb1 because both joined tables carry 年度, 都道府県番号 and
        ' 保険者番号, which makes the bare names ambiguous.
        SQLtxt &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "


        'テキストファイルへの接続
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' Append mode with code page 932 (Shift-JIS) lets several calls add lines to one file. The
        ' file is created here, before the query runs, even when no row is later found.
        Dim sw As New StreamWriter(pPATH, True, enc)
        FileOpen = True

        '----------------------------------------------
        'データファイル書き込み処理（テキストファイル書き込み処理）
        '----------------------------------------------
        Try

            'ヘッダーは不要

            'データ行書き込み

            'カウンタクリア(出力対象データの件数カウント)
            OUTCNT = 0

            'SQL実行
            DR = DBC.ExecuteSql2(SQLtxt)


            'CSVファイルへの書き込み
            If DR.HasRows Then

                ' The WHERE clause fixes year, prefecture and insurer, so every line written
                ' carries the same key, and duplicate rows give duplicate lines.
                Do While DR.Read

                    'データ行１行作成
                    Dim A年度 As Date = DR("tb1_年度")
                    ' A DBNull in 年度 or 都道府県番号 fails the conversion to String here, and the Catch
                    ' below rethrows it with the method name.
                    Dim A年度文字 As String = DR("tb1_年度")
                    Dim A都道府県 As String = DR("tb1_都道府県番号")

                    '保険者マスタから新保険者番号を取得
                    Dim new_f As String
                    ' Refer looks up OLDHCD in 保険者マスタ for this HCD. A result of "0" is cleared
                    ' below so that it is handled like an empty one.
                    new_f = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If new_f = "0" Then
                        new_f = ""
                    End If
                    ' The chosen code goes through Val and is padded to three digits: an OLDHCD of
                    ' "42" gives "042", and a non-numeric value gives "000".
                    Dim A保険者番号 As String = Val(CStr(If(new_f <> "", new_f, DR("tb1_保険者番号")))).ToString("000")


                    ' p行 is the caller's row number, padded to two digits, so 7 gives "07" and the
                    ' record code "4F107".
                    Dim p行サ As String = p行.ToString("00")

                    wrtline = ""
                    ' The key joins "4F1", the row number, the last two digits of the year, the
                    ' two-digit prefecture and the insurer code. For example, p行 7, year 2020,
                    ' prefecture 1 and insurer 42 give "4F1072001042".
                    wrtline &= """4F1" & p行サ & A年度.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & A保険者番号 & """"
                    ' Three fixed 0 fields follow the record code ahead of the data columns.
                    wrtline &= "," & 0
                    wrtline &= "," & 0
                    wrtline &= "," & 0
                    ' The four tb1 columns come first and the four tb2 columns follow, giving
                    ' eleven fields after the key.
                    wrtline &= "," & DR("tb1_H063")
                    wrtline &= "," & DR("tb1_H064")
                    wrtline &= "," & DR("tb1_H065")
                    wrtline &= "," & DR("tb1_H066")
                    wrtline &= "," & DR("tb2_H077")
                    wrtline &= "," & DR("tb2_H078")
                    wrtline &= "," & DR("tb2_H079")
                    wrtline &= "," & DR("tb2_H080")

                    sw.WriteLine(CNM_CUT(wrtline))

                    ' OUTCNT counts only the lines actually written, and it decides both the file
                    ' deletion and the amount added to CHKCNT in the Finally block.
                    OUTCNT = OUTCNT + 1

                Loop

            End If

            ' Closing here flushes the buffered lines before the Finally block checks the file
            ' length.
            sw.Close()

            ' Clearing the flag stops the Finally block from closing the writer a second time.
            FileOpen = False

        Catch ex As Exception
            ' The caught exception is kept as InnerException, and the new message starts with the
            ' method name.
            Throw New Exception("基FD024F105 " & ex.Message, ex)
        Finally

            ' FileOpen is still True here only when an exception came before the normal Close, so
            ' the handle is released before the length check and the delete.
            If FileOpen Then sw.Close()

            ' The writer creates the file even when the query returns nothing, so an empty file is
            ' removed here. A file that already holds lines from earlier calls stays, and CHKCNT
            ' then grows by zero.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                ' CHKCNT keeps adding across calls, while OUTCNT is reset at the start of each
                ' call.
                CHKCNT = CHKCNT + OUTCNT

            End If

            DR.Dispose()

        End Try

        ' Failures leave the method as exceptions, so True is the only value it returns.
        Return True

    End Function

    'CSV出力処理
    Public Function 基FD024F106(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim wrtline As String = ""
        Dim FileOpen As Boolean = False


        'SQL文の設定（テーブルからデータを抽出）
        SQLtxt = "select "

        '年度
        SQLtxt &= " tb1.年度 As tb1_年度"
        '都道府県
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        '保険者番号
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        ' This uses the same index scheme as 基FD024F105: pINDX 12 selects H11312 to H11612, each
        ' aliased without the suffix.
        SQLtxt &= ",tb1.H113" & pINDX.ToString("00") & " As tb1_H113"
        SQLtxt &= ",tb1.H114" & pINDX.ToString("00") & " As tb1_H114"
        SQLtxt &= ",tb1.H115" & pINDX.ToString("00") & " As tb1_H115"
        SQLtxt &= ",tb1.H116" & pINDX.ToString("00") & " As tb1_H116"

        ' Only 様式24HF013 is read, with no join, so a row needs no partner in 様式24HF012 to be
        ' written.
        SQLtxt &= " from 様式24HF013 As tb1 "

        '固定抽出項目
        SQLtxt &= "  where tb1.年度=" & SQL文字列_170(pﾈﾝﾄﾞ)
        SQLtxt &= "   and   tb1.都道府県番号=" & SQL数値_170(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLtxt &= "   and   tb1.保険者番号=" & SQL数値_170(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        ' Bare column names are unambiguous here because only one table is in the query.
        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        'テキストファイルへの接続
        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)
        FileOpen = True

        '----------------------------------------------
        'データファイル書き込み処理（テキストファイル書き込み処理）
        '----------------------------------------------
        Try

            'ヘッダーは不要

            'データ行書き込み

            'カウンタクリア(出力対象データの件数カウント)
            OUTCNT = 0

            'SQL実行
            DR = DBC.ExecuteSql2(SQLtxt)


            'CSVファイルへの書き込み
            If DR.HasRows Then

                Do While DR.Read

                    'データ行１行作成
                    Dim A年度 As Date = DR("tb1_年度")
                    Dim A年度文字 As String = DR("tb1_年度")
                    Dim A都道府県 As String = DR("tb1_都道府県番号")

                    '保険者マスタから新保険者番号を取得
                    Dim new_f As String
                    new_f = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If new_f = "0" Then
                        new_f = ""
                    End If
                    Dim A保険者番号 As String = Val(CStr(If(new_f <> "", new_f, DR("tb1_保険者番号")))).ToString("000")


                    Dim p行サ As String = p行.ToString("00")

                    wrtline = ""
                    ' The record code layout matches 基FD024F105, so the caller tells the two apart
                    ' only by the p行 it passes. With equal p行 both produce the same key.
                    wrtline &= """4F1" & p行サ & A年度.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & A保険者番号 & """"
                    ' Three zero fields come first, then the four H113 to H116 values, giving
                    ' seven fields after the key.
                    wrtline &= "," & 0
                    wrtline &= "," & 0
                    wrtline &= "," & 0
                    wrtline &= "," & DR("tb1_H113")
                    wrtline &= "," & DR("tb1_H114")
                    wrtline &= "," & DR("tb1_H115")
                    wrtline &= "," & DR("tb1_H116")

                    sw.WriteLine(CNM_CUT(wrtline))

                    OUTCNT = OUTCNT + 1

                Loop

            End If

            sw.Close()

            FileOpen = False

        Catch ex As Exception
            Throw New Exception("基FD024F106 " & ex.Message, ex)
        Finally

            If FileOpen Then sw.Close()

            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT

            End If

            DR.Dispose()

        End Try

        Return True

    End Function

    '**************************************************************************
    '   機能：審査情報出力処理（基金統計、年度集計 の　年度別審査件数テーブル更新
    '   変数：pPATH     :[INP] 出力ファイル
    '**************************************************************************
    Public Function 基FD024F113(ByVal pPATH As String,
                           ByVal pﾈﾝﾄﾞ As String,
                           ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                           ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean   '一般分子

        ' Writes one line for each matching row of 様式24HF01 with record code "4F125", one zero
        ' field and eleven count columns. There is no row index.
        Dim RS As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim WK_RECEIPT As String = ""
        Dim fst As Boolean = False

        'テーブルの読込み
        SQLtxt = "select "
        SQLtxt += " tb1.年度 As tb1_年度"
        SQLtxt += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt += ",tb1.保険者番号 As tb1_保険者番号"

        SQLtxt += ",tb1.H011I As tb1_H011I"             'H011I:（2）一次審査該当件数（予定含む）
        SQLtxt += ",tb1.H012I As tb1_H012I"             'H012I:（3）　　　上記のうち抽出件数
        SQLtxt += ",tb1.H013I As tb1_H013I"             'H013I:（6）一次審査非該当件数（予定含む）
        SQLtxt += ",tb1.H014I As tb1_H014I"             'H014I:（7）　　　上記のうち抽出件数
        SQLtxt += ",tb1.H015I As tb1_H015I"             'H015I:（10）二次審査該当件数
        SQLtxt += ",tb1.H016I As tb1_H016I"             'H016I:（11）　　　上記のうち抽出件数
        SQLtxt += ",tb1.H017I As tb1_H017I"             'H017I:（14）二次審査非該当件数（1次非該当の処理未済数含む）
        SQLtxt += ",tb1.H018I As tb1_H018I"             'H018I:（15）　　　　上記のうち抽出件数
        SQLtxt += ",tb1.H019I As tb1_H019I"             'H019I:（18）過誤調整一次資料該当件数
        SQLtxt += ",tb1.H020I As tb1_H020I"             'H020I:（19）　　　上記のうち抽出件数
        SQLtxt += ",tb1.H022I As tb1_H022I"             'H022I:（25・26計）×80／100　＊被保険者所在地特例未適用

        SQLtxt += " from 様式24HF01 As tb1 "

        ' The year is embedded as a quoted literal with its single quotes doubled. Prefecture and
        ' insurer pass through Val, so "13" becomes 13 and a non-numeric argument becomes 0.
        SQLtxt += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLtxt += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQLtxt += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQLtxt += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD024F113 = False
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding(932)
        ' The writer opens in append mode with Shift-JIS before the query runs, so the file exists
        ' from this point even if no row is returned.
        Dim objSw As New System.IO.StreamWriter(pPATH, True, sjis)

        ' fst marks that the writer still needs closing, and it is cleared once the normal path
        ' has closed it.
        fst = True
        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQLtxt)
            If RS.HasRows Then
                Do While RS.Read
                    ' 年度 must convert to DateTime, and only its year reaches the record code.
                    Dim wk_年度 As DateTime = RS!tb1_年度

                    Dim wk_ﾈﾝﾄﾞ As String = RS!tb1_年度
                    Dim wk_都道府県名 As String = RS!tb1_都道府県番号

                    Dim wk_OLDHCD As String
                    wk_OLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS!tb1_保険者番号)
                    If wk_OLDHCD = "0" Then
                        wk_OLDHCD = ""
                    End If
                    ' The test is written the other way round from the sibling methods but picks
                    ' the same value: the table's 保険者番号 when OLDHCD is empty, otherwise OLDHCD. An
                    ' empty OLDHCD with 保険者番号 5 gives "005".
                    Dim wk_保険者番号 As String = Val(CStr(If(wk_OLDHCD = "", RS!tb1_保険者番号, wk_OLDHCD))).ToString("000")

                    WK_RECEIPT = ""
                    ' The fixed "25" takes the place the two-digit row number has in 基FD024F105
                    ' and 基FD024F106, so the key keeps the same length.
                    WK_RECEIPT = WK_RECEIPT & """" & "4F125" & wk_年度.ToString("yyyy").Substring(2, 2)
                    ' Prefecture 1 becomes "01", while 13 stays "13".
                    WK_RECEIPT = WK_RECEIPT & Val(RS!tb1_都道府県番号).ToString("00")
                    WK_RECEIPT = WK_RECEIPT & wk_保険者番号 & """"

                    ' Only one zero field here, so the counts start at the third field, unlike the
                    ' row-indexed methods.
                    WK_RECEIPT = WK_RECEIPT & "," & 0
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H011I    'H011I:（2）一次審査該当件数（予定含む）
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H012I    'H012I:（3）　　　上記のうち抽出件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H013I    'H013I:（6）一次審査非該当件数（予定含む）
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H014I    'H014I:（7）　　　上記のうち抽出件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H015I    'H015I:（10）二次審査該当件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H016I    'H016I:（11）　　　上記のうち抽出件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H017I    'H017I:（14）二次審査非該当件数（1次非該当の処理未済数含む）
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H018I    'H018I:（15）　　　　上記のうち抽出件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H019I    'H019I:（18）過誤調整一次資料該当件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H020I    'H020I:（19）　　　上記のうち抽出件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H022I    'H022I:（25・26計）×80／100　＊被保険者所在地特例未適用

                    objSw.WriteLine(CNM_CUT(WK_RECEIPT))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            objSw.Close()
            fst = False
            ' GoTo leaves the Try block. The Finally block still runs first, and control then
            ' resumes at bye.
            GoTo bye
        Catch ex As Exception
            Throw New Exception("基FD024F113 " & ex.Message, ex)
        Finally

            ' fst is still True only when an exception was thrown before the Close above.
            If fst = True Then objSw.Close()

            ' When this call wrote no line, the file is deleted only while it is still empty, so
            ' lines that earlier calls appended stay.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT keeps adding across calls, while OUTCNT is reset at the start of each
                ' call.
                CHKCNT = CHKCNT + OUTCNT
            End If

            RS.Dispose()
        End Try
' This label is reached only from the GoTo on the normal path, because an exception is rethrown by
' the Catch.
bye:

        基FD024F113 = True
    End Function

    ''' <summary>
    ''' Joins 様式24HF012 and 様式24HF013 on year, prefecture and insurer. Writes H023I to H026I from
    ''' the first and H037I to H040I from the second under prefix 4F126.
    ''' </summary>
    Public Function 基FD024F114(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim wRtn As Boolean = False
        Dim wREADERc As OdbcDataReader = Nothing
        Dim wSQLSTR As String = ""
        Dim wDATAREC As String = ""
        ' FC is True while the writer still needs closing, and the normal path clears it after its
        ' own Close.
        Dim FC As Boolean = False

        '出力ファイル作成
        wSQLSTR = "select "
        wSQLSTR &= " tb1.年度 As tb1_年度"
        wSQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        wSQLSTR &= ",tb1.H023I As tb1_H023I"
        wSQLSTR &= ",tb1.H024I As tb1_H024I"
        wSQLSTR &= ",tb1.H025I As tb1_H025I"
        wSQLSTR &= ",tb1.H026I As tb1_H026I"
        wSQLSTR &= ",tb2.H037I As tb2_H037I"
        wSQLSTR &= ",tb2.H038I As tb2_H038I"
        wSQLSTR &= ",tb2.H039I As tb2_H039I"
        wSQLSTR &= ",tb2.H040I As tb2_H040I"
        wSQLSTR &= " from 様式24HF012 As tb1 "
        ' Inner join: a record is written only when both tables hold a row with the same year,
        ' prefecture and insurer. If either is missing, nothing is written, and the file is
        ' deleted if it is still empty.
        wSQLSTR &= " inner join 様式24HF013 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        ' Single quotes in the year are doubled, and Val turns each number argument into a numeric
        ' literal, so a non-numeric argument gives 0.
        wSQLSTR &= "  where tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' Columns are qualified with tb1 because both joined tables share these column names.
        wSQLSTR &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        wRtn = False

        Dim SJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim wFILE As New System.IO.StreamWriter(pPATH, True, SJIS)
        FC = True
        Try
            OUTCNT = 0
            wREADERc = DBC.ExecuteSql2(wSQLSTR)
            If wREADERc.HasRows = True Then
                Do While wREADERc.Read = True

                    ' 年度 must convert to Date to supply the two-digit year in the key. A value
                    ' that fails raises an exception, which the Catch rethrows.
                    Dim w年度 As Date = wREADERc.Item("tb1_年度")
                    Dim w年度s As String = wREADERc.Item("tb1_年度")
                    Dim w都道府県番号s As String = wREADERc.Item("tb1_都道府県番号")

                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & wREADERc.Item("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    ' OLDHCD wins when it is present and not "0"; otherwise the table's 保険者番号 is
                    ' used. Both paths end padded to three digits.
                    Dim w保険者番号 As String = Val(CStr(If(wHCD <> "", wHCD, wREADERc.Item("tb1_保険者番号")))).ToString("000")

                    wDATAREC = ""
                    ' Year 2021, prefecture 27 and insurer 130 give the key "4F1262127130".
                    wDATAREC &= """4F126" & w年度.ToString("yyyy").Substring(2, 2) & Val(wREADERc.Item("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' Three zero fields come first, then four tb1 values and four tb2 values, for
                    ' eleven fields after the key, the same width as 基FD024F105.
                    wDATAREC &= "," & 0

                    wDATAREC &= "," & 0

                    wDATAREC &= "," & 0

                    wDATAREC &= "," & wREADERc.Item("tb1_H023I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H024I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H025I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H026I")

                    wDATAREC &= "," & wREADERc.Item("tb2_H037I")

                    wDATAREC &= "," & wREADERc.Item("tb2_H038I")

                    wDATAREC &= "," & wREADERc.Item("tb2_H039I")

                    wDATAREC &= "," & wREADERc.Item("tb2_H040I")

                    wFILE.WriteLine(CNM_CUT(wDATAREC))
                    OUTCNT += 1
                Loop

            Else
            End If

            ' Close flushes the lines, so the length test in the Finally block sees them.
            wFILE.Close()
            FC = False

        Catch ex As Exception
            Throw New Exception(("基FD024F114 " & ex.Message), ex)
        Finally
            If FC = True Then
                wFILE.Close()
            End If
            ' With no line written by this call, the file is removed only while it is empty.
            ' Otherwise this call's count joins CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The null check covers an exception from ExecuteSql2 before any reader was assigned.
            If wREADERc IsNot Nothing Then wREADERc.Dispose()
        End Try
        ' Like the other methods, it either returns True or throws.
        Return True
    End Function

End Class
