' VB6-style string helpers. Left, Mid and Right count characters from position 1 and clip the
' request to the string, returning the whole string or "" when it runs past the end. The B
' versions count bytes of the Shift_JIS encoding, where a full-width character takes two bytes,
' and they do not clip, so a range outside the bytes makes GetString throw.
Imports Microsoft.VisualBasic
Imports System.Text

Module modString

    Public Function Left(stTarget As String, iLength As Integer) As String
        If (iLength <= stTarget.Length) Then
            Return (stTarget.Substring(0, iLength))
        End If
        Return (stTarget)
    End Function

    ''' <summary>
    ''' iStart is 1-based: Mid("ABCDE", 2) gives "BCDE", and Mid("ABC", 5) gives "".
    ''' </summary>
    Public Function Mid(stTarget As String, iStart As Integer) As String
        If (iStart <= stTarget.Length) Then
            Return (stTarget.Substring(iStart - 1))
        End If
        Return (String.Empty)
    End Function

    ''' <summary>
    ''' A length that runs past the end is cut short: Mid("ABCDE", 4, 5) gives "DE".
    ''' </summary>
    Public Function Mid(stTarget As String, iStart As Integer, iLength As Integer) As String
        If (iStart <= stTarget.Length) Then
            If ((iStart + iLength - 1) <= stTarget.Length) Then
                Return (stTarget.Substring(iStart - 1, iLength))
            End If
            Return (stTarget.Substring(iStart - 1))
        End If
        Return (String.Empty)
    End Function

    ''' <summary>
    ''' Right("ABC", 5) returns "ABC" unchanged.
    ''' </summary>
    Public Function Right(stTarget As String, iLength As Integer) As String
        If (iLength <= stTarget.Length) Then
            Return (stTarget.Substring(stTarget.Length - iLength))
        End If
        Return (stTarget)
    End Function

    ''' <summary>
    ''' Takes the first iByteSize bytes: LeftB("あA", 2) gives "あ", because あ takes two bytes.
    ''' </summary>
    Public Function LeftB(stTarget As String, iByteSize As Integer) As String
        Return (MidB(stTarget, 1, iByteSize))
    End Function

    Public Function MidB(stTarget As String, iStart As Integer) As String
        Dim objEncoding As Encoding = Encoding.GetEncoding("Shift_JIS")
        Dim bytTarget As Byte() = objEncoding.GetBytes(stTarget)

        Return objEncoding.GetString(bytTarget, (iStart - 1), bytTarget.Length - iStart + 1)
    End Function

    Public Function MidB(stTarget As String, iStart As Integer, iByteSize As Integer) As String
        Dim objEncoding As Encoding = Encoding.GetEncoding("Shift_JIS")
        Dim bytTarget As Byte() = objEncoding.GetBytes(stTarget)

        Return objEncoding.GetString(bytTarget, (iStart - 1), iByteSize)
    End Function

    Public Function RightB(stTarget As String, iByteSize As Integer) As String
        Dim objEncoding As Encoding = Encoding.GetEncoding("Shift_JIS")
        Dim bytTarget As Byte() = objEncoding.GetBytes(stTarget)

        Return objEncoding.GetString(bytTarget, (bytTarget.Length - iByteSize), iByteSize)
    End Function

    ''' <summary>
    ''' Counts encoded bytes, not characters: LenB("あA") is 3.
    ''' </summary>
    Public Function LenB(stTarget As String) As Integer
        Dim objEncoding As Encoding = Encoding.GetEncoding("Shift_JIS")

        Return objEncoding.GetByteCount(stTarget)
    End Function
End Module
