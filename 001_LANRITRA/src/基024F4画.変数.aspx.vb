' Declares, for an ASP.NET Web Forms page, the fields that hold its server controls and the values
' it works with on each request. The control fields are Protected WithEvents, so ASP.NET assigns
' each one the markup control with the same ID while it builds the page, and event handlers can
' attach to them with Handles clauses. The Dim fields below the controls are private instance
' fields. A new Page object is created for every request, so these fields start at their type
' defaults each time and keep nothing between postbacks unless code sets them again.
Imports GALDATEC.ClsCommon

Partial Public Class 基024F4画
    Inherits System.Web.UI.Page

    '''<summary>
    '''form1 コントロール。
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ButtonDefault コントロール。
    '''</summary>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label1 コントロール。
    '''</summary>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''NENDO見出し コントロール。
    '''</summary>
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''NENDO コントロール。
    '''</summary>
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label

    ''' <summary>
    ''' These fields have no summary comments but still bind by ID, so each name must match a
    ''' control ID in the markup exactly; a field whose ID has no matching control stays Nothing,
    ''' and using it raises a NullReferenceException.
    ''' </summary>
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label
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
    Protected WithEvents Label18 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label24 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label25 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label26 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label27 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label28 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label29 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label30 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label31 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label32 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label33 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The K…MK fields are Labels like those around them, so code can set their text for display,
    ''' but the browser never posts it back; a value set here survives a postback only through view
    ''' state.
    ''' </summary>
    Protected WithEvents K091MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K211MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K092MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K094MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K212MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K095MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K097MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K213MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K098MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label43 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label44 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label45 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label46 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label47 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label48 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label49 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label50 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label51 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label52 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label53 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label54 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label55 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label56 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K112MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K115MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K118MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label63 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label64 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label65 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label66 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' H01001 through H17501 are the only TextBox fields, so any value the user types reaches the
    ''' page only through these controls' Text properties on postback.
    ''' </summary>
    Protected WithEvents H01001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09101 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H21101 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H11201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H17201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09301 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09401 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H21201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09501 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H11501 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H17501 As Global.System.Web.UI.WebControls.TextBox

#Region "クラス変数"
    'ユーザーID
    Dim guserid As String

    'パラメータ関連
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Because this is an Integer, it holds at most 2,147,483,647 and drops leading zeros, so text
    ''' such as "0123" parsed into it becomes 123.
    ''' </summary>
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Both date fields are DateTime, a value type, so until they are assigned they hold
    ''' DateTime.MinValue rather than Nothing.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As DateTime
    Dim gﾈﾝﾄﾞ As DateTime
    ''' <summary>
    ''' gdiv starts at 0 and gmenu starts at Nothing on every request, so code that reads them
    ''' before they are assigned sees those defaults.
    ''' </summary>
    Dim gdiv As Integer
    Dim gmenu As String
    ''' <summary>
    ''' The three Integer fields start at 0 and the three String fields below them start at Nothing;
    ''' a String.IsNullOrEmpty check covers both the unset and the blank case for the strings.
    ''' </summary>
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String

    ''' <summary>
    ''' Although the existing comment calls it a flag, it is declared as a String, so its meaning
    ''' depends on comparing text, and it is Nothing until assigned.
    ''' </summary>
    Dim gchkkey As String                   '更新権限フラグ

    ''' <summary>
    ''' pm is an instance field like the others, so any Param_Struct value assigned to it during one
    ''' request is gone when the next request creates a new page object.
    ''' </summary>
    Dim pm As Param_Struct
#End Region

End Class
