''' <summary>
''' 002_ELNORIX (未就学児): each job of the part run from the portal as a user would, then the check,
''' update and summary rules they rest on. Insurer 1 works in kl001, the prefecture (ken13) in kl000.
''' </summary>
<Collection("Site")>
Public Class Part002Tests

    Private Shared Function F(ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            ' Assigning through the indexer instead of calling Add means a name given twice keeps
            ' its last value rather than throwing.
            d(pairs(i)) = pairs(i + 1)
        Next
        Return d
    End Function

    ''' <summary>
    ''' The path is percent-decoded so Japanese page names such as 未menu1.aspx can be compared
    ''' directly with EndsWith.
    ''' </summary>
    Private Shared Function PathOf(s As WebClientSession) As String
        Return Uri.UnescapeDataString(s.Url.AbsolutePath)
    End Function

    ''' <summary>Logs in and starts 未就学児 from KLMENU for 令和6年度 (未menu1, or 未menu3 for the prefecture).</summary>
    Private Shared Function Start(user As String, pass As String) As WebClientSession
        Dim s As New WebClientSession()
        s.Get("KLKYO/Login.aspx")
        s.Post(F("txtUser", user, "txtPswd", pass), "btnLogin")
        ' Takes the dlNendo option whose value starts with 2024/01/01 instead of spelling out the
        ' full value. First throws if the list offers no such year.
        Dim nendo = s.Options("dlNendo").First(Function(o) o.Value.StartsWith("2024/01/01")).Value
        s.Post(F("dlNendo", nendo), imageButton:="btnMishu")
        Return s
    End Function

    ''' <summary>Posts the page's timer until the page moves on (MCHECK, MSUMM, HK実行中 run their job on a task).</summary>
    Private Shared Sub Tick(s As WebClientSession, page As String)
        ' Up to 60 timer posts, one second apart, so about a minute. If the page still has not
        ' moved on, it returns quietly and the caller's next path or value assertion is what
        ' fails.
        For i As Integer = 1 To 60
            If Not PathOf(s).EndsWith(page) Then Return
            ' Posting with __EVENTTARGET set to Timer1 is the postback the page's own timer would
            ' make.
            s.Post(F("__EVENTTARGET", "Timer1"))
            Threading.Thread.Sleep(1000)
        Next
    End Sub

    ''' <summary>The window the page opens (MPRINT), as the browser runs it: requested, then posted back once by
    ''' its script; gives the PDF it sends. The page that opened it stays as it was.</summary>
    Private Shared Function Printed(s As WebClientSession) As Byte()
        ' The opener's Html and Url are kept so they can be put back after the print window has
        ' replaced them.
        Dim page = s.Html, url = s.Url
        s.Get(Regex.Match(page, "window\.open\('([^']*)'").Groups(1).Value)
        ' One bare postback, as the window's script makes, is what sends the PDF.
        s.Post(Nothing)
        Assert.Equal("application/pdf", s.ContentType)
        Dim pdf = s.Bytes
        s.Html = page
        s.Url = url
        Return pdf
    End Function

    Private Shared Function Q(db As String, sql As String) As String
        Return SiteFixture.Scalar(db, sql)
    End Function

    ''' <summary>Insurer 1's three forms for 2024 as entered, its status ready for the check.</summary>
    Private Shared Sub Forms(m036 As Integer)
        SiteFixture.Execute("kl001", "DELETE FROM 繰入金額 WHERE 保険者番号 = 1; DELETE FROM 様式2M WHERE 保険者番号 = 1; DELETE FROM 様式7M WHERE 保険者番号 = 1; DELETE FROM cherr WHERE hcd = 1;" &
            "INSERT INTO 繰入金額 (年度, 都道府県番号, 保険者番号, m011, m012, m013, m014, m021, m022, m023, m024) VALUES ('2024-01-01', 13, 1, 100, 50, 30, 20, 10, 5, 3, 2);" &
            "INSERT INTO 様式2M (年度, 都道府県番号, 保険者番号, m013, m019) VALUES ('2024-01-01', 13, 1, '2024-07-31', '一番市');" &
            "INSERT INTO 様式7M (年度, 都道府県番号, 保険者番号, m013, m019, m031, m036) VALUES ('2024-01-01', 13, 1, '2024-07-31', '一番市', '2024-08-31', " & m036 & ");" &
            "DELETE FROM 調状況Ｆ WHERE hcd = 1 AND div = 'M';" &
            "INSERT INTO 調状況Ｆ (nendo, tcd, hcd, div, 選択Ｆ, 画面Ｆ, 更新Ｆ, ﾁｪｯｸＦ) VALUES ('2024-01-01', 13, 1, 'M', 1, 1, 1, 1);")
    End Sub

    <Fact>
    Public Sub Menus_OpenWithStatus_TimeoutWithoutCookie_EndReturnsToKlmenu()
        Dim s = Start("hoken001", "pass001")
        Assert.EndsWith("/未menu1.aspx", PathOf(s))
        Assert.Equal("東京都", s.Value("TNM"))
        Assert.Equal("一番市", s.Value("HNM"))
        SiteFixture.Execute("kl001", "UPDATE 調状況Ｆ SET 報告日付 = '2024-05-01' WHERE hcd = 1 AND div = 'M'")
        s.Get("未menu1.aspx")
        Assert.Equal("報告済 2024/05/01 ", s.Value("lbl報告"))
        s.Post(Nothing, "終了")
        Assert.EndsWith("/KLKYO/KLMENU.aspx", PathOf(s))

        Assert.EndsWith("/未menu3.aspx", PathOf(Start("ken13", "pass13")))

        ' A fresh session has no login cookie, so the menu sends it on with only ?mode=timeout as
        ' its query.
        Dim anon As New WebClientSession()
        anon.Get("ELNORIX/未menu1.aspx")
        Assert.Equal("?mode=timeout", anon.Url.Query)
    End Sub

    <Fact>
    Public Sub Entry_SavesTheFormsWithTheirTotals_TransferCopiesFrom繰入金額()
        SiteFixture.Execute("kl001", "DELETE FROM 繰入金額 WHERE 保険者番号 = 1; DELETE FROM 様式7M WHERE 保険者番号 = 1;")
        Dim s = Start("hoken001", "pass001")
        s.Post(F("処理区分", "処理2"), "様繰入")
        Assert.EndsWith("/未繰入金額画.aspx", PathOf(s))
        s.Post(F("M011", "100", "M012", "50", "M013", "30", "M014", "20", "M021", "10", "M022", "5", "M023", "3", "M024", "2"), "登録ボタン")
        Assert.Contains("入力したデータを登録しました。", s.Html)
        ' The expected m015 of 200 is 100 + 50 + 30 + 20. The next four values match each 01x
        ' amount less its 02x amount: 100 − 10, 50 − 5, 30 − 3, 20 − 2.
        Assert.Equal("200,90,45,27,18,90", SiteFixture.Scalar("kl001", "SELECT m015 || ',' || m031 || ',' || m032 || ',' || m033 || ',' || m034 || ',' || m035 FROM 繰入金額 WHERE 保険者番号 = 1"))
        ' An amount too long for a number is refused like any other non-number: the box goes back to 0, with the warning.
        s.Post(F("M011", "100000000000000000000000000000"), "登録ボタン")
        Assert.Contains("入力内容を確認して下さい。", s.Html)
        ' The refused box is shown as 0 after the warning, not as the text that was typed.
        Assert.Equal("0", s.Value("M011"))

        s.Post(Nothing, "戻るボタン")
        s.Post(F("処理区分", "処理2"), "様07")
        Assert.EndsWith("/未07画.aspx", PathOf(s))
        s.Post(Nothing, "転記ボタン")
        Assert.Equal("90", s.Value("M036"))
        s.Post(F("M013", "2024/07/31", "M031", "2024/08/31"), "登録ボタン")
        ' m037 of 0 matches m035 less m036 (90 − 90).
        Assert.Equal("180,90,90,0", Q("kl001", "SELECT m034 || ',' || m035 || ',' || m036 || ',' || m037 FROM 様式7M WHERE 保険者番号 = 1"))
        s.Post(F("M036", "100000000000000000000000000000"), "登録ボタン")
        Assert.Contains("入力内容を確認して下さい。", s.Html)
        Assert.Equal("0", s.Value("M036"))
    End Sub

    <Fact>
    Public Sub Check_WritesCherr_Err様ListsIt_Ksck1MarksTheCheckDone()
        Forms(90)
        Dim s = Start("hoken001", "pass001")
        ' 処理3 with 一括処理 runs the check on MCHECK. Tick waits for that to finish, and the run lands
        ' on the error list ERR様.
        s.Post(F("処理区分", "処理3"), "一括処理")
        Tick(s, "/MCHECK.aspx")
        Assert.EndsWith("/ERR様.aspx", PathOf(s))
        Assert.Equal("様式第７", s.Value("様式002"))
        Assert.Equal("5", Q("kl001", "SELECT count(*) FROM cherr WHERE hcd = 1"))
        s.Post(Nothing, "終了")
        ' Ending the error list leads to KSCK1, where the check can be marked complete.
        Assert.EndsWith("/KSCK1.aspx", PathOf(s))
        s.Post(F("チェック完了", "on"), "終了")
        ' Ticking チェック完了 sets the print and floppy flags to 1 and clears ﾁｪｯｸ未Ｆ, because this data
        ' leaves no errors.
        Assert.Equal("1,1,0", Q("kl001", "SELECT 印刷Ｆ || ',' || ﾌﾛｯﾋﾟｨＦ || ',' || ﾁｪｯｸ未Ｆ FROM 調状況Ｆ WHERE hcd = 1 AND div = 'M'"))
    End Sub

    <Fact>
    Public Sub ErrorList_DetailPrintsTheFormsChecks_AllErrorsPrintsOnlyTheMarkedOnes()
        ' With m036 at 80, 10 is left over, so EM07003 is the one check marked ×.
        Forms(80)
        Dim s = Start("hoken001", "pass001")
        s.Post(F("処理区分", "処理3"), "一括処理")
        Tick(s, "/MCHECK.aspx")
        s.Post(Nothing, "詳細002")
        Assert.Equal({"EM07001", "EM07002", "EM07003", "EM07004"}, SiteFixture.PdfCells(Printed(s), "tb1_errcd"))
        s.Post(Nothing, "全エラー2")
        Assert.Equal({"EM07003"}, SiteFixture.PdfCells(Printed(s), "tb1_errcd"))
    End Sub

    <Fact>
    Public Sub Report_Fmenu1HandsTheChmArchiveItWroteToThePrefecture()
        Forms(90)
        SiteFixture.Execute("kl001", "UPDATE 調状況Ｆ SET 印刷Ｆ = 1, ﾌﾛｯﾋﾟｨＦ = 1 WHERE hcd = 1 AND div = 'M'")
        Dim reported = Path.Combine(SiteFixture.RunDir, "up", "chm130012024.lzh")
        File.Delete(reported)
        Dim s = Start("hoken001", "pass001")
        s.Post(Nothing, "データ入出力")
        s.Post(F("出力先", "出力先2"), "事業月報保険者")
        s.Post(Nothing, "Button2")
        Dim page = s.Html
        s.Post(Nothing, "Button3")
        Dim lzh = s.Bytes
        ' In an LHA archive, bytes 2 to 6 of the first header hold the method id, so "-lh5-"
        ' confirms the download is an LHA archive.
        Assert.Equal("-lh5-", Encoding.ASCII.GetString(lzh, 2, 5))

        s.Html = page
        s.PostFile(F("処理", ""), "FileUp市", "chm130012024.lzh", lzh, "報告ボタン")
        Assert.Equal("県への報告を行いました。", s.Value("MSG_STR"))
        Assert.Equal(lzh, File.ReadAllBytes(reported))
        Assert.Equal("t", Q("kl001", "SELECT 報告日付 = current_date FROM 調状況Ｆ WHERE hcd = 1 AND div = 'M'"))
    End Sub

    <Fact>
    Public Sub Print_MprintMergesTheFormsIntoOnePdf()
        Forms(90)
        Dim s = Start("hoken001", "pass001")
        s.Post(F("処理区分", "処理4"), "一括処理")
        s.Get("MPRINT.aspx?P=M")
        s.Post(Nothing)
        Assert.Equal("application/pdf", s.ContentType)
        Assert.Equal("%PDF", Encoding.ASCII.GetString(s.Bytes, 0, 4))
        ' [^s] keeps /Type /Pages, the page-tree node, out of the count. That leaves one match per
        ' page: three, for the three forms Forms writes.
        Assert.Equal(3, Regex.Matches(Encoding.ASCII.GetString(s.Bytes), "/Type\s*/Page[^s]").Count)
        Assert.Equal("1", Q("kl001", "SELECT 印刷Ｆ FROM 調状況Ｆ WHERE hcd = 1 AND div = 'M'"))
    End Sub

    <Fact>
    Public Sub Csv_DownloadsTheShiftJisFile()
        Forms(90)
        Dim s = Start("hoken001", "pass001")
        s.Post(F("処理区分", "処理5"), "様繰入")
        Assert.Equal("出力処理", s.Value("処理"))
        Assert.Contains("document.getElementById(""Button3"").click();", s.Html)
        s.Post(Nothing, "Button3")
        Assert.Equal("ダウンロード", s.Value("処理"))
        s.Post(Nothing, "Button3")
        ' Code page 932 is the Windows form of Shift_JIS. Splitting on CRLF or LF with empty
        ' entries removed makes lines(1) the first data row whichever line ending is used.
        Dim lines = Encoding.GetEncoding(932).GetString(s.Bytes).Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.StartsWith("""年度"",""都道府県番号"",""市町村番号"",""市町村名"",""#011""", lines(0))
        Assert.Equal("""令和06年度"",13,001,""一番市"",100,50,30,20,0,10,5,3,2,0,0,0,0,0", lines(1))
    End Sub

    <Fact>
    Public Sub Exchange_Fmenu1PacksTheLzh_TheUploadedLzhIsImportedThroughNet読選AndHk実行中()
        Forms(90)
        SiteFixture.Execute("kl001", "UPDATE 調状況Ｆ SET 印刷Ｆ = 1, ﾌﾛｯﾋﾟｨＦ = 1 WHERE hcd = 1 AND div = 'M'")
        Dim s = Start("hoken001", "pass001")
        s.Post(Nothing, "データ入出力")
        s.Post(F("出力先", "出力先2"), "事業月報保険者")
        s.Post(Nothing, "Button2")
        Assert.Equal("chm130012024.lzh", s.Value("DWNAME"))
        s.Post(Nothing, "Button3")
        Dim lzh = s.Bytes
        Assert.Equal("-lh5-", Encoding.ASCII.GetString(lzh, 2, 5))

        SiteFixture.Execute("kl001", "DELETE FROM 様式2M WHERE 保険者番号 = 1")
        s.Get("未FMENU1.aspx")
        ' Choosing 入出2 posts back by itself, turning the page to the import side.
        s.Post(F("入出", "入出2", "__EVENTTARGET", "入出2"))
        s.PostFile(Nothing, "FileUp市", "chm130012024.lzh", lzh, "事業月報保険者")
        s.Post(Nothing, "Button4")
        Assert.Equal("有", s.Value("圧縮有無101"))
        s.Post(F("読込Ｆ101", "on"), "実行ボタン")
        s.Post(Nothing, "Button3")
        s.Post(Nothing, "Button3")
        ' The import runs on HK実行中; Tick waits until that page moves on to show its message.
        Tick(s, "/HK実行中.aspx")
        Assert.Equal("「未就学児均等割」データ入力処理が完了しました。", s.Value("MSG_STR"))
        Assert.Equal("2024-07-31", Q("kl001", "SELECT m013 FROM 様式2M WHERE 保険者番号 = 1"))
    End Sub

    <Fact>
    Public Sub Exchange_Fmenu2PacksThePrefecturesLzhAfterTheCheck_TheUploadedLzhIsReadBack()
        ' These rows are in the prefecture's database kl000, with ﾌﾛｯﾋﾟｨＦ set on the prefecture's
        ' status row before the export.
        SiteFixture.Execute("kl000", "DELETE FROM 様式2M; DELETE FROM 様式7M; DELETE FROM 繰入金額;" &
            "INSERT INTO 繰入金額 (年度, 都道府県番号, 保険者番号, m011, m015) VALUES ('2024-01-01', 13, 1, 100, 200);" &
            "DELETE FROM 県集計保険者 WHERE div = 'M';" &
            "DELETE FROM 調状県Ｆ WHERE div = 'M'; INSERT INTO 調状県Ｆ (nendo, tcd, hcd, div, ﾌﾛｯﾋﾟｨＦ) VALUES ('2024-01-01', 13, 0, 'M', 1);" &
            "INSERT INTO 様式2M (年度, 都道府県番号, 保険者番号, m013, m019) VALUES ('2024-01-01', 13, 1, '2024-07-31', '一番市');")
        Dim k = Start("ken13", "pass13")
        k.Post(Nothing, "データ入出力")
        k.Post(Nothing, "事業月報保険者")
        k.Post(Nothing, "Button2")
        k.Post(Nothing, "Button3")
        Tick(k, "/MCHECK.aspx")
        k.Post(Nothing, "Button3")
        k.Post(Nothing, "Button2")
        ' Button3 is pressed for as long as the page still says 出力処理, so the loop ends only once
        ' the page turns to the download.
        While k.Value("処理") = "出力処理"
            k.Post(Nothing, "Button3")
        End While
        Assert.Equal("CM202413.lzh", k.Value("DWNAME"))
        k.Post(Nothing, "Button3")
        Dim lzh = k.Bytes
        ' Only "-lh" is checked, so any LHA method id passes.
        Assert.Equal("-lh", Encoding.ASCII.GetString(lzh, 2, 3))

        SiteFixture.Execute("kl000", "DELETE FROM 様式2M")
        k.Get("未FMENU2.aspx")
        ' The prefecture's exchange page has no insurer upload field; its upload goes through
        ' FileUp県.
        Assert.DoesNotContain("name=""FileUp市""", k.Html)
        k.Post(F("入出", "入出2", "__EVENTTARGET", "入出2"))
        k.PostFile(Nothing, "FileUp県", "CM202413.lzh", lzh, "事業月報保険者")
        k.Post(Nothing, "Button2")
        k.Post(Nothing, "Button3")
        Assert.Equal("「未就学児均等割」データ入力処理が完了しました。", k.Value("MSG_STR"))
        Assert.Equal("2024-07-31", Q("kl000", "SELECT m013 FROM 様式2M WHERE 保険者番号 = 1"))
    End Sub

    <Fact>
    Public Sub Prefecture_StoresTheInsurersToSum_MsummSumsOnlyThem()
        SiteFixture.Execute("kl000", "DELETE FROM 繰入金額; DELETE FROM 県集計保険者;" &
            "INSERT INTO 繰入金額 (年度, 都道府県番号, 保険者番号, m011, m015, m035) VALUES ('2024-01-01', 13, 1, 100, 200, 90), ('2024-01-01', 13, 2, 10, 40, 20), ('2024-01-01', 13, 3, 1, 4, 2);")
        Dim s = Start("ken13", "pass13")
        s.Post(Nothing, "集計保険者選択")
        Assert.EndsWith("/未集計選択.aspx", PathOf(s))
        Assert.Equal("二番町", s.Value("HNM02"))
        Assert.Matches("<tr>.*""ADD02"".*""HCD02"".*""HNM02"".*""SEN02"".*""JOU02"".*</tr>", s.Html)
        s.Post(F("ADD02", Nothing))
        Assert.Equal("", s.Value("SEN02"))
        s.Post(Nothing, "実行")
        Assert.EndsWith("/未menu3.aspx", PathOf(s))
        ' 集計sel01 reads 1,0,1 in hcd order, so insurer 2 is the one left out of the sum.
        Assert.Equal("1,0,1", Q("kl000", "SELECT string_agg(集計sel01::text, ',' ORDER BY hcd) FROM 県集計保険者 WHERE div = 'M'"))

        s.Post(F("処理", "処理1"), "県01")
        Tick(s, "/MSUMM.aspx")
        Assert.Equal("1,3", Q("kl000", "SELECT string_agg(保険者番号::text, ',' ORDER BY 保険者番号) FROM 繰入金額表"))
        ' Only insurers 1 and 3 are summed: m011 gives 100 + 1 = 101, m015 gives 200 + 4 = 204,
        ' and m035 gives 90 + 2 = 92. Insurer 2's 10, 40 and 20 are left out.
        Assert.Equal("101,204,92", Q("kl000", "SELECT m123 || ',' || m135 || ',' || m136 FROM 繰入金額計"))
    End Sub

    <Fact>
    Public Sub Prefecture_ChecksTheInsurersChosenIn複数選択_Ksck2MarksOnlyThemDone()
        ' Insurer 1's m036 of 80 leaves an amount over and insurer 2's 90 does not. Insurer 3 gets
        ' a status row but is never chosen, so its row should stay untouched.
        SiteFixture.Execute("kl000", "UPDATE 保険者マスタ SET sel = 0; DELETE FROM 繰入金額; DELETE FROM 様式2M; DELETE FROM 様式7M; DELETE FROM 調状況Ｆ WHERE div = 'M';" &
            "INSERT INTO 繰入金額 (年度, 都道府県番号, 保険者番号, m011, m012, m013, m014, m021, m022, m023, m024) SELECT '2024-01-01', 13, n, 100, 50, 30, 20, 10, 5, 3, 2 FROM generate_series(1, 2) n;" &
            "INSERT INTO 様式2M (年度, 都道府県番号, 保険者番号, m013, m019) SELECT '2024-01-01', 13, n, '2024-07-31', 'x' FROM generate_series(1, 2) n;" &
            "INSERT INTO 様式7M (年度, 都道府県番号, 保険者番号, m013, m019, m031, m036) VALUES ('2024-01-01', 13, 1, '2024-07-31', 'x', '2024-08-31', 80), ('2024-01-01', 13, 2, '2024-07-31', 'x', '2024-08-31', 90);" &
            "INSERT INTO 調状況Ｆ (nendo, tcd, hcd, div) SELECT '2024-01-01', 13, n, 'M' FROM generate_series(1, 3) n;")
        ' sel in 保険者マスタ is set by the 複数選択 screen. The Finally clears it so later tests do not see
        ' insurers 1 and 2 still chosen.
        Try
            Dim s = Start("ken13", "pass13")
            s.Post(Nothing, "保険者処理")
            s.Post(F("複保", "on", "__EVENTTARGET", "複保"))
            s.Post(Nothing, "複数保険者設定")
            s.Post(F("SEL01", "on", "SEL02", "on"), "終了")
            s.Post(F("処理区分", "処理3", "__EVENTTARGET", "処理3"))
            s.Post(Nothing, "一括処理")
            Tick(s, "/MCHECK.aspx")
            Assert.Equal("×,○", s.Value("ERR01") & "," & s.Value("ERR02"))
            s.Post(Nothing, "終了")
            Assert.EndsWith("/KSCK2.aspx", PathOf(s))
            s.Post(F("チェック完了", "on"), "終了")
            Assert.EndsWith("/未MENU2.aspx", PathOf(s))
            ' Insurer 1 keeps ﾁｪｯｸ未Ｆ at 1 because of its error, while insurer 2 clears it. Insurer
            ' 3 is unchanged, and its NULL date compares as f under IS NOT DISTINCT FROM.
            Assert.Equal("1,1,1,1,1,t;2,1,1,1,0,t;3,0,0,0,0,f", Q("kl000", "SELECT string_agg(concat_ws(',', hcd, 印刷Ｆ, ﾌﾛｯﾋﾟｨＦ, 完了Ｆ, ﾁｪｯｸ未Ｆ, ﾁｪｯｸ日付 IS NOT DISTINCT FROM current_date), ';' ORDER BY hcd) FROM 調状況Ｆ WHERE div = 'M'"))
        Finally
            SiteFixture.Execute("kl000", "UPDATE 保険者マスタ SET sel = 0;")
        End Try
    End Sub

    <Fact>
    Public Sub CheckRule_M037NotZeroIsMarkedAndLeavesTheCheckUndone()
        Forms(80)
        Dim s = Start("hoken001", "pass001")
        s.Post(F("処理区分", "処理3"), "一括処理")
        Tick(s, "/MCHECK.aspx")
        ' 左辺 is 10, that is 90 from the transfer less the 80 entered as m036.
        Assert.Equal("10,×", Q("kl001", "SELECT 左辺 || ',' || 正誤 FROM cherr WHERE hcd = 1 AND errcd = 'EM07003'"))
        s.Post(Nothing, "終了")
        s.Post(F("チェック完了", "on"), "終了")
        ' Even with チェック完了 ticked, ﾁｪｯｸ未Ｆ stays 1 while an error remains.
        Assert.Equal("1", Q("kl001", "SELECT ﾁｪｯｸ未Ｆ FROM 調状況Ｆ WHERE hcd = 1 AND div = 'M'"))
    End Sub

    <Fact>
    Public Sub UpdateRule_ASaveOverAnotherUsersSaveIsRefused()
        SiteFixture.Execute("kl001", "DELETE FROM 繰入金額 WHERE 保険者番号 = 1")
        Dim a = Start("hoken001", "pass001")
        a.Post(F("処理区分", "処理2"), "様繰入")
        Dim b = Start("hoken001", "pass001")
        b.Post(F("処理区分", "処理2"), "様繰入")
        b.Post(F("M011", "7"), "登録ボタン")
        a.Post(F("M011", "9"), "登録ボタン")
        Assert.Contains("他のユーザが処理しました。", a.Html)
        Assert.Equal("7", Q("kl001", "SELECT m011 FROM 繰入金額 WHERE 保険者番号 = 1"))
    End Sub

    <Fact>
    Public Sub Entry_AYenSignedAmountSavesAsItsNumber()
        SiteFixture.Execute("kl001", "DELETE FROM 繰入金額 WHERE 保険者番号 = 1")
        Dim s = Start("hoken001", "pass001")
        s.Post(F("処理区分", "処理2"), "様繰入")
        ' The yen sign and the thousands comma are dropped, so 1000 is stored as a plain number.
        s.Post(F("M011", "￥1,000"), "登録ボタン")
        Assert.Contains("入力したデータを登録しました。", s.Html)
        Assert.Equal("1000", Q("kl001", "SELECT m011 FROM 繰入金額 WHERE 保険者番号 = 1"))
    End Sub
End Class
