Option Strict On
Option Explicit On


Partial Public Class [実績削除]
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''CHK_Y150 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y150 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y151 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y151 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y152 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y152 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y153 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y153 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y154 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y154 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y155 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y155 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y156 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y156 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y157 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y157 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y158 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y158 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y159 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y159 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y160 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y160 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y232 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y232 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y233 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y233 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y251 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y251 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y252 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y252 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y161 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y161 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y162 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y162 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y163 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y163 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y234 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y234 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y253 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y253 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y164 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y164 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y165 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y165 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y166 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y166 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y167 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y167 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y168 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y168 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y169 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y169 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y170 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y170 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y171 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y171 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y172 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y172 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y173 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y173 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y174 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y174 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y175 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y175 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y176 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y176 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y177 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y177 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y178 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y178 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y235 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y235 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y179 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y179 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y180 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y180 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y236 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y236 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y181 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y181 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y182 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y182 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHK_Y183 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents CHK_Y183 As Global.System.Web.UI.WebControls.CheckBox
End Class
