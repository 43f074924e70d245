' Declares the server controls and the private argument fields of the 基025F2画 web page, a partial
' class that derives from System.Web.UI.Page. The Imports line brings the members of
' GALDATEC.ClsCommon into scope so that they can be named without qualification. ASP.NET creates a
' new instance of the page for each request and fills the control fields from the page markup. The
' argument fields hold their type defaults on each new instance until code assigns them.
Imports GALDATEC.ClsCommon
Partial Public Class 基025F2画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Being both Protected and WithEvents lets the class that ASP.NET builds from the markup
    ''' assign this field and lets event handlers attach through Handles clauses. The field name
    ''' must match the control ID in the markup, or the field stays Nothing.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' As a WithEvents button, its Click event can be handled with a Handles ButtonDefault.Click
    ''' clause instead of wiring the handler in the markup.
    ''' </summary>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Text set in code on a Label is kept in view state across postbacks by default, unlike the
    ''' plain fields below, so these labels keep their text without being set again.
    ''' </summary>
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label11 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label16 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label17 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label24 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label25 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The text boxes come in runs of three with the same prefix and consecutive final digits, such
    ''' as A411 to A413 and A014 to A016. Renaming any of them here needs the same change to its ID
    ''' in the markup and in any code that reads its Text.
    ''' </summary>
    Protected WithEvents A411 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A412 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A413 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A014 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A015 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A016 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label33 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label34 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label35 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label36 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents A024 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A025 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A026 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label42 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label43 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label44 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label45 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents A284 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A285 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A286 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label51 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label52 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label53 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label54 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label57 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label61 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label62 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label63 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents A164 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A165 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A166 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label69 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label70 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label71 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label72 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label73 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label74 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents A174 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A175 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A176 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label78 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label79 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label80 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label81 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label88 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents A294 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A295 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A296 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label98 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label99 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label100 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label101 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents A421 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A422 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A423 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A034 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A035 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents A036 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label111 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label112 As Global.System.Web.UI.WebControls.Label

    '引数格納用
    Dim guserid As String
    ''' <summary>
    ''' Integer fields start at 0 and String fields start as Nothing until they are assigned. Code
    ''' that reads them before the arguments are stored sees those defaults rather than an error.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer 'FROM画面
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Both Date fields start at the Date default, midnight on 1 January of year 1. Either one
    ''' formats as that date if it is read before it is set.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    ''' <summary>
    ''' The three Integer fields and the three String fields after them are separate variables with
    ''' their own defaults. Setting one never changes its partner with the same digit.
    ''' </summary>
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    ''' <summary>
    ''' Calling a String method such as Trim or Length on this field while it is still Nothing
    ''' throws a NullReferenceException. Comparing it with = treats Nothing as an empty string.
    ''' </summary>
    Dim gchkkey As String

    'Class                        'コモンクラス
    ''' <summary>
    ''' pm is an instance field, so its contents are rebuilt with each request. Values placed in it
    ''' during one postback are gone on the next one unless they are stored elsewhere.
    ''' </summary>
    Dim pm As Param_Struct 'Common.vbの構造体の変数

End Class
