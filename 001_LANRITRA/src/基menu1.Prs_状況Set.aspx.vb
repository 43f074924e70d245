Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.Odbc
Partial Public Class 基menu1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Reads the single 調状況Ｆ row for the session's year, prefecture number and insurer number with
    ''' DIV 'K'. It fills the check, print and report labels and paints the step labels 状況1 to 状況5
    ''' and the arrows 矢1 to 矢4. The flags are tested in a fixed order: 完了Ｆ, ﾌﾛｯﾋﾟｨＦ, ﾁｪｯｸＦ, 画面Ｆ,
    ''' then 選択Ｆ. The first one that matches decides the display, so a row with both ﾁｪｯｸＦ and 画面Ｆ
    ''' at 1 shows the ﾁｪｯｸ state. When no row exists, one is created and the initial state is
    ''' shown.
    ''' </summary>
    Private Sub Prs_状況Set()
        Dim Adp As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim Db As New OdbcDbIf
        Dim dbOpen As Boolean = False

        sql = "Select"
        sql = sql & " *"
        sql = sql & " From 調状況Ｆ"
        ' gﾈﾝﾄﾞ is concatenated as a Date, so it is converted by the current culture, and NENDO
        ' must hold text in that same form to match. TCD and HCD below are numeric and go in
        ' unquoted.
        sql = sql & " Where NENDO ='" & gﾈﾝﾄﾞ & "'"
        sql = sql & "   And TCD =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        sql = sql & "   And HCD =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        sql = sql & "   And DIV ='K'"
        sql = sql & ";"
        ' Slots 0 to 10 are cleared, but only 1 to 5 are set below. After an exception, a failed
        ' 基S作 call or an unmatched 選択Ｆ value, every flag reads 0.
        For I As Integer = 0 To 10
            g状況f(I) = 0
        Next

        Try
            Db.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)
            dbOpen = True

            Adp = Db.ExecuteSql2(sql, -1)
            ' Only the first row is read, and any further rows with the same key are ignored.
            If Adp.HasRows = True Then
                Adp.Read()

                ' IsDate turns NULL or non-date values into a blank label. For a date of April 5
                ' with time text 10:30, the label is the GetWareki result, then "年", then "4月5日
                ' 10:30".
                If IsDate(Adp("ﾁｪｯｸ日付")) Then
                    ﾁｪｯｸ日時.Text = cm.GetWareki(Format(Adp("ﾁｪｯｸ日付"), "yyyyMMdd").ToString()) & "年" &
                        Format(Adp("ﾁｪｯｸ日付"), "M月d日 ") & Adp("ﾁｪｯｸ時間").ToString()
                Else
                    ﾁｪｯｸ日時.Text = ""
                End If

                If IsDate(Adp("印刷日付")) Then
                    印刷日時.Text = cm.GetWareki(Format(Adp("印刷日付"), "yyyyMMdd").ToString()) & "年" &
                        Format(Adp("印刷日付"), "M月d日 ") & Adp("印刷時間").ToString()
                Else
                    印刷日時.Text = ""
                End If
                ' Multi-insurer mode blanks both timestamps even though they were just filled.
                If 複保.Checked = True Then
                    ﾁｪｯｸ日時.Text = ""
                    印刷日時.Text = ""
                End If
                ' Unlike the timestamps, the report label is not cleared in multi-insurer mode.
                ' 県報告状態 writes the same label from the log table, so whichever of the two runs
                ' later decides what is shown.
                If IsDate(Adp("報告日付")) Then
                    lbl報告.Text = "報告済 " & Format(Adp("報告日付"), "yyyy/MM/dd ")
                    lbl報告.Style("color") = "#000000"
                Else
                    lbl報告.Text = "未報告"
                    lbl報告.Style("color") = "#FF0000"
                End If
                ' Each branch ends in Exit Sub, which passes through Finally with dbOpen still
                ' True. The connection is therefore closed and the reader disposed there, not at
                ' the cleanup after the If.
                If Adp("完了Ｆ") = 1 Then
                    状況1.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況2.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況3.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況4.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況5.BackColor = Color.FromArgb(&H87, &HCE, &HEB)

                    状況1.ForeColor = Color.FromArgb(128, 0, 0)
                    状況2.ForeColor = Color.FromArgb(128, 0, 0)
                    状況3.ForeColor = Color.FromArgb(128, 0, 0)
                    状況4.ForeColor = Color.FromArgb(128, 0, 0)
                    状況5.ForeColor = Color.FromArgb(0, 0, 255)

                    矢1.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢2.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢3.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢4.BackColor = Color.FromArgb(&HFF, &HED, &HA9)

                    矢1.ForeColor = Color.FromArgb(128, 0, 0)
                    矢2.ForeColor = Color.FromArgb(128, 0, 0)
                    矢3.ForeColor = Color.FromArgb(128, 0, 0)
                    矢4.ForeColor = Color.FromArgb(128, 0, 0)

                    矢1.Text = "▼"
                    矢2.Text = "▼"
                    矢3.Text = "▼"
                    矢4.Text = "▼"

                    ' This is the only branch that sets slot 5 to 1; every slot from 1 to 5 is 1
                    ' here.
                    g状況f(1) = 1
                    g状況f(2) = 1
                    g状況f(3) = 1
                    g状況f(4) = 1
                    g状況f(5) = 1
                    Exit Sub
                End If
                'ﾌﾛｯﾋﾟｨ作成
                If Adp("ﾌﾛｯﾋﾟｨＦ") = 1 Then
                    状況1.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況2.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況3.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況4.BackColor = Color.FromArgb(&H87, &HCE, &HEB)
                    状況5.BackColor = Color.FromArgb(&HFF, &HED, &HA9)

                    状況1.ForeColor = Color.FromArgb(128, 0, 0)
                    状況2.ForeColor = Color.FromArgb(128, 0, 0)
                    状況3.ForeColor = Color.FromArgb(128, 0, 0)
                    状況4.ForeColor = Color.FromArgb(0, 0, 255)
                    状況5.ForeColor = Color.FromArgb(0, 128, 0)

                    矢1.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢2.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢3.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢4.BackColor = Color.FromArgb(&HFF, &HED, &HA9)

                    矢1.ForeColor = Color.FromArgb(128, 0, 0)
                    矢2.ForeColor = Color.FromArgb(128, 0, 0)
                    矢3.ForeColor = Color.FromArgb(128, 0, 0)
                    矢4.ForeColor = Color.FromArgb(0, 128, 0)

                    矢1.Text = "▼"
                    矢2.Text = "▼"
                    矢3.Text = "▼"
                    矢4.Text = "▽"

                    ' Slots 1 to 4 are 1 and slot 5 is 0, matching the arrows: 矢1 to 矢3 show ▼ and
                    ' 矢4 shows ▽.
                    g状況f(1) = 1
                    g状況f(2) = 1
                    g状況f(3) = 1
                    g状況f(4) = 1
                    g状況f(5) = 0
                    Exit Sub
                End If
                'ﾁｪｯｸII作成
                If Adp("ﾁｪｯｸＦ") = 1 Then
                    状況1.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況2.BackColor = Color.FromArgb(&H87, &HCE, &HEB)
                    状況3.BackColor = Color.FromArgb(&H87, &HCE, &HEB)
                    状況4.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況5.BackColor = Color.FromArgb(&HFF, &HED, &HA9)

                    状況1.ForeColor = Color.FromArgb(0, 128, 0)
                    状況2.ForeColor = Color.FromArgb(0, 0, 255)
                    状況3.ForeColor = Color.FromArgb(0, 0, 255)
                    状況4.ForeColor = Color.FromArgb(0, 128, 0)
                    状況5.ForeColor = Color.FromArgb(0, 128, 0)

                    矢1.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢2.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢3.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢4.BackColor = Color.FromArgb(&HFF, &HED, &HA9)

                    矢1.ForeColor = Color.FromArgb(128, 0, 0)
                    矢2.ForeColor = Color.FromArgb(128, 0, 0)
                    矢3.ForeColor = Color.FromArgb(0, 128, 0)
                    矢4.ForeColor = Color.FromArgb(0, 128, 0)

                    矢1.Text = "▼"
                    矢2.Text = "OR"
                    矢3.Text = "▽"
                    矢4.Text = "▽"

                    ' Slots 1 to 3 are 1. This is the only state in which 矢2 shows "OR" instead of
                    ' an arrow.
                    g状況f(1) = 1
                    g状況f(2) = 1
                    g状況f(3) = 1
                    g状況f(4) = 0
                    g状況f(5) = 0
                    Exit Sub
                End If
                '画面処理中
                If Adp("画面Ｆ") = 1 Then
                    状況1.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況2.BackColor = Color.FromArgb(&H87, &HCE, &HEB)
                    状況3.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況4.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況5.BackColor = Color.FromArgb(&HFF, &HED, &HA9)

                    状況1.ForeColor = Color.FromArgb(0, 128, 0)
                    状況2.ForeColor = Color.FromArgb(0, 0, 255)
                    状況3.ForeColor = Color.FromArgb(0, 128, 0)
                    状況4.ForeColor = Color.FromArgb(0, 128, 0)
                    状況5.ForeColor = Color.FromArgb(0, 128, 0)

                    矢1.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢2.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢3.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢4.BackColor = Color.FromArgb(&HFF, &HED, &HA9)

                    矢1.ForeColor = Color.FromArgb(128, 0, 0)
                    矢2.ForeColor = Color.FromArgb(0, 128, 0)
                    矢3.ForeColor = Color.FromArgb(0, 128, 0)
                    矢4.ForeColor = Color.FromArgb(0, 128, 0)

                    矢1.Text = "▼"
                    矢2.Text = "▽"
                    矢3.Text = "▽"
                    矢4.Text = "▽"

                    ' Only slot 2 is 1 here. Slot 1 is 0, although the 選択 branch and the no-row
                    ' branch both set it to 1.
                    g状況f(1) = 0
                    g状況f(2) = 1
                    g状況f(3) = 0
                    g状況f(4) = 0
                    g状況f(5) = 0
                    Exit Sub
                End If
                '指定年度選択
                If (Adp("選択Ｆ") = 1 Or Adp("選択Ｆ") = 0) Then
                    状況1.BackColor = Color.FromArgb(&H87, &HCE, &HEB)
                    状況2.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況3.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況4.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    状況5.BackColor = Color.FromArgb(&HFF, &HED, &HA9)

                    状況1.ForeColor = Color.FromArgb(0, 0, 255)
                    状況2.ForeColor = Color.FromArgb(0, 128, 0)
                    状況3.ForeColor = Color.FromArgb(0, 128, 0)
                    状況4.ForeColor = Color.FromArgb(0, 128, 0)
                    状況5.ForeColor = Color.FromArgb(0, 128, 0)

                    矢1.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢2.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢3.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                    矢4.BackColor = Color.FromArgb(&HFF, &HED, &HA9)

                    矢1.ForeColor = Color.FromArgb(0, 128, 0)
                    矢2.ForeColor = Color.FromArgb(0, 128, 0)
                    矢3.ForeColor = Color.FromArgb(0, 128, 0)
                    矢4.ForeColor = Color.FromArgb(0, 128, 0)

                    矢1.Text = "▽"
                    矢2.Text = "▽"
                    矢3.Text = "▽"
                    矢4.Text = "▽"

                    g状況f(1) = 1
                    g状況f(2) = 0
                    g状況f(3) = 0
                    g状況f(4) = 0
                    g状況f(5) = 0
                    Exit Sub
                End If

            Else '状況ｾｯﾄ
                ' No row exists yet, so one is created through kan.基S作 with the multi-insurer
                ' value and EdHcd市. On failure an alert is queued and Exit Sub leaves every flag
                ' at 0, while Finally still closes the connection.
                If kan.基S作(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) = False Then
                    JMsgBox("状況ファイル", "作成に失敗しました。")
                    Exit Sub
                End If
                状況1.BackColor = Color.FromArgb(&H87, &HCE, &HEB)
                状況2.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                状況3.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                状況4.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                状況5.BackColor = Color.FromArgb(&HFF, &HED, &HA9)

                状況1.ForeColor = Color.FromArgb(0, 0, 255)
                状況2.ForeColor = Color.FromArgb(0, 128, 0)
                状況3.ForeColor = Color.FromArgb(0, 128, 0)
                状況4.ForeColor = Color.FromArgb(0, 128, 0)
                状況5.ForeColor = Color.FromArgb(0, 128, 0)

                矢1.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                矢2.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                矢3.BackColor = Color.FromArgb(&HFF, &HED, &HA9)
                矢4.BackColor = Color.FromArgb(&HFF, &HED, &HA9)

                矢1.ForeColor = Color.FromArgb(0, 128, 0)
                矢2.ForeColor = Color.FromArgb(0, 128, 0)
                矢3.ForeColor = Color.FromArgb(0, 128, 0)
                矢4.ForeColor = Color.FromArgb(0, 128, 0)

                矢1.Text = "▽"
                矢2.Text = "▽"
                矢3.Text = "▽"
                矢4.Text = "▽"

                ' The new record gets the same display and flags as a 選択Ｆ of 0 or 1.
                g状況f(1) = 1
                g状況f(2) = 0
                g状況f(3) = 0
                g状況f(4) = 0
                g状況f(5) = 0
            End If

            ' Setting dbOpen to False keeps Finally from disconnecting and disposing the reader a
            ' second time. Db.Dispose in Finally runs on every path.
            Db.Disconnect()
            dbOpen = False
            Adp.Dispose()
        Catch ex As Exception
            Call JMsgBox("状況Set", ex.Message)
        Finally
            If dbOpen = True Then
                Db.Disconnect()
                If Adp IsNot Nothing Then Adp.Dispose()
            End If
            Db.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the buttons for single-insurer mode. Every 様0 button and both action buttons start
    ''' disabled and grayed, and the If blocks below add to that starting state. 処理6 grays 一括処理
    ''' again after enabling all 様0 buttons.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()

        Call Prs_ボタンAllCtrl(False)

        '様式選択ボタン処理
        様式選択.Enabled = False
        様式選択.ForeColor() = Color.Gray
        '一括処理ボタン
        一括処理.Enabled = False
        一括処理.ForeColor() = Color.Gray

        Call Prs_ClientCtrl()

        ' An empty HCD is filled with the insurer number padded to three digits, so 5 becomes
        ' "005". The name lookup then filters on HCD alone, with no TCD condition.
        If HCD.Text = "" Then
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
        End If
        If 処理1.Checked Then
            様式選択.Enabled = True
            様式選択.ForeColor() = Color.Purple
        End If

        If 処理2.Checked Then
            Call Prs_様式ボタンAllCtrl(True)
        End If

        ' With the lock flag at 1, 処理3 leaves 一括処理 disabled, while 処理4 below enables it regardless
        ' of the lock.
        If 処理3.Checked And gLock = 0 Then
            一括処理.Enabled = True
            一括処理.ForeColor() = Color.Navy
        End If

        If 処理4.Checked Then
            一括処理.Enabled = True
            一括処理.ForeColor() = Color.Navy
            Call Prs_様式ボタンAllCtrl(True)
        End If

        If 処理5.Checked Then
            Call Prs_様式ボタンAllCtrl(True)
        End If

        If 処理6.Checked Then
            Call Prs_ボタンAllCtrl(True)
            一括処理.Enabled = False
            一括処理.ForeColor() = Color.Gray
        End If

        ' The lock also hides 様式選択 entirely, on top of whatever Enabled state was set above.
        If gLock = 1 Then
            様式選択.Visible = False
        Else
            様式選択.Visible = True
        End If
        ' A gopt2 of "1" hides the report label, and any other value, including empty, shows it.
        If gopt2 = "1" Then
            lbl報告.Visible = False
        Else
            lbl報告.Visible = True
        End If
        ' This is the same caption rule as SEL_CheckedChanged. It is applied here so the caption
        ' matches the checkboxes after the buttons are redrawn.
        If SelStatus() Then
            一括処理.Text = "選択処理"
        Else
            一括処理.Text = "一括処理"
        End If
    End Sub


    ''' <summary>
    ''' Multi-insurer version of the button layout. It does not begin by disabling everything, so
    ''' controls keep their earlier state unless a 処理 option below changes them. Here 処理5 enables
    ''' all 様0 buttons, where single-insurer mode calls the 様式 button routine instead.
    ''' </summary>
    Private Sub Prs_ボタンCtrlFk()

        複数保険者設定.Enabled = True
        複数保険者設定.ForeColor() = Color.Green

        ' HCD is locked, cleared and shaded pale yellow, and HNM gets a fixed caption in place of
        ' a looked-up insurer name.
        HCD.Enabled = False
        HCD.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
        HCD.Text = ""
        HNM.Text = "複数保険者処理"
        ﾁｪｯｸ日時.Text = ""
        印刷日時.Text = ""

        ' Slots 1 to 99 are set to 1; slot 0 is left as it was.
        For I As Integer = 1 To 99
            g有無f(I) = 1
        Next

        If 処理3.Checked And gLock = 0 Then
            一括処理.Enabled = True
            一括処理.ForeColor() = Color.Navy
        End If

        If 処理4.Checked Then
            Call Prs_ボタンAllCtrl(True)
            一括処理.Enabled = True
            一括処理.ForeColor() = Color.Navy
        End If

        If 処理5.Checked Then
            Call Prs_ボタンAllCtrl(True)
            一括処理.Enabled = False
            一括処理.ForeColor() = Color.Gray
        End If
        ' This matches 処理5: all buttons are enabled and 一括処理 is grayed.
        If 処理6.Checked Then
            Call Prs_ボタンAllCtrl(True)
            一括処理.Enabled = False
            一括処理.ForeColor() = Color.Gray
        End If
        If gLock = 1 Then
            様式選択.Visible = False
        Else
            様式選択.Visible = True
        End If
        If SelStatus() Then
            一括処理.Text = "選択処理"
        Else
            一括処理.Text = "一括処理"
        End If
    End Sub

    ''' <summary>
    ''' Walks every control on the page through GetAllControlls, including nested ones, not only
    ''' direct children. Buttons whose ID contains "様0" follow Enable and turn black when on and
    ''' gray when off. Checkboxes whose ID contains "SEL_" follow the rules below.
    ''' </summary>
    Private Sub Prs_ボタンAllCtrl(Enable As Boolean)
        Dim ctrlList = GetAllControlls(Me.Page)

        For Each ctrl In ctrlList
            If ctrl IsNot Nothing Then
                If TypeOf (ctrl) Is System.Web.UI.WebControls.Button Then
                    If TryCast(ctrl, System.Web.UI.WebControls.Button).ID.Contains("様0") = True Then
                        TryCast(ctrl, System.Web.UI.WebControls.Button).Enabled = Enable
                        CType(ctrl, System.Web.UI.WebControls.Button).ForeColor() = IIf(Enable = True, Color.Black, Color.Gray)
                    End If
                End If
                If TypeOf (ctrl) Is System.Web.UI.WebControls.CheckBox Then
                    If TryCast(ctrl, System.Web.UI.WebControls.CheckBox).ID.Contains("SEL_") = True Then
                        ' While 処理5 or 処理6 is checked, the selection boxes stay disabled even when
                        ' Enable is True.
                        If 処理5.Checked = True Or 処理6.Checked = True Then
                            TryCast(ctrl, System.Web.UI.WebControls.CheckBox).Enabled = False
                        Else
                            TryCast(ctrl, System.Web.UI.WebControls.CheckBox).Enabled = Enable
                        End If
                        ' Outside 処理4 every selection box is unchecked, so SelStatus then returns
                        ' False and the caption reads 一括処理. For example, Enable True with 処理5
                        ' checked leaves the boxes both disabled and unchecked.
                        If 処理4.Checked = False Then
                            TryCast(ctrl, System.Web.UI.WebControls.CheckBox).Checked = False
                        End If
                    End If
                End If
            End If
        Next
    End Sub

End Class
