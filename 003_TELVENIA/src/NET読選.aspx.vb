''' <summary>
''' 読込選択 of 産前産後 (産FMENU1's 読込 at the prefecture, 運用 2): 002's page (ELNORIX.NET読選) over the
''' insurers' reports in UpPath (chs…), their rows of ﾈｯﾄﾜｰｸＦ (DIV 'S', which HK実行中 reads in mode 2) and
''' 産前有無表; 実行 and 中断 return to 産FMENU1.
''' </summary>
Public Class NET読選
    Inherits ELNORIX.NET読選

    Public Sub New()
        読込DIV = "S"
        圧縮頭 = "chs"
        有無表 = "産前有無表"
        読込FILE = "産FMENU1_FILE"
        戻り画面 = "産FMENU1.aspx"
        業務名 = "産前産後"
    End Sub
End Class
