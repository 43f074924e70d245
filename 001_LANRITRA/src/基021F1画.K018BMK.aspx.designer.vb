Option Strict On
Option Explicit On


Partial Public Class 基021F1画
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''K018BMK コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents K018BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K019BMK コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents K019BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K022BMK コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents K022BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label244 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label244 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label245 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label245 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label246 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label246 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label247 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label247 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label248 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label248 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label249 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label249 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label250 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label250 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label251 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label251 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K023BMK コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents K023BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K024BMK コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents K024BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K025BMK コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents K025BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label259 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label259 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label260 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label260 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label261 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label261 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label262 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label262 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label263 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label263 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label264 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label264 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label265 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label265 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H01003 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01003 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01103 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01103 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01203 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01203 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01303 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01303 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01403 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01403 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01503 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01603 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01603 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02303 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H02303 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02403 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H02403 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02503 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H02503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02603 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H02603 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09303 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09303 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09403 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09403 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09503 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09603 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09603 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01703 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01703 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01803 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01803 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H01903 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01903 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02003 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H02003 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H02203 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H02203 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''K093BMK コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents K093BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K094BMK コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents K094BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K095BMK コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents K095BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label280 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label280 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label281 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label281 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label282 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label282 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label283 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label283 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K053BMK コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents K053BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K054BMK コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents K054BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K055BMK コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents K055BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label293 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label293 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label294 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label294 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label295 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label295 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label296 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label296 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K041BMK コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents K041BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label298 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label298 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label299 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label299 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label300 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label300 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label301 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label301 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label302 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label302 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H05303 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H05303 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H05403 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H05403 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H05503 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H05503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H05603 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H05603 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H06303 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H06303 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H06403 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H06403 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H06503 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H06503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H06603 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H06603 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11303 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H11303 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11403 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H11403 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11503 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H11503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11603 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H11603 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H05703 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H05703 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H05803 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H05803 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H05903 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H05903 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H06003 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H06003 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H04103 コントロール
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H04103 As Global.System.Web.UI.WebControls.TextBox

End Class
