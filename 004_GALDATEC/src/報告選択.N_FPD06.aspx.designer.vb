Partial Public Class 報告選択
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''N_FPD06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD06 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD07 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD08 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD09 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD10 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD11 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD12 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD13 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD14 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD15 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD16 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD17 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD18 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD19 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD20 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD21 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD22 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD23 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD24 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPDV01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV01 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV02 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV03 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV04 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV05 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV06 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV07 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV08 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV09 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV10 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV11 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV13 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV14 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV15 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV16 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV17 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV18 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV19 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV20 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV21 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV22 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV23 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPDV24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPDV24 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADD01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD01 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD02 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD03 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD04 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD05 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD06 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD07 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD08 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD09 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD10 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD11 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD12 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD13 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD14 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD15 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD16 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD17 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD18 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD19 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD20 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD21 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD22 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD23 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADD24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADD24 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_ADDV01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV01 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV02 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV03 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV04 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV05 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV06 As Global.System.Web.UI.WebControls.Label

End Class
