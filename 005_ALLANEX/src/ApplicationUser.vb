' Extends the Identity user so that a claims identity for the application cookie can be built from
' it. The Async variant wraps the synchronous result, so both variants yield the same claims.
Imports System.Data.Entity
Imports System.Security.Claims
Imports System.Threading.Tasks
Imports Microsoft.AspNet.Identity
Imports Microsoft.AspNet.Identity.EntityFramework
Imports Microsoft.AspNet.Identity.Owin
Imports Microsoft.Owin.Security

Public Class ApplicationUser
    Inherits IdentityUser

    Public Function GenerateUserIdentity(manager As ApplicationUserManager) As ClaimsIdentity
        ' authenticationType は、CookieAuthenticationOptions.AuthenticationType に定義が追加されている必要があります。
        Dim userIdentity = manager.CreateIdentity(Me, DefaultAuthenticationTypes.ApplicationCookie)
        ' ここにカスタム ユーザー クレームを追加します
        Return userIdentity
    End Function

    Public Function GenerateUserIdentityAsync(manager As ApplicationUserManager) As Task(Of ClaimsIdentity)
        ' Task.FromResult does no asynchronous work: the identity is built on the calling thread
        ' before the task is returned.
        Return Task.FromResult(GenerateUserIdentity(manager))
    End Function
End Class
