Option Strict On
Option Explicit On

Partial Public Class 賦課限度画

    '''<summary>
    '''form1 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ButtonDefault コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label1 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''NENDO コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label3 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label4 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label5 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DIV01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents DIV01 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN01 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''限度額01 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 限度額01 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DIV02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents DIV02 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN02 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''限度額02 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 限度額02 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DIV03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents DIV03 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN03 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''限度額03 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 限度額03 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DIV04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents DIV04 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN04 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''限度額04 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 限度額04 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DIV05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents DIV05 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN05 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''限度額05 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 限度額05 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''登録終了 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 登録終了 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''キャンセル コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、宣言を Designer ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents キャンセル As Global.System.Web.UI.WebControls.Button
End Class
