' Copies the rows of the shared work array 様式21HF4WK into table 様式21HF4, one UPDATE per row. The
' array's first index is the column and its second is the row. For each row, a lookup through
' ワーク参照2 on CONTL must return 1 and column 3 must equal 1; only then is the statement built. The
' statement is made from text columns, numeric columns and one extra value per group, keyed by
' year, prefecture number and insurer number, and it runs through DBC.ExecuteSql5. The method
' returns True once the loop ends, and any failure is rethrown as an exception.
Imports System.Data.OleDb
Imports LANRITRA.COMMON
Imports LANRITRA.ERRCLS
Imports LANRITRA.ComFunc
Imports LANRITRA.MS2WRDLIB
Partial Public Class FPDCLASSck

    '** ｸﾗｽ内変数 **

    ''' <summary>
    ''' 国保様式2-1表4-保険者数による入力
    ''' </summary>
    Public Function 基021F4国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        '***** 初期処理 ********************************************
        基021F4国入 = False

        Try

            ' When the work array has never been filled, the method returns False without building
            ' or running any SQL.
            If 様式21HF4WK Is Nothing Then
                基021F4国入 = False
                Exit Function
            End If

            ' This one buffer serves every row and is cleared again at the start of each row's
            ' statement.
            Dim SQLtext As String = ""

            'チェック
            For y As Integer = 0 To 様式21HF4WK.GetLength(1) - 1

                ' The scan stops at the first row whose column 0 is Nothing or whose column 1 is
                ' empty, so later rows are never written even if they hold data. In Visual Basic,
                ' a Nothing string also compares equal to "".
                If 様式21HF4WK(0, y) Is Nothing OrElse 様式21HF4WK(1, y) = "" Then Exit For
                Dim tdfk As String = 様式21HF4WK(0, y)

                ' The control lookup formats the year as yyyyMMdd after DateTime.Parse, but the
                ' WHERE clause below uses pﾈﾝﾄﾞ as passed. An unparseable year throws here and
                ' reaches the Catch. Because this uses And rather than AndAlso, both sides are
                ' evaluated for every row.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF4WK(1, y)) & " AND HCD=" & Val(様式21HF4WK(2, y)), 0) = 1 And 様式21HF4WK(3, y) = 1 Then '伺いチェック済み

                    ' This holds the separator placed before each SET item: empty before the first
                    ' and a comma after it. This keeps a leading comma out of the list.
                    Dim cnt As String = ""

                    ' Both strings are reset for each row, so the statement always starts with no
                    ' SET items.
                    cnt = "" : SQLtext = ""
                    SQLtext += "UPDATE 様式21HF4"
                    ' Three spaces before SET only keep the text readable. With the separator the
                    ' text runs as "UPDATE 様式21HF4   SET H01001 = 'a',H01002 = 'b',...".
                    SQLtext += "   SET "

                    'SET
                    SQLtext += cnt & "H01001 = '" & Replace(様式21HF4WK(4, y), "'", "''") & "'" : cnt = ","
                    ' Text columns H01001 to H01009 take array indexes 4 to 12 in order. Each
                    ' value is wrapped in quotes, and any single quote inside it is doubled, so a
                    ' value like O'X is written as 'O''X'.
                    SQLtext += cnt & "H01002 = '" & Replace(様式21HF4WK(5, y), "'", "''") & "'" : cnt = ","
                    SQLtext += cnt & "H01003 = '" & Replace(様式21HF4WK(6, y), "'", "''") & "'" : cnt = ","
                    SQLtext += cnt & "H01004 = '" & Replace(様式21HF4WK(7, y), "'", "''") & "'" : cnt = ","
                    SQLtext += cnt & "H01005 = '" & Replace(様式21HF4WK(8, y), "'", "''") & "'" : cnt = ","
                    SQLtext += cnt & "H01006 = '" & Replace(様式21HF4WK(9, y), "'", "''") & "'" : cnt = ","
                    SQLtext += cnt & "H01007 = '" & Replace(様式21HF4WK(10, y), "'", "''") & "'" : cnt = ","
                    SQLtext += cnt & "H01008 = '" & Replace(様式21HF4WK(11, y), "'", "''") & "'" : cnt = ","
                    SQLtext += cnt & "H01009 = '" & Replace(様式21HF4WK(12, y), "'", "''") & "'" : cnt = ","

                    ' Numeric columns go in without quotes through Val, so an empty or non-numeric
                    ' cell becomes 0 and "12abc" becomes 12. Groups H091 to H100 each hold nine
                    ' columns. The index is 13 + 9 × (group − 91) + (item − 1); for H09505 that is
                    ' 13 + 36 + 4 = 53.
                    SQLtext += cnt & "H09101 = " & Val(様式21HF4WK(13, y)) : cnt = ","
                    SQLtext += cnt & "H09102 = " & Val(様式21HF4WK(14, y)) : cnt = ","
                    SQLtext += cnt & "H09103 = " & Val(様式21HF4WK(15, y)) : cnt = ","
                    SQLtext += cnt & "H09104 = " & Val(様式21HF4WK(16, y)) : cnt = ","
                    SQLtext += cnt & "H09105 = " & Val(様式21HF4WK(17, y)) : cnt = ","
                    SQLtext += cnt & "H09106 = " & Val(様式21HF4WK(18, y)) : cnt = ","
                    SQLtext += cnt & "H09107 = " & Val(様式21HF4WK(19, y)) : cnt = ","
                    SQLtext += cnt & "H09108 = " & Val(様式21HF4WK(20, y)) : cnt = ","
                    SQLtext += cnt & "H09109 = " & Val(様式21HF4WK(21, y)) : cnt = ","

                    ' Group H092 begins at index 22, nine past H091's first index of 13.
                    SQLtext += cnt & "H09201 = " & Val(様式21HF4WK(22, y)) : cnt = ","
                    SQLtext += cnt & "H09202 = " & Val(様式21HF4WK(23, y)) : cnt = ","
                    SQLtext += cnt & "H09203 = " & Val(様式21HF4WK(24, y)) : cnt = ","
                    SQLtext += cnt & "H09204 = " & Val(様式21HF4WK(25, y)) : cnt = ","
                    SQLtext += cnt & "H09205 = " & Val(様式21HF4WK(26, y)) : cnt = ","
                    SQLtext += cnt & "H09206 = " & Val(様式21HF4WK(27, y)) : cnt = ","
                    SQLtext += cnt & "H09207 = " & Val(様式21HF4WK(28, y)) : cnt = ","
                    SQLtext += cnt & "H09208 = " & Val(様式21HF4WK(29, y)) : cnt = ","
                    SQLtext += cnt & "H09209 = " & Val(様式21HF4WK(30, y)) : cnt = ","

                    SQLtext += cnt & "H09301 = " & Val(様式21HF4WK(31, y)) : cnt = ","
                    SQLtext += cnt & "H09302 = " & Val(様式21HF4WK(32, y)) : cnt = ","
                    SQLtext += cnt & "H09303 = " & Val(様式21HF4WK(33, y)) : cnt = ","
                    SQLtext += cnt & "H09304 = " & Val(様式21HF4WK(34, y)) : cnt = ","
                    SQLtext += cnt & "H09305 = " & Val(様式21HF4WK(35, y)) : cnt = ","
                    SQLtext += cnt & "H09306 = " & Val(様式21HF4WK(36, y)) : cnt = ","
                    SQLtext += cnt & "H09307 = " & Val(様式21HF4WK(37, y)) : cnt = ","
                    SQLtext += cnt & "H09308 = " & Val(様式21HF4WK(38, y)) : cnt = ","
                    SQLtext += cnt & "H09309 = " & Val(様式21HF4WK(39, y)) : cnt = ","

                    SQLtext += cnt & "H09401 = " & Val(様式21HF4WK(40, y)) : cnt = ","
                    SQLtext += cnt & "H09402 = " & Val(様式21HF4WK(41, y)) : cnt = ","
                    SQLtext += cnt & "H09403 = " & Val(様式21HF4WK(42, y)) : cnt = ","
                    SQLtext += cnt & "H09404 = " & Val(様式21HF4WK(43, y)) : cnt = ","
                    SQLtext += cnt & "H09405 = " & Val(様式21HF4WK(44, y)) : cnt = ","
                    SQLtext += cnt & "H09406 = " & Val(様式21HF4WK(45, y)) : cnt = ","
                    SQLtext += cnt & "H09407 = " & Val(様式21HF4WK(46, y)) : cnt = ","
                    SQLtext += cnt & "H09408 = " & Val(様式21HF4WK(47, y)) : cnt = ","
                    SQLtext += cnt & "H09409 = " & Val(様式21HF4WK(48, y)) : cnt = ","

                    ' Group H095 begins at index 49 = 13 + 9 × 4.
                    SQLtext += cnt & "H09501 = " & Val(様式21HF4WK(49, y)) : cnt = ","
                    SQLtext += cnt & "H09502 = " & Val(様式21HF4WK(50, y)) : cnt = ","
                    SQLtext += cnt & "H09503 = " & Val(様式21HF4WK(51, y)) : cnt = ","
                    SQLtext += cnt & "H09504 = " & Val(様式21HF4WK(52, y)) : cnt = ","
                    SQLtext += cnt & "H09505 = " & Val(様式21HF4WK(53, y)) : cnt = ","
                    SQLtext += cnt & "H09506 = " & Val(様式21HF4WK(54, y)) : cnt = ","
                    SQLtext += cnt & "H09507 = " & Val(様式21HF4WK(55, y)) : cnt = ","
                    SQLtext += cnt & "H09508 = " & Val(様式21HF4WK(56, y)) : cnt = ","
                    SQLtext += cnt & "H09509 = " & Val(様式21HF4WK(57, y)) : cnt = ","

                    SQLtext += cnt & "H09601 = " & Val(様式21HF4WK(58, y)) : cnt = ","
                    SQLtext += cnt & "H09602 = " & Val(様式21HF4WK(59, y)) : cnt = ","
                    SQLtext += cnt & "H09603 = " & Val(様式21HF4WK(60, y)) : cnt = ","
                    SQLtext += cnt & "H09604 = " & Val(様式21HF4WK(61, y)) : cnt = ","
                    SQLtext += cnt & "H09605 = " & Val(様式21HF4WK(62, y)) : cnt = ","
                    SQLtext += cnt & "H09606 = " & Val(様式21HF4WK(63, y)) : cnt = ","
                    SQLtext += cnt & "H09607 = " & Val(様式21HF4WK(64, y)) : cnt = ","
                    SQLtext += cnt & "H09608 = " & Val(様式21HF4WK(65, y)) : cnt = ","
                    SQLtext += cnt & "H09609 = " & Val(様式21HF4WK(66, y)) : cnt = ","

                    SQLtext += cnt & "H09701 = " & Val(様式21HF4WK(67, y)) : cnt = ","
                    SQLtext += cnt & "H09702 = " & Val(様式21HF4WK(68, y)) : cnt = ","
                    SQLtext += cnt & "H09703 = " & Val(様式21HF4WK(69, y)) : cnt = ","
                    SQLtext += cnt & "H09704 = " & Val(様式21HF4WK(70, y)) : cnt = ","
                    SQLtext += cnt & "H09705 = " & Val(様式21HF4WK(71, y)) : cnt = ","
                    SQLtext += cnt & "H09706 = " & Val(様式21HF4WK(72, y)) : cnt = ","
                    SQLtext += cnt & "H09707 = " & Val(様式21HF4WK(73, y)) : cnt = ","
                    SQLtext += cnt & "H09708 = " & Val(様式21HF4WK(74, y)) : cnt = ","
                    SQLtext += cnt & "H09709 = " & Val(様式21HF4WK(75, y)) : cnt = ","

                    SQLtext += cnt & "H09801 = " & Val(様式21HF4WK(76, y)) : cnt = ","
                    SQLtext += cnt & "H09802 = " & Val(様式21HF4WK(77, y)) : cnt = ","
                    SQLtext += cnt & "H09803 = " & Val(様式21HF4WK(78, y)) : cnt = ","
                    SQLtext += cnt & "H09804 = " & Val(様式21HF4WK(79, y)) : cnt = ","
                    SQLtext += cnt & "H09805 = " & Val(様式21HF4WK(80, y)) : cnt = ","
                    SQLtext += cnt & "H09806 = " & Val(様式21HF4WK(81, y)) : cnt = ","
                    SQLtext += cnt & "H09807 = " & Val(様式21HF4WK(82, y)) : cnt = ","
                    SQLtext += cnt & "H09808 = " & Val(様式21HF4WK(83, y)) : cnt = ","
                    SQLtext += cnt & "H09809 = " & Val(様式21HF4WK(84, y)) : cnt = ","

                    SQLtext += cnt & "H09901 = " & Val(様式21HF4WK(85, y)) : cnt = ","
                    SQLtext += cnt & "H09902 = " & Val(様式21HF4WK(86, y)) : cnt = ","
                    SQLtext += cnt & "H09903 = " & Val(様式21HF4WK(87, y)) : cnt = ","
                    SQLtext += cnt & "H09904 = " & Val(様式21HF4WK(88, y)) : cnt = ","
                    SQLtext += cnt & "H09905 = " & Val(様式21HF4WK(89, y)) : cnt = ","
                    SQLtext += cnt & "H09906 = " & Val(様式21HF4WK(90, y)) : cnt = ","
                    SQLtext += cnt & "H09907 = " & Val(様式21HF4WK(91, y)) : cnt = ","
                    SQLtext += cnt & "H09908 = " & Val(様式21HF4WK(92, y)) : cnt = ","
                    SQLtext += cnt & "H09909 = " & Val(様式21HF4WK(93, y)) : cnt = ","

                    ' Group H100 is the last nine-column group and covers indexes 94 to 102.
                    SQLtext += cnt & "H10001 = " & Val(様式21HF4WK(94, y)) : cnt = ","
                    SQLtext += cnt & "H10002 = " & Val(様式21HF4WK(95, y)) : cnt = ","
                    SQLtext += cnt & "H10003 = " & Val(様式21HF4WK(96, y)) : cnt = ","
                    SQLtext += cnt & "H10004 = " & Val(様式21HF4WK(97, y)) : cnt = ","
                    SQLtext += cnt & "H10005 = " & Val(様式21HF4WK(98, y)) : cnt = ","
                    SQLtext += cnt & "H10006 = " & Val(様式21HF4WK(99, y)) : cnt = ","
                    SQLtext += cnt & "H10007 = " & Val(様式21HF4WK(100, y)) : cnt = ","
                    SQLtext += cnt & "H10008 = " & Val(様式21HF4WK(101, y)) : cnt = ","
                    SQLtext += cnt & "H10009 = " & Val(様式21HF4WK(102, y)) : cnt = ","

                    SQLtext += cnt & "H091I = " & Val(様式21HF4WK(193, y)) : cnt = ","
                    SQLtext += cnt & "H092I = " & Val(様式21HF4WK(194, y)) : cnt = ","
                    SQLtext += cnt & "H093I = " & Val(様式21HF4WK(195, y)) : cnt = ","
                    SQLtext += cnt & "H094I = " & Val(様式21HF4WK(196, y)) : cnt = ","
                    SQLtext += cnt & "H095I = " & Val(様式21HF4WK(197, y)) : cnt = ","
                    SQLtext += cnt & "H096I = " & Val(様式21HF4WK(198, y)) : cnt = ","
                    SQLtext += cnt & "H097I = " & Val(様式21HF4WK(199, y)) : cnt = ","
                    SQLtext += cnt & "H098I = " & Val(様式21HF4WK(200, y)) : cnt = ","
                    SQLtext += cnt & "H099I = " & Val(様式21HF4WK(201, y)) : cnt = ","
                    ' This is the last SET item, so the comma stored in cnt afterwards is never
                    ' used.
                    SQLtext += cnt & "H100I = " & Val(様式21HF4WK(202, y)) : cnt = ","

                    'WHERE
                    SQLtext += " WHERE "
                    ' The year is matched as a quoted string exactly as the caller passed it, with
                    ' its quotes doubled.
                    SQLtext += "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    ' Prefecture and insurer numbers come from columns 1 and 2, the same values
                    ' the control lookup used, so the row updated is the one that was checked.
                    SQLtext += " AND 都道府県番号 = " & Val(様式21HF4WK(1, y))
                    SQLtext += " AND 保険者番号 = " & Val(様式21HF4WK(2, y))
                    ' Each row runs as its own statement, and this method opens no transaction. If
                    ' a later row throws, the rows already updated stay as they were executed.
                    Dim rtn As Integer = DBC.ExecuteSql5(SQLtext)

                End If

            Next y

            基021F4国入 = True

        Catch ex As Exception
            ' The method name is put in front of the message and the original exception is kept as
            ' the inner exception. Because of this, an error never shows up as a False return.
            Throw New Exception("基021F4国入 " & ex.Message, ex)
        End Try
    End Function
End Class
