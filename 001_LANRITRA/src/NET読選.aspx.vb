''' <summary>
''' 読込選択 of 保険基盤安定 (基FMENU1's はい on 読込選択, Button4): 002's page (ELNORIX.NET読選) over this
''' part's archives (CHH…), its rows of ﾈｯﾄﾜｰｸＦ (DIV 'K', which 読込前_処理 reads), 基盤有無表 and the
''' insurer's upload (基FMENU1_FILE); 実行 and 中断 return to 基FMENU1.
''' </summary>
Public Class NET読選
    Inherits ELNORIX.NET読選

    Public Sub New()
        読込DIV = "K"
        圧縮頭 = "CHH"
        有無表 = "基盤有無表"
        読込FILE = "基FMENU1_NET"
        戻り画面 = "基FMENU1.aspx"
        業務名 = "保険基盤"
    End Sub

    ''' <summary>
    ''' 002's page reads the insurer's upload as its own cls共有.tag_FILE: it gets 基FMENU1_FILE in that
    ''' form for this load (基FMENU1 reads the original when it imports).
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        Dim up As cls共有.tag_FILE() = Session("基FMENU1_FILE")
        If up IsNot Nothing Then
            Session(読込FILE) = Array.ConvertAll(up, Function(f) New ELNORIX.cls共有.tag_FILE With {.PATH = f.PATH, .FNAME = f.FNAME, .MOTO = f.MOTO, .CRDATE = f.CRDATE})
        End If
        MyBase.OnLoad(e)
        Session.Remove(読込FILE)
    End Sub
End Class
