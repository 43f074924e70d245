' Declares the server controls of a Web Forms page, together with the private fields the page
' keeps while it handles one request. The page framework assigns each control field from the
' control in the markup whose ID matches the field name. WithEvents lets methods of the class
' attach to these controls' events through Handles clauses. Nothing here runs on its own, so no
' call order applies.
Partial Public Class 基022F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The page's server-side form; controls that post back have to sit inside it.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' Clicking this button posts the form back, and its Click event is raised during the postback.
    ''' </summary>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' This label and its heading label are plain display controls; their Text is kept in view
    ''' state, so a value set in code survives a postback.
    ''' </summary>
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label18 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label11 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label16 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label17 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label24 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label25 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label26 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label27 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The K…MK labels are declared only as labels; nothing here connects them to the text boxes
    ''' that have similar numbers.
    ''' </summary>
    Protected WithEvents K091MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K092MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K094MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K095MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K097MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K098MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label34 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label35 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label36 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label37 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label38 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label39 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label40 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label41 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label42 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label43 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label44 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K112MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K115MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K118MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label51 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label52 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label53 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label54 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' On a postback, the value typed in the browser is loaded into Text before Load runs, so
    ''' handlers see what the user entered rather than the value the page last rendered.
    ''' </summary>
    Protected WithEvents H01001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09101 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H11201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H17201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09301 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09401 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09501 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H11501 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H17501 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09601 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09701 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09801 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H11801 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H17801 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09901 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H10001 As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' These three labels follow the same K…MK pattern as the ones above and are also display-only.
    ''' </summary>
    Protected WithEvents K172MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K175MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K178MK As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These remaining labels need a matching ID in the markup, or the field stays Nothing and any
    ''' use of it throws a NullReferenceException.
    ''' </summary>
    Protected WithEvents Label68 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label69 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label70 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label75 As Global.System.Web.UI.WebControls.Label

    'システム利用者ID()
    Private guserid As String

    '各事業者員数()
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Integer fields start at 0 on every request, because the framework builds a new page object
    ''' each time; a value has to be stored somewhere else, such as view state or the session, to
    ''' survive a postback.
    ''' </summary>
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer

    '年月日()
    Private gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' Until it is assigned, a Date field holds Date.MinValue (January 1 of year 1), so code that
    ''' reads it first gets that value rather than a current date.
    ''' </summary>
    Private gﾈﾝﾄﾞ As Date

    'パラメーター配列()
    Private gdiv As Integer
    ''' <summary>
    ''' gdiv and the three gikbn fields are Integers that default to 0, so a zero cannot be told
    ''' apart from a value that was never set.
    ''' </summary>
    Private gmenu As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    ''' <summary>
    ''' The gskbn strings, like gmenu and gchkkey, start as Nothing; calling an instance method on
    ''' one before it is assigned throws a NullReferenceException.
    ''' </summary>
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String

    'チェックキー
    Private gchkkey As String

    '画面更新（D,I,U）キー

    'クラス

End Class
