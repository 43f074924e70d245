Partial Public Class 基021画
    Inherits System.Web.UI.Page

    '''<summary>
    '''Label176 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label176 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label177 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label177 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label178 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label178 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label179 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label179 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label180 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label180 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label181 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label181 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label182 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label182 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label183 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label183 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label188 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label188 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H071 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H071 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H078 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H078 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H079 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H079 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H080 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H080 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label198 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label198 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label199 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label199 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label200 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label200 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label201 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label201 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label202 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label202 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H081 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H081 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H088 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H088 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H089 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H089 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H090 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H090 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label211 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label211 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label213 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label213 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label214 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label214 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label215 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label215 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label216 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label216 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label217 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label217 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H081A 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H081A As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H088A 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H088A As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H089A 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H089A As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H090A 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H090A As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label222 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label222 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label224 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label224 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label225 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label225 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label226 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label226 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label227 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label227 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label228 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label228 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H081B 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H081B As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H088B 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H088B As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H089B 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H089B As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H090B 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents H090B As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label233 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label233 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label240 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label240 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label255 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label255 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label256 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label256 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label257 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label257 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label262 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label262 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label268 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label268 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label269 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label269 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label270 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label270 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label271 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label271 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label272 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label272 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label273 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label273 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label274 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label274 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label275 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label275 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label276 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label276 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label277 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label277 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label278 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label278 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label279 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label279 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label280 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label280 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label281 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label281 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label282 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label282 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label283 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label283 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label284 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label284 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label285 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label285 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label286 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label286 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label287 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label287 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label288 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label288 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label289 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label289 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label290 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label290 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label291 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label291 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label292 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label292 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label293 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label293 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label294 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label294 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label295 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label295 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label296 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label296 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label297 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置: 請將欄位宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents Label297 As Global.System.Web.UI.WebControls.Label

End Class
