Partial Public Class 実績削除
    Inherits System.Web.UI.Page

    '''<summary>
    '''CHK_Y056 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y056 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y057 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y057 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y058 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y058 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y059 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y059 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y060 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y060 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y061 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y061 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y062 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y062 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y063 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y063 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y064 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y064 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y065 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y065 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y066 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y066 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y067 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y067 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y068 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y068 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y069 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y069 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y208 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y208 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y209 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y209 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y210 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y210 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y211 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y211 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y212 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y212 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y213 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y213 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y243 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y243 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y244 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y244 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y070 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y070 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y071 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y071 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y072 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y072 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y073 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y073 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y074 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y074 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y075 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y075 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y076 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y076 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y077 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y077 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y078 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y078 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y079 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y079 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y080 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y080 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y081 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y081 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y082 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y082 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y083 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y083 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y084 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y084 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y085 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y085 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y086 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y086 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y087 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y087 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y088 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y088 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y089 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y089 As Global.System.Web.UI.WebControls.CheckBox

End Class
