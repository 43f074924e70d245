Partial Public Class ERR様
    Inherits Global.System.Web.UI.Page
    
    '''<summary>
    '''様式024 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式024 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式025 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式025 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式026 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式026 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式027 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式027 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式028 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式028 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式029 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式029 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式030 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式030 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式031 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式031 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式032 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式032 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式033 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式033 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式034 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式034 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式035 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式035 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式036 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式036 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式037 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式037 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式038 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式038 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式039 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式039 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式040 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式040 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式041 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式041 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式042 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式042 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式043 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式043 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式044 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式044 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式045 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式045 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式046 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式046 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式047 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式047 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式048 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式048 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式049 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式049 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式050 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式050 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式051 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式051 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式052 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式052 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式053 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式053 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式054 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式054 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式055 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式055 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式056 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式056 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式057 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式057 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式058 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式058 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式059 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式059 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式060 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式060 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式061 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式061 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式062 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式062 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式063 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式063 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式064 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式064 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式065 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式065 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式066 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式066 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式067 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式067 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式068 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式068 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式069 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式069 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式070 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式070 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式071 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式071 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式072 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式072 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式073 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式073 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式074 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式074 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式075 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式075 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式076 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式076 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式077 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式077 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式078 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式078 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式079 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式079 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式080 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式080 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式081 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式081 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式082 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式082 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式083 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式083 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式084 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式084 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式085 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式085 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式086 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式086 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式087 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式087 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式088 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式088 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式089 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式089 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式090 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式090 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式091 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式091 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式092 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式092 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式093 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式093 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式094 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式094 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式095 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式095 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式096 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式096 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式097 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式097 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式098 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式098 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式099 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式099 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''様式100 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 様式100 As Global.System.Web.UI.WebControls.TextBox
    
End Class
