Option Strict On
Option Explicit On


Partial Public Class 基021F1画

End Class
