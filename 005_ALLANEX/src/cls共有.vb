''' <summary>
''' Holds NETWK, an array of tag_NETWK2 records, each describing one file by year, codes, name,
''' path, file name and two time strings; Initialize resets a record.
''' </summary>
Public Class cls共有

    ' ネットワークディレクトリ状態テーブル定義
    Structure tag_NETWK2
        Dim SEL As Integer
        Dim NENDO As String
        Dim TCD As String
        Dim HCD As String
        Dim HNM As String
        Dim FULL_PATH As String
        Dim FILE_NAME As String
        Dim LastAccessTime As String
        Dim CreationTime As String

        Sub Initialize()
            SEL = 0
            NENDO = ""
            ' TCD and HCD are strings, so 0 is stored as "0" rather than an empty string.
            TCD = 0
            HCD = 0
            HNM = ""
            FULL_PATH = ""
            FILE_NAME = ""
            LastAccessTime = ""
            CreationTime = ""
        End Sub
    End Structure
    Public NETWK() As tag_NETWK2
End Class
