Option Strict On
Option Explicit On


Partial Public Class 基025画
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''H045 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H045 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H046 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H046 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label181 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label181 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label182 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label182 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label183 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label183 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label184 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label184 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H054 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H054 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H055 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H055 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H056 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H056 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label191 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label191 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label192 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label192 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label193 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label193 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label194 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label194 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label195 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label195 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label196 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label196 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label197 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label197 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H214 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H214 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H215 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H215 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H216 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H216 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label201 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label201 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label202 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label202 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label203 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label203 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label204 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label204 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H154 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H154 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H155 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H155 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H156 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H156 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label208 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label208 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label209 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label209 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label210 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label210 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label211 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label211 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label212 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label212 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H164 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H164 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H165 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H165 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H166 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H166 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label216 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label216 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label217 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label217 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label218 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label218 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label219 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label219 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label220 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label220 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H224 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H224 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H225 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H225 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H226 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H226 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label224 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label224 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label225 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label225 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label226 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label226 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label227 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label227 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H064 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H064 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H066 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H066 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label240 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label240 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label241 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label241 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label242 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label242 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label243 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label243 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label248 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label248 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label249 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label249 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label250 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label250 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label251 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label251 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label252 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label252 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label253 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label253 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label254 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label254 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label255 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label255 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label256 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label256 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label257 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label257 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label258 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label258 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H237 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H237 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H238 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H238 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H239 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H239 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H234 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H234 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H235 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H235 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H236 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H236 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label262 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label262 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label263 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label263 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label264 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label264 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label265 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label265 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H244 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H244 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H245 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H245 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H246 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents H246 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label272 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label272 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label273 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label273 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label274 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置，請將程式碼從設計工具檔案移到程式後置檔案。
    '''</remarks>
    Protected WithEvents Label274 As Global.System.Web.UI.WebControls.Label

End Class
