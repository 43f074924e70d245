Partial Public Class 基024F1続画
    Inherits System.Web.UI.Page

    '''<summary>
    '''Label159 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label159 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label160 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label160 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label161 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label161 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label162 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label162 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label163 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label163 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label164 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label164 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label165 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label165 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H01002 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H01002 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01102 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H01102 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01202 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H01202 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01302 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H01302 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01402 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H01402 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01502 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H01502 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01602 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H01602 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02302 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H02302 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02402 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H02402 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02502 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H02502 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02602 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H02602 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09302 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H09302 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09402 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H09402 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09502 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents H09502 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09602 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H09602 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01702 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H01702 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01802 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H01802 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01902 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H01902 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02002 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H02002 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H03702 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H03702 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H03802 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H03802 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H03902 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H03902 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H04002 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H04002 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02202 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H02202 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''K023AMK 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents K023AMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K024AMK 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents K024AMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K025AMK 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents K025AMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label177 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label177 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label178 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label178 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label179 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label179 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label180 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label180 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label181 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label181 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label182 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label182 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label183 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label183 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label191 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label191 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label192 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label192 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label193 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label193 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label194 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label194 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K093AMK 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents K093AMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K094AMK 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents K094AMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K095AMK 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents K095AMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label198 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label198 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label199 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label199 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label200 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label200 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label201 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label201 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K053AMK 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents K053AMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K054AMK 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents K054AMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K055AMK 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents K055AMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label215 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label215 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label216 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label216 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label217 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label217 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label218 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label218 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K041AMK 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents K041AMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label220 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label220 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label221 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label221 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label222 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label222 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label223 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label223 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label224 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents Label224 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H05302 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H05302 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H05402 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H05402 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H05502 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H05502 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H05602 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H05602 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H06302 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H06302 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H06402 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H06402 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H06502 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H06502 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H06602 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H06602 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11302 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H11302 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11402 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H11402 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11502 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H11502 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11602 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H11602 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H05702 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生欄位。
    '''修改位置：將欄位宣告從設計工具檔案移到程式碼後面檔案。
    '''</remarks>
    Protected WithEvents H05702 As Global.System.Web.UI.WebControls.TextBox
End Class
