Option Strict On
Option Explicit On


Partial Public Class 基022画

End Class
