Option Strict On
Option Explicit On


Partial Public Class 報告選択
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''G_FPDV05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV05 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV06 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV07 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV08 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_ADDV09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_ADDV09 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV10 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV11 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV13 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV14 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV15 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV16 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV17 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV18 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV19 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV20 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV21 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV22 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV23 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''G_FPDV24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents G_FPDV24 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADD01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD01 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD02 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD03 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD04 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD05 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD06 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD07 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD08 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD09 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD10 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD11 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD12 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD13 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD14 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD15 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD16 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD17 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD18 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD19 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD20 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD21 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD22 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD23 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADD24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADD24 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_ADDV01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV01 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV02 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV03 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV04 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV05 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV06 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV07 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV08 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV09 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV10 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV11 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV13 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV14 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV15 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV16 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV17 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV18 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV19 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV20 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV21 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV22 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV23 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_ADDV24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_ADDV24 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''N_FPD01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD01 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD02 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD03 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD04 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''N_FPD05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents N_FPD05 As Global.System.Web.UI.WebControls.CheckBox

End Class
