' Message services for the Identity framework. Each SendAsync returns an already completed task
' without sending anything, so email and SMS messages handed to them are not delivered.
Imports System.Threading.Tasks

Public Class EmailService
  Implements Microsoft.AspNet.Identity.IIdentityMessageService
    Public Function SendAsync(ByVal message As Microsoft.AspNet.Identity.IdentityMessage) As Task Implements Microsoft.AspNet.Identity.IIdentityMessageService.SendAsync
        ' メールでメッセージを送信するロジックをここに追加してください 
        Return Task.FromResult(0)
    End Function
End Class

Public Class SmsService
  Implements Microsoft.AspNet.Identity.IIdentityMessageService
    Public Function SendAsync(ByVal message As Microsoft.AspNet.Identity.IdentityMessage) As Task Implements Microsoft.AspNet.Identity.IIdentityMessageService.SendAsync
        ' Plug in your SMS service here to send a text message.
        Return Task.FromResult(0)
    End Function
End Class
