Option Strict On
Option Explicit On


Partial Public Class 基025F2画
    Inherits Global.System.Web.UI.Page
    
    '''<summary>
    '''Label113 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label113 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label114 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label114 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''A044 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A044 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A045 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A045 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A046 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A046 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label124 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label124 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label125 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label125 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label126 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label126 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label127 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label127 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label137 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label137 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label138 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label138 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label139 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label139 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label140 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label140 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''A184 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A184 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A185 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A185 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A186 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A186 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label150 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label150 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label151 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label151 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label152 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label152 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label153 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label153 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label154 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label154 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label161 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label161 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''A194 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A194 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A195 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A195 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A196 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A196 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label165 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label165 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label166 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label166 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label167 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label167 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label168 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label168 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''A431 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A431 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A432 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A432 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A433 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A433 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A054 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A054 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A056 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A056 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label180 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label180 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label181 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label181 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label182 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label182 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label183 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label183 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label184 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label184 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label185 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label185 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label186 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label186 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label187 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label187 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label200 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label200 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label201 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label201 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label202 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label202 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label203 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label203 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label204 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label204 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label205 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label205 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label206 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label206 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label213 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label213 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label214 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label214 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label215 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label215 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label216 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label216 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label217 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label217 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''A441 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A441 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A442 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A442 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A443 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A443 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A114 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A114 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A115 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A115 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A116 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A116 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label228 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label228 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label229 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label229 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label230 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label230 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label231 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label231 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''A124 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A124 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A125 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A125 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A126 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A126 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label235 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label235 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label236 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label236 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label237 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label237 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label238 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label238 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label239 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label239 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''A304 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A304 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A305 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A305 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''A306 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents A306 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''Label246 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label246 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label247 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label247 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label248 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label248 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Label249 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改位置從設計工具移到程式碼檔案。
    '''</remarks>
    Protected WithEvents Label249 As Global.System.Web.UI.WebControls.Label
    
End Class
