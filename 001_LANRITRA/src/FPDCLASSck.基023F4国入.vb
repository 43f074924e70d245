' Writes rows from the two-dimensional work array 様式23HF04WK back to the 様式23HF04 table as one
' UPDATE per row. The array's second dimension selects the row and the first selects the field.
' For each row, a check through ワーク参照2 on the CONTL table, together with the row's own flag,
' decides whether that row is written. The UPDATE statement is assembled as SQL text and handed to
' DBC.ExecuteSql5. The array must be filled before this runs, and pﾈﾝﾄﾞ must be a string that
' Date.Parse accepts.
Partial Public Class FPDCLASSck

    Public Function 基023F4国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基023F4国入 = False
        Try
            ' When no work array has been loaded, nothing is written and the caller gets False.
            ' This is the only path that returns False.
            If 様式23HF04WK Is Nothing Then Return 基023F4国入
            Dim S As String = ""
            ' GetLength(1) gives the number of rows. Rows are scanned from index 0 and the scan
            ' stops at the first blank row, so rows after a gap are never reached.
            For II As Integer = 0 To 様式23HF04WK.GetLength(1) - 1
                ' A row with no field 0 marks the end of the used rows.
                If 様式23HF04WK(0, II) Is Nothing Then
                    Exit For
                End If
                ' An empty field 1 also ends the scan. Field 1 supplies the TCD value in the check
                ' below and 都道府県番号 in the WHERE clause, so a row without it cannot be matched.
                If 様式23HF04WK(1, II) = "" Then
                    Exit For
                End If
                Dim キー As String = 様式23HF04WK(0, II)
                Dim ComSTR As String
                ' The filter passed to ワーク参照2 holds the year re-formatted by Date.Parse, for
                ' example "2023/04/01" becomes "20230401", plus TCD and HCD from fields 1 and 2
                ' passed through Val. A row is written only when that call returns 1 and field 3
                ' equals 1. Because the operator is And rather than AndAlso, ワーク参照2 runs for every
                ' scanned row, even when field 3 is not 1. A year string that Date.Parse rejects
                ' throws here and ends the whole run through the Catch block.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式23HF04WK(1, II)) & " AND HCD=" & Val(様式23HF04WK(2, II)), 0) = 1 And 様式23HF04WK(3, II) = 1 Then

                    ' ComSTR is the separator placed in front of each SET item. It is empty before
                    ' the first column and a comma after it, so the list comes out as "H01001 =
                    ' '…',H01002 = '…',…" with no leading comma.
                    ComSTR = ""
                    ComSTR = ""
                    S = ""
                    S &= "UPDATE 様式23HF04"
                    S &= "   SET "
                    ' Fields 4 to 12 fill the nine text columns H01001 to H01009 as quoted
                    ' literals. Each embedded single quote is doubled, so a value such as O'Neil
                    ' is sent as 'O''Neil'.
                    S &= ComSTR & "H01001 = '" & Replace(様式23HF04WK(4, II), "'", "''") & "'"
                    ComSTR = ","
                    S &= ComSTR & "H01002 = '" & Replace(様式23HF04WK(5, II), "'", "''") & "'"
                    ComSTR = ","
                    S &= ComSTR & "H01003 = '" & Replace(様式23HF04WK(6, II), "'", "''") & "'"
                    ComSTR = ","
                    S &= ComSTR & "H01004 = '" & Replace(様式23HF04WK(7, II), "'", "''") & "'"
                    ComSTR = ","
                    S &= ComSTR & "H01005 = '" & Replace(様式23HF04WK(8, II), "'", "''") & "'"
                    ComSTR = ","
                    S &= ComSTR & "H01006 = '" & Replace(様式23HF04WK(9, II), "'", "''") & "'"
                    ComSTR = ","
                    S &= ComSTR & "H01007 = '" & Replace(様式23HF04WK(10, II), "'", "''") & "'"
                    ComSTR = ","
                    S &= ComSTR & "H01008 = '" & Replace(様式23HF04WK(11, II), "'", "''") & "'"
                    ComSTR = ","
                    S &= ComSTR & "H01009 = '" & Replace(様式23HF04WK(12, II), "'", "''") & "'"
                    ComSTR = ","
                    ' Fields 13 to 102 fill the 90 numeric columns H09101 to H10009, in blocks of
                    ' nine per column prefix. Each value goes through Val, which keeps the leading
                    ' numeric part and gives 0 when there is none. For example, "12abc" is written
                    ' as 12 and "" is written as 0.
                    S &= ComSTR & "H09101 = " & Val(様式23HF04WK(13, II))
                    ComSTR = ","
                    S &= ComSTR & "H09102 = " & Val(様式23HF04WK(14, II))
                    ComSTR = ","
                    S &= ComSTR & "H09103 = " & Val(様式23HF04WK(15, II))
                    ComSTR = ","
                    S &= ComSTR & "H09104 = " & Val(様式23HF04WK(16, II))
                    ComSTR = ","
                    S &= ComSTR & "H09105 = " & Val(様式23HF04WK(17, II))
                    ComSTR = ","
                    S &= ComSTR & "H09106 = " & Val(様式23HF04WK(18, II))
                    ComSTR = ","
                    S &= ComSTR & "H09107 = " & Val(様式23HF04WK(19, II))
                    ComSTR = ","
                    S &= ComSTR & "H09108 = " & Val(様式23HF04WK(20, II))
                    ComSTR = ","
                    S &= ComSTR & "H09109 = " & Val(様式23HF04WK(21, II))
                    ComSTR = ","
                    S &= ComSTR & "H09201 = " & Val(様式23HF04WK(22, II))
                    ComSTR = ","
                    S &= ComSTR & "H09202 = " & Val(様式23HF04WK(23, II))
                    ComSTR = ","
                    S &= ComSTR & "H09203 = " & Val(様式23HF04WK(24, II))
                    ComSTR = ","
                    S &= ComSTR & "H09204 = " & Val(様式23HF04WK(25, II))
                    ComSTR = ","
                    S &= ComSTR & "H09205 = " & Val(様式23HF04WK(26, II))
                    ComSTR = ","
                    S &= ComSTR & "H09206 = " & Val(様式23HF04WK(27, II))
                    ComSTR = ","
                    S &= ComSTR & "H09207 = " & Val(様式23HF04WK(28, II))
                    ComSTR = ","
                    S &= ComSTR & "H09208 = " & Val(様式23HF04WK(29, II))
                    ComSTR = ","
                    S &= ComSTR & "H09209 = " & Val(様式23HF04WK(30, II))
                    ComSTR = ","
                    S &= ComSTR & "H09301 = " & Val(様式23HF04WK(31, II))
                    ComSTR = ","
                    S &= ComSTR & "H09302 = " & Val(様式23HF04WK(32, II))
                    ComSTR = ","
                    S &= ComSTR & "H09303 = " & Val(様式23HF04WK(33, II))
                    ComSTR = ","
                    S &= ComSTR & "H09304 = " & Val(様式23HF04WK(34, II))
                    ComSTR = ","
                    S &= ComSTR & "H09305 = " & Val(様式23HF04WK(35, II))
                    ComSTR = ","
                    S &= ComSTR & "H09306 = " & Val(様式23HF04WK(36, II))
                    ComSTR = ","
                    S &= ComSTR & "H09307 = " & Val(様式23HF04WK(37, II))
                    ComSTR = ","
                    S &= ComSTR & "H09308 = " & Val(様式23HF04WK(38, II))
                    ComSTR = ","
                    S &= ComSTR & "H09309 = " & Val(様式23HF04WK(39, II))
                    ComSTR = ","
                    S &= ComSTR & "H09401 = " & Val(様式23HF04WK(40, II))
                    ComSTR = ","
                    S &= ComSTR & "H09402 = " & Val(様式23HF04WK(41, II))
                    ComSTR = ","
                    S &= ComSTR & "H09403 = " & Val(様式23HF04WK(42, II))
                    ComSTR = ","
                    S &= ComSTR & "H09404 = " & Val(様式23HF04WK(43, II))
                    ComSTR = ","
                    S &= ComSTR & "H09405 = " & Val(様式23HF04WK(44, II))
                    ComSTR = ","
                    S &= ComSTR & "H09406 = " & Val(様式23HF04WK(45, II))
                    ComSTR = ","
                    S &= ComSTR & "H09407 = " & Val(様式23HF04WK(46, II))
                    ComSTR = ","
                    S &= ComSTR & "H09408 = " & Val(様式23HF04WK(47, II))
                    ComSTR = ","
                    S &= ComSTR & "H09409 = " & Val(様式23HF04WK(48, II))
                    ComSTR = ","
                    S &= ComSTR & "H09501 = " & Val(様式23HF04WK(49, II))
                    ComSTR = ","
                    S &= ComSTR & "H09502 = " & Val(様式23HF04WK(50, II))
                    ComSTR = ","
                    S &= ComSTR & "H09503 = " & Val(様式23HF04WK(51, II))
                    ComSTR = ","
                    S &= ComSTR & "H09504 = " & Val(様式23HF04WK(52, II))
                    ComSTR = ","
                    S &= ComSTR & "H09505 = " & Val(様式23HF04WK(53, II))
                    ComSTR = ","
                    S &= ComSTR & "H09506 = " & Val(様式23HF04WK(54, II))
                    ComSTR = ","
                    S &= ComSTR & "H09507 = " & Val(様式23HF04WK(55, II))
                    ComSTR = ","
                    S &= ComSTR & "H09508 = " & Val(様式23HF04WK(56, II))
                    ComSTR = ","
                    S &= ComSTR & "H09509 = " & Val(様式23HF04WK(57, II))
                    ComSTR = ","
                    S &= ComSTR & "H09601 = " & Val(様式23HF04WK(58, II))
                    ComSTR = ","
                    S &= ComSTR & "H09602 = " & Val(様式23HF04WK(59, II))
                    ComSTR = ","
                    S &= ComSTR & "H09603 = " & Val(様式23HF04WK(60, II))
                    ComSTR = ","
                    S &= ComSTR & "H09604 = " & Val(様式23HF04WK(61, II))
                    ComSTR = ","
                    S &= ComSTR & "H09605 = " & Val(様式23HF04WK(62, II))
                    ComSTR = ","
                    S &= ComSTR & "H09606 = " & Val(様式23HF04WK(63, II))
                    ComSTR = ","
                    S &= ComSTR & "H09607 = " & Val(様式23HF04WK(64, II))
                    ComSTR = ","
                    S &= ComSTR & "H09608 = " & Val(様式23HF04WK(65, II))
                    ComSTR = ","
                    S &= ComSTR & "H09609 = " & Val(様式23HF04WK(66, II))
                    ComSTR = ","
                    S &= ComSTR & "H09701 = " & Val(様式23HF04WK(67, II))
                    ComSTR = ","
                    S &= ComSTR & "H09702 = " & Val(様式23HF04WK(68, II))
                    ComSTR = ","
                    S &= ComSTR & "H09703 = " & Val(様式23HF04WK(69, II))
                    ComSTR = ","
                    S &= ComSTR & "H09704 = " & Val(様式23HF04WK(70, II))
                    ComSTR = ","
                    S &= ComSTR & "H09705 = " & Val(様式23HF04WK(71, II))
                    ComSTR = ","
                    S &= ComSTR & "H09706 = " & Val(様式23HF04WK(72, II))
                    ComSTR = ","
                    S &= ComSTR & "H09707 = " & Val(様式23HF04WK(73, II))
                    ComSTR = ","
                    S &= ComSTR & "H09708 = " & Val(様式23HF04WK(74, II))
                    ComSTR = ","
                    S &= ComSTR & "H09709 = " & Val(様式23HF04WK(75, II))
                    ComSTR = ","
                    S &= ComSTR & "H09801 = " & Val(様式23HF04WK(76, II))
                    ComSTR = ","
                    S &= ComSTR & "H09802 = " & Val(様式23HF04WK(77, II))
                    ComSTR = ","
                    S &= ComSTR & "H09803 = " & Val(様式23HF04WK(78, II))
                    ComSTR = ","
                    S &= ComSTR & "H09804 = " & Val(様式23HF04WK(79, II))
                    ComSTR = ","
                    S &= ComSTR & "H09805 = " & Val(様式23HF04WK(80, II))
                    ComSTR = ","
                    S &= ComSTR & "H09806 = " & Val(様式23HF04WK(81, II))
                    ComSTR = ","
                    S &= ComSTR & "H09807 = " & Val(様式23HF04WK(82, II))
                    ComSTR = ","
                    S &= ComSTR & "H09808 = " & Val(様式23HF04WK(83, II))
                    ComSTR = ","
                    S &= ComSTR & "H09809 = " & Val(様式23HF04WK(84, II))
                    ComSTR = ","
                    S &= ComSTR & "H09901 = " & Val(様式23HF04WK(85, II))
                    ComSTR = ","
                    S &= ComSTR & "H09902 = " & Val(様式23HF04WK(86, II))
                    ComSTR = ","
                    S &= ComSTR & "H09903 = " & Val(様式23HF04WK(87, II))
                    ComSTR = ","
                    S &= ComSTR & "H09904 = " & Val(様式23HF04WK(88, II))
                    ComSTR = ","
                    S &= ComSTR & "H09905 = " & Val(様式23HF04WK(89, II))
                    ComSTR = ","
                    S &= ComSTR & "H09906 = " & Val(様式23HF04WK(90, II))
                    ComSTR = ","
                    S &= ComSTR & "H09907 = " & Val(様式23HF04WK(91, II))
                    ComSTR = ","
                    S &= ComSTR & "H09908 = " & Val(様式23HF04WK(92, II))
                    ComSTR = ","
                    S &= ComSTR & "H09909 = " & Val(様式23HF04WK(93, II))
                    ComSTR = ","
                    S &= ComSTR & "H10001 = " & Val(様式23HF04WK(94, II))
                    ComSTR = ","
                    S &= ComSTR & "H10002 = " & Val(様式23HF04WK(95, II))
                    ComSTR = ","
                    S &= ComSTR & "H10003 = " & Val(様式23HF04WK(96, II))
                    ComSTR = ","
                    S &= ComSTR & "H10004 = " & Val(様式23HF04WK(97, II))
                    ComSTR = ","
                    S &= ComSTR & "H10005 = " & Val(様式23HF04WK(98, II))
                    ComSTR = ","
                    S &= ComSTR & "H10006 = " & Val(様式23HF04WK(99, II))
                    ComSTR = ","
                    S &= ComSTR & "H10007 = " & Val(様式23HF04WK(100, II))
                    ComSTR = ","
                    S &= ComSTR & "H10008 = " & Val(様式23HF04WK(101, II))
                    ComSTR = ","
                    S &= ComSTR & "H10009 = " & Val(様式23HF04WK(102, II))
                    ComSTR = ","
                    ' The ten columns H091I to H100I take fields 193 to 202, one per block prefix
                    ' from 091 to 100. Fields 103 to 192 are not read by this statement.
                    S &= ComSTR & "H091I = " & Val(様式23HF04WK(193, II))
                    ComSTR = ","
                    S &= ComSTR & "H092I = " & Val(様式23HF04WK(194, II))
                    ComSTR = ","
                    S &= ComSTR & "H093I = " & Val(様式23HF04WK(195, II))
                    ComSTR = ","
                    S &= ComSTR & "H094I = " & Val(様式23HF04WK(196, II))
                    ComSTR = ","
                    S &= ComSTR & "H095I = " & Val(様式23HF04WK(197, II))
                    ComSTR = ","
                    S &= ComSTR & "H096I = " & Val(様式23HF04WK(198, II))
                    ComSTR = ","
                    S &= ComSTR & "H097I = " & Val(様式23HF04WK(199, II))
                    ComSTR = ","
                    S &= ComSTR & "H098I = " & Val(様式23HF04WK(200, II))
                    ComSTR = ","
                    S &= ComSTR & "H099I = " & Val(様式23HF04WK(201, II))
                    ComSTR = ","
                    S &= ComSTR & "H100I = " & Val(様式23HF04WK(202, II))
                    ComSTR = ","
                    ' WHERE follows the last SET item directly, and that item's value does not end
                    ' with a comma. The comma assigned to ComSTR just above is never added to the
                    ' text.
                    S &= " WHERE "
                    ' Here 年度 is compared with pﾈﾝﾄﾞ exactly as passed in, with quotes doubled.
                    ' This differs from the yyyyMMdd form used in the CONTL filter, so the two
                    ' lookups see the year in different formats.
                    S &= "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    ' The key columns take the same Val-converted fields 1 and 2 as TCD and HCD in
                    ' the CONTL check. The row that is updated is therefore the one whose CONTL
                    ' entry was just checked.
                    S &= " AND 都道府県番号 = " & Val(様式23HF04WK(1, II)) & ""
                    S &= " AND 保険者番号 = " & Val(様式23HF04WK(2, II)) & ""
                    ' Each qualifying row is sent as its own statement while the loop runs. A
                    ' failure on a later row therefore comes after the earlier rows' statements
                    ' have already been issued.
                    Dim 件数 As Integer = DBC.ExecuteSql5(S)
                End If
            Next
            ' Reached after the scan ends, whether it stopped at a blank row or at the end of the
            ' array. True is returned even when no row passed the check and nothing was updated.
            Return True
        Catch ex As Exception
            ' The exception is rethrown with the function name in front of the original message,
            ' and the original is kept as the inner exception. Callers therefore see failures from
            ' Date.Parse, ワーク参照2 or ExecuteSql5 as exceptions, not as a False result.
            Throw New Exception("基023F4国入 " & ex.Message, ex)
        End Try
    End Function

End Class
