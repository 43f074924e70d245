Option Strict On
Option Explicit On


Partial Public Class 基021F4続画
    Inherits Global.System.Web.UI.Page

End Class
