' Handles application-wide events, and only Application_Error does any work. It logs each
' unhandled error with the client's address, browser, session and user, then sends the browser to
' the common error page.
Imports System.Web.SessionState

Public Class Global_asax
    Inherits System.Web.HttpApplication

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' アプリケーションのスタートアップで実行されるコードです
    End Sub

    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' セッションの開始時に実行されるコードです
    End Sub

    Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' 要求の開始時に実行されるコードです
    End Sub

    Sub Application_AuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' セキュリティが要求されるときに実行されるコードです
    End Sub

    Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)

        ' The inner exception is preferred because errors thrown inside a page usually arrive here
        ' wrapped; the outer error is used only when there is no inner one.
        Dim er As Exception = Server.GetLastError.InnerException
        If er Is Nothing Then
            er = Server.GetLastError
        End If

        Dim uip As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim brs As String = Request.Browser.Browser & Request.Browser.Version

        Dim msg As String = ""
        Dim uid As String = ""
        Dim cc As New ClsCommon

        Dim ssid As String = ""
        ' Session can be Nothing when the error happens outside session state; the session ID and
        ' user then stay empty in the log text.
        If Not Context.Session Is Nothing Then
            ssid = Context.Session.SessionID
            If Not Context.Session("USERID") Is Nothing Then
                uid = CStr(Context.Session("USERID"))
            End If
        End If

        msg = "USERIP=" & uip & " BROWSER=" & brs & " SSID=" & ssid & " USER=" & uid
        msg = msg & "ERROR=" & er.Source & ":" & er.TargetSite.ToString() & ":" & er.Message

        cc.LogWrite(msg)
        ' Redirect ends the response here, so nothing after this line runs.
        Response.Redirect("ComErr.aspx")

    End Sub

    Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)
        ' セッションの終了時に実行されるコードです 
        ' メモ: Web.config ファイルで sessionstate モードが InProc に設定されている場合にのみ、
        ' Session_End イベントが発生します。session モードが StateServer 
        ' または SQLServer に設定されている場合、イベントは発生しません。

    End Sub

    Sub Application_End(ByVal sender As Object, ByVal e As EventArgs)
        ' アプリケーションの終了時に実行されるコードです
    End Sub

End Class
