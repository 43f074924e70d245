' Copies columns of the shared two-dimensional work array 様式22HF4WK into the 様式22HF4 table, one
' UPDATE statement per qualifying column. Columns are scanned left to right until the first one
' with a missing key. Each remaining column is checked through ワーク参照2 against CONTL and against
' its own flag in row 3. Its rows then become SET values, and its rows 1 and 2 plus the year
' argument select the target row. The array must already be filled before this is called, since
' the method only reads it. Any failure is rethrown with the method name prepended.
Option Strict Off
Option Explicit On

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' pﾈﾝﾄﾞ is used two ways: reformatted as yyyyMMdd for the CONTL lookup and passed through
    ''' unchanged as the 年度 key of the UPDATE. It returns False only when the work array is Nothing.
    ''' It returns True once the scan ends without an exception, even if no column qualified and
    ''' nothing was written.
    ''' </summary>
    Public Function 基022F4国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        Dim SQL As String

        基022F4国入 = False

        ' Every error inside the loop lands in the Catch below, including a bad date in pﾈﾝﾄﾞ and
        ' a failed SQL execution. Updates already executed for earlier columns are not undone
        ' here.
        Try
            ' With no work array there is nothing to copy, so the method leaves with the False set
            ' above.
            If 様式22HF4WK Is Nothing Then
                Exit Function
            End If


            Dim strTbl As String

            strTbl = ""
            ' The second dimension holds one record per index x, and the first dimension holds
            ' that record's fields. The bound comes from GetLength(1), so the loop adapts to
            ' however many columns were allocated.
            For x As Integer = 0 To 様式22HF4WK.GetLength(1) - 1
                ' A column with no row 0 value marks the end of the filled data, so the scan stops
                ' here rather than skipping it. Any later columns are never examined, even if they
                ' hold data.
                If 様式22HF4WK(0, x) Is Nothing Then
                    Exit For
                End If
                ' An empty row 1 also ends the scan. Row 1 is the number used for TCD in the
                ' lookup and 都道府県番号 in the WHERE clause, so an update without it could not target
                ' a row.
                If 様式22HF4WK(1, x) = "" Then
                    Exit For
                End If
                strTbl = 様式22HF4WK(0, x)
                ' Both conditions must hold: the lookup must return 1, and row 3 must equal 1.
                ' Because VB's And does not short-circuit, ワーク参照2 is called for every scanned
                ' column even when row 3 is not 1. DateTime.Parse runs here on each call, so an
                ' unparsable pﾈﾝﾄﾞ throws on the first scanned column. For example, pﾈﾝﾄﾞ
                ' "2023/04/01" with rows 1 and 2 holding "13" and "138" gives NENDO='20230401' AND
                ' TCD=13 AND HCD=138.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式22HF4WK(1, x)) & " AND HCD=" & Val(様式22HF4WK(2, x)), 0) = 1 And 様式22HF4WK(3, x) = 1 Then

                    Dim fldf As String
                    Dim rc As Integer

                    fldf = ""
                    fldf = ""

                    ' The table name is fixed here, whatever row 0 of the column held.
                    SQL = "" : strTbl = "様式22HF4"

                    ' The statement is built by concatenation. fldf starts empty, so the first
                    ' assignment has no leading comma, and each later one is prefixed by the comma
                    ' set after the previous one.
                    SQL = SQL & "UPDATE " & strTbl
                    SQL = SQL & "   SET "

                    ' Rows 4 to 12 fill H01001 to H01009 as quoted text. Replace doubles each
                    ' single quote, so a value like O'Neil is written as 'O''Neil' and stays one
                    ' string literal.
                    SQL = SQL & fldf & "H01001 = '" & Replace(様式22HF4WK(4, x), "'", "''") & "'"
                    fldf = ","
                    SQL = SQL & fldf & "H01002 = '" & Replace(様式22HF4WK(5, x), "'", "''") & "'"
                    fldf = ","
                    SQL = SQL & fldf & "H01003 = '" & Replace(様式22HF4WK(6, x), "'", "''") & "'"
                    fldf = ","
                    SQL = SQL & fldf & "H01004 = '" & Replace(様式22HF4WK(7, x), "'", "''") & "'"
                    fldf = ","
                    SQL = SQL & fldf & "H01005 = '" & Replace(様式22HF4WK(8, x), "'", "''") & "'"
                    fldf = ","
                    SQL = SQL & fldf & "H01006 = '" & Replace(様式22HF4WK(9, x), "'", "''") & "'"
                    fldf = ","
                    SQL = SQL & fldf & "H01007 = '" & Replace(様式22HF4WK(10, x), "'", "''") & "'"
                    fldf = ","
                    SQL = SQL & fldf & "H01008 = '" & Replace(様式22HF4WK(11, x), "'", "''") & "'"
                    fldf = ","
                    SQL = SQL & fldf & "H01009 = '" & Replace(様式22HF4WK(12, x), "'", "''") & "'"
                    fldf = ","
                    ' Rows 13 to 102 fill 90 numeric columns, H09101 through H10009. These come in
                    ' ten groups (091 to 100) of nine (01 to 09), and each row index is one more
                    ' than the previous. Val takes the leading number of the text, so "12abc"
                    ' becomes 12 and an empty string becomes 0. Non-numeric input therefore writes
                    ' 0 rather than failing.
                    SQL = SQL & fldf & "H09101 = " & Val(様式22HF4WK(13, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09102 = " & Val(様式22HF4WK(14, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09103 = " & Val(様式22HF4WK(15, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09104 = " & Val(様式22HF4WK(16, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09105 = " & Val(様式22HF4WK(17, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09106 = " & Val(様式22HF4WK(18, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09107 = " & Val(様式22HF4WK(19, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09108 = " & Val(様式22HF4WK(20, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09109 = " & Val(様式22HF4WK(21, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09201 = " & Val(様式22HF4WK(22, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09202 = " & Val(様式22HF4WK(23, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09203 = " & Val(様式22HF4WK(24, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09204 = " & Val(様式22HF4WK(25, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09205 = " & Val(様式22HF4WK(26, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09206 = " & Val(様式22HF4WK(27, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09207 = " & Val(様式22HF4WK(28, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09208 = " & Val(様式22HF4WK(29, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09209 = " & Val(様式22HF4WK(30, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09301 = " & Val(様式22HF4WK(31, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09302 = " & Val(様式22HF4WK(32, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09303 = " & Val(様式22HF4WK(33, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09304 = " & Val(様式22HF4WK(34, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09305 = " & Val(様式22HF4WK(35, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09306 = " & Val(様式22HF4WK(36, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09307 = " & Val(様式22HF4WK(37, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09308 = " & Val(様式22HF4WK(38, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09309 = " & Val(様式22HF4WK(39, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09401 = " & Val(様式22HF4WK(40, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09402 = " & Val(様式22HF4WK(41, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09403 = " & Val(様式22HF4WK(42, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09404 = " & Val(様式22HF4WK(43, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09405 = " & Val(様式22HF4WK(44, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09406 = " & Val(様式22HF4WK(45, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09407 = " & Val(様式22HF4WK(46, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09408 = " & Val(様式22HF4WK(47, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09409 = " & Val(様式22HF4WK(48, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09501 = " & Val(様式22HF4WK(49, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09502 = " & Val(様式22HF4WK(50, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09503 = " & Val(様式22HF4WK(51, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09504 = " & Val(様式22HF4WK(52, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09505 = " & Val(様式22HF4WK(53, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09506 = " & Val(様式22HF4WK(54, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09507 = " & Val(様式22HF4WK(55, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09508 = " & Val(様式22HF4WK(56, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09509 = " & Val(様式22HF4WK(57, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09601 = " & Val(様式22HF4WK(58, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09602 = " & Val(様式22HF4WK(59, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09603 = " & Val(様式22HF4WK(60, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09604 = " & Val(様式22HF4WK(61, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09605 = " & Val(様式22HF4WK(62, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09606 = " & Val(様式22HF4WK(63, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09607 = " & Val(様式22HF4WK(64, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09608 = " & Val(様式22HF4WK(65, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09609 = " & Val(様式22HF4WK(66, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09701 = " & Val(様式22HF4WK(67, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09702 = " & Val(様式22HF4WK(68, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09703 = " & Val(様式22HF4WK(69, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09704 = " & Val(様式22HF4WK(70, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09705 = " & Val(様式22HF4WK(71, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09706 = " & Val(様式22HF4WK(72, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09707 = " & Val(様式22HF4WK(73, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09708 = " & Val(様式22HF4WK(74, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09709 = " & Val(様式22HF4WK(75, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09801 = " & Val(様式22HF4WK(76, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09802 = " & Val(様式22HF4WK(77, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09803 = " & Val(様式22HF4WK(78, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09804 = " & Val(様式22HF4WK(79, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09805 = " & Val(様式22HF4WK(80, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09806 = " & Val(様式22HF4WK(81, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09807 = " & Val(様式22HF4WK(82, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09808 = " & Val(様式22HF4WK(83, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09809 = " & Val(様式22HF4WK(84, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09901 = " & Val(様式22HF4WK(85, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09902 = " & Val(様式22HF4WK(86, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09903 = " & Val(様式22HF4WK(87, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09904 = " & Val(様式22HF4WK(88, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09905 = " & Val(様式22HF4WK(89, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09906 = " & Val(様式22HF4WK(90, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09907 = " & Val(様式22HF4WK(91, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09908 = " & Val(様式22HF4WK(92, x))
                    fldf = ","
                    SQL = SQL & fldf & "H09909 = " & Val(様式22HF4WK(93, x))
                    fldf = ","
                    SQL = SQL & fldf & "H10001 = " & Val(様式22HF4WK(94, x))
                    fldf = ","
                    SQL = SQL & fldf & "H10002 = " & Val(様式22HF4WK(95, x))
                    fldf = ","
                    SQL = SQL & fldf & "H10003 = " & Val(様式22HF4WK(96, x))
                    fldf = ","
                    SQL = SQL & fldf & "H10004 = " & Val(様式22HF4WK(97, x))
                    fldf = ","
                    SQL = SQL & fldf & "H10005 = " & Val(様式22HF4WK(98, x))
                    fldf = ","
                    SQL = SQL & fldf & "H10006 = " & Val(様式22HF4WK(99, x))
                    fldf = ","
                    SQL = SQL & fldf & "H10007 = " & Val(様式22HF4WK(100, x))
                    fldf = ","
                    SQL = SQL & fldf & "H10008 = " & Val(様式22HF4WK(101, x))
                    fldf = ","
                    SQL = SQL & fldf & "H10009 = " & Val(様式22HF4WK(102, x))
                    fldf = ","
                    ' The last ten SET columns, H091I to H100I, come from rows 193 to 202, one per
                    ' group. Rows 103 to 192 are not read by this method.
                    SQL = SQL & fldf & "H091I = " & Val(様式22HF4WK(193, x))
                    fldf = ","
                    SQL = SQL & fldf & "H092I = " & Val(様式22HF4WK(194, x))
                    fldf = ","
                    SQL = SQL & fldf & "H093I = " & Val(様式22HF4WK(195, x))
                    fldf = ","
                    SQL = SQL & fldf & "H094I = " & Val(様式22HF4WK(196, x))
                    fldf = ","
                    SQL = SQL & fldf & "H095I = " & Val(様式22HF4WK(197, x))
                    fldf = ","
                    SQL = SQL & fldf & "H096I = " & Val(様式22HF4WK(198, x))
                    fldf = ","
                    SQL = SQL & fldf & "H097I = " & Val(様式22HF4WK(199, x))
                    fldf = ","
                    SQL = SQL & fldf & "H098I = " & Val(様式22HF4WK(200, x))
                    fldf = ","
                    SQL = SQL & fldf & "H099I = " & Val(様式22HF4WK(201, x))
                    fldf = ","
                    SQL = SQL & fldf & "H100I = " & Val(様式22HF4WK(202, x))
                    fldf = ","

                    ' The WHERE clause is appended directly after the last assignment. The
                    ' trailing value of fldf is never emitted.
                    SQL = SQL & " WHERE "
                    ' 年度 is matched against pﾈﾝﾄﾞ exactly as given, with quotes doubled, not the
                    ' yyyyMMdd form used for CONTL. A column can therefore pass the lookup and
                    ' still match no row if the stored year uses a different format.
                    SQL = SQL & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    ' The same Val conversions of rows 1 and 2 used for TCD and HCD in the lookup
                    ' pick the row here. For the example above that is 都道府県番号 = 13 AND 保険者番号 =
                    ' 138.
                    SQL = SQL & " AND 都道府県番号 = " & Val(様式22HF4WK(1, x))
                    SQL = SQL & " AND 保険者番号 = " & Val(様式22HF4WK(2, x))

                    ' Each qualifying column is sent as its own statement, in column order. The
                    ' loop goes on to the next column after this call.
                    rc = DBC.ExecuteSql5(SQL)

                End If


            Next

            基022F4国入 = True
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is prefixed with
            ' the method name. Callers see which routine failed, while the underlying cause, such
            ' as a format or database error, stays available.
            Throw New Exception("基022F4国入 " & ex.Message, ex)
        End Try

    End Function

End Class
