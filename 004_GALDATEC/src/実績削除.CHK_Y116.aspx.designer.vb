Option Strict On
Option Explicit On


Partial Public Class 実績削除
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''CHK_Y116 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y116 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y117 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y117 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y118 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y118 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y119 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y119 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y120 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y120 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y121 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y121 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y122 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y122 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y123 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y123 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y124 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y124 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y125 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y125 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y126 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y126 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y127 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y127 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y226 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y226 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y227 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y227 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y228 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y228 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y229 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y229 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y230 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y230 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y231 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y231 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y249 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y249 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y250 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y250 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y128 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y128 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y129 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y129 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y130 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y130 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y131 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y131 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y132 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y132 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y133 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y133 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y134 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y134 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y135 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y135 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y136 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y136 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y137 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y137 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y138 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y138 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y139 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y139 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y140 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y140 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y141 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y141 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y142 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y142 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y143 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y143 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y144 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y144 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y145 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y145 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y146 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y146 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y147 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y147 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y148 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y148 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y149 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y149 As Global.System.Web.UI.WebControls.CheckBox

End Class
