' Copies the continuation figures of form 21 from the shared two-dimensional work array 様式21HF12WK
' into the table 様式21HF12N, one UPDATE per record. Each column of the array is one record: row 1
' holds the prefecture number, row 2 the insurer number, row 3 a flag, and later rows hold the
' values. For each record, the method asks ワーク参照2 about the CONTL row for that year, prefecture
' and insurer. It writes the record only when that lookup returns 1 and the flag equals 2. The
' array must be filled before this runs, and every failure reaches the caller as a rethrown
' exception.
Option Strict OFF
Option Explicit On

Imports System.Data.SqlClient
Partial Public Class FPDCLASSck

    '#################################################
    '様式21続き日付処理
    '#################################################


    Function 基021F12続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基021F12続国入 = False
        ' Everything sits inside this Try so that any parse, lookup or database error reaches the
        ' caller as one exception whose message begins with the method name.
        Try

            ' The array is shared state that must be filled before this call; when it is Nothing,
            ' no work is possible.
            If 様式21HF12WK Is Nothing = True Then
                基021F12続国入 = False
                ' This is the only path that returns False; every other outcome is either True or
                ' an exception.
                Exit Function
            End If

            Dim SQL As String
            SQL = ""

            ' The second dimension indexes records and the first indexes fields, so element (4, 2)
            ' is the fifth field of the third record.
            For i1 = 0 To 様式21HF12WK.GetLength(1) - 1
                ' The scan stops at the first record whose row 0 is Nothing or whose row 1 is
                ' empty, so filled columns after a gap are never written.
                If 様式21HF12WK(0, i1) Is Nothing = True Then Exit For
                If 様式21HF12WK(1, i1) = "" Then Exit For

                ' Both keys are normalised to plain integer text, for example " 013" becomes "13"
                ' and "+5" becomes "5"; an empty or non-numeric value in row 2 throws here and
                ' aborts the whole run.
                Dim 都道府県値 As String = 整数句(様式21HF12WK(1, i1))
                Dim 保険者値 As String = 整数句(様式21HF12WK(2, i1))

                ' The year is parsed with DateTime.Parse, which uses the current culture, and is
                ' formatted as yyyyMMdd, so "2024/04/01" is sent as 20240401; an unparseable year
                ' throws on the first record that reaches this line.
                Dim Isert As Double = ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & 都道府県値 & " AND HCD=" & 保険者値, 0)
                ' A record is written only when the lookup returns exactly 1 and its flag row 3
                ' compares equal to 2; any other combination skips it silently, and because And is
                ' used both sides are always evaluated.
                If Isert = 1 And 様式21HF12WK(3, i1) = 2 Then
                    ' memo is the separator put before each assignment: empty for the first one
                    ' and a comma for the rest, so the SET list never starts with a comma.
                    Dim memo As String
                    memo = ""
                    memo = ""

                    ' The statement is rebuilt from scratch for each qualifying record, so nothing
                    ' carries over from the previous record.
                    SQL = ""
                    SQL = SQL & "UPDATE 様式21HF12N"

                    SQL = SQL & "   SET "
                    ' Rows 4 to 39 fill H02301 to H02609 in groups of nine. Val takes the leading
                    ' numeric part of the text, so "12.5" gives 12.5, "1,000" gives 1, "3 4" gives
                    ' 34 because Val ignores spaces, and "abc" gives 0.
                    SQL = SQL & memo & "H02301 = " & Val(様式21HF12WK(4, i1))
                    memo = ","
                    SQL = SQL & memo & "H02302 = " & Val(様式21HF12WK(5, i1))
                    memo = ","
                    SQL = SQL & memo & "H02303 = " & Val(様式21HF12WK(6, i1))
                    memo = ","
                    SQL = SQL & memo & "H02304 = " & Val(様式21HF12WK(7, i1))
                    memo = ","
                    SQL = SQL & memo & "H02305 = " & Val(様式21HF12WK(8, i1))
                    memo = ","
                    SQL = SQL & memo & "H02306 = " & Val(様式21HF12WK(9, i1))
                    memo = ","
                    SQL = SQL & memo & "H02307 = " & Val(様式21HF12WK(10, i1))
                    memo = ","
                    SQL = SQL & memo & "H02308 = " & Val(様式21HF12WK(11, i1))
                    memo = ","
                    SQL = SQL & memo & "H02309 = " & Val(様式21HF12WK(12, i1))
                    memo = ","
                    ' The H024 group starts at row 13, which is row 4 plus one group of nine.
                    SQL = SQL & memo & "H02401 = " & Val(様式21HF12WK(13, i1))
                    memo = ","
                    SQL = SQL & memo & "H02402 = " & Val(様式21HF12WK(14, i1))
                    memo = ","
                    SQL = SQL & memo & "H02403 = " & Val(様式21HF12WK(15, i1))
                    memo = ","
                    SQL = SQL & memo & "H02404 = " & Val(様式21HF12WK(16, i1))
                    memo = ","
                    SQL = SQL & memo & "H02405 = " & Val(様式21HF12WK(17, i1))
                    memo = ","
                    SQL = SQL & memo & "H02406 = " & Val(様式21HF12WK(18, i1))
                    memo = ","
                    SQL = SQL & memo & "H02407 = " & Val(様式21HF12WK(19, i1))
                    memo = ","
                    SQL = SQL & memo & "H02408 = " & Val(様式21HF12WK(20, i1))
                    memo = ","
                    SQL = SQL & memo & "H02409 = " & Val(様式21HF12WK(21, i1))
                    memo = ","
                    ' The H025 group starts at row 22 and the H026 group at row 31, and the
                    ' nine-row step continues through row 39.
                    SQL = SQL & memo & "H02501 = " & Val(様式21HF12WK(22, i1))
                    memo = ","
                    SQL = SQL & memo & "H02502 = " & Val(様式21HF12WK(23, i1))
                    memo = ","
                    SQL = SQL & memo & "H02503 = " & Val(様式21HF12WK(24, i1))
                    memo = ","
                    SQL = SQL & memo & "H02504 = " & Val(様式21HF12WK(25, i1))
                    memo = ","
                    SQL = SQL & memo & "H02505 = " & Val(様式21HF12WK(26, i1))
                    memo = ","
                    SQL = SQL & memo & "H02506 = " & Val(様式21HF12WK(27, i1))
                    memo = ","
                    SQL = SQL & memo & "H02507 = " & Val(様式21HF12WK(28, i1))
                    memo = ","
                    SQL = SQL & memo & "H02508 = " & Val(様式21HF12WK(29, i1))
                    memo = ","
                    SQL = SQL & memo & "H02509 = " & Val(様式21HF12WK(30, i1))
                    memo = ","
                    SQL = SQL & memo & "H02601 = " & Val(様式21HF12WK(31, i1))
                    memo = ","
                    SQL = SQL & memo & "H02602 = " & Val(様式21HF12WK(32, i1))
                    memo = ","
                    SQL = SQL & memo & "H02603 = " & Val(様式21HF12WK(33, i1))
                    memo = ","
                    SQL = SQL & memo & "H02604 = " & Val(様式21HF12WK(34, i1))
                    memo = ","
                    SQL = SQL & memo & "H02605 = " & Val(様式21HF12WK(35, i1))
                    memo = ","
                    SQL = SQL & memo & "H02606 = " & Val(様式21HF12WK(36, i1))
                    memo = ","
                    SQL = SQL & memo & "H02607 = " & Val(様式21HF12WK(37, i1))
                    memo = ","
                    SQL = SQL & memo & "H02608 = " & Val(様式21HF12WK(38, i1))
                    memo = ","
                    SQL = SQL & memo & "H02609 = " & Val(様式21HF12WK(39, i1))
                    memo = ","
                    ' The index jumps from row 39 to row 76, so rows 40 to 75 are never written by
                    ' this method. From here on the groups have seven members, for example H05401
                    ' comes from row 83 (76 + 7).
                    SQL = SQL & memo & "H05301 = " & Val(様式21HF12WK(76, i1))
                    memo = ","
                    SQL = SQL & memo & "H05302 = " & Val(様式21HF12WK(77, i1))
                    memo = ","
                    SQL = SQL & memo & "H05303 = " & Val(様式21HF12WK(78, i1))
                    memo = ","
                    SQL = SQL & memo & "H05304 = " & Val(様式21HF12WK(79, i1))
                    memo = ","
                    SQL = SQL & memo & "H05305 = " & Val(様式21HF12WK(80, i1))
                    memo = ","
                    SQL = SQL & memo & "H05306 = " & Val(様式21HF12WK(81, i1))
                    memo = ","
                    SQL = SQL & memo & "H05307 = " & Val(様式21HF12WK(82, i1))
                    memo = ","
                    SQL = SQL & memo & "H05401 = " & Val(様式21HF12WK(83, i1))
                    memo = ","
                    SQL = SQL & memo & "H05402 = " & Val(様式21HF12WK(84, i1))
                    memo = ","
                    SQL = SQL & memo & "H05403 = " & Val(様式21HF12WK(85, i1))
                    memo = ","
                    SQL = SQL & memo & "H05404 = " & Val(様式21HF12WK(86, i1))
                    memo = ","
                    SQL = SQL & memo & "H05405 = " & Val(様式21HF12WK(87, i1))
                    memo = ","
                    SQL = SQL & memo & "H05406 = " & Val(様式21HF12WK(88, i1))
                    memo = ","
                    SQL = SQL & memo & "H05407 = " & Val(様式21HF12WK(89, i1))
                    memo = ","
                    SQL = SQL & memo & "H05501 = " & Val(様式21HF12WK(90, i1))
                    memo = ","
                    SQL = SQL & memo & "H05502 = " & Val(様式21HF12WK(91, i1))
                    memo = ","
                    SQL = SQL & memo & "H05503 = " & Val(様式21HF12WK(92, i1))
                    memo = ","
                    SQL = SQL & memo & "H05504 = " & Val(様式21HF12WK(93, i1))
                    memo = ","
                    SQL = SQL & memo & "H05505 = " & Val(様式21HF12WK(94, i1))
                    memo = ","
                    SQL = SQL & memo & "H05506 = " & Val(様式21HF12WK(95, i1))
                    memo = ","
                    SQL = SQL & memo & "H05507 = " & Val(様式21HF12WK(96, i1))
                    memo = ","
                    SQL = SQL & memo & "H05601 = " & Val(様式21HF12WK(97, i1))
                    memo = ","
                    SQL = SQL & memo & "H05602 = " & Val(様式21HF12WK(98, i1))
                    memo = ","
                    SQL = SQL & memo & "H05603 = " & Val(様式21HF12WK(99, i1))
                    memo = ","
                    SQL = SQL & memo & "H05604 = " & Val(様式21HF12WK(100, i1))
                    memo = ","
                    SQL = SQL & memo & "H05605 = " & Val(様式21HF12WK(101, i1))
                    memo = ","
                    SQL = SQL & memo & "H05606 = " & Val(様式21HF12WK(102, i1))
                    memo = ","
                    SQL = SQL & memo & "H05607 = " & Val(様式21HF12WK(103, i1))
                    memo = ","
                    SQL = SQL & memo & "H05701 = " & Val(様式21HF12WK(104, i1))
                    memo = ","
                    SQL = SQL & memo & "H05702 = " & Val(様式21HF12WK(105, i1))
                    memo = ","
                    SQL = SQL & memo & "H05703 = " & Val(様式21HF12WK(106, i1))
                    memo = ","
                    SQL = SQL & memo & "H05704 = " & Val(様式21HF12WK(107, i1))
                    memo = ","
                    SQL = SQL & memo & "H05705 = " & Val(様式21HF12WK(108, i1))
                    memo = ","
                    SQL = SQL & memo & "H05706 = " & Val(様式21HF12WK(109, i1))
                    memo = ","
                    SQL = SQL & memo & "H05707 = " & Val(様式21HF12WK(110, i1))
                    memo = ","
                    SQL = SQL & memo & "H05801 = " & Val(様式21HF12WK(111, i1))
                    memo = ","
                    SQL = SQL & memo & "H05802 = " & Val(様式21HF12WK(112, i1))
                    memo = ","
                    SQL = SQL & memo & "H05803 = " & Val(様式21HF12WK(113, i1))
                    memo = ","
                    SQL = SQL & memo & "H05804 = " & Val(様式21HF12WK(114, i1))
                    memo = ","
                    SQL = SQL & memo & "H05805 = " & Val(様式21HF12WK(115, i1))
                    memo = ","
                    SQL = SQL & memo & "H05806 = " & Val(様式21HF12WK(116, i1))
                    memo = ","
                    SQL = SQL & memo & "H05807 = " & Val(様式21HF12WK(117, i1))
                    memo = ","
                    SQL = SQL & memo & "H05901 = " & Val(様式21HF12WK(118, i1))
                    memo = ","
                    SQL = SQL & memo & "H05902 = " & Val(様式21HF12WK(119, i1))
                    memo = ","
                    SQL = SQL & memo & "H05903 = " & Val(様式21HF12WK(120, i1))
                    memo = ","
                    SQL = SQL & memo & "H05904 = " & Val(様式21HF12WK(121, i1))
                    memo = ","
                    SQL = SQL & memo & "H05905 = " & Val(様式21HF12WK(122, i1))
                    memo = ","
                    SQL = SQL & memo & "H05906 = " & Val(様式21HF12WK(123, i1))
                    memo = ","
                    SQL = SQL & memo & "H05907 = " & Val(様式21HF12WK(124, i1))
                    memo = ","
                    SQL = SQL & memo & "H06001 = " & Val(様式21HF12WK(125, i1))
                    memo = ","
                    SQL = SQL & memo & "H06002 = " & Val(様式21HF12WK(126, i1))
                    memo = ","
                    SQL = SQL & memo & "H06003 = " & Val(様式21HF12WK(127, i1))
                    memo = ","
                    SQL = SQL & memo & "H06004 = " & Val(様式21HF12WK(128, i1))
                    memo = ","
                    SQL = SQL & memo & "H06005 = " & Val(様式21HF12WK(129, i1))
                    memo = ","
                    SQL = SQL & memo & "H06006 = " & Val(様式21HF12WK(130, i1))
                    memo = ","
                    SQL = SQL & memo & "H06007 = " & Val(様式21HF12WK(131, i1))
                    memo = ","
                    ' The column names skip from H060 to H063 while the array rows stay
                    ' contiguous, so H06301 takes row 132 (76 + 8 × 7).
                    SQL = SQL & memo & "H06301 = " & Val(様式21HF12WK(132, i1))
                    memo = ","
                    SQL = SQL & memo & "H06302 = " & Val(様式21HF12WK(133, i1))
                    memo = ","
                    SQL = SQL & memo & "H06303 = " & Val(様式21HF12WK(134, i1))
                    memo = ","
                    SQL = SQL & memo & "H06304 = " & Val(様式21HF12WK(135, i1))
                    memo = ","
                    SQL = SQL & memo & "H06305 = " & Val(様式21HF12WK(136, i1))
                    memo = ","
                    SQL = SQL & memo & "H06306 = " & Val(様式21HF12WK(137, i1))
                    memo = ","
                    SQL = SQL & memo & "H06307 = " & Val(様式21HF12WK(138, i1))
                    memo = ","
                    SQL = SQL & memo & "H06401 = " & Val(様式21HF12WK(139, i1))
                    memo = ","
                    SQL = SQL & memo & "H06402 = " & Val(様式21HF12WK(140, i1))
                    memo = ","
                    SQL = SQL & memo & "H06403 = " & Val(様式21HF12WK(141, i1))
                    memo = ","
                    SQL = SQL & memo & "H06404 = " & Val(様式21HF12WK(142, i1))
                    memo = ","
                    SQL = SQL & memo & "H06405 = " & Val(様式21HF12WK(143, i1))
                    memo = ","
                    SQL = SQL & memo & "H06406 = " & Val(様式21HF12WK(144, i1))
                    memo = ","
                    SQL = SQL & memo & "H06407 = " & Val(様式21HF12WK(145, i1))
                    memo = ","
                    SQL = SQL & memo & "H06501 = " & Val(様式21HF12WK(146, i1))
                    memo = ","
                    SQL = SQL & memo & "H06502 = " & Val(様式21HF12WK(147, i1))
                    memo = ","
                    SQL = SQL & memo & "H06503 = " & Val(様式21HF12WK(148, i1))
                    memo = ","
                    SQL = SQL & memo & "H06504 = " & Val(様式21HF12WK(149, i1))
                    memo = ","
                    SQL = SQL & memo & "H06505 = " & Val(様式21HF12WK(150, i1))
                    memo = ","
                    SQL = SQL & memo & "H06506 = " & Val(様式21HF12WK(151, i1))
                    memo = ","
                    SQL = SQL & memo & "H06507 = " & Val(様式21HF12WK(152, i1))
                    memo = ","
                    SQL = SQL & memo & "H06601 = " & Val(様式21HF12WK(153, i1))
                    memo = ","
                    SQL = SQL & memo & "H06602 = " & Val(様式21HF12WK(154, i1))
                    memo = ","
                    SQL = SQL & memo & "H06603 = " & Val(様式21HF12WK(155, i1))
                    memo = ","
                    SQL = SQL & memo & "H06604 = " & Val(様式21HF12WK(156, i1))
                    memo = ","
                    SQL = SQL & memo & "H06605 = " & Val(様式21HF12WK(157, i1))
                    memo = ","
                    SQL = SQL & memo & "H06606 = " & Val(様式21HF12WK(158, i1))
                    memo = ","
                    ' Row 159 is the last detail value, which makes 84 rows (12 groups of 7) from
                    ' row 76; rows 160 to 243 are not written.
                    SQL = SQL & memo & "H06607 = " & Val(様式21HF12WK(159, i1))
                    memo = ","

                    SQL = SQL & memo & "H023I = " & Val(様式21HF12WK(244, i1))
                    memo = ","
                    SQL = SQL & memo & "H024I = " & Val(様式21HF12WK(245, i1))
                    memo = ","
                    SQL = SQL & memo & "H025I = " & Val(様式21HF12WK(246, i1))
                    memo = ","
                    SQL = SQL & memo & "H026I = " & Val(様式21HF12WK(247, i1))
                    memo = ","

                    SQL = SQL & memo & "H053I = " & Val(様式21HF12WK(252, i1))
                    memo = ","
                    SQL = SQL & memo & "H054I = " & Val(様式21HF12WK(253, i1))
                    memo = ","
                    SQL = SQL & memo & "H055I = " & Val(様式21HF12WK(254, i1))
                    memo = ","
                    SQL = SQL & memo & "H056I = " & Val(様式21HF12WK(255, i1))
                    memo = ","
                    SQL = SQL & memo & "H057I = " & Val(様式21HF12WK(256, i1))
                    memo = ","
                    SQL = SQL & memo & "H058I = " & Val(様式21HF12WK(257, i1))
                    memo = ","
                    SQL = SQL & memo & "H059I = " & Val(様式21HF12WK(258, i1))
                    memo = ","
                    SQL = SQL & memo & "H060I = " & Val(様式21HF12WK(259, i1))
                    memo = ","
                    SQL = SQL & memo & "H063I = " & Val(様式21HF12WK(260, i1))
                    memo = ","
                    SQL = SQL & memo & "H064I = " & Val(様式21HF12WK(261, i1))
                    memo = ","
                    SQL = SQL & memo & "H065I = " & Val(様式21HF12WK(262, i1))
                    memo = ","
                    SQL = SQL & memo & "H066I = " & Val(様式21HF12WK(263, i1))
                    memo = ","

                    ' The UPDATE matches on year, prefecture and insurer, so every existing row
                    ' with that key receives the same values, and a key with no row changes
                    ' nothing.
                    SQL = SQL & " WHERE "
                    ' The year is compared in the text form it was passed in, not in the yyyyMMdd
                    ' form sent to CONTL, and any single quote in it is doubled so that it stays
                    ' inside the literal.
                    SQL = SQL & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' The prefecture and insurer numbers are inserted without quotes because 整数句
                    ' guarantees they contain only digits and an optional leading minus sign.
                    SQL = SQL & " AND 都道府県番号 = " & 都道府県値
                    SQL = SQL & " AND 保険者番号 = " & 保険者値

                    ' Each qualifying record is executed immediately and separately; the return
                    ' value is not examined, so it has no effect on what this method returns.
                    Dim ret As Integer = DBC.ExecuteSql5(SQL)
                End If

            Next

            基021F12続国入 = True
            ' True is returned after the loop even when no record passed the condition and nothing
            ' was updated.
            Exit Function

        Catch ex As Exception
            ' The original exception is kept as InnerException. UPDATEs already executed for
            ' earlier records are not reverted by this method when a later record fails.
            Throw New Exception("基021F12続国入 " & ex.Message, ex)
        End Try


    End Function

    ''' <summary>
    ''' Turns text such as " -07 " into canonical integer text such as "-7", so that the same number
    ''' compares and embeds the same way in both the CONTL lookup and the UPDATE.
    ''' </summary>
    Private Shared Function 整数句(ByVal s As String) As String
        ' Only surrounding whitespace and a leading sign are accepted, with invariant-culture
        ' rules. Thousands separators, decimals, empty text or values outside the Long range throw
        ' FormatException or OverflowException, which the caller's Catch wraps.
        Return Long.Parse(s, Globalization.NumberStyles.AllowLeadingWhite Or Globalization.NumberStyles.AllowTrailingWhite Or Globalization.NumberStyles.AllowLeadingSign, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
