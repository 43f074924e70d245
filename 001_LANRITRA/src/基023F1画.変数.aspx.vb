' Declares the server controls of a Web Forms page as fields (one form, four buttons and many
' labels), plus a few private working fields holding a date, integers and strings. When the page
' is built from its markup, ASP.NET assigns each Protected control field the control whose ID
' equals the field name. Code in the class can therefore set label text and react to buttons
' without looking controls up. The private fields keep values only for the current request,
' because ASP.NET creates a new page object for each request, postbacks included.
Partial Public Class 基023F1画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Buttons post back only from inside a server-side form, and ASP.NET throws at render time if
    ''' a Button is rendered outside one. The control behind this field must therefore enclose the
    ''' buttons below.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label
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
    Protected WithEvents Label17 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label18 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label24 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Each field name must match its control ID exactly. If a control is renamed on only one side,
    ''' this field stays Nothing and the first use of it raises a NullReferenceException.
    ''' </summary>
    Protected WithEvents K011MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K012MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K013MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K014MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K015MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K017MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K018MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K019MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K022MK As Global.System.Web.UI.WebControls.Label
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
    Protected WithEvents Label45 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label46 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label47 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label48 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K053MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K054MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K055MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K041MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label66 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label67 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label68 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label69 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label70 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label71 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label72 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label73 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label74 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label76 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label77 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label343 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label211 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label212 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label213 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label214 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label215 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' WithEvents lets Click handlers attach through Handles clauses. Assigning a new object to the
    ''' field moves those handlers to that object.
    ''' </summary>
    Protected WithEvents 登録ボタン As Global.System.Web.UI.WebControls.Button
    Protected WithEvents ﾁｪｯｸボタン As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 仕様ボタン As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Dim at class level makes these Private instance fields. Until assigned, the Date holds
    ''' Date.MinValue (midnight, January 1 of year 1), the Integers hold 0 and the Strings hold
    ''' Nothing. None of these values survives a postback unless it is saved elsewhere, such as
    ''' ViewState or Session.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gdiv As Integer
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String

    ''' <summary>
    ''' Stays Nothing until assigned. VB's = and &lt;&gt; string comparisons treat Nothing as equal
    ''' to "", but calling an instance method on it throws.
    ''' </summary>
    Dim gchkkey As String

End Class
