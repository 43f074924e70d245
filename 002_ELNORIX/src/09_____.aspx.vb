Imports System.Web.UI

Partial Public Class 未集計選択
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Declared with an upper bound of 8, so the array holds nine elements, indices 0 through 8.
    ''' Every element starts as Nothing rather than an empty string. Calling a member such as Length
    ''' on an unset slot fails, while the VB = operator treats Nothing as equal to an empty string.
    ''' Dim at class level means Private, so this field and the ones below are visible to every part
    ''' of this partial class but not to the page markup, which compiles to a derived class.
    ''' </summary>
    Dim gupdchk(8) As String
    ''' <summary>
    ''' This is an instance field, and ASP.NET builds a new page object for each request. So this
    ''' object is created again on every request and carries nothing from one postback to the next
    ''' unless it is stored elsewhere, such as in view state or session.
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Starts as an empty list on each request. Entries added during one request are gone on the
    ''' next because the list lives only as long as the page object, so anything needed after a
    ''' postback has to be collected again.
    ''' </summary>
    Dim GetControls As New List(Of Control)

End Class
