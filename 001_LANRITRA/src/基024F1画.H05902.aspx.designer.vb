Option Strict On
Option Explicit On


Partial Public Class 基024F1画
    Inherits System.Web.UI.Page

    '''<summary>
    '''H05902 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H05902 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H06002 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H06002 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H07702 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H07702 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H07802 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H07802 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H07902 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H07902 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H08002 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H08002 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H04102 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H04102 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label233 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label233 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label234 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label234 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label235 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label235 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label236 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label236 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label237 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label237 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label238 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label238 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label244 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label244 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label245 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label245 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label246 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label246 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label247 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label247 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label248 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label248 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label249 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label249 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label250 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label250 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label251 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label251 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label252 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label252 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K013BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents K013BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K014BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents K014BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K015BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents K015BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K011BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents K011BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K012BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents K012BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label268 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label268 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label269 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label269 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label270 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label270 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label271 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label271 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K017BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents K017BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K018BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents K018BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K019BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents K019BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K022BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents K022BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label276 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label276 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label277 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label277 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label278 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label278 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label279 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label279 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label280 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label280 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label281 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label281 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label282 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label282 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label283 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label283 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H01003 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01003 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01103 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01103 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01203 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01203 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01303 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01303 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01403 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01403 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01503 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01603 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01603 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02303 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H02303 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02403 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H02403 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02503 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H02503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02603 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H02603 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09303 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09303 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09403 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09403 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09503 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09603 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09603 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01703 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01703 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01803 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01803 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01903 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01903 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02003 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H02003 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H03703 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H03703 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H03803 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H03803 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H03903 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H03903 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H04003 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H04003 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02203 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents H02203 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''K023BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents K023BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K024BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents K024BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K025BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents K025BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label295 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label295 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label296 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label296 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label297 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label297 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label298 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label298 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label299 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label299 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label300 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label300 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label301 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label301 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label309 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Web フォーム デザイナーのファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label309 As Global.System.Web.UI.WebControls.Label

End Class
