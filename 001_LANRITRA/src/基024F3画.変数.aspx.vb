' Declares the server controls and per-request working fields of the 基024F3画 page, one part of a
' partial Page class whose other parts hold the logic. ASP.NET binds each Protected WithEvents
' field to the markup control with the same ID, so a field renamed here without its ID breaks that
' binding. Other parts of the class can attach Handles clauses to these fields. The Dim fields at
' the end are private instance state that all members of the class share during one request.
Option Strict Off
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Partial Public Class 基024F3画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Server controls such as the Button and TextBoxes below must sit inside this server-side form
    ''' to render and post back.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Unlike the Labels, this is a TextBox, so its Text is posted with the form and can be read on
    ''' the server after a postback.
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
    ''' The TextBox IDs follow the pattern H, three digits, then a two-digit suffix, and this run
    ''' uses the suffix 01.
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
    ''' The 02 suffix repeats some digit groups of the 01 series; the ones declared here are 010,
    ''' 071, 078, 079, 080 and 111.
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
    Protected WithEvents H11102 As Global.System.Web.UI.WebControls.TextBox

    ''' <summary>
    ''' Fields declared with Dim at class level are Private. ASP.NET builds a new page object for
    ''' every request, so these values last only for one request unless other members restore them.
    ''' Until assigned, the Strings are Nothing, the Integers 0 and the Dates Date.MinValue.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Date is a value type and cannot hold null, so an unset field equals Date.MinValue and any
    ''' check for a missing value has to compare against that.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    ''' <summary>
    ''' Because Option Strict is Off, a String can be assigned to these Integer fields and is
    ''' converted at run time. For example, "12" becomes 12, but "" or non-numeric text throws
    ''' InvalidCastException.
    ''' </summary>
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    ''' <summary>
    ''' These String fields share their numeric suffixes with the Integer fields above and, unlike
    ''' them, stay Nothing rather than empty until set.
    ''' </summary>
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String

End Class
