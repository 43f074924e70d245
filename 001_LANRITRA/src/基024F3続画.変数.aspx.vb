' Declares the server controls and the private per-request fields of a web page class whose logic
' lives in another declaration of the same partial class. ASP.NET binds each Protected WithEvents
' field to the markup control with the same ID when it builds the page's control tree, so the
' other part can read and write these labels and text boxes and attach Handles clauses to them.
' The Dim fields are instance state shared by that part's methods; because a new page object
' serves each request, they start at their defaults every time.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CHKIB.ClsCommon
Partial Public Class 基024F3続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each field name must equal the ID of a control in the page markup; renaming only one side
    ''' means the field no longer refers to that control.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Unlike the surrounding labels, this is a TextBox, so its Text is posted back by the browser
    ''' and can be read on a postback.
    ''' </summary>
    Protected WithEvents 入力フラグ As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label17 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label18 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The text boxes are named H plus five digits; those ending in 01 cover the prefixes H010,
    ''' H071, H078 to H080, H081, H088 to H091, H098 to H101, H108 to H111 and H118 to H120.
    ''' </summary>
    Protected WithEvents H01001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H07101 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H07801 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H07901 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H08001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label28 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label29 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label30 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label31 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label32 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label33 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents H11101 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H11801 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H11901 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H12001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label41 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label42 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label43 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label44 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label45 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents H08101 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H08801 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H08901 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label54 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label55 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label56 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label57 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents H09101 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09801 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09901 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H10001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label65 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label66 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label67 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label68 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label69 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents H10101 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H10801 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H10901 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H11001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label78 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label79 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label80 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label81 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Only five prefixes, H010, H071, H078, H079 and H080, also appear with the ending 02.
    ''' </summary>
    Protected WithEvents H01002 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H07102 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H07802 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H07902 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H08002 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label89 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label90 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label91 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label92 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label93 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label94 As Global.System.Web.UI.WebControls.Label

    ''' <summary>
    ''' Fields declared with Dim at class level are Private but still visible to every part of the
    ''' partial class, and they are reset on each request because the page object is new each time.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Until assigned, these DateTime fields hold DateTime.MinValue, not Nothing, so a check
    ''' against Nothing cannot tell whether they were set.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As DateTime
    Dim gﾈﾝﾄﾞ As DateTime
    Dim gdiv As Integer
    Dim gmenu As String
    ''' <summary>
    ''' These Integer fields start at 0 on each request.
    ''' </summary>
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    ''' <summary>
    ''' These String fields start as Nothing; concatenating one treats it as empty text, but calling
    ''' a method on it, such as Trim, throws NullReferenceException.
    ''' </summary>
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String

    '更新チェック用
    Dim gchkkey As String           '更新チェック用キー項目

End Class
