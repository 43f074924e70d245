Option Strict On
Option Explicit On


Partial Public Class 基様選画
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''選択09 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 選択09 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''様式名09 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式名09 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SEL20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL20 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''選択20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 選択20 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''様式名20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式名20 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SEL31 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL31 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''選択31 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 選択31 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''様式名31 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式名31 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SEL42 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL42 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''選択42 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 選択42 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''様式名42 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式名42 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''最終様式 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 最終様式 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SEL10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL10 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''選択10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 選択10 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''様式名10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式名10 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SEL21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL21 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''選択21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 選択21 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''様式名21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式名21 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SEL32 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL32 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''選択32 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 選択32 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''様式名32 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式名32 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SEL43 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL43 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''選択43 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 選択43 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''様式名43 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式名43 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SEL11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL11 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''選択11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 選択11 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''様式名11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式名11 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SEL22 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL22 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''選択22 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 選択22 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''様式名22 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式名22 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SEL33 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL33 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''選択33 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 選択33 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''様式名33 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式名33 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SEL44 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL44 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''選択44 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 選択44 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''様式名44 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式名44 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label160 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label160 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''注意 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 注意 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label162 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label162 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''実行ボタン control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 実行ボタン As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''全様式選択ボタン control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 全様式選択ボタン As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''全様式解除ボタン control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 全様式解除ボタン As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''キャンセルボタン control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents キャンセルボタン As Global.System.Web.UI.WebControls.Button

End Class
