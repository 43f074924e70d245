Imports System.IO
Imports System.Text

Partial Public Class FPDCLASSck


#Region "基FD021F3国"
    '基FD021F3国

    '***********************************************************
    '　処理概要：基FD021F3国の作成
    '　　　引数：pPATH                 .....　出力ファイルパス
    '　　　　　：pﾈﾝﾄﾞ                 .....　年度
    '　　　　　：pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ        .....　都道府県番号
    '    戻り値：True=正常終了
    '***********************************************************
    Public Function 基FD021F3国(ByVal pPATH As String,
                               ByVal pﾈﾝﾄﾞ As String,
                               ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Builds a code page 932 comma-separated file with one line per insurer, joining the
        ' 様式21HF3 and 様式21HF32 rows that share year, prefecture and insurer. OUTCNT counts the
        ' lines written and is added to CHKCNT afterward. A run that writes no lines leaves no
        ' file. Failures are rethrown with the method name prefixed.
        Dim READDR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strLINE As String = ""
        Dim objFile As StreamWriter

        ' OB stays True from opening the writer until the normal Close, so Finally closes the
        ' writer again only when an exception skipped that Close.
        Dim OB As Boolean = False

        strSQL = ""
        strSQL = strSQL & "select "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' For each suffix 01 to 04, the query reads the name column H010xx and eight value columns
        ' from 様式21HF3, then eight columns from 様式21HF32. Each output line keeps this grouping.
        strSQL = strSQL & ",tb1.H01001 As tb1_H01001"
        strSQL = strSQL & ",tb1.H07101 As tb1_H07101"
        strSQL = strSQL & ",tb1.H07801 As tb1_H07801"
        strSQL = strSQL & ",tb1.H07901 As tb1_H07901"
        strSQL = strSQL & ",tb1.H08001 As tb1_H08001"
        strSQL = strSQL & ",tb1.H08101 As tb1_H08101"
        strSQL = strSQL & ",tb1.H08801 As tb1_H08801"
        strSQL = strSQL & ",tb1.H08901 As tb1_H08901"
        strSQL = strSQL & ",tb1.H09001 As tb1_H09001"
        strSQL = strSQL & ",tb1.H01002 As tb1_H01002"
        strSQL = strSQL & ",tb1.H07102 As tb1_H07102"
        strSQL = strSQL & ",tb1.H07802 As tb1_H07802"
        strSQL = strSQL & ",tb1.H07902 As tb1_H07902"
        strSQL = strSQL & ",tb1.H08002 As tb1_H08002"
        strSQL = strSQL & ",tb1.H08102 As tb1_H08102"
        strSQL = strSQL & ",tb1.H08802 As tb1_H08802"
        strSQL = strSQL & ",tb1.H08902 As tb1_H08902"
        strSQL = strSQL & ",tb1.H09002 As tb1_H09002"
        strSQL = strSQL & ",tb1.H01003 As tb1_H01003"
        strSQL = strSQL & ",tb1.H07103 As tb1_H07103"
        strSQL = strSQL & ",tb1.H07803 As tb1_H07803"
        strSQL = strSQL & ",tb1.H07903 As tb1_H07903"
        strSQL = strSQL & ",tb1.H08003 As tb1_H08003"
        strSQL = strSQL & ",tb1.H08103 As tb1_H08103"
        strSQL = strSQL & ",tb1.H08803 As tb1_H08803"
        strSQL = strSQL & ",tb1.H08903 As tb1_H08903"
        strSQL = strSQL & ",tb1.H09003 As tb1_H09003"
        strSQL = strSQL & ",tb1.H01004 As tb1_H01004"
        strSQL = strSQL & ",tb1.H07104 As tb1_H07104"
        strSQL = strSQL & ",tb1.H07804 As tb1_H07804"
        strSQL = strSQL & ",tb1.H07904 As tb1_H07904"
        strSQL = strSQL & ",tb1.H08004 As tb1_H08004"
        strSQL = strSQL & ",tb1.H08104 As tb1_H08104"
        strSQL = strSQL & ",tb1.H08804 As tb1_H08804"
        strSQL = strSQL & ",tb1.H08904 As tb1_H08904"
        strSQL = strSQL & ",tb1.H09004 As tb1_H09004"
        strSQL = strSQL & ",tb2.H09101 As tb2_H09101"
        strSQL = strSQL & ",tb2.H09801 As tb2_H09801"
        strSQL = strSQL & ",tb2.H09901 As tb2_H09901"
        strSQL = strSQL & ",tb2.H10001 As tb2_H10001"
        strSQL = strSQL & ",tb2.H10101 As tb2_H10101"
        strSQL = strSQL & ",tb2.H10801 As tb2_H10801"
        strSQL = strSQL & ",tb2.H10901 As tb2_H10901"
        strSQL = strSQL & ",tb2.H11001 As tb2_H11001"
        strSQL = strSQL & ",tb2.H09102 As tb2_H09102"
        strSQL = strSQL & ",tb2.H09802 As tb2_H09802"
        strSQL = strSQL & ",tb2.H09902 As tb2_H09902"
        strSQL = strSQL & ",tb2.H10002 As tb2_H10002"
        strSQL = strSQL & ",tb2.H10102 As tb2_H10102"
        strSQL = strSQL & ",tb2.H10802 As tb2_H10802"
        strSQL = strSQL & ",tb2.H10902 As tb2_H10902"
        strSQL = strSQL & ",tb2.H11002 As tb2_H11002"
        strSQL = strSQL & ",tb2.H09103 As tb2_H09103"
        strSQL = strSQL & ",tb2.H09803 As tb2_H09803"
        strSQL = strSQL & ",tb2.H09903 As tb2_H09903"
        strSQL = strSQL & ",tb2.H10003 As tb2_H10003"
        strSQL = strSQL & ",tb2.H10103 As tb2_H10103"
        strSQL = strSQL & ",tb2.H10803 As tb2_H10803"
        strSQL = strSQL & ",tb2.H10903 As tb2_H10903"
        strSQL = strSQL & ",tb2.H11003 As tb2_H11003"
        strSQL = strSQL & ",tb2.H09104 As tb2_H09104"
        strSQL = strSQL & ",tb2.H09804 As tb2_H09804"
        strSQL = strSQL & ",tb2.H09904 As tb2_H09904"
        strSQL = strSQL & ",tb2.H10004 As tb2_H10004"
        strSQL = strSQL & ",tb2.H10104 As tb2_H10104"
        strSQL = strSQL & ",tb2.H10804 As tb2_H10804"
        strSQL = strSQL & ",tb2.H10904 As tb2_H10904"
        strSQL = strSQL & ",tb2.H11004 As tb2_H11004"
        strSQL = strSQL & ",tb2.入力フラグ As tb2_入力フラグ"
        strSQL = strSQL & " from 様式21HF3 As tb1 "
        ' Because these are inner joins, an insurer appears only if it has a row in both form
        ' tables and a 県集計保険者 row for that year with DIV 'K' and 集計SEL01 = 1. That last join
        ' matches on year and insurer, not on prefecture. Insurer 0 is excluded.
        strSQL = strSQL & " inner join 様式21HF32 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        strSQL = strSQL & " inner join 県集計保険者 As tb3 On tb1.年度 = tb3.NENDO And tb1.保険者番号 = tb3.HCD"
        strSQL = strSQL & "  where "
        strSQL = strSQL & "  tb3.DIV='K' "
        strSQL = strSQL & "  and  "
        strSQL = strSQL & " tb3.集計SEL01=1 "
        strSQL = strSQL & "  and  "
        strSQL = strSQL & " tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' "
        strSQL = strSQL & "  and  "
        ' Val reads the leading number, so "05" and "5" both select prefecture 5, and non-numeric
        ' text gives 0.
        strSQL = strSQL & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " "
        strSQL = strSQL & "  and  "
        strSQL = strSQL & " tb1.保険者番号<>0 "
        strSQL = strSQL & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD021F3国 = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' The writer is opened before the Try with append off, so any existing file at pPATH is
        ' overwritten. If opening fails, the error escapes without the name prefix and without the
        ' cleanup in Finally.
        objFile = New StreamWriter(pPATH, False, enc)

        OB = True

        Try
            ' OUTCNT is shared state reset on every call, and it decides below whether the file is
            ' kept.
            OUTCNT = 0

            READDR = DBC.ExecuteSql2(strSQL)

            ' With no rows, the file is closed empty and OUTCNT stays 0, so Finally deletes the
            ' file. The method still returns True.
            If READDR.HasRows = True Then

                Do Until READDR.Read = False

                    ' pﾈﾝﾄﾞ is converted to a Date on every row. Text that is not a valid date
                    ' throws and aborts the export.
                    Dim dymd As Date = pﾈﾝﾄﾞ

                    Dim tHCD As String
                    ' Refer fetches the 保険者マスタ OLDHCD value, and "0" counts as no old code. If an
                    ' old code exists it replaces the current number in the file. For example,
                    ' insurer 123 with OLDHCD 45 is written as 045.
                    tHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & READDR("tb1_保険者番号"))
                    If tHCD = "0" Then tHCD = ""
                    Dim sHCD As String = If(tHCD <> "", tHCD, READDR("tb1_保険者番号"))

                    'データ
                    strLINE = ""
                    'ソートキー1-2
                    strLINE += Val(dymd.ToString("yy")).ToString("00") '作成年度
                    'ソートキー3-4
                    strLINE += "," & Val(READDR("tb1_都道府県番号")).ToString("00") '都道府県番号
                    'ソートキー5-7
                    strLINE += "," & Val(sHCD).ToString("000") '保険者番号
                    'ソートキー8-13
                    strLINE = strLINE & "," & If(READDR("tb1_H01001") <> "", """" & READDR("tb1_H01001").ToString().Replace("""", """""") & """", "") '保険者名
                    ' The line so far holds a two-digit year ("2023/04/01" gives 23), the
                    ' prefecture padded to two digits, the insurer padded to three, and the name.
                    ' The name is double-quoted with inner quotes doubled, or left empty when
                    ' blank. Every value column goes through Val, so empty or non-numeric text is
                    ' written as 0.
                    strLINE += "," & Val(READDR("tb1_H07101")) '辞令発令
                    strLINE += "," & Val(READDR("tb1_H07801")) '保険料決定
                    strLINE += "," & Val(READDR("tb1_H07901")) '届出・申請等を受領
                    strLINE += "," & Val(READDR("tb1_H08001")) '事業主に対し納入告知
                    strLINE += "," & Val(READDR("tb1_H08101")) '納期限
                    strLINE += "," & Val(READDR("tb1_H08801")) '完納
                    strLINE += "," & Val(READDR("tb1_H08901")) '自動引き落とし
                    strLINE += "," & Val(READDR("tb1_H09001")) '合計
                    strLINE += "," & Val(READDR("tb2_H09101")) '被保険者資格取得届
                    strLINE += "," & Val(READDR("tb2_H09801")) '被保険者資格喪失届
                    strLINE += "," & Val(READDR("tb2_H09901")) '被保険者氏名変更届
                    strLINE += "," & Val(READDR("tb2_H10001")) '被保険者被保険者住んでいる所の変更
                    strLINE += "," & Val(READDR("tb2_H10101")) '行方不明者の年金支払不能　　　　　　
                    strLINE += "," & Val(READDR("tb2_H10801")) '被保険者標準報酬定時決定　　固定的賃金変動　　随時改定　　　
                    strLINE += "," & Val(READDR("tb2_H10901")) '被扶養者異動届　　　　　　　　　　　              
                    strLINE += "," & Val(READDR("tb2_H11001")) '合計　　　　　　　　　　　　　　　　　
                    '10~37
                    strLINE = strLINE & "," & If(READDR("tb1_H01002") <> "", """" & READDR("tb1_H01002").ToString().Replace("""", """""") & """", "") '保険者名
                    ' The same seventeen fields repeat for each suffix, giving 3 + 4 × 17 + 1 = 72
                    ' fields per line.
                    strLINE += "," & Val(READDR("tb1_H07102")) '辞令発令
                    strLINE += "," & Val(READDR("tb1_H07802")) '保険料決定
                    strLINE += "," & Val(READDR("tb1_H07902")) '届出・申請等を受領
                    strLINE += "," & Val(READDR("tb1_H08002")) '事業主に対し納入告知
                    strLINE += "," & Val(READDR("tb1_H08102")) '納期限
                    strLINE += "," & Val(READDR("tb1_H08802")) '完納
                    strLINE += "," & Val(READDR("tb1_H08902")) '自動引き落とし
                    strLINE += "," & Val(READDR("tb1_H09002")) '合計
                    strLINE += "," & Val(READDR("tb2_H09102")) '被保険者資格取得届
                    strLINE += "," & Val(READDR("tb2_H09802")) '被保険者資格喪失届
                    strLINE += "," & Val(READDR("tb2_H09902")) '被保険者氏名変更届
                    strLINE += "," & Val(READDR("tb2_H10002")) '被保険者被保険者住んでいる所の変更
                    strLINE += "," & Val(READDR("tb2_H10102")) '行方不明者の年金支払不能　　　　　　
                    strLINE += "," & Val(READDR("tb2_H10802")) '被保険者標準報酬定時決定　　固定的賃金変動　　随時改定　　
                    strLINE += "," & Val(READDR("tb2_H10902")) '被扶養者異動届　　　　　　　　　　　 
                    strLINE += "," & Val(READDR("tb2_H11002")) '合計　　　　　　　　　　　　　
                    '38~65
                    strLINE = strLINE & "," & If(READDR("tb1_H01003") <> "", """" & READDR("tb1_H01003").ToString().Replace("""", """""") & """", "") '保険者名
                    strLINE += "," & Val(READDR("tb1_H07103")) '辞令発令
                    strLINE += "," & Val(READDR("tb1_H07803")) '保険料決定
                    strLINE += "," & Val(READDR("tb1_H07903")) '届出・申請等を受領
                    strLINE += "," & Val(READDR("tb1_H08003")) '事業主に対し納入告知
                    strLINE += "," & Val(READDR("tb1_H08103")) '納期限
                    strLINE += "," & Val(READDR("tb1_H08803")) '完納
                    strLINE += "," & Val(READDR("tb1_H08903")) '自動引き落とし
                    strLINE += "," & Val(READDR("tb1_H09003")) '合計
                    strLINE += "," & Val(READDR("tb2_H09103")) '被保険者資格取得届
                    strLINE += "," & Val(READDR("tb2_H09803")) '被保険者資格喪失届
                    strLINE += "," & Val(READDR("tb2_H09903")) '被保険者氏名変更届
                    strLINE += "," & Val(READDR("tb2_H10003")) '被保険者被保険者住んでいる所の変更
                    strLINE += "," & Val(READDR("tb2_H10103")) '行方不明者の年金支払不能　　　　　　
                    strLINE += "," & Val(READDR("tb2_H10803")) '被保険者標準報酬定時決定　　固定的賃金変動　　随時改定　　　　　　　　　　　　　　　　
                    strLINE += "," & Val(READDR("tb2_H10903")) '被扶養者異動届　　　　　　　　　　　                                               　　　　　
                    strLINE += "," & Val(READDR("tb2_H11003")) '合計

                    '66~93
                    strLINE = strLINE & "," & If(READDR("tb1_H01004") <> "", """" & READDR("tb1_H01004").ToString().Replace("""", """""") & """", "") '保険者名
                    strLINE += "," & Val(READDR("tb1_H07104")) '辞令発令
                    strLINE += "," & Val(READDR("tb1_H07804")) '保険料決定
                    strLINE += "," & Val(READDR("tb1_H07904")) '届出・申請等を受領
                    strLINE += "," & Val(READDR("tb1_H08004")) '事業主に対し納入告知
                    strLINE += "," & Val(READDR("tb1_H08104")) '納期限
                    strLINE += "," & Val(READDR("tb1_H08804")) '完納
                    strLINE += "," & Val(READDR("tb1_H08904")) '自動引き落とし
                    strLINE += "," & Val(READDR("tb1_H09004")) '合計
                    strLINE += "," & Val(READDR("tb2_H09104")) '被保険者資格取得届
                    strLINE += "," & Val(READDR("tb2_H09804")) '被保険者資格喪失届
                    strLINE += "," & Val(READDR("tb2_H09904")) '被保険者氏名変更届
                    strLINE += "," & Val(READDR("tb2_H10004")) '被保険者被保険者住んでいる所の変更
                    strLINE += "," & Val(READDR("tb2_H10104")) '行方不明者の年金支払不能　　　　　　
                    strLINE += "," & Val(READDR("tb2_H10804")) '被保険者標準報酬定時決定　　固定的賃金変動　　随時改定　　　　　　　　　　　　　　　　
                    strLINE += "," & Val(READDR("tb2_H10904")) '被扶養者異動届　　　　　　　　　　　
                    strLINE += "," & Val(READDR("tb2_H11004")) '合計

                    ' The input flag is appended as read, not through Val.
                    strLINE = strLINE & "," & READDR("tb2_入力フラグ") '入力フラグ

                    ' The finished line passes through CNM_CUT before it is written, and only
                    ' written lines are counted.
                    objFile.WriteLine(CNM_CUT(strLINE))
                    OUTCNT += 1

                Loop

            End If

            objFile.Close()
            OB = False

            基FD021F3国 = True
        Catch ex As Exception
            ' Zeroing the count makes Finally delete the partly written file instead of adding its
            ' lines to CHKCNT.
            OUTCNT = 0
            Throw New Exception("基FD021F3国 " + ex.Message, ex)
        Finally
            If OB = True Then
                objFile.Close()
            End If

            ' This runs after success and failure alike. An export with no counted lines deletes
            ' pPATH, and any other export adds OUTCNT to the running CHKCNT total.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If READDR IsNot Nothing Then READDR.Dispose()
        End Try

    End Function


#End Region

End Class
