''' <summary>
''' 処理結果の状態コード（FPDCLASSck の 基FD021F3続01～05 の出力処理）。
''' </summary>
Public NotInheritable Class C_ERROR_STATUS

    Public Const C_NORMAL_STATUS As String = "0"

End Class
