Partial Public Class 実績削除
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''CHK_Y198 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y198 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y238 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y238 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y239 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y239 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y029 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y029 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y030 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y030 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y031 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y031 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y032 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y032 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y033 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y033 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y034 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y034 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y035 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y035 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y036 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y036 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y037 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y037 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y038 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y038 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y039 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y039 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y040 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y040 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y041 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y041 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y042 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y042 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y043 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y043 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y044 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y044 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y045 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y045 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y046 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y046 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y047 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y047 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y048 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y048 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y049 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y049 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y050 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y050 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y051 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y051 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y052 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y052 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y053 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y053 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y054 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y054 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y055 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y055 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y199 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y199 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y200 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y200 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y201 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y201 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y202 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y202 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y203 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y203 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y204 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y204 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y205 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y205 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y206 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y206 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y207 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y207 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y240 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y240 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y241 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y241 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y242 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y242 As Global.System.Web.UI.WebControls.CheckBox
End Class
