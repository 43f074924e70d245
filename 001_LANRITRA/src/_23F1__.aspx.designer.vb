Option Strict On
Option Explicit On


Partial Public Class 基023F1続画
End Class
