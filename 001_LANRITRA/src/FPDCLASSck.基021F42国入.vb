' Copies figures from the shared two-dimensional work array 様式21HF42WK into existing rows of table
' 様式21HF42 for one year. The array must be filled before 基021F42国入 is called. Each index of its
' second dimension is one record: slot 0 must be set, slots 1 and 2 hold the numbers matched
' against 都道府県番号 and 保険者番号, slot 3 is a flag, and later slots hold the column values. A record is
' written only when ワーク参照2, queried on CONTL with the year and both numbers, returns 1 and the
' flag is 1; each such record gets one UPDATE run through DBC.ExecuteSql5. Any exception is
' rethrown with the method name in front of its message.
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True once the loop has run, and False only when the work array is Nothing; it does
    ''' not count or check rows changed. pﾈﾝﾄﾞ must be text that Date.Parse accepts, because the
    ''' CONTL check reformats it, while the UPDATE uses it exactly as given.
    ''' </summary>
    Function 基021F42国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        ' Stays False unless the loop completes, and an exception leaves through the Catch, so no
        ' value is returned on failure.
        Dim RTN As Boolean = False

        Try

            ' Nothing here means no data has been loaded, so the method returns False without
            ' touching the database instead of failing on GetLength below.
            If 様式21HF42WK Is Nothing Then Return RTN

            Dim SQL As String = ""

            ' The first index is the field slot and the second is the record, so GetLength(1) is
            ' the record count and records are processed in index order.
            For r As Integer = 0 To 様式21HF42WK.GetLength(1) - 1 Step 1

                Dim KEY As String = ""

                ' A record with nothing in slot 0 ends the whole loop, not just this record, so
                ' any filled records after that gap are never written.
                If 様式21HF42WK(0, r) Is Nothing Then Exit For
                ' An empty slot 1 also ends the loop; slot 1 supplies the value matched against
                ' 都道府県番号, so a record without it has no row to target.
                If 様式21HF42WK(1, r) = "" Then Exit For

                KEY = 様式21HF42WK(0, r)

                ' Separator placed before each SET assignment; empty at first so the first column
                ' gets no leading comma, then a comma for every later column.
                Dim kR As String = ""

                'レコードあり？チェック
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF42WK(1, r)) & " AND HCD=" & Val(様式21HF42WK(2, r)), 0) = 1.0 And 様式21HF42WK(3, r) = 1.0 Then


                    ' Reached only when both tests held. VB's And evaluates both sides, so ワーク参照2
                    ' runs even when slot 3 is not 1. Its filter gives the year in yyyyMMdd form
                    ' after Date.Parse and passes both numbers through Val, so a non-numeric slot
                    ' is matched as 0.
                    kR = "" : kR = ""

                    'UPDATE注釈
                    SQL = ""
                    ' One UPDATE per qualifying record, rebuilt from an empty string each time;
                    ' every value is written directly into the SQL text as a number.
                    SQL = SQL & "UPDATE 様式21HF42"
                    SQL = SQL & "   SET "

                    ' Each value goes through Val, so an empty or non-numeric slot is written as 0
                    ' and text such as "12abc" becomes 12. Example: slot 4 holding "5" starts the
                    ' list as "H11201 = 5", and slot 5 holding "" then adds ",H11202 = 0".
                    SQL = SQL & kR & "H11201 = " & Val(様式21HF42WK(4, r))
                    ' From here on every assignment is preceded by this comma, keeping the list in
                    ' the form a, b, c without a comma before the first item.
                    kR = ","
                    SQL = SQL & kR & "H11202 = " & Val(様式21HF42WK(5, r))
                    kR = ","
                    SQL = SQL & kR & "H11203 = " & Val(様式21HF42WK(6, r))
                    kR = ","
                    SQL = SQL & kR & "H11204 = " & Val(様式21HF42WK(7, r))
                    kR = ","
                    SQL = SQL & kR & "H11205 = " & Val(様式21HF42WK(8, r))
                    kR = ","
                    SQL = SQL & kR & "H11206 = " & Val(様式21HF42WK(9, r))
                    kR = ","
                    SQL = SQL & kR & "H11207 = " & Val(様式21HF42WK(10, r))
                    kR = ","
                    SQL = SQL & kR & "H11208 = " & Val(様式21HF42WK(11, r))
                    kR = ","
                    SQL = SQL & kR & "H11209 = " & Val(様式21HF42WK(12, r))
                    kR = ","
                    SQL = SQL & kR & "H11501 = " & Val(様式21HF42WK(13, r))
                    kR = ","
                    SQL = SQL & kR & "H11502 = " & Val(様式21HF42WK(14, r))
                    kR = ","
                    SQL = SQL & kR & "H11503 = " & Val(様式21HF42WK(15, r))
                    kR = ","
                    SQL = SQL & kR & "H11504 = " & Val(様式21HF42WK(16, r))
                    kR = ","
                    SQL = SQL & kR & "H11505 = " & Val(様式21HF42WK(17, r))
                    kR = ","
                    SQL = SQL & kR & "H11506 = " & Val(様式21HF42WK(18, r))
                    kR = ","
                    SQL = SQL & kR & "H11507 = " & Val(様式21HF42WK(19, r))
                    kR = ","
                    SQL = SQL & kR & "H11508 = " & Val(様式21HF42WK(20, r))
                    kR = ","
                    SQL = SQL & kR & "H11509 = " & Val(様式21HF42WK(21, r))
                    kR = ","
                    SQL = SQL & kR & "H11801 = " & Val(様式21HF42WK(22, r))
                    kR = ","
                    SQL = SQL & kR & "H11802 = " & Val(様式21HF42WK(23, r))
                    kR = ","
                    SQL = SQL & kR & "H11803 = " & Val(様式21HF42WK(24, r))
                    kR = ","
                    SQL = SQL & kR & "H11804 = " & Val(様式21HF42WK(25, r))
                    kR = ","
                    SQL = SQL & kR & "H11805 = " & Val(様式21HF42WK(26, r))
                    kR = ","
                    SQL = SQL & kR & "H11806 = " & Val(様式21HF42WK(27, r))
                    kR = ","
                    SQL = SQL & kR & "H11807 = " & Val(様式21HF42WK(28, r))
                    kR = ","
                    SQL = SQL & kR & "H11808 = " & Val(様式21HF42WK(29, r))
                    kR = ","
                    SQL = SQL & kR & "H11809 = " & Val(様式21HF42WK(30, r))
                    kR = ","
                    ' After H11809 from slot 30 the mapping jumps to slot 58, so slots 31 to 57
                    ' are not written to this table. From here, consecutive groups of seven slots
                    ' (58 to 64, 65 to 71, and so on up to 127) map in order to H131xx through
                    ' H140xx.
                    SQL = SQL & kR & "H13101 = " & Val(様式21HF42WK(58, r))
                    kR = ","
                    SQL = SQL & kR & "H13102 = " & Val(様式21HF42WK(59, r))
                    kR = ","
                    SQL = SQL & kR & "H13103 = " & Val(様式21HF42WK(60, r))
                    kR = ","
                    SQL = SQL & kR & "H13104 = " & Val(様式21HF42WK(61, r))
                    kR = ","
                    SQL = SQL & kR & "H13105 = " & Val(様式21HF42WK(62, r))
                    kR = ","
                    SQL = SQL & kR & "H13106 = " & Val(様式21HF42WK(63, r))
                    kR = ","
                    SQL = SQL & kR & "H13107 = " & Val(様式21HF42WK(64, r))
                    kR = ","
                    SQL = SQL & kR & "H13201 = " & Val(様式21HF42WK(65, r))
                    kR = ","
                    SQL = SQL & kR & "H13202 = " & Val(様式21HF42WK(66, r))
                    kR = ","
                    SQL = SQL & kR & "H13203 = " & Val(様式21HF42WK(67, r))
                    kR = ","
                    SQL = SQL & kR & "H13204 = " & Val(様式21HF42WK(68, r))
                    kR = ","
                    SQL = SQL & kR & "H13205 = " & Val(様式21HF42WK(69, r))
                    kR = ","
                    SQL = SQL & kR & "H13206 = " & Val(様式21HF42WK(70, r))
                    kR = ","
                    SQL = SQL & kR & "H13207 = " & Val(様式21HF42WK(71, r))
                    kR = ","
                    SQL = SQL & kR & "H13301 = " & Val(様式21HF42WK(72, r))
                    kR = ","
                    SQL = SQL & kR & "H13302 = " & Val(様式21HF42WK(73, r))
                    kR = ","
                    SQL = SQL & kR & "H13303 = " & Val(様式21HF42WK(74, r))
                    kR = ","
                    SQL = SQL & kR & "H13304 = " & Val(様式21HF42WK(75, r))
                    kR = ","
                    SQL = SQL & kR & "H13305 = " & Val(様式21HF42WK(76, r))
                    kR = ","
                    SQL = SQL & kR & "H13306 = " & Val(様式21HF42WK(77, r))
                    kR = ","
                    SQL = SQL & kR & "H13307 = " & Val(様式21HF42WK(78, r))
                    kR = ","
                    SQL = SQL & kR & "H13401 = " & Val(様式21HF42WK(79, r))
                    kR = ","
                    SQL = SQL & kR & "H13402 = " & Val(様式21HF42WK(80, r))
                    kR = ","
                    SQL = SQL & kR & "H13403 = " & Val(様式21HF42WK(81, r))
                    kR = ","
                    SQL = SQL & kR & "H13404 = " & Val(様式21HF42WK(82, r))
                    kR = ","
                    SQL = SQL & kR & "H13405 = " & Val(様式21HF42WK(83, r))
                    kR = ","
                    SQL = SQL & kR & "H13406 = " & Val(様式21HF42WK(84, r))
                    kR = ","
                    SQL = SQL & kR & "H13407 = " & Val(様式21HF42WK(85, r))
                    kR = ","
                    SQL = SQL & kR & "H13501 = " & Val(様式21HF42WK(86, r))
                    kR = ","
                    SQL = SQL & kR & "H13502 = " & Val(様式21HF42WK(87, r))
                    kR = ","
                    SQL = SQL & kR & "H13503 = " & Val(様式21HF42WK(88, r))
                    kR = ","
                    SQL = SQL & kR & "H13504 = " & Val(様式21HF42WK(89, r))
                    kR = ","
                    SQL = SQL & kR & "H13505 = " & Val(様式21HF42WK(90, r))
                    kR = ","
                    SQL = SQL & kR & "H13506 = " & Val(様式21HF42WK(91, r))
                    kR = ","
                    SQL = SQL & kR & "H13507 = " & Val(様式21HF42WK(92, r))
                    kR = ","
                    SQL = SQL & kR & "H13601 = " & Val(様式21HF42WK(93, r))
                    kR = ","
                    SQL = SQL & kR & "H13602 = " & Val(様式21HF42WK(94, r))
                    kR = ","
                    SQL = SQL & kR & "H13603 = " & Val(様式21HF42WK(95, r))
                    kR = ","
                    SQL = SQL & kR & "H13604 = " & Val(様式21HF42WK(96, r))
                    kR = ","
                    SQL = SQL & kR & "H13605 = " & Val(様式21HF42WK(97, r))
                    kR = ","
                    SQL = SQL & kR & "H13606 = " & Val(様式21HF42WK(98, r))
                    kR = ","
                    SQL = SQL & kR & "H13607 = " & Val(様式21HF42WK(99, r))
                    kR = ","
                    SQL = SQL & kR & "H13701 = " & Val(様式21HF42WK(100, r))
                    kR = ","
                    SQL = SQL & kR & "H13702 = " & Val(様式21HF42WK(101, r))
                    kR = ","
                    SQL = SQL & kR & "H13703 = " & Val(様式21HF42WK(102, r))
                    kR = ","
                    SQL = SQL & kR & "H13704 = " & Val(様式21HF42WK(103, r))
                    kR = ","
                    SQL = SQL & kR & "H13705 = " & Val(様式21HF42WK(104, r))
                    kR = ","
                    SQL = SQL & kR & "H13706 = " & Val(様式21HF42WK(105, r))
                    kR = ","
                    SQL = SQL & kR & "H13707 = " & Val(様式21HF42WK(106, r))
                    kR = ","
                    SQL = SQL & kR & "H13801 = " & Val(様式21HF42WK(107, r))
                    kR = ","
                    SQL = SQL & kR & "H13802 = " & Val(様式21HF42WK(108, r))
                    kR = ","
                    SQL = SQL & kR & "H13803 = " & Val(様式21HF42WK(109, r))
                    kR = ","
                    SQL = SQL & kR & "H13804 = " & Val(様式21HF42WK(110, r))
                    kR = ","
                    SQL = SQL & kR & "H13805 = " & Val(様式21HF42WK(111, r))
                    kR = ","
                    SQL = SQL & kR & "H13806 = " & Val(様式21HF42WK(112, r))
                    kR = ","
                    SQL = SQL & kR & "H13807 = " & Val(様式21HF42WK(113, r))
                    kR = ","
                    SQL = SQL & kR & "H13901 = " & Val(様式21HF42WK(114, r))
                    kR = ","
                    SQL = SQL & kR & "H13902 = " & Val(様式21HF42WK(115, r))
                    kR = ","
                    SQL = SQL & kR & "H13903 = " & Val(様式21HF42WK(116, r))
                    kR = ","
                    SQL = SQL & kR & "H13904 = " & Val(様式21HF42WK(117, r))
                    kR = ","
                    SQL = SQL & kR & "H13905 = " & Val(様式21HF42WK(118, r))
                    kR = ","
                    SQL = SQL & kR & "H13906 = " & Val(様式21HF42WK(119, r))
                    kR = ","
                    SQL = SQL & kR & "H13907 = " & Val(様式21HF42WK(120, r))
                    kR = ","
                    SQL = SQL & kR & "H14001 = " & Val(様式21HF42WK(121, r))
                    kR = ","
                    SQL = SQL & kR & "H14002 = " & Val(様式21HF42WK(122, r))
                    kR = ","
                    SQL = SQL & kR & "H14003 = " & Val(様式21HF42WK(123, r))
                    kR = ","
                    SQL = SQL & kR & "H14004 = " & Val(様式21HF42WK(124, r))
                    kR = ","
                    SQL = SQL & kR & "H14005 = " & Val(様式21HF42WK(125, r))
                    kR = ","
                    SQL = SQL & kR & "H14006 = " & Val(様式21HF42WK(126, r))
                    kR = ","
                    SQL = SQL & kR & "H14007 = " & Val(様式21HF42WK(127, r))
                    kR = ","
                    ' Slots 128 to 197 are not read by this statement; H152xx, H155xx and H158xx
                    ' take slots 198 to 218, seven slots per group.
                    SQL = SQL & kR & "H15201 = " & Val(様式21HF42WK(198, r))
                    kR = ","
                    SQL = SQL & kR & "H15202 = " & Val(様式21HF42WK(199, r))
                    kR = ","
                    SQL = SQL & kR & "H15203 = " & Val(様式21HF42WK(200, r))
                    kR = ","
                    SQL = SQL & kR & "H15204 = " & Val(様式21HF42WK(201, r))
                    kR = ","
                    SQL = SQL & kR & "H15205 = " & Val(様式21HF42WK(202, r))
                    kR = ","
                    SQL = SQL & kR & "H15206 = " & Val(様式21HF42WK(203, r))
                    kR = ","
                    SQL = SQL & kR & "H15207 = " & Val(様式21HF42WK(204, r))
                    kR = ","
                    SQL = SQL & kR & "H15501 = " & Val(様式21HF42WK(205, r))
                    kR = ","
                    SQL = SQL & kR & "H15502 = " & Val(様式21HF42WK(206, r))
                    kR = ","
                    SQL = SQL & kR & "H15503 = " & Val(様式21HF42WK(207, r))
                    kR = ","
                    SQL = SQL & kR & "H15504 = " & Val(様式21HF42WK(208, r))
                    kR = ","
                    SQL = SQL & kR & "H15505 = " & Val(様式21HF42WK(209, r))
                    kR = ","
                    SQL = SQL & kR & "H15506 = " & Val(様式21HF42WK(210, r))
                    kR = ","
                    SQL = SQL & kR & "H15507 = " & Val(様式21HF42WK(211, r))
                    kR = ","
                    SQL = SQL & kR & "H15801 = " & Val(様式21HF42WK(212, r))
                    kR = ","
                    SQL = SQL & kR & "H15802 = " & Val(様式21HF42WK(213, r))
                    kR = ","
                    SQL = SQL & kR & "H15803 = " & Val(様式21HF42WK(214, r))
                    kR = ","
                    SQL = SQL & kR & "H15804 = " & Val(様式21HF42WK(215, r))
                    kR = ","
                    SQL = SQL & kR & "H15805 = " & Val(様式21HF42WK(216, r))
                    kR = ","
                    SQL = SQL & kR & "H15806 = " & Val(様式21HF42WK(217, r))
                    kR = ","
                    SQL = SQL & kR & "H15807 = " & Val(様式21HF42WK(218, r))
                    kR = ","
                    SQL = SQL & kR & "H112I = " & Val(様式21HF42WK(240, r))
                    kR = ","
                    SQL = SQL & kR & "H115I = " & Val(様式21HF42WK(241, r))
                    kR = ","
                    SQL = SQL & kR & "H118I = " & Val(様式21HF42WK(242, r))
                    kR = ","
                    SQL = SQL & kR & "H131I = " & Val(様式21HF42WK(246, r))
                    kR = ","
                    SQL = SQL & kR & "H132I = " & Val(様式21HF42WK(247, r))
                    kR = ","
                    SQL = SQL & kR & "H133I = " & Val(様式21HF42WK(248, r))
                    kR = ","
                    SQL = SQL & kR & "H134I = " & Val(様式21HF42WK(249, r))
                    kR = ","
                    SQL = SQL & kR & "H135I = " & Val(様式21HF42WK(250, r))
                    kR = ","
                    SQL = SQL & kR & "H136I = " & Val(様式21HF42WK(251, r))
                    kR = ","
                    SQL = SQL & kR & "H137I = " & Val(様式21HF42WK(252, r))
                    kR = ","
                    SQL = SQL & kR & "H138I = " & Val(様式21HF42WK(253, r))
                    kR = ","
                    SQL = SQL & kR & "H139I = " & Val(様式21HF42WK(254, r))
                    kR = ","
                    SQL = SQL & kR & "H140I = " & Val(様式21HF42WK(255, r))
                    kR = ","
                    SQL = SQL & kR & "H152I = " & Val(様式21HF42WK(266, r))
                    kR = ","
                    SQL = SQL & kR & "H155I = " & Val(様式21HF42WK(267, r))
                    kR = ","
                    SQL = SQL & kR & "H158I = " & Val(様式21HF42WK(268, r))
                    ' The comma left in kR after the last column is never appended, so the SET
                    ' list ends without a trailing comma before WHERE.
                    kR = ","

                    ' A leading space is needed here because the last value was appended with no
                    ' space after it.
                    SQL = SQL & " WHERE "
                    ' The year is matched as the raw pﾈﾝﾄﾞ string with single quotes doubled, not
                    ' in the yyyyMMdd form used for the CONTL check, so the two tables are looked
                    ' up with different forms of the same input.
                    SQL = SQL & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' The same Val of slots 1 and 2 used in the CONTL filter picks the target row,
                    ' so the check and the update address the same pair of numbers.
                    SQL = SQL & " AND 都道府県番号 = " & Val(様式21HF42WK(1, r))
                    SQL = SQL & " AND 保険者番号 = " & Val(様式21HF42WK(2, r))
                    ' The statement runs once per qualifying record. Its integer result goes into
                    ' RC and does not affect the return value, so an UPDATE that matches no row
                    ' goes unnoticed here.
                    Dim RC As Integer = DBC.ExecuteSql5(SQL)

                End If

            Next

            ' Set only after the loop ends, either by running out of records or by stopping at the
            ' first blank one.
            RTN = True

        Catch ex As Exception
            ' Any failure, including a Date.Parse error on pﾈﾝﾄﾞ or an error from DBC.ExecuteSql5,
            ' is rethrown with the method name prefixed and the original kept as InnerException.
            ' Records updated before the failure are not revisited here.
            Throw New Exception("基021F42国入 " & ex.Message, ex)
        End Try

        ' Reached only without an exception: False when the work array was Nothing, otherwise
        ' True.
        Return RTN

    End Function

End Class
