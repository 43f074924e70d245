'------------------------------------------------------------------------------
' 産menu3.aspx のコントロール（未menu3 の同名コントロールのうち、このメニューが使うもの）
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Partial Public Class 産menu3

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents 保険者処理 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 集計保険者選択 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents データ入出力 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 終了 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 処理1 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents 処理2 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents 県01 As Global.System.Web.UI.WebControls.Button

End Class
