'------------------------------------------------------------------------------
' 未様選画: the controls of 未様選画.aspx (after 001's 基様選画, for 未様式選択表's three forms).
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Partial Public Class 未様選画

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents 見出し As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 年度 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 都道府県番号 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 都道府県名 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 保険者番号 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 保険者名 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL01 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択01 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL02 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択02 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL03 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択03 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 様式合計 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 最終様式 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 全様式選択ボタン As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 全様式解除ボタン As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 実行ボタン As Global.System.Web.UI.WebControls.Button
    Protected WithEvents キャンセルボタン As Global.System.Web.UI.WebControls.Button

End Class
