'------------------------------------------------------------------------------
' 産menu1.aspx のコントロール（未menu1 の同名コントロールのうち、このメニューが使うもの）
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Partial Public Class 産menu1

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HNM As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ﾁｪｯｸ日時 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 印刷日時 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 処理2 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents 処理4 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents 処理5 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents 様繰入 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様07 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 有無繰入 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 有無Y02 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 有無Y07 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents データ入出力 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 終了 As Global.System.Web.UI.WebControls.Button

End Class
