'------------------------------------------------------------------------------
' 産FMENU2.aspx のコントロール（未FMENU2 の同名コントロールのうち、この画面が使うもの）
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Partial Public Class 産FMENU2

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents 年度 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TNAME As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 入出1 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents 入出2 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents FileUp県 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents 事業月報保険者 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 終了 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents MSG_STR As Global.System.Web.UI.WebControls.HiddenField

End Class
