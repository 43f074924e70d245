' Declares the server controls and the per-request working fields of the 基021画 page, one part of a
' partial class whose other declarations share every member here. Each Protected WithEvents field
' is bound, by matching its name to a control ID in the page markup, when ASP.NET builds the page,
' so a field whose name has no matching control stays Nothing. WithEvents lets handlers in the
' class attach to these controls with Handles clauses. The private Dim fields at the end sit on
' the Page instance, and a new instance is created for every request, so they start from their
' defaults each time.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基021画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The page's server-side form; the buttons below can post back only from inside it.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' Being a Button, a click posts the form back and raises its Click event on the server.
    ''' </summary>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These are TextBoxes, so the browser posts their text back with the form and it survives a
    ''' postback, unlike the Dim fields below.
    ''' </summary>
    Protected WithEvents 入力フラグ As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 転記フラグ As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The full-width digits ２ and ３ in these names are part of the identifiers and must match the
    ''' markup IDs exactly, or the field stays Nothing.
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
    ''' Labels are not posted by the browser, so text set on these K0xxMK labels survives a postback
    ''' only through view state.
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
    Protected WithEvents K014AMK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label58 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K013AMK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label60 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label61 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K015AMK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label63 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label65 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label66 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label67 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label68 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' H011 to H018 are editable TextBoxes whose posted text arrives as strings, so any numeric use
    ''' needs parsing first.
    ''' </summary>
    Protected WithEvents H011 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H012 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H013 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H014 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H015 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H016 As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Each of H013 to H016 has an A and a B counterpart, giving twelve boxes in that range, while
    ''' H011, H012, H017 and H018 have none.
    ''' </summary>
    Protected WithEvents H013A As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H014A As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H015A As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H016A As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H013B As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H014B As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H015B As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H016B As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H017 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H018 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label377 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label378 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label379 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label380 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label381 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label382 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Display-only Labels the user cannot edit, so whatever they show must be set from code.
    ''' </summary>
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 算定省令 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label250 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label251 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label252 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label253 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label254 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Each button raises its own Click event on postback; the half-width katakana in ﾁｪｯｸボタン must
    ''' match the markup ID character for character.
    ''' </summary>
    Protected WithEvents 登録ボタン As Global.System.Web.UI.WebControls.Button
    Protected WithEvents ﾁｪｯｸボタン As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 仕様ボタン As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 戻るボタン As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' These fields are reset on every request: Strings start as Nothing, Integers as 0 and Dates
    ''' as #1/1/0001#, until code assigns them.
    ''' </summary>
    Dim guserid As String
    ''' <summary>
    ''' Held as Integer, so leading zeros are lost: a code read as "01" is stored as 1 and must be
    ''' padded again if shown or compared as text.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Both are full Date values even where only a month or a year matters, so comparisons between
    ''' them also compare the day and time parts.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date          '対象年月
    Dim gﾈﾝﾄﾞ As Date          '対象年度
    Dim gdiv As Integer
    Dim gmenu As String          'メニュー
    ''' <summary>
    ''' The three registration kinds are Integer while the three matching correction kinds below are
    ''' String, so comparing one with the other needs an explicit conversion.
    ''' </summary>
    Dim gikbn1 As Integer             '一時保存登録区分
    Dim gikbn2 As Integer             '一時保存登録区分
    Dim gikbn3 As Integer             '一時保存登録区分
    Dim gskbn1 As String          '一時保存修正区分
    Dim gskbn2 As String          '一時保存修正区分
    Dim gskbn3 As String          '一時保存修正区分
    ''' <summary>
    ''' Like the other fields, a value set here while handling one postback is gone on the next
    ''' request unless it is stored elsewhere.
    ''' </summary>
    Dim gchkkey As String          'チェックキー


End Class
