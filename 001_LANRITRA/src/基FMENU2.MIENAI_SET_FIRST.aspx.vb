Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基FMENU2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Sets up the screen for a new request. It first loads the operating-environment flags and the
    ''' session globals into hidden fields and writes defaults into the visible controls. A snapshot
    ''' restored from the session then overwrites those defaults, and the lock rule overrides both,
    ''' so the three steps must keep this order.
    ''' </summary>
    Private Sub MIENAI_SET_FIRST()
        bodyid.Style.Item("background-color") = "#F0F8F1"
        運用.Value = cm.Refer("運用環境", "SYSTEM", "", "")
        ﾈｯﾄ選択.Value = cm.Refer("運用環境", "NETSELECT", "", "") '0:ネットワーク使用しない 1:使用
        ' These flags come from the same 運用環境 table as 運用 and ﾈｯﾄ選択, and MIENAI_SAVE/MIENAI_LOAD
        ' carry them through the session, so they survive the trip to the check screen.
        NETREPORT.Value = cm.Refer("運用環境", "NETREPORT", "", "") '報告書の提出 0:使用しない 1:使用する
        NETWORK.Value = cm.Refer("運用環境", "NETWORK", "", "") '特権アカウント 0:使用しない 1:使用する

        ' The hidden fields hold the values that later handlers read: 年度_SV feeds every SQL filter
        ' and log call, TCD_SV the prefecture filters, and menu the 終了 redirect.
        userid.Value = guserid
        menu.Value = gmenu
        年度_SV.Value = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        TCD_SV.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ

        ' Only this exact start date is moved forward five months (DateAdd "M", 5 gives
        ' 2019/06/01) before it is turned into the era year label; every other value is converted
        ' as it stands.
        If pm.gﾈﾝﾄﾞ = "2019/01/01" Then
            年度.Text = cm.GetWareki(DateAdd("M", 5, pm.gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
        Else
            年度.Text = cm.GetWareki(pm.gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
        End If

        ' The prefecture number is padded to two digits, so 7 becomes "07". The padded text goes
        ' unquoted into the master lookup filter and is compared with Val in 読込処理.
        TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
        ' TNAME is a lookup result and is read-only, so it is only ever filled by code: here, or
        ' in MIENAI_LOAD.
        TNAME.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
        ' LV is compared as a string with "3" in Button1_Click before output is allowed; opt3 is
        ' tested after any restore for the lock rule.
        LV.Value = pm.gikbn1
        opt3.Value = gopt3

        TNAME.ReadOnly = True
        ﾈｯﾄﾜｰｸ報告.Visible = False 'ｺｰﾄﾞ復活のために残しておく「支払基金提出用」ｺｰﾄﾞ復活のために残しておく

        ' The upload control is always shown here; the restore path (入出2) relies on the files it
        ' leaves in the session.
        FileUp県.Visible = True

        ' SKIP_FLG stays True until defaults, restored state and the lock rule are all applied;
        ' every CheckedChanged handler returns at once while it is set.
        SKIP_FLG = True
        '右半分
        圧縮ファイル.Checked = True : 圧縮ファイル.Enabled = False
        ﾈｯﾄﾜｰｸ報告.Checked = False 'ｺｰﾄﾞ復活のために残しておく
        入出1.Checked = True
        入出2.Checked = False

        ' The snapshot exists only when MIENAI_SAVE ran before this page was left for the check or
        ' HCD選択 screens. MIENAI_LOAD removes the key, so the restore happens once.
        If Session("CkFDMENU2") IsNot Nothing Then
            Call MIENAI_LOAD()
        End If

        ' This runs after the restore, so a restored 入出2 selection is forced back to 入出1 and 入出2
        ' is disabled whenever opt3 is "1" or "2" and SysLock_Get returns 1.
        If (opt3.Value = "1" Or opt3.Value = "2") AndAlso SysLock_Get() = 1 Then
            入出1.Checked = True
            入出2.Checked = False
            入出1.Enabled = True
            入出2.Enabled = False
        End If

        ' SKIP_FLG is lowered before MES_DSP, so user clicks on later postbacks reach the handlers
        ' again.
        SKIP_FLG = False

        ' The message must follow the final radio state, including any lock override made just
        ' above.
        Call MES_DSP()
    End Sub

    ''' <summary>
    ''' Captures every visible and hidden value that the screen needs, plus gCHK, into one
    ''' Param_StructF under "CkFDMENU2". The local pm hides the page-level pm used elsewhere, so
    ''' nothing here touches the navigation parameters.
    ''' </summary>
    Private Sub MIENAI_SAVE()
        Dim pm As Param_StructF = Nothing
        pm.p圧縮ファイル = 圧縮ファイル.Checked
        pm.pﾈｯﾄﾜｰｸ報告 = ﾈｯﾄﾜｰｸ報告.Checked
        pm.p年度 = 年度.Text
        pm.pTCD = TCD.Text
        pm.pTNAME = TNAME.Text
        pm.p処理1 = 処理1.Text
        pm.p入出1 = 入出1.Checked
        pm.p入出2 = 入出2.Checked
        pm.p年度_SV = 年度_SV.Value
        pm.pTCD_SV = TCD_SV.Value
        pm.p運用 = 運用.Value
        pm.pLV = LV.Value
        pm.pDWNAME = DWNAME.Value
        pm.pDWPATH = DWPATH.Value
        pm.p処理 = 処理.Value
        pm.pYES処理 = YES処理.Value
        pm.pNO処理 = NO処理.Value
        pm.pupPATH = upPATH.Value
        pm.pupNAME = upNAME.Value
        pm.pﾈｯﾄ選択 = ﾈｯﾄ選択.Value
        pm.pNETWORK = NETWORK.Value
        pm.pNETREPORT = NETREPORT.Value
        ' gCHK is the only page field saved here; the check branch of Button3_Click sets it to "1"
        ' just before saving.
        pm.pCHK = gCHK
        pm.pUSERID = userid.Value
        pm.pOPT3 = opt3.Value

        ' The old snapshot is dropped first, so the session holds only the latest one.
        If Session("CkFDMENU2") IsNot Nothing Then
            Session.Remove("CkFDMENU2")
        End If
        Session.Add("CkFDMENU2", pm)

    End Sub
    ''' <summary>
    ''' Reverses MIENAI_SAVE field by field. It needs "CkFDMENU2" to hold a Param_StructF, because
    ''' DirectCast throws for any other type. MIENAI_SET_FIRST only calls it after checking that the
    ''' key is present.
    ''' </summary>
    Private Sub MIENAI_LOAD()
        Dim pm As New Param_StructF
        pm = DirectCast(Session("CkFDMENU2"), Param_StructF)

        圧縮ファイル.Checked = pm.p圧縮ファイル
        ﾈｯﾄﾜｰｸ報告.Checked = pm.pﾈｯﾄﾜｰｸ報告
        年度.Text = pm.p年度
        TCD.Text = pm.pTCD
        TNAME.Text = pm.pTNAME
        処理1.Text = pm.p処理1
        入出1.Checked = pm.p入出1
        入出2.Checked = pm.p入出2
        年度_SV.Value = pm.p年度_SV
        TCD_SV.Value = pm.pTCD_SV
        運用.Value = pm.p運用
        LV.Value = pm.pLV
        DWNAME.Value = pm.pDWNAME
        DWPATH.Value = pm.pDWPATH
        処理.Value = pm.p処理
        YES処理.Value = pm.pYES処理
        NO処理.Value = pm.pNO処理
        upPATH.Value = pm.pupPATH
        upNAME.Value = pm.pupNAME
        ﾈｯﾄ選択.Value = pm.pﾈｯﾄ選択
        NETWORK.Value = pm.pNETWORK
        NETREPORT.Value = pm.pNETREPORT
        ' gCHK comes back as it was saved, so a check run before the redirect is still recorded
        ' after returning.
        gCHK = pm.pCHK
        userid.Value = pm.pUSERID
        opt3.Value = pm.pOPT3

        ' Removing the key means a later first load without a new save starts from the defaults
        ' again.
        If Session("CkFDMENU2") IsNot Nothing Then
            Session.Remove("CkFDMENU2")
        End If

    End Sub

    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        ' menu.Value is the gmenu global copied in MIENAI_SET_FIRST.
        Response.Redirect(menu.Value)
    End Sub

    ''' <summary>
    ''' Picks the status text from the radio buttons. 入出1 wins if both are checked; if neither is
    ''' checked, 処理1 keeps its previous text.
    ''' </summary>
    Private Sub MES_DSP()
        Dim MES1 As String = ""
        Dim MES2 As String = ""
        If 入出1.Checked = True Then MES1 = "国への提出データを作成します。"
        If 入出2.Checked = True Then MES2 = "国への提出データを復元します。"

        If MES1 <> "" Then
            処理1.Text = MES1 : Exit Sub
        End If

        If MES2 <> "" Then
            処理1.Text = MES2 : Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Only the SKIP_FLG guard remains, so a change to this box has no effect on the page.
    ''' </summary>
    Protected Sub 圧縮ファイル_CheckedChanged(sender As Object, e As EventArgs) Handles 圧縮ファイル.CheckedChanged
        If SKIP_FLG = True Then Exit Sub

    End Sub

    Protected Sub ﾈｯﾄﾜｰｸ報告_CheckedChanged(sender As Object, e As EventArgs) Handles ﾈｯﾄﾜｰｸ報告.CheckedChanged
        If SKIP_FLG = True Then Exit Sub

    End Sub

    ''' <summary>
    ''' SKIP_FLG is raised around MES_DSP so that any handler reached during the update returns at
    ''' once, and it is lowered afterwards for later clicks.
    ''' </summary>
    Protected Sub 入出1_CheckedChanged(sender As Object, e As EventArgs) Handles 入出1.CheckedChanged
        If SKIP_FLG = True Then Exit Sub
        SKIP_FLG = True
        Call MES_DSP()
        SKIP_FLG = False
    End Sub

    ''' <summary>
    ''' Same guard pattern as 入出1, so either radio button refreshes the message.
    ''' </summary>
    Protected Sub 入出2_CheckedChanged(sender As Object, e As EventArgs) Handles 入出2.CheckedChanged
        If SKIP_FLG = True Then Exit Sub
        SKIP_FLG = True
        Call MES_DSP()
        SKIP_FLG = False
    End Sub

    ''' <summary>
    ''' Opens the confirm dialog chain. 確認番号 records which question is open, and 確認処理 (Yes) and
    ''' 確認NO処理 (No) branch on it. Create mode checks the year and aggregation level first; restore
    ''' mode runs 県読込チェック and asks question 50.
    ''' </summary>
    Protected Sub Button1_Click(sender As Object, e As EventArgs) Handles 事業月報保険者.Click
        If 入出1.Checked Then
            '県会計(保険者のCSV項目は県選択)
            If 年度_SV.Value = "" Then
                MSG_STR.Value = "指定年度エラー" & vbCrLf & vbCrLf & _
                 "処理する年度を指定して下さい。"
                MSG_KBN.Value = "1"
                Exit Sub
            End If

            ' This is a string comparison: "2" is rejected and "3" passes, and "10" also sorts
            ' before "3".
            If LV.Value < "3" Then
                MSG_STR.Value = "集計処理が完了していませんのでデータ出力は行なえません。"
                MSG_KBN.Value = "1"
                Exit Sub
            End If
            ' If a 県集計保険者 row with DIV='K' exists for the year and prefecture, the user is warned
            ' first (question 1) before the normal question 2. The apostrophes in the year are
            ' doubled, and Val turns a non-numeric TCD into 0.
            If cm.Exist(1, 0, "県集計保険者", "集計SEL01", "NENDO='" & 年度_SV.Value.Replace("'", "''") & "' AND TCD=" & Val(TCD_SV.Value) & " AND DIV='K'") = True Then
                確認MES1.Text = "　全保険者での「集計」がされていませんが"
                確認MES2.Text = "　データ出力処理を行いますか？"
                確認番号.Value = 1
                確認YesNo.Show()
                Exit Sub
            Else
                確認MES1.Text = "　　　　　　　保険基盤データの作成を行います。"
                確認MES2.Text = "　　　　　　　実行してよろしいですか？"
                確認番号.Value = 2
                確認YesNo.Show()
            End If
        End If
        ' This is a separate If, not an Else, so create mode falls through to here after showing
        ' its dialog; the branch only acts when 入出2 is checked.
        If 入出2.Checked Then
            If 県読込チェック() = False Then Exit Sub
            確認MES1.Text = "　　　　　　　保険基盤の読み込みを行います。"
            確認MES2.Text = "　　　　　　　実行してよろしいですか？"
            確認番号.Value = 50
            確認YesNo.Show()
        End If

    End Sub

    ''' <summary>
    ''' Yes-button state machine. Question 1 reopens as question 2. Question 2 sets 処理 to "チェック処理",
    ''' question 10 to "出力処理" and question 50 to "読込処理", and Button3_Click carries out those 処理
    ''' values. Question 9 saves state and moves to HCD選択.
    ''' </summary>
    Protected Sub 確認処理(sender As Object, e As EventArgs) Handles Button2.Click
        If 確認番号.Value = 1 Then
            確認MES1.Text = "　　　　　　　保険基盤データの作成を行います。"
            確認MES2.Text = "　　　　　　　実行してよろしいですか？"
            確認番号.Value = 2
            確認YesNo.Show()
            Exit Sub
        End If

        If 確認番号.Value = 2 Then
            処理.Value = "チェック処理"
        End If

        If 確認番号.Value = 9 Then
            '次画面へPassing
            Call MIENAI_SAVE()
            ' A fresh HCD選択 session entry replaces any left over from an earlier visit.
            If Session("HCD選択") IsNot Nothing Then
                Session.Remove("HCD選択")
            End If
            Session.Add("HCD選択", New Object)

            ' These page-level parameters tell HCD選択 which year and prefecture to use and where to
            ' return; gmenu3 points back to this page.
            pm.gﾈﾝﾄﾞ = 年度_SV.Value          '(F)和暦なら西暦に変換後
            pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = TCD_SV.Value  '(F)都道府県番号
            pm.gmenu = "基MENU3.aspx"        '次に遷移MENU
            pm.gmenu1 = "HCD選択.aspx"       '次に遷移MENU
            pm.gmenu2 = "ERR様.aspx"         'エラーメニュー
            pm.gmenu3 = "基FMENU2.aspx"
            pm.gskbn1 = "K"
            pm.gskbn2 = "F"
            Session("Param") = pm
            ' Server.Transfer ends the current request, so the Exit Sub after it is not reached in
            ' normal flow.
            Server.Transfer(pm.gmenu1)
            Exit Sub
        End If

        If 確認番号.Value = 10 Then
            処理.Value = "出力処理"
            継続番号.Value = "000"
            実行MES.Text = "進達情報"
        End If

        If 確認番号.Value = 50 Then
            処理.Value = "読込処理"
        End If

    End Sub

    ''' <summary>
    ''' No-button handling. Declining question 9 (view errors) offers output anyway as question 10.
    ''' Declining question 50 deletes the uploaded files listed in "基FDMENU2_FILE" and clears that
    ''' key. 処理 is emptied unless the new question was opened.
    ''' </summary>
    Protected Sub 確認NO処理(sender As Object, e As EventArgs) Handles Button4.Click
        If 確認番号.Value = 9 Then
            確認MES1.Text = "　　　　　　　このまま出力を行いますか？"
            確認MES2.Text = ""
            確認番号.Value = 10
            確認YesNo.Show()
            Exit Sub

        End If

        If 確認番号.Value = 50 Then
            If Session("基FDMENU2_FILE") IsNot Nothing Then
                UPFILE = Session("基FDMENU2_FILE")
                If UPFILE IsNot Nothing Then
                    ' Each entry is deleted only if PATH plus FNAME still exists, so files already
                    ' removed are skipped.
                    For i As Integer = 0 To UPFILE.Length - 1
                        If System.IO.File.Exists(System.IO.Path.Combine(UPFILE(i).PATH, UPFILE(i).FNAME)) Then
                            System.IO.File.Delete(System.IO.Path.Combine(UPFILE(i).PATH, UPFILE(i).FNAME))
                        End If
                    Next
                End If
                Session.Remove("基FDMENU2_FILE")
            End If
        End If
        処理.Value = ""
    End Sub

    ''' <summary>
    ''' Runs the step named in 処理. Most branches clear 処理 first, so a repeated postback does not run
    ''' the step again.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If 処理.Value = "ダウンロード" Then
            処理.Value = ""

            ' The name and path are copied before the hidden fields are emptied, so a failed send
            ' leaves no stale download request.
            Dim strfile As String = DWNAME.Value
            Dim pathF As String = DWPATH.Value
            ' The original encoding is kept so the error branch can restore it after it was
            ' switched to Shift_JIS.
            Dim encSV As System.Text.Encoding = Response.ContentEncoding

            Try
                DWNAME.Value = "" : DWPATH.Value = ""

                ' DWPATH comes back from a hidden field, so only a file under WorkPath is sent.
                If System.IO.File.Exists(pathF) = False OrElse Not 基FMENU1.作業パス内(pathF) Then
                    MSG_STR.Value = "ダウンロードファイルが見つかりませんでした。"
                    MSG_KBN.Value = "1"
                    Exit Sub
                End If

                Dim objResp As System.Web.HttpResponse = System.Web.HttpContext.Current.Response

                ' Buffered page output is discarded so that only the file bytes are sent; the
                ' URL-encoded name keeps Japanese file names intact in the header.
                objResp.Clear()
                objResp.Buffer = True
                objResp.ContentType = "application/octet-stream"
                objResp.ContentEncoding = System.Text.Encoding.GetEncoding("shift_jis")
                objResp.AddHeader("content-disposition", "attachment; filename=" + System.Web.HttpUtility.UrlEncode(strfile))

                objResp.TransmitFile(pathF)
                objResp.Flush()
                ' SuppressContent stops the page markup from being appended after the transmitted
                ' file.
                objResp.SuppressContent = True

            Catch ex As System.Threading.ThreadAbortException
                'Do Nothing

            Catch ex As Exception
                ' The HTML content type and original encoding are restored so the error message
                ' renders as a normal page.
                Response.Clear()
                Response.ClearHeaders()
                Response.ContentType = "text/html"
                Response.ContentEncoding = encSV
                MSG_STR.Value = "ダウンロードファイルの送信に失敗しました。" & vbCrLf & vbCrLf & ex.Message
                MSG_KBN.Value = "1"
                Exit Sub
            End Try
        End If

        If 処理.Value = "読込処理" Then
            処理.Value = ""

            ' Its Boolean result is not used here; 読込処理 writes its own success or error message
            ' into MSG_STR.
            Call 読込処理()
            実行中.Hide()
            Exit Sub
        End If

        If 処理.Value = "出力処理" Then
            ' On success 処理 is left as "出力処理" and 実行中 stays open; only a False result hides the
            ' dialog and clears 処理.
            If 出力処理_切断対策() = False Then
                実行中.Hide() : 処理.Value = "" : Exit Sub
            End If
            Exit Sub
        End If

        ' The error view ends here; the user is asked again whether to output (question 10).
        If 処理.Value = "ERR確認処理" Then
            処理.Value = ""
            確認MES1.Text = "　　　　　　　このまま出力を行いますか？"
            確認MES2.Text = ""
            確認番号.Value = 10
            確認YesNo.Show()
            Exit Sub
        End If

        ' The redirect target is built as "KCHECK.aspx?P=F2,1". State is saved first so
        ' MIENAI_SET_FIRST can restore it on return, and the bulk check is logged before leaving.
        If 処理.Value = "チェック処理" Then
            処理.Value = ""
            gCHK = "1"
            Dim LinkStr As String
            Call MIENAI_SAVE()
            LinkStr = "" : LinkStr = LinkStr & "KCHECK.aspx?P=F2"
            LinkStr = LinkStr & "," & 1.ToString
            cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, "全保険者", "保険基盤", "チェック処理（一括）", "")
            Response.Redirect(LinkStr)
        End If

        If 処理.Value = "チェック表示" Then
            処理.Value = ""
            ' Any "×" in 正誤 for this year and prefecture sends the user to question 9 (show
            ' errors); otherwise output is confirmed directly as question 10.
            If cm.Exist(1, "×", "CHERR", "正誤", "NENDO='" & 年度_SV.Value.Replace("'", "''") & "' And TCD=" & Val(TCD_SV.Value)) = True Then
                確認MES1.Text = "保険者様式のチェック処理にてエラーが残っている状態です。"
                確認MES2.Text = "チェック内容を表示しますか？"
                確認番号.Value = 9
                確認YesNo.Show()
                Exit Sub
            Else
                確認MES1.Text = "　　　　　　　保険基盤データの作成を行います。"
                確認MES2.Text = "　　　　　　　実行してよろしいですか？"
                確認番号.Value = 10
                確認YesNo.Show()
            End If
        End If

        処理.Value = ""
    End Sub
End Class
