' Declares the server controls and helper state for a Web Forms page class declared Partial, so
' the class's other parts can use these members directly. Each control field is Protected and
' WithEvents: ASP.NET assigns to it the control whose ID matches its name in the page markup, and
' handler methods can attach with a Handles clause. The text boxes take user input, while the
' labels show text set in markup or code. The helper objects and the nine-slot array are created
' when the page instance is constructed, before any page event runs.
Imports System.Web.UI.WebControls

Partial Public Class 基022F4続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The button and the text boxes post data back, so they must sit inside this server-side form
    ''' in the markup, or ASP.NET raises an error when the page renders.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' WithEvents lets a method with a Handles ButtonDefault.Click clause run after the postback
    ''' that a click on this button triggers.
    ''' </summary>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' The browser does not post back a label's text. A value set in code survives a postback only
    ''' through view state, so turning view state off means setting it again on every request.
    ''' </summary>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label11 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label16 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label17 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label18 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label24 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label25 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label26 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label27 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label28 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These labels follow the same rules as the ones above. Their names are kept as they stand
    ''' because the markup IDs must match them.
    ''' </summary>
    Protected WithEvents K091MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K092MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K094MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K095MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K097MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K098MK As Global.System.Web.UI.WebControls.Label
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
    Protected WithEvents K112MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K115MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K118MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label52 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label53 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label54 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label55 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' On a postback, each text box's Text is refilled from the posted form data. Code that assigns
    ''' Text on every request should check IsPostBack, or it overwrites what the user typed.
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
    Protected WithEvents K172MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K175MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K178MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label69 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label70 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label71 As Global.System.Web.UI.WebControls.Label

    ''' <summary>
    ''' Dim at class level makes this field Private. It holds exactly nine strings at indexes 0 to
    ''' 8, each starting empty, so reading index 9 throws IndexOutOfRangeException. It is rebuilt
    ''' with each page instance, so its values do not carry over from one request to the next.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    ''' <summary>
    ''' Each page instance creates its own ClsCommon, so nothing held in this field is shared
    ''' between requests.
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' The page also gets a new instance of the nested Param_Struct type, starting fresh on every
    ''' request.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    ''' <summary>
    ''' The field initializers above run at the start of this empty constructor, so cm, pm and
    ''' gupdchk already exist when page events begin.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
