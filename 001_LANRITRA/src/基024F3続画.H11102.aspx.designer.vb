Partial Public Class 基024F3続画
    Inherits System.Web.UI.Page
    
    '''<summary>
    '''H11102 control.
    '''</summary>
    Protected WithEvents H11102 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H11802 control.
    '''</summary>
    Protected WithEvents H11802 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H11902 control.
    '''</summary>
    Protected WithEvents H11902 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H12002 control.
    '''</summary>
    Protected WithEvents H12002 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label102 control.
    '''</summary>
    Protected WithEvents Label102 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label103 control.
    '''</summary>
    Protected WithEvents Label103 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label104 control.
    '''</summary>
    Protected WithEvents Label104 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label105 control.
    '''</summary>
    Protected WithEvents Label105 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label106 control.
    '''</summary>
    Protected WithEvents Label106 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''H08102 control.
    '''</summary>
    Protected WithEvents H08102 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H08802 control.
    '''</summary>
    Protected WithEvents H08802 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H08902 control.
    '''</summary>
    Protected WithEvents H08902 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H09002 control.
    '''</summary>
    Protected WithEvents H09002 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label115 control.
    '''</summary>
    Protected WithEvents Label115 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label116 control.
    '''</summary>
    Protected WithEvents Label116 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label117 control.
    '''</summary>
    Protected WithEvents Label117 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label118 control.
    '''</summary>
    Protected WithEvents Label118 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label122 control.
    '''</summary>
    Protected WithEvents Label122 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''H09102 control.
    '''</summary>
    Protected WithEvents H09102 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H09802 control.
    '''</summary>
    Protected WithEvents H09802 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H09902 control.
    '''</summary>
    Protected WithEvents H09902 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H10002 control.
    '''</summary>
    Protected WithEvents H10002 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label127 control.
    '''</summary>
    Protected WithEvents Label127 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label128 control.
    '''</summary>
    Protected WithEvents Label128 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label129 control.
    '''</summary>
    Protected WithEvents Label129 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label130 control.
    '''</summary>
    Protected WithEvents Label130 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''H10102 control.
    '''</summary>
    Protected WithEvents H10102 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H10802 control.
    '''</summary>
    Protected WithEvents H10802 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H10902 control.
    '''</summary>
    Protected WithEvents H10902 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H11002 control.
    '''</summary>
    Protected WithEvents H11002 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label138 control.
    '''</summary>
    Protected WithEvents Label138 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label139 control.
    '''</summary>
    Protected WithEvents Label139 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label140 control.
    '''</summary>
    Protected WithEvents Label140 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label141 control.
    '''</summary>
    Protected WithEvents Label141 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''H01003 control.
    '''</summary>
    Protected WithEvents H01003 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H07103 control.
    '''</summary>
    Protected WithEvents H07103 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H07803 control.
    '''</summary>
    Protected WithEvents H07803 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H07903 control.
    '''</summary>
    Protected WithEvents H07903 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H08003 control.
    '''</summary>
    Protected WithEvents H08003 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label149 control.
    '''</summary>
    Protected WithEvents Label149 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label150 control.
    '''</summary>
    Protected WithEvents Label150 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label151 control.
    '''</summary>
    Protected WithEvents Label151 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label152 control.
    '''</summary>
    Protected WithEvents Label152 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label153 control.
    '''</summary>
    Protected WithEvents Label153 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label154 control.
    '''</summary>
    Protected WithEvents Label154 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''H11103 control.
    '''</summary>
    Protected WithEvents H11103 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H11803 control.
    '''</summary>
    Protected WithEvents H11803 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H11903 control.
    '''</summary>
    Protected WithEvents H11903 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H12003 control.
    '''</summary>
    Protected WithEvents H12003 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label162 control.
    '''</summary>
    Protected WithEvents Label162 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label163 control.
    '''</summary>
    Protected WithEvents Label163 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label164 control.
    '''</summary>
    Protected WithEvents Label164 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label165 control.
    '''</summary>
    Protected WithEvents Label165 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label166 control.
    '''</summary>
    Protected WithEvents Label166 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''H08103 control.
    '''</summary>
    Protected WithEvents H08103 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H08803 control.
    '''</summary>
    Protected WithEvents H08803 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H08903 control.
    '''</summary>
    Protected WithEvents H08903 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H09003 control.
    '''</summary>
    Protected WithEvents H09003 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label175 control.
    '''</summary>
    Protected WithEvents Label175 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label176 control.
    '''</summary>
    Protected WithEvents Label176 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label177 control.
    '''</summary>
    Protected WithEvents Label177 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label178 control.
    '''</summary>
    Protected WithEvents Label178 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''H09103 control.
    '''</summary>
    Protected WithEvents H09103 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H09803 control.
    '''</summary>
    Protected WithEvents H09803 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H09903 control.
    '''</summary>
    Protected WithEvents H09903 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H10003 control.
    '''</summary>
    Protected WithEvents H10003 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label186 control.
    '''</summary>
    Protected WithEvents Label186 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label187 control.
    '''</summary>
    Protected WithEvents Label187 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label188 control.
    '''</summary>
    Protected WithEvents Label188 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label189 control.
    '''</summary>
    Protected WithEvents Label189 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label190 control.
    '''</summary>
    Protected WithEvents Label190 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''H10103 control.
    '''</summary>
    Protected WithEvents H10103 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H10803 control.
    '''</summary>
    Protected WithEvents H10803 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H10903 control.
    '''</summary>
    Protected WithEvents H10903 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''H11003 control.
    '''</summary>
    Protected WithEvents H11003 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label198 control.
    '''</summary>
    Protected WithEvents Label198 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label199 control.
    '''</summary>
    Protected WithEvents Label199 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label200 control.
    '''</summary>
    Protected WithEvents Label200 As Global.System.Web.UI.WebControls.Label
    
End Class
