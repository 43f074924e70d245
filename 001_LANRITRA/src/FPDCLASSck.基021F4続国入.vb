' Writes the rows held in the shared two-dimensional array 様式21HF4WK back to table 様式21HF4N for
' one year, issuing one UPDATE per qualifying row. The array's second index selects the row and
' its first index selects the field. A row is written only when ワーク参照2 on CONTL returns 1 for that
' row's keys and the row's field 3 equals 2; other rows are skipped. The array must be filled
' before the call: when it is Nothing, the method returns False without touching the database, and
' any exception is rethrown with the method name prefixed.
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True once the loop ends, and False only when the work array is Nothing. pﾈﾝﾄﾞ is
    ''' used in two forms. For the CONTL lookup it goes through Date.Parse and is reformatted as
    ''' yyyyMMdd, so "2023/04/01" becomes NENDO='20230401'. In the UPDATE it is compared with 年度
    ''' exactly as passed. It must therefore parse as a date, or the call fails.
    ''' </summary>
    Public Function 基021F4続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        基021F4続国入 = False

        ' This method opens no transaction, so rows updated before a failure later in the loop are
        ' not rolled back here.
        Try

            If 様式21HF4WK Is Nothing Then
                基021F4続国入 = False
                Exit Function
            End If

            Dim SQL1 As String = ""
            ' GetLength(1) is the number of row slots. The first dimension must reach at least
            ' index 202, because the SET list reads fields up to 202; a shorter array raises an
            ' index error that the Catch wraps.
            For ctr As Integer = 0 To 様式21HF4WK.GetLength(1) - 1
                ' The loop ends at the first empty slot, and filled rows after a gap are never
                ' processed. OrElse skips the field 1 test when field 0 is Nothing. In VB, a
                ' Nothing string compares equal to "", so a Nothing field 1 also ends the loop.
                If 様式21HF4WK(0, ctr) Is Nothing OrElse 様式21HF4WK(1, ctr) = "" Then
                    Exit For
                End If
                Dim 対象者 = 様式21HF4WK(0, ctr)
                '10:新規o録不要で,入力した
                If ワーク参照2("CONTL",
                                "SEL",
                                "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF4WK(1, ctr)) & " AND HCD=" & Val(様式21HF4WK(2, ctr)),
                                0) = 1 And 様式21HF4WK(3, ctr) = 2 Then

                    ' This branch runs only when ワーク参照2 returned exactly 1 for NENDO,
                    ' TCD=Val(field 1) and HCD=Val(field 2), and field 3 equals 2. VB's And
                    ' evaluates both sides, so the lookup runs for every row, including rows whose
                    ' field 3 is not 2.
                    Dim 区切り As String = ""
                    区切り = ""

                    ' The string is reset per row, so each qualifying row sends its own separate
                    ' statement.
                    SQL1 = ""
                    SQL1 += "UPDATE 様式21HF4N"
                    SQL1 += "   SET "
                    ' 区切り starts empty, so the first SET item gets no leading comma, and every
                    ' later item is prefixed with ",". Fields 4–12 become H01001–H01009 as text
                    ' literals with each single quote doubled; for example, a'b is written as
                    ' 'a''b'.
                    SQL1 += 区切り + "H01001 = '" & Replace(様式21HF4WK(4, ctr), "'", "''") & "'" : 区切り = ","
                    SQL1 += 区切り + "H01002 = '" & Replace(様式21HF4WK(5, ctr), "'", "''") & "'" : 区切り = ","
                    SQL1 += 区切り + "H01003 = '" & Replace(様式21HF4WK(6, ctr), "'", "''") & "'" : 区切り = ","
                    SQL1 += 区切り + "H01004 = '" & Replace(様式21HF4WK(7, ctr), "'", "''") & "'" : 区切り = ","
                    SQL1 += 区切り + "H01005 = '" & Replace(様式21HF4WK(8, ctr), "'", "''") & "'" : 区切り = ","
                    SQL1 += 区切り + "H01006 = '" & Replace(様式21HF4WK(9, ctr), "'", "''") & "'" : 区切り = ","
                    SQL1 += 区切り + "H01007 = '" & Replace(様式21HF4WK(10, ctr), "'", "''") & "'" : 区切り = ","
                    SQL1 += 区切り + "H01008 = '" & Replace(様式21HF4WK(11, ctr), "'", "''") & "'" : 区切り = ","
                    SQL1 += 区切り + "H01009 = '" & Replace(様式21HF4WK(12, ctr), "'", "''") & "'" : 区切り = ","
                    ' Fields 13–102 fill H09101–H10009 in order: ten groups (091–100) of nine
                    ' items each. Item n of group g comes from index 13 + (g−91)*9 + (n−1); for
                    ' example, H09305 is 13+18+4 = 35. Val keeps only the leading numeric part, so
                    ' "12abc" gives 12, and "" or "abc" gives 0, meaning blanks are stored as 0.
                    SQL1 += 区切り + "H09101 = " & Val(様式21HF4WK(13, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09102 = " & Val(様式21HF4WK(14, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09103 = " & Val(様式21HF4WK(15, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09104 = " & Val(様式21HF4WK(16, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09105 = " & Val(様式21HF4WK(17, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09106 = " & Val(様式21HF4WK(18, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09107 = " & Val(様式21HF4WK(19, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09108 = " & Val(様式21HF4WK(20, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09109 = " & Val(様式21HF4WK(21, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09201 = " & Val(様式21HF4WK(22, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09202 = " & Val(様式21HF4WK(23, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09203 = " & Val(様式21HF4WK(24, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09204 = " & Val(様式21HF4WK(25, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09205 = " & Val(様式21HF4WK(26, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09206 = " & Val(様式21HF4WK(27, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09207 = " & Val(様式21HF4WK(28, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09208 = " & Val(様式21HF4WK(29, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09209 = " & Val(様式21HF4WK(30, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09301 = " & Val(様式21HF4WK(31, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09302 = " & Val(様式21HF4WK(32, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09303 = " & Val(様式21HF4WK(33, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09304 = " & Val(様式21HF4WK(34, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09305 = " & Val(様式21HF4WK(35, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09306 = " & Val(様式21HF4WK(36, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09307 = " & Val(様式21HF4WK(37, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09308 = " & Val(様式21HF4WK(38, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09309 = " & Val(様式21HF4WK(39, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09401 = " & Val(様式21HF4WK(40, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09402 = " & Val(様式21HF4WK(41, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09403 = " & Val(様式21HF4WK(42, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09404 = " & Val(様式21HF4WK(43, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09405 = " & Val(様式21HF4WK(44, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09406 = " & Val(様式21HF4WK(45, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09407 = " & Val(様式21HF4WK(46, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09408 = " & Val(様式21HF4WK(47, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09409 = " & Val(様式21HF4WK(48, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09501 = " & Val(様式21HF4WK(49, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09502 = " & Val(様式21HF4WK(50, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09503 = " & Val(様式21HF4WK(51, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09504 = " & Val(様式21HF4WK(52, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09505 = " & Val(様式21HF4WK(53, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09506 = " & Val(様式21HF4WK(54, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09507 = " & Val(様式21HF4WK(55, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09508 = " & Val(様式21HF4WK(56, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09509 = " & Val(様式21HF4WK(57, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09601 = " & Val(様式21HF4WK(58, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09602 = " & Val(様式21HF4WK(59, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09603 = " & Val(様式21HF4WK(60, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09604 = " & Val(様式21HF4WK(61, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09605 = " & Val(様式21HF4WK(62, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09606 = " & Val(様式21HF4WK(63, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09607 = " & Val(様式21HF4WK(64, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09608 = " & Val(様式21HF4WK(65, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09609 = " & Val(様式21HF4WK(66, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09701 = " & Val(様式21HF4WK(67, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09702 = " & Val(様式21HF4WK(68, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09703 = " & Val(様式21HF4WK(69, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09704 = " & Val(様式21HF4WK(70, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09705 = " & Val(様式21HF4WK(71, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09706 = " & Val(様式21HF4WK(72, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09707 = " & Val(様式21HF4WK(73, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09708 = " & Val(様式21HF4WK(74, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09709 = " & Val(様式21HF4WK(75, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09801 = " & Val(様式21HF4WK(76, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09802 = " & Val(様式21HF4WK(77, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09803 = " & Val(様式21HF4WK(78, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09804 = " & Val(様式21HF4WK(79, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09805 = " & Val(様式21HF4WK(80, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09806 = " & Val(様式21HF4WK(81, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09807 = " & Val(様式21HF4WK(82, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09808 = " & Val(様式21HF4WK(83, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09809 = " & Val(様式21HF4WK(84, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09901 = " & Val(様式21HF4WK(85, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09902 = " & Val(様式21HF4WK(86, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09903 = " & Val(様式21HF4WK(87, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09904 = " & Val(様式21HF4WK(88, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09905 = " & Val(様式21HF4WK(89, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09906 = " & Val(様式21HF4WK(90, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09907 = " & Val(様式21HF4WK(91, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09908 = " & Val(様式21HF4WK(92, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H09909 = " & Val(様式21HF4WK(93, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H10001 = " & Val(様式21HF4WK(94, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H10002 = " & Val(様式21HF4WK(95, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H10003 = " & Val(様式21HF4WK(96, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H10004 = " & Val(様式21HF4WK(97, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H10005 = " & Val(様式21HF4WK(98, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H10006 = " & Val(様式21HF4WK(99, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H10007 = " & Val(様式21HF4WK(100, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H10008 = " & Val(様式21HF4WK(101, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H10009 = " & Val(様式21HF4WK(102, ctr)) : 区切り = ","
                    '2022/2/21 中項目「剛構」フィールド追加 ↓↓↓↓↓　009_rev
                    SQL1 += 区切り + "H091I = " & Val(様式21HF4WK(193, ctr)) : 区切り = ","
                    ' Together with the line above, H091I–H100I take fields 193–202, one for each
                    ' group 091–100. Fields 103–192 are not read by this statement.
                    SQL1 += 区切り + "H092I = " & Val(様式21HF4WK(194, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H093I = " & Val(様式21HF4WK(195, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H094I = " & Val(様式21HF4WK(196, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H095I = " & Val(様式21HF4WK(197, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H096I = " & Val(様式21HF4WK(198, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H097I = " & Val(様式21HF4WK(199, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H098I = " & Val(様式21HF4WK(200, ctr)) : 区切り = ","
                    SQL1 += 区切り + "H099I = " & Val(様式21HF4WK(201, ctr)) : 区切り = ","
                    ' The last item leaves 区切り set to ",", but the WHERE clause is appended
                    ' without it, so the SET list ends without a trailing comma.
                    SQL1 += 区切り + "H100I = " & Val(様式21HF4WK(202, ctr)) : 区切り = ","
                    '2022/2/21 中項目「剛構」フィールド追加 ↑↑↑↑↑　009_rev
                    SQL1 += " WHERE "
                    ' The row is located by year plus the two numeric keys. The keys pass through
                    ' Val, so non-numeric key text turns into 0 and matches records keyed 0.
                    SQL1 += "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    SQL1 += " AND 都道府県番号 = " & Val(様式21HF4WK(1, ctr))
                    SQL1 += " AND 保険者番号 = " & Val(様式21HF4WK(2, ctr))
                    ' The count returned by ExecuteSql5 is not checked, so an UPDATE that matches
                    ' no record in 様式21HF4N still lets the loop continue and the method return
                    ' True.
                    Dim 更新件数 As Integer = DBC.ExecuteSql5(SQL1)

                End If
            Next ctr
            基021F4続国入 = True
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is prefixed with
            ' the method name. On this path the caller gets an exception rather than a False
            ' result.
            Throw New Exception("基021F4続国入 " + ex.Message, ex)
        End Try
    End Function

End Class
