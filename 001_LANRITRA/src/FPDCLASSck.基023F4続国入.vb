Imports System.Data.SqlClient
Partial Public Class FPDCLASSck
    '2019/07/24 ---------------------訂正（↓）-----------------------
    Public Function 基023F4続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        '2019/07/24 ---------------------訂正（↑）-----------------------

        Dim Sql As String = ""
        Dim KOMO As String = ""

        Dim x As Integer

        基023F4続国入 = False

        Try
            ' Returns False only when the work array has never been assigned. Every other path
            ' either finishes the loop and returns True or throws, so a False result never means
            ' that a database step failed.
            If 様式23HF04WK Is Nothing Then Return False
            ' The array is indexed as (field, row), so dimension 1 counts rows and x walks them in
            ' order. Field 0 is a sequence value, fields 1 and 2 are the prefecture and insurer
            ' keys, field 3 is a flag, and fields 4 onward are the values written to the table.
            For x = 0 To 様式23HF04WK.GetLength(1) - 1
                'ｿｰﾄ処理があるので、各列(0列目)にはﾅﾝﾊﾞｰｧｯﾌﾟした値が入っている
                If 様式23HF04WK(0, x) Is Nothing Then
                    ' The first row with no field 0 ends the scan. Any rows after it are ignored
                    ' even if they hold data, so filled rows must be packed at the front of the
                    ' array.
                    Exit For
                Else
                    ' A row that has field 0 but an empty prefecture key also ends the scan. The
                    ' key check sits in the Else branch, so it only runs when field 0 is present.
                    If 様式23HF04WK(1, x) = "" Then
                        Exit For
                    End If
                End If

                ' The precondition calls ワーク参照2 with a condition built from the year and the two
                ' row keys, and it needs that call to return 1 and field 3 to equal 2. Because it
                ' uses And rather than AndAlso, the lookup runs for every row even when field 3
                ' already fails. Date.Parse throws when pﾈﾝﾄﾞ is not a parseable date. For
                ' example, a value that parses to a date in the fourth month of some year becomes
                ' yyyy0401 in NENDO.
                Dim OY As String = 様式23HF04WK(0, x)
                '2019/07/24 ---------------------訂正（↓）-----------------------
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式23HF04WK(1, x)) & " AND HCD=" & Val(様式23HF04WK(2, x)), 0) = 1 And 様式23HF04WK(3, x) = 2 Then      '前提条件
                    '2019/07/24 ---------------------訂正（↑）-----------------------
                    KOMO = ""
                    ' KOMO is the separator put in front of each SET assignment. It is empty
                    ' before the first assignment and a comma after it, which avoids a leading
                    ' comma just after SET.
                    KOMO = ""

                    ' The statement text is cleared for each row, so every row that passes the
                    ' precondition is sent as its own UPDATE. Rows that fail the precondition send
                    ' nothing.
                    Sql = ""
                    Sql = Sql & "UPDATE 様式23HF04N"
                    Sql = Sql & "   SET "
                    ' Fields 4 to 12 go to the text columns H01001 to H01009 as quoted literals.
                    ' Each single quote is doubled so the literal stays closed: a field holding
                    ' ab'c is written as 'ab''c'.
                    Sql = Sql & KOMO & "H01001 = '" & Replace(様式23HF04WK(4, x), "'", "''") & "'"
                    KOMO = ","
                    Sql = Sql & KOMO & "H01002 = '" & Replace(様式23HF04WK(5, x), "'", "''") & "'"
                    KOMO = ","
                    Sql = Sql & KOMO & "H01003 = '" & Replace(様式23HF04WK(6, x), "'", "''") & "'"
                    KOMO = ","
                    Sql = Sql & KOMO & "H01004 = '" & Replace(様式23HF04WK(7, x), "'", "''") & "'"
                    KOMO = ","
                    Sql = Sql & KOMO & "H01005 = '" & Replace(様式23HF04WK(8, x), "'", "''") & "'"
                    KOMO = ","
                    Sql = Sql & KOMO & "H01006 = '" & Replace(様式23HF04WK(9, x), "'", "''") & "'"
                    KOMO = ","
                    Sql = Sql & KOMO & "H01007 = '" & Replace(様式23HF04WK(10, x), "'", "''") & "'"
                    KOMO = ","
                    Sql = Sql & KOMO & "H01008 = '" & Replace(様式23HF04WK(11, x), "'", "''") & "'"
                    KOMO = ","
                    Sql = Sql & KOMO & "H01009 = '" & Replace(様式23HF04WK(12, x), "'", "''") & "'"
                    KOMO = ","
                    ' Fields 13 to 102 go unquoted to the numeric grid H09101 to H10009. Val reads
                    ' the leading number in the text, so an empty field becomes 0 and "12abc"
                    ' becomes 12. This keeps each value a bare number in the SQL.
                    Sql = Sql & KOMO & "H09101 = " & Val(様式23HF04WK(13, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09102 = " & Val(様式23HF04WK(14, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09103 = " & Val(様式23HF04WK(15, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09104 = " & Val(様式23HF04WK(16, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09105 = " & Val(様式23HF04WK(17, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09106 = " & Val(様式23HF04WK(18, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09107 = " & Val(様式23HF04WK(19, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09108 = " & Val(様式23HF04WK(20, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09109 = " & Val(様式23HF04WK(21, x))
                    KOMO = ","
                    ' The grid has blocks of nine. Column H0(90+b)0c takes field 13 + (b-1)*9 +
                    ' (c-1). For H09201 that is 13 + 9 + 0 = 22, and for H09305 it is 13 + 18 + 4
                    ' = 35.
                    Sql = Sql & KOMO & "H09201 = " & Val(様式23HF04WK(22, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09202 = " & Val(様式23HF04WK(23, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09203 = " & Val(様式23HF04WK(24, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09204 = " & Val(様式23HF04WK(25, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09205 = " & Val(様式23HF04WK(26, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09206 = " & Val(様式23HF04WK(27, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09207 = " & Val(様式23HF04WK(28, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09208 = " & Val(様式23HF04WK(29, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09209 = " & Val(様式23HF04WK(30, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09301 = " & Val(様式23HF04WK(31, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09302 = " & Val(様式23HF04WK(32, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09303 = " & Val(様式23HF04WK(33, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09304 = " & Val(様式23HF04WK(34, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09305 = " & Val(様式23HF04WK(35, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09306 = " & Val(様式23HF04WK(36, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09307 = " & Val(様式23HF04WK(37, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09308 = " & Val(様式23HF04WK(38, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09309 = " & Val(様式23HF04WK(39, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09401 = " & Val(様式23HF04WK(40, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09402 = " & Val(様式23HF04WK(41, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09403 = " & Val(様式23HF04WK(42, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09404 = " & Val(様式23HF04WK(43, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09405 = " & Val(様式23HF04WK(44, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09406 = " & Val(様式23HF04WK(45, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09407 = " & Val(様式23HF04WK(46, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09408 = " & Val(様式23HF04WK(47, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09409 = " & Val(様式23HF04WK(48, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09501 = " & Val(様式23HF04WK(49, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09502 = " & Val(様式23HF04WK(50, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09503 = " & Val(様式23HF04WK(51, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09504 = " & Val(様式23HF04WK(52, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09505 = " & Val(様式23HF04WK(53, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09506 = " & Val(様式23HF04WK(54, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09507 = " & Val(様式23HF04WK(55, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09508 = " & Val(様式23HF04WK(56, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09509 = " & Val(様式23HF04WK(57, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09601 = " & Val(様式23HF04WK(58, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09602 = " & Val(様式23HF04WK(59, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09603 = " & Val(様式23HF04WK(60, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09604 = " & Val(様式23HF04WK(61, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09605 = " & Val(様式23HF04WK(62, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09606 = " & Val(様式23HF04WK(63, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09607 = " & Val(様式23HF04WK(64, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09608 = " & Val(様式23HF04WK(65, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09609 = " & Val(様式23HF04WK(66, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09701 = " & Val(様式23HF04WK(67, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09702 = " & Val(様式23HF04WK(68, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09703 = " & Val(様式23HF04WK(69, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09704 = " & Val(様式23HF04WK(70, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09705 = " & Val(様式23HF04WK(71, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09706 = " & Val(様式23HF04WK(72, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09707 = " & Val(様式23HF04WK(73, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09708 = " & Val(様式23HF04WK(74, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09709 = " & Val(様式23HF04WK(75, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09801 = " & Val(様式23HF04WK(76, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09802 = " & Val(様式23HF04WK(77, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09803 = " & Val(様式23HF04WK(78, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09804 = " & Val(様式23HF04WK(79, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09805 = " & Val(様式23HF04WK(80, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09806 = " & Val(様式23HF04WK(81, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09807 = " & Val(様式23HF04WK(82, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09808 = " & Val(様式23HF04WK(83, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09809 = " & Val(様式23HF04WK(84, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09901 = " & Val(様式23HF04WK(85, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09902 = " & Val(様式23HF04WK(86, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09903 = " & Val(様式23HF04WK(87, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09904 = " & Val(様式23HF04WK(88, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09905 = " & Val(様式23HF04WK(89, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09906 = " & Val(様式23HF04WK(90, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09907 = " & Val(様式23HF04WK(91, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09908 = " & Val(様式23HF04WK(92, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H09909 = " & Val(様式23HF04WK(93, x))
                    KOMO = ","
                    ' The tenth block follows the same rule under the H100 prefix. H10001 is 13 +
                    ' 81 + 0 = 94, and H10009 is 102, the last field of the grid.
                    Sql = Sql & KOMO & "H10001 = " & Val(様式23HF04WK(94, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H10002 = " & Val(様式23HF04WK(95, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H10003 = " & Val(様式23HF04WK(96, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H10004 = " & Val(様式23HF04WK(97, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H10005 = " & Val(様式23HF04WK(98, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H10006 = " & Val(様式23HF04WK(99, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H10007 = " & Val(様式23HF04WK(100, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H10008 = " & Val(様式23HF04WK(101, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H10009 = " & Val(様式23HF04WK(102, x))
                    KOMO = ","
                    ' The ten columns H091I to H100I, one for each block, take fields 193 to 202.
                    ' Fields 103 to 192 are not read by this method. The array therefore needs at
                    ' least 203 entries in dimension 0, or these reads throw.
                    Sql = Sql & KOMO & "H091I = " & Val(様式23HF04WK(193, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H092I = " & Val(様式23HF04WK(194, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H093I = " & Val(様式23HF04WK(195, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H094I = " & Val(様式23HF04WK(196, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H095I = " & Val(様式23HF04WK(197, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H096I = " & Val(様式23HF04WK(198, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H097I = " & Val(様式23HF04WK(199, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H098I = " & Val(様式23HF04WK(200, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H099I = " & Val(様式23HF04WK(201, x))
                    KOMO = ","
                    Sql = Sql & KOMO & "H100I = " & Val(様式23HF04WK(202, x))
                    KOMO = ","
                    ' WHERE is appended directly after the last assignment with no separator, so
                    ' the comma held in KOMO never reaches the statement text.
                    Sql = Sql & " WHERE "
                    ' The year key uses pﾈﾝﾄﾞ exactly as passed, with quotes doubled. The
                    ' precondition lookup uses the same value reformatted as yyyyMMdd instead, so
                    ' the two conditions can match on different text for the same year.
                    Sql = Sql & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    ' The prefecture and insurer numbers come from fields 1 and 2 through Val, the
                    ' same values used as TCD and HCD in the precondition. The check and the
                    ' update therefore point at the same key pair.
                    Sql = Sql & " AND 都道府県番号 = " & Val(様式23HF04WK(1, x))
                    Sql = Sql & " AND 保険者番号 = " & Val(様式23HF04WK(2, x))
                    ' Each statement is run as soon as it is built, inside the loop. If a later
                    ' row throws, this method does nothing to undo the rows already sent.
                    Dim rtn As Integer = DBC.ExecuteSql5(Sql)
                Else
                End If
            Next x
            基023F4続国入 = True
        Catch ex As Exception
            ' Any failure, including a bad date or an error raised by the database call, is
            ' rethrown with the method name in front of the message. The original exception is
            ' kept as the inner exception, so callers see an exception rather than a False return.
            Throw New Exception("基023F4続国入 " & ex.Message, ex)
        End Try
    End Function

End Class
