' Writes the contents of the shared two-dimensional work array 様式21HF1WK into table 様式21HF1N, one
' UPDATE statement per array column. Each column is one record: rows 1 and 2 hold the numeric
' keys, which are used both in a lookup through ワーク参照2 and in the UPDATE's WHERE clause. Row 3 is
' a flag, and later rows hold the values to write. A record is written only when the lookup result
' equals 1 and the row-3 flag equals 2. The array must be filled before 基021F1続国入 is called, and
' callers must handle exceptions, because failures are rethrown rather than reported as False.
Partial Public Class FPDCLASSck

#Region " 基021F1続国入"
    ''' <summary>
    ''' Returns False only when the work array does not exist. Otherwise it returns True after the
    ''' loop, even if no record met the update condition. pﾈﾝﾄﾞ must parse as a date, because the
    ''' lookup condition reformats it, and it is also written as passed into the UPDATE's 年度
    ''' comparison.
    ''' </summary>
    Public Function 基021F1続国入(pﾈﾝﾄﾞ As String) As Boolean

        Dim rtn As Boolean = False

        Try
            ' With no array there is nothing to write, so the jump to RET skips the loop and
            ' returns the initial False.
            If 様式21HF1WK Is Nothing Then
                rtn = False
                GoTo RET
            End If
            Dim SQL As String = ""

            ' Walks the second dimension, so each column index i1 is one record and the first
            ' index picks its field; an array with zero columns skips the loop and returns True.
            For i1 As Integer = 0 To 様式21HF1WK.GetLength(1) - 1

                ' The first column whose row 0 is Nothing or whose row 1 is empty ends the whole
                ' loop, so filled columns after such a gap are never written. In VB a Nothing
                ' string compares equal to an empty string, so a Nothing in row 1 also stops the
                ' loop here.
                If 様式21HF1WK(0, i1) Is Nothing OrElse 様式21HF1WK(1, i1) = "" Then Exit For

                Dim WK As String = 様式21HF1WK(0, i1)

                Dim Sp As String
                ' The two tests are joined with And, not AndAlso, so both sides are always
                ' evaluated: row 3 must convert to Double for every record reached, or CType
                ' throws and the method fails. The lookup condition uses pﾈﾝﾄﾞ parsed as a date
                ' and formatted as yyyyMMdd, plus rows 1 and 2 passed through Val, where Val of
                ' 12A gives 12 and an empty text gives 0. Any record that does not pass both tests
                ' falls into the empty Else.
                If (CType(ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF1WK(1, i1)) & " AND HCD=" & Val(様式21HF1WK(2, i1)), 0), Double) = 1 And CType(様式21HF1WK(3, i1), Double) = 2) Then
                    Sp = ""

                    ' Sp is empty for the first SET item and becomes a comma after each item, so
                    ' later items are prefixed by a comma and the list starts without a separator.
                    Sp = ""
                    SQL = ""
                    ' SQL is cleared just above, so each qualifying record gets its own UPDATE
                    ' statement built from scratch.
                    SQL = SQL & "UPDATE 様式21HF1N"
                    SQL = SQL & "   SET "

                    ' Rows 4 to 12 go into H01001 to H01009 as quoted text; any single quote
                    ' inside a value is doubled so the value stays inside its SQL string literal.
                    SQL = SQL & Sp & "H01001 = '" & Replace(様式21HF1WK(4, i1), "'", "''") & "'"
                    Sp = ","
                    SQL = SQL & Sp & "H01002 = '" & Replace(様式21HF1WK(5, i1), "'", "''") & "'"
                    Sp = ","
                    SQL = SQL & Sp & "H01003 = '" & Replace(様式21HF1WK(6, i1), "'", "''") & "'"
                    Sp = ","
                    SQL = SQL & Sp & "H01004 = '" & Replace(様式21HF1WK(7, i1), "'", "''") & "'"
                    Sp = ","
                    SQL = SQL & Sp & "H01005 = '" & Replace(様式21HF1WK(8, i1), "'", "''") & "'"
                    Sp = ","
                    SQL = SQL & Sp & "H01006 = '" & Replace(様式21HF1WK(9, i1), "'", "''") & "'"
                    Sp = ","
                    SQL = SQL & Sp & "H01007 = '" & Replace(様式21HF1WK(10, i1), "'", "''") & "'"
                    Sp = ","
                    SQL = SQL & Sp & "H01008 = '" & Replace(様式21HF1WK(11, i1), "'", "''") & "'"
                    Sp = ","
                    SQL = SQL & Sp & "H01009 = '" & Replace(様式21HF1WK(12, i1), "'", "''") & "'"
                    Sp = ","

                    ' The numeric fields from here to H02009 follow one pattern: field H0 gg 0 k,
                    ' for group gg from 11 to 20 and item k from 1 to 9, reads row 13 + 9×(gg−11)
                    ' + (k−1). For example, H01501 is group 15, item 1, so it reads row 13 + 36 +
                    ' 0 = 49. Val writes each value as a bare number and yields 0 for non-numeric
                    ' text, so these fields need no quoting.
                    SQL = SQL & Sp & "H01101 = " & Val(様式21HF1WK(13, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01102 = " & Val(様式21HF1WK(14, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01103 = " & Val(様式21HF1WK(15, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01104 = " & Val(様式21HF1WK(16, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01105 = " & Val(様式21HF1WK(17, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01106 = " & Val(様式21HF1WK(18, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01107 = " & Val(様式21HF1WK(19, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01108 = " & Val(様式21HF1WK(20, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01109 = " & Val(様式21HF1WK(21, i1)) & ""
                    Sp = ","

                    SQL = SQL & Sp & "H01201 = " & Val(様式21HF1WK(22, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01202 = " & Val(様式21HF1WK(23, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01203 = " & Val(様式21HF1WK(24, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01204 = " & Val(様式21HF1WK(25, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01205 = " & Val(様式21HF1WK(26, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01206 = " & Val(様式21HF1WK(27, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01207 = " & Val(様式21HF1WK(28, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01208 = " & Val(様式21HF1WK(29, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01209 = " & Val(様式21HF1WK(30, i1)) & ""
                    Sp = ","

                    SQL = SQL & Sp & "H01301 = " & Val(様式21HF1WK(31, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01302 = " & Val(様式21HF1WK(32, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01303 = " & Val(様式21HF1WK(33, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01304 = " & Val(様式21HF1WK(34, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01305 = " & Val(様式21HF1WK(35, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01306 = " & Val(様式21HF1WK(36, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01307 = " & Val(様式21HF1WK(37, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01308 = " & Val(様式21HF1WK(38, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01309 = " & Val(様式21HF1WK(39, i1)) & ""
                    Sp = ","

                    SQL = SQL & Sp & "H01401 = " & Val(様式21HF1WK(40, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01402 = " & Val(様式21HF1WK(41, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01403 = " & Val(様式21HF1WK(42, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01404 = " & Val(様式21HF1WK(43, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01405 = " & Val(様式21HF1WK(44, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01406 = " & Val(様式21HF1WK(45, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01407 = " & Val(様式21HF1WK(46, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01408 = " & Val(様式21HF1WK(47, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01409 = " & Val(様式21HF1WK(48, i1)) & ""
                    Sp = ","

                    SQL = SQL & Sp & "H01501 = " & Val(様式21HF1WK(49, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01502 = " & Val(様式21HF1WK(50, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01503 = " & Val(様式21HF1WK(51, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01504 = " & Val(様式21HF1WK(52, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01505 = " & Val(様式21HF1WK(53, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01506 = " & Val(様式21HF1WK(54, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01507 = " & Val(様式21HF1WK(55, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01508 = " & Val(様式21HF1WK(56, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01509 = " & Val(様式21HF1WK(57, i1)) & ""
                    Sp = ","

                    SQL = SQL & Sp & "H01601 = " & Val(様式21HF1WK(58, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01602 = " & Val(様式21HF1WK(59, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01603 = " & Val(様式21HF1WK(60, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01604 = " & Val(様式21HF1WK(61, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01605 = " & Val(様式21HF1WK(62, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01606 = " & Val(様式21HF1WK(63, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01607 = " & Val(様式21HF1WK(64, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01608 = " & Val(様式21HF1WK(65, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01609 = " & Val(様式21HF1WK(66, i1)) & ""
                    Sp = ","

                    SQL = SQL & Sp & "H01701 = " & Val(様式21HF1WK(67, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01702 = " & Val(様式21HF1WK(68, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01703 = " & Val(様式21HF1WK(69, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01704 = " & Val(様式21HF1WK(70, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01705 = " & Val(様式21HF1WK(71, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01706 = " & Val(様式21HF1WK(72, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01707 = " & Val(様式21HF1WK(73, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01708 = " & Val(様式21HF1WK(74, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01709 = " & Val(様式21HF1WK(75, i1)) & ""
                    Sp = ","

                    SQL = SQL & Sp & "H01801 = " & Val(様式21HF1WK(76, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01802 = " & Val(様式21HF1WK(77, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01803 = " & Val(様式21HF1WK(78, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01804 = " & Val(様式21HF1WK(79, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01805 = " & Val(様式21HF1WK(80, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01806 = " & Val(様式21HF1WK(81, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01807 = " & Val(様式21HF1WK(82, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01808 = " & Val(様式21HF1WK(83, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01809 = " & Val(様式21HF1WK(84, i1)) & ""
                    Sp = ","

                    SQL = SQL & Sp & "H01901 = " & Val(様式21HF1WK(85, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01902 = " & Val(様式21HF1WK(86, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01903 = " & Val(様式21HF1WK(87, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01904 = " & Val(様式21HF1WK(88, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01905 = " & Val(様式21HF1WK(89, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01906 = " & Val(様式21HF1WK(90, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01907 = " & Val(様式21HF1WK(91, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01908 = " & Val(様式21HF1WK(92, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H01909 = " & Val(様式21HF1WK(93, i1)) & ""
                    Sp = ","

                    SQL = SQL & Sp & "H02001 = " & Val(様式21HF1WK(94, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02002 = " & Val(様式21HF1WK(95, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02003 = " & Val(様式21HF1WK(96, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02004 = " & Val(様式21HF1WK(97, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02005 = " & Val(様式21HF1WK(98, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02006 = " & Val(様式21HF1WK(99, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02007 = " & Val(様式21HF1WK(100, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02008 = " & Val(様式21HF1WK(101, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02009 = " & Val(様式21HF1WK(102, i1)) & ""
                    Sp = ","

                    ' The H022 group reads rows 112 to 120 instead of continuing at row 103, so
                    ' rows 103 to 111 are not written by this statement.
                    SQL = SQL & Sp & "H02201 = " & Val(様式21HF1WK(112, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02202 = " & Val(様式21HF1WK(113, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02203 = " & Val(様式21HF1WK(114, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02204 = " & Val(様式21HF1WK(115, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02205 = " & Val(様式21HF1WK(116, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02206 = " & Val(様式21HF1WK(117, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02207 = " & Val(様式21HF1WK(118, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02208 = " & Val(様式21HF1WK(119, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H02209 = " & Val(様式21HF1WK(120, i1)) & ""
                    Sp = ","

                    ' H04101 to H04109 read rows 211 to 219, again one row per item.
                    SQL = SQL & Sp & "H04101 = " & Val(様式21HF1WK(211, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H04102 = " & Val(様式21HF1WK(212, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H04103 = " & Val(様式21HF1WK(213, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H04104 = " & Val(様式21HF1WK(214, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H04105 = " & Val(様式21HF1WK(215, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H04106 = " & Val(様式21HF1WK(216, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H04107 = " & Val(様式21HF1WK(217, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H04108 = " & Val(様式21HF1WK(218, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H04109 = " & Val(様式21HF1WK(219, i1)) & ""
                    Sp = ","

                    ' The H0ggI fields for groups 11 to 20 read consecutive rows 220 to 229, with
                    ' one row per group.
                    SQL = SQL & Sp & "H011I = " & Val(様式21HF1WK(220, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H012I = " & Val(様式21HF1WK(221, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H013I = " & Val(様式21HF1WK(222, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H014I = " & Val(様式21HF1WK(223, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H015I = " & Val(様式21HF1WK(224, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H016I = " & Val(様式21HF1WK(225, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H017I = " & Val(様式21HF1WK(226, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H018I = " & Val(様式21HF1WK(227, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H019I = " & Val(様式21HF1WK(228, i1)) & ""
                    Sp = ","
                    SQL = SQL & Sp & "H020I = " & Val(様式21HF1WK(229, i1)) & ""
                    Sp = ","
                    ' H022I reads row 231, and row 230 is not used here. The comma assigned after
                    ' this last item has no effect, because WHERE is appended without Sp.
                    SQL = SQL & Sp & "H022I = " & Val(様式21HF1WK(231, i1)) & ""
                    Sp = ","

                    ' The WHERE clause picks rows by year and by the same two keys as the lookup,
                    ' so the statement changes only rows that already exist and never inserts.
                    SQL = SQL & " WHERE "
                    ' Here the year is used as passed, with its quotes doubled, and not in the
                    ' yyyyMMdd form used for the lookup condition.
                    SQL = SQL & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    ' Rows 1 and 2 go through Val again, so these keys match the TCD and HCD
                    ' values that the lookup condition used.
                    SQL = SQL & " AND 都道府県番号 = " & Val(様式21HF1WK(1, i1)) & ""

                    SQL = SQL & " AND 保険者番号 = " & Val(様式21HF1WK(2, i1)) & ""


                    ' One statement runs per qualifying record, in column order. An exception here
                    ' ends the loop, so records earlier in the array have already been sent to the
                    ' database by the time the error reaches the caller.
                    Dim cnt As Integer = DBC.ExecuteSql5(SQL)

                Else
                End If
            Next

            ' Reached whenever the loop ends normally, whether it ran out of columns or stopped at
            ' the gap check, and whatever the number of updates.
            rtn = True

        Catch ex As Exception
            ' Any failure, such as an unparsable pﾈﾝﾄﾞ, a non-numeric row 3 or a database error,
            ' is rethrown with the method name in front of its message and the original exception
            ' kept as InnerException.
            Throw New Exception("基021F1続国入 " & ex.Message, ex)
        End Try

RET:
        ' Single exit shared by the normal path and the early jump from the Nothing check.
        Return rtn

    End Function
#End Region

End Class
