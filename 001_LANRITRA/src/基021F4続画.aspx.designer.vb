Option Strict On
Option Explicit On


Partial Public Class 基021F4続画

    '''<summary>
    '''form1 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ButtonDefault コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label1 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''NENDO見出し コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''NENDO コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label11 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label11 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label19 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label4 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label5 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label6 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label7 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label8 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label9 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label12 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label16 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label16 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label17 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label18 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label18 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label21 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label24 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label24 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label25 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label25 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label26 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label26 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label27 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label27 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label28 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label28 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K091MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K091MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K092MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K092MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K094MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K094MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K095MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K095MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K097MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K097MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K098MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K098MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label35 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label35 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label36 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label36 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label37 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label37 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label38 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label38 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label39 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label39 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label40 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label40 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label41 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label41 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label42 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label42 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label43 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label43 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label44 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label44 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label45 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label45 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K112MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K112MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K115MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K115MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K118MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K118MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label52 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label52 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label53 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label53 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label54 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label54 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label55 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label55 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H01001 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01001 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09101 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09101 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09201 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09201 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11201 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H11201 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H17201 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H17201 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09301 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09301 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09401 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09401 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09501 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09501 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11501 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H11501 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H17501 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H17501 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09601 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09601 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09701 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09701 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09801 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09801 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11801 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H11801 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H17801 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H17801 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09901 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09901 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H10001 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H10001 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''K172MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K172MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K175MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K175MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K178MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K178MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label69 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label69 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label70 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label70 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label71 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label71 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label152 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label152 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label153 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label153 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label154 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label154 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label159 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label159 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label160 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label160 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label161 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label161 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label162 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label162 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label163 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label163 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label164 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label164 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label165 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label165 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label166 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label166 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label167 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label167 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label168 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label168 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label172 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label172 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label173 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label173 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label174 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label174 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label175 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label175 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H13102 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13102 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13202 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13202 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H15202 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H15202 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H19202 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H19202 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13302 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13302 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13402 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13402 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13502 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13502 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H15502 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H15502 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H19502 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H19502 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13602 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13602 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13702 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13702 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13802 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13802 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H15802 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H15802 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H19802 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H19802 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13902 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13902 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H14002 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H14002 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label186 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label186 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label187 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label187 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label188 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label188 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label189 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label189 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K091BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K091BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K092BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K092BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K094BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K094BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K095BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K095BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K097BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K097BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K098BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K098BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label199 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label199 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label200 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label200 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label201 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label201 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label202 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label202 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label203 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label203 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label204 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label204 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label205 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label205 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label206 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label206 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label207 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label207 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label208 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label208 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label209 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label209 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K112BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K112BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K115BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K115BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K118BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K118BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label218 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label218 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label219 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label219 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label220 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label220 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label221 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label221 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H01003 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01003 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09103 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09103 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09203 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09203 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11203 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H11203 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H17203 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H17203 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09303 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09303 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09403 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09403 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09503 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11503 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H11503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H17503 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H17503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09603 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09603 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09703 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09703 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09803 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09803 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11803 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H11803 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H17803 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H17803 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09903 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09903 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H10003 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H10003 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''K172BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K172BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K175BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K175BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K178BMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K178BMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label235 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label235 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label236 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label236 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label237 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label237 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label242 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label242 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label243 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label243 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label244 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label244 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label245 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label245 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label246 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label246 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label247 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label247 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label248 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label248 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label249 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label249 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label250 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label250 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label251 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label251 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label266 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label266 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label267 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label267 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label268 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label268 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label269 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label269 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H13103 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13103 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13203 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13203 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H15203 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H15203 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H19203 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H19203 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13303 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13303 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13403 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13403 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13503 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H15503 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H15503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H19503 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H19503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13603 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13603 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13703 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13703 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13803 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13803 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H15803 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H15803 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H19803 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H19803 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13903 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13903 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H14003 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H14003 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label285 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label285 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label286 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label286 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label287 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label287 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label288 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label288 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K091CMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K091CMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K092CMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K092CMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K094CMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K094CMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K095CMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K095CMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K097CMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K097CMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K098CMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K098CMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label298 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label298 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label299 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label299 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label300 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label300 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label301 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label301 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label302 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label302 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label303 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label303 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label304 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label304 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label305 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label305 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label306 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label306 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label307 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label307 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label308 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label308 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K112CMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K112CMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K115CMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K115CMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K118CMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K118CMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label317 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label317 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label318 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label318 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label319 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label319 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label320 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label320 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H01004 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H01004 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09104 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09104 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09204 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09204 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11204 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H11204 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H17204 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H17204 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09304 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09304 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09404 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09404 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09504 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09504 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11504 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H11504 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H17504 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H17504 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09604 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09604 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09704 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09704 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09804 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09804 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H11804 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H11804 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H17804 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H17804 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H09904 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H09904 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H10004 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H10004 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''K172CMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K172CMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K175CMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K175CMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''K178CMK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents K178CMK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label334 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label334 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label335 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label335 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label336 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label336 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label341 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label341 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label342 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label342 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label343 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label343 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label344 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label344 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label345 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label345 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label346 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label346 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label347 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label347 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label348 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label348 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label349 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label349 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label350 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label350 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label354 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label354 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label355 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label355 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label356 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label356 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label357 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label357 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H13104 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13104 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13204 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13204 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H15204 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H15204 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H19204 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H19204 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13304 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13304 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13404 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13404 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13504 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13504 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H15504 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H15504 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H19504 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H19504 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13604 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13604 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13704 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13704 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13804 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13804 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H15804 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H15804 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H19804 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H19804 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H13904 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H13904 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H14004 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H14004 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label368 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label368 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label369 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label369 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label370 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label370 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label371 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label371 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label375 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label375 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label376 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label376 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label377 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label377 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label378 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label378 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label379 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label379 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label380 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label380 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label381 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label381 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label382 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label382 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label383 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label383 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label384 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label384 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label390 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label390 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label391 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label391 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label392 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label392 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label394 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label394 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H091I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H091I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H092I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H092I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H112I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H112I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H172I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H172I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H093I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H093I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H094I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H094I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H095I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H095I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H115I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H115I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H175I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H175I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H096I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H096I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H097I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H097I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H098I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H098I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H118I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H118I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H178I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H178I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H099I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H099I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H100I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H100I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label404 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label404 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label405 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label405 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label406 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label406 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label410 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label410 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label411 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label411 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label412 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label412 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label413 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label413 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label414 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label414 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label415 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label415 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label416 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label416 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label417 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label417 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label418 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label418 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label419 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label419 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label420 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label420 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label424 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label424 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label425 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label425 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label426 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label426 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label427 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label427 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''H131I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H131I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H132I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H132I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H152I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H152I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H192I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H192I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H133I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H133I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H134I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H134I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H135I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H135I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H155I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H155I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H195I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H195I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H136I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H136I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H137I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H137I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H138I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H138I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H158I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H158I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H198I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H198I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H139I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H139I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''H140I コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents H140I As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label438 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label438 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label439 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label439 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label440 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label440 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label441 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label441 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label445 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label445 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TCD コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TNM コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''HCD コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents HCD As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''HNM コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents HNM As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''算定省令 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents 算定省令 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label257 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label257 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label258 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label258 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label259 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label259 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label260 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label260 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label262 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label262 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''登録ボタン コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents 登録ボタン As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ﾁｪｯｸボタン コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents ﾁｪｯｸボタン As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''仕様ボタン コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents 仕様ボタン As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''戻るボタン コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、フィールドの宣言をデザイナー ファイルから
    '''コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents 戻るボタン As Global.System.Web.UI.WebControls.Button
End Class
