' Declares this page's server controls and its private working fields. ASP.NET fills each
' WithEvents field with the control whose ID matches the field name in the markup, and the page's
' event code then works with those controls. The private fields hold the user, region, period,
' division and input-type values that this code uses. A new page instance serves each request, so
' these fields start at their defaults on every postback.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports CHKIB.ClsCommon

Partial Public Class 基024F1画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each control field must keep the same name as its control's ID in the markup. If a field is
    ''' renamed without changing the ID, the field stays Nothing and code that touches it throws.
    ''' WithEvents lets handlers in the class bind to control events with Handles clauses.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' Button with the ID ButtonDefault, declared WithEvents so a Handles clause elsewhere in the
    ''' class can respond to its Click.
    ''' </summary>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label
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
    Protected WithEvents Label17 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label18 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label24 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The order of these label fields does not match their numeric suffixes. Field order has no
    ''' effect on rendering, because layout comes only from the markup.
    ''' </summary>
    Protected WithEvents K013MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K014MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K015MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K011MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K012MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label30 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label31 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label32 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label33 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K017MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K018MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K019MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K022MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label38 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label39 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label40 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label41 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label42 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label43 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label44 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label45 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' After the posted data is loaded, each TextBox's Text holds the value the browser submitted.
    ''' Before that point it holds the value restored from view state or set in the markup.
    ''' </summary>
    Protected WithEvents H01001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01101 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01301 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01401 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01501 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01601 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02301 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02401 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02501 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02601 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09301 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09401 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09501 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H09601 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01701 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01801 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01901 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H03701 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H03801 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H03901 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H04001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents K023MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K024MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K025MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label57 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label58 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label59 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label60 As Global.System.Web.UI.WebControls.Label

    ''' <summary>
    ''' This is an ordinary instance field, so it is Nothing at the start of each request. Any value
    ''' that must survive a postback has to be restored in every request before use.
    ''' </summary>
    Private guserid As String               'ユーザID hidden
    ''' <summary>
    ''' Integer fields such as this one default to 0 on each new request, so 0 is also the value
    ''' seen if nothing assigns them.
    ''' </summary>
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer       '当院の都道府県番号 hidden
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer           '当院の保険者番号 hidden
    ''' <summary>
    ''' Date defaults to midnight on 1 January of year 1. Code that reads this field before it is
    ''' set gets that value, not the current date.
    ''' </summary>
    Private gﾈﾝｹﾞﾂ As Date                  '処理年月
    ''' <summary>
    ''' This field is also typed Date, so it holds a full date and time even though it only stands
    ''' for a year. Any comparison with it compares the whole value.
    ''' </summary>
    Private gﾈﾝﾄﾞ As Date                   '処理年度
    ''' <summary>
    ''' Defaults to 0 on every request until code assigns it.
    ''' </summary>
    Private gdiv As Integer                 '区分 hidden

    '2014.05.09
    Private gmenu As String                 '起動メニュー

    ''' <summary>
    ''' These three Integer fields carry the same description as the three String fields below.
    ''' Assigning text to them needs a numeric conversion, and CInt on non-numeric text throws.
    ''' </summary>
    Private gikbn1 As Integer               '医療費公費入力区分
    Private gikbn2 As Integer               '医療費公費入力区分
    Private gikbn3 As Integer               '医療費公費入力区分

    ''' <summary>
    ''' These three String fields start as Nothing on each request, just like gmenu.
    ''' </summary>
    Private gskbn1 As String                '医療費公費入力区分
    Private gskbn2 As String                '医療費公費入力区分
    Private gskbn3 As String                '医療費公費入力区分

    ''' <summary>
    ''' Starts as Nothing on each request, so any duplicate-key comparison against it cannot rely on
    ''' a value kept from an earlier postback.
    ''' </summary>
    Private gchkkey As String               'キー重複チェック用

End Class
