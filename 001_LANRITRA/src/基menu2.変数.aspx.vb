' Declares the server-side fields of a web page whose controls are defined in its markup: text
' boxes, labels, buttons, radio buttons, check boxes, hidden fields, two UpdatePanels and a modal
' popup. ASP.NET fills each Protected field with the markup control whose ID has the same name, so
' the rest of the partial class can read and set these controls directly. Request-scoped working
' fields and integer range constants are declared below them. Option Strict and Option Explicit
' force explicit conversions and declarations everywhere in the class.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports CHKIB.ClsCommon
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基menu2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each field name has to match a control ID in the markup exactly, or the field stays Nothing
    ''' at run time. WithEvents lets methods elsewhere in the partial class attach to these controls
    ''' with Handles clauses.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label17 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label16 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 留意1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 留意2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ヘルプ As Global.System.Web.UI.WebControls.Button
    Protected WithEvents データ入出力 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 進行状況一覧 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 終了 As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' The ScriptManager must be on the page for UpdatePanel1 and UpdatePanel2 to do partial
    ''' postbacks. Only controls inside an UpdatePanel are re-rendered on such a postback.
    ''' </summary>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents HCD As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ﾁｪｯｸ日時 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 印刷日時 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 様式選択一覧 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 処理1 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents 処理3 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents 状況1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 状況2 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 状況3 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 状況4 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 矢1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 矢2 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 矢3 As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' These buttons come in pairs, one with and one without the N suffix, for each combination of
    ''' the 02_1/02_2 prefix and F1 to F4. Any handler added for one button in a pair is separate
    ''' from its partner's.
    ''' </summary>
    Protected WithEvents 様02_1F2 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_1F2N As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_1F1 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_1F1N As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_1F3 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_1F3N As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_1F4 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_1F4N As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_2F2 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_2F2N As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_2F1 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_2F1N As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_2F3 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_2F3N As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_2F4 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 様02_2F4N As Global.System.Web.UI.WebControls.Button
    Protected WithEvents SEL_029 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents SEL_030 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents SEL_042 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents SEL_031 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents SEL_032 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents SEL_033 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 様式選択 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 複保 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 複数保険者設定 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 一括処理 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents UpdatePanel2 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents DummyButton As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' AjaxControlToolkit's ModalPopupExtender shows a panel, here presumably 実行中Dialog, as a modal
    ''' overlay on the client. It needs the toolkit assembly to be referenced by the site.
    ''' </summary>
    Protected WithEvents 実行中 As Global.AjaxControlToolkit.ModalPopupExtender
    Protected WithEvents 実行中Dialog As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents panel99 As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents Image2 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' Hidden fields are posted back with the form, so their values survive from one request to the
    ''' next. Code that needs a value after a postback can read it from these fields.
    ''' </summary>
    Protected WithEvents userid As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents menu As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents 年度_SV As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents TCD_SV As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents HCD_SV As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents HNM_SV As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents 処理 As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents DWNAME As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents DWPATH As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents 様式 As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents CSV As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents MSG_STR As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents MSG_KBN As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents 様式名称 As Global.System.Web.UI.WebControls.HiddenField

    ''' <summary>
    ''' These are plain instance fields. ASP.NET builds a new Page object for each request, so every
    ''' value set here is lost after the response. Each postback must set them again before they are
    ''' read.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gdiv As Integer

    Dim gmenu As String
    Dim gmenu1 As String
    Dim gmenu2 As String
    Dim gmenu3 As String
    ''' <summary>
    ''' The three Integer fields and the three String fields with matching suffixes 1 to 3 are
    ''' separate sets. Nothing in the declarations links one set to the other.
    ''' </summary>
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String

    ''' <summary>
    ''' The whole range runs from 1 to 887, which is 887 codes if both ends are inclusive. The
    ''' municipal range starts at the same value, 1, as the whole range.
    ''' </summary>
    Private Const StHcd全 As Integer = 1 'マスタ範囲（全）
    Private Const EdHcd全 As Integer = 887
    Private Const StHcd市 As Integer = 1 'マスタ範囲（市町村）

    ''' <summary>
    ''' This range runs from 300 to 887 and lies entirely inside the whole range, ending at the same
    ''' upper bound. If both ends are inclusive, it covers 887 − 300 + 1 = 588 codes.
    ''' </summary>
    Private Const StHcd組 As Integer = 300 '# マスタ範囲（国保組合）
    Private Const EdHcd組 As Integer = 887

End Class
