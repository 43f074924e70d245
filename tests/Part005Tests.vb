''' <summary>005_ALLANEX's 実態調査 (JC) screens, reached from the portal's 総括 (year 2024, prefecture 13).</summary>
<Collection("Site")>
Public Class Part005Tests

    Private Const Year As String = "2024"

    ''' <summary>Logs in and presses KLMENU's 総括 for the year 2024: JCMENU2.</summary>
    Private Shared Function JcMenu(user As String, pass As String) As WebClientSession
        Dim s As New WebClientSession()
        s.Get("KLKYO/Login.aspx")
        s.Post(New Dictionary(Of String, String) From {{"txtUser", user}, {"txtPswd", pass}}, "btnLogin")
        Dim nendo = s.Options("dlNendo").First(Function(o) o.Value.StartsWith(Year & "/01/01")).Value
        s.Post(New Dictionary(Of String, String) From {{"dlNendo", nendo}}, imageButton:="btnJit")
        Assert.Equal("/ALLANEX" & Year & "/JCMENU2.aspx", s.Url.AbsolutePath)
        Return s
    End Function

    ''' <summary>One line of a JC file as FPDCLASSjc.JC01FW reads it: the year, the name, TCD at 50, HCD
    ''' at 52, 51 seven-digit figures from 57 (100, 101, ...) and four twelve-digit ones from 414.</summary>
    Private Shared Function JcFile(nen As String, hcd As String) As Byte()
        ' The layout is counted in characters: a 4-character year plus the name padded to 46 puts
        ' "13" at 50, the three-digit hcd at 52 and two spaces at 55, so the figures start at 57.
        ' 51 figures of 7 characters end at 57 + 357 = 414, where the four 12-digit ones begin. In
        ' code page 932 the three kanji of the name take two bytes each.
        Dim line = nen & "一番市".PadRight(46) & "13" & hcd & "  "
        For k = 0 To 50
            ' Gives "0000100" up to "0000150". The load test expects j0147 to take the first of
            ' these, 100.
            line &= (100 + k).ToString("0000000")
        Next
        For k = 0 To 3
            ' Gives 1000000 to 1000003, each padded to 12 digits. The load test expects j0116 to
            ' take the first, 1000000.
            line &= (1000000 + k).ToString("000000000000")
        Next
        ' Code page 932 is Shift-JIS, and each file holds one CRLF-ended line.
        Return Encoding.GetEncoding(932).GetBytes(line & vbCrLf)
    End Function

    ''' <summary>
    ''' Takes alternate name and value pairs. A repeated name keeps its last value, and an odd count
    ''' fails on the missing value.
    ''' </summary>
    Private Shared Function Fields(ParamArray pairs As String()) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i = 0 To pairs.Length - 1 Step 2
            d(pairs(i)) = pairs(i + 1)
        Next
        Return d
    End Function

    ''' <summary>JcFDMENU1: uploads the file (and moreFiles, chosen with it in the one box) with 実行,
    ''' answers the YesNo popup's 「はい」 (Button4): 態読込選.</summary>
    Private Shared Sub Upload(s As WebClientSession, name As String, content As Byte(), Optional moreFiles As IDictionary(Of String, Byte()) = Nothing)
        ' The extra files go in the same post and the same file box as the main one, under the
        ' 事業月報保険者 button.
        s.PostFile(Nothing, "FileUp県", name, content, "事業月報保険者", moreFiles)
        ' Checks that the confirmation popup is the one for the data load before answering it.
        Assert.Equal("「実態調査」データ入力処理を行います。", s.Value("YesNoMes"))
        s.Post(Nothing, "Button4")
    End Sub

    ''' <summary>Insurer 1's JC figures for 2024, its 有無 flag and a completed, printed status.</summary>
    Private Shared Sub SeedJc()
        ' Empties the JC tables and every div 3 / 'T' row, then seeds only insurer 13/1. Its
        ' status row has every flag at 1 and a print stamp of 06-01 10:20:30, which the menu test
        ' reads back as "6月1日 10:20:30".
        SiteFixture.Execute("kl001", "DELETE FROM jcy0101; DELETE FROM jcy0102; DELETE FROM 月年有無表 WHERE div = 3; DELETE FROM 状況F WHERE div = 'T';" &
            $"INSERT INTO jcy0101 (nendo, tcd, hcd, j0116) VALUES ('{Year}-01-01', 13, 1, 500);" &
            $"INSERT INTO jcy0102 (nendo, tcd, hcd, j0147) VALUES ('{Year}-01-01', 13, 1, 700);" &
            $"INSERT INTO 月年有無表 (nendo, tcd, hcd, div, flg01) VALUES ('{Year}-01-01', 13, 1, 3, 1);" &
            "INSERT INTO 状況F (nendo, tcd, hcd, div, 前処理f, 画面f, 更新f, ﾁｪｯｸf, 印刷f, ﾌﾛｯﾋﾟｨf, 完了f, 印刷日付, 印刷時間) " &
            $"VALUES ('{Year}-01-01', 13, 1, 'T', 1, 1, 1, 1, 1, 1, 1, '{Year}-06-01', '10:20:30');")
    End Sub

    <Fact>
    Public Sub JcMenu_ShowsTheInsurersStatus_SendsToLoginWithoutSession_EndReturnsToMenu()
        SeedJc()
        Dim s = JcMenu("hoken001", "pass001")
        Assert.Equal("一番市", s.Value("HNAME"))
        Assert.Equal("有", s.Value("有無Y01B"))
        Assert.Equal("▼", s.Value("矢01"))
        Assert.Contains("6月1日 10:20:30", s.Value("印刷日時"))

        ' A second session that never logged in is sent to the login page with mode=timeout.
        Dim other As New WebClientSession()
        other.Get("ALLANEX" & Year & "/JCMENU2.aspx")
        Assert.Equal("/KLKYO/login.aspx?mode=timeout", other.Url.PathAndQuery)

        ' 終了 leaves JCMENU2 for the portal menu.
        s.Post(Nothing, "終了")
        Assert.EndsWith("/KLKYO/KLMENU.aspx", s.Url.AbsolutePath)
    End Sub

    <Fact>
    Public Sub DataLoad_ReadsTwoInsurersFilesOfOnePostIntoTheTablesAndMovesThem_RefusesAnotherYear()
        ' Clears the tables and log情報 in kl000, so the counts and aggregates below see only what
        ' this test loads.
        SiteFixture.Execute("kl000", "DELETE FROM jcy0101; DELETE FROM jcy0102; DELETE FROM 月年有無表 WHERE div = 3; DELETE FROM 状況F WHERE div = 'T'; DELETE FROM log情報;")
        ' Emptied first so that the load list shows only this test's uploads.
        Dim up = Path.Combine(SiteFixture.RunDir, "up")
        For Each f In Directory.GetFiles(up)
            File.Delete(f)
        Next
        Dim s = JcMenu("ken13", "pass13")
        s.Post(Nothing, "データ入出力")

        ' A file dated 2023 is refused for the 2024 menu: the message appears and no row is
        ' listed, so HCD101 is empty.
        Upload(s, "KJ_R05001_HS.txt", JcFile("2023", "001"))
        Assert.Equal("年度または都道府県番号の違う報告データが有ります。" & vbCrLf & "ログ情報を確認してください。", s.Value("MSG_STR"))
        Assert.Equal("", s.Value("HCD101"))
        s.Post(Nothing, "読込中止")

        ' Two insurers' files sent in one post.
        Upload(s, "KJ_R06001_HS.txt", JcFile(Year, "001"), New Dictionary(Of String, Byte()) From {{"KJ_R06002_HS.txt", JcFile(Year, "002")}})
        ' Sorted because the list follows the folder's order, not the hcd.
        Assert.Equal({"001 一番市", "002 二番町"}, {s.Value("HCD101") & " " & s.Value("HNM101"), s.Value("HCD102") & " " & s.Value("HNM102")}.OrderBy(Function(x) x).ToArray())
        s.Post(Fields("SEL101", "on", "SEL102", "on"), "読込開始")
        Assert.Equal("読込処理", s.Value("処理"))
        ' Answers the 読込処理 confirmation that 読込開始 raised.
        s.Post(Nothing, "Button3")
        Assert.Equal("「実態調査」データ入力処理が完了しました。", s.Value("MSG_STR"))

        ' j0116 takes the first twelve-digit figure of each file.
        Assert.Equal("1:1000000 2:1000000", SiteFixture.Scalar("kl000", $"SELECT string_agg(hcd || ':' || j0116, ' ' ORDER BY hcd) FROM jcy0101 WHERE nendo = '{Year}-01-01' AND tcd = 13"))
        ' j0147 takes the first seven-digit figure.
        Assert.Equal("1:100 2:100", SiteFixture.Scalar("kl000", $"SELECT string_agg(hcd || ':' || j0147, ' ' ORDER BY hcd) FROM jcy0102 WHERE nendo = '{Year}-01-01' AND tcd = 13"))
        Assert.Equal("1:1 2:1", SiteFixture.Scalar("kl000", $"SELECT string_agg(hcd || ':' || 完了f, ' ' ORDER BY hcd) FROM 状況F WHERE nendo = '{Year}-01-01' AND div = 'T'"))
        Assert.Equal("1:1 2:1", SiteFixture.Scalar("kl000", $"SELECT string_agg(hcd || ':' || flg01, ' ' ORDER BY hcd) FROM 月年有無表 WHERE nendo = '{Year}-01-01' AND div = 3"))
        ' Exactly one normal-end entry for the two files. At least one year-mismatch entry is left
        ' by the refused 2023 upload.
        Assert.Equal("1", SiteFixture.Scalar("kl000", "SELECT count(*) FROM log情報 WHERE 動作内容 = 'データ入力処理（正常終了）'"))
        Assert.NotEqual("0", SiteFixture.Scalar("kl000", "SELECT count(*) FROM log情報 WHERE 動作内容 = 'データ入力：年度違い:KJ_R05001_HS.txt'"))
        ' Each loaded file is moved from up into comp.
        For Each name In {"KJ_R06001_HS.txt", "KJ_R06002_HS.txt"}
            Assert.True(File.Exists(Path.Combine(SiteFixture.RunDir, "comp", name)))
            Assert.False(File.Exists(Path.Combine(up, name)))
        Next
    End Sub

    ''' <summary>態読込選 lists the files in the order the folder gives them, 60 a page: 次頁 and 前頁 go by
    ''' list position, so the two pages hold every file once and 前頁 brings the first page back.</summary>
    <Fact>
    Public Sub DataLoadList_PagesThroughMoreThan60Files()
        Dim up = Path.Combine(SiteFixture.RunDir, "up")
        Dim clear = Sub()
                        For Each f In Directory.GetFiles(up)
                            File.Delete(f)
                        Next
                    End Sub
        clear()
        Try
            Dim s = JcMenu("ken13", "pass13")
            s.Post(Nothing, "データ入出力")
            ' Range(2, 69) is 002 to 070, so with 001 there are 70 files, 10 more than a page.
            Dim more = Enumerable.Range(2, 69).ToDictionary(Function(n) "KJ_R06" & n.ToString("000") & "_HS.txt", Function(n) JcFile(Year, n.ToString("000")))
            Upload(s, "KJ_R06001_HS.txt", JcFile(Year, "001"), more)
            ' Reads HCD101 to HCD320, three columns of 20 giving 60 slots, and skips the empty
            ' ones.
            Dim shown = Function() (From x In {1, 2, 3} From y In Enumerable.Range(1, 20) Select s.Value("HCD" & x & y.ToString("00"))).Where(Function(h) h <> "").ToList()
            Dim page1 = shown()
            s.Post(Nothing, "次頁")
            Dim page2 = shown()
            ' The sorted union being 001 to 070 proves that each file is on exactly one page.
            Assert.Equal(Enumerable.Range(1, 70).Select(Function(n) n.ToString("000")), page1.Concat(page2).OrderBy(Function(h) h))
            s.Post(Nothing, "前頁")
            Assert.Equal(page1, shown())
        Finally
            clear()
        End Try
    End Sub

    ''' <summary>JTPRINT as the browser runs it: the page's script posts it back to ?subdisp=true.</summary>
    Private Shared Sub JtPrint(s As WebClientSession)
        ' The client runs no script, so the rewrite below does what the page's script would.
        s.Get("JTPRINT.aspx?P=J")
        ' Asserting the script first keeps the rewritten action tied to the one the page really
        ' sets.
        Assert.Contains("form1.action = ""JTPRINT.aspx?subdisp=true""", s.Html)
        s.Html = s.Html.Replace("action=""JTPRINT.aspx?P=J""", "action=""JTPRINT.aspx?subdisp=true""")
        s.Post(Nothing)
    End Sub

    <Fact>
    Public Sub Print_SendsTheMergedPdfOfTheInsurer_RecordsItsDate_NoRowsGiveTheMessage()
        SeedJc()
        Dim s = JcMenu("hoken001", "pass001")
        s.Post(Nothing, "Y01B")
        Assert.Contains("window.open('JTPRINT.aspx?P=J'", s.Html)
        JtPrint(s)
        Assert.Equal("application/pdf", s.ContentType)
        ' The PDF is served from /pdf under a Pdfg001 name and also written to the run's pdf
        ' folder.
        Assert.StartsWith("/pdf/Pdfg001", s.Url.AbsolutePath)
        Assert.True(File.Exists(Path.Combine(SiteFixture.RunDir, "pdf", Path.GetFileName(s.Url.AbsolutePath))))
        Assert.Equal({"一番市"}, SiteFixture.PdfCells(s.Bytes, "hm1_hnm"))
        Assert.Equal({"500"}, SiteFixture.PdfCells(s.Bytes, "tb1_j0116"))
        Assert.Equal({"700"}, SiteFixture.PdfCells(s.Bytes, "tb2_j0147"))
        ' Reloading the menu shows the print stamp moved from the seeded 06-01 to today.
        s.Get("/ALLANEX" & Year & "/JCMENU2.aspx")
        Assert.Contains(Date.Today.ToString("M月d日 "), s.Value("印刷日時"))

        s = JcMenu("hoken001", "pass001")
        ' Switching to insurer 002, which SeedJc gave no rows, makes JTPRINT answer with the
        ' no-data message instead of a PDF.
        s.Post(Fields("HCD", "002"))
        Assert.Equal("二番町", s.Value("HNAME"))
        JtPrint(s)
        Assert.Contains("印刷データが有りません。", s.Html)
    End Sub

    <Fact>
    Public Sub ProgressAndReportPages_SendPdfs()
        SeedJc()
        Dim s = JcMenu("hoken001", "pass001")
        s.Post(Nothing, "進行状況確認")
        Assert.Contains("window.open('進行状況JIT.aspx'", s.Html)
        s.Get("進行状況JIT.aspx")
        ' Compared lower-cased, so the header's case does not matter.
        Assert.Equal("application/pdf", s.ContentType.ToLowerInvariant())
        Assert.Equal({"一番市"}, SiteFixture.PdfCells(s.Bytes, "hm1_hnm"))
        Assert.Equal({"10:20:30"}, SiteFixture.PdfCells(s.Bytes, "tb1_印刷時間"))
        s.Get("JC01印.aspx")
        Assert.Equal("application/pdf", s.ContentType.ToLowerInvariant())
        Assert.Equal({"500"}, SiteFixture.PdfCells(s.Bytes, "tb1_j0116"))
        Assert.Equal({"700"}, SiteFixture.PdfCells(s.Bytes, "tb2_j0147"))
    End Sub

    <Fact>
    Public Sub MultiSelect_Lists66APage_StoresTheTicks_ReturnsToTheMenu()
        ' Adds insurers 101 to 170 for prefecture 13 and clears every tick.
        SiteFixture.Execute("kl000", "DELETE FROM 保険者マスタ WHERE hcd > 100; UPDATE 保険者マスタ SET sel = 0;" &
                            "INSERT INTO 保険者マスタ (tcd, hcd, hnm) SELECT 13, n, '保険者' || n FROM generate_series(101, 170) AS n;")
        Try
            Dim s = JcMenu("ken13", "pass13")
            ' Posting __EVENTTARGET acts as the checkbox's auto-postback, which sets 複保 before the
            ' button is pressed.
            s.Post(Fields("複保", "on", "__EVENTTARGET", "複保"))
            s.Post(Fields("複保", "on"), "複数保険者設定")
            ' Unescaped because the kanji page name arrives percent-encoded.
            Assert.EndsWith("/複数選択.aspx", Uri.UnescapeDataString(s.Url.AbsolutePath))
            Assert.Equal("001", s.Value("HCD01"))
            ' Row 66 being 163 means the three insurers below 101 come first, followed by 101 to
            ' 163 (3 + 63 = 66).
            Assert.Equal("163", s.Value("HCD66"))
            Assert.True(s.Html.IndexOf("id=""HNM01""") < s.Html.IndexOf("id=""SEL02"""), "one row an insurer")
            s.Post(Fields("SEL02", "on"), "次頁")
            ' Page 2 holds 164 to 170, seven rows, so row 8 is empty.
            Assert.Equal("164", s.Value("HCD01"))
            Assert.Equal("", s.Value("HCD08"))
            ' Ticks 164 on page 2, after 002 was ticked on page 1.
            s.Post(Fields("SEL01", "on"), "終了")
            Assert.EndsWith("/JCMENU2.aspx", s.Url.AbsolutePath)
            Assert.Contains("checked=""checked""", Regex.Match(s.Html, "<input[^>]*id=""複保""[^>]*>").Value)
            ' Ticks from both pages are stored in sel, and no others.
            Assert.Equal("2,164", SiteFixture.Scalar("kl000", "SELECT string_agg(hcd::text, ',' ORDER BY hcd) FROM 保険者マスタ WHERE sel = 1"))
        Finally
            ' Removes the added insurers and clears every tick, even if an assertion failed.
            SiteFixture.Execute("kl000", "DELETE FROM 保険者マスタ WHERE hcd > 100; UPDATE 保険者マスタ SET sel = 0;")
        End Try
    End Sub

    ''' <summary>Another part's menu keeps its own Param_Struct in the session; 複数選択 reads its fields.</summary>
    <Fact>
    Public Sub MultiSelect_OpenedFromAnotherPartsMenu_ReadsThatPartsParam()
        SiteFixture.Execute("kl000", "UPDATE 保険者マスタ SET sel = 0;")
        Dim s As New WebClientSession()
        s.Get("KLKYO/Login.aspx")
        s.Post(New Dictionary(Of String, String) From {{"txtUser", "ken13"}, {"txtPswd", "pass13"}}, "btnLogin")
        Dim nendo = s.Options("dlNendo").First(Function(o) o.Value.StartsWith(Year & "/01/01")).Value
        ' btnMishu leads to the ELNORIX menus rather than ALLANEX.
        s.Post(Fields("dlNendo", nendo), imageButton:="btnMishu")
        s.Post(Nothing, "保険者処理")
        s.Post(Fields("複保", "on", "__EVENTTARGET", "複保"))
        s.Post(Fields("複保", "on"), "複数保険者設定")
        Assert.Equal("/ELNORIX" & Year & "/複数選択.aspx", Uri.UnescapeDataString(s.Url.AbsolutePath))
        Assert.Equal("三番村", s.Value("HNM03"))
        s.Post(Fields("SEL03", "on"), "終了")
        Assert.Equal("/ELNORIX" & Year & "/未menu2.aspx", Uri.UnescapeDataString(s.Url.AbsolutePath))
        ' Only insurer 3, ticked on this page, is stored.
        Assert.Equal("3", SiteFixture.Scalar("kl000", "SELECT string_agg(hcd::text, ',') FROM 保険者マスタ WHERE sel = 1"))
    End Sub

    ''' <summary>KLSYSLOCK: an insurer locked for ALLANEX from a year on gets no データ入出力 (users with opt3 1/2).</summary>
    <Fact>
    Public Sub SystemLock_HidesTheDataButtonForTheLockedYears()
        Try
            ' Sets hoken001's opt3 to '1' and locks insurer 13/1 with allanex_ym '2099'. With
            ' these, the 2024 menu must lack the data button.
            SiteFixture.Execute("klkyo", "UPDATE kluser SET opt3 = '1' WHERE id = 'hoken001'; UPDATE klsyslock SET allanex = 1, allanex_ym = '2099' WHERE tcd = 13 AND hcd = 1;")
            Assert.DoesNotContain("id=""データ入出力""", JcMenu("hoken001", "pass001").Html)
            ' With allanex_ym '2020' the button is shown again.
            SiteFixture.Execute("klkyo", "UPDATE klsyslock SET allanex_ym = '2020' WHERE tcd = 13 AND hcd = 1;")
            Assert.Contains("id=""データ入出力""", JcMenu("hoken001", "pass001").Html)
        Finally
            ' Restores the user and the lock row whatever the assertions did.
            SiteFixture.Execute("klkyo", "UPDATE kluser SET opt3 = '0' WHERE id = 'hoken001'; UPDATE klsyslock SET allanex = 0, allanex_ym = NULL WHERE tcd = 13 AND hcd = 1;")
        End Try
    End Sub
End Class
