' Master page that guards postbacks against cross-site request forgery. Page_Init settles on a
' token, taken from a cookie or newly generated, ties view state to it, and registers a PreLoad
' check. On first load that check stores the token and user name in view state; on every postback
' it compares them and throws on any mismatch. Logging out clears the application cookie through
' OWIN.
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.AspNet.Identity
Imports Microsoft.AspNet.Identity.Owin
Imports Microsoft.Owin.Security

Public Class SiteMaster
    Inherits MasterPage
    Private Const AntiXsrfTokenKey As String = "__AntiXsrfToken"
    Private Const AntiXsrfUserNameKey As String = "__AntiXsrfUserName"
    Private _antiXsrfTokenValue As String

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs)
        ' SSL を使用中の場合は、XSRF クッキーに secure フラグをセットします
        Dim requestCookie = Request.Cookies(AntiXsrfTokenKey)
        Dim requestCookieGuidValue As Guid
        ' A cookie value that parses as a GUID is reused exactly as sent. Anything else, or no
        ' cookie at all, gets a fresh token and a new cookie.
        If (Not requestCookie Is Nothing) AndAlso Guid.TryParse(requestCookie.Value, requestCookieGuidValue) Then
            ' AntiXsrfToken 有効性検証 - すべてのポストバック リクエストはクッキー内に含まれるべきトークンをは含まなければならない
            _antiXsrfTokenValue = requestCookie.Value
            Page.ViewStateUserKey = _antiXsrfTokenValue
        Else
            ' AntiXsrfToken 有効性検証 - キーが不在の場合は、新しいトークンを生成して HttpOnly クッキーに保存
            _antiXsrfTokenValue = Guid.NewGuid().ToString("N")
            Page.ViewStateUserKey = _antiXsrfTokenValue

            Dim responseCookie = New HttpCookie(AntiXsrfTokenKey) With {
                    .HttpOnly = True,
                    .Value = _antiXsrfTokenValue
                }
            ' Secure is set only when forms authentication requires SSL and this request actually
            ' came over HTTPS.
            If FormsAuthentication.RequireSSL AndAlso Request.IsSecureConnection Then
                responseCookie.Secure = True
            End If
            Response.Cookies.Set(responseCookie)
        End If

        ' PreLoad runs after view state is restored, so on a postback the check sees the values
        ' the client sent back.
        AddHandler Page.PreLoad, AddressOf master_Page_PreLoad
    End Sub

    Protected Sub master_Page_PreLoad(ByVal sender As Object, ByVal e As EventArgs)
        If Not IsPostBack Then
            ' 新しいトークン キーを ViewState にセットします
            ViewState(AntiXsrfTokenKey) = Page.ViewStateUserKey
            ViewState(AntiXsrfUserNameKey) = If(Context.User.Identity.Name, [String].Empty)
        Else
            ' AntiXsrfToken 有効性検証 - ポストバックでは、クッキーおよび ViewState 内のトークンが検証されます
            If DirectCast(ViewState(AntiXsrfTokenKey), String) <> _antiXsrfTokenValue OrElse DirectCast(ViewState(AntiXsrfUserNameKey), String) <> (If(Context.User.Identity.Name, [String].Empty)) Then
                Throw New InvalidOperationException("Anti-XSRF トークンの検証が失敗しました。")
            End If
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    End Sub

    Protected Sub Unnamed_LoggingOut(ByVal sender As Object, ByVal e As LoginCancelEventArgs)
        ' アプリケーション Cookie を消去する認証マネージャをセットします 
        Context.GetOwinContext().Authentication.SignOut(DefaultAuthenticationTypes.ApplicationCookie)
    End Sub
End Class
