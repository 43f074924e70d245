' Gives each GanClass instance its own OdbcDbIf object, created in the constructor.
Imports System.Data.Odbc

Partial Public Class GanClass
    Private db As OdbcDbIf

    Public Sub New()
        db = New OdbcDbIf
    End Sub
End Class
