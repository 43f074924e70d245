''' <summary>004_GALDATEC (補助): the menu, the delete screens, masters, logs, the merge and HCD選択.</summary>
<Collection("Site")>
Public Class Part004Tests

    ''' <summary>Logs in, picks the year and April on KLMENU and presses 補助; the session then stands on 補助MENU.</summary>
    Private Shared Function Hojyo(user As String, pass As String) As WebClientSession
        Dim s As New WebClientSession()
        s.Get("KLKYO/Login.aspx")
        s.Post(New Dictionary(Of String, String) From {{"txtUser", user}, {"txtPswd", pass}}, "btnLogin")
        ' The year and month lists are posted by option value rather than read from the page.
        ' "2024/01/01 0:00:00" with month 4 selects April of 令和6年度.
        s.Post(New Dictionary(Of String, String) From {{"dlNendo", "2024/01/01 0:00:00"}, {"dlNen", "2024/01/01 0:00:00"}, {"dlTuki", "4"}},
               imageButton:="btnHojyo")
        ' Each test starts from 補助MENU, so landing anywhere else fails here, before the test's own
        ' steps run.
        Assert.EndsWith("/GALDATEC2024/補助MENU.aspx", Uri.UnescapeDataString(s.Url.AbsolutePath))
        Return s
    End Function

    ''' <summary>Ticks a box that posts back by itself (AutoPostBack), as the browser's click does.</summary>
    Private Shared Sub Tick(s As WebClientSession, box As String, Optional more As Dictionary(Of String, String) = Nothing)
        ' An AutoPostBack box posts through __doPostBack, which sets __EVENTTARGET to the box.
        ' Sending the box as "on" with that target gives the server the same postback a click
        ' would.
        Dim f As New Dictionary(Of String, String) From {{box, "on"}, {"__EVENTTARGET", box}}
        ' Entries of more are laid over these, so a caller keeps earlier ticks on in the same
        ' post, as the year delete does with 複保 and the 別添２ delete with CHK_JISB2.
        If more IsNot Nothing Then
            For Each p In more
                f(p.Key) = p.Value
            Next
        End If
        s.Post(f)
    End Sub

    Private Shared Function Alerts(s As WebClientSession) As String
        ' Each alert('…') call in the page gives its text, and the texts are joined with spaces. A
        ' message is read only up to its first apostrophe.
        Return String.Join(" ", Regex.Matches(s.Html, "alert\('([^']*)'").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
    End Function

    Private Shared Sub AddUser(id As String, gap As String, opt3 As String)
        ' The user is deleted and inserted again, so reruns start from the same row. gap "1" gives
        ' 合併処理 to the merge test, and opt3 "2" is what the lock test logs in with.
        SiteFixture.Execute("klkyo", "DELETE FROM kluser WHERE id = '" & id & "'; INSERT INTO kluser (id, pass, name, tcd, hcd, gap, opt3, klgetu, klnen, klhen, kljis, klbet2, allanex, chkiban, elnorix, telvenia, chjigyo, chhen, gyomu, nofu) VALUES ('" & id & "', 'p', 'テスト', 13, 1, '" & gap & "', '" & opt3 & "', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1');")
    End Sub

    <Fact>
    Public Sub Menu_OpensFromKLMENUWithTheUsersButtons_EndReturns_NoCookieTimesOut()
        Dim s = Hojyo("hoken001", "pass001")
        Assert.Equal("一番市", s.Value("HNM"))
        Assert.Equal("令和 6年度", s.Value("NENDO"))
        Assert.True(s.IsDisabled("別添１削除"))       ' insurer 1: not a 300-899 insurer
        Assert.True(s.IsDisabled("合併処理"))         ' kluser.gap is not 1
        Assert.False(s.IsDisabled("変更決定削除"))
        s.Post(Nothing, "終了")
        Assert.EndsWith("/KLKYO/KLMENU.aspx", s.Url.AbsolutePath)

        Dim other As New WebClientSession()
        other.Get("GALDATEC2024/補助MENU.aspx")
        ' A session that never logged in is sent on to the timeout page.
        Assert.Contains("mode=timeout", other.Url.Query)
    End Sub

    <Fact>
    Public Sub MonthlyDelete_DeletesTheTickedFormForTheInsurer_LogsAndRecounts()
        ' Every monthly table is emptied first, so the counts afterwards come only from these
        ' rows. There are A表 rows for insurers 1 and 2, a B表 row for insurer 1, a presence row
        ' counting two forms, and a status row with every flag set.
        SiteFixture.Execute("kl001", String.Join(" ", {"getua0", "getub0", "getub02", "getuc0", "getuc02", "getuc03", "getuc04", "getuc05", "getud0", "getue0", "getuf0", "getuf02", "getuf03", "getuf04", "getuf05", "getu70_2"}.Select(Function(t) "DELETE FROM " & t & ";")) & " DELETE FROM 月年有無表 WHERE div = 1; DELETE FROM 状況F WHERE div = 'G';" &
            "INSERT INTO getua0 (nendo, tuki, tcd, hcd) VALUES ('2024-01-01', '2024-04-01', 13, 1), ('2024-01-01', '2024-04-01', 13, 2);" &
            "INSERT INTO getub0 (nendo, tuki, tcd, hcd) VALUES ('2024-01-01', '2024-04-01', 13, 1);" &
            "INSERT INTO 月年有無表 (nendo, tuki, tcd, hcd, div, flg01, flg02, total) VALUES ('2024-01-01', '2024-04-01', 13, 1, 1, 1, 1, 2);" &
            "INSERT INTO 状況F (nendo, tuki, tcd, hcd, div, 更新f, ﾁｪｯｸf, 印刷f, 完了f, 印刷日付) VALUES ('2024-01-01', '2024-04-01', 13, 1, 'G', 1, 1, 1, 1, '2024-05-01');")
        Dim s = Hojyo("hoken001", "pass001")
        s.Post(Nothing, "事業月報削除")
        Assert.True(s.IsDisabled("削除実行"))
        ' 削除実行 stays disabled until a form is ticked; CHK_Y01 is A表.
        Tick(s, "CHK_Y01")
        Assert.False(s.IsDisabled("削除実行"))
        ' SYM and EYM are both 2024/04, which limits the delete to April.
        s.Post(New Dictionary(Of String, String) From {{"SYM", "2024/04"}, {"EYM", "2024/04"}}, "削除実行")

        Assert.Equal("削除処理 終了しました。", s.Value("MSG_STR"))
        ' The delete covers only the logged-in insurer, so insurer 2's A表 row survives.
        Assert.Equal("2", SiteFixture.Scalar("kl001", "SELECT string_agg(hcd::text, ',') FROM getua0"))
        ' B表 was not ticked and keeps its row.
        Assert.Equal("1", SiteFixture.Scalar("kl001", "SELECT count(*) FROM getub0"))
        Assert.Equal("1", SiteFixture.Scalar("kl001", "SELECT count(*) FROM log情報 WHERE 業務 = '事業月報' AND 動作内容 = '削除処理（一括）Ａ表'"))
        ' A表 (FLG01) is gone, B表 (FLG02) stays: one form left; the progress of the month is cleared.
        Assert.Equal("0,1,1,0", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', flg01, flg02, total, 削除後total) FROM 月年有無表 WHERE div = 1 AND hcd = 1"))
        ' 印刷日付 is emptied together with the flags, so the last field comes out blank.
        Assert.Equal("0,0,0,", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', 更新f, 印刷f, 完了f, coalesce(印刷日付::text, '')) FROM 状況F WHERE div = 'G' AND hcd = 1"))
    End Sub

    <Fact>
    Public Sub ReportMaster_StoresTheTickedFormsAndShowsThemAgain()
        SiteFixture.Execute("kl001", "DELETE FROM 報告マスタ;")
        Dim s = Hojyo("hoken001", "pass001")
        s.Post(Nothing, "報告マスタ")
        ' Row 01 of the screen holds insurer 001.
        Assert.Equal("001", s.Value("HCD01"))
        ' Only ticked boxes are posted: G_ADD for row 01 and N_FPD for row 02. Each insurer gets
        ' its own 報告マスタ row, with 0 for every box left unticked.
        s.Post(New Dictionary(Of String, String) From {{"G_ADD01", "on"}, {"N_FPD02", "on"}}, "登録終了")
        Assert.EndsWith("/補助MENU.aspx", Uri.UnescapeDataString(s.Url.AbsolutePath))
        Assert.Equal("1,0,0", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', g_add, n_add, n_fpd) FROM 報告マスタ WHERE hcd = 1"))
        Assert.Equal("0,0,1", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', g_add, n_add, n_fpd) FROM 報告マスタ WHERE hcd = 2"))
        s.Post(Nothing, "報告マスタ")
        ' Opening the screen again renders the stored 1 as a checked box.
        Assert.Contains("id=""G_ADD01"" type=""checkbox"" name=""G_ADD01"" checked=""checked""", s.Html)
    End Sub

    <Fact>
    Public Sub OperationLog_PrintsTheLastTwoMonthsNewestFirst()
        ' Two entries are dated today and one three months back. 日付 and 時間 are stored as text.
        SiteFixture.Execute("kl001", "DELETE FROM log情報; INSERT INTO log情報 (id, nendo, tuki, hnm, 業務, 動作内容, 日付, 時間) VALUES" &
            " ('hoken001', '2024', '', '一番市', '事業月報', '朝の削除', to_char(now(), 'YYYY/MM/DD'), '10:00:00')," &
            " ('hoken001', '2024', '', '一番市', '事業月報', '昼の削除', to_char(now(), 'YYYY/MM/DD'), '12:00:00')," &
            " ('hoken001', '2024', '', '一番市', '事業月報', '三月前の削除', to_char(now() - interval '3 months', 'YYYY/MM/DD'), '10:00:00');")
        Dim s = Hojyo("hoken001", "pass001")
        s.Post(Nothing, "動作ログ")
        ' The button answers only with a script that opens LOG一覧.aspx in a new window, so the test
        ' fetches that page itself.
        Assert.Contains("window.open('LOG一覧.aspx'", s.Html)
        s.Get("LOG一覧.aspx")
        Assert.Equal("application/pdf", s.ContentType.ToLowerInvariant())
        ' The entry from three months ago is left out. The two from today come newest first, 12:00
        ' before 10:00.
        Assert.Equal({"昼の削除", "朝の削除"}, SiteFixture.PdfCells(s.Bytes, "tb1_動作内容"))
        Assert.Equal({"2", "2"}, SiteFixture.PdfCells(s.Bytes, "tb1_number"))
    End Sub

    <Fact>
    Public Sub Merge_SumsTheInsurersMergedIntoTheTargetMonthByMonth()
        AddUser("gap004", "1", "0")
        ' newhcd = 1 marks insurers 2 and 3 as merged into insurer 1. April has rows for both of
        ' them, May only for insurer 2.
        SiteFixture.Execute("kl001", "UPDATE 保険者マスタ SET newhcd = 1 WHERE hcd IN (2, 3); DELETE FROM getua0;" &
            "INSERT INTO getua0 (nendo, tuki, tcd, hcd, g0a005, g0a006) VALUES ('2024-01-01', '2024-04-01', 13, 2, 5, 1), ('2024-01-01', '2024-04-01', 13, 3, 7, 2), ('2024-01-01', '2024-05-01', 13, 2, 4, 0);")
        Try
            Dim s = Hojyo("gap004", "p")
            s.Post(Nothing, "合併処理")
            ' Choosing HCD posts back and lists the insurers whose newhcd points at it, in insurer
            ' order.
            s.Post(New Dictionary(Of String, String) From {{"HCD", "1"}, {"__EVENTTARGET", "HCD"}})
            Assert.Equal("002", s.Value("合算HCD01"))
            Assert.Equal("003", s.Value("合算HCD02"))
            ' The range runs from April to May of 2024.
            s.Post(New Dictionary(Of String, String) From {{"NenS", "2024/01/01 0:00:00"}, {"TukiS", "4"}, {"NenE", "2024/01/01 0:00:00"}, {"TukiE", "5"}}, "合算開始")
            Assert.Contains("合算処理が終了しました。", Alerts(s))
            ' April sums both insurers: 5 + 7 = 12 and 1 + 2 = 3.
            Assert.Equal("12,3", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', g0a005, g0a006) FROM getua0 WHERE hcd = 1 AND tuki = '2024-04-01'"))
            ' May has insurer 2 alone, so its 4 and 0 carry over unchanged.
            Assert.Equal("4,0", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', g0a005, g0a006) FROM getua0 WHERE hcd = 1 AND tuki = '2024-05-01'"))
        Finally
            ' Undoing the merge marks and the getua0 rows in Finally leaves insurer 1's monthly
            ' data as other tests expect it.
            SiteFixture.Execute("kl001", "UPDATE 保険者マスタ SET newhcd = NULL WHERE hcd IN (2, 3); DELETE FROM getua0;")
        End Try
    End Sub

    ''' <summary>The prefecture's output check of 未就学児 (未FMENU2) in 2025 ends, at 「チェック内容を表示しますか？」,
    ''' on HCD選択 with the insurers it checked and their marks; 確認 opens ERR様 for one, 終了 leads back.</summary>
    <Fact>
    Public Sub HcdChoice_ListsTheInsurersThePrefecturesCheckMarked_EndLeadsBackToTheOutput()
        ' These are 2025 rows in the prefecture's database: a status row with ﾌﾛｯﾋﾟｨＦ set, insurer
        ' 1's 様式2M without m013, and insurer 2's with a date.
        SiteFixture.Execute("kl000", "DELETE FROM 様式2M WHERE 年度 = '2025-01-01'; DELETE FROM 様式7M WHERE 年度 = '2025-01-01'; DELETE FROM 県集計保険者 WHERE nendo = '2025-01-01' AND div = 'M';" &
            "DELETE FROM 調状県Ｆ WHERE nendo = '2025-01-01' AND div = 'M'; INSERT INTO 調状県Ｆ (nendo, tcd, hcd, div, ﾌﾛｯﾋﾟｨＦ) VALUES ('2025-01-01', 13, 0, 'M', 1);" &
            "INSERT INTO 様式2M (年度, 都道府県番号, 保険者番号, m013, m019) VALUES ('2025-01-01', 13, 1, NULL, '一番市'), ('2025-01-01', 13, 2, '2025-07-31', '二番町');")
        Dim s As New WebClientSession()
        s.Get("KLKYO/Login.aspx")
        s.Post(New Dictionary(Of String, String) From {{"txtUser", "ken13"}, {"txtPswd", "pass13"}}, "btnLogin")
        ' The prefecture user opens 未就学児 through btnMishu for 2025, with no month chosen.
        s.Post(New Dictionary(Of String, String) From {{"dlNendo", "2025/01/01 0:00:00"}}, imageButton:="btnMishu")
        s.Post(Nothing, "集計保険者選択")
        ' ADD03 sent as Nothing leaves insurer 3 out of the sum, which is why the first Button2
        ' below has to answer the 集計 warning.
        s.Post(New Dictionary(Of String, String) From {{"ADD01", "on"}, {"ADD02", "on"}, {"ADD03", Nothing}}, "実行")
        s.Post(Nothing, "データ入出力")
        s.Post(Nothing, "事業月報保険者")
        s.Post(Nothing, "Button2")                   ' はい: 「全保険者での「集計」がされていませんが」 (insurer 3 is not chosen)
        s.Post(Nothing, "Button2")                   ' はい: 「未就学児均等割データの作成を行います。」
        s.Post(Nothing, "Button3")                   ' 処理 チェック処理: MCHECK
        ' MCHECK advances on its own timer. The loop waits a second before each Timer1 postback
        ' until the page leaves MCHECK, for at most 60 rounds.
        For i As Integer = 1 To 60
            If Not Uri.UnescapeDataString(s.Url.AbsolutePath).EndsWith("/MCHECK.aspx") Then Exit For
            Threading.Thread.Sleep(1000)
            s.Post(New Dictionary(Of String, String) From {{"__EVENTTARGET", "Timer1"}})
        Next
        s.Post(Nothing, "Button3")                   ' チェック表示: 「チェック内容を表示しますか？」
        s.Post(Nothing, "Button2")
        ' Only the two chosen insurers are listed, and the third row stays blank.
        Assert.Equal({"001", "002", ""}, {s.Value("HCD01"), s.Value("HCD02"), s.Value("HCD03")})
        ' Insurer 1, whose 様式2M row has no m013, is marked ×, and insurer 2 ○.
        Assert.Equal({"×", "○"}, {s.Value("ERR01"), s.Value("ERR02")})
        Assert.Equal("二番町", s.Value("HNM02"))

        ' 確認01 opens the error list for the insurer in row 01.
        s.Post(Nothing, "確認01")
        Assert.EndsWith("/ERR様.aspx", Uri.UnescapeDataString(s.Url.AbsolutePath))
        Assert.Equal({"様式第２", "×"}, {s.Value("様式001"), s.Value("正誤001")})
        s.Post(Nothing, "終了")
        ' The second 終了 leaves HCD選択 for the output menu, which keeps ERR確認処理 in 処理.
        s.Post(Nothing, "終了")
        Assert.EndsWith("/未FMENU2.aspx", Uri.UnescapeDataString(s.Url.AbsolutePath))
        Assert.Equal("ERR確認処理", s.Value("処理"))
    End Sub

    ''' <summary>実態調査削除 of insurer 1's 様式１: its row goes, its progress is recounted (更新/ﾁｪｯｸ off),
    ''' and insurer 2, whose data stays, keeps its print and completion.</summary>
    <Fact>
    Public Sub SurveyDelete_DeletesTheInsurersForm_RecountsTheProgressFromTheNewCounts()
        ' Two insurers each have a 様式１ row, a presence row and fully set progress.
        SiteFixture.Execute("kl001", "DELETE FROM jcy0101; DELETE FROM jcy0102; DELETE FROM 月年有無表 WHERE div = 3; DELETE FROM 状況F WHERE div = 'T';" &
            "INSERT INTO jcy0101 (nendo, tcd, hcd) VALUES ('2024-01-01', 13, 1), ('2024-01-01', 13, 2);" &
            "INSERT INTO 月年有無表 (nendo, tcd, hcd, div, flg01, total) VALUES ('2024-01-01', 13, 1, 3, 1, 1), ('2024-01-01', 13, 2, 3, 1, 1);" &
            "INSERT INTO 状況F (nendo, tcd, hcd, div, 更新f, ﾁｪｯｸf, 印刷f, 完了f, 印刷日付) VALUES ('2024-01-01', 13, 1, 'T', 1, 1, 1, 1, '2024-05-01'), ('2024-01-01', 13, 2, 'T', 1, 1, 1, 1, '2024-05-01');")
        Dim s = Hojyo("hoken001", "pass001")
        s.Post(Nothing, "実態調査削除")
        ' CHK_Y01 ticks 様式１ of the logged-in insurer.
        Tick(s, "CHK_Y01")
        s.Post(Nothing, "削除実行")
        Assert.Equal("実態調査データ削除が終了しました。", s.Value("MSG_STR"))
        ' Only insurer 1's row is deleted.
        Assert.Equal("2", SiteFixture.Scalar("kl001", "SELECT string_agg(hcd::text, ',') FROM jcy0101"))
        ' Its 更新f and ﾁｪｯｸf are turned off once its presence is counted again.
        Assert.Equal("0,0", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', 更新f, ﾁｪｯｸf) FROM 状況F WHERE div = 'T' AND hcd = 1"))
        ' Insurer 2, whose data stays, keeps its flags and its print date.
        Assert.Equal("1,1,2024-05-01", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', 印刷f, 完了f, 印刷日付) FROM 状況F WHERE div = 'T' AND hcd = 2"))
    End Sub

    <Fact>
    Public Sub SystemLock_HidesTheDeleteButtonsOfALockedPeriod()
        AddUser("lock004", "0", "2")
        ' This locks insurer 1's monthly report at 2024/06.
        SiteFixture.Execute("klkyo", "UPDATE klsyslock SET klget = 1, klget_ym = '2024/06' WHERE tcd = 13 AND hcd = 1;")
        Try
            Dim s = Hojyo("lock004", "p")
            s.Post(Nothing, "事業月報削除")
            ' With the period locked, the delete button is not rendered at all.
            Assert.DoesNotContain("name=""削除実行""", s.Html)
        Finally
            ' The unlock runs in Finally so the lock never carries over into other tests sharing
            ' klkyo.
            SiteFixture.Execute("klkyo", "UPDATE klsyslock SET klget = 0, klget_ym = NULL WHERE tcd = 13 AND hcd = 1;")
        End Try
        ' A fresh login after the unlock gets the button back, showing the lock was the cause.
        Dim t = Hojyo("lock004", "p")
        t.Post(Nothing, "事業月報削除")
        Assert.Contains("name=""削除実行""", t.Html)
    End Sub

    <Fact>
    Public Sub YearDelete_ForTheSelectedInsurers_RecountsTheirPresenceAndProgress()
        ' In kl000, insurers 2 and 3 are selected (sel 1) and insurer 1 is not. All three have A表
        ' rows, and only insurer 2 has a B表 row.
        SiteFixture.Execute("kl000", "UPDATE 保険者マスタ SET sel = CASE WHEN hcd IN (2, 3) THEN 1 ELSE 0 END; DELETE FROM nena0; DELETE FROM nenb0; DELETE FROM 月年有無表 WHERE div = 2; DELETE FROM 状況F WHERE div = 'N';" &
            "INSERT INTO nena0 (nendo, tcd, hcd) VALUES ('2024-01-01', 13, 1), ('2024-01-01', 13, 2), ('2024-01-01', 13, 3);" &
            "INSERT INTO nenb0 (nendo, tcd, hcd) VALUES ('2024-01-01', 13, 2);" &
            "INSERT INTO 月年有無表 (nendo, tcd, hcd, div, flg01, flg02, total) VALUES ('2024-01-01', 13, 2, 2, 1, 1, 2), ('2024-01-01', 13, 1, 2, 1, 0, 1);" &
            "INSERT INTO 状況F (nendo, tcd, hcd, div, 更新f, 印刷f, 完了f) VALUES ('2024-01-01', 13, 2, 'N', 1, 1, 1), ('2024-01-01', 13, 1, 'N', 1, 1, 1);")
        Try
            Dim s = Hojyo("ken13", "pass13")
            s.Post(Nothing, "事業年報削除")
            ' 複保 switches the screen to the selected insurers, shown as 複数保険者処理.
            Tick(s, "複保")
            Assert.Equal("複数保険者処理", s.Value("HNM"))
            ' CHK_Y01 is ticked while 複保 stays on in the same post.
            Tick(s, "CHK_Y01", New Dictionary(Of String, String) From {{"複保", "on"}})
            ' SYY and EYY are both 2024, which limits the delete to that year.
            s.Post(New Dictionary(Of String, String) From {{"複保", "on"}, {"CHK_Y01", "on"}, {"SYY", "2024"}, {"EYY", "2024"}}, "削除実行")
            Assert.Equal("削除処理 終了しました。", s.Value("MSG_STR"))
            ' Only the insurers marked SEL = 1 lose their A表; insurer 1 keeps it and its counts.
            Assert.Equal("1", SiteFixture.Scalar("kl000", "SELECT string_agg(hcd::text, ',') FROM nena0"))
            ' Insurer 2 loses A表 and keeps B表, so flg01 is 0, flg02 is 1 and total drops from 2 to
            ' 1.
            Assert.Equal("0,1,1,0", SiteFixture.Scalar("kl000", "SELECT concat_ws(',', flg01, flg02, total, 削除後total) FROM 月年有無表 WHERE div = 2 AND hcd = 2"))
            ' Insurer 1 is not selected and keeps its counts as inserted.
            Assert.Equal("1,0,1,0", SiteFixture.Scalar("kl000", "SELECT concat_ws(',', flg01, flg02, total, 削除後total) FROM 月年有無表 WHERE div = 2 AND hcd = 1"))
            ' Only the insurer whose data was deleted has its progress cleared.
            Assert.Equal("0,0", SiteFixture.Scalar("kl000", "SELECT concat_ws(',', 更新f, 印刷f) FROM 状況F WHERE div = 'N' AND hcd = 2"))
            Assert.Equal("1,1", SiteFixture.Scalar("kl000", "SELECT concat_ws(',', 更新f, 印刷f) FROM 状況F WHERE div = 'N' AND hcd = 1"))
        Finally
            ' Clearing sel for every insurer leaves no selection behind for other tests.
            SiteFixture.Execute("kl000", "UPDATE 保険者マスタ SET sel = 0;")
        End Try
    End Sub

    <Fact>
    Public Sub ResultsDelete_DeletesTheTickedFormsTable_RecountsTheResultTableAndProgress()
        SiteFixture.Execute("kl001", "DELETE FROM jisy041; DELETE FROM jisnb; DELETE FROM 実績有無表; DELETE FROM 状況F WHERE div = 'J';" &
            "INSERT INTO jisy041 (nendo, tcd, hcd) VALUES ('2024-01-01', 13, 1); INSERT INTO jisnb (nendo, tcd, hcd) VALUES ('2024-01-01', 13, 1);" &
            "INSERT INTO 実績有無表 (nendo, tcd, hcd, flg01, flg03, total) VALUES ('2024-01-01', 13, 1, 1, 1, 2);" &
            "INSERT INTO 状況F (nendo, tcd, hcd, div, 更新f, 印刷f, 完了f) VALUES ('2024-01-01', 13, 1, 'J', 1, 1, 1);")
        Dim s = Hojyo("hoken001", "pass001")
        s.Post(Nothing, "実績報告削除")
        Tick(s, "CHK_Y003")           ' 測定機関別年度集計票 (JISNB), the third check of JAN更新
        s.Post(Nothing, "削除実行")
        Assert.Contains("削除しました。", Alerts(s))
        ' Only jisnb is emptied, and jisy041 keeps its row.
        Assert.Equal("0,1", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', (SELECT count(*) FROM jisnb), (SELECT count(*) FROM jisy041))"))
        ' flg03 goes off and total drops from 2 to 1.
        Assert.Equal("1,0,1", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', flg01, flg03, total) FROM 実績有無表 WHERE hcd = 1"))
        ' 更新f stays 1, while 印刷f and 完了f go to 0.
        Assert.Equal("1,0,0", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', 更新f, 印刷f, 完了f) FROM 状況F WHERE div = 'J' AND hcd = 1"))
        ' The log entry names the form that was deleted.
        Assert.Equal("1", SiteFixture.Scalar("kl001", "SELECT count(*) FROM log情報 WHERE 業務 = '実績報告' AND 動作内容 = '削除処理（一括）測定機関別年度集計票'"))
    End Sub
    <Fact>
    Public Sub HealthWorkDelete_DeletesTheTickedPart_RecountsThePresenceTable_Logs()
        SiteFixture.Execute("kl001", "DELETE FROM 様式30; DELETE FROM 事業有無表; DELETE FROM 調log情報;" &
            "INSERT INTO 様式30 (年度, 都道府県番号, 保険者番号, 区分) VALUES ('2024-01-01', 13, 1, 1), ('2024-01-01', 13, 1, 2);" &
            "INSERT INTO 事業有無表 (nendo, tcd, hcd, flg01, flg02, total) VALUES ('2024-01-01', 13, 1, 1, 1, 2);")
        Dim s = Hojyo("hoken001", "pass001")
        s.Post(Nothing, "保健事業削除")
        Tick(s, "Y30_01")             ' 様式３０(その１): 様式30 with 区分 1
        s.Post(Nothing, "削除実行")
        Assert.Contains("削除しました。", Alerts(s))
        ' Only the 区分 1 row is deleted, and 区分 2 stays.
        Assert.Equal("2", SiteFixture.Scalar("kl001", "SELECT string_agg(区分::text, ',') FROM 様式30"))
        ' The recount reads every form by 区分 (様式K included): 区分 2 is left, one form in all.
        Assert.Equal("0,1,1", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', flg01, flg02, total) FROM 事業有無表 WHERE hcd = 1"))
        ' This delete logs to 調log情報.
        Assert.Equal("1", SiteFixture.Scalar("kl001", "SELECT count(*) FROM 調log情報 WHERE 業務 = '保健事業' AND 動作内容 = '削除処理（一括）'"))
    End Sub

    ''' <summary>保険者マスタ (H-MNT): 行挿入 with the first row ticked opens a blank first row and moves the insurers down one.</summary>
    <Fact>
    Public Sub InsurerMaster_InsertsARowAboveTheFirst()
        Dim s = Hojyo("hoken001", "pass001")
        s.Post(Nothing, "保険者マスタ")
        ' DEL01 is the tick of row 01, and 行挿入 places a blank row above the ticked one.
        s.Post(New Dictionary(Of String, String) From {{"DEL01", "on"}}, "行挿入")
        ' The three insurers shift down one row, and the new first row is empty.
        Assert.Equal({"", "001", "002", "003"}, {s.Value("HCD01"), s.Value("HCD02"), s.Value("HCD03"), s.Value("HCD04")})
    End Sub

    ''' <summary>入力制御調交: with a 様式第２ table lacking its row the 様式第２ boxes are greyed, and 登録 leaves the flags
    ''' that the other 様式第２ tables hold.</summary>
    <Fact>
    Public Sub InputControl_SaveLeavesTheFlagsOfTheGreyedForms()
        ' 様式2h has insurer 1's row with all three flags set. 様式22h is emptied so that it has no
        ' row.
        SiteFixture.Execute("kl001", "DELETE FROM 様式2h; DELETE FROM 様式22h; INSERT INTO 様式2h (年度, 都道府県番号, 保険者番号, 入力フラグ, 入力フラグ２, 入力フラグ３) VALUES ('2024-01-01', 13, 1, 1, 1, 1);")
        Dim s = Hojyo("hoken001", "pass001")
        s.Post(Nothing, "入力制御調交")
        ' FlagR1C1 is greyed because 様式22h has no row.
        Assert.True(s.IsDisabled("FlagR1C1"))
        s.Post(Nothing, "登録ボタン")
        Assert.EndsWith("/補助MENU.aspx", Uri.UnescapeDataString(s.Url.AbsolutePath))
        ' The save leaves 様式2h's three flags at 1.
        Assert.Equal("1,1,1", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', 入力フラグ, 入力フラグ２, 入力フラグ３) FROM 様式2h"))
    End Sub

    ''' <summary>別添２削除 by the prefecture for one insurer (300) clears that insurer's progress (状況F DIV 'K') and no other's.</summary>
    <Fact>
    Public Sub Annex2Delete_ClearsTheProgressOfTheChosenInsurerOnly()
        ' Insurer 300 is added to the master, with a henkt02 row and K progress rows for insurers
        ' 300 and 1.
        SiteFixture.Execute("kl000", "DELETE FROM 保険者マスタ WHERE hcd = 300; INSERT INTO 保険者マスタ (tcd, hcd, hnm) VALUES (13, 300, '三百組合'); DELETE FROM henkt02; DELETE FROM 状況F WHERE div = 'K';" &
            "INSERT INTO henkt02 (nendo, tcd, hcd) VALUES ('2024-01-01', 13, 300);" &
            "INSERT INTO 状況F (nendo, tcd, hcd, div, 更新f) VALUES ('2024-01-01', 13, 300, 'K', 1), ('2024-01-01', 13, 1, 'K', 1);")
        Try
            Dim s As New WebClientSession()
            s.Get("KLKYO/Login.aspx")
            s.Post(New Dictionary(Of String, String) From {{"txtUser", "ken13"}, {"txtPswd", "pass13"}}, "btnLogin")
            ' dlHokensya "300" makes insurer 300 the one the prefecture works on.
            s.Post(New Dictionary(Of String, String) From {{"dlNendo", "2024/01/01 0:00:00"}, {"dlNen", "2024/01/01 0:00:00"}, {"dlTuki", "4"}, {"dlHokensya", "300"}},
                   imageButton:="btnHojyo")
            s.Post(Nothing, "別添２削除")
            Tick(s, "CHK_JISB2")
            Tick(s, "CHK_B2DEL_H", New Dictionary(Of String, String) From {{"CHK_JISB2", "on"}})
            s.Post(Nothing, "削除実行")
            Assert.Equal("別添２データ削除処理が終了しました。", s.Value("MSG_STR"))
            ' henkt02 is emptied, and only insurer 1's K status row remains.
            Assert.Equal("0,1", SiteFixture.Scalar("kl000", "SELECT concat_ws(',', (SELECT count(*) FROM henkt02), (SELECT string_agg(hcd::text, ',') FROM 状況F WHERE div = 'K'))"))
        Finally
            ' Removing insurer 300 and the K rows in Finally leaves the master as other tests
            ' expect it.
            SiteFixture.Execute("kl000", "DELETE FROM 保険者マスタ WHERE hcd = 300; DELETE FROM 状況F WHERE div = 'K';")
        End Try
    End Sub

    ''' <summary>給付率 (給付率2): 終了 saves the typed rate into 基礎率; a rate that is not a number is refused: the box goes back to 0 and the page stays.</summary>
    <Fact>
    Public Sub Rates_SavesTheTypedRate_RefusesANonNumber()
        Dim s = Hojyo("hoken001", "pass001")
        s.Post(Nothing, "給付率")
        ' "1e5" is refused, so the box goes back to 0 and the page stays.
        s.Post(New Dictionary(Of String, String) From {{"率01", "1e5"}}, "終了")
        Assert.Equal("0", s.Value("率01"))
        ' 0.5 is accepted, and 終了 then returns to the menu.
        s.Post(New Dictionary(Of String, String) From {{"率01", "0.5"}}, "終了")
        Assert.EndsWith("/補助MENU.aspx", Uri.UnescapeDataString(s.Url.AbsolutePath))
        ' The stored 率 reads back as 0.5 with nine decimals.
        Assert.Equal("0.500000000", SiteFixture.Scalar("kl001", "SELECT 率 FROM 基礎率 WHERE 年度 = '2024-01-01' AND 区分コード = 1"))
    End Sub

    ''' <summary>賦課限度額 (賦課限度画): 登録終了 saves the typed limit into 賦課限度額表; an amount too long for a number is refused: the box goes back to 0 and the page stays.</summary>
    <Fact>
    Public Sub Limits_SavesTheTypedLimit_RefusesANonNumber()
        ' One limit row at 0 gives the screen a row to show and to save into.
        SiteFixture.Execute("kl001", "DELETE FROM 賦課限度額表; INSERT INTO 賦課限度額表 (nendo, div, 限度額) VALUES ('2024-01-01', 1, 0);")
        Dim s = Hojyo("hoken001", "pass001")
        s.Post(Nothing, "賦課限度額")
        ' An overlong amount is refused, so the box goes back to 0.
        s.Post(New Dictionary(Of String, String) From {{"限度額01", "100000000000000000000000000000"}}, "登録終了")
        Assert.Equal("0", s.Value("限度額01"))
        ' A thousands separator is accepted: "650,000" is saved as 650000.
        s.Post(New Dictionary(Of String, String) From {{"限度額01", "650,000"}}, "登録終了")
        Assert.EndsWith("/補助MENU.aspx", Uri.UnescapeDataString(s.Url.AbsolutePath))
        Assert.Equal("650000", SiteFixture.Scalar("kl001", "SELECT 限度額 FROM 賦課限度額表 WHERE div = 1"))
    End Sub
End Class
