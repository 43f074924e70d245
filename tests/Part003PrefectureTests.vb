''' <summary>
''' 003_TELVENIA (産前産後) at the prefecture (ken13, working in kl000): its menu 産menu3 from KLMENU, the
''' insurers' entry through 保険者処理, the choice of insurers to sum, the summary and its print (産繰印),
''' the national exchange (産FMENU2) and the reading of the insurers' reports (産FMENU1, NET読選), each run
''' as a user would.
''' </summary>
<Collection("Site")>
Public Class Part003PrefectureTests

    Private Shared Function Q(sql As String) As String
        Return SiteFixture.Scalar("kl000", sql)
    End Function

    ''' <summary>Starts 産前産後 from KLMENU for 2024 (ken13 logs in first).</summary>
    Private Shared Sub Sanzen(s As WebClientSession)
        Dim nendo = s.Options("dlNendo").First(Function(o) o.Value.StartsWith("2024/01/01")).Value
        s.Post(Part003Tests.F("dlNendo", nendo), imageButton:="btnSanzen")
    End Sub

    Private Shared Function Start() As WebClientSession
        Dim s As New WebClientSession()
        s.Get("KLKYO/Login.aspx")
        s.Post(Part003Tests.F("txtUser", "ken13", "txtPswd", "pass13"), "btnLogin")
        Sanzen(s)
        Return s
    End Function

    ''' <summary>No 産前産後 forms at the prefecture yet, no insurer chosen to sum, no status row.</summary>
    Private Shared Sub Forms()
        SiteFixture.Execute("kl000", "DELETE FROM 繰入金額S; DELETE FROM 様式2S; DELETE FROM 様式7S; DELETE FROM 県集計保険者 WHERE div = 'S'; DELETE FROM 調状県Ｆ WHERE div = 'S';")
    End Sub

    <Fact>
    Public Sub Prefecture_EntersTwoInsurers_SumsTheChosen_ThePrintShowsTheSums()
        Forms()
        Dim s = Start()
        Assert.EndsWith("/産menu3.aspx", Part003Tests.PathOf(s))
        For Each x In {New With {.Hcd = "1", .Hnm = "一番市", .S011 = "10", .S021 = "1"}, New With {.Hcd = "2", .Hnm = "二番町", .S011 = "300", .S021 = "40"}}
            s.Post(Part003Tests.F("HCD", x.Hcd), "保険者処理")
            Assert.EndsWith("/産menu1.aspx", Part003Tests.PathOf(s))
            Assert.Equal(x.Hnm, s.Value("HNM"))
            s.Post(Part003Tests.F("処理", "処理2"), "様繰入")
            s.Post(Part003Tests.F("S011", x.S011, "S021", x.S021), "登録ボタン")
            s.Post(Nothing, "戻るボタン")
            s.Post(Nothing, "終了")
            Sanzen(s)
        Next

        s.Post(Nothing, "集計保険者選択")
        Assert.EndsWith("/産集計選択.aspx", Part003Tests.PathOf(s))
        s.Post(Part003Tests.F("ADD$2", Nothing), "実行")                 'every insurer starts chosen: 三番村 unchecked
        Assert.EndsWith("/産menu3.aspx", Part003Tests.PathOf(s))
        Assert.Equal("1,1,0", Q("SELECT string_agg(集計sel01::text, ',' ORDER BY hcd) FROM 県集計保険者 WHERE div = 'S'"))

        s.Post(Part003Tests.F("処理", "処理1"), "県01")
        Assert.Contains("集計処理が完了しました。", s.Html)
        Assert.Equal("1,1,1,0,", Q("SELECT 集計Ｆ || ',' || 印刷Ｆ || ',' || ﾌﾛｯﾋﾟｨＦ || ',' || 完了Ｆ || ',' || COALESCE(印刷日付::text, '') FROM 調状県Ｆ WHERE div = 'S' AND hcd = 0"))
        s.Post(Part003Tests.F("処理", "処理2"), "県01")
        Assert.Contains("SPRINT.aspx?P=SK", s.Html)
        Assert.Equal("1", Q("SELECT count(*) FROM 調状県Ｆ WHERE div = 'S' AND hcd = 0 AND 印刷日付 = CURRENT_DATE"))
        s.Get("SPRINT.aspx?P=SK")
        s.Post(Nothing)
        Assert.Equal({"一番市", "二番町"}, SiteFixture.PdfCells(s.Bytes, "hm1_hnm"))
        Assert.Equal({"10.00", "300.00"}, SiteFixture.PdfCells(s.Bytes, "tb1_s023"))
        Assert.Equal({"310.00", "310.00"}, SiteFixture.PdfCells(s.Bytes, "tb2_s123"))   '10 + 300
        Assert.Equal({"41.00", "41.00"}, SiteFixture.PdfCells(s.Bytes, "tb2_s124"))     '1 + 40
        Assert.Equal({"1", "1"}, SiteFixture.PdfCells(s.Bytes, "jm1_印刷f"))
    End Sub

    <Fact>
    Public Sub Sum_BeforeAnyChoiceOfInsurers_SumsThemAll()
        Forms()
        SiteFixture.Execute("kl000", "INSERT INTO 繰入金額S (年度, 都道府県番号, 保険者番号, s011) VALUES ('2024-01-01', 13, 1, 1), ('2024-01-01', 13, 2, 20), ('2024-01-01', 13, 3, 300);")
        Dim s = Start()
        s.Post(Part003Tests.F("処理", "処理1"), "県01")
        Assert.Contains("集計処理が完了しました。", s.Html)
        Assert.Equal("1,2,3", Q("SELECT string_agg(保険者番号::text, ',' ORDER BY 保険者番号) FROM 繰入金額表S"))
        Assert.Equal("321.00", Q("SELECT s123 FROM 繰入金額計S"))
    End Sub

    <Fact>
    Public Sub Exchange_Fmenu2PacksTheChosenInsurersForTheNation_TheUploadRestoresThem()
        Forms()
        SiteFixture.Execute("kl000", "INSERT INTO 繰入金額S (年度, 都道府県番号, 保険者番号, s011, s021) VALUES ('2024-01-01', 13, 1, 7, 3), ('2024-01-01', 13, 2, 5, 0);" &
            "INSERT INTO 県集計保険者 (nendo, tcd, hcd, div, 集計sel01) VALUES ('2024-01-01', 13, 1, 'S', 1), ('2024-01-01', 13, 2, 'S', 0);")
        Dim s = Start()
        s.Post(Part003Tests.F("処理", "処理1"), "県01")
        SiteFixture.Execute("kl000", "UPDATE 繰入金額S SET s012 = NULL WHERE 保険者番号 = 1;")   'a blank numeric cell in CS00100.KEN
        s.Post(Nothing, "データ入出力")
        Assert.EndsWith("/産FMENU2.aspx", Part003Tests.PathOf(s))
        Dim html = s.Html
        s.Post(Part003Tests.F("入出", "入出1"), "事業月報保険者")
        Dim lzh = s.Bytes
        Assert.Equal("-lh", Encoding.ASCII.GetString(lzh, 2, 3))

        SiteFixture.Execute("kl000", "DELETE FROM 繰入金額S; DELETE FROM 繰入金額表S; DELETE FROM 繰入金額計S;")
        s.Html = html
        s.PostFile(Part003Tests.F("入出", "入出2"), "FileUp県", "CS202413.lzh", lzh, "事業月報保険者")
        Assert.Equal("「産前産後」データ入力処理が完了しました。", s.Value("MSG_STR"))
        Assert.Equal("1:7.00,", Q("SELECT string_agg(保険者番号 || ':' || s011 || ',' || COALESCE(s012::text, ''), ';') FROM 繰入金額S"))
        Assert.Equal("1:7.00,3.00", Q("SELECT string_agg(保険者番号 || ':' || s023 || ',' || s024, ';') FROM 繰入金額表S"))
        Assert.Equal("0:7.00,3.00", Q("SELECT string_agg(保険者番号 || ':' || s123 || ',' || s124, ';') FROM 繰入金額計S"))
    End Sub

    ''' <summary>
    ''' Insurers 1 and 2 each report their forms through their own 産FMENU1 (都道府県へ報告); the prefecture's
    ''' 読込 (運用 2, which 産menu3 sets) lists their archives in NET読選, and the two chosen are joined and
    ''' read by HK実行中 in mode 2: the forms arrive, the prefecture's status row is reset and the
    ''' archives move from UpPath to CompPath.
    ''' </summary>
    <Fact>
    Public Sub Import_TwoInsurersReport_ThePrefectureReadsTheChosenArchives()
        Forms()
        SiteFixture.Execute("kl000", "UPDATE 運用環境 SET system = 1; DELETE FROM 調状県Ｆ WHERE div = 'S';" &
            "INSERT INTO 調状県Ｆ (nendo, tcd, hcd, div, 集計Ｆ, 完了Ｆ) VALUES ('2024-01-01', 13, 0, 'S', 1, 1)")
        For Each x In {New With {.Hcd = 1, .S011 = 7}, New With {.Hcd = 2, .S011 = 5}}
            SiteFixture.Execute("kl00" & x.Hcd, $"DELETE FROM 繰入金額S WHERE 保険者番号 = {x.Hcd}; DELETE FROM 産様式選択表 WHERE hcd = {x.Hcd};" &
                $"INSERT INTO 繰入金額S (年度, 都道府県番号, 保険者番号, s011) VALUES ('2024-01-01', 13, {x.Hcd}, {x.S011})")
            Dim i As New WebClientSession()
            i.Get("KLKYO/Login.aspx")
            i.Post(Part003Tests.F("txtUser", "hoken00" & x.Hcd, "txtPswd", "pass00" & x.Hcd), "btnLogin")
            Sanzen(i)
            i.Post(Part003Tests.F("処理", "処理4"), "様繰入")
            i.Post(Nothing, "データ入出力")
            i.Post(Nothing, "事業月報保険者")
            i.Post(Nothing, "Button2")
            i.Post(Nothing, "Button3")
            Assert.Equal("県への報告を行いました。", i.Value("MSG_STR"))
        Next

        Dim s = Start()
        s.Post(Part003Tests.F("HCD", "1"), "保険者処理")
        s.Post(Nothing, "データ入出力")
        s.Post(Nothing, "市町村読込実行")
        Assert.Equal("001有,002有", s.Value("HCD101") & s.Value("圧縮有無101") & "," & s.Value("HCD102") & s.Value("圧縮有無102"))
        s.Post(Part003Tests.F("読込Ｆ101", "on", "読込Ｆ102", "on"), "実行ボタン")
        s.Post(Nothing, "Button3")
        For i As Integer = 1 To 60
            If Not Part003Tests.PathOf(s).EndsWith("/HK実行中.aspx") Then Exit For
            s.Post(Part003Tests.F("__EVENTTARGET", "Timer1"))
            Threading.Thread.Sleep(1000)
        Next
        Assert.Equal("「産前産後」データ入力処理が完了しました。", s.Value("MSG_STR"))
        Assert.Equal("1:7.00,2:5.00", Q("SELECT string_agg(保険者番号 || ':' || s011, ',' ORDER BY 保険者番号) FROM 繰入金額S"))
        Assert.Equal("0,0", Q("SELECT 集計Ｆ || ',' || 完了Ｆ FROM 調状県Ｆ WHERE div = 'S'"))
        For Each lzh In {"chs130012024.lzh", "chs130022024.lzh"}
            Assert.False(File.Exists(Path.Combine(SiteFixture.RunDir, "up", lzh)), lzh)
            Assert.True(File.Exists(Path.Combine(SiteFixture.RunDir, "comp", lzh)), lzh)
        Next
    End Sub

    ''' <summary>At the prefecture's 読込: an upload not named as a report is refused; a report uploaded and left
    ''' with 中断 on NET読選 is gone from UpPath; with no archive chosen, 実行 comes back asking for an insurer, and
    ''' the report uploaded and left unticked stays in UpPath when 産FMENU1 is opened again.</summary>
    <Fact>
    Public Sub ImportRule_AWronglyNamedUploadIsRefused_OneLeftWithStopIsRemoved_NothingChosenAsksForAnInsurer()
        Dim s = Start()
        s.Post(Part003Tests.F("HCD", "1"), "保険者処理")
        s.Post(Nothing, "データ入出力")
        s.PostFile(Nothing, "FileUp市", "CS2413001.lzh", {0}, "市町村読込実行")
        Assert.Equal("正しいファイルを選択して下さい。", s.Value("MSG_STR"))
        Assert.False(File.Exists(Path.Combine(SiteFixture.RunDir, "up", "CS2413001.lzh")))
        s.PostFile(Nothing, "FileUp市", "chs130032024.lzh", {0}, "市町村読込実行")
        Assert.Equal("003有", s.Value("HCD103") & s.Value("圧縮有無103"))
        s.Post(Nothing, "中断ボタン")
        Assert.False(File.Exists(Path.Combine(SiteFixture.RunDir, "up", "chs130032024.lzh")))
        s.PostFile(Nothing, "FileUp市", "chs130032024.lzh", {0}, "市町村読込実行")
        s.Post(Part003Tests.F("読込Ｆ101", Nothing, "読込Ｆ102", Nothing, "読込Ｆ103", Nothing), "実行ボタン")
        s.Post(Nothing, "Button3")
        Assert.EndsWith("/産FMENU1.aspx", Part003Tests.PathOf(s))
        Assert.Equal("保険者を選択して下さい。", s.Value("MSG_STR"))
        s.Post(Nothing, "終了")
        s.Post(Nothing, "データ入出力")
        Assert.True(File.Exists(Path.Combine(SiteFixture.RunDir, "up", "chs130032024.lzh")))
        File.Delete(Path.Combine(SiteFixture.RunDir, "up", "chs130032024.lzh"))
    End Sub
End Class
