Partial Public Class 報告選択
    Inherits System.Web.UI.Page

    '''<summary>
    '''G_ADD04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD04 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD05 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD06 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD07 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD08 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD09 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD10 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD11 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD12 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD13 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD14 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD15 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD16 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD17 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD18 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD19 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD20 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD21 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD22 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD23 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADD24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADD24 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_ADDV01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV01 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV02 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV03 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV04 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV05 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV06 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV07 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV08 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV09 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV10 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV11 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV13 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV14 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV15 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV16 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV17 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV18 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV19 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV20 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV21 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV22 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV23 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV24 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPD01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD01 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD02 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD03 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD04 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD05 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD06 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD07 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD08 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD09 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD10 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD11 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD12 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD13 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD14 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD15 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD16 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD17 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD18 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD19 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD20 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD21 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD22 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD23 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPD24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPD24 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''G_FPDV01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV01 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV02 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV03 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV04 As Global.System.Web.UI.WebControls.Label

End Class
