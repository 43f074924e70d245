Option Strict On
Option Explicit On


Partial Public Class 未07画

    '''<summary>
    '''form1 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ButtonDefault コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label1 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label2 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''記入例1 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents 記入例1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''記入例2 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents 記入例2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M011 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M011 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''M012 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M012 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label4 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label5 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label6 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label7 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M013 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M013 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label10 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M0013MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M0013MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M017 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M017 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label13 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label14 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label15 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M018 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M018 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label17 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label17 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M019 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M019 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label19 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label19 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label20 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M020 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M020 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label22 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label23 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M021 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M021 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label25 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label25 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label26 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label26 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''見出し コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents 見出し As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label31 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label31 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''年度 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents 年度 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label33 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label33 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label34 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label34 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label35 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label35 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M031 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M031 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label38 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label38 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M0031MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M0031MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M034 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M034 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label41 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label41 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label42 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label42 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label43 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label43 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label44 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label44 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label45 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label45 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M035 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M035 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label47 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label47 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label48 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label48 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label49 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label49 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label50 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label50 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M036 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M036 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label52 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label52 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label53 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label53 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label54 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label54 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label55 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label55 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label56 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label56 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M037 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M037 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label58 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label58 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label59 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label59 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label60 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label60 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''M0037MK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents M0037MK As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label62 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label62 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''都道府県番号 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents 都道府県番号 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''都道府県名 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents 都道府県名 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保険者番号 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents 保険者番号 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保険者名 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents 保険者名 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''省令8条 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents 省令8条 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label68 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label68 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label69 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label69 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label70 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label70 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label71 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label71 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label72 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents Label72 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''登録ボタン コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents 登録ボタン As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ﾁｪｯｸボタン コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents ﾁｪｯｸボタン As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''仕様ボタン コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents 仕様ボタン As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''戻るボタン コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents 戻るボタン As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''転記ボタン コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されました。
    '''変更するには、コントロールの宣言をデザイナーファイルからコードビハインドファイルに移動します。
    '''</remarks>
    Protected WithEvents 転記ボタン As Global.System.Web.UI.WebControls.Button
End Class
