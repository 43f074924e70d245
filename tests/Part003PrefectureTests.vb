''' <summary>
''' 003_TELVENIA (産前産後) at the prefecture (ken13, working in kl000): its menu 産menu3 from KLMENU, the
''' insurers' entry through 保険者処理, the choice of insurers to sum, the summary and its print (産繰印),
''' and the national exchange (産FMENU2), each run as a user would.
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
        Assert.Equal("1:7.00", Q("SELECT string_agg(保険者番号 || ':' || s011, ',') FROM 繰入金額S"))
        Assert.Equal("1:7.00,3.00", Q("SELECT string_agg(保険者番号 || ':' || s023 || ',' || s024, ';') FROM 繰入金額表S"))
        Assert.Equal("0:7.00,3.00", Q("SELECT string_agg(保険者番号 || ':' || s123 || ',' || s124, ';') FROM 繰入金額計S"))
    End Sub
End Class
