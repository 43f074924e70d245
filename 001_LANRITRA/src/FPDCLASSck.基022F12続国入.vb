' Writes edited rows of the two-dimensional work array 様式22HF12WK back into table 様式22HF12N for
' the year passed in, one UPDATE per qualifying row. Rows are indexed by the array's second
' dimension and fields by its first. Fields 1 and 2 hold the prefecture and insurer codes, field 3
' a per-row status, and fields from 4 onward the values written. Each row is first checked through
' ワーク参照2 against the CONTL work data, and only rows that pass and carry status 2 are written. The
' array must be filled before the call, and this method only reads it.
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' pﾈﾝﾄﾞ is used in two forms. It is parsed by Date.Parse and reformatted as yyyyMMdd for the
    ''' CONTL lookup, and its original text is used for the 年度 column of the UPDATE, so it must be a
    ''' string Date.Parse accepts under the current culture. The method returns False only when the
    ''' work array is Nothing, returns True once the loop finishes, and throws a wrapped exception
    ''' on any failure.
    ''' </summary>
    Public Function 基022F12続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim rtn As Boolean = False
        Try
            ' This is the only path that returns False, and it happens before any SQL is built.
            If 様式22HF12WK Is Nothing Then Return False
            Dim swhere As String = ""
            ' GetLength(1) is the row count because rows are indexed by the second dimension; an
            ' array with zero rows skips the loop and the method returns True.
            For y As Integer = 0 To 様式22HF12WK.GetLength(1) - 1
                ' The first row whose field 0 is Nothing or whose field 1 is empty ends the scan,
                ' so filled rows placed after a blank one are never written; rows must be packed
                ' from index 0 without gaps.
                If 様式22HF12WK(0, y) Is Nothing OrElse 様式22HF12WK(1, y) = "" Then Exit For

                ' Three keys go to ワーク参照2: NENDO as the parsed year in yyyyMMdd form, and TCD and
                ' HCD as Val of fields 1 and 2, so "13" and "013" both give key 13 and non-numeric
                ' text gives 0. The row is written only when that call returns 1 and field 3
                ' equals 2. Because the operator is And rather than AndAlso, ワーク参照2 is called for
                ' every scanned row even when field 3 already rules it out. An exception from it
                ' or from Date.Parse ends the whole loop.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式22HF12WK(1, y)) & " AND HCD=" & Val(様式22HF12WK(2, y)), 0) = 1 And 様式22HF12WK(3, y) = 2 Then
                    '更新SQL
                    Dim comma As String = ""
                    ' swhere is shared across rows, so it is cleared here; without the reset a
                    ' second row's statement would be appended to the first one's text.
                    swhere = ""
                    swhere += "UPDATE 様式22HF12N"
                    swhere += "   SET "
                    ' comma starts empty so the first assignment has no leading separator, and
                    ' each later item prefixes ",", so the list never ends in a trailing comma. A
                    ' column added anywhere after this one only needs the same two-line pattern.
                    ' Values pass through Val, so each becomes a number literal and blank or
                    ' non-numeric text is written as 0.
                    swhere += comma & "H02301 = " & Val(様式22HF12WK(4, y))
                    comma = ","
                    swhere += comma & "H02302 = " & Val(様式22HF12WK(5, y))
                    comma = ","
                    swhere += comma & "H02303 = " & Val(様式22HF12WK(6, y))
                    comma = ","
                    swhere += comma & "H02304 = " & Val(様式22HF12WK(7, y))
                    comma = ","
                    swhere += comma & "H02305 = " & Val(様式22HF12WK(8, y))
                    comma = ","
                    swhere += comma & "H02306 = " & Val(様式22HF12WK(9, y))
                    comma = ","
                    swhere += comma & "H02307 = " & Val(様式22HF12WK(10, y))
                    comma = ","
                    swhere += comma & "H02308 = " & Val(様式22HF12WK(11, y))
                    comma = ","
                    swhere += comma & "H02309 = " & Val(様式22HF12WK(12, y))
                    comma = ","
                    ' Fields 4 through 39 fill four groups of nine columns, H023 to H026 with
                    ' suffixes 01 to 09, at index 4 + 9 × group + (suffix − 1); for example H02507
                    ' is 4 + 18 + 6 = 28.
                    swhere += comma & "H02401 = " & Val(様式22HF12WK(13, y))
                    comma = ","
                    swhere += comma & "H02402 = " & Val(様式22HF12WK(14, y))
                    comma = ","
                    swhere += comma & "H02403 = " & Val(様式22HF12WK(15, y))
                    comma = ","
                    swhere += comma & "H02404 = " & Val(様式22HF12WK(16, y))
                    comma = ","
                    swhere += comma & "H02405 = " & Val(様式22HF12WK(17, y))
                    comma = ","
                    swhere += comma & "H02406 = " & Val(様式22HF12WK(18, y))
                    comma = ","
                    swhere += comma & "H02407 = " & Val(様式22HF12WK(19, y))
                    comma = ","
                    swhere += comma & "H02408 = " & Val(様式22HF12WK(20, y))
                    comma = ","
                    swhere += comma & "H02409 = " & Val(様式22HF12WK(21, y))
                    comma = ","
                    swhere += comma & "H02501 = " & Val(様式22HF12WK(22, y))
                    comma = ","
                    swhere += comma & "H02502 = " & Val(様式22HF12WK(23, y))
                    comma = ","
                    swhere += comma & "H02503 = " & Val(様式22HF12WK(24, y))
                    comma = ","
                    swhere += comma & "H02504 = " & Val(様式22HF12WK(25, y))
                    comma = ","
                    swhere += comma & "H02505 = " & Val(様式22HF12WK(26, y))
                    comma = ","
                    swhere += comma & "H02506 = " & Val(様式22HF12WK(27, y))
                    comma = ","
                    swhere += comma & "H02507 = " & Val(様式22HF12WK(28, y))
                    comma = ","
                    swhere += comma & "H02508 = " & Val(様式22HF12WK(29, y))
                    comma = ","
                    swhere += comma & "H02509 = " & Val(様式22HF12WK(30, y))
                    comma = ","
                    swhere += comma & "H02601 = " & Val(様式22HF12WK(31, y))
                    comma = ","
                    swhere += comma & "H02602 = " & Val(様式22HF12WK(32, y))
                    comma = ","
                    swhere += comma & "H02603 = " & Val(様式22HF12WK(33, y))
                    comma = ","
                    swhere += comma & "H02604 = " & Val(様式22HF12WK(34, y))
                    comma = ","
                    swhere += comma & "H02605 = " & Val(様式22HF12WK(35, y))
                    comma = ","
                    swhere += comma & "H02606 = " & Val(様式22HF12WK(36, y))
                    comma = ","
                    swhere += comma & "H02607 = " & Val(様式22HF12WK(37, y))
                    comma = ","
                    swhere += comma & "H02608 = " & Val(様式22HF12WK(38, y))
                    comma = ","
                    swhere += comma & "H02609 = " & Val(様式22HF12WK(39, y))
                    comma = ","

                    ' Fields 40 through 75 are not written. The mapping resumes at field 76 with
                    ' twelve groups of seven columns, H053 to H060 and then H063 to H066, at index
                    ' 76 + 7 × group + (suffix − 1). H06305 is group 8, so its field is 76 + 56 +
                    ' 4 = 136.
                    swhere += comma & "H05301 = " & Val(様式22HF12WK(76, y))
                    comma = ","
                    swhere += comma & "H05302 = " & Val(様式22HF12WK(77, y))
                    comma = ","
                    swhere += comma & "H05303 = " & Val(様式22HF12WK(78, y))
                    comma = ","
                    swhere += comma & "H05304 = " & Val(様式22HF12WK(79, y))
                    comma = ","
                    swhere += comma & "H05305 = " & Val(様式22HF12WK(80, y))
                    comma = ","
                    swhere += comma & "H05306 = " & Val(様式22HF12WK(81, y))
                    comma = ","
                    swhere += comma & "H05307 = " & Val(様式22HF12WK(82, y))
                    comma = ","
                    swhere += comma & "H05401 = " & Val(様式22HF12WK(83, y))
                    comma = ","
                    swhere += comma & "H05402 = " & Val(様式22HF12WK(84, y))
                    comma = ","
                    swhere += comma & "H05403 = " & Val(様式22HF12WK(85, y))
                    comma = ","
                    swhere += comma & "H05404 = " & Val(様式22HF12WK(86, y))
                    comma = ","
                    swhere += comma & "H05405 = " & Val(様式22HF12WK(87, y))
                    comma = ","
                    swhere += comma & "H05406 = " & Val(様式22HF12WK(88, y))
                    comma = ","
                    swhere += comma & "H05407 = " & Val(様式22HF12WK(89, y))
                    comma = ","
                    swhere += comma & "H05501 = " & Val(様式22HF12WK(90, y))
                    comma = ","
                    swhere += comma & "H05502 = " & Val(様式22HF12WK(91, y))
                    comma = ","
                    swhere += comma & "H05503 = " & Val(様式22HF12WK(92, y))
                    comma = ","
                    swhere += comma & "H05504 = " & Val(様式22HF12WK(93, y))
                    comma = ","
                    swhere += comma & "H05505 = " & Val(様式22HF12WK(94, y))
                    comma = ","
                    swhere += comma & "H05506 = " & Val(様式22HF12WK(95, y))
                    comma = ","
                    swhere += comma & "H05507 = " & Val(様式22HF12WK(96, y))
                    comma = ","
                    swhere += comma & "H05601 = " & Val(様式22HF12WK(97, y))
                    comma = ","
                    swhere += comma & "H05602 = " & Val(様式22HF12WK(98, y))
                    comma = ","
                    swhere += comma & "H05603 = " & Val(様式22HF12WK(99, y))
                    comma = ","
                    swhere += comma & "H05604 = " & Val(様式22HF12WK(100, y))
                    comma = ","
                    swhere += comma & "H05605 = " & Val(様式22HF12WK(101, y))
                    comma = ","
                    swhere += comma & "H05606 = " & Val(様式22HF12WK(102, y))
                    comma = ","
                    swhere += comma & "H05607 = " & Val(様式22HF12WK(103, y))
                    comma = ","
                    swhere += comma & "H05701 = " & Val(様式22HF12WK(104, y))
                    comma = ","
                    swhere += comma & "H05702 = " & Val(様式22HF12WK(105, y))
                    comma = ","
                    swhere += comma & "H05703 = " & Val(様式22HF12WK(106, y))
                    comma = ","
                    swhere += comma & "H05704 = " & Val(様式22HF12WK(107, y))
                    comma = ","
                    swhere += comma & "H05705 = " & Val(様式22HF12WK(108, y))
                    comma = ","
                    swhere += comma & "H05706 = " & Val(様式22HF12WK(109, y))
                    comma = ","
                    swhere += comma & "H05707 = " & Val(様式22HF12WK(110, y))
                    comma = ","
                    swhere += comma & "H05801 = " & Val(様式22HF12WK(111, y))
                    comma = ","
                    swhere += comma & "H05802 = " & Val(様式22HF12WK(112, y))
                    comma = ","
                    swhere += comma & "H05803 = " & Val(様式22HF12WK(113, y))
                    comma = ","
                    swhere += comma & "H05804 = " & Val(様式22HF12WK(114, y))
                    comma = ","
                    swhere += comma & "H05805 = " & Val(様式22HF12WK(115, y))
                    comma = ","
                    swhere += comma & "H05806 = " & Val(様式22HF12WK(116, y))
                    comma = ","
                    swhere += comma & "H05807 = " & Val(様式22HF12WK(117, y))
                    comma = ","
                    swhere += comma & "H05901 = " & Val(様式22HF12WK(118, y))
                    comma = ","
                    swhere += comma & "H05902 = " & Val(様式22HF12WK(119, y))
                    comma = ","
                    swhere += comma & "H05903 = " & Val(様式22HF12WK(120, y))
                    comma = ","
                    swhere += comma & "H05904 = " & Val(様式22HF12WK(121, y))
                    comma = ","
                    swhere += comma & "H05905 = " & Val(様式22HF12WK(122, y))
                    comma = ","
                    swhere += comma & "H05906 = " & Val(様式22HF12WK(123, y))
                    comma = ","
                    swhere += comma & "H05907 = " & Val(様式22HF12WK(124, y))
                    comma = ","
                    swhere += comma & "H06001 = " & Val(様式22HF12WK(125, y))
                    comma = ","
                    swhere += comma & "H06002 = " & Val(様式22HF12WK(126, y))
                    comma = ","
                    swhere += comma & "H06003 = " & Val(様式22HF12WK(127, y))
                    comma = ","
                    swhere += comma & "H06004 = " & Val(様式22HF12WK(128, y))
                    comma = ","
                    swhere += comma & "H06005 = " & Val(様式22HF12WK(129, y))
                    comma = ","
                    swhere += comma & "H06006 = " & Val(様式22HF12WK(130, y))
                    comma = ","
                    swhere += comma & "H06007 = " & Val(様式22HF12WK(131, y))
                    comma = ","
                    ' Codes 061 and 062 are absent, so H063 follows H060 directly and its fields
                    ' continue at 132 with no gap in the array.
                    swhere += comma & "H06301 = " & Val(様式22HF12WK(132, y))
                    comma = ","
                    swhere += comma & "H06302 = " & Val(様式22HF12WK(133, y))
                    comma = ","
                    swhere += comma & "H06303 = " & Val(様式22HF12WK(134, y))
                    comma = ","
                    swhere += comma & "H06304 = " & Val(様式22HF12WK(135, y))
                    comma = ","
                    swhere += comma & "H06305 = " & Val(様式22HF12WK(136, y))
                    comma = ","
                    swhere += comma & "H06306 = " & Val(様式22HF12WK(137, y))
                    comma = ","
                    swhere += comma & "H06307 = " & Val(様式22HF12WK(138, y))
                    comma = ","
                    swhere += comma & "H06401 = " & Val(様式22HF12WK(139, y))
                    comma = ","
                    swhere += comma & "H06402 = " & Val(様式22HF12WK(140, y))
                    comma = ","
                    swhere += comma & "H06403 = " & Val(様式22HF12WK(141, y))
                    comma = ","
                    swhere += comma & "H06404 = " & Val(様式22HF12WK(142, y))
                    comma = ","
                    swhere += comma & "H06405 = " & Val(様式22HF12WK(143, y))
                    comma = ","
                    swhere += comma & "H06406 = " & Val(様式22HF12WK(144, y))
                    comma = ","
                    swhere += comma & "H06407 = " & Val(様式22HF12WK(145, y))
                    comma = ","
                    swhere += comma & "H06501 = " & Val(様式22HF12WK(146, y))
                    comma = ","
                    swhere += comma & "H06502 = " & Val(様式22HF12WK(147, y))
                    comma = ","
                    swhere += comma & "H06503 = " & Val(様式22HF12WK(148, y))
                    comma = ","
                    swhere += comma & "H06504 = " & Val(様式22HF12WK(149, y))
                    comma = ","
                    swhere += comma & "H06505 = " & Val(様式22HF12WK(150, y))
                    comma = ","
                    swhere += comma & "H06506 = " & Val(様式22HF12WK(151, y))
                    comma = ","
                    swhere += comma & "H06507 = " & Val(様式22HF12WK(152, y))
                    comma = ","
                    swhere += comma & "H06601 = " & Val(様式22HF12WK(153, y))
                    comma = ","
                    swhere += comma & "H06602 = " & Val(様式22HF12WK(154, y))
                    comma = ","
                    swhere += comma & "H06603 = " & Val(様式22HF12WK(155, y))
                    comma = ","
                    swhere += comma & "H06604 = " & Val(様式22HF12WK(156, y))
                    comma = ","
                    swhere += comma & "H06605 = " & Val(様式22HF12WK(157, y))
                    comma = ","
                    swhere += comma & "H06606 = " & Val(様式22HF12WK(158, y))
                    comma = ","
                    swhere += comma & "H06607 = " & Val(様式22HF12WK(159, y))
                    comma = ","

                    swhere += comma & "H023I = " & Val(様式22HF12WK(244, y))
                    comma = ","
                    swhere += comma & "H024I = " & Val(様式22HF12WK(245, y))
                    comma = ","
                    swhere += comma & "H025I = " & Val(様式22HF12WK(246, y))
                    comma = ","
                    swhere += comma & "H026I = " & Val(様式22HF12WK(247, y))
                    comma = ","

                    swhere += comma & "H053I = " & Val(様式22HF12WK(252, y))
                    comma = ","
                    swhere += comma & "H054I = " & Val(様式22HF12WK(253, y))
                    comma = ","
                    swhere += comma & "H055I = " & Val(様式22HF12WK(254, y))
                    comma = ","
                    swhere += comma & "H056I = " & Val(様式22HF12WK(255, y))
                    comma = ","
                    swhere += comma & "H057I = " & Val(様式22HF12WK(256, y))
                    comma = ","
                    swhere += comma & "H058I = " & Val(様式22HF12WK(257, y))
                    comma = ","
                    swhere += comma & "H059I = " & Val(様式22HF12WK(258, y))
                    comma = ","
                    swhere += comma & "H060I = " & Val(様式22HF12WK(259, y))
                    comma = ","
                    swhere += comma & "H063I = " & Val(様式22HF12WK(260, y))
                    comma = ","
                    swhere += comma & "H064I = " & Val(様式22HF12WK(261, y))
                    comma = ","
                    swhere += comma & "H065I = " & Val(様式22HF12WK(262, y))
                    comma = ","
                    swhere += comma & "H066I = " & Val(様式22HF12WK(263, y))
                    comma = ","

                    ' No comma is added before WHERE because separators are only ever prefixed.
                    swhere += " WHERE "
                    ' The year is matched as the raw text passed in, not the yyyyMMdd form sent to
                    ' ワーク参照2, and single quotes are doubled so the value stays inside its SQL
                    ' literal.
                    swhere += "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'" '年度
                    ' Prefecture and insurer codes go through Val here too, so the UPDATE uses the
                    ' same numeric keys that passed the CONTL check.
                    swhere += " AND 都道府県番号 = " & Val(様式22HF12WK(1, y))
                    swhere += " AND 保険者番号 = " & Val(様式22HF12WK(2, y))
                    ' Each qualifying row is sent as its own statement through DBC.ExecuteSql5, so
                    ' statements for earlier rows have already been sent when a later row raises
                    ' an exception.
                    Dim rcnt As Integer = DBC.ExecuteSql5(swhere)
                End If
            Next

            ' True means the scan finished, not that any row was updated; a run where no row
            ' passes the check still returns True.
            Return True
        Catch ex As Exception
            ' Any exception, such as a Date.Parse format error or a database failure, is rethrown
            ' with the method name in front of its message and the original kept as
            ' InnerException, so its source and stack are both kept.
            Throw New Exception("基022F12続国入 " + ex.Message, ex)
        End Try
        Return rtn
    End Function

End Class
