' Declares the server controls and per-request fields of a Web Forms page, as one part of a
' partial class that inherits System.Web.UI.Page. ASP.NET binds each control field to the markup
' control with the same ID. Declaring them WithEvents lets handlers in the class attach through
' Handles clauses. The plain Dim fields are Private and belong to a single page instance, so every
' request starts with them at their default values. A value that must outlast a request has to
' travel in a posted control, such as the two flag text boxes, or be stored elsewhere.
Partial Public Class 基025画

    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The page's server form; the text boxes below post their values back only if they sit inside
    ''' it.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' Declared WithEvents so that a Click handler in the class can attach to it through a Handles
    ''' clause.
    ''' </summary>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' NENDO is a Label, so the browser does not post its Text back; it keeps its value across
    ''' postbacks only through view state.
    ''' </summary>
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label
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
    ''' <summary>
    ''' The input boxes are named H plus a three-digit code whose last digit runs from 4 to 6 within
    ''' each group (H014 to H019 span two groups). They are declared out of numeric order, so find
    ''' them by name rather than by position.
    ''' </summary>
    Protected WithEvents H017 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H018 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H019 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H014 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H015 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H016 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents H024 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H025 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H026 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label30 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label31 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label32 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label33 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label34 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label35 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label36 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Kept as a TextBox, unlike the Dim fields below, so its value is posted with the form and can
    ''' carry a flag from one request to the next.
    ''' </summary>
    Protected WithEvents 転記フラグ As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H174 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H175 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H176 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label41 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label42 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label43 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label44 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Posts back with the form in the same way as 転記フラグ, so a value set during one request is
    ''' available on the next postback.
    ''' </summary>
    Protected WithEvents 入力フラグ As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H114 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H115 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H116 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label49 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label50 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label51 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label52 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label53 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents H124 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H125 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H126 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label58 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label59 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label60 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label61 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label62 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents H184 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H185 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H186 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label66 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label67 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label68 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label69 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents H034 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H036 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label75 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label76 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label77 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label78 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label82 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label86 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label87 As Global.System.Web.UI.WebControls.Label

    ''' <summary>
    ''' A class-level Dim makes this field and those below Private to the page. They return to
    ''' Nothing, 0 or the default Date on every request, because ASP.NET creates a new page instance
    ''' each time.
    ''' </summary>
    Dim guserid As String                       'ユーザID
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer              '登録先都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                  '登録先保険者番号
    ''' <summary>
    ''' The year-month is stored as a full Date, so it also carries a day, and comparisons against
    ''' it include that day.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date                          '対象年月
    ''' <summary>
    ''' The year is also held as a Date rather than an Integer, so reading it as a plain year means
    ''' taking its Year part.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date                           '対象年度
    Dim gdiv As Integer                         'メニュー種別

    'メニュー制御項目
    Dim gmenu As String                         '表示メニュー
    ''' <summary>
    ''' These three report divisions are Integers, while the matching creation divisions below are
    ''' Strings, so code that compares the two kinds must convert between Integer and String.
    ''' </summary>
    Dim gikbn1 As Integer                       '報告区分
    Dim gikbn2 As Integer                       '報告区分
    Dim gikbn3 As Integer                       '報告区分
    Dim gskbn1 As String                        '作成区分
    Dim gskbn2 As String                        '作成区分
    Dim gskbn3 As String                        '作成区分

    ''' <summary>
    ''' Starts as Nothing on each request; like guserid, a value set here is lost when the request
    ''' ends.
    ''' </summary>
    Dim gchkkey As String                       '処理キー


    ''' <summary>
    ''' Parameter block shared by the page's methods. As a class field it exists once per page
    ''' instance, so methods that fill it and methods that read it work on the same copy.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct

End Class
