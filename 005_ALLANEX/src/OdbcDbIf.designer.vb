Option Strict On
Option Explicit On

Partial Public Class OdbcDbIf
End Class
