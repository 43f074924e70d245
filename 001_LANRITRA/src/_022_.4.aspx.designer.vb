Partial Public Class 基022画
    Inherits System.Web.UI.Page

End Class
