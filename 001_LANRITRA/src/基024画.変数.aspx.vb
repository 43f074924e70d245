' Partial page class that declares the server controls the markup builds and the private
' per-request fields. The class's other part works with both. Each control field must have the
' same name as a control ID in the markup. ASP.NET's generated page class inherits from this one
' and assigns these Protected fields by ID, so renaming a field or a markup ID on one side only
' leaves that field Nothing at run time. WithEvents lets handlers in the other part bind with
' Handles clauses.
Partial Public Class 基024画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Being WithEvents, replacing any of these control references at run time moves every
    ''' Handles-bound handler to the new instance.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' Buttons declared here raise Click only after their field is assigned, so a Handles clause on
    ''' a button whose ID is missing from the markup never fires.
    ''' </summary>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Label text is not posted back by the browser, so it survives a postback only through view
    ''' state.
    ''' </summary>
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' TextBox text is posted back with the form, so the other part can read what the user typed,
    ''' or what was set earlier, on each postback.
    ''' </summary>
    Protected WithEvents 入力フラグ As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 転記フラグ As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The three flag text boxes are declared as a parallel numbered set: 入力フラグ, 入力フラグ２ and 入力フラグ３.
    ''' </summary>
    Protected WithEvents 入力フラグ２ As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 入力フラグ３ As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label16 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label24 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label25 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label26 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label28 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The labels ending in MK are declared alongside the H-prefixed text boxes with matching
    ''' numbers, for example K013MK beside H013.
    ''' </summary>
    Protected WithEvents K013MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label30 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K014MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label32 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K015MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label34 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label36 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K011MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label38 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label39 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K012MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label41 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label42 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K017MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label44 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K018MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label46 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K019MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label48 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label49 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K022MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label51 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' H011 through H016 form one run of input boxes. H013 to H016 are repeated below with A and B
    ''' suffixes, giving three parallel columns of four boxes.
    ''' </summary>
    Protected WithEvents H011 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H012 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H013 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H014 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H015 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H016 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H013A As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H014A As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H015A As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H016A As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H013B As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H014B As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H015B As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H016B As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' H017 to H020 and H037 to H040 are two separate runs of four boxes, with H022 declared on its
    ''' own after them.
    ''' </summary>
    Protected WithEvents H017 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H018 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H019 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H020 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H037 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H038 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H039 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H040 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H022 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label56 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label62 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label63 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K013AMK As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' This button and the one below are declared last but have no special ordering role, because
    ''' the fields are assigned by ID, not by position.
    ''' </summary>
    Protected WithEvents 仕様ボタン As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 戻るボタン As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' These fields are Private, since Dim in a class means Private. A new page instance is created
    ''' for each request, so they start at their defaults on every request and postback: Nothing for
    ''' String, 0 for Integer and the minimum Date value for Date. Any value needed later must be
    ''' set again during that request.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Both Date fields hold a full date value. Any month or year meaning comes from how the other
    ''' part fills them.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    ''' <summary>
    ''' The Integer trio and the String trio below are declared as numbered sets 1 to 3 of matching
    ''' shape.
    ''' </summary>
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String


End Class
