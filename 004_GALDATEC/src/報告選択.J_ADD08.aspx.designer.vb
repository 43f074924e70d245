Option Strict On
Option Explicit On


Partial Public Class 報告選択
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''J_ADD08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD08 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD09 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD10 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD11 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD12 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD13 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD14 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD15 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD16 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD17 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD18 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD19 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD20 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD21 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD22 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD23 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD24 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADDV01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV01 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV02 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV03 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV04 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV05 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV06 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV07 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV08 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV09 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV10 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV11 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV13 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV14 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV15 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV16 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV17 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV18 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV19 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV20 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV21 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV22 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV23 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADDV24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADDV24 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_FPD01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD01 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD02 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD03 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD04 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD05 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD06 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD07 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD08 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD09 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD10 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD11 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD12 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD13 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD14 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD15 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD16 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD17 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD18 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD19 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD20 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD21 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD22 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD23 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPD24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPD24 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_FPDV01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPDV01 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_FPDV02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPDV02 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_FPDV03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPDV03 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_FPDV04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPDV04 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_FPDV05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPDV05 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_FPDV06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPDV06 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_FPDV07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPDV07 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_FPDV08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_FPDV08 As Global.System.Web.UI.WebControls.Label

End Class
