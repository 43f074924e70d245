' Writes records from the two-dimensional work array 様式22HF4WK back to table 様式22HF4N, one SQL
' UPDATE per qualifying record, for the year passed in. The array's second dimension indexes
' records and its first indexes fields. Fields 0 and 1 must be filled for a record to count,
' fields 1 and 2 identify the row, field 3 selects the record, and later fields supply column
' values. Each record is first checked against CONTL through ワーク参照2, then its UPDATE text is
' concatenated and handed to DBC.ExecuteSql5. The array must be filled before the call; if it is
' Nothing, nothing is written.
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns False when the work array is Nothing, and True once every record up to the first
    ''' blank one has been handled. Any error is rethrown rather than returned as False. pﾈﾝﾄﾞ must
    ''' be text DateTime.Parse accepts, because it is parsed for the CONTL check. It is also used as
    ''' given, quote-escaped, as the 年度 value in the WHERE clause, so the two lookups use different
    ''' forms of the same input.
    ''' </summary>
    Public Function 基022F4続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基022F4続国入 = False

        Try
            ' A missing work array is not an error: the method reports False without touching the
            ' database. An allocated array with zero records skips the loop and reports True.
            If 様式22HF4WK Is Nothing Then
                基022F4続国入 = False
                Exit Function
            End If

            Dim strSQL As String = ""
            Dim pKbn As String

            ' Receives the return of each ExecuteSql5 call; it is overwritten for every record and
            ' the loop goes on whatever value comes back.
            Dim intCHK As Integer = 0
            ' Records run along the second dimension, so GetLength(1) is the record capacity; the
            ' array may hold fewer filled records than that, hence the early exit below.
            For rec As Integer = 0 To 様式22HF4WK.GetLength(1) - 1

                ' The first record with no field 0 or an empty field 1 ends the whole scan, so
                ' records after a gap are never written even if filled. Because OrElse
                ' short-circuits, field 1 is read only when field 0 is present.
                If 様式22HF4WK(0, rec) Is Nothing OrElse 様式22HF4WK(1, rec) = "" Then
                    Exit For
                Else

                    Dim ss As String = 様式22HF4WK(0, rec)

                    ' A record is updated only when both tests hold: ワーク参照2 must return 1 for the
                    ' CONTL lookup keyed by the year formatted as yyyyMMdd plus TCD and HCD from
                    ' fields 1 and 2, and field 3 must equal 2. Because And does not
                    ' short-circuit, the lookup runs for every record even when field 3 rules it
                    ' out. Val turns the key fields into numbers, so "013" is sent as 13 and a
                    ' non-numeric value as 0.
                    If ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式22HF4WK(1, rec)) & " AND HCD=" & Val(様式22HF4WK(2, rec)), 0) = 1 And 様式22HF4WK(3, rec) = 2 Then

                        ' pKbn is the separator placed before each SET item: empty for the first
                        ' so the list does not open with a comma, then a comma for every later
                        ' item.
                        pKbn = ""
                        pKbn = ""

                        ' The statement is rebuilt from empty for each record, so nothing carries
                        ' over from the previous one.
                        strSQL = ""
                        strSQL = strSQL & "UPDATE 様式22HF4N"
                        strSQL = strSQL & "   SET "
                        ' Columns H01001 to H01009 take fields 4 to 12 as quoted text. Each
                        ' embedded single quote is doubled, so a value such as it's becomes
                        ' 'it''s' inside the statement.
                        strSQL = strSQL & pKbn & "H01001 = '" & Replace(様式22HF4WK(4, rec), "'", "''") & "'"
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H01002 = '" & Replace(様式22HF4WK(5, rec), "'", "''") & "'"
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H01003 = '" & Replace(様式22HF4WK(6, rec), "'", "''") & "'"
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H01004 = '" & Replace(様式22HF4WK(7, rec), "'", "''") & "'"
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H01005 = '" & Replace(様式22HF4WK(8, rec), "'", "''") & "'"
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H01006 = '" & Replace(様式22HF4WK(9, rec), "'", "''") & "'"
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H01007 = '" & Replace(様式22HF4WK(10, rec), "'", "''") & "'"
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H01008 = '" & Replace(様式22HF4WK(11, rec), "'", "''") & "'"
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H01009 = '" & Replace(様式22HF4WK(12, rec), "'", "''") & "'"
                        pKbn = ","
                        ' Columns H09101 to H10009 take fields 13 to 102 in order as unquoted
                        ' numbers, and Val reads the leading number of the text: "12abc" becomes
                        ' 12 and an empty field 0. A name is H, a group from 091 to 100, then an
                        ' item from 01 to 09. Its field is 13 + 9 × (group − 91) + (item − 1); for
                        ' H09503 that is 13 + 36 + 2 = 51.
                        strSQL = strSQL & pKbn & "H09101 = " & Val(様式22HF4WK(13, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09102 = " & Val(様式22HF4WK(14, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09103 = " & Val(様式22HF4WK(15, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09104 = " & Val(様式22HF4WK(16, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09105 = " & Val(様式22HF4WK(17, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09106 = " & Val(様式22HF4WK(18, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09107 = " & Val(様式22HF4WK(19, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09108 = " & Val(様式22HF4WK(20, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09109 = " & Val(様式22HF4WK(21, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09201 = " & Val(様式22HF4WK(22, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09202 = " & Val(様式22HF4WK(23, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09203 = " & Val(様式22HF4WK(24, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09204 = " & Val(様式22HF4WK(25, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09205 = " & Val(様式22HF4WK(26, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09206 = " & Val(様式22HF4WK(27, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09207 = " & Val(様式22HF4WK(28, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09208 = " & Val(様式22HF4WK(29, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09209 = " & Val(様式22HF4WK(30, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09301 = " & Val(様式22HF4WK(31, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09302 = " & Val(様式22HF4WK(32, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09303 = " & Val(様式22HF4WK(33, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09304 = " & Val(様式22HF4WK(34, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09305 = " & Val(様式22HF4WK(35, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09306 = " & Val(様式22HF4WK(36, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09307 = " & Val(様式22HF4WK(37, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09308 = " & Val(様式22HF4WK(38, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09309 = " & Val(様式22HF4WK(39, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09401 = " & Val(様式22HF4WK(40, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09402 = " & Val(様式22HF4WK(41, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09403 = " & Val(様式22HF4WK(42, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09404 = " & Val(様式22HF4WK(43, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09405 = " & Val(様式22HF4WK(44, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09406 = " & Val(様式22HF4WK(45, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09407 = " & Val(様式22HF4WK(46, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09408 = " & Val(様式22HF4WK(47, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09409 = " & Val(様式22HF4WK(48, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09501 = " & Val(様式22HF4WK(49, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09502 = " & Val(様式22HF4WK(50, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09503 = " & Val(様式22HF4WK(51, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09504 = " & Val(様式22HF4WK(52, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09505 = " & Val(様式22HF4WK(53, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09506 = " & Val(様式22HF4WK(54, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09507 = " & Val(様式22HF4WK(55, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09508 = " & Val(様式22HF4WK(56, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09509 = " & Val(様式22HF4WK(57, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09601 = " & Val(様式22HF4WK(58, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09602 = " & Val(様式22HF4WK(59, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09603 = " & Val(様式22HF4WK(60, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09604 = " & Val(様式22HF4WK(61, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09605 = " & Val(様式22HF4WK(62, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09606 = " & Val(様式22HF4WK(63, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09607 = " & Val(様式22HF4WK(64, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09608 = " & Val(様式22HF4WK(65, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09609 = " & Val(様式22HF4WK(66, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09701 = " & Val(様式22HF4WK(67, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09702 = " & Val(様式22HF4WK(68, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09703 = " & Val(様式22HF4WK(69, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09704 = " & Val(様式22HF4WK(70, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09705 = " & Val(様式22HF4WK(71, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09706 = " & Val(様式22HF4WK(72, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09707 = " & Val(様式22HF4WK(73, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09708 = " & Val(様式22HF4WK(74, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09709 = " & Val(様式22HF4WK(75, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09801 = " & Val(様式22HF4WK(76, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09802 = " & Val(様式22HF4WK(77, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09803 = " & Val(様式22HF4WK(78, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09804 = " & Val(様式22HF4WK(79, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09805 = " & Val(様式22HF4WK(80, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09806 = " & Val(様式22HF4WK(81, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09807 = " & Val(様式22HF4WK(82, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09808 = " & Val(様式22HF4WK(83, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09809 = " & Val(様式22HF4WK(84, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09901 = " & Val(様式22HF4WK(85, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09902 = " & Val(様式22HF4WK(86, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09903 = " & Val(様式22HF4WK(87, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09904 = " & Val(様式22HF4WK(88, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09905 = " & Val(様式22HF4WK(89, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09906 = " & Val(様式22HF4WK(90, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09907 = " & Val(様式22HF4WK(91, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09908 = " & Val(様式22HF4WK(92, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H09909 = " & Val(様式22HF4WK(93, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H10001 = " & Val(様式22HF4WK(94, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H10002 = " & Val(様式22HF4WK(95, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H10003 = " & Val(様式22HF4WK(96, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H10004 = " & Val(様式22HF4WK(97, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H10005 = " & Val(様式22HF4WK(98, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H10006 = " & Val(様式22HF4WK(99, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H10007 = " & Val(様式22HF4WK(100, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H10008 = " & Val(様式22HF4WK(101, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H10009 = " & Val(様式22HF4WK(102, rec))
                        pKbn = ","
                        ' The last ten columns, H091I to H100I, one per group, come from fields
                        ' 193 to 202 rather than from the fields right after 102. Group g maps to
                        ' field 193 + (g − 91), so H095I reads field 197.
                        strSQL = strSQL & pKbn & "H091I = " & Val(様式22HF4WK(193, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H092I = " & Val(様式22HF4WK(194, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H093I = " & Val(様式22HF4WK(195, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H094I = " & Val(様式22HF4WK(196, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H095I = " & Val(様式22HF4WK(197, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H096I = " & Val(様式22HF4WK(198, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H097I = " & Val(様式22HF4WK(199, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H098I = " & Val(様式22HF4WK(200, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H099I = " & Val(様式22HF4WK(201, rec))
                        pKbn = ","
                        strSQL = strSQL & pKbn & "H100I = " & Val(様式22HF4WK(202, rec))
                        pKbn = ","

                        ' The comma set in pKbn after the last column is never appended, so WHERE
                        ' follows the final value directly.
                        strSQL = strSQL & " WHERE "
                        ' 年度 is compared with pﾈﾝﾄﾞ exactly as passed, not with the yyyyMMdd form
                        ' used for CONTL, so a row matches only if its stored text equals the
                        ' caller's string.
                        strSQL = strSQL & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                        ' The row is keyed by the same fields 1 and 2 used as TCD and HCD in the
                        ' CONTL check, converted with Val the same way, so both lookups see
                        ' identical numbers.
                        strSQL = strSQL & " AND 都道府県番号 = " & Val(様式22HF4WK(1, rec))
                        strSQL = strSQL & " AND 保険者番号 = " & Val(様式22HF4WK(2, rec))

                        ' Each statement runs as soon as it is built, one record at a time, so an
                        ' exception on a later record comes after earlier updates have already
                        ' been sent.
                        intCHK = DBC.ExecuteSql5(strSQL)

                    End If

                End If

            Next rec

            基022F4続国入 = True

        Catch ex As Exception
            ' Wraps any failure, including a FormatException from DateTime.Parse or an error from
            ' ワーク参照2 or ExecuteSql5. The method name is put before the message and the original is
            ' kept as InnerException, so callers get an exception rather than a False return.
            Throw New Exception("基022F4続国入 " & ex.Message, ex)
        End Try

    End Function

End Class
