' Supplies the ASP.NET members of the My namespace and is compiled only when the project's My type
' is not Empty. Computer, User and Log come from ThreadSafeObjectProvider instances, which create
' their object on first request and reuse it afterwards. Request and Response are read from the
' current HTTP context on each call. HideModuleName lets callers write My.Request without naming
' the module.
#If _MyType <> "Empty" Then

Namespace My
    ''' <summary>
    ''' 利用できるマイ ネームスペース拡張機能のコレクションが含まれます (ASP.NET のみ)。
    ''' </summary>
    ''' <remarks>
    ''' これらの拡張機能は、マイ ネームスペース内で、それぞれの型の共有プロパティとして表示されます。
    '''</remarks>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Module MyWebExtension
        ''' <summary>
        ''' The providers are created with the module, but the objects they hold are created only
        ''' when GetInstance is first called.
        ''' </summary>
        Private s_Computer As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Devices.ServerComputer)
        Private s_User As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.ApplicationServices.WebUser)
        Private s_Log As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Logging.AspLog)

        ''' <summary>
        ''' サーバーに関する情報を返し、VBコードをサーバー コンピュータで実行できるようにします。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Computer() As Global.Microsoft.VisualBasic.Devices.ServerComputer
            Get
                ' GetInstance returns the ServerComputer held by the provider, creating it the
                ' first time.
                Return s_Computer.GetInstance()
            End Get
        End Property

        ''' <summary>
        ''' 現在の Web ユーザーを反映するオブジェクトを返します。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property User() As Global.Microsoft.VisualBasic.ApplicationServices.WebUser
            Get
                Return s_User.GetInstance()
            End Get
        End Property

        ''' <summary>
        ''' Request オブジェクトを返します。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        <Global.System.ComponentModel.Design.HelpKeyword("My.Request")> _
        Friend ReadOnly Property Request() As Global.System.Web.HttpRequest
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                ' HttpContext.Current is Nothing on a thread that is not serving a request, so
                ' callers of My.Request must allow for a Nothing result.
                Dim CurrentContext As Global.System.Web.HttpContext = Global.System.Web.HttpContext.Current
                If CurrentContext IsNot Nothing Then
                    Return CurrentContext.Request
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Response オブジェクトを返します。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        <Global.System.ComponentModel.Design.HelpKeyword("My.Response")> _
        Friend ReadOnly Property Response() As Global.System.Web.HttpResponse
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                ' The same rule as Request applies: outside a request this returns Nothing, and
                ' using the result would throw.
                Dim CurrentContext As Global.System.Web.HttpContext = Global.System.Web.HttpContext.Current
                If CurrentContext IsNot Nothing Then
                    Return CurrentContext.Response
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' ASP.NET ログ オブジェクトを返します。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Log() As Global.Microsoft.VisualBasic.Logging.AspLog
            Get
                Return s_Log.GetInstance()
            End Get
        End Property

     End Module
End Namespace

#End If
