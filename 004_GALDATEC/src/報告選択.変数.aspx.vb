' Declares the fields that link the 報告選択 page's code to the controls in its markup, and the
' private fields that hold state for the current request. The controls form a paged list with 24
' numbered HCD/HNM label rows, J_FPDV labels numbered 09 to 24, three G_ADD checkboxes, and
' previous/next buttons that work with the NOW_PAGE hidden field. The hidden fields carry values
' through the browser between postbacks. The private fields start empty on every request, because
' ASP.NET creates a new page instance each time.
Partial Public Class 報告選択
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ASP.NET binds each field to the markup control whose ID matches its name exactly, so
    ''' renaming a field without renaming the control leaves the field Nothing at run time.
    ''' </summary>
    Protected WithEvents bodyid As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' The UpdatePanel needs this ScriptManager on the same page to do partial postbacks. Removing
    ''' the ScriptManager makes the UpdatePanel throw when the page renders.
    ''' </summary>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    ''' <summary>
    ''' Controls placed inside this panel can be refreshed without reloading the whole page.
    ''' </summary>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' This label is named 頁 and sits beside the paging buttons and NOW_PAGE.
    ''' </summary>
    Protected WithEvents 頁 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label11 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label16 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label17 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label18 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' HCD01 to HCD24 pair with HNM01 to HNM24 by their two-digit suffix, which gives one row per
    ''' number. Code that builds these IDs from a number must pad it to two digits and keep it
    ''' between 01 and 24.
    ''' </summary>
    Protected WithEvents HCD01 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD02 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD03 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD04 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD05 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD06 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD07 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD08 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD09 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD11 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD13 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD15 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD16 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD17 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD18 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD24 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These are the second label of each numbered row, matched to the HCD label with the same
    ''' suffix.
    ''' </summary>
    Protected WithEvents HNM01 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM02 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM03 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM04 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM05 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM06 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM07 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM08 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM09 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM11 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM13 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM15 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM16 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM17 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM18 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM24 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Only three G_ADD checkboxes exist, so any index used to find them must stay between 01 and
    ''' 03.
    ''' </summary>
    Protected WithEvents G_ADD01 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents G_ADD02 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents G_ADD03 As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' The numbering here starts at 09 rather than 01, so the same row number cannot be used to
    ''' reach both these labels and the HCD/HNM labels without an offset. For example, J_FPDV09 has
    ''' no counterpart for HCD01 through HCD08.
    ''' </summary>
    Protected WithEvents J_FPDV09 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV11 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV13 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV15 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV16 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV17 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV18 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents J_FPDV24 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' WithEvents lets handlers attach to these buttons' Click events through Handles clauses.
    ''' </summary>
    Protected WithEvents 登録終了 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents キャンセル As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' The 前頁 and 次頁 buttons move between pages. The current page number has to survive the
    ''' postback, and NOW_PAGE holds it for that purpose.
    ''' </summary>
    Protected WithEvents 前頁 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 次頁 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label449 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label450 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' HiddenField values are posted back with the form. They keep their values across requests,
    ''' while the private fields below are reset on each request.
    ''' </summary>
    Protected WithEvents SYS As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents TCD_INI As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents menu As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents NOW_PAGE As Global.System.Web.UI.WebControls.HiddenField
    ''' <summary>
    ''' MSG_STR and MSG_KBN are a pair of hidden fields that travel together with the form.
    ''' </summary>
    Protected WithEvents MSG_STR As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents MSG_KBN As Global.System.Web.UI.WebControls.HiddenField

#Region " Webフォーム デザイナーで生成されたコード "

    ''' <summary>
    ''' These fields live only for one request. Any value needed on a later postback has to be
    ''' saved, for example in a hidden field, and read back.
    ''' </summary>
    Private guserid As String
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer
    Private gmenu As String
    ''' <summary>
    ''' In the examples on these three lines, the count equals the digit string's length minus two.
    ''' 111 has three digits and gives 1, and a sixteen-digit string gives 14.
    ''' </summary>
    Private gikbn1 As Integer       '１段目の数（１１１にする場合は1）
    Private gikbn2 As Integer     　　'２段目の数（１１111111にする場合は6）
    Private gikbn3 As Integer     　　'３段目の数（１１11111111111111にする場合は14）
    ''' <summary>
    ''' These are declared as String rather than Integer, unlike the counts above, so they are
    ''' compared as text.
    ''' </summary>
    Private gskbn1 As String        '１段目のチェック数（1ならチェック可能）
    Private gskbn2 As String        '２段目のチェック数
    Private gskbn3 As String        '３段目のチェック数
    Private gchkkey As String
    Private pm As ClsCommon.Param_Struct
    ''' <summary>
    ''' The array is declared without bounds, so it stays Nothing until it is sized with ReDim.
    ''' Indexing it before that throws a NullReferenceException. It is Public, so other classes can
    ''' read or replace it.
    ''' </summary>
    Public H_BUF() As tag_HMST          '一覧表部
#End Region
End Class
