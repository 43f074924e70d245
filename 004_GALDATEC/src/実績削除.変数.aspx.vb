' Declares the server controls, range constants and private working fields that the rest of this
' partial page class works on. The page surface is five labels, five text boxes, 86 check boxes
' and seven buttons. Each of these is a WithEvents field, so handlers in the class can attach to
' it with Handles clauses. Integer constants define two adjoining numeric ranges, their union, and
' a count equal to the highest check box suffix. The private fields hold identifiers, dates, flags
' and two structured values that the class's methods share within one request.
Imports System.Data.Odbc

Partial Public Class 実績削除
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ASP.NET fills these Protected fields from the page markup by matching control IDs. Renaming
    ''' a field without renaming the matching markup ID leaves that field Nothing at run time.
    ''' </summary>
    Protected WithEvents bodyid As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Each box exposes its content as a String through Text. The posted form carries that text
    ''' across postbacks, unlike the private fields further down.
    ''' </summary>
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HNM As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Eighty-five CHK_Y boxes are declared, and their suffixes are neither contiguous nor in
    ''' numeric order. For example, Y192 sits between Y015 and Y016, and suffixes 029 through 149
    ''' have no field at all. A name built as "CHK_Y" plus a three-digit number can therefore point
    ''' to no control, as CHK_Y100 does.
    ''' </summary>
    Protected WithEvents CHK_Y001 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y002 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y003 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y004 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y005 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y006 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y007 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y008 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y009 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y010 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y011 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y012 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y013 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y014 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y015 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y192 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y016 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y017 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y018 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y019 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y020 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y021 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y022 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y023 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y024 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y025 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y026 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y027 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y028 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y193 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y194 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y195 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y196 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y197 As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' Suffixes 150 to 191 form the longest run, but Y232 to Y237 and Y251 to Y253 are interleaved
    ''' inside it. Declaration order is not numeric order.
    ''' </summary>
    Protected WithEvents CHK_Y150 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y151 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y152 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y153 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y154 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y155 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y156 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y157 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y158 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y159 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y160 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y232 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y233 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y251 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y252 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y161 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y162 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y163 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y234 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y253 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y164 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y165 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y166 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y167 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y168 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y169 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y170 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y171 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y172 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y173 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y174 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y175 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y176 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y177 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y178 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y235 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y179 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y180 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y236 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y181 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y182 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y183 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y184 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y237 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y185 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y186 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y187 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y188 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y189 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y190 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHK_Y191 As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' This box does not share the CHK_Y prefix, so any selection of boxes by that prefix leaves it
    ''' out.
    ''' </summary>
    Protected WithEvents 複保 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 削除実行 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 全選択 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 全解除 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 複数保険者 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 状況有無 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 終了 As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' A Const without an access modifier is Private to the class. The 全 pair spans 1 to 887
    ''' inclusive, which is exactly the union of the 市 pair (1 to 299) and the 組 pair (300 to 887).
    ''' Since 299 + 1 = 300, the two ranges meet without overlap or gap.
    ''' </summary>
    Const StHcd全 As Integer = 1
    Const EdHcd全 As Integer = 887
    Const StHcd市 As Integer = 1
    Const EdHcd市 As Integer = 299
    ''' <summary>
    ''' A boundary value such as 300 falls only in this range, and 299 falls only in the 市 range.
    ''' </summary>
    Const StHcd組 As Integer = 300
    Const EdHcd組 As Integer = 887
    ''' <summary>
    ''' This count matches the highest CHK_Y suffix, Y253, but only 85 CHK_Y boxes are declared. A
    ''' walk from 1 to 様式数 therefore meets 168 numbers with no box.
    ''' </summary>
    Const 様式数 As Integer = 253

    '共通

    Dim guserid As String
    ''' <summary>
    ''' A Dim at class level declares a Private field. ASP.NET builds a new page instance for each
    ''' request, so these fields start at their defaults on every postback and keep nothing between
    ''' requests unless reassigned.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Both Date fields default to Date.MinValue until assigned. A comparison made before
    ''' assignment sees that minimum value, not an empty date.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    ''' <summary>
    ''' As an Integer, this field starts at 0 on every request.
    ''' </summary>
    Dim gdiv As Integer
    ''' <summary>
    ''' These four Strings default to Nothing, not to an empty string. VB string concatenation
    ''' treats Nothing as empty, but calling an instance method on it throws.
    ''' </summary>
    Dim gmenu As String
    Dim gmenu1 As String
    Dim gmenu2 As String
    Dim gmenu3 As String

    ''' <summary>
    ''' The three Integer fields start at 0 and the three String fields that follow start at
    ''' Nothing, paired by the same trailing digit.
    ''' </summary>
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    ''' <summary>
    ''' Like the other String fields, this one is Nothing until a method of the class assigns it
    ''' within the current request.
    ''' </summary>
    Dim gchkkey As String

    ''' <summary>
    ''' This field is declared without New, so it holds the default of ClsCommon.Param_Struct until
    ''' assigned.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct

    ''' <summary>
    ''' DelF is a type nested in this class, which is why it is qualified with the class name. Like
    ''' pm, the field is declared without New and holds its type's default until a method assigns
    ''' it.
    ''' </summary>
    Dim df As 実績削除.DelF

End Class
