' Declares the server controls and page-level state of a Web Forms page class: display labels,
' input text boxes, and buttons that post the form back. Each Protected WithEvents field is set by
' ASP.NET to the markup control whose ID matches the field name, and WithEvents lets methods of
' the class attach to its events with Handles clauses. The Dim fields below hold values that the
' class's methods share during one request. A new page object is built for every request, so those
' fields start from their defaults each time and keep nothing across postbacks on their own.
Imports System.Web
Imports System.Web.Optimization
Imports Microsoft.AspNet.Identity
Imports Microsoft.AspNet.Identity.Owin
Imports Microsoft.Owin.Security
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class 基023F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The buttons and text boxes must render inside this server-side form, because ASP.NET raises
    ''' an error at render time for a Button or TextBox placed outside one. Renaming this field, or
    ''' any field below, without changing the matching control ID in the markup leaves the field
    ''' Nothing at run time.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label11 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label16 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label18 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label24 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label25 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K011MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K012MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K013MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K014MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K015MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K017MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K018MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K019MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K022MK As Global.System.Web.UI.WebControls.Label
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
    Protected WithEvents Label49 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' On a postback, each of these text boxes already holds the value the browser submitted in its
    ''' Text property by the time the page's Load event runs. That value is always a String and may
    ''' be empty, so numeric or date parsing must handle blank and malformed input.
    ''' </summary>
    Protected WithEvents H01001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01101 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01301 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01401 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01501 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01601 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01701 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01801 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01901 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents K053MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K054MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K055MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K041MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label67 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label68 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label69 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label70 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label71 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label72 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label73 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label74 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label75 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label77 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label78 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents H058I As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H059I As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H060I As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label344 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' When code sets a label's Text, view state carries that value across postbacks as long as
    ''' view state is enabled. The code therefore need not set it again on every request, but it
    ''' must overwrite the value when the shown record changes.
    ''' </summary>
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 算定省令 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label212 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label213 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label214 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label215 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label216 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Each button submits form1. The button's Click event fires after the page's Load event, so
    ''' any work done during Load, such as refilling controls, runs before the click handler and can
    ''' overwrite values the user just posted unless it is guarded by IsPostBack.
    ''' </summary>
    Protected WithEvents 登録ボタン As Global.System.Web.UI.WebControls.Button
    Protected WithEvents ﾁｪｯｸボタン As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 仕様ボタン As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 戻るボタン As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Dim in a class body makes these fields Private to the class. Until code assigns them, the
    ''' String fields read Nothing and the Integer fields read 0.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Until these Date fields are assigned, they hold Date.MinValue, which sorts before any real
    ''' date. A comparison against an unset field therefore quietly gives a result instead of
    ''' raising an error.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer

    ''' <summary>
    ''' These fields have the same lifetime as those above. Any value set while handling one request
    ''' is lost on the next request unless code saves it to view state or session and reads it back
    ''' before use.
    ''' </summary>
    Dim gmenu As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String

    ''' <summary>
    ''' Like every field here, this value is created anew with the page object on each request and
    ''' is empty until code in the class fills it.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct
End Class
