Partial Public Class FPDCLASSck
    ''' <summary>
    ''' Writes selected columns of 様式24HF1WK back to 様式24HF1N, with one UPDATE per qualifying
    ''' column. It returns False when the work table is Nothing, and True once the scan ends,
    ''' whether or not any UPDATE ran.
    ''' </summary>
    Public Function 基025F1続国入(pﾈﾝﾄﾞ As String) As Boolean
        基025F1続国入 = Nothing
        Try
            ' Return Nothing in a Boolean function yields False.
            If 様式24HF1WK Is Nothing Then Return Nothing
            Dim SQLSTR As String = ""
            ' Each column of the work table is one record, and the first index picks the field.
            For I = 0 To 様式24HF1WK.GetLength(1) - 1
                ' In VB, Nothing compares equal to "", so a missing or empty cell in row 1 also
                ' ends the scan, and any filled columns after it are never visited.
                If 様式24HF1WK(0, I) Is Nothing OrElse 様式24HF1WK(1, I) = "" Then Exit For
                Dim TCD As String = 様式24HF1WK(0, I)
                Dim icnt As Integer
                Dim カンマ As String
                ' pﾈﾝﾄﾞ must parse as a date, or the exception reaches the Catch. The lookup key
                ' uses it reformatted as eight digits (yyyyMMdd), but the WHERE clause below uses
                ' pﾈﾝﾄﾞ as given. And evaluates both sides, so the lookup runs for every scanned
                ' column even when row 3 is not 2. A column is written only when the lookup
                ' returns 1 and row 3 equals 2.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式24HF1WK(1, I)) & " AND HCD=" & Val(様式24HF1WK(2, I)), 0) = 1 And 様式24HF1WK(3, I) = 2 Then
                    カンマ = ""
                    カンマ = ""
                    ' SQLSTR is reset for each column, so every UPDATE is built from scratch.
                    SQLSTR = ""
                    SQLSTR &= "UPDATE 様式24HF1N"
                    SQLSTR &= "   SET "
                    ' The first SET item takes an empty カンマ prefix, and every later item is
                    ' preceded by a comma. Text values are quoted and passed through SqlText_57.
                    SQLSTR &= カンマ & "A01001 = '" & SqlText_57(様式24HF1WK(4, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A01002 = '" & SqlText_57(様式24HF1WK(5, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A01003 = '" & SqlText_57(様式24HF1WK(6, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A01004 = '" & SqlText_57(様式24HF1WK(7, I)) & "'"
                    カンマ = ","
                    ' Numeric values go through Val, so an empty or non-numeric cell writes 0, and
                    ' "12a" writes 12.
                    SQLSTR &= カンマ & "A03101 = " & Val(様式24HF1WK(91, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03102 = " & Val(様式24HF1WK(92, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03103 = " & Val(様式24HF1WK(93, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03104 = " & Val(様式24HF1WK(94, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03201 = " & Val(様式24HF1WK(95, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03202 = " & Val(様式24HF1WK(96, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03203 = " & Val(様式24HF1WK(97, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03204 = " & Val(様式24HF1WK(98, I))
                    カンマ = ","
                    ' Rows do not map to columns in sequence. The text groups A010, A013 and A016
                    ' take rows 4 to 7, 31 to 34 and 58 to 61.
                    SQLSTR &= カンマ & "A01301 = '" & SqlText_57(様式24HF1WK(31, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A01302 = '" & SqlText_57(様式24HF1WK(32, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A01303 = '" & SqlText_57(様式24HF1WK(33, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A01304 = '" & SqlText_57(様式24HF1WK(34, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A03401 = " & Val(様式24HF1WK(99, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03402 = " & Val(様式24HF1WK(100, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03403 = " & Val(様式24HF1WK(101, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03404 = " & Val(様式24HF1WK(102, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03501 = " & Val(様式24HF1WK(103, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03502 = " & Val(様式24HF1WK(104, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03503 = " & Val(様式24HF1WK(105, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03504 = " & Val(様式24HF1WK(106, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A01601 = '" & SqlText_57(様式24HF1WK(58, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A01602 = '" & SqlText_57(様式24HF1WK(59, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A01603 = '" & SqlText_57(様式24HF1WK(60, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A01604 = '" & SqlText_57(様式24HF1WK(61, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A03701 = " & Val(様式24HF1WK(107, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03702 = " & Val(様式24HF1WK(108, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03703 = " & Val(様式24HF1WK(109, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03704 = " & Val(様式24HF1WK(110, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03801 = " & Val(様式24HF1WK(111, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03802 = " & Val(様式24HF1WK(112, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03803 = " & Val(様式24HF1WK(113, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03804 = " & Val(様式24HF1WK(114, I))
                    カンマ = ","
                    ' The A019, A039 and A040 groups take rows 121 to 132 in steps of three. For
                    ' example, rows 121, 122 and 123 fill A01901, A03901 and A04001.
                    SQLSTR &= カンマ & "A01901 = '" & SqlText_57(様式24HF1WK(121, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A01902 = '" & SqlText_57(様式24HF1WK(124, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A01903 = '" & SqlText_57(様式24HF1WK(127, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A01904 = '" & SqlText_57(様式24HF1WK(130, I)) & "'"
                    カンマ = ","
                    SQLSTR &= カンマ & "A03901 = " & Val(様式24HF1WK(122, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03902 = " & Val(様式24HF1WK(125, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03903 = " & Val(様式24HF1WK(128, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A03904 = " & Val(様式24HF1WK(131, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A04001 = " & Val(様式24HF1WK(123, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A04002 = " & Val(様式24HF1WK(126, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A04003 = " & Val(様式24HF1WK(129, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A04004 = " & Val(様式24HF1WK(132, I))
                    カンマ = ","
                    ' Rows 115 to 120 fill A041, A042, A044, A045, A047 and A048 in that order,
                    ' and A049 and A050 take rows 133 and 134.
                    SQLSTR &= カンマ & "A041 = " & Val(様式24HF1WK(115, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A042 = " & Val(様式24HF1WK(116, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A044 = " & Val(様式24HF1WK(117, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A045 = " & Val(様式24HF1WK(118, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A047 = " & Val(様式24HF1WK(119, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A048 = " & Val(様式24HF1WK(120, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A049 = " & Val(様式24HF1WK(133, I))
                    カンマ = ","
                    SQLSTR &= カンマ & "A050 = " & Val(様式24HF1WK(134, I))
                    カンマ = ","
                    ' The target row is matched by the year text and by Val of rows 1 and 2, the
                    ' same two numbers used in the lookup key. Zero or several rows may match.
                    SQLSTR &= " WHERE "
                    SQLSTR &= "年度 = '" & SqlText_57(pﾈﾝﾄﾞ) & "'"
                    SQLSTR &= " AND 都道府県番号 = " & Val(様式24HF1WK(1, I))
                    SQLSTR &= " AND 保険者番号 = " & Val(様式24HF1WK(2, I))
                    icnt = DBC.ExecuteSql5(SQLSTR)
                End If
            Next
            Return True
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' InnerException.
            Throw New Exception("基025F1続国入 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Doubles each apostrophe so the value stays inside a quoted SQL literal, so O'Neil becomes
    ''' O''Neil. Nothing is returned unchanged, and &amp; then treats it as an empty string, so the
    ''' column receives ''.
    ''' </summary>
    Private Shared Function SqlText_57(ByVal s As String) As String
        If s Is Nothing Then Return s
        Return s.Replace("'", "''")
    End Function
End Class
