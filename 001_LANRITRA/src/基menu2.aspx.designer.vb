Option Strict On
Option Explicit On


Partial Public Class 基menu2
    Inherits System.Web.UI.Page

    '''<summary>
    '''様02_3F2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_3F2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_3F2N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_3F2N As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_3F1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_3F1 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_3F1N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_3F1N As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_3F3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_3F3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_3F3N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_3F3N As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_3F4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_3F4 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_3F4N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_3F4N As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_4F2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_4F2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_4F2N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_4F2N As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_4F1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_4F1 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_4F1N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_4F1N As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_4F3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_4F3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_4F3N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_4F3N As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_4F4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_4F4 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_4F4N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_4F4N As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_5F1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_5F1 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_5F1N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_5F1N As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_5F2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_5F2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_1 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_4 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様02_5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様02_5 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様01 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様01 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''様03 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様03 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''有無Y02_1F2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_1F2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_1F2N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_1F2N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_1F1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_1F1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_1F1N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_1F1N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_1F3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_1F3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_1F3N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_1F3N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_1F4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_1F4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_1F4N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_1F4N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_2F2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_2F2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_2F2N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_2F2N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_2F1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_2F1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_2F1N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_2F1N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_2F3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_2F3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_2F3N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_2F3N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_2F4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_2F4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_2F4N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_2F4N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_3F2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_3F2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_3F2N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_3F2N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_3F1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_3F1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_3F1N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_3F1N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_3F3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_3F3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_3F3N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_3F3N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_3F4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_3F4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_3F4N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_3F4N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_4F2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_4F2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_4F2N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_4F2N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_4F1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_4F1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_4F1N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_4F1N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_4F3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_4F3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_4F3N control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 有無Y02_4F3N As Global.System.Web.UI.WebControls.Label

End Class
