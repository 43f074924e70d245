' Declares the server controls and working fields for an ASP.NET page, as one part of the partial
' class 基様選画. Every control field is WithEvents, so an event handler elsewhere in the class can
' attach to it with a Handles clause. ASP.NET sets each of these fields from the markup control
' that has the same ID. ASP.NET creates a new page object for every request, so the lists and
' helper objects below start empty or new each time.
Imports System.Web.UI.WebControls
Imports System.Web.HttpUtility

Partial Public Class 基様選画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each field name must match a control ID in the markup, or the field stays Nothing and any
    ''' access to it throws.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 様式合計 As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' SEL1数 through SEL10数 are ten separate text boxes, not an array, so code that reads all of
    ''' them has to name each one.
    ''' </summary>
    Protected WithEvents SEL1数 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL2数 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL3数 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL4数 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL5数 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL6数 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL7数 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL8数 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL9数 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL10数 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TNAME As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNAME As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label16 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label17 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label18 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label19 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label23 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label24 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label25 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label26 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' From here the check box and text box fields come in triplets that share a two-digit suffix:
    ''' SELnn, 選択nn and 様式名nn. The suffixes are 01–03, 12–14, 23–25 and 34–36, which makes twelve
    ''' triplets. The declaration order is not strictly grouped, since 選択34 and 様式名34 come before
    ''' SEL34.
    ''' </summary>
    Protected WithEvents SEL01 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択01 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 様式名01 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL12 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択12 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 様式名12 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL23 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択23 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 様式名23 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 選択34 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 様式名34 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL34 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents SEL02 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択02 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 様式名02 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL13 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択13 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 様式名13 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL24 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択24 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 様式名24 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL35 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択35 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 様式名35 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL03 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択03 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 様式名03 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL14 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択14 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 様式名14 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL25 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択25 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 様式名25 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SEL36 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents 選択36 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents 様式名36 As Global.System.Web.UI.WebControls.TextBox

    ''' <summary>
    ''' The upper bound is 8, so the array holds nine strings at indexes 0 to 8, and each is Nothing
    ''' until it is assigned.
    ''' </summary>
    Private gupdchk(8) As String
    ''' <summary>
    ''' A new ClsCommon and Param_Struct are created with every page instance, so these fields are
    ''' not carried from one request to the next.
    ''' </summary>
    Private cm As New ClsCommon
    Private pm As New ClsCommon.Param_Struct
    ''' <summary>
    ''' Dim at class level makes these lists private fields. Each starts empty, so code that reads
    ''' one before it is filled sees a Count of 0.
    ''' </summary>
    Dim CurrentSelList As New List(Of CurrentSelected)
    Dim PreProcessCtlInfoDef As New List(Of PreProcessCtlInfo)
    Dim YoshikiListDef As New List(Of YoshikiDef)

    ''' <summary>
    ''' The constructor adds no setup of its own, and the field initializers above run when it is
    ''' called.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
