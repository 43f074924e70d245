' Declares half of a partial ASP.NET page class: the server controls that the page markup binds by
' ID, and the private fields the page code uses during a request. Each control field is Protected
' WithEvents, so the page class built from the markup, which derives from this one, can fill it,
' and Handles clauses in this class can attach to its events. The other fields are private
' instance state. ASP.NET builds a new page object for every request, so on each postback these
' fields start at their type defaults and hold a value only after code sets it in that request.
Imports System.Data.SqlClient

Partial Public Class ERR様
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' A control field is filled only when its name equals the ID of a runat="server" element in
    ''' the markup; a field with no matching ID stays Nothing, and any member access on it throws a
    ''' NullReferenceException.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 見出し As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label11 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The forty buttons 詳細001 through 詳細040 are separate fields, not an array, so code that works
    ''' on them as a set must name each field or look it up by ID; the three-digit suffix means an
    ''' index of 7 formatted with "000" gives 詳細007.
    ''' </summary>
    Protected WithEvents 詳細001 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細002 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細003 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細004 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細005 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細006 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細007 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細008 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細009 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細010 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細011 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細012 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細013 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細014 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細015 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細016 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細017 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細018 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細019 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細020 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細021 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細022 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細023 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細024 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細025 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細026 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細027 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細028 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細029 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細030 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細031 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細032 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細033 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細034 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細035 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細036 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細037 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細038 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細039 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 詳細040 As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' The thirty-two text boxes KBN089 through KBN120 are numbered from 089, not 001, so a
    ''' zero-based loop must add 89: index 0 gives KBN089 and index 31 gives KBN120.
    ''' </summary>
    Protected WithEvents KBN089 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN090 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN091 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN092 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN093 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN094 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN095 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN096 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN097 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN098 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN099 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN100 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN101 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN102 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN103 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN104 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN105 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN106 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN107 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN108 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN109 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN110 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN111 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN112 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN113 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN114 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN115 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN116 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN117 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN118 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN119 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents KBN120 As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' 終了, 全エラー1 and 全エラー2 are buttons apart from the numbered 詳細 set, and each raises its own
    ''' Click event.
    ''' </summary>
    Protected WithEvents 終了 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 全エラー1 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 全エラー2 As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' TCD, TNM, HCD and HNM are Labels, so the browser shows their text but never posts it back;
    ''' the text lasts across postbacks only through view state.
    ''' </summary>
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label499 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label500 As Global.System.Web.UI.WebControls.Label

    ''' <summary>
    ''' guserid starts as Nothing, not an empty string; in VB, Nothing = "" evaluates True, but a
    ''' member call such as guserid.Length throws until a value is assigned.
    ''' </summary>
    Dim guserid As String                   'ユーザーID
    ''' <summary>
    ''' This Integer field and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ default to 0 on every request, so a stored 0 cannot be
    ''' told apart from a field that was never set.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                 '保険者コード
    ''' <summary>
    ''' Both gﾈﾝｹﾞﾂ and gﾈﾝﾄﾞ are Date, not Integer, so each holds a full date value and defaults to
    ''' Date.MinValue until assigned.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date                         '入力画面年度
    ''' <summary>
    ''' gdiv defaults to 0, while gmenu through gmenu3 are Strings that default to Nothing.
    ''' </summary>
    Dim gdiv As Integer                     '遷移先
    Dim gmenu As String                     '遷移先メニュー
    Dim gmenu1 As String                    '遷移先メニュー
    Dim gmenu2 As String                    '遷移先メニュー2
    Dim gmenu3 As String                    '遷移先メニュー3

    ''' <summary>
    ''' gikbn1 to gikbn3 are Integers and gskbn1 to gskbn3 are Strings; they share trailing digits
    ''' only by name, and nothing here links their values.
    ''' </summary>
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String   '出力区分１
    Dim gskbn2 As String
    Dim gskbn3 As String

    ''' <summary>
    ''' gchkkey is a String that starts as Nothing on each request, like the other string fields.
    ''' </summary>
    Dim gchkkey As String

End Class
