' Handles the result-deletion page. On first load it copies the session parameter structure into
' page variables and shows the fiscal year, prefecture and insurer read-only. It then restores
' earlier choices from the "実績削除" session entry and attaches confirmation prompts to the delete
' and clear buttons. The checkboxes are named CHK_Y001 onward and are reached by index 1 to 様式数,
' so saving, restoring and enabling them all depend on that naming. Hensu_Set stores the choices
' in the same layout that Gamen_Set reads back.
Imports System.Data.SqlClient

Partial Public Class 実績削除
    Inherits System.Web.UI.Page

#Region "グローバル宣言"

#End Region

#Region "ロード処理"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session.Item("Param") Is Nothing Then
            ' Without the parameter structure the user is sent to the login page in timeout mode,
            ' and the single-argument Redirect ends the request.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session.Item("Param"), ClsCommon.Param_Struct)
        End If

        gklpara = pm.gklpara
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gken = pm.gken
        ggap = pm.ggap
        gopt3 = pm.gopt3
        gmenu = pm.gmenu
        gmenu1 = pm.gmenu1
        gmenu2 = pm.gmenu2
        gmenu3 = pm.gmenu3
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        If IsPostBack = False Then
            NENDO.ReadOnly = True
            TCD.ReadOnly = True
            TNM.ReadOnly = True
            HNM.ReadOnly = True

            ' For the year starting 2019/01/01, the date is moved five months ahead first, so
            ' GetWareki receives 20190601 instead of 20190101.
            If gﾈﾝﾄﾞ = "2019/01/01" Then
                NENDO.Text = cm.GetWareki((DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd"))) & "年度"
            Else
                NENDO.Text = cm.GetWareki((gﾈﾝﾄﾞ.ToString("yyyyMMdd"))) & "年度"
            End If
            ' Codes are zero-padded, so prefecture 1 shows as "01" and insurer 5 as "005".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The insurer name is looked up by both prefecture and insurer code.
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & HCD.Text, "")

            複数保険者.Enabled = False
            複数保険者.ForeColor = System.Drawing.Color.Gray

            ' The multiple-insurer checkbox and its label appear only when gken is "1".
            If gken = "1" Then
                複保.Visible = True
                複数保険者.Visible = True
            Else
                複保.Visible = False
                複数保険者.Visible = False
            End If
            'ｸﾞﾚｰｽﾀｰﾄ前後で、表示を変える。
            If gﾈﾝﾄﾞ >= "2018/01/01" Then
                CHK_Y188.Text = "交付要綱4-4    "
                CHK_Y189.Text = "交付要綱4-4別   "
                CHK_Y190.Text = "交付要綱4-5     "
                CHK_Y191.Text = "交付要綱4-5別   "
            Else
                CHK_Y188.Text = "交付要綱4      "
                CHK_Y189.Text = "交付要綱4別     "
                CHK_Y190.Text = "交付要綱4-2     "
                CHK_Y191.Text = "交付要綱4-2別   "
            End If
            Gamen_Set()

            bodyid.Style("background-color") = "#F0F8F1"

            削除実行.OnClientClick = "return confirm('選択されている様式を削除しますか？');"
            状況有無.OnClientClick = "return confirm('進行状況をクリアします。よろしいですか？')"
        End If
        ' Runs on every request, postbacks included, after the controls have been set.
        Prs_ボタンCtrl()

    End Sub
#End Region

#Region "画面更新処理"
    Private Function Hensu_Set() As Boolean
        df.複保F = CInt(IIf(複保.Checked = True, 1, 0))
        For i As Integer = 1 To 様式数
            ' The array grows by one slot per pass, so it ends with indices 0 to 様式数 and slot 0
            ' unused.
            ReDim Preserve df.削除F(i)
            df.削除F(i) = CInt(IIf(CType(Page.FindControl("CHK_Y" & i.ToString("000")), CheckBox).Checked = True, 1, 0))
        Next
        ' Add replaces any existing entry under this key with the latest flags.
        Session.Add("実績削除", df)

        Return True
    End Function
#End Region

#Region "画面表示処理"
    Private Function Gamen_Set() As Boolean
        ' Restores only when a saved entry exists, otherwise the defaults set above stay.
        If Session.Item("実績削除") Is Nothing = False Then 'セッション情報取得
            df = CType(Session.Item("実績削除"), DelF)

            'データ読込み

            If df.複保F = 1 Then
                複保.Checked = True
                複数保険者.Enabled = True
                複数保険者.ForeColor = System.Drawing.Color.Green

                ' With the multiple-insurer flag, the insurer code is blanked and the name is
                ' replaced by a fixed label.
                HCD.Text = ""
                HNM.Text = "複数保険者処理"
            End If

            For i As Integer = 1 To 様式数
                ' Only sets checks; boxes flagged 0 keep their current state.
                If df.削除F(i) = 1 Then
                    CType(Page.FindControl("CHK_Y" & i.ToString("000")), CheckBox).Checked = True
                End If
            Next
        End If
        Return True
    End Function
#End Region

#Region "ボタン制御"
    ''' <summary>
    ''' Enables each checkbox with black text, while the Off variant disables it with gray text.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOn()
        For i As Integer = 1 To 様式数
            CType(Page.FindControl("CHK_Y" & i.ToString("000")), CheckBox).Enabled = True
            CType(Page.FindControl("CHK_Y" & i.ToString("000")), CheckBox).ForeColor = System.Drawing.Color.Black
        Next
    End Sub

    Private Sub Prs_ボタンCtrlOff()
        For i As Integer = 1 To 様式数
            CType(Page.FindControl("CHK_Y" & i.ToString("000")), CheckBox).Enabled = False
            CType(Page.FindControl("CHK_Y" & i.ToString("000")), CheckBox).ForeColor = System.Drawing.Color.Gray
        Next
    End Sub
#End Region

End Class
