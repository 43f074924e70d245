Partial Public Class NET読選
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''圧縮有無116 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 圧縮有無116 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''圧縮有無117 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 圧縮有無117 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''圧縮有無118 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 圧縮有無118 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''圧縮有無119 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 圧縮有無119 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''圧縮有無120 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 圧縮有無120 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''読込Ｆ201 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ201 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ202 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ202 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ203 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ203 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ204 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ204 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ205 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ205 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ206 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ206 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ207 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ207 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ208 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ208 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ209 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ209 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ210 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ210 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ211 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ211 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ212 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ212 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ213 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ213 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ214 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ214 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ215 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ215 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ216 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ216 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ217 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ217 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ218 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ218 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ219 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ219 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''読込Ｆ220 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 読込Ｆ220 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SELNM201 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM201 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM202 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM202 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM203 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM203 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM204 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM204 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM205 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM205 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM206 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM206 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM207 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM207 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM208 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM208 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM209 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM209 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM210 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM210 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM211 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM211 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM212 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM212 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM213 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM213 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM214 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM214 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM215 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM215 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM216 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM216 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM217 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM217 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM218 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM218 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM219 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM219 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SELNM220 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents SELNM220 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HCD201 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD201 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HCD202 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD202 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HCD203 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD203 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HCD204 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD204 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HCD205 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD205 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HCD206 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD206 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HCD207 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD207 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HCD208 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD208 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HCD209 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD209 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HCD210 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD210 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HCD211 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD211 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HCD212 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD212 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HCD213 コントール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD213 As Global.System.Web.UI.WebControls.TextBox


End Class
