' Declares the server controls and the private working fields of one Web Forms page whose other
' members sit in another partial part of 基022F1続画. Each Protected WithEvents field is matched by
' ID to a control in the page markup, and the other part reads and writes these labels and text
' boxes and binds handlers to them through Handles clauses. A new page instance is built for every
' request, so the Dim fields start at their defaults each time. Anything they must carry across a
' postback has to be restored before use.
Imports System.Data.SqlClient
Partial Public Class 基022F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The single server-side form that hosts the postback; the button and the text boxes must sit
    ''' inside it in the markup, or ASP.NET raises an error when the page renders.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' WithEvents lets a Click handler in the other partial part attach with a Handles clause; the
    ''' markup ID must stay ButtonDefault, or the field is left Nothing and any handler bound to it
    ''' never fires.
    ''' </summary>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' The numbered labels have no behaviour of their own here; their text comes from the markup
    ''' unless code assigns it through these field names.
    ''' </summary>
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
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label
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
    ''' <summary>
    ''' Declaring K013MK before K011MK has no effect on where the labels appear, because placement
    ''' is fixed by the markup alone.
    ''' </summary>
    Protected WithEvents K013MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K014MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K015MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K011MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K012MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label31 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label32 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label33 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label34 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K017MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K018MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K019MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K022MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label39 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label40 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label41 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label42 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label43 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label44 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label45 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label46 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K023MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K024MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K025MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label54 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label55 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label56 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label57 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label58 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label59 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label60 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The text boxes are declared out of numeric order, with H09301 to H09601 ahead of H01701.
    ''' Only the markup decides screen order, so reordering here changes nothing. Their Text values
    ''' return on postback from the posted form data, separately from the Dim fields below.
    ''' </summary>
    Protected WithEvents H01001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01101 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01301 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01401 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01501 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01601 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02301 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02401 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02501 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02601 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09301 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09401 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09501 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09601 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01701 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01801 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01901 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02201 As Global.System.Web.UI.WebControls.TextBox

    ''' <summary>
    ''' A class-level Dim is Private, so this field and those after it are visible only inside
    ''' 基022F1続画. A String field starts as Nothing, and it is Nothing again on every request until
    ''' assigned.
    ''' </summary>
    Dim guserid As String
    ''' <summary>
    ''' Integer fields start at 0 and Date fields at Date.MinValue on each request. Code that reads
    ''' them before assigning them gets these defaults, not values from an earlier request.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String

    ''' <summary>
    ''' The three numbered Integer works start at 0 and the three String works start at Nothing, and
    ''' like every Dim field here they last for one request only.
    ''' </summary>
    Dim gikbn1 As Integer        '医療機関人員区分ワーク
    Dim gikbn2 As Integer        '医療機関人員区分ワーク
    Dim gikbn3 As Integer        '医療機関人員区分ワーク
    Dim gskbn1 As String        '医療機関人員採用区分ワーク
    Dim gskbn2 As String        '医療機関人員採用区分ワーク
    Dim gskbn3 As String        '医療機関人員採用区分ワーク
    ''' <summary>
    ''' gchkkey has the same per-request lifetime. It must be assigned within a request before any
    ''' code relies on it, because the page instance does not keep it between postbacks.
    ''' </summary>
    Dim gchkkey As String

End Class
