Imports CHKIB.ClsCommon
Partial Public Class 基024F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Like every WithEvents field here, this is assigned only while the control tree is built, so
    ''' it is Nothing before that point, for instance in a constructor or a field initializer.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' ButtonDefault is the only Button declared here, so it is the single control in this list
    ''' that raises a Click postback event.
    ''' </summary>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NENDO見出し As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Because NENDO is a Label, it shows text but takes no user input, and its Text survives
    ''' postbacks only through view state.
    ''' </summary>
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label11 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label16 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label15 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label18 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label24 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label25 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The K0xxMK labels are not declared in numeric order: 013 to 015 come before 011 and 012,
    ''' followed by 017 to 019 and 022, with 023 to 025 further down. Code that goes through them
    ''' should use their names, not the order of the fields.
    ''' </summary>
    Protected WithEvents K013MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K014MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K015MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K011MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K012MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label31 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label32 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label33 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label34 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K017MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K018MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K019MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents K022MK As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label39 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label40 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label41 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label42 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label43 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label44 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label45 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label46 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These TextBox fields are the page's editable inputs, and their Text is refilled from the
    ''' submitted form on each postback. Their IDs are H, then a three-digit number, then 01, and
    ''' they are not declared in numeric order.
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
    Protected WithEvents Label58 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label59 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label60 As Global.System.Web.UI.WebControls.Label

    '共通宣言-------------------------------------------------------------------------------
    Dim guserid As String                   'ユーザーID
    ''' <summary>
    ''' Class-level Dim fields are Private and belong to one page instance, which ASP.NET creates
    ''' anew for each request. A value set here during one request is gone on the next postback
    ''' unless it is saved and restored, for example through session or view state.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer           '都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer             '保険者番号
    ''' <summary>
    ''' gﾈﾝｹﾞﾂ and gﾈﾝﾄﾞ are DateTime values, not plain numbers, so comparing them also compares
    ''' their day and time parts.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As DateTime                  '年月
    Dim gﾈﾝﾄﾞ As DateTime                   '年度
    ''' <summary>
    ''' As an Integer, gdiv starts at 0 on every request until it is assigned.
    ''' </summary>
    Dim gdiv As Integer                     '区分(既存データ取得)
    Dim gmenu As String                     '遷移元画面名称
    ''' <summary>
    ''' The three gikbn fields are Integer and start at 0, while the three gskbn fields below are
    ''' String and start as Nothing.
    ''' </summary>
    Dim gikbn1 As Integer                   '教育Ⅰ区分
    Dim gikbn2 As Integer                   '教育Ⅱ区分
    Dim gikbn3 As Integer                   '教育Ⅲ区分
    Dim gskbn1 As String                    '集計区分１
    Dim gskbn2 As String                    '集計区分２
    Dim gskbn3 As String                    '集計区分３

    ''' <summary>
    ''' gchkkey starts as Nothing on each request until the code assigns it.
    ''' </summary>
    Dim gchkkey As String                  '内部チェックキー

    ''' <summary>
    ''' The type of pm is written with the ClsCommon qualifier even though ClsCommon is imported
    ''' above, and both forms name the same type.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct

End Class
