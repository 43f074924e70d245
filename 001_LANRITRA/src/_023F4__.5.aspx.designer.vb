Partial Public Class 基023F4続画
    Inherits System.Web.UI.Page

End Class
