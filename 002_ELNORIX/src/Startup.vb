Imports Microsoft.AspNet.Identity
Imports Microsoft.AspNet.Identity.EntityFramework
Imports Microsoft.AspNet.Identity.Owin
Imports Microsoft.Owin
Imports Microsoft.Owin.Security.Cookies
Imports System
Imports System.Security.Claims
Imports Owin

Public Class Startup
    ' このメソッドの詳細については、https://go.microsoft.com/fwlink/?LinkID=316888 を参照してください
    Public Sub ConfigureAuth(app As IAppBuilder)
        ' データベース、ユーザー マネージャー、およびサインイン マネージャーごとに 1 つのインスタンスを使用するように設定します
        app.CreatePerOwinContext(AddressOf ApplicationDbContext.Create)
        app.CreatePerOwinContext(Of ApplicationUserManager)(AddressOf ApplicationUserManager.Create)
        app.CreatePerOwinContext(Of ApplicationSignInManager)(AddressOf ApplicationSignInManager.Create)

        ' ユーザーがサインインするために Cookie を使用するようにアプリケーションを設定します
        app.UseCookieAuthentication(New CookieAuthenticationOptions() With {
            .AuthenticationType = DefaultAuthenticationTypes.ApplicationCookie,
            .LoginPath = New PathString("/Account/Login"),
            .Provider = New CookieAuthenticationProvider() With {
                 .OnValidateIdentity = SecurityStampValidator.OnValidateIdentity(Of ApplicationUserManager, ApplicationUser)(
                    validateInterval:=TimeSpan.FromMinutes(30),
                    regenerateIdentity:=Function(manager, user) user.GenerateUserIdentityAsync(manager))
            }
        })
        ' サード パーティのログイン プロバイダーを使用したログイン中にユーザーに関する情報を一時的に格納します
        app.UseExternalSignInCookie(DefaultAuthenticationTypes.ExternalCookie)

        ' 2 段階認証の確認中にユーザーに関する情報を一時的に格納します
        app.UseTwoFactorSignInCookie(DefaultAuthenticationTypes.TwoFactorCookie, TimeSpan.FromMinutes(5))

        ' Enables the application to remember the second login verification factor such as phone or email.
        ' Once you check this option, your second step of verification during the login process will be remembered on the device where you logged in from.
        ' This is similar to the RememberMe option when you log in.
        app.UseTwoFactorRememberBrowserCookie(DefaultAuthenticationTypes.TwoFactorRememberBrowserCookie)
    End Sub

    ''' <summary>
    ''' Configuration does nothing besides ConfigureAuth.
    ''' </summary>
    Public Sub Configuration(app As IAppBuilder)
        ConfigureAuth(app)
    End Sub
End Class
