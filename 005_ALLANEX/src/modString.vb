Imports System.Text

''' <summary>
''' The character versions count UTF-16 characters with 1-based starts, like VB's Left, Mid and
''' Right. The B versions count Shift_JIS bytes, so a full-width character counts as two.
''' </summary>
Public Module modString
    '========================================
    '=文字列操作関数(1バイト/2バイト文字対応)=
    '========================================
    '1バイト/2バイト文字の両対応 
    Function Left(stTarget As String, iLength As Integer) As String
        ' A length past the end returns the whole string, and a negative length throws from
        ' Substring.
        If iLength <= stTarget.Length Then
            Return stTarget.Substring(0, iLength)
        Else
            Return stTarget
        End If
    End Function

    '1バイト/2バイト文字の両対応
    Function Mid(stTarget As String, iStart As Integer) As String
        If iStart <= stTarget.Length Then
            Return stTarget.Substring(iStart - 1)
        Else
            Return String.Empty
        End If
    End Function

    '1バイト/2バイト文字の両対応 
    Function Mid(stTarget As String, iStart As Integer, iLength As Integer) As String
        If iStart <= stTarget.Length Then
            ' A length running past the end is cut at the end, so Mid("abcde", 4, 5) gives "de".
            If iStart + iLength - 1 <= stTarget.Length Then
                Return stTarget.Substring(iStart - 1, iLength)
            Else
                Return stTarget.Substring(iStart - 1)
            End If
        Else
            Return String.Empty
        End If
    End Function

    '1バイト/2バイト文字の両対応 
    Function Right(stTarget As String, iLength As Integer) As String
        If iLength <= stTarget.Length Then
            ' Right("abcde", 2) starts at index 5 - 2 = 3 and gives "de".
            Return stTarget.Substring(stTarget.Length - iLength)
        Else
            Return stTarget
        End If
    End Function

    '1バイト/2バイト文字の両対応 
    Function LeftB(stTarget As String, iByteSize As Integer) As String
        Return MidB(stTarget, 1, iByteSize)
    End Function

    '1バイト/2バイト文字の両対応 
    Function MidB(stTarget As String, iStart As Integer) As String
        Dim Enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        Dim byts() As Byte = Enc.GetBytes(stTarget)
        ' iStart is a 1-based byte position, so MidB("aあ", 2) skips the one-byte "a" and decodes
        ' the two bytes of "あ".
        Return Enc.GetString(byts, iStart - 1, byts.Length - iStart + 1)
    End Function

    '1バイト/2バイト文字の両対応 
    Function MidB(stTarget As String, iStart As Integer, iByteSize As Integer) As String
        Dim Enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        Dim byts() As Byte = Enc.GetBytes(stTarget)
        ' Math.Min keeps the count inside the array, so LeftB("aあい", 3) takes 3 of 5 bytes and
        ' gives "aあ".
        Return Enc.GetString(byts, iStart - 1, Math.Min(iByteSize, byts.Length - iStart + 1))
    End Function

    '1バイト/2バイト文字の両対応 
    Function RightB(stTarget As String, iByteSize As Integer) As String
        Dim Enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        Dim byts() As Byte = Enc.GetBytes(stTarget)
        ' RightB("aあ", 2) starts at byte 3 - 2 = 1 and gives "あ". A size beyond the length returns
        ' the whole string.
        Return Enc.GetString(byts, Math.Max(0, byts.Length - iByteSize), Math.Min(iByteSize, byts.Length))
    End Function

    '1バイト/2バイト文字の両対応 
    Function LenB(stTarget As String) As Integer
        Dim Enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        Return Enc.GetByteCount(stTarget)
    End Function
End Module
