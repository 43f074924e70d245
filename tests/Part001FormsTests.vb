''' <summary>001_LANRITRA (保険基盤安定): the insurer menu, choosing forms, entry, check, print, CSV and KSCK1,
''' then the check (ClsCheck) and update (ClsKousin) rules those jobs rest on.</summary>
<Collection("Site")>
Public Class Part001FormsTests

    Private Const Key As String = "nendo = '2024-01-01' AND tcd = 13 AND hcd = 1"
    Private Const FormKey As String = "年度 = '2024-01-01' AND 都道府県番号 = 13 AND 保険者番号 = 1"
    Private Const Menu As String = "/LANRITRA2024/基menu1.aspx"

    ''' <summary>Logs in, picks 令和6年度 on KLMENU and presses 保険基盤 (btnKiban).</summary>
    Private Shared Function Kiban(Optional user As String = "hoken001", Optional pass As String = "pass001") As WebClientSession
        Dim s As New WebClientSession()
        s.Get("KLKYO/Login.aspx")
        s.Post(New Dictionary(Of String, String) From {{"txtUser", user}, {"txtPswd", pass}}, "btnLogin")
        s.Post(New Dictionary(Of String, String) From {{"dlNendo", "2024/01/01 0:00:00"}}, imageButton:="btnKiban")
        Return s
    End Function

    ''' <summary>Picks 処理n on the menu (the radio posts back by itself).</summary>
    Private Shared Sub Shori(s As WebClientSession, n As Integer)
        s.Post(New Dictionary(Of String, String) From {{"処理区分", "処理" & n}, {"__EVENTTARGET", "処理" & n}})
    End Sub

    ''' <summary>From the menu: 処理2 and the form's button, onto the entry screen.</summary>
    Private Shared Sub OpenForm(s As WebClientSession, button As String)
        Shori(s, 2)
        s.Post(Nothing, button)
    End Sub

    Private Shared Function Page(s As WebClientSession) As String
        Return Uri.UnescapeDataString(s.Url.AbsolutePath)
    End Function

    Private Shared Function Alerts(s As WebClientSession) As String
        Return String.Join(" ", Regex.Matches(s.Html, "alert\('([^']*)'").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
    End Function

    ''' <summary>The window the page opens (window.open), as the browser would request it.</summary>
    Private Shared Function Opened(s As WebClientSession) As String
        Return Regex.Match(s.Html, "window\.open\('([^']*)'").Groups(1).Value
    End Function

    ''' <summary>Requests the window the page opens (KPRINT) and posts it back once, as its script does: the PDF, or the page with the message.</summary>
    Private Shared Sub Print(s As WebClientSession)
        s.Get(Opened(s))
        s.Post(Nothing)
    End Sub

    Private Shared Sub AtMenu(s As WebClientSession)
        Assert.EndsWith("/基menu1.aspx", Page(s).ToLowerInvariant())
    End Sub

    ''' <summary>Every form chosen afresh on 基様選画 (its 実行 makes each form's row where there is none).</summary>
    Private Shared Function ChooseAllForms() As WebClientSession
        SiteFixture.Execute("kl001", "DELETE FROM 基様式選択表 WHERE " & Key & ";")
        Dim s = Kiban()
        Shori(s, 1)
        s.Post(Nothing, "様式選択")
        s.Post(Nothing, "全様式選択ボタン")
        s.Post(Nothing, "実行ボタン")
        AtMenu(s)
        Return s
    End Function

    Private Shared Function Errors(code As String) As String
        Return SiteFixture.Scalar("kl001", "SELECT string_agg(正誤, '' ORDER BY 正誤) FROM cherr WHERE " & Key & " AND errcd = '" & code & "'")
    End Function

    ' ---- the jobs ----

    <Fact>
    Public Sub Menu_OpensFromKLMENUWithTheInsurer_EndReturns_NoCookieTimesOut_PrefectureGoesToMenu3()
        Dim s = Kiban()
        Assert.EndsWith("/LANRITRA2024/基menu1.aspx", Page(s))
        Assert.Equal("令和 6年度", s.Value("NENDO"))
        Assert.Equal("001", s.Value("HCD"))
        Assert.Equal("一番市", s.Value("HNM"))
        Assert.Contains("報告", s.Value("lbl報告"))
        s.Post(Nothing, "終了")
        Assert.EndsWith("/KLKYO/KLMENU.aspx", s.Url.AbsolutePath)

        Dim other As New WebClientSession()
        other.Get("LANRITRA2024/基menu1.aspx")
        Assert.Contains("mode=timeout", other.Url.Query)

        Assert.EndsWith("/LANRITRA2024/基menu3.aspx", Page(Kiban("ken13", "pass13")))
    End Sub

    <Fact>
    Public Sub ChooseForms_StoresTheTicksAndLogsThem()
        Dim logs = CInt(SiteFixture.Scalar("kl001", "SELECT count(*) FROM 基選択表ログ WHERE " & Key))
        ChooseAllForms()
        Assert.Equal("1,1,1,42,Y03", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', y02, y01, y03, 様式合計, 最終様式) FROM 基様式選択表 WHERE " & Key))
        Assert.Equal(logs + 1, CInt(SiteFixture.Scalar("kl001", "SELECT count(*) FROM 基選択表ログ WHERE " & Key)))
        Assert.Equal("変更,42,Y03", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', 区分, 様式合計, 最終様式) FROM 基選択表ログ WHERE " & Key & " ORDER BY 処理日付 DESC, 処理時刻 DESC LIMIT 1"))
        Assert.Equal("1", SiteFixture.Scalar("kl001", "SELECT count(*) FROM 様式3h WHERE " & FormKey))
    End Sub

    <Fact>
    Public Sub Entry_SavesWithTotals_RefusesAStalePage_BackOpensTheCheckStep()
        ChooseAllForms()
        SiteFixture.Execute("kl001", "UPDATE 様式24h SET h072 = 800, h074 = 1000 WHERE " & FormKey & ";")
        Dim a = Kiban()
        OpenForm(a, "様01")
        Dim b = Kiban()
        OpenForm(b, "様01")
        Assert.EndsWith("/基01画.aspx", Page(a))

        a.Post(New Dictionary(Of String, String) From {{"H011", "担当Ａ"}, {"H013", "2024/05/01"}}, "登録ボタン")
        Assert.Contains("入力したデータを登録しました", Alerts(a))
        Assert.Equal("1,000", a.Value("H031"))
        Assert.Equal("担当Ａ,2024-05-01,1000,800", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', h011, h013, h031, h032) FROM 様式1h WHERE " & FormKey))

        b.Post(New Dictionary(Of String, String) From {{"H011", "担当Ｂ"}}, "登録ボタン")
        Assert.Contains("他のユーザが処理しました", Alerts(b))
        Assert.Equal("担当Ａ", SiteFixture.Scalar("kl001", "SELECT h011 FROM 様式1h WHERE " & FormKey))

        ' 基01画 is a last form (最終様式): coming back opens the check step.
        a.Post(Nothing, "戻るボタン")
        AtMenu(a)
        Assert.Equal("1,1", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', 画面Ｆ, ﾁｪｯｸＦ) FROM 調状況Ｆ WHERE " & Key & " AND div = 'K'"))

        ' An amount typed with the yen sign passes the screen's number check and is saved as its number.
        OpenForm(a, "様02_2F2")
        a.Post(New Dictionary(Of String, String) From {{"H05601", "￥1,000"}}, "登録ボタン")
        Assert.Contains("入力したデータを登録しました", Alerts(a))
        Assert.Equal("1,000", a.Value("H05601"))

        ' An amount too long for a number is refused like any other non-number: the box goes back to 0, with the warning.
        ' (様式2-1..2-4 without their 附表 and 様式2-5 with 入力フラグ take their amounts from the screen.)
        SiteFixture.Execute("kl001", "UPDATE 基様式選択表 SET y021f = 0, y022f = 0, y024f = 0 WHERE " & Key & "; UPDATE 様式24h SET 入力フラグ = 1 WHERE " & FormKey & ";")
        For Each box In {"様02_1F1:H01101", "様02_1F1N:H01101", "様02_1F2:H001", "様02_1F2N:H05601", "様02_1F3:H07101", "様02_1F3N:H07101", "様02_1:H011",
                         "様02_2F1:H01101", "様02_2F1N:H01301", "様02_2F2:H001", "様02_2F2N:H05601", "様02_2F3:H07101", "様02_2F3N:H07101", "様02_2:H011",
                         "様02_3F1:H01301", "様02_3F1N:H01101", "様02_3F2:H05601", "様02_3F2N:H05601", "様02_3F3:H07101", "様02_3F3N:H07101", "様02_3:H011",
                         "様02_4F1:H01101", "様02_4F1N:H01101", "様02_4F2:H001", "様02_4F2N:H05601", "様02_4F3:H07101", "様02_4F3N:H07101", "様02_4:H011",
                         "様02_5:H016", "様03:H036"}
            Dim form = box.Split(":"c)
            a.Post(Nothing, "戻るボタン")
            OpenForm(a, form(0))
            a.Post(New Dictionary(Of String, String) From {{form(1), "100000000000000000000000000000"}}, "登録ボタン")
            Assert.True(Alerts(a).Contains("入力内容を確認して下さい"), box & " " & Page(a) & ": " & Alerts(a))
            Assert.Equal("0", a.Value(form(1)))
        Next
    End Sub

    <Fact>
    Public Sub Entry_EveryFormOpensAndSaves()
        Dim s = ChooseAllForms()
        Dim buttons = Regex.Matches(s.Html, "<input type=""submit"" name=""(様0[^""]+)""").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToList()
        Assert.Equal(42, buttons.Count)
        For Each button In buttons
            OpenForm(s, button)
            Assert.Contains("画.aspx", Page(s))
            ' The first field a user can type in (none where every value comes from the 附表 or is computed).
            Dim field = Regex.Matches(s.Html, "<input[^>]*>").Cast(Of Match).Select(Function(m) m.Value).
                Where(Function(i) i.Contains("type=""text""") AndAlso Not i.Contains("readonly") AndAlso Not i.Contains("disabled")).
                Select(Function(i) Regex.Match(i, "name=""([^""]+)""").Groups(1).Value).FirstOrDefault()
            s.Post(If(field Is Nothing, Nothing, New Dictionary(Of String, String) From {{field, "1"}}), "登録ボタン")
            Assert.True(Alerts(s).Contains("入力したデータを登録しました"), button & " " & Page(s) & ": " & Alerts(s))
            If field IsNot Nothing Then
                s.Get(s.Url.AbsolutePath)
                Assert.True(s.Value(field) = "1", button & " " & field & ": " & s.Value(field))
            End If
            s.Post(Nothing, "戻るボタン")
            AtMenu(s)
        Next
    End Sub

    <Fact>
    Public Sub Check_MarksTheFieldInError_PrintsTheList_ACleanFormHasNone()
        ChooseAllForms()
        SiteFixture.Execute("kl001", "UPDATE 様式1h SET h013 = NULL WHERE " & FormKey & ";")
        Dim s = Kiban()
        OpenForm(s, "様01")
        s.Post(Nothing, "ﾁｪｯｸボタン")
        Assert.Equal("ERR", s.Value("K0013MK"))
        Assert.Equal("×", Errors("K020001"))
        Assert.Equal("KPRINT.aspx?P=ERR1", Opened(s))
        Print(s)
        Assert.Equal("application/pdf", s.ContentType)

        s.Get(Menu)
        OpenForm(s, "様01")
        s.Post(New Dictionary(Of String, String) From {{"H013", "2024/05/01"}}, "登録ボタン")
        s.Post(Nothing, "ﾁｪｯｸボタン")
        Assert.Equal("", s.Value("K0013MK"))
        Assert.Equal("○", Errors("K020001"))

        ' A 附表 column that names its insurer (typed on その２続, carried to その１続) is checked too (K1F1001).
        s.Get(Menu)
        OpenForm(s, "様02_1F2N")
        s.Post(New Dictionary(Of String, String) From {{"H01001", "二番町"}}, "登録ボタン")
        s.Get(Menu)
        OpenForm(s, "様02_1F1N")
        s.Post(Nothing, "ﾁｪｯｸボタン")
        Assert.False(String.IsNullOrEmpty(Errors("K1F1001")), Alerts(s))

        ' 2-4 附表(その1)続 (checked by ClsCheck) and 2-2 (checked on its page): the mark of a field put right goes at the next check.
        For Each form In {"様02_4", "様02_2"}
            s.Get(Menu)
            OpenForm(s, form & "F2N")
            s.Post(New Dictionary(Of String, String) From {{"H01001", "二番町"}}, "登録ボタン")
            s.Get(Menu)
            OpenForm(s, form & "F1N")
            s.Post(Nothing, "ﾁｪｯｸボタン")
            Assert.Equal("ERR", s.Value("K041MK"))
            s.Post(New Dictionary(Of String, String) From {{"H04101", "1"}}, "登録ボタン")
            s.Post(Nothing, "ﾁｪｯｸボタン")
            Assert.Equal(form & ":", form & ":" & s.Value("K041MK"))
        Next
    End Sub

    <Fact>
    Public Sub Print_OneFormOrAllInOnePdf_NothingToPrintSaysSo()
        Dim s = ChooseAllForms()
        Shori(s, 4)
        s.Post(Nothing, "様01")
        Assert.Equal("KPRINT.aspx?P=K", Opened(s))
        Print(s)
        Assert.Equal("application/pdf", s.ContentType)
        Assert.StartsWith("/pdf/", s.Url.AbsolutePath)
        Dim one = New iTextSharp.text.pdf.PdfReader(s.Bytes).NumberOfPages
        Assert.Equal("1", SiteFixture.Scalar("kl001", "SELECT 印刷Ｆ FROM 調状況Ｆ WHERE " & Key & " AND div = 'K'"))

        ' Ticking a form posts back by itself: the button turns to 選択処理 and prints only the ticked form.
        s.Get(Menu)
        Shori(s, 4)
        Assert.Contains("__doPostBack", Regex.Match(s.Html, "<input[^>]*id=""SEL_032""[^>]*>").Value)
        s.Post(New Dictionary(Of String, String) From {{"SEL_032", "on"}, {"__EVENTTARGET", "SEL_032"}})
        Assert.Equal("選択処理", s.Value("一括処理"))
        Assert.Contains("選択印刷処理を行いますか", s.Html)
        s.Post(Nothing, "一括処理")
        Print(s)
        Assert.Equal(one, New iTextSharp.text.pdf.PdfReader(s.Bytes).NumberOfPages)

        s.Get(Menu)
        Shori(s, 4)
        s.Post(Nothing, "一括処理")
        Print(s)
        Assert.Equal("application/pdf", s.ContentType)
        Assert.True(New iTextSharp.text.pdf.PdfReader(s.Bytes).NumberOfPages > one)

        ' The insurer's 様式第２ row is gone (moved to another year): the print has nothing.
        SiteFixture.Execute("kl001", "UPDATE 様式1h SET 年度 = '1999-01-01' WHERE " & FormKey & ";")
        Try
            s.Get(Menu)
            Shori(s, 4)
            s.Post(Nothing, "様01")
            Print(s)
            Assert.Contains("印刷データが有りません。", Alerts(s))
            ' The window stays open and its timer posts back again: the message is not shown twice.
            s.Post(Nothing)
            Assert.DoesNotContain("印刷データが有りません。", Alerts(s))
        Finally
            SiteFixture.Execute("kl001", "UPDATE 様式1h SET 年度 = '2024-01-01' WHERE 年度 = '1999-01-01' AND 都道府県番号 = 13 AND 保険者番号 = 1;")
        End Try
    End Sub

    <Fact>
    Public Sub Csv_WritesTheFormInShiftJisAndButton3DownloadsIt()
        ChooseAllForms()
        SiteFixture.Execute("kl001", "UPDATE 様式1h SET h011 = 'ＣＳＶ担当' WHERE " & FormKey & ";")
        Dim s = Kiban()
        Shori(s, 5)
        s.Post(Nothing, "様01")
        Assert.Equal("出力処理", s.Value("処理"))
        s.Post(Nothing, "Button3")          ' the page's onload presses Button3 for 出力処理, then for ダウンロード
        Assert.Equal("ダウンロード", s.Value("処理"))
        s.Post(Nothing, "Button3")
        Assert.Equal("application/octet-stream", s.ContentType)
        Dim csv = Encoding.GetEncoding("shift_jis").GetString(s.Bytes)
        Assert.StartsWith("""年度"",""都道府県番号"",""市町村番号""", csv)
        Assert.Contains("""令和06年度"",13,001,""一番市"",""ＣＳＶ担当""", csv)
    End Sub

    <Fact>
    Public Sub Ksck1_MarksTheCheckCompleteAndReturns()
        ChooseAllForms()
        SiteFixture.Execute("kl001", "UPDATE 調状況Ｆ SET 印刷Ｆ = 0, ﾌﾛｯﾋﾟｨＦ = 0, ﾁｪｯｸ未Ｆ = 1, ﾁｪｯｸ日付 = NULL WHERE " & Key & " AND div = 'K';" &
                            "DELETE FROM cherr WHERE " & Key & ";")
        Dim s = Kiban()
        Shori(s, 1)
        s.Post(Nothing, "様式選択")           ' the menu hands its name (gmenu) on
        s.Get("KSCK1.aspx")
        s.Post(Nothing, "終了")               ' not ticked: nothing changes
        Assert.Equal("0,0,1", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', 印刷Ｆ, ﾌﾛｯﾋﾟｨＦ, ﾁｪｯｸ未Ｆ) FROM 調状況Ｆ WHERE " & Key & " AND div = 'K'"))
        s.Get("KSCK1.aspx")
        s.Post(New Dictionary(Of String, String) From {{"チェック完了", "on"}}, "終了")
        AtMenu(s)
        Assert.Equal("1,1,0,t", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', 印刷Ｆ, ﾌﾛｯﾋﾟｨＦ, ﾁｪｯｸ未Ｆ, ﾁｪｯｸ日付 = CURRENT_DATE) FROM 調状況Ｆ WHERE " & Key & " AND div = 'K'"))
    End Sub

    ' ---- the rules ----

    ''' <summary>ClsKousin.基03更 / 基01更: 様式第７ and 様式第２ take their totals from 様式２－４ (H072, H074); H037 = H074 − H036.</summary>
    <Fact>
    Public Sub Kousin_Form7AndForm2TakeTheirTotalsFromForm24()
        ChooseAllForms()
        SiteFixture.Execute("kl001", "UPDATE 様式24h SET h072 = 800, h074 = 1000 WHERE " & FormKey & ";")
        Dim s = Kiban()
        OpenForm(s, "様03")
        s.Post(New Dictionary(Of String, String) From {{"H036", "600"}}, "登録ボタン")
        Assert.Equal("800,1000,600,400", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', h034, h035, h036, h037) FROM 様式3h WHERE " & FormKey))
        Assert.Equal("400", s.Value("H037"))

        SiteFixture.Execute("kl001", "UPDATE 様式24h SET h072 = 5, h074 = 7 WHERE " & FormKey & ";")
        s.Post(Nothing, "戻るボタン")
        OpenForm(s, "様01")
        s.Post(Nothing, "登録ボタン")
        Assert.Equal("7,5", SiteFixture.Scalar("kl001", "SELECT concat_ws(',', h031, h032) FROM 様式1h WHERE " & FormKey))
    End Sub

    ''' <summary>ClsCheck.基03CHK: K070001/K070002 need the dates, K070003 needs H037 = 0, K070004 a date inside the year (4/1 – 3/31).</summary>
    <Fact>
    Public Sub Check_Form7_DatesPresentInTheYearAndNothingLeftOver()
        ChooseAllForms()
        SiteFixture.Execute("kl001", "UPDATE 様式24h SET h072 = 800, h074 = 1000 WHERE " & FormKey & ";")
        Dim s = Kiban()
        OpenForm(s, "様03")
        s.Post(New Dictionary(Of String, String) From {{"H013", ""}, {"H031", "2025/05/01"}, {"H036", "600"}}, "登録ボタン")
        s.Post(Nothing, "ﾁｪｯｸボタン")
        Assert.Equal("×", Errors("K070001"))
        Assert.Equal("○", Errors("K070002"))
        Assert.Equal("×", Errors("K070003"))
        Assert.Equal("×", Errors("K070004"))
        Assert.Equal("ERR", s.Value("K0013MK"))
        Assert.Equal("ERR", s.Value("K0037MK"))

        s.Post(New Dictionary(Of String, String) From {{"H013", "2024/05/01"}, {"H031", "2025/03/31"}, {"H036", "1000"}}, "登録ボタン")
        s.Post(Nothing, "ﾁｪｯｸボタン")
        Assert.Equal("○○○○", Errors("K070001") & Errors("K070002") & Errors("K070003") & Errors("K070004"))
        Assert.Equal("", s.Value("K0013MK"))
        Assert.Equal("", s.Value("K0037MK"))
    End Sub

    ''' <summary>基様選画: 全様式解除 unticks every form 全様式選択 ticks (2-1 … 2-5, 2 and 1 too), so 実行 finds none chosen.</summary>
    <Fact>
    Public Sub ChooseForms_ClearAllUnticksEveryForm()
        Dim s = ChooseAllForms()
        Shori(s, 1)
        s.Post(Nothing, "様式選択")
        s.Post(Nothing, "全様式選択ボタン")
        s.Post(Nothing, "全様式解除ボタン")
        s.Post(Nothing, "実行ボタン")
        Assert.Contains("様式が選択されていません", Alerts(s))
    End Sub

    ''' <summary>2-4 附表(その2)続 chosen but without its row: the menu makes the row (様式24HF02N) and opens the entry.</summary>
    <Fact>
    Public Sub Entry_Form24Annex2ContinuedWithoutItsRowIsMade()
        ChooseAllForms()
        SiteFixture.Execute("kl001", "DELETE FROM 様式24HF02N WHERE " & FormKey & ";")
        Dim s = Kiban()
        OpenForm(s, "様02_4F2N")
        Assert.EndsWith("/基024F2続画.aspx", Page(s))
        Assert.Equal("1", SiteFixture.Scalar("kl001", "SELECT count(*) FROM 様式24HF02N WHERE " & FormKey))
    End Sub
End Class
