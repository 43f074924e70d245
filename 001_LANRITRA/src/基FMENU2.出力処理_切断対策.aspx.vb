' Exports one prefecture's insurance-base data as a series of fixed-name .KEN files, one file per
' call, and then packs them into a single LZH archive for download. The hidden field 継続番号 carries
' the step number between requests. The session entry clsFpdck carries the output folder, work
' path and check count, so each call must follow the previous one in the same session, beginning
' at step 000. A second routine accepts an uploaded archive whose name follows the same CH + year
' + code pattern the export produces. It records the saved files under session key 基FDMENU2_FILE.
Imports System.IO
Imports System.Configuration
Imports System.Web

Partial Public Class 基FMENU2
    Inherits System.Web.UI.Page

#Region "出力処理_切断対策"
    ''' <summary>
    ''' Runs exactly one export step per call, or the final packaging once the step counter reaches
    ''' END. Returns True when that step succeeds; on any failure it returns False with MSG_STR set
    ''' and MSG_KBN set to 1.
    ''' </summary>
    Private Function 出力処理_切断対策() As Boolean

        ' rean stays empty, so the folder name is built only from the code, date and time.
        Dim rean As String = ""
        Dim clsFpdck As New FPDCLASSck '帳票クラス
        Dim CON_OPEN As Boolean = False
        Dim TRANS_START As Boolean = False

        Dim fd As tag_FD
        fd = Nothing

        出力処理_切断対策 = False

        Dim strYear As String = ""
        Dim strTcd As String = ""
        Dim strOFOLD As String = ""
        Dim strFName As String = ""

        strYear = 年度_SV.Value
        ' Val yields 0 for non-numeric text, and the format pads to two digits, so "5" becomes
        ' "05".
        strTcd = Val(TCD_SV.Value).ToString("00")

        ' "000" begins a new run; any other value resumes from the state the previous step left in
        ' session.
        Select Case 継続番号.Value
            Case "000"
                '初期処理
                clsFpdck.CHKCNT = 0
                clsFpdck.OUTCNT = 0
                継続番号.Value = "001"

                ' The run folder is created under WorkPath, and every later step writes into it by
                ' rebuilding the same path from session.
                strFName = ConfigurationManager.AppSettings("WorkPath") '作業パス
                ' The time includes milliseconds so separate runs get separate folders; with code
                ' 05 the name is OUT_05_ followed by yyyyMMdd, an underscore, HHmmss and three
                ' millisecond digits.
                strOFOLD = "OUT_" & strTcd & rean & "_" & System.DateTime.Now.ToString("yyyyMMdd") & "_" & System.DateTime.Now.ToString("HHmmss") & System.DateTime.Now.Millisecond.ToString("000")
                Directory.CreateDirectory(Path.Combine(strFName, strOFOLD))

            Case Else
                ' A resume call with no saved state stops here, before the connection is opened.
                If Session("clsFpdck") Is Nothing Then MSG_STR.Value = "セッション異常。処理を中止します。" : MSG_KBN.Value = "1" : Exit Function
                fd = Session("clsFpdck")
                clsFpdck.CHKCNT = fd.CHKCNT
                strOFOLD = fd.gFold
                strFName = fd.gPath
                ' The entry is removed at once and re-added only after a step succeeds, so after
                ' an exception the next resume call finds no entry and stops with the session
                ' message.
                Session.Remove("clsFpdck")
        End Select

        Try
            clsFpdck.Open()

            CON_OPEN = True

            ' Each step writes one file into the run folder, and 実行MES then shows the name of the
            ' form that the next step will produce.
            Select Case 継続番号.Value
                Case "001" '当道府県マスタ
                    clsFpdck.進達国出(strFName & "\" & strOFOLD & "\CHSINTAT.KEN", strYear, strTcd)
                    ' Only the first step aborts on a zero count: nothing counted after the
                    ' prefecture master file is treated as missing master data.
                    If clsFpdck.CHKCNT = 0 Then Throw New Exception("進達国出 当道府県マスタが設定されていません。", New Exception())
                    実行MES.Text = "様式第２－１号"

                Case "002" '様式第2-1号
                    clsFpdck.基FD021国(strFName & "\" & strOFOLD & "\CH02100.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－２号"

                Case "003" '様式第2-2号
                    clsFpdck.基FD022国(strFName & "\" & strOFOLD & "\CH02200.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－３号"

                Case "004" '様式第2-3号
                    clsFpdck.基FD023国(strFName & "\" & strOFOLD & "\CH02300.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－４号"

                Case "005" '様式第2-4号
                    clsFpdck.基FD024国(strFName & "\" & strOFOLD & "\CH02400.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－５号"

                Case "006" '様式第2-5号
                    clsFpdck.基FD025国(strFName & "\" & strOFOLD & "\CH02500.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２号"

                Case "007" '様式第2号
                    clsFpdck.基FD01国(strFName & "\" & strOFOLD & "\CH02000.KEN", strYear, strTcd)
                    実行MES.Text = "様式第７号"

                Case "008" '様式第7号
                    clsFpdck.基FD03国(strFName & "\" & strOFOLD & "\CH07000.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－１号附表"

                Case "009" '様式第21号その１'
                    clsFpdck.基FD021F1国(strFName & "\" & strOFOLD & "\CH1F100.KEN", strYear, strTcd)

                Case "010" '様式第21号その２'
                    clsFpdck.基FD021F2国(strFName & "\" & strOFOLD & "\CH1F200.KEN", strYear, strTcd)

                Case "011" '様式第21号その３'
                    clsFpdck.基FD021F3国(strFName & "\" & strOFOLD & "\CH1F300.KEN", strYear, strTcd)

                Case "012" '様式第21号その４'
                    clsFpdck.基FD021F4国(strFName & "\" & strOFOLD & "\CH1F400.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－２号附表"

                Case "013" '様式第22号その１'
                    clsFpdck.基FD022F1国(strFName & "\" & strOFOLD & "\CH2F100.KEN", strYear, strTcd)

                Case "014" '様式第22号その２'
                    clsFpdck.基FD022F2国(strFName & "\" & strOFOLD & "\CH2F200.KEN", strYear, strTcd)

                Case "015" '様式第22号その３'
                    clsFpdck.基FD022F3国(strFName & "\" & strOFOLD & "\CH2F300.KEN", strYear, strTcd)

                Case "016" '様式第22号その４'
                    clsFpdck.基FD022F4国(strFName & "\" & strOFOLD & "\CH2F400.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－３号附表"

                Case "017" '様式第23号その１'
                    clsFpdck.基FD023F1国(strFName & "\" & strOFOLD & "\CH3F100.KEN", strYear, strTcd)

                Case "018" '様式第23号その２'
                    clsFpdck.基FD023F2国(strFName & "\" & strOFOLD & "\CH3F200.KEN", strYear, strTcd)

                Case "019" '様式第23号その３'
                    clsFpdck.基FD023F3国(strFName & "\" & strOFOLD & "\CH3F300.KEN", strYear, strTcd)

                Case "020" '様式第23号その４'
                    clsFpdck.基FD023F4国(strFName & "\" & strOFOLD & "\CH3F400.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－４号附表"

                Case "021" '様式第24号その１'
                    clsFpdck.基FD024F1国(strFName & "\" & strOFOLD & "\CH4F100.KEN", strYear, strTcd)

                Case "022" '様式第24号その２'
                    clsFpdck.基FD024F2国(strFName & "\" & strOFOLD & "\CH4F200.KEN", strYear, strTcd)

                Case "023" '様式第24号その３'
                    clsFpdck.基FD024F3国(strFName & "\" & strOFOLD & "\CH4F300.KEN", strYear, strTcd)

                Case "024" '様式第24号その４'
                    clsFpdck.基FD024F4国(strFName & "\" & strOFOLD & "\CH4F400.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－５号附表"

                Case "025" '様式第25号その１'
                    clsFpdck.基FD025F1国(strFName & "\" & strOFOLD & "\CH5F100.KEN", strYear, strTcd)

                Case "026" '様式第25号その２'
                    clsFpdck.基FD025F2国(strFName & "\" & strOFOLD & "\CH5F200.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－１号附表　続き"

                Case "027" '様式第21号その１'
                    clsFpdck.基FD021F1続国(strFName & "\" & strOFOLD & "\CH1F500.KEN", strYear, strTcd)

                Case "028" '様式第21号その２'
                    clsFpdck.基FD021F2続国(strFName & "\" & strOFOLD & "\CH1F600.KEN", strYear, strTcd)

                Case "029" '様式第21号その３'
                    clsFpdck.基FD021F3続国(strFName & "\" & strOFOLD & "\CH1F700.KEN", strYear, strTcd)

                Case "030" '様式第21号その４'
                    clsFpdck.基FD021F4続国(strFName & "\" & strOFOLD & "\CH1F800.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－２号附表　続き"

                Case "031" '様式第22号その１'
                    clsFpdck.基FD022F1続国(strFName & "\" & strOFOLD & "\CH2F500.KEN", strYear, strTcd)

                Case "032" '様式第22号その２'
                    clsFpdck.基FD022F2続国(strFName & "\" & strOFOLD & "\CH2F600.KEN", strYear, strTcd)

                Case "033" '様式第22号その３'
                    clsFpdck.基FD022F3続国(strFName & "\" & strOFOLD & "\CH2F700.KEN", strYear, strTcd)

                Case "034" '様式第22号その４'
                    clsFpdck.基FD022F4続国(strFName & "\" & strOFOLD & "\CH2F800.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－３号附表　続き"

                Case "035" '様式第23号その１'
                    clsFpdck.基FD023F1続国(strFName & "\" & strOFOLD & "\CH3F500.KEN", strYear, strTcd)

                Case "036" '様式第23号その２'
                    clsFpdck.基FD023F2続国(strFName & "\" & strOFOLD & "\CH3F600.KEN", strYear, strTcd)

                Case "037" '様式第23号その３'
                    clsFpdck.基FD023F3続国(strFName & "\" & strOFOLD & "\CH3F700.KEN", strYear, strTcd)

                Case "038" '様式第23号その４'
                    clsFpdck.基FD023F4続国(strFName & "\" & strOFOLD & "\CH3F800.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－４号附表　続き"

                Case "039" '様式第24号その１'
                    clsFpdck.基FD024F1続国(strFName & "\" & strOFOLD & "\CH4F500.KEN", strYear, strTcd)

                Case "040" '様式第24号その２'
                    clsFpdck.基FD024F2続国(strFName & "\" & strOFOLD & "\CH4F600.KEN", strYear, strTcd)

                Case "041" '様式第24号その３'
                    clsFpdck.基FD024F3続国(strFName & "\" & strOFOLD & "\CH4F700.KEN", strYear, strTcd)

                Case "042" '様式第24号その４'
                    clsFpdck.基FD024F4続国(strFName & "\" & strOFOLD & "\CH4F800.KEN", strYear, strTcd)
                    実行MES.Text = "様式第２－５号附表　続き"

                Case "043" '様式第25号その３'
                    clsFpdck.基FD025F1続国(strFName & "\" & strOFOLD & "\CH5F300.KEN", strYear, strTcd)
                    実行MES.Text = "集計表"

                Case "044"
                    ' Steps 044 and 045 are both given the same CHK1000.KEN path.
                    clsFpdck.基FD安国(strFName & "\" & strOFOLD & "\CHK1000.KEN", strYear, strTcd)

                Case "045"
                    clsFpdck.基FD安計国(strFName & "\" & strOFOLD & "\CHK1000.KEN", strYear, strTcd)
                    継続番号.Value = "END"

            End Select

            If 継続番号.Value <> "END" Then
                継続番号.Value = 継続番号.Value.Substring(0, 1) & (Val(継続番号.Value.Substring(1, 2)) + 1).ToString("00")
                If Session("clsFpdck") IsNot Nothing Then Session.Remove("clsFpdck")
                ' Only CHKCNT, the folder and the path carry over between requests; OUTCNT and
                ' anything else in clsFpdck start fresh on each call.
                fd.CHKCNT = clsFpdck.CHKCNT
                fd.gFold = strOFOLD
                fd.gPath = strFName
                Session.Add("clsFpdck", fd)
            End If

            If 継続番号.Value = "END" Then

                ' CHKCNT has been carried through every step, so zero here means the whole run
                ' produced nothing to check.
                If clsFpdck.CHKCNT = 0 Then
                    MSG_STR.Value = "データの出力に失敗しました。" & vbCrLf & vbCrLf & _
                           "再度、やり直して下さい。"
                    MSG_KBN.Value = "1"
                    Exit Function
                End If

                '圧縮
                Dim remotefile As String = ""
                ' strYear must parse as a date; a date in 2024 with code "05" gives CH202405.lzh,
                ' the same name 県読込チェック requires on upload.
                remotefile = "CH" & DateTime.Parse(strYear).ToString("yyyy") & Integer.Parse(strTcd).ToString("00") & ".lzh" '特殊文字でエラーにならないようCがoemAnsiの関係

                Dim strFILEArg As String = """a"""
                Dim optpara = """-r1 -jp0 -c1 -m1 -n1"""
                Dim strSpathArg As String = """" & strFName & "\" & strOFOLD & "\" & remotefile & """"
                Dim strDpathArg As String = ""
                strDpathArg = """" & strFName & "\" & strOFOLD & "\" & "*.*" & """"

                ' LHA32.EXE is run from the site's bin folder with the add command "a", the option
                ' string, the archive path and the *.* source, each quoted so paths with spaces
                ' survive.
                Dim process As System.Diagnostics.Process = System.Diagnostics.Process.Start(System.Web.HttpContext.Current.Server.MapPath("./") + "/bin/LHA32.EXE", strFILEArg & " " & optpara & " " & strSpathArg & " " & strDpathArg)

                ' プロセスが終了するまで待機する
                process.WaitForExit()

                ' WaitForExit has already blocked until the archiver finished, so the exit code is
                ' final; a nonzero code is turned into text by ErrorMessage_Unlha32.
                Dim exitCode As Long = process.ExitCode
                process.Dispose()
                If exitCode <> 0 Then
                    ' エラーがあった場合はここに入り、exitCodeには終了コードが入る
                    MSG_STR.Value = "ファイルの圧縮に失敗しました。ERR:" & ErrorMessage_Unlha32(exitCode)
                    MSG_KBN.Value = "1"
                    Exit Function
                End If

                基SKFD(clsFpdck, strYear, strTcd)

                'ダウンロード
                DWNAME.Value = remotefile
                ' DWNAME, DWPATH and 処理 hand the archive name and full path to the page for
                ' download.
                DWPATH.Value = Path.Combine(strFName, strOFOLD, remotefile)
                処理.Value = "ダウンロード"

                '履歴書込
                cm.CyouLog_Put(userid.Value, strYear, strYear, TNAME.Text, "保険基盤", "データ出力処理　都道府県レイアウト", "")

            End If

            出力処理_切断対策 = True

        Catch ex As Exception
            ' The failure is logged before the message is set, so every exception leaves a log
            ' entry.
            cm.CyouLog_Put(userid.Value, strYear, strYear, TNAME.Text, "保険基盤", "データ出力処理（失敗）都道府県レイアウト", "")
            'クローズ
            If TRANS_START = True Then
                TRANS_START = False
                clsFpdck.DBC.RollbackTransaction()
            End If
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            Exit Function
        Finally
            ' Finally also runs on the Exit Function paths inside Try, so the connection is closed
            ' after success, failure or early exit; CON_OPEN keeps Close from running when Open
            ' itself threw.
            If CON_OPEN = True Then
                clsFpdck.Close()
            End If
        End Try

    End Function
#End Region

#Region "県読込チェック"
    ''' <summary>
    ''' Validates the uploaded archive name, saves every posted file to UpPath and lists them in
    ''' session; returns True only when all of them pass.
    ''' </summary>
    Private Function 県読込チェック() As Boolean

        Dim I As Integer = -1

        県読込チェック = False

        ReDim UPFILE(0)
        UPFILE(0).Initialize()

        Dim upPath As String = ConfigurationManager.AppSettings("UpPath")
        ' An empty file name means no file was chosen, so nothing is saved.
        If FileUp県.FileName.Length = 0 Then
            MSG_STR.Value = "入力ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Function
        ElseIf FileUp県.FileName.Length <> 0 Then
            Try
                ' Loops over every posted file, not only FileUp県, and each one must carry the
                ' expected name.
                For Me_kenuploadpcnt As Integer = 0 To Request.Files.Count - 1
                    Dim uploadfile As HttpPostedFile = Request.Files(Me_kenuploadpcnt)
                    ' The expected name uses 年度_SV and TCD.Text, and the upload name is
                    ' upper-cased, so ch202405.lzh matches CH202405.LZH.
                    If "CH" & DateTime.Parse(年度_SV.Value).ToString("yyyy") & Val(TCD.Text).ToString("00") & ".LZH" <> Path.GetFileName(uploadfile.FileName).ToUpper Then
                        MSG_STR.Value = DateTime.Parse(年度_SV.Value).ToString("yyyy") & "年度の保険基盤データではありません。"
                        MSG_KBN.Value = "1"
                        ' Files saved by earlier iterations stay in UpPath when a later one is
                        ' rejected, and the session list is not updated.
                        Exit Function
                    Else
                        ' The file keeps its own name in UpPath, so a later upload with the same
                        ' name lands on the same path.
                        uploadfile.SaveAs(upPath & "\" & Path.GetFileName(uploadfile.FileName)) '一旦ファイル名を誰とするが必要
                        upNAME.Value = Path.GetFileName(uploadfile.FileName) '表示ファイル名
                    End If
                    I = I + 1
                    ReDim Preserve UPFILE(I)
                    UPFILE(I).Initialize()

                    UPFILE(I).PATH = upPath
                    UPFILE(I).FNAME = Path.GetFileName(uploadfile.FileName)

                Next

                ' The session list is replaced only when at least one file was accepted.
                If I > -1 Then
                    If Session("基FDMENU2_FILE") IsNot Nothing Then Session.Remove("基FDMENU2_FILE")
                    Session.Add("基FDMENU2_FILE", UPFILE)
                End If

            Catch ex As Exception
                ' Any exception, including a 年度_SV value that does not parse as a date, is
                ' reported as an upload failure.
                MSG_STR.Value = "サーバーへのファイルアップロードに失敗しました。"
                MSG_KBN.Value = "1"
                Exit Function
            End Try
        End If

        県読込チェック = True

    End Function
#End Region

End Class
