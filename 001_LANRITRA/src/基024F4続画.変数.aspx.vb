' Declares the code-behind half of an ASP.NET page: one field per control in the markup, plus
' private variables for the login user, prefecture and insurer numbers, processing dates and
' several flags. The control fields are Protected and WithEvents. This lets the page class that
' ASP.NET generates from the markup assign the controls by ID, and lets event handlers attach with
' Handles. Because the class is Partial, the compiler merges these fields with every other
' declaration of the same class. Nothing here runs by itself; the fields only carry state for the
' page's code during one request.
Imports CHKIB.ClsCommon
Imports CHKIB.Log

Partial Public Class 基024F4続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each control field must keep the same name as its ID in the markup, because ASP.NET wires
    ''' them by name. Renaming only one side leaves the field Nothing at run time.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' Declared WithEvents so that a Handles ButtonDefault.Click clause can attach a click handler
    ''' to this button.
    ''' </summary>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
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
    ''' The K…MK labels follow the same binding rule as the other labels. Their names are the markup
    ''' IDs, so keep them unchanged unless the markup changes too.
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
    ''' Text boxes give their entered text through Text as a String. Any numeric use has to convert
    ''' it, and an empty box yields an empty string.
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

#Region "変数宣言"
    ''' <summary>
    ''' Dim at class level makes these fields Private. ASP.NET creates a new Page instance for every
    ''' request, so these values reset on each postback and must be set again before they are read.
    ''' </summary>
    Dim guserid As String '職員コード(ログインユーザー)
    ''' <summary>
    ''' Integer fields read 0 until assigned, and code reading them cannot tell that apart from a
    ''' real number 0.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer '都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer '保険者番号
    ''' <summary>
    ''' Both processing values are typed Date. Until assigned they hold Date's default value, not
    ''' Nothing, so a check against Nothing does not detect that they are unset.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date '処理年月
    Dim gﾈﾝﾄﾞ As Date '処理年度

    ''' <summary>
    ''' These are three Integer and three String slots in parallel. Unassigned strings are Nothing
    ''' rather than an empty string, so String.IsNullOrEmpty is the check that covers both cases.
    ''' </summary>
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String

    ''' <summary>
    ''' A parameter structure from ClsCommon, referenced through the type name even though ClsCommon
    ''' is imported. Like the other fields, it starts at its default value on every request.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct
#End Region


End Class
