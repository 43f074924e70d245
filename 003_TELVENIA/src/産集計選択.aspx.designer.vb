'------------------------------------------------------------------------------
' 産集計選択.aspx のコントロール（未集計選択 の保険者の並びを一つのチェックボックス一覧にしたもの）
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Partial Public Class 産集計選択

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ADD As Global.System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents 実行 As Global.System.Web.UI.WebControls.Button

End Class
