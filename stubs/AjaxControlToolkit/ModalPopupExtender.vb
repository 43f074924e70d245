' Stand-in for the AJAX Control Toolkit's ModalPopupExtender (the toolkit is not served by a registry).
' A server control with the properties the markup sets; Show() makes the popup panel render visible,
' Hide() (and the default) renders it hidden, by the panel's CSS display style. No client behaviour.

Namespace AjaxControlToolkit

    Public Class ModalPopupExtender
        Inherits Control

        Private mShown As Boolean

        Public Property TargetControlID As String
        Public Property PopupControlID As String
        Public Property BackgroundCssClass As String
        Public Property OkControlID As String
        Public Property CancelControlID As String

        Public Sub Show()
            mShown = True
        End Sub

        Public Sub Hide()
            mShown = False
        End Sub

        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            Dim popup As WebControl = TryCast(NamingContainer.FindControl(PopupControlID), WebControl)
            If popup IsNot Nothing Then popup.Style("display") = If(mShown, "block", "none")
        End Sub
    End Class

End Namespace
