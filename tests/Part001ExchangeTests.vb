''' <summary>001_LANRITRA (保険基盤安定): the batch check (KCHECK), the insurer's FD export and report, the
''' prefecture's import (基FMENU1/HK実行中), the prefecture menu (基集計選択, KSUMM, 基安印), 基FMENU2's national
''' output and input, the lists 基menu3 opens; then the file layout and summary rules those jobs rest on.</summary>
<Collection("Site")>
Public Class Part001ExchangeTests

    Private Const Key As String = "nendo = '2024-01-01' AND tcd = 13 AND hcd = 1"
    Private Const FormKey As String = "年度 = '2024-01-01' AND 都道府県番号 = 13 AND 保険者番号 = 1"
    Private Const Archive As String = "chh130012024.lzh"

    ''' <summary>Logs in, picks 令和6年度 on KLMENU and presses 保険基盤 (btnKiban): 基menu1, or 基menu3 for ken13.</summary>
    Private Shared Function Kiban(Optional user As String = "hoken001", Optional pass As String = "pass001") As WebClientSession
        Dim s As New WebClientSession()
        s.Get("KLKYO/Login.aspx")
        s.Post(New Dictionary(Of String, String) From {{"txtUser", user}, {"txtPswd", pass}}, "btnLogin")
        s.Post(New Dictionary(Of String, String) From {{"dlNendo", "2024/01/01 0:00:00"}}, imageButton:="btnKiban")
        Return s
    End Function

    Private Shared Function Page(s As WebClientSession) As String
        Return Uri.UnescapeDataString(s.Url.AbsolutePath)
    End Function

    Private Shared Function Fields(ParamArray pairs As String()) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            d(pairs(i)) = pairs(i + 1)
        Next
        Return d
    End Function

    ''' <summary>Lets Timer1 tick (a postback a second) until the background job sends the page on.</summary>
    Private Shared Sub Ticks(s As WebClientSession, name As String)
        For i As Integer = 1 To 90
            s.Post(Fields("__EVENTTARGET", "Timer1"))
            If Not Page(s).EndsWith("/" & name) Then Return
            Threading.Thread.Sleep(1000)
        Next
        Throw New Exception(name & " never finished: " & s.Text)
    End Sub

    ''' <summary>The insurer's form 様式第２号 (様式1H), chosen on 基様式選択表 (Y01).</summary>
    Private Shared Sub InsurerForm()
        SiteFixture.Execute("kl001", "DELETE FROM 様式1H WHERE " & FormKey & "; DELETE FROM 基様式選択表 WHERE " & Key & ";" &
            "INSERT INTO 様式1H (年度, 都道府県番号, 保険者番号, h011, h012a, h013, h017, h018, h019, h020) VALUES ('2024-01-01', 13, 1, '一番市', '市長', '2024-06-01', '担当課', '担当者', '03-0000-0000', '備考');" &
            "INSERT INTO 基様式選択表 (nendo, tcd, hcd, y01) VALUES ('2024-01-01', 13, 1, 1);")
    End Sub

    ''' <summary>The insurer checks (KCHECK K1 → ERR様), goes on (終了) to KSCK1 and confirms, then opens 基FMENU1
    ''' (印刷Ｆ 0 first: KSCK1 sets it, and ERR様's 終了 takes an already confirmed check back to the menu).</summary>
    Private Shared Function CheckedInsurer() As WebClientSession
        SiteFixture.Execute("kl001", "UPDATE 調状況Ｆ SET 印刷Ｆ = 0 WHERE " & Key & " AND div = 'K';")
        Dim s = Kiban()
        s.Get("KCHECK.aspx?P=K1,0")
        Ticks(s, "KCHECK.aspx")
        s.Post(Nothing, "終了")
        s.Post(Fields("チェック完了", "on"), "終了")
        s.Get("基FMENU1.aspx")
        Return s
    End Function

    ''' <summary>基FMENU1 出力: the popup's はい runs Button2 (the archive), then Button3 (report or download).</summary>
    Private Shared Sub Export(s As WebClientSession, destination As String)
        s.Post(Fields("出力先", destination), "事業月報保険者")
        s.Post(Nothing, "Button2")
        Assert.Equal("ダウンロード", s.Value("処理"))
        Assert.Equal(Archive, s.Value("DWNAME"))
        s.Post(Nothing, "Button3")
    End Sub

    Private Shared Function Newest(folder As String, pattern As String) As String
        Return Directory.GetDirectories(Path.Combine(SiteFixture.RunDir, folder), pattern).OrderBy(Function(d) Directory.GetLastWriteTime(d)).Last()
    End Function

    ''' <summary>The prefecture's 基FMENU1 (from 基menu3 through 保険者処理 and 基MENU2).</summary>
    Private Shared Function PrefectureFmenu1() As WebClientSession
        Dim s = Kiban("ken13", "pass13")
        s.Post(Nothing, "保険者処理")
        s.Get("基FMENU1.aspx")
        Return s
    End Function

    ''' <summary>読込選択 (運用環境.netselect 1): the popup's はい (Button4) opens NET読選, which lists the archive
    ''' of insurer 1 (001); 実行 with it ticked writes its ﾈｯﾄﾜｰｸＦ row (DIV K, 読込Ｆ 1) and returns to 基FMENU1,
    ''' whose page goes on to the import (処理 読込処理 → Button3).</summary>
    Private Shared Sub ChooseArchive(s As WebClientSession, db As String)
        s.Post(Nothing, "Button4")
        Assert.Equal("001", s.Value("HCD101"))
        s.Post(Fields("読込Ｆ101", "on"), "実行ボタン")
        Assert.Equal("読込処理", s.Value("処理"))
        Assert.Equal("1", SiteFixture.Scalar(db, "SELECT 読込Ｆ FROM ﾈｯﾄﾜｰｸＦ WHERE " & Key & " AND div = 'K'"))
        s.Post(Nothing, "Button3")
        Assert.Equal("読込後処理", s.Value("処理"))
        s.Post(Nothing, "Button3")
    End Sub

    Private Shared Function Opened(s As WebClientSession) As String
        Return Regex.Match(s.Html, "window\.open\('([^']*)'").Groups(1).Value
    End Function

    Private Shared Function RunFile(folder As String, name As String) As String
        Return Path.Combine(SiteFixture.RunDir, folder, name)
    End Function

    ''' <summary>The insurer's uploads that 基FMENU1 keeps in WorkPath (DATA_…) until the import or いいえ deletes them.</summary>
    Private Shared Function Uploads() As String()
        Return Directory.GetFiles(Path.Combine(SiteFixture.RunDir, "work"), "DATA_*")
    End Function

    ''' <summary>Insurer 2's (二番町) archive as its report would bring it: the files of insurer 1's last
    ''' export with insurer 2's number and name, packed with lha.</summary>
    Private Shared Function SecondInsurersArchive() As Byte()
        Dim folder = Newest("work", "OUT_13001_*")
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "chh13002-" & SiteFixture.Port)).FullName
        Dim sjis = Encoding.GetEncoding(932)
        For Each name In {"CHCONTL", "CH02000"}
            File.WriteAllText(Path.Combine(dir, name), File.ReadAllText(Path.Combine(folder, name), sjis).Replace("2413001""", "2413002""").Replace(",13,001,", ",13,002,").Replace("一番市", "二番町"), sjis)
        Next
        Return Packed(dir, "chh130022024.lzh", "CHCONTL", "CH02000")
    End Function

    ''' <summary>The files packed anew with lha into the archive, in the same folder.</summary>
    Private Shared Function Packed(dir As String, archive As String, ParamArray names As String()) As Byte()
        File.Delete(Path.Combine(dir, archive))
        Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("lha", "aq " & archive & " " & String.Join(" ", names)) With {.WorkingDirectory = dir, .UseShellExecute = False})
            p.WaitForExit()
        End Using
        Return File.ReadAllBytes(Path.Combine(dir, archive))
    End Function

    ''' <summary>集計保険者選択: only the given insurers are summed.</summary>
    Private Shared Sub ChooseInsurers(s As WebClientSession, ParamArray hcds As Integer())
        s.Post(Nothing, "集計保険者選択")
        Dim f As New Dictionary(Of String, String)
        For i As Integer = 0 To 2
            f("ADD$" & i) = If(hcds.Contains(i + 1), (i + 1).ToString(), Nothing)
        Next
        s.Post(f, "実行")
    End Sub

    <Fact>
    Public Sub BatchCheck_RunsInTheBackgroundShowsProgressAndLandsOnTheErrorList_KSCK1CompletesIt()
        InsurerForm()
        ' The forms are entered (ﾁｪｯｸＦ 1, as the last form's save leaves it): the error print lists such insurers only.
        SiteFixture.Execute("kl001", "DELETE FROM 調状況Ｆ WHERE " & Key & " AND div = 'K'; INSERT INTO 調状況Ｆ (nendo, tcd, hcd, div, 画面Ｆ, ﾁｪｯｸＦ) VALUES ('2024-01-01', 13, 1, 'K', 1, 1);")
        Dim s = Kiban()
        s.Get("KCHECK.aspx?P=K1,0")
        s.Post(Fields("__EVENTTARGET", "Timer1"))
        Assert.Contains("処理状況：", s.Text)
        Ticks(s, "KCHECK.aspx")
        Assert.EndsWith("/ERR様.aspx", Page(s))
        Assert.Contains("保険基盤チェック結果", s.Text)
        Assert.NotEqual("0", SiteFixture.Scalar("kl001", "SELECT count(*) FROM cherr WHERE " & Key))

        s.Post(Nothing, "全エラー1")
        s.Get("MPRINT.aspx?P=ERR2")
        s.Post(Nothing, "ExeBtn")
        Assert.Equal(SiteFixture.Scalar("kl001", "SELECT string_agg(errcd, ',' ORDER BY kbn, errcd) FROM cherr WHERE " & Key).Split(","c),
                     SiteFixture.PdfCells(s.Bytes, "tb1_errcd"))

        s.Get("/LANRITRA2024/ERR様.aspx")
        s.Post(Nothing, "終了")
        Assert.EndsWith("/KSCK1.aspx", Page(s))
        s.Post(Fields("チェック完了", "on"), "終了")
        Assert.EndsWith("/基MENU1.aspx", Page(s))
        Assert.Equal("1", SiteFixture.Scalar("kl001", "SELECT ﾌﾛｯﾋﾟｨＦ FROM 調状況Ｆ WHERE " & Key & " AND div = 'K'"))
    End Sub

    <Fact>
    Public Sub Export_PacksTheFormsReportsThemToThePrefectureAndDownloads()
        InsurerForm()
        File.Delete(Path.Combine(SiteFixture.RunDir, "up", Archive))
        Dim s = CheckedInsurer()
        Export(s, "出力先1")
        Assert.Equal("県への報告を行いました。", s.Value("MSG_STR"))
        Assert.True(File.Exists(Path.Combine(SiteFixture.RunDir, "up", Archive)))
        Assert.NotEqual("", SiteFixture.Scalar("kl001", "SELECT 報告日付 FROM 調状況Ｆ WHERE " & Key & " AND div = 'K'"))

        s.Get("基FMENU1.aspx")
        Export(s, "出力先2")
        Assert.Equal("application/octet-stream", s.ContentType)
        Assert.Equal("-lh", Encoding.ASCII.GetString(s.Bytes, 2, 3))
    End Sub

    <Fact>
    Public Sub ReportButton_UploadsTheArchiveToThePrefecture()
        InsurerForm()
        Dim s = CheckedInsurer()
        Export(s, "出力先2")
        Dim bytes = s.Bytes
        File.Delete(Path.Combine(SiteFixture.RunDir, "up", Archive))
        s.Get("基FMENU1.aspx")
        s.PostFile(Fields("圧縮ファイル", Nothing), "FileUp市", Archive, bytes, "報告ボタン")
        Assert.Equal("県への報告を行いました。", s.Value("MSG_STR"))
        Assert.Equal(bytes, File.ReadAllBytes(Path.Combine(SiteFixture.RunDir, "up", Archive)))
    End Sub

    <Fact>
    Public Sub Import_PrefectureReadsTheInsurersArchive_AWrongNameIsRefused()
        InsurerForm()
        ' The 2-2 and 2-4 附表 are chosen too: the import makes their rows (様式22HF4, 様式24HF1) at the prefecture.
        SiteFixture.Execute("kl001", "UPDATE 基様式選択表 SET y022f = 1, y024f = 1, y02 = 1 WHERE " & Key & ";" &
            "DELETE FROM 様式2H WHERE " & FormKey & "; INSERT INTO 様式2H (年度, 都道府県番号, 保険者番号, h011, h012) VALUES ('2024-01-01', 13, 1, 5, 7);")
        Dim bytes As Byte()
        Dim s = CheckedInsurer()
        Export(s, "出力先2")
        ' 様式2H's H012 and 様式24HF042's H11201 cells emptied, as a file that another system writes may leave them.
        Dim folder = Newest("work", "OUT_13001_*")
        Dim sjis = Encoding.GetEncoding(932)
        File.WriteAllText(Path.Combine(folder, "CH02100"), File.ReadAllText(Path.Combine(folder, "CH02100"), sjis).Replace("2413001"",5,7,", "2413001"",5,,"), sjis)
        File.WriteAllText(Path.Combine(folder, "CH4F400"), """4F4022413001"",0,0,0,,0,0,0,7,0,0,0,0" & vbCrLf, sjis)
        bytes = Packed(folder, Archive, Directory.GetFiles(folder).Select(AddressOf Path.GetFileName).Where(Function(name) name <> Archive).ToArray())
        SiteFixture.Execute("kl000", "DELETE FROM 様式1H WHERE " & FormKey & "; DELETE FROM ﾈｯﾄﾜｰｸＦ WHERE " & Key & ";")

        s = PrefectureFmenu1()
        Dim noRadio = Fields("出力先", Nothing, "圧縮ファイル", Nothing)
        s.PostFile(noRadio, "FileUp県", "chh1300124.lzh", bytes, "事業月報保険者")
        Assert.Equal("正しいファイルを選択して下さい。", s.Value("MSG_STR"))

        s.PostFile(noRadio, "FileUp県", Archive, bytes, "事業月報保険者")
        Assert.Equal("読込選択", s.Value("YES処理"))
        Assert.Contains("「保険基盤」データの読み込みを行います。", s.Text)
        ChooseArchive(s, "kl000")
        Assert.EndsWith("/HK実行中.aspx", Page(s))
        Ticks(s, "HK実行中.aspx")
        Assert.EndsWith("/基FMENU1.aspx", Page(s))
        Assert.Equal("「保険基盤」データ入力処理が完了しました。", s.Value("MSG_STR"))
        Assert.Equal("一番市", SiteFixture.Scalar("kl000", "SELECT h011 FROM 様式1H WHERE " & FormKey))
        Assert.Equal("5,0", SiteFixture.Scalar("kl000", "SELECT h011 || ',' || h012 FROM 様式2H WHERE " & FormKey))
        Assert.Equal("0,7", SiteFixture.Scalar("kl000", "SELECT h11201 || ',' || h11501 FROM 様式24HF042 WHERE " & FormKey))
        Assert.Equal("1", SiteFixture.Scalar("kl000", "SELECT 完了Ｆ FROM 調状況Ｆ WHERE " & Key & " AND div = 'K'"))
        Assert.False(File.Exists(RunFile("up", Archive)))
        Assert.Equal(bytes, File.ReadAllBytes(RunFile("comp", Archive)))
    End Sub

    ''' <summary>The insurer reads its own archive back (運用 1: FileUp市, saved under WorkPath as DATA_…); the
    ''' popup's いいえ deletes the upload, and so does the import.</summary>
    <Fact>
    Public Sub Import_InsurerReadsItsOwnArchiveBack()
        InsurerForm()
        Array.ForEach(Uploads(), AddressOf File.Delete)
        Dim s = CheckedInsurer()
        Export(s, "出力先2")
        Dim bytes = s.Bytes
        SiteFixture.Execute("kl001", "DELETE FROM 様式1H WHERE " & FormKey & "; DELETE FROM ﾈｯﾄﾜｰｸＦ WHERE " & Key & ";")
        s.Get("基FMENU1.aspx")
        s.Post(Fields("入出", "入出2", "__EVENTTARGET", "入出2"))
        s.PostFile(Fields("圧縮ファイル", Nothing), "FileUp市", Archive, bytes, "事業月報保険者")
        Assert.Single(Uploads())
        s.Post(Nothing, "Button5")
        Assert.Empty(Uploads())
        s.PostFile(Fields("圧縮ファイル", Nothing), "FileUp市", Archive, bytes, "事業月報保険者")
        Assert.Equal("読込選択", s.Value("YES処理"))
        ChooseArchive(s, "kl001")
        Ticks(s, "HK実行中.aspx")
        Assert.Equal("「保険基盤」データ入力処理が完了しました。", s.Value("MSG_STR"))
        Assert.Equal("一番市", SiteFixture.Scalar("kl001", "SELECT h011 FROM 様式1H WHERE " & FormKey))
        Assert.Empty(Uploads())
    End Sub

    ''' <summary>The prefecture reads two insurers' archives at once (insurer 1's report, insurer 2's upload): the
    ''' second's files are joined to the first's (the work folder that HK実行中 reads holds each insurer's lines
    ''' once); both archives leave up/ for comp/.</summary>
    <Fact>
    Public Sub Import_TwoArchivesAreJoinedEachInsurerOnce()
        InsurerForm()
        Dim s = CheckedInsurer()
        Export(s, "出力先1")
        Dim second = SecondInsurersArchive()
        SiteFixture.Execute("kl000", "DELETE FROM 様式1H WHERE 年度 = '2024-01-01' AND 都道府県番号 = 13; DELETE FROM ﾈｯﾄﾜｰｸＦ WHERE nendo = '2024-01-01' AND tcd = 13;")
        s = PrefectureFmenu1()
        s.PostFile(Fields("出力先", Nothing, "圧縮ファイル", Nothing), "FileUp県", "chh130022024.lzh", second, "事業月報保険者")
        s.Post(Nothing, "Button4")
        Assert.Equal("002", s.Value("HCD102"))
        s.Post(Fields("読込Ｆ101", "on", "読込Ｆ102", "on"), "実行ボタン")
        s.Post(Nothing, "Button3")
        Assert.Equal("読込後処理", s.Value("処理"))
        Dim joined = File.ReadAllLines(Path.Combine(Newest("work", "IN_*"), "CH02000"), Encoding.GetEncoding(932))
        Assert.Equal({"020012413001", "020022413001", "020032413001", "020012413002", "020022413002", "020032413002"},
                     joined.Select(Function(line) line.Split(","c)(0).Trim(""""c)))
        s.Post(Nothing, "Button3")
        Ticks(s, "HK実行中.aspx")
        Assert.Equal("「保険基盤」データ入力処理が完了しました。", s.Value("MSG_STR"))
        Assert.Equal("一番市,二番町", SiteFixture.Scalar("kl000", "SELECT string_agg(h011, ',' ORDER BY 保険者番号) FROM 様式1H WHERE 年度 = '2024-01-01' AND 都道府県番号 = 13"))
        Assert.False(File.Exists(RunFile("up", Archive)) OrElse File.Exists(RunFile("up", "chh130022024.lzh")))
        Assert.Equal(second, File.ReadAllBytes(RunFile("comp", "chh130022024.lzh")))
    End Sub

    ''' <summary>様式2H/24H at the prefecture for insurer 1 (種別 1) and 2 (種別 2), no 附表 chosen.</summary>
    Private Shared Sub PrefectureForms()
        SiteFixture.Execute("kl000", "DELETE FROM 様式2H; DELETE FROM 様式24H; DELETE FROM 基様式選択表;" &
            "INSERT INTO 様式2H (年度, 都道府県番号, 保険者番号, h022, h041, h093, h096, h099) VALUES ('2024-01-01', 13, 1, 1000, 1, 100, 50, 20), ('2024-01-01', 13, 2, 0, 2, 101, 50, 20);" &
            "INSERT INTO 様式24H (年度, 都道府県番号, 保険者番号, h016, h026, h176) VALUES ('2024-01-01', 13, 1, 11, 22, 33), ('2024-01-01', 13, 2, 11, 22, 33);" &
            "INSERT INTO 基様式選択表 (nendo, tcd, hcd) VALUES ('2024-01-01', 13, 1), ('2024-01-01', 13, 2);")
    End Sub

    <Fact>
    Public Sub PrefectureMenu_ChoosesInsurersSumsThemAndPrints()
        PrefectureForms()
        Dim s = Kiban("ken13", "pass13")
        Assert.EndsWith("/基menu3.aspx", Page(s))
        ChooseInsurers(s, 1)
        Assert.EndsWith("/基menu3.aspx", Page(s))
        Assert.Equal("1,0,0", SiteFixture.Scalar("kl000", "SELECT string_agg(集計sel01::text, ',' ORDER BY hcd) FROM 県集計保険者 WHERE nendo = '2024-01-01' AND tcd = 13 AND div = 'K'"))

        s.Post(Nothing, "県01")
        Assert.EndsWith("/KSUMM.aspx", Page(s))
        Ticks(s, "KSUMM.aspx")
        Assert.EndsWith("/基MENU3.aspx", Page(s))
        Assert.Equal("1", SiteFixture.Scalar("kl000", "SELECT string_agg(保険者番号::text, ',') FROM 基盤安定表 WHERE 年度 = '2024-01-01' AND 都道府県番号 = 13"))
        Assert.Equal("170", SiteFixture.Scalar("kl000", "SELECT x0901 FROM 基盤安定表計 WHERE 年度 = '2024-01-01' AND 都道府県番号 = 13"))

        s.Post(Fields("処理", "処理2", "__EVENTTARGET", "処理2"))
        s.Post(Nothing, "県01")
        Assert.Equal("KPRINT.aspx?P=KK", Opened(s))
        Assert.Equal("1", SiteFixture.Scalar("kl000", "SELECT 印刷Ｆ FROM 調状県Ｆ WHERE nendo = '2024-01-01' AND tcd = 13 AND hcd = 0 AND div = 'K'"))
        s.Get(Opened(s))
        s.Post(Nothing, "ExeBtn")
        Assert.Equal("application/pdf", s.ContentType.ToLowerInvariant())

        s.Get("/LANRITRA2024/基menu3.aspx")
        s.Post(Nothing, "保険者処理")
        Assert.EndsWith("/基MENU2.aspx", Page(s))
    End Sub

    ''' <summary>The prefecture's check of several insurers (基MENU2: 複保, 複数選択 1 and 2, 一括処理) ends on HCD選択
    ''' (001 ×, 002 ○); its 終了 opens KSCK2, whose チェック完了 marks the chosen insurers done (ﾁｪｯｸ未Ｆ where ×)
    ''' and leaves insurer 3, not chosen, as it was.</summary>
    <Fact>
    Public Sub SeveralInsurersCheck_HcdChoiceEndsOnKSCK2_WhichCompletesTheChosenInsurers()
        PrefectureForms()
        SiteFixture.Execute("kl000", "UPDATE 様式2H SET h041 = 9 WHERE 保険者番号 = 1; DELETE FROM 調状況Ｆ WHERE nendo = '2024-01-01' AND tcd = 13 AND div = 'K';" &
            "INSERT INTO 調状況Ｆ (nendo, tcd, hcd, div) VALUES ('2024-01-01', 13, 1, 'K'), ('2024-01-01', 13, 2, 'K'), ('2024-01-01', 13, 3, 'K');")
        Try
            Dim s = Kiban("ken13", "pass13")
            s.Post(Nothing, "保険者処理")
            s.Post(Fields("複保", "on", "__EVENTTARGET", "複保"))
            s.Post(Fields("複保", "on"), "複数保険者設定")
            s.Post(Fields("SEL01", "on", "SEL02", "on"), "終了")
            s.Post(Fields("複保", "on", "処理区分", "処理3", "__EVENTTARGET", "処理3"))
            s.Post(Fields("複保", "on", "処理区分", "処理3"), "一括処理")
            Ticks(s, "KCHECK.aspx")
            Assert.Equal({"001", "×", "002", "○", ""}, {s.Value("HCD01"), s.Value("ERR01"), s.Value("HCD02"), s.Value("ERR02"), s.Value("HCD03")})
            s.Post(Nothing, "終了")
            Assert.EndsWith("/KSCK2.aspx", Page(s))
            s.Post(Fields("チェック完了", "on"), "終了")
            Assert.EndsWith("/基MENU2.aspx", Page(s))
            Dim today = Date.Today.ToString("yyyy-MM-dd")
            Assert.Equal("1:1,1,1,1," & today & " 2:1,1,1,0," & today & " 3:0,0,0,0", SiteFixture.Scalar("kl000",
                "SELECT string_agg(hcd || ':' || concat_ws(',', 印刷Ｆ, ﾌﾛｯﾋﾟｨＦ, 完了Ｆ, ﾁｪｯｸ未Ｆ, ﾁｪｯｸ日付), ' ' ORDER BY hcd) FROM 調状況Ｆ WHERE nendo = '2024-01-01' AND tcd = 13 AND div = 'K'"))
        Finally
            SiteFixture.Execute("kl000", "UPDATE 保険者マスタ SET sel = 0;")
        End Try
    End Sub

    <Fact>
    Public Sub Fmenu2_ChecksAndDownloadsTheNationalFile_ReadsItBack_RefusesAnotherYear()
        PrefectureForms()
        ' 様式21HF3N (CH1F700.KEN) filled and 様式21HF3 (CH1F300.KEN, read first into the same table) empty.
        SiteFixture.Execute("kl000", "DELETE FROM 様式21HF3; DELETE FROM 様式21HF3N; DELETE FROM 様式21HF32N;" &
            "INSERT INTO 様式21HF3N (年度, 都道府県番号, 保険者番号, h07101) VALUES ('2024-01-01', 13, 1, 7); INSERT INTO 様式21HF32N (年度, 都道府県番号, 保険者番号) VALUES ('2024-01-01', 13, 1);")
        SiteFixture.Execute("kl000", "DELETE FROM 調状況Ｆ WHERE " & Key & " AND div = 'K'; INSERT INTO 調状況Ｆ (nendo, tcd, hcd, div, 完了Ｆ) VALUES ('2024-01-01', 13, 1, 'K', 1);")
        Dim s = Kiban("ken13", "pass13")
        ChooseInsurers(s, 1)
        s.Post(Nothing, "県01")
        Ticks(s, "KSUMM.aspx")
        s.Post(Nothing, "データ入出力")
        Assert.EndsWith("/基FMENU2.aspx", Page(s))
        Assert.Equal("3", s.Value("LV"))

        s.Post(Nothing, "事業月報保険者")
        For i As Integer = 1 To 2
            If s.Value("処理") = "" Then s.Post(Nothing, "Button2")
        Next
        Assert.Equal("チェック処理", s.Value("処理"))
        s.Post(Nothing, "Button3")
        Assert.EndsWith("/KCHECK.aspx", Page(s))
        Ticks(s, "KCHECK.aspx")
        Assert.EndsWith("/基FMENU2.aspx", Page(s))
        Assert.Equal("チェック表示", s.Value("処理"))
        s.Post(Nothing, "Button3")
        Assert.Equal("9", s.Value("確認番号"))
        s.Post(Nothing, "Button2")
        Assert.Equal({"001", "×", ""}, {s.Value("HCD01"), s.Value("ERR01"), s.Value("HCD02")})
        s.Post(Nothing, "終了")
        Assert.EndsWith("/基FMENU2.aspx", Page(s))
        Assert.Equal("ERR確認処理", s.Value("処理"))
        s.Post(Nothing, "Button3")
        Assert.Contains("このまま出力を行いますか？", s.Text)
        s.Post(Nothing, "Button2")
        For i As Integer = 1 To 80
            If s.Value("処理") = "出力処理" Then s.Post(Nothing, "Button3")
        Next
        Assert.Equal("CH202413.lzh", s.Value("DWNAME"))
        s.Post(Nothing, "Button3")
        Assert.Equal("application/octet-stream", s.ContentType)
        Dim national = s.Bytes

        SiteFixture.Execute("kl000", "DELETE FROM 様式2H WHERE 保険者番号 = 1; UPDATE 様式21HF3N SET h07101 = 0 WHERE " & FormKey & ";")
        s.Get("基FMENU2.aspx")
        s.Post(Fields("入出", "入出2", "__EVENTTARGET", "入出2"))
        Dim noBox = Fields("圧縮ファイル", Nothing)
        s.PostFile(noBox, "FileUp県", "CH202313.lzh", national, "事業月報保険者")
        Assert.Equal("2024年度の保険基盤データではありません。", s.Value("MSG_STR"))
        s.PostFile(noBox, "FileUp県", "CH202413.lzh", national, "事業月報保険者")
        s.Post(Nothing, "Button4")
        Assert.False(File.Exists(RunFile("up", "CH202413.lzh")))
        s.PostFile(noBox, "FileUp県", "CH202413.lzh", national, "事業月報保険者")
        s.Get("/LANRITRA2024/基menu3.aspx")                  ' left unanswered: the menu's next opening drops it
        s.Post(Nothing, "データ入出力")
        Assert.False(File.Exists(RunFile("up", "CH202413.lzh")))
        s.Post(Fields("入出", "入出2", "__EVENTTARGET", "入出2"))
        s.PostFile(noBox, "FileUp県", "CH202413.lzh", national, "事業月報保険者")
        Assert.Equal("50", s.Value("確認番号"))
        s.Post(Nothing, "Button2")
        Assert.Equal("読込処理", s.Value("処理"))
        s.Post(Nothing, "Button3")
        Assert.Equal("「保険基盤」データ入力処理が完了しました。", s.Value("MSG_STR"))
        Assert.Equal("100", SiteFixture.Scalar("kl000", "SELECT h093 FROM 様式2H WHERE " & FormKey))
        Assert.Equal("7", SiteFixture.Scalar("kl000", "SELECT h07101 FROM 様式21HF3N WHERE " & FormKey))
        Assert.False(File.Exists(RunFile("up", "CH202413.lzh")))
        Assert.Equal(national, File.ReadAllBytes(RunFile("comp", "CH202413.lzh")))
    End Sub

    <Fact>
    Public Sub Menu3Lists_OpenTheFormChoiceAndProgressPdfs()
        PrefectureForms()
        SiteFixture.Execute("kl000", "DELETE FROM 調状況Ｆ WHERE nendo = '2024-01-01' AND tcd = 13 AND div = 'K';" &
            "INSERT INTO 調状況Ｆ (nendo, tcd, hcd, div, 完了Ｆ) VALUES ('2024-01-01', 13, 1, 'K', 1), ('2024-01-01', 13, 2, 'K', 0);")
        Dim s = Kiban("ken13", "pass13")
        s.Post(Nothing, "様式選択一覧")
        Assert.Equal("基様印刷.aspx", Opened(s))
        s.Get(Opened(s))
        Assert.Equal({"一番市", "二番町"}, SiteFixture.PdfCells(s.Bytes, "hm1_hnm"))
        s.Get("/LANRITRA2024/基menu3.aspx")
        s.Post(Nothing, "進行状況一覧")
        Assert.Equal("進行状況保基.aspx", Opened(s))
        s.Get(Opened(s))
        Assert.Equal({"一番市", "二番町"}, SiteFixture.PdfCells(s.Bytes, "hm1_hnm"))
        Assert.Equal({"1", "0"}, SiteFixture.PdfCells(s.Bytes, "完了Ｆ"))
    End Sub

    ''' <summary>The insurer's files: CHCONTL names the year, prefecture and insurer; each form record is
    ''' keyed by form number, year, prefecture and insurer (020012413001), era dates as year, month, day.</summary>
    <Fact>
    Public Sub ExportLayout_ControlRecordAndFormKeys()
        InsurerForm()
        Dim s = CheckedInsurer()
        Export(s, "出力先2")
        Dim folder = Newest("work", "OUT_13001_*")
        Dim sjis = Encoding.GetEncoding(932)
        Assert.StartsWith("""CTL012413001"",13,001,"""",""一番市""", File.ReadAllLines(Path.Combine(folder, "CHCONTL"), sjis)(0))
        Assert.Equal("""020012413001"",""一番市"",""市長"",6,6,1,""担当課"",""担当者"",""03-0000-0000"",""備考""",
                     File.ReadAllLines(Path.Combine(folder, "CH02000"), sjis)(0))
    End Sub

    ''' <summary>基盤安定表: 種別 1 (様式2H H041) fills the 04/06/08 columns, any other 種別 the 05/07 ones (08
    ''' stays 0); X10 is half of X0904 and the carried columns, rounded down.</summary>
    <Fact>
    Public Sub Summary_KindPicksTheColumnsAndX10IsHalfTheTotal()
        PrefectureForms()
        Dim s = Kiban("ken13", "pass13")
        ChooseInsurers(s, 1, 2)
        s.Post(Nothing, "県01")
        Ticks(s, "KSUMM.aspx")
        Dim row = Function(hcd As Integer) SiteFixture.Scalar("kl000", "SELECT concat_ws(',', x0401, x0404, x0501, x0504, x0601, x0604, x0701, x0704, x0801, x0804, x0901, x0904, x10) FROM 基盤安定表 WHERE 年度 = '2024-01-01' AND 都道府県番号 = 13 AND 保険者番号 = " & hcd)
        Assert.Equal("100,11,0,0,50,22,0,0,20,33,170,66,33", row(1))
        Assert.Equal("0,0,101,11,0,0,50,22,0,0,151,33,16", row(2))
    End Sub

    ''' <summary>A user with opt3 whose insurer the system lock holds for the year (KLSYSLOCK CHKIB, CHKIB_YM): 基FMENU1
    ''' forces 出力 and shuts 入力 with its 種別.</summary>
    <Fact>
    Public Sub Fmenu1_SystemLockShutsReadingAndItsKind()
        SiteFixture.Execute("klkyo", "UPDATE kluser SET opt3 = '1' WHERE id = 'ken13'; INSERT INTO klsyslock (tcd, hcd, chkib, chkib_ym) VALUES (13, 0, 1, '2024');")
        Try
            Dim s = PrefectureFmenu1()
            Assert.Equal({True, True, True}, {s.IsDisabled("入出2"), s.IsDisabled("種別1"), s.IsDisabled("種別2")})
        Finally
            SiteFixture.Execute("klkyo", "UPDATE kluser SET opt3 = '0' WHERE id = 'ken13'; DELETE FROM klsyslock WHERE hcd = 0;")
        End Try
    End Sub
End Class
