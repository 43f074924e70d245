Imports Microsoft.Owin
Imports Owin

<Assembly: OwinStartupAttribute(GetType(ALLANEX.Startup))>

Partial Public Class Startup
    ''' <summary>
    ''' OWIN calls this at startup through the assembly attribute, and authentication setup is
    ''' handed to ConfigureAuth.
    ''' </summary>
    Public Sub Configuration(ByVal app As IAppBuilder)
        ConfigureAuth(app)
    End Sub
End Class
