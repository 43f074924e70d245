Imports GALDATEC.ClsCommon
Partial Public Class 基024F3続画
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' VB array bounds are upper bounds, so New String(8) makes nine slots, indexed 0 through 8,
    ''' and the initializer must list exactly nine values or the file will not compile. Every slot
    ''' starts as an empty string rather than Nothing, so code can compare or concatenate a slot
    ''' without first checking for Nothing. The array belongs to this page instance. ASP.NET builds
    ''' a new instance for each request, so values written here are back to empty on the next
    ''' postback unless they are saved somewhere that outlives the request.
    ''' </summary>
    Private gupdchk As String() = New String(8) {"", "", "", "", "", "", "", "", ""}
    ''' <summary>
    ''' The ClsCommon instance lives only as long as this page instance, which is one request. The
    ''' Imports of LANRITRA.ClsCommon at the top only brings that type's shared members into scope
    ''' without qualification. It does not create or share this instance, so instance members must
    ''' still be reached through cm.
    ''' </summary>
    Private cm As ClsCommon = New ClsCommon()
    ''' <summary>
    ''' Dim at class level declares a Private field in VB, so pm is only visible inside this class,
    ''' just like the two fields above. It is created again with every page instance, so the
    ''' parameters it holds start fresh on each request. Values needed across postbacks have to be
    ''' restored into it on each request before anything reads them.
    ''' </summary>
    Dim pm As Param_Struct = New Param_Struct

    ''' <summary>
    ''' ASP.NET creates the page through a parameterless constructor, so this signature must stay.
    ''' If a constructor with parameters is ever added, this one has to be kept alongside it or the
    ''' page can no longer be created. In VB the field initializers above run inside this
    ''' constructor, after the base Page constructor and before this empty body. Any code added here
    ''' can therefore rely on gupdchk, cm and pm already being set, but controls such as NENDO and
    ''' 入力フラグ are not bound to their markup yet.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
