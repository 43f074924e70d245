' Declares the server-side fields of the 未集計選択 web page: the form, the paging and selection
' buttons, the display labels and the 57 text boxes HCD01 through HCD57, which the page markup
' binds to by ID. WithEvents on each control lets handlers in other parts of this partial class
' attach with Handles clauses. The g-prefixed fields and pm, Mn and hm are instance fields of the
' Page. ASP.NET creates a new Page object for each request, so these fields start at their type
' defaults every time and keep their values only for that request unless they are restored. The
' constants split one 1 to 887 control-code range into two adjacent subranges and fix a display
' count.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.Reporting.WebForms
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports System.Data.OleDb
Imports System.Web.UI.HtmlControls
Partial Public Class 未集計選択
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Bound by ID to the page's server form, and the buttons and text boxes below need to sit
    ''' inside it for their postbacks to reach this class.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label11 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label16 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label17 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label18 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The names are zero-padded to two digits, so a lookup by number has to format 7 as HCD07.
    ''' HCD57 is the last one declared, so a number above 57 has no matching field here.
    ''' </summary>
    Protected WithEvents HCD01 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD02 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD03 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD04 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD05 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD06 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD07 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD08 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD09 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD10 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD11 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD12 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD13 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD14 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD15 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD16 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD17 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD18 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD19 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD20 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD21 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD22 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD23 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD24 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD25 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD26 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD27 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD28 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD29 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD30 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD31 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD32 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD33 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD34 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD35 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD36 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD37 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD38 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD39 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD40 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD41 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD42 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD43 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD44 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD45 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD46 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD47 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD48 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD49 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD50 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD51 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD52 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD53 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD54 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD55 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD56 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD57 As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' 前頁 and 次頁 are separate buttons, so each raises its own Click event and needs its own
    ''' handler.
    ''' </summary>
    Protected WithEvents 前頁 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 次頁 As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' 全選択 and 選択解除 are likewise independent buttons, and neither one changes the other's state.
    ''' </summary>
    Protected WithEvents 全選択 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 選択解除 As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' TCD and TNM are Labels, so users cannot edit them. Text set on them in code is carried
    ''' across postbacks by view state.
    ''' </summary>
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label348 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label349 As Global.System.Web.UI.WebControls.Label

    'ユーザーＩＤ
    Dim guserid As String
    '都道府県コード
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    '保険者コード
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    '年月
    Dim gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' Held as a Date like gﾈﾝｹﾞﾂ, so any stored value carries a day and month too. Until it is
    ''' assigned it is Date's default, 1 January of year 1.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date
    ''' <summary>
    ''' Until it is assigned, gdiv is 0, like every Integer field here.
    ''' </summary>
    Dim gdiv As Integer
    'パラメータ
    Dim gmenu As String
    ''' <summary>
    ''' The Integer fields in this group start at 0, while the String fields start as Nothing, not
    ''' as an empty string, so string methods called on them before assignment would fail.
    ''' </summary>
    Dim gmenu1 As String
    Dim gmenu2 As String
    Dim gmenu3 As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    'パラメータ（更新制御）
    Dim gchkkey As String

    ''' <summary>
    ''' Declared without New, so pm, Mn and hm hold only their type's default until they are
    ''' assigned during the request.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct
    Dim Mn As ClsCommon.MenuF
    Dim hm As KenSyuukeiData
    'コントロール列挙

    '====================================================
    '            定数
    '====================================================
    Const StHcd全 = 1   '都道府県表示用制御コード1（開始）
    ''' <summary>
    ''' Spans codes 1 to 887. The 市 range, 1 to 299, and the 組 range, 300 to 887, meet with no gap
    ''' or overlap: 299 plus 588 codes gives 887. Changing one boundary without the other would open
    ''' a gap or make the two ranges overlap.
    ''' </summary>
    Const EdHcd全 = 887   '都道府県表示用制御コード1（終了）
    Const StHcd市 = 1   '都道府県表示用制御コード1（開始）
    Const EdHcd市 = 299   '都道府県表示用制御コード1（終了）
    Const StHcd組 = 300   '都道府県表示用制御コード2（開始）
    Const EdHcd組 = 887   '都道府県表示用制御コード2（終了）
    ''' <summary>
    ''' These are String constants, so comparing them with an Integer needs a conversion. Only the
    ''' two values "0" and "1" are defined here.
    ''' </summary>
    Const cSystemTypeValue_shicyouson As String = "0"   '0：市町村
    Const cSystemTypeValue_todoufuken As String = "1"   '1：都道府県

    '保険者一覧
    Const CN_DISPNUM_HOKENSYA As Integer = 63

End Class
