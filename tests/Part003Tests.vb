''' <summary>
''' 003_TELVENIA (産前産後): each job of the part run from the portal as a user would, then the rules
''' they rest on. Insurer 1 of prefecture 13 works in kl001, for 令和6年度 (2024).
''' </summary>
<Collection("Site")>
Public Class Part003Tests

    ''' <summary>
    ''' Turns alternating name and value arguments into the fields of one post, so F("txtUser",
    ''' "hoken001", "txtPswd", "pass001") gives two entries. A repeated name keeps its last value,
    ''' and a Nothing value is stored as Nothing. An odd count of arguments throws
    ''' IndexOutOfRangeException when the last name looks for its value.
    ''' </summary>
    Friend Shared Function F(ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            d(pairs(i)) = pairs(i + 1)
        Next
        Return d
    End Function

    ''' <summary>
    ''' Uri.AbsolutePath keeps non-ASCII page names percent-encoded, so the path is unescaped before
    ''' the tests compare it with names such as /産menu1.aspx.
    ''' </summary>
    Friend Shared Function PathOf(s As WebClientSession) As String
        Return Uri.UnescapeDataString(s.Url.AbsolutePath)
    End Function

    ''' <summary>
    ''' Every query of this class reads kl001, the database insurer 1 works in.
    ''' </summary>
    Private Shared Function Q(sql As String) As String
        Return SiteFixture.Scalar("kl001", sql)
    End Function

    ''' <summary>Logs in as insurer 1 and starts 産前産後 from KLMENU for 2024 (or the year given).</summary>
    Private Shared Function Start(Optional year As String = "2024") As WebClientSession
        Dim s As New WebClientSession()
        s.Get("KLKYO/Login.aspx")
        s.Post(F("txtUser", "hoken001", "txtPswd", "pass001"), "btnLogin")
        ' The year list is matched by the start of its option value, "2024/01/01" by default.
        ' First throws InvalidOperationException when KLMENU offers no option for the year asked.
        Dim nendo = s.Options("dlNendo").First(Function(o) o.Value.StartsWith(year & "/01/01")).Value
        s.Post(F("dlNendo", nendo), imageButton:="btnSanzen")
        Return s
    End Function

    ''' <summary>Insurer 1's three forms for 2024, empty, and its status row.</summary>
    Private Shared Sub Forms()
        ' Each test that calls this starts from one blank 2024 row per form for insurer 1 and no
        ' check results. The status row is deleted and not inserted, so any status row seen
        ' afterwards was written by the application itself.
        SiteFixture.Execute("kl001", "DELETE FROM 様式2S WHERE 保険者番号 = 1; DELETE FROM 様式7S WHERE 保険者番号 = 1; DELETE FROM 繰入金額S WHERE 保険者番号 = 1;" &
            "DELETE FROM cherr WHERE hcd = 1; DELETE FROM 調状況Ｆ WHERE hcd = 1 AND div = 'S';" &
            "INSERT INTO 様式2S (年度, 都道府県番号, 保険者番号) VALUES ('2024-01-01', 13, 1);" &
            "INSERT INTO 様式7S (年度, 都道府県番号, 保険者番号) VALUES ('2024-01-01', 13, 1);" &
            "INSERT INTO 繰入金額S (年度, 都道府県番号, 保険者番号) VALUES ('2024-01-01', 13, 1);")
    End Sub

    Private Shared Function IsPdf(s As WebClientSession) As Boolean
        ' The length test runs first, so GetString never reads past a short body. Only bodies
        ' longer than four bytes that begin with the "%PDF" signature count.
        Return s.Bytes.Length > 4 AndAlso Encoding.ASCII.GetString(s.Bytes, 0, 4) = "%PDF"
    End Function

    <Fact>
    Public Sub Menu_OpensFromKlmenuWithItsStatus_TimeoutWithoutCookie_EndReturnsToKlmenu()
        Forms()
        Dim s = Start()
        Assert.EndsWith("/産menu1.aspx", PathOf(s))
        Assert.Equal("一番市", s.Value("HNM"))
        ' Forms deleted this row, so finding it here shows the menu wrote it on opening, with 画面Ｆ
        ' still 0.
        Assert.Equal("0", Q("SELECT 画面Ｆ FROM 調状況Ｆ WHERE hcd = 1 AND div = 'S'"))
        ' The three blank rows inserted by Forms are counted as three forms present for 2024.
        Assert.Equal("3", Q("SELECT total FROM 産前有無表 WHERE hcd = 1 AND nendo = '2024-01-01'"))
        s.Post(Nothing, "終了")
        Assert.EndsWith("/KLKYO/KLMENU.aspx", PathOf(s))

        ' A session that never logged in carries no session cookie, so the menu sends it on with
        ' the query ?mode=timeout.
        Dim anon As New WebClientSession()
        anon.Get("TELVENIA2024/産menu1.aspx")
        Assert.Equal("?mode=timeout", anon.Url.Query)
    End Sub

    <Fact>
    Public Sub Entry_SavesTheFormsWithTheirTotals_TransferCopiesThem_ReturnMarksTheScreenDone()
        Forms()
        Dim s = Start()
        s.Post(F("処理", "処理2"), "様繰入")
        Assert.EndsWith("/産繰入金額画.aspx", PathOf(s))
        ' The eight amounts go in together in one post, and the totals the server works out from
        ' them are checked as 9, 14, 24, 36 and 18 in s031, s032, s033, s041 and s051.
        s.Post(F("S011", "10", "S012", "20", "S014", "5", "S015", "9", "S021", "1", "S022", "6", "S024", "1", "S025", "2"), "登録ボタン")
        Assert.Contains("入力したデータを登録しました。", s.Html)
        Assert.Equal("9,14,24,36,18", Q("SELECT s031::int || ',' || s032::int || ',' || s033::int || ',' || s041::int || ',' || s051::int FROM 繰入金額S WHERE 保険者番号 = 1"))
        ' An amount too long for a number is refused like any other non-number: the box goes back to 0, with the warning.
        s.Post(F("S011", "100000000000000000000000000000"), "登録ボタン")
        Assert.Contains("入力内容を確認して下さい。", s.Html)
        Assert.Equal("0", s.Value("S011"))
        s.Post(Nothing, "戻るボタン")

        s.Post(F("処理", "処理2"), "様02")
        ' Saving 様式第２ here gives form 07 something to copy: its S017 of 1 comes back on 産07画 after
        ' 転記.
        s.Post(F("S013", "2024/05/01", "S017", "1", "S021", "5"), "登録ボタン")
        s.Post(Nothing, "戻るボタン")
        ' After 戻る, both 画面Ｆ and ﾁｪｯｸＦ of the status row read 1.
        Assert.Equal("1,1", Q("SELECT 画面Ｆ || ',' || ﾁｪｯｸＦ FROM 調状況Ｆ WHERE hcd = 1 AND div = 'S'"))

        s.Post(F("処理", "処理2"), "様07")
        Assert.EndsWith("/産07画.aspx", PathOf(s))
        ' 転記 fills 産07画 from the saved forms. S017 shows the 1 entered on 様式第２, and S036 shows 18,
        ' the s051 saved with 繰入金額S above.
        s.Post(Nothing, "転記ボタン")
        Assert.Equal("1", s.Value("S017"))
        Assert.Equal("18", s.Value("S036"))
        s.Post(F("S013", "2024/06/01", "S031", "2024/07/01"), "登録ボタン")
        ' The saved 様式7S row holds 36 in s034, matching the s041 of 繰入金額S, and 18 in both s035 and
        ' s036.
        Assert.Equal("36,18,18,0", Q("SELECT s034::int || ',' || s035 || ',' || s036 || ',' || s037 FROM 様式7S WHERE 保険者番号 = 1"))
        ' Form 07 refuses an overlong amount the same way: the box goes back to 0 and the warning
        ' is shown.
        s.Post(F("S036", "100000000000000000000000000000"), "登録ボタン")
        Assert.Contains("入力内容を確認して下さい。", s.Html)
        Assert.Equal("0", s.Value("S036"))
    End Sub

    <Fact>
    Public Sub Entry_ForAYearWithoutRows_MakesTheFormsRowFirst()
        ' Only two of the forms are cleared for 2025, so the entry screen has to insert its row
        ' before it can save.
        SiteFixture.Execute("kl001", "DELETE FROM 繰入金額S WHERE 年度 = '2025-01-01'; DELETE FROM 様式2S WHERE 年度 = '2025-01-01'")
        Dim s = Start("2025")
        s.Post(F("処理", "処理2"), "様繰入")
        ' With no row yet, the amount box opens at 0.
        Assert.Equal("0", s.Value("S011"))
        s.Post(F("S011", "10", "S012", "20"), "登録ボタン")
        Assert.Contains("入力したデータを登録しました。", s.Html)
        ' The new 2025 row takes the saved amounts, so s031 comes out as 10.
        Assert.Equal("10", Q("SELECT s031::int FROM 繰入金額S WHERE 年度 = '2025-01-01' AND 保険者番号 = 1"))
        s.Post(Nothing, "戻るボタン")
        s.Post(F("処理", "処理2"), "様02")
        ' 様式2S s011 holds text, so the kanji "二五" is kept exactly as typed.
        s.Post(F("S011", "二五"), "登録ボタン")
        Assert.Equal("二五", Q("SELECT s011 FROM 様式2S WHERE 年度 = '2025-01-01' AND 保険者番号 = 1"))
    End Sub

    <Fact>
    Public Sub Check_WritesCherr_SprintPrintsTheCheckList()
        Forms()
        Dim s = Start()
        s.Post(F("処理", "処理2"), "様02")
        ' With every form blank, rule ES02001 fails and is written to cherr with ×. The page then
        ' answers with a link to SPRINT.aspx?P=ERR1 rather than with the list itself.
        s.Post(Nothing, "ﾁｪｯｸボタン")
        Assert.Contains("SPRINT.aspx?P=ERR1", s.Html)
        Assert.Equal("ES02001,×", Q("SELECT errcd || ',' || 正誤 FROM cherr WHERE hcd = 1"))
        ' The print is fetched the way a browser follows the link: a GET of SPRINT.aspx, then a
        ' post back of that page, whose response is checked as a PDF.
        s.Get("SPRINT.aspx?P=ERR1")
        s.Post(Nothing)
        Assert.True(IsPdf(s))
    End Sub

    <Fact>
    Public Sub Print_SprintPrintsTheForm_ThePrintPagesShowItsValues()
        Forms()
        ' Each form gets its own s011, so every print page can be told apart by the cell it shows.
        SiteFixture.Execute("kl001", "UPDATE 様式7S SET s011 = '七' WHERE 保険者番号 = 1; UPDATE 様式2S SET s011 = '二' WHERE 保険者番号 = 1; UPDATE 繰入金額S SET s011 = 12 WHERE 保険者番号 = 1")
        Dim s = Start()
        ' 処理4 on 様07 is the print. It sets 印刷Ｆ in the status row and answers with a link to
        ' SPRINT.aspx?P=S.
        s.Post(F("処理", "処理4"), "様07")
        Assert.Contains("SPRINT.aspx?P=S", s.Html)
        Assert.Equal("1", Q("SELECT 印刷Ｆ FROM 調状況Ｆ WHERE hcd = 1 AND div = 'S'"))
        s.Get("SPRINT.aspx?P=S")
        s.Post(Nothing)
        Assert.Equal({"七"}, SiteFixture.PdfCells(s.Bytes, "tb1_s011"))
        ' Each entry reads "page,expected". The amount 12 of 繰入金額S prints with two decimals as
        ' 12.00, while the text forms print as stored.
        For Each page In {"/TELVENIA2024/産02印.aspx,二", "/TELVENIA2024/産繰入金額印.aspx,12.00"}
            s.Get(page.Split(","c)(0))
            Assert.Equal({page.Split(","c)(1)}, SiteFixture.PdfCells(s.Bytes, "tb1_s011"))
        Next
    End Sub

    <Fact>
    Public Sub PrintAndOutput_ForANewYear_TakeTheFormsTheMenuFlagged()
        ' For 2025 only 様式2S has a row, and 産様式選択表 is cleared, so opening the menu has to build
        ' the selection again.
        SiteFixture.Execute("kl001", "DELETE FROM 産様式選択表 WHERE nendo = '2025-01-01'; DELETE FROM 繰入金額S WHERE 年度 = '2025-01-01';" &
            "DELETE FROM 様式2S WHERE 年度 = '2025-01-01'; DELETE FROM 様式7S WHERE 年度 = '2025-01-01';" &
            "INSERT INTO 様式2S (年度, 都道府県番号, 保険者番号, s011) VALUES ('2025-01-01', 13, 1, '新年度');")
        Dim s = Start("2025")
        ' The menu flags only the form that has a row: y02 is 1, the other two are 0, and 最終様式 is
        ' Y02.
        Assert.Equal("0,1,0,Y02", Q("SELECT y繰入金額 || ',' || y02 || ',' || y07 || ',' || 最終様式 FROM 産様式選択表 WHERE nendo = '2025-01-01' AND hcd = 1"))
        s.Post(F("処理", "処理4"), "様02")
        Dim menu = s.Html, menuUrl = s.Url                      'the print opens in its own window; the menu stays
        s.Get("SPRINT.aspx?P=S")
        s.Post(Nothing)
        Assert.Equal({"新年度"}, SiteFixture.PdfCells(s.Bytes, "tb1_s011"))

        ' Restoring the menu page lets the next post go from the menu, just as it would from the
        ' main window.
        s.Html = menu : s.Url = menuUrl
        s.Post(Nothing, "データ入出力")
        s.Post(F("出力先", "出力先2"), "事業月報保険者")
        s.Post(Nothing, "Button2")
        s.Post(Nothing, "Button3")
        ' Each pack goes into a work folder whose name starts with OUT_13001_. Max picks the
        ' greatest such name, which is taken as the newest.
        Dim packed = Directory.GetDirectories(Path.Combine(SiteFixture.RunDir, "work"), "OUT_13001_*").Max()
        ' Only the flagged form is packed, together with the control file CSCONTL, and nothing is
        ' packed for 繰入金額 or 07. Ordinal ordering keeps the comparison independent of culture.
        Assert.Equal({"CS02000", "CSCONTL"}, Directory.GetFiles(packed, "CS*").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n, StringComparer.Ordinal))
        ' Code page 932 is Shift_JIS. The record key holds 25 where the 2024 files hold 24, and it
        ' is followed by the s011 text.
        Assert.StartsWith("""020012513001"",""新年度""", File.ReadAllText(Path.Combine(packed, "CS02000"), Encoding.GetEncoding(932)))
    End Sub

    <Fact>
    Public Sub Csv_DownloadsTheShiftJisFile()
        Forms()
        SiteFixture.Execute("kl001", "UPDATE 様式2S SET s011 = 'あ', s031 = 7 WHERE 保険者番号 = 1")
        Dim s = Start()
        s.Post(F("処理", "処理5"), "様02")
        ' The body is decoded as Shift_JIS and split on CRLF or LF with empty lines dropped.
        ' Element 0 is the header and element 1 is insurer 1's single row.
        Dim lines = Encoding.GetEncoding(932).GetString(s.Bytes).Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.StartsWith("""年度"",""都道府県番号"",""市町村番号"",""市町村名"",""#011""", lines(0))
        ' The year is written as 令和06年度, and the insurer number keeps its zeros as 001. The empty
        ' date is written as a spaced 年 月 日 mask, and s031 shows the 7 set above.
        Assert.Equal("""令和06年度"",13,001,""一番市"",""あ"",,""　　  年  月  日"",,,,,,7,0", lines(1))
    End Sub

    <Fact>
    Public Sub Import_FillsTheFormsFromTheUploadedFile_AndReturnsToFmenu()
        Forms()
        ' A fresh GUID-named folder under the temp path keeps repeated runs from sharing files.
        Dim dir = Path.Combine(Path.GetTempPath(), "cs" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim sjis = Encoding.GetEncoding(932)
        ' CSCONTL carries prefecture 13, insurer 001, their names, and 有 in the last field.
        File.WriteAllText(Path.Combine(dir, "CSCONTL"), """CTL012413001"",13,001,""東京都"",""一番市"",""有""" & vbCrLf & """CTL022413001"",1,1,1" & vbCrLf, sjis)
        File.WriteAllText(Path.Combine(dir, "CS00100"), """001012413001"",30,40,0,6,8,0,0,0" & vbCrLf & """001022413001"",,5" & vbCrLf, sjis)   'a blank numeric cell
        File.WriteAllText(Path.Combine(dir, "CS02000"), """020012413001"",""読込"",""7"",0,0,0,""a"",""b"",""c"",""d""" & vbCrLf & """020022413001"",""e""" & vbCrLf, sjis)
        File.WriteAllText(Path.Combine(dir, "CS07000"), """070012413001"",""七"",""8"",0,0,0,""f"",""g"",""h"",""i""" & vbCrLf, sjis)
        Dim zip = dir & ".zip"
        ' CreateFromDirectory leaves out the folder itself, so each CS file sits at the root of
        ' the archive.
        Compression.ZipFile.CreateFromDirectory(dir, zip)

        Dim s = Start()
        s.Post(Nothing, "データ入出力")
        Assert.EndsWith("/産FMENU1.aspx", PathOf(s))
        s.PostFile(Nothing, "FileUp市", "CS2413001.zip", File.ReadAllBytes(zip), "市町村読込実行")
        ' The import runs behind HK実行中, whose timer posts back by itself. The loop sends that
        ' Timer1 postback once a second until the page moves on, giving up after 60 rounds.
        For i As Integer = 1 To 60
            If Not PathOf(s).EndsWith("/HK実行中.aspx") Then Exit For
            s.Post(F("__EVENTTARGET", "Timer1"))
            Threading.Thread.Sleep(1000)
        Next
        Assert.EndsWith("/産FMENU1.aspx", PathOf(s))
        Assert.Equal("「産前産後」データ入力処理が完了しました。", s.Value("MSG_STR"))
        ' s011 and s021 come from the two CS02000 records, and 省令8条 takes the 有 from CSCONTL.
        Assert.Equal("読込,e,有", Q("SELECT s011 || ',' || s021 || ',' || 省令8条 FROM 様式2S WHERE 保険者番号 = 1"))
        Assert.Equal("七,i", Q("SELECT s011 || ',' || s020 FROM 様式7S WHERE 保険者番号 = 1"))
        ' The second CS00100 record leaves its first amount blank, so s021 is read as 0 and the
        ' next cell, 5, lands in s022.
        Assert.Equal("30,40,0,5", Q("SELECT s011::int || ',' || s012::int || ',' || s021::int || ',' || s022::int FROM 繰入金額S WHERE 保険者番号 = 1"))
        ' A completed import sets both 完了Ｆ and ﾁｪｯｸＦ.
        Assert.Equal("1,1", Q("SELECT 完了Ｆ || ',' || ﾁｪｯｸＦ FROM 調状況Ｆ WHERE hcd = 1 AND div = 'S'"))
        s.Post(Nothing, "終了")
        s.Post(F("処理", "処理2"), "様繰入")                    'the recount of 繰入金額S takes the imported amounts
        Assert.EndsWith("/産繰入金額画.aspx", PathOf(s))
    End Sub

    <Fact>
    Public Sub Output_AfterThePrintPacksTheLzh_DownloadsIt_OrReportsItToThePrefecture()
        Forms()
        SiteFixture.Execute("kl001", "UPDATE 様式2S SET s011 = '出力' WHERE 保険者番号 = 1")
        Dim s = Start()
        s.Post(Nothing, "データ入出力")
        s.Post(Nothing, "事業月報保険者")
        ' Before any print, the output stops with the message that the year's 産前産後 is not
        ' complete. The print through 処理4 below is what lets it go ahead.
        Assert.StartsWith("処理対象年度の「産前産後」は完成されていません。", s.Value("MSG_STR"))
        s.Post(Nothing, "終了")
        s.Post(F("処理", "処理4"), "様02")
        s.Post(Nothing, "データ入出力")
        s.Post(F("出力先", "出力先2"), "事業月報保険者")
        Assert.Contains("産前産後データの作成を行いますか？", s.Html)
        ' Button2 answers the confirm, and the page then offers ダウンロード in 処理.
        s.Post(Nothing, "Button2")
        Assert.Equal("ダウンロード", s.Value("処理"))
        s.Post(Nothing, "Button3")
        ' Bytes 2 to 6 of an LHA archive hold its method id, here -lh5-.
        Assert.Equal("-lh5-", Encoding.ASCII.GetString(s.Bytes, 2, 5))
        Dim packed = Directory.GetDirectories(Path.Combine(SiteFixture.RunDir, "work"), "OUT_13001_*").Max()
        Assert.StartsWith("""020012413001"",""出力""", File.ReadAllText(Path.Combine(packed, "CS02000"), Encoding.GetEncoding(932)))

        ' A plain GET reopens the output menu so the other destination can be tried.
        s.Get("産FMENU1.aspx")
        s.Post(F("出力先", "出力先1"), "事業月報保険者")
        s.Post(Nothing, "Button2")
        s.Post(Nothing, "Button3")
        ' 出力先1 reports to the prefecture: chs130012024.lzh is left in the up folder, and 報告日付 is
        ' set in the status row.
        Assert.Equal("県への報告を行いました。", s.Value("MSG_STR"))
        Assert.True(File.Exists(Path.Combine(SiteFixture.RunDir, "up", "chs130012024.lzh")))
        Assert.Equal("1", Q("SELECT count(*) FROM 調状況Ｆ WHERE hcd = 1 AND div = 'S' AND 報告日付 IS NOT NULL"))
    End Sub

    <Fact>
    Public Sub UpdateRule_ASaveOverAnotherUsersSaveIsRefused()
        Forms()
        Dim a = Start()
        a.Post(F("処理", "処理2"), "様02")
        Dim b = Start()
        b.Post(F("処理", "処理2"), "様02")
        b.Post(F("S011", "B"), "登録ボタン")
        ' a opened 様式第２ before b saved. Its later save over the row b changed is refused, so B
        ' stays.
        a.Post(F("S011", "A"), "登録ボタン")
        Assert.Contains("他のユーザが処理しました。", a.Html)
        Assert.Equal("B", Q("SELECT s011 FROM 様式2S WHERE 保険者番号 = 1"))
    End Sub

    <Fact>
    Public Sub CheckRule_ACompleteFormPassesTheCheck()
        Forms()
        ' These values agree across the two forms: 36 and 18 appear both in 様式7S and in 繰入金額S.
        SiteFixture.Execute("kl001", "UPDATE 様式7S SET s013 = '2024-06-01', s031 = '2024-07-01', s034 = 36, s035 = 18, s036 = 18, s037 = 0 WHERE 保険者番号 = 1;" &
                            "UPDATE 繰入金額S SET s041 = 36, s051 = 18 WHERE 保険者番号 = 1")
        Dim s = Start()
        s.Post(F("処理", "処理2"), "様07")
        s.Post(Nothing, "ﾁｪｯｸボタン")
        ' All four checks written to cherr pass, read in errcd order.
        Assert.Equal("○○○○", Q("SELECT string_agg(正誤, '' ORDER BY errcd) FROM cherr WHERE hcd = 1"))
    End Sub

    <Fact>
    Public Sub LockRule_AMonitorUsersClosedYearOpensReadOnly()
        Forms()
        ' klkyo is shared by every test, so the monitor flag opt3 and the 2024 lock are undone in
        ' Finally even if an assertion fails.
        SiteFixture.Execute("klkyo", "UPDATE kluser SET opt3 = '1' WHERE id = 'hoken001'; UPDATE klsyslock SET telvenia = 1, telvenia_ym = '2024' WHERE tcd = 13 AND hcd = 1")
        Try
            Dim s = Start()
            s.Post(F("処理", "処理2"), "様02")
            Assert.EndsWith("/産02画.aspx", PathOf(s))
            ' The form still opens, but without its 登録 button, so nothing can be saved from it.
            Assert.DoesNotContain("登録ボタン", s.Html)
        Finally
            SiteFixture.Execute("klkyo", "UPDATE kluser SET opt3 = '0' WHERE id = 'hoken001'; UPDATE klsyslock SET telvenia = 0, telvenia_ym = NULL WHERE tcd = 13 AND hcd = 1")
        End Try
    End Sub
End Class
