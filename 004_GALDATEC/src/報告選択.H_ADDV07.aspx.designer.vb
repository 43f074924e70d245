Partial Public Class 報告選択
    Inherits System.Web.UI.Page

    '''<summary>
    '''H_ADDV07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV07 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV08 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV09 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV10 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV11 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV13 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV14 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV15 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV16 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV17 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV18 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV19 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV20 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV21 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV22 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV23 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_ADDV24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_ADDV24 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPD01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD01 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD02 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD03 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD04 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD05 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD06 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD07 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD08 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD09 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD10 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD11 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD12 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD13 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD14 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD15 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD16 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD17 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD18 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD19 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD20 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD21 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD22 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD23 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPD24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPD24 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''H_FPDV01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV01 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV02 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV03 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV04 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV05 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV06 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV07 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV08 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV08 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV09 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV09 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV10 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV11 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV13 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV14 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV15 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV16 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV17 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV18 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV19 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV20 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV21 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV22 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV23 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H_FPDV24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents H_FPDV24 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''J_ADD01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD01 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD02 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD03 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD04 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD05 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD06 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD06 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''J_ADD07 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をコード ファイルから、デザイナー ファイルに移動します。
    '''</remarks>
    Protected WithEvents J_ADD07 As Global.System.Web.UI.WebControls.CheckBox

End Class
