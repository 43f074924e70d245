' Declares the server controls and per-request fields of the NET読選 page. The screen has twenty
' numbered 読込Ｆ check boxes and twenty SELNM text boxes, all declared inside the scope of an
' UpdatePanel, so postbacks can refresh only that region. Values that must last from one request
' to the next go in hidden fields, because the page object and its Dim fields are rebuilt on every
' request. The Protected defaults at the end choose which data part the page serves, and an
' inheriting page can replace them.
Imports Microsoft.AspNet.FriendlyUrls
Partial Public Class NET読選
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls' events through Handles
    ''' clauses, and ASP.NET fills each field from the markup control whose ID matches its name.
    ''' </summary>
    Protected WithEvents bodyid As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As System.Web.UI.WebControls.Label
    Protected WithEvents Label7 As System.Web.UI.WebControls.Label
    Protected WithEvents Label9 As System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As System.Web.UI.WebControls.Label
    Protected WithEvents Label11 As System.Web.UI.WebControls.Label
    Protected WithEvents Label12 As System.Web.UI.WebControls.Label
    Protected WithEvents Label14 As System.Web.UI.WebControls.Label
    Protected WithEvents Label15 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' UpdatePanel1 needs this ScriptManager on the page before it can do partial-page postbacks.
    ''' </summary>
    Protected WithEvents ScriptManager1 As System.Web.UI.ScriptManager
    Protected WithEvents UpdatePanel1 As System.Web.UI.UpdatePanel
    ''' <summary>
    ''' Twenty check boxes are numbered 101 to 120, the same range as the SELNM text boxes below, so
    ''' a row number n maps to suffix 100+n (row 5 is 105).
    ''' </summary>
    Protected WithEvents 読込Ｆ101 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ102 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ103 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ104 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ105 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ106 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ107 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ108 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ109 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ110 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ111 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ112 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ113 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ114 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ115 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ116 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ117 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ118 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ119 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents 読込Ｆ120 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents SELNM101 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM102 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM103 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM104 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM105 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM106 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM107 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM108 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM109 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM110 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM111 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM112 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM113 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM114 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM115 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM116 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM117 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM118 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM119 As System.Web.UI.WebControls.TextBox
    Protected WithEvents SELNM120 As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' HCD101 is a single box, not one of a twenty-box set like the ones above.
    ''' </summary>
    Protected WithEvents HCD101 As System.Web.UI.WebControls.TextBox
    Protected WithEvents 全解除 As System.Web.UI.WebControls.Button
    Protected WithEvents 中断ボタン As System.Web.UI.WebControls.Button
    Protected WithEvents TCD As System.Web.UI.WebControls.Label
    Protected WithEvents TNM As System.Web.UI.WebControls.Label
    Protected WithEvents Label302 As System.Web.UI.WebControls.Label
    Protected WithEvents Label303 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Hidden fields travel with the form on each postback, so their values outlive the request,
    ''' unlike the Dim fields below.
    ''' </summary>
    Protected WithEvents userid As System.Web.UI.WebControls.HiddenField
    Protected WithEvents NENDO As System.Web.UI.WebControls.HiddenField
    Protected WithEvents TCD_INI As System.Web.UI.WebControls.HiddenField
    Protected WithEvents 運用 As System.Web.UI.WebControls.HiddenField
    ''' <summary>
    ''' HiddenField.Value is always a string, so a page number or code kept in NOW_PAGE, TOP_HCD or
    ''' LAST_HCD must be converted before any numeric use.
    ''' </summary>
    Protected WithEvents NOW_PAGE As System.Web.UI.WebControls.HiddenField
    Protected WithEvents TOP_HCD As System.Web.UI.WebControls.HiddenField
    Protected WithEvents LAST_HCD As System.Web.UI.WebControls.HiddenField
    ''' <summary>
    ''' MSG_STR and MSG_KBN reach the browser as form values, not as visible text, so script or
    ''' markup must read them for a message to appear.
    ''' </summary>
    Protected WithEvents MSG_STR As System.Web.UI.WebControls.HiddenField
    Protected WithEvents MSG_KBN As System.Web.UI.WebControls.HiddenField

#Region " グローバル宣言領域 "

    ''' <summary>
    ''' Class-level Dim makes these Private instance fields. They start as Nothing, 0 or the default
    ''' Date on every request and hold only what that request assigns.
    ''' </summary>
    Dim guserid As String                           'ユーザーID
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                    '都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                      '保険者番号
    Dim gﾈﾝｹﾞﾂ As Date                               '年月
    Dim gﾈﾝﾄﾞ As Date                                '年度
    Dim gdiv As Integer                             '抽出条件div
    Dim gmenu As String                             'メニュー区分
    Dim gikbn1 As Integer                           '出力要件開始id
    Dim gikbn2 As Integer                           '出力要件開始id
    Dim gikbn3 As Integer                           '出力要件開始id
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String                           'チェックキー
    Dim pm As ClsCommon.Param_Struct

#End Region

#Region "保険者情報が一行分の構造体"
    ''' <summary>
    ''' NETWK_SV stays Nothing until a ReDim sizes it, so reading its bounds before that throws.
    ''' </summary>
    Public NETWK_SV() As tag_ﾈｯﾄﾜｰｸＦ
#End Region
    ''' <summary>
    ''' The part this page reads for: its rows of ﾈｯﾄﾜｰｸＦ (DIV), its archives (name prefix), the
    ''' table whose TOTAL tells an insurer's data is there, the session entry of the insurer's own
    ''' upload, the menu returned to and the name in the log. A part whose NET読選 inherits this
    ''' class sets its own in New (001: LANRITRA.NET読選).
    ''' </summary>
    Protected 読込DIV As String = "M", 圧縮頭 As String = "CHM", 有無表 As String = "未就有無表"
    ''' <summary>
    ''' These initializers run in this class's constructor before the body of any inheriting class's
    ''' New, so values assigned there replace these defaults for that page.
    ''' </summary>
    Protected 読込FILE As String = "未FMENU1_FILE", 戻り画面 As String = "未FMENU1.aspx", 業務名 As String = "未就学児"
    'クラス宣言
End Class
