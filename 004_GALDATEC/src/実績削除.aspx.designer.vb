Option Strict On
Option Explicit On

Partial Public Class 実績削除
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''CHK_Y090 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y090 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y091 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y091 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y214 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y214 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y215 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y215 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y216 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y216 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y217 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y217 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y218 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y218 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y219 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y219 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y245 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y245 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y246 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y246 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y092 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y092 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y093 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y093 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y094 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y094 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y095 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y095 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y096 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y096 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y097 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y097 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y098 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y098 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y099 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y099 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y100 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y100 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y101 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y101 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y102 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y102 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y103 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y103 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y104 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y104 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y105 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y105 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y220 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y220 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y221 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y221 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y222 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y222 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y223 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y223 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y224 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y224 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y225 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y225 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y247 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y247 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y248 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y248 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y106 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y106 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y107 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y107 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y108 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y108 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y109 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y109 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y110 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y110 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y111 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y111 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y112 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y112 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y113 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y113 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y114 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y114 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y115 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y115 As Global.System.Web.UI.WebControls.CheckBox

End Class
