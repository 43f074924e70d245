'------------------------------------------------------------------------------
' 産FMENU1.aspx のコントロール（未FMENU1 の同名コントロールのうち、読込と出力に使うもの）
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
    Protected WithEvents 出力先1 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents 出力先2 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents 事業月報保険者 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 終了 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents DummyButton As Global.System.Web.UI.WebControls.Button
    Protected WithEvents YesNo2 As Global.AjaxControlToolkit.ModalPopupExtender
    Protected WithEvents pnlYesNo2 As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents YesNoMes21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents YesNoMes22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnYes2 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnNo2 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Button2 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 処理 As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents MSG_STR As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents MSG_KBN As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents 運用 As Global.System.Web.UI.WebControls.HiddenField

End Class
