Option Strict On
Option Explicit On


Partial Public Class 基menu1
    Inherits System.Web.UI.Page

End Class
