Option Strict On
Option Explicit On


Partial Public Class 複数選択
    
    '''<summary>
    '''form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    
    '''<summary>
    '''ButtonDefault control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''Label1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label6 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label7 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label8 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label9 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''SEL01 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL01 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL02 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL02 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL03 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL03 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL04 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL04 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL05 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL05 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL06 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL06 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL07 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL07 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL08 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL08 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL09 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL09 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL10 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL11 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL12 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL12 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL13 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL13 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL14 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL14 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL15 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL15 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL16 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL16 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL17 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL17 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL18 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL18 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL19 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL19 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL20 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL21 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL22 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL22 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL23 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL23 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL24 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL24 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL25 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL25 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL26 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL26 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL27 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL27 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL28 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL28 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL29 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL29 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL30 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL30 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL31 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL31 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL32 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL32 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL33 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL33 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL34 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL34 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL35 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL35 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL36 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL36 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL37 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL37 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL38 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL38 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL39 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL39 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL40 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL40 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL41 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL41 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL42 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL42 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL43 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL43 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL44 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL44 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL45 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL45 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL46 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL46 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL47 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL47 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL48 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL48 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL49 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL49 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL50 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL50 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL51 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL51 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL52 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL52 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL53 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL53 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL54 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL54 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL55 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL55 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL56 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL56 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL57 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL57 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL58 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL58 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL59 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL59 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL60 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL60 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL61 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL61 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL62 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL62 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL63 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL63 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL64 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL64 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL65 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL65 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEL66 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEL66 As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''SEN01 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN01 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN02 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN02 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN03 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN03 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN04 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN04 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN05 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN05 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN06 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN06 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN07 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN07 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN08 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN08 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN09 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN09 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN10 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN11 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN12 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN12 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN13 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN13 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN14 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN14 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN15 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN15 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN16 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN16 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN17 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN17 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN18 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN18 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN19 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN19 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN20 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN21 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN22 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN22 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN23 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN23 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN24 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN24 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN25 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN25 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN26 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN26 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN27 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN27 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN28 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN28 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN29 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN29 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN30 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN30 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN31 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN31 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN32 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN32 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN33 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN33 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN34 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN34 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN35 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN35 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN36 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN36 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN37 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN37 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN38 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN38 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN39 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN39 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN40 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN40 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN41 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN41 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN42 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN42 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN43 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN43 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN44 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN44 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN45 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN45 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN46 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN46 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN47 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN47 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN48 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN48 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN49 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN49 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN50 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN50 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN51 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN51 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN52 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN52 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN53 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN53 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN54 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN54 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN55 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN55 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN56 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN56 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN57 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN57 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN58 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN58 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN59 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN59 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN60 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN60 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN61 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN61 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN62 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN62 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN63 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN63 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN64 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN64 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN65 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN65 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''SEN66 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SEN66 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD01 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD01 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD02 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD02 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD03 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD03 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD04 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD04 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD05 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD05 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD06 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD06 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD07 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD07 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD08 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD08 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD09 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD09 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD10 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD11 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD12 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD12 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD13 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD13 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD14 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD14 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD15 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD15 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD16 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD16 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD17 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD17 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD18 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD18 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD19 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD19 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD20 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD21 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD22 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD22 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD23 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD23 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD24 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD24 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD25 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD25 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD26 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD26 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD27 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD27 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD28 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD28 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD29 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD29 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD30 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD30 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD31 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD31 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD32 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD32 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD33 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD33 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD34 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD34 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD35 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD35 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD36 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD36 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD37 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD37 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD38 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD38 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD39 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD39 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD40 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD40 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD41 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD41 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD42 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD42 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD43 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD43 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD44 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD44 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD45 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD45 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD46 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD46 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD47 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD47 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD48 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD48 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD49 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD49 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD50 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD50 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD51 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD51 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD52 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD52 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD53 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD53 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD54 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD54 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD55 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD55 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD56 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD56 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD57 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD57 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD58 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD58 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD59 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD59 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD60 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD60 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD61 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD61 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD62 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD62 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD63 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD63 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD64 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD64 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD65 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD65 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HCD66 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HCD66 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM01 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM01 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM02 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM02 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM03 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM03 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM04 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM04 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM05 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM05 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM06 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM06 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM07 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM07 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM08 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM08 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM09 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM09 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM10 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM11 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM12 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM12 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM13 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM13 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM14 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM14 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM15 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM15 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM16 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM16 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM17 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM17 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM18 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM18 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM19 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM19 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM20 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM21 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM22 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM22 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM23 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM23 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM24 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM24 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM25 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM25 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM26 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM26 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM27 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM27 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM28 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM28 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM29 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM29 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM30 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM30 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM31 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM31 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM32 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM32 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM33 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM33 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM34 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM34 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM35 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM35 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM36 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM36 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM37 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM37 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM38 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM38 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM39 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM39 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM40 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM40 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM41 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM41 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM42 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM42 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM43 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM43 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM44 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM44 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM45 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM45 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM46 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM46 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM47 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM47 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM48 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM48 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM49 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM49 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM50 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM50 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM51 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM51 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM52 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM52 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM53 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM53 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM54 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM54 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM55 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM55 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM56 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM56 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM57 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM57 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM58 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM58 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM59 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM59 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM60 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM60 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM61 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM61 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM62 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM62 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM63 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM63 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM64 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM64 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM65 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM65 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''HNM66 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HNM66 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''終了 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 終了 As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''前頁 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 前頁 As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''次頁 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 次頁 As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''選択 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 選択 As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''解除 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 解除 As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''TCD control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''TNM control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label345 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label345 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label346 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label346 As Global.System.Web.UI.WebControls.Label
End Class
