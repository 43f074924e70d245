'------------------------------------------------------------------------------
' 産FMENU1.aspx のコントロール（未FMENU1 のうち読込に使うもの）。ファイルを送るフォームは multipart で、Mono はその
' 項目名を Latin-1 で読むので、ポストする項目（ファイル・ボタン）の ID は英字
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
    Protected WithEvents FileUp1 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents ExitBtn As Global.System.Web.UI.WebControls.Button
    Protected WithEvents MSG_STR As Global.System.Web.UI.WebControls.HiddenField

End Class
