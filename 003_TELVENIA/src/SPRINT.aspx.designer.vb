'------------------------------------------------------------------------------
' SPRINT.aspx のコントロール（MPRINT と同じ）
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Partial Public Class SPRINT

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents lbMess As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Param As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents exeMess As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ExeBtn As Global.System.Web.UI.WebControls.Button

End Class
