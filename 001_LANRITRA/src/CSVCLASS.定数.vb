Partial Public Class CSVCLASS

    'CSV の項目囲みと区切り（CSVCLASS.基21F3CSV出力）
    Private Const DQ As String = """"
    ''' <summary>
    ''' As a Private constant it is shared by every CSVCLASS partial file but hidden outside the
    ''' class.
    ''' </summary>
    Private Const COMMA As String = ","

End Class
