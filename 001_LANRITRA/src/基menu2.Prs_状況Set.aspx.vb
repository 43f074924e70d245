Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CHKIB.ClsCommon
Imports System.Web
Imports Microsoft.AspNet.Identity
Imports System.Data.Common

Partial Public Class 基menu2
    Inherits System.Web.UI.Page

    '----------------------------------------------------------
    '   基menuプロシージャー定義
    '----------------------------------------------------------
    Private Sub Prs_状況Set()
        ' Reads the first status row for the year, prefecture and insurer with DIV 'K' and colours
        ' the four stage boxes and three arrows. It also sets g状況f(1)–(4). The flags are tested in
        ' the order 完了Ｆ, ﾁｪｯｸＦ, 画面Ｆ, 選択Ｆ, and the first one that matches decides the display. When
        ' no row exists, one is created through kan.基S作.
        Dim dr As System.Data.Odbc.OdbcDataReader
        Dim SQL As String = ""
        Dim cn As New OdbcDbIf
        Dim flg_connect As Boolean = False
        SQL = "Select"
        SQL = SQL & " *"
        SQL = SQL & " From 調状況Ｆ"
        ' gﾈﾝﾄﾞ is a Date, turned into text by implicit conversion, and the numbers are joined
        ' directly into the SQL string.
        SQL = SQL & " Where NENDO ='" & gﾈﾝﾄﾞ & "'"
        SQL = SQL & "   And TCD =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        SQL = SQL & "   And HCD =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        SQL = SQL & "   And DIV ='K'"
        SQL = SQL & ";"
        ' Flags 0–10 are cleared first, so an early exit, a failure or an unmatched flag value
        ' leaves every stage at 0.
        For i = 0 To 10
            g状況f(i) = 0
        Next
        Try
            cn.Connect("kokuho", "kokuho", "kokuho", -1)
            flg_connect = True
            dr = cn.ExecuteSql2(SQL, -1)
            ' Only the first row is read, even if more rows match.
            If dr.HasRows = True Then
                dr.Read()

                ' IsDate guards against empty or null columns. For example, 2020/4/5 gives
                ' "20200405" for GetWareki, followed by "年4月5日 " and the time column.
                If IsDate(dr("ﾁｪｯｸ日付")) Then
                    ﾁｪｯｸ日時.Text = cm.GetWareki(Format(dr("ﾁｪｯｸ日付"), "yyyyMMdd").ToString) & "年" & Format(dr("ﾁｪｯｸ日付"), "M月d日 ") & dr("ﾁｪｯｸ時間").ToString
                Else
                    ﾁｪｯｸ日時.Text = ""
                End If
                If IsDate(dr("印刷日付")) Then
                    印刷日時.Text = cm.GetWareki(Format(dr("印刷日付"), "yyyyMMdd").ToString) & "年" & Format(dr("印刷日付"), "M月d日 ") & dr("印刷時間").ToString
                Else
                    印刷日時.Text = ""
                End If
                ' In multi-insurer mode both timestamps are blanked because no single insurer's
                ' dates apply.
                If 複保.Checked = True Then
                    ﾁｪｯｸ日時.Text = ""
                    印刷日時.Text = ""
                End If

                ' A completed row sets all four flags to 1. Its Return skips the Disconnect below,
                ' but Finally still closes the connection because flg_connect is still True.
                If dr("完了Ｆ") = 1 Then
                    状況1.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況１
                    状況2.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況2
                    状況3.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況3
                    状況4.BackColor = Drawing.Color.FromArgb(135, 206, 235) '状況4
                    状況1.ForeColor = Drawing.Color.FromArgb(128, 0, 0)
                    状況2.ForeColor = Drawing.Color.FromArgb(128, 0, 0)
                    状況3.ForeColor = Drawing.Color.FromArgb(128, 0, 0)
                    状況4.ForeColor = Drawing.Color.FromArgb(0, 0, 255)
                    矢1.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                    矢2.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                    矢3.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                    矢1.ForeColor = Drawing.Color.FromArgb(128, 0, 0)
                    矢2.ForeColor = Drawing.Color.FromArgb(128, 0, 0)
                    矢3.ForeColor = Drawing.Color.FromArgb(128, 0, 0)
                    矢1.Text = "▼"
                    矢2.Text = "▼"
                    矢3.Text = "▼"
                    g状況f(1) = 1
                    g状況f(2) = 1
                    g状況f(3) = 1
                    g状況f(4) = 1
                    Return
                End If

                ' The check stage gives flags 1,1,1,0, and the middle arrow reads "OR".
                If dr("ﾁｪｯｸＦ") = 1 Then
                    状況1.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況１
                    状況2.BackColor = Drawing.Color.FromArgb(135, 206, 235) '状況2
                    状況3.BackColor = Drawing.Color.FromArgb(135, 206, 235) '状況3
                    状況4.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況4
                    状況1.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    状況2.ForeColor = Drawing.Color.FromArgb(0, 0, 255)
                    状況3.ForeColor = Drawing.Color.FromArgb(0, 0, 255)
                    状況4.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    矢1.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                    矢2.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                    矢3.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                    矢1.ForeColor = Drawing.Color.FromArgb(128, 0, 0)
                    矢2.ForeColor = Drawing.Color.FromArgb(128, 0, 0)
                    矢3.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    矢1.Text = "▼"
                    矢2.Text = "OR"
                    矢3.Text = "▽"
                    g状況f(1) = 1
                    g状況f(2) = 1
                    g状況f(3) = 1
                    g状況f(4) = 0
                    Return
                End If

                ' The screen stage gives flags 0,1,0,0.
                If dr("画面Ｆ") = 1 Then
                    状況1.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況１
                    状況2.BackColor = Drawing.Color.FromArgb(135, 206, 235) '状況2
                    状況3.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況3
                    状況4.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況4
                    状況1.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    状況2.ForeColor = Drawing.Color.FromArgb(0, 0, 255)
                    状況3.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    状況4.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    矢1.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                    矢2.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                    矢3.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                    矢1.ForeColor = Drawing.Color.FromArgb(128, 0, 0)
                    矢2.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    矢3.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    矢1.Text = "▼"
                    矢2.Text = "▽"
                    矢3.Text = "▽"
                    g状況f(1) = 0
                    g状況f(2) = 1
                    g状況f(3) = 0
                    g状況f(4) = 0

                    Return
                End If

                ' A 選択Ｆ of 0 or 1 gives flags 1,0,0,0; any other value falls through, leaving the
                ' flags at 0 and the colours unchanged.
                If dr("選択Ｆ") = 1 Or dr("選択Ｆ") = 0 Then
                    状況1.BackColor = Drawing.Color.FromArgb(135, 206, 235) '状況１
                    状況2.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況2
                    状況3.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況3
                    状況4.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況4
                    状況1.ForeColor = Drawing.Color.FromArgb(0, 0, 255)
                    状況2.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    状況3.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    状況4.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    矢1.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                    矢2.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                    矢3.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                    矢1.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    矢2.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    矢3.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                    矢1.Text = "▽"
                    矢2.Text = "▽"
                    矢3.Text = "▽"
                    g状況f(1) = 1
                    g状況f(2) = 0
                    g状況f(3) = 0
                    g状況f(4) = 0

                    Return
                End If
            Else
                '----------------------------------------------------------
                '    作成処理①
                If kan.基S作(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) = False Then
                    ' If creation fails, the message is shown and Exit Sub leaves all flags at 0;
                    ' Finally still disconnects.
                    JMsgBox("状況ファイル", "作成に失敗しました。")
                    Exit Sub
                End If
                状況1.BackColor = Drawing.Color.FromArgb(135, 206, 235) '状況１
                状況2.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況2
                状況3.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況3
                状況4.BackColor = Drawing.Color.FromArgb(255, 237, 169) '状況4
                状況1.ForeColor = Drawing.Color.FromArgb(0, 0, 255)
                状況2.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                状況3.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                状況4.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                矢1.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                矢2.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                矢3.BackColor = Drawing.Color.FromArgb(255, 237, 169)
                矢1.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                矢2.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                矢3.ForeColor = Drawing.Color.FromArgb(0, 128, 0)
                矢1.Text = "▽"
                矢2.Text = "▽"
                矢3.Text = "▽"
                ' A newly created row is shown with the same colours and flags as the 選択Ｆ state.
                g状況f(1) = 1
                g状況f(2) = 0
                g状況f(3) = 0
                g状況f(4) = 0
            End If
            ' Clearing flg_connect after disconnecting stops Finally from disconnecting a second
            ' time.
            cn.Disconnect()
            flg_connect = False
            dr.Dispose()

        Catch ex As Exception
            ' Errors are shown in a message box and not rethrown, so Page_Load carries on to the
            ' button logic.
            JMsgBox("状況Set", ex.Message)
        Finally
            If flg_connect = True Then
                cn.Disconnect()
                If dr IsNot Nothing Then dr.Dispose()
            End If
            ' cn.Dispose runs on every path, including the early Returns.
            cn.Dispose()
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   ボタンコントロール
    '------------------------------------------------------------------------------
    Private Sub Prs_ボタンCtrl()
        ' Everything starts disabled (様0 buttons and SEL_ checkboxes, whose ticks are also cleared
        ' unless 処理4 is on), and each radio mode below then switches on only its own controls.
        Prs_ボタンAllCtrl(False)

        様式選択.Enabled = False
        様式選択.ForeColor = System.Drawing.Color.Gray

        一括処理.Enabled = False
        一括処理.ForeColor = System.Drawing.Color.Gray
        ' Prs_ClientCtrl runs before the multi-insurer branch, so it applies in both modes.
        Prs_ClientCtrl()

        ' The insurer code is refilled when empty, as after multi-insurer mode has cleared it, and
        ' the name is looked up again.
        If HCD.Text = "" Then
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
        End If

        ' Multi-insurer mode has its own rules, so none of the single-insurer logic below runs.
        If 複保.Checked = True Then
            Prs_ボタンCtrlFk()
            Exit Sub
        End If
        HCD.Enabled = True
        HCD.BackColor = System.Drawing.Color.White

        複数保険者設定.Enabled = False
        複数保険者設定.ForeColor = System.Drawing.Color.Gray

        If HCD.Text = "" Then
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
        End If

        If 処理1.Checked = True Then
            様式選択.Enabled = True
            様式選択.ForeColor = System.Drawing.Color.Purple
        End If

        If 処理2.Checked = True Then
            Prs_様式ボタンAllCtrl(True)
        End If

        ' 処理3 enables batch processing only while gLock is 0, but 処理4 below enables it whatever
        ' the lock.
        If 処理3.Checked = True And gLock = 0 Then
            一括処理.Enabled = True
            一括処理.ForeColor = System.Drawing.Color.Navy
        End If

        If 処理4.Checked = True Then
            '計算中 一部不可
            一括処理.Enabled = True
            一括処理.ForeColor = System.Drawing.Color.Navy
            Prs_様式ボタンAllCtrl(True)
        End If

        If 処理5.Checked = True Then
            Prs_様式ボタンAllCtrl(True)
        End If

        ' 処理6 switches the 様0 buttons back on, but Prs_ボタンAllCtrl still keeps the SEL_ checkboxes
        ' disabled in this mode.
        If 処理6.Checked = True Then
            '計算中
            Prs_ボタンAllCtrl(True)
            一括処理.Enabled = False
            一括処理.ForeColor = System.Drawing.Color.Gray
        End If

        ' A lock value of 1 hides form selection completely instead of just disabling it.
        If gLock = 1 Then
            様式選択.Visible = False
        Else
            様式選択.Visible = True
        End If

        ' The batch button caption follows SelStatus: "選択処理" when it returns True, "一括処理"
        ' otherwise.
        If SelStatus() = True Then
            一括処理.Text = "選択処理"
        Else
            一括処理.Text = "一括処理"
        End If

    End Sub

    '------------------------------------------------------------------------------
    '   ボタンコントロール
    '   複数保険者
    '------------------------------------------------------------------------------
    Private Sub Prs_ボタンCtrlFk()
        複数保険者設定.Enabled = True
        複数保険者設定.ForeColor = System.Drawing.Color.Green

        ' The single insurer code is cleared and locked because the work spans several insurers.
        HCD.Enabled = False
        HCD.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        HCD.Text = ""
        HNM.Text = "複数保険者処理"

        ﾁｪｯｸ日時.Text = ""
        印刷日時.Text = ""

        '----------------------------------------------------------
        '   作製TBL - 複数保険者Ｆ = 1
        Dim i As Integer
        ' Every g有無f entry from 1 to 99 is forced to 1, replacing what Prs_有無Set computed.
        For i = 1 To 99
            g有無f(i) = 1
        Next

        If 処理3.Checked = True And gLock = 0 Then
            一括処理.Enabled = True
            一括処理.ForeColor = System.Drawing.Color.Navy
        End If

        ' Unlike single-insurer mode, 処理4 here also enables every 様0 button and SEL_ checkbox.
        If 処理4.Checked = True Then
            '計算中 一部不可
            Prs_ボタンAllCtrl(True)
            一括処理.Enabled = True
            一括処理.ForeColor = System.Drawing.Color.Navy
        End If

        ' 処理5 and 処理6 enable the 様0 buttons but keep batch processing off; the checkboxes stay
        ' disabled because of those modes.
        If 処理5.Checked = True Then
            Prs_ボタンAllCtrl(True)
            一括処理.Enabled = False
            一括処理.ForeColor = System.Drawing.Color.Gray
        End If

        If 処理6.Checked = True Then
            Prs_ボタンAllCtrl(True)
            一括処理.Enabled = False
            一括処理.ForeColor = System.Drawing.Color.Gray
        End If

        ' The lock visibility and caption rules are the same as in single-insurer mode.
        If gLock = 1 Then
            様式選択.Visible = False
        Else
            様式選択.Visible = True
        End If

        If SelStatus() = True Then
            一括処理.Text = "選択処理"
        Else
            一括処理.Text = "一括処理"
        End If

    End Sub

    '------------------------------------------------------------------------------
    '   ボタンコントロール
    '   リセット
    '------------------------------------------------------------------------------
    Private Sub Prs_ボタンAllCtrl(Enable As Boolean)

        ' The list is walked in full, and controls are matched by type and by ID substring, not by
        ' name.
        Dim _Controlls As List(Of Control) = GetAllControlls(Page) 'ﾏｽﾀｰページからのｺﾝﾄﾛｰﾙを取り出すためにPageを使う
        For Each cl In _Controlls
            '親コントロールのリスト内にある全コントロールについて・・
            If cl IsNot Nothing Then
                If TypeOf cl Is System.Web.UI.WebControls.Button Then
                    ' Only buttons whose ID contains "様0" are affected.
                    If CType(cl, System.Web.UI.WebControls.Button).ID.Contains("様0") = True Then
                        CType(cl, System.Web.UI.WebControls.Button).Enabled = Enable
                        ' IIf returns Object, which is converted back to a Color for ForeColor.
                        CType(cl, System.Web.UI.WebControls.Button).ForeColor = IIf(Enable, System.Drawing.Color.Black, System.Drawing.Color.Gray)
                    End If
                End If
                If TypeOf cl Is System.Web.UI.WebControls.CheckBox Then
                    If CType(cl, System.Web.UI.WebControls.CheckBox).ID.Contains("SEL_") = True Then
                        ' Under 処理5 or 処理6 the checkboxes stay disabled whatever Enable is.
                        If 処理5.Checked = True Or 処理6.Checked = True Then
                            CType(cl, System.Web.UI.WebControls.CheckBox).Enabled = False
                        Else
                            CType(cl, System.Web.UI.WebControls.CheckBox).Enabled = Enable
                        End If
                        ' Ticks are cleared in every mode except 処理4, so selections carry across
                        ' postbacks only there.
                        If 処理4.Checked = False Then
                            CType(cl, System.Web.UI.WebControls.CheckBox).Checked = False
                        End If
                    End If
                End If

            End If
        Next
    End Sub

End Class
