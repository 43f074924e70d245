' Toggles the 複数保険者 control: when 複保 is checked, it is enabled in green and the insurer name shows
' the multi-insurer label; when unchecked, it is grayed out and the default insurer code and name
' are restored.
Imports System.Drawing

Partial Public Class 実績削除
    Inherits System.Web.UI.Page

    Protected Sub 複保_CheckedChanged(sender As Object, e As EventArgs) Handles 複保.CheckedChanged
        If 複保.Checked = True Then
            複数保険者.Enabled = True
            複数保険者.ForeColor = Color.Green
            HCD.Text = ""
            HNM.Text = "複数保険者処理"
        Else
            複数保険者.Enabled = False
            複数保険者.ForeColor = Color.Gray
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & HCD.Text, "")
        End If
    End Sub
End Class
