'------------------------------------------------------------------------------
' 産FMENU1.aspx のコントロール（未FMENU1 の同名コントロールのうち、読込に使うもの）
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Partial Public Class 産FMENU1

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents 年度 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TNAME As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNAME As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents FileUp市 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents 市町村読込実行 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 終了 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents MSG_STR As Global.System.Web.UI.WebControls.HiddenField

End Class
