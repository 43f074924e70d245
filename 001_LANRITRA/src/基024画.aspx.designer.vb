Option Strict On
Option Explicit On


Partial Public Class 基024画
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''Label171 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label171 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label172 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label172 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label173 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label173 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label174 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label174 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label175 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label175 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label176 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label176 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label180 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label180 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label181 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label181 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label182 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label182 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label183 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label183 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label184 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label184 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label185 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label185 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label186 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label186 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H056 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H056 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H056A 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H056A As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H057 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H057 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H058 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H058 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H059 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H059 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H060 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H060 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label198 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label198 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label199 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label199 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label200 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label200 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label201 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label201 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label202 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label202 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label203 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label203 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label204 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label204 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label205 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label205 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label216 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label216 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label217 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label217 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label218 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label218 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label219 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label219 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label220 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label220 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H071 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H071 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H078 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H078 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H079 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H079 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H080 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H080 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label231 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label231 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label232 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label232 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label233 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label233 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label234 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label234 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label235 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label235 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H071A 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H071A As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H078A 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H078A As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H079A 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H079A As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H080A 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H080A As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label240 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label240 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label241 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label241 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label242 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label242 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label243 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label243 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label244 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label244 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H081 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H081 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H088 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H088 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H089 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H089 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H090 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H090 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label249 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label249 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label251 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label251 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label252 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label252 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label253 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label253 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label254 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label254 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label255 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label255 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H081A 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H081A As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H088A 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H088A As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H089A 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H089A As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H090A 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H090A As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label260 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label260 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label267 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label267 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label268 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label268 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label269 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label269 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label270 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label270 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label271 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label271 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H081B 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H081B As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H088B 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H088B As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H089B 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H089B As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H090B 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents H090B As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label291 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label291 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label299 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label299 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label305 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label305 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label306 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label306 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label307 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位的宣告項，從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents Label307 As Global.System.Web.UI.WebControls.Label
End Class
