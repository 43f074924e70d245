' Writes records from the shared two-dimensional work array 様式21HF12WK back into the 様式21HF12
' table, one UPDATE statement per record. 基021F12国入 walks the array's second dimension and treats
' each column as one record. The first rows of a record hold its identifying values and the later
' rows hold the figures to store. A record is written only when a lookup through ワーク参照2 against
' CONTL returns 1 and row 3 of that record equals 1. The array must be filled before this method
' is called; if it is Nothing, the method returns False without touching the database.
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Takes the year value, which is used both as the date for the CONTL lookup and as the 年度 key
    ''' of each UPDATE. Returns True once every record up to the first blank one has been handled.
    ''' Returns False only when the work array is missing. Any other failure, such as a year that
    ''' cannot be parsed or an array with too few rows, comes back as an exception rather than a
    ''' False result.
    ''' </summary>
    Public Function 基021F12国入(pﾈﾝﾄﾞ As String) As Boolean
        Dim rtn As Boolean = False
        Dim sql, wstr As String
        Dim i As Integer
        Dim rc As Integer

        Try
            ' Stops before any SQL is built, because there is no record to read. Exit Function
            ' returns the function's own default value, which is False for Boolean.
            If 様式21HF12WK Is Nothing Then
                rtn = False
                Exit Function
            End If

            sql = ""
            ' Columns of the array are records and rows are fields within a record. GetLength(1)
            ' is the record count, so an array declared with 10 columns gives i from 0 to 9.
            For i = 0 To 様式21HF12WK.GetLength(1) - 1
                ' A record with Nothing in row 0 or an empty string in row 1 ends the whole loop,
                ' not just that record. Records placed after the first blank column are therefore
                ' never written, so the array has to be packed from column 0 with no gaps.
                If 様式21HF12WK(0, i) Is Nothing OrElse 様式21HF12WK(1, i) = "" Then : Exit For : End If

                Dim jj As String = 様式21HF12WK(0, i)
                ' Both conditions must hold for a write. First, ワーク参照2 on CONTL, with the year,
                ' row 1 as TCD and row 2 as HCD, must return 1. Second, row 3 must equal 1. The
                ' year is parsed as a date and rewritten as a four-digit year, two-digit month and
                ' two-digit day with no separators. A year string that Date.Parse cannot read
                ' therefore raises an exception at the first non-blank record. Rows 1 and 2 pass
                ' through Val, so "13abc" becomes 13 and an empty string becomes 0.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF12WK(1, i)) & " AND HCD=" & Val(様式21HF12WK(2, i)), 0) = 1 And 様式21HF12WK(3, i) = 1 Then
                    wstr = ""
                    wstr = ""

                    ' sql is reset for each record, so every matching record gets its own complete
                    ' UPDATE statement instead of adding to the previous one.
                    sql = ""
                    sql = sql & "UPDATE 様式21HF12"
                    sql = sql & "   SET "
                    ' wstr is the separator placed before each assignment. It is empty for the
                    ' first column and a comma for every later one, which keeps a leading comma
                    ' out of the SET list. Every value goes through Val, so non-numeric text is
                    ' stored as 0 and a value such as "12.5kg" is stored as 12.5.
                    sql = sql & wstr & "H02301 = " & Val(様式21HF12WK(4, i))
                    wstr = ","
                    sql = sql & wstr & "H02302 = " & Val(様式21HF12WK(5, i))
                    wstr = ","
                    sql = sql & wstr & "H02303 = " & Val(様式21HF12WK(6, i))
                    wstr = ","
                    sql = sql & wstr & "H02304 = " & Val(様式21HF12WK(7, i))
                    wstr = ","
                    sql = sql & wstr & "H02305 = " & Val(様式21HF12WK(8, i))
                    wstr = ","
                    sql = sql & wstr & "H02306 = " & Val(様式21HF12WK(9, i))
                    wstr = ","
                    sql = sql & wstr & "H02307 = " & Val(様式21HF12WK(10, i))
                    wstr = ","
                    sql = sql & wstr & "H02308 = " & Val(様式21HF12WK(11, i))
                    wstr = ","
                    sql = sql & wstr & "H02309 = " & Val(様式21HF12WK(12, i))
                    wstr = ","
                    sql = sql & wstr & "H02401 = " & Val(様式21HF12WK(13, i))
                    wstr = ","
                    sql = sql & wstr & "H02402 = " & Val(様式21HF12WK(14, i))
                    wstr = ","
                    sql = sql & wstr & "H02403 = " & Val(様式21HF12WK(15, i))
                    wstr = ","
                    sql = sql & wstr & "H02404 = " & Val(様式21HF12WK(16, i))
                    wstr = ","
                    sql = sql & wstr & "H02405 = " & Val(様式21HF12WK(17, i))
                    wstr = ","
                    sql = sql & wstr & "H02406 = " & Val(様式21HF12WK(18, i))
                    wstr = ","
                    sql = sql & wstr & "H02407 = " & Val(様式21HF12WK(19, i))
                    wstr = ","
                    sql = sql & wstr & "H02408 = " & Val(様式21HF12WK(20, i))
                    wstr = ","
                    sql = sql & wstr & "H02409 = " & Val(様式21HF12WK(21, i))
                    wstr = ","
                    ' Rows 4 to 39 fill four blocks of nine columns in order, H023xx through
                    ' H026xx. The row index is 4, plus nine times the block position, plus the
                    ' column suffix minus one. For example, H02503 is block position 2, suffix 03,
                    ' so it comes from row 4 + 18 + 2 = 24.
                    sql = sql & wstr & "H02501 = " & Val(様式21HF12WK(22, i))
                    wstr = ","
                    sql = sql & wstr & "H02502 = " & Val(様式21HF12WK(23, i))
                    wstr = ","
                    sql = sql & wstr & "H02503 = " & Val(様式21HF12WK(24, i))
                    wstr = ","
                    sql = sql & wstr & "H02504 = " & Val(様式21HF12WK(25, i))
                    wstr = ","
                    sql = sql & wstr & "H02505 = " & Val(様式21HF12WK(26, i))
                    wstr = ","
                    sql = sql & wstr & "H02506 = " & Val(様式21HF12WK(27, i))
                    wstr = ","
                    sql = sql & wstr & "H02507 = " & Val(様式21HF12WK(28, i))
                    wstr = ","
                    sql = sql & wstr & "H02508 = " & Val(様式21HF12WK(29, i))
                    wstr = ","
                    sql = sql & wstr & "H02509 = " & Val(様式21HF12WK(30, i))
                    wstr = ","
                    sql = sql & wstr & "H02601 = " & Val(様式21HF12WK(31, i))
                    wstr = ","
                    sql = sql & wstr & "H02602 = " & Val(様式21HF12WK(32, i))
                    wstr = ","
                    sql = sql & wstr & "H02603 = " & Val(様式21HF12WK(33, i))
                    wstr = ","
                    sql = sql & wstr & "H02604 = " & Val(様式21HF12WK(34, i))
                    wstr = ","
                    sql = sql & wstr & "H02605 = " & Val(様式21HF12WK(35, i))
                    wstr = ","
                    sql = sql & wstr & "H02606 = " & Val(様式21HF12WK(36, i))
                    wstr = ","
                    sql = sql & wstr & "H02607 = " & Val(様式21HF12WK(37, i))
                    wstr = ","
                    sql = sql & wstr & "H02608 = " & Val(様式21HF12WK(38, i))
                    wstr = ","
                    sql = sql & wstr & "H02609 = " & Val(様式21HF12WK(39, i))
                    wstr = ","

                    ' Rows 40 to 75 are not read. The statement continues at row 76 with twelve
                    ' blocks of seven columns, consumed in sequence up to row 159. For example,
                    ' H05403 is the second block, suffix 03, so it comes from row 76 + 7 + 2 = 85.
                    sql = sql & wstr & "H05301 = " & Val(様式21HF12WK(76, i))
                    wstr = ","
                    sql = sql & wstr & "H05302 = " & Val(様式21HF12WK(77, i))
                    wstr = ","
                    sql = sql & wstr & "H05303 = " & Val(様式21HF12WK(78, i))
                    wstr = ","
                    sql = sql & wstr & "H05304 = " & Val(様式21HF12WK(79, i))
                    wstr = ","
                    sql = sql & wstr & "H05305 = " & Val(様式21HF12WK(80, i))
                    wstr = ","
                    sql = sql & wstr & "H05306 = " & Val(様式21HF12WK(81, i))
                    wstr = ","
                    sql = sql & wstr & "H05307 = " & Val(様式21HF12WK(82, i))
                    wstr = ","
                    sql = sql & wstr & "H05401 = " & Val(様式21HF12WK(83, i))
                    wstr = ","
                    sql = sql & wstr & "H05402 = " & Val(様式21HF12WK(84, i))
                    wstr = ","
                    sql = sql & wstr & "H05403 = " & Val(様式21HF12WK(85, i))
                    wstr = ","
                    sql = sql & wstr & "H05404 = " & Val(様式21HF12WK(86, i))
                    wstr = ","
                    sql = sql & wstr & "H05405 = " & Val(様式21HF12WK(87, i))
                    wstr = ","
                    sql = sql & wstr & "H05406 = " & Val(様式21HF12WK(88, i))
                    wstr = ","
                    sql = sql & wstr & "H05407 = " & Val(様式21HF12WK(89, i))
                    wstr = ","
                    sql = sql & wstr & "H05501 = " & Val(様式21HF12WK(90, i))
                    wstr = ","
                    sql = sql & wstr & "H05502 = " & Val(様式21HF12WK(91, i))
                    wstr = ","
                    sql = sql & wstr & "H05503 = " & Val(様式21HF12WK(92, i))
                    wstr = ","
                    sql = sql & wstr & "H05504 = " & Val(様式21HF12WK(93, i))
                    wstr = ","
                    sql = sql & wstr & "H05505 = " & Val(様式21HF12WK(94, i))
                    wstr = ","
                    sql = sql & wstr & "H05506 = " & Val(様式21HF12WK(95, i))
                    wstr = ","
                    sql = sql & wstr & "H05507 = " & Val(様式21HF12WK(96, i))
                    wstr = ","
                    sql = sql & wstr & "H05601 = " & Val(様式21HF12WK(97, i))
                    wstr = ","
                    sql = sql & wstr & "H05602 = " & Val(様式21HF12WK(98, i))
                    wstr = ","
                    sql = sql & wstr & "H05603 = " & Val(様式21HF12WK(99, i))
                    wstr = ","
                    sql = sql & wstr & "H05604 = " & Val(様式21HF12WK(100, i))
                    wstr = ","
                    sql = sql & wstr & "H05605 = " & Val(様式21HF12WK(101, i))
                    wstr = ","
                    sql = sql & wstr & "H05606 = " & Val(様式21HF12WK(102, i))
                    wstr = ","
                    sql = sql & wstr & "H05607 = " & Val(様式21HF12WK(103, i))
                    wstr = ","
                    sql = sql & wstr & "H05701 = " & Val(様式21HF12WK(104, i))
                    wstr = ","
                    sql = sql & wstr & "H05702 = " & Val(様式21HF12WK(105, i))
                    wstr = ","
                    sql = sql & wstr & "H05703 = " & Val(様式21HF12WK(106, i))
                    wstr = ","
                    sql = sql & wstr & "H05704 = " & Val(様式21HF12WK(107, i))
                    wstr = ","
                    sql = sql & wstr & "H05705 = " & Val(様式21HF12WK(108, i))
                    wstr = ","
                    sql = sql & wstr & "H05706 = " & Val(様式21HF12WK(109, i))
                    wstr = ","
                    sql = sql & wstr & "H05707 = " & Val(様式21HF12WK(110, i))
                    wstr = ","
                    sql = sql & wstr & "H05801 = " & Val(様式21HF12WK(111, i))
                    wstr = ","
                    sql = sql & wstr & "H05802 = " & Val(様式21HF12WK(112, i))
                    wstr = ","
                    sql = sql & wstr & "H05803 = " & Val(様式21HF12WK(113, i))
                    wstr = ","
                    sql = sql & wstr & "H05804 = " & Val(様式21HF12WK(114, i))
                    wstr = ","
                    sql = sql & wstr & "H05805 = " & Val(様式21HF12WK(115, i))
                    wstr = ","
                    sql = sql & wstr & "H05806 = " & Val(様式21HF12WK(116, i))
                    wstr = ","
                    sql = sql & wstr & "H05807 = " & Val(様式21HF12WK(117, i))
                    wstr = ","
                    sql = sql & wstr & "H05901 = " & Val(様式21HF12WK(118, i))
                    wstr = ","
                    sql = sql & wstr & "H05902 = " & Val(様式21HF12WK(119, i))
                    wstr = ","
                    sql = sql & wstr & "H05903 = " & Val(様式21HF12WK(120, i))
                    wstr = ","
                    sql = sql & wstr & "H05904 = " & Val(様式21HF12WK(121, i))
                    wstr = ","
                    sql = sql & wstr & "H05905 = " & Val(様式21HF12WK(122, i))
                    wstr = ","
                    sql = sql & wstr & "H05906 = " & Val(様式21HF12WK(123, i))
                    wstr = ","
                    sql = sql & wstr & "H05907 = " & Val(様式21HF12WK(124, i))
                    wstr = ","
                    sql = sql & wstr & "H06001 = " & Val(様式21HF12WK(125, i))
                    wstr = ","
                    sql = sql & wstr & "H06002 = " & Val(様式21HF12WK(126, i))
                    wstr = ","
                    sql = sql & wstr & "H06003 = " & Val(様式21HF12WK(127, i))
                    wstr = ","
                    sql = sql & wstr & "H06004 = " & Val(様式21HF12WK(128, i))
                    wstr = ","
                    sql = sql & wstr & "H06005 = " & Val(様式21HF12WK(129, i))
                    wstr = ","
                    sql = sql & wstr & "H06006 = " & Val(様式21HF12WK(130, i))
                    wstr = ","
                    sql = sql & wstr & "H06007 = " & Val(様式21HF12WK(131, i))
                    wstr = ","
                    ' The column names jump from H060 to H063, but the array index carries on
                    ' without a gap at 132. From here on, the number in a column name no longer
                    ' maps directly to its row offset.
                    sql = sql & wstr & "H06301 = " & Val(様式21HF12WK(132, i))
                    wstr = ","
                    sql = sql & wstr & "H06302 = " & Val(様式21HF12WK(133, i))
                    wstr = ","
                    sql = sql & wstr & "H06303 = " & Val(様式21HF12WK(134, i))
                    wstr = ","
                    sql = sql & wstr & "H06304 = " & Val(様式21HF12WK(135, i))
                    wstr = ","
                    sql = sql & wstr & "H06305 = " & Val(様式21HF12WK(136, i))
                    wstr = ","
                    sql = sql & wstr & "H06306 = " & Val(様式21HF12WK(137, i))
                    wstr = ","
                    sql = sql & wstr & "H06307 = " & Val(様式21HF12WK(138, i))
                    wstr = ","
                    sql = sql & wstr & "H06401 = " & Val(様式21HF12WK(139, i))
                    wstr = ","
                    sql = sql & wstr & "H06402 = " & Val(様式21HF12WK(140, i))
                    wstr = ","
                    sql = sql & wstr & "H06403 = " & Val(様式21HF12WK(141, i))
                    wstr = ","
                    sql = sql & wstr & "H06404 = " & Val(様式21HF12WK(142, i))
                    wstr = ","
                    sql = sql & wstr & "H06405 = " & Val(様式21HF12WK(143, i))
                    wstr = ","
                    sql = sql & wstr & "H06406 = " & Val(様式21HF12WK(144, i))
                    wstr = ","
                    sql = sql & wstr & "H06407 = " & Val(様式21HF12WK(145, i))
                    wstr = ","
                    sql = sql & wstr & "H06501 = " & Val(様式21HF12WK(146, i))
                    wstr = ","
                    sql = sql & wstr & "H06502 = " & Val(様式21HF12WK(147, i))
                    wstr = ","
                    sql = sql & wstr & "H06503 = " & Val(様式21HF12WK(148, i))
                    wstr = ","
                    sql = sql & wstr & "H06504 = " & Val(様式21HF12WK(149, i))
                    wstr = ","
                    sql = sql & wstr & "H06505 = " & Val(様式21HF12WK(150, i))
                    wstr = ","
                    sql = sql & wstr & "H06506 = " & Val(様式21HF12WK(151, i))
                    wstr = ","
                    sql = sql & wstr & "H06507 = " & Val(様式21HF12WK(152, i))
                    wstr = ","
                    sql = sql & wstr & "H06601 = " & Val(様式21HF12WK(153, i))
                    wstr = ","
                    sql = sql & wstr & "H06602 = " & Val(様式21HF12WK(154, i))
                    wstr = ","
                    sql = sql & wstr & "H06603 = " & Val(様式21HF12WK(155, i))
                    wstr = ","
                    sql = sql & wstr & "H06604 = " & Val(様式21HF12WK(156, i))
                    wstr = ","
                    sql = sql & wstr & "H06605 = " & Val(様式21HF12WK(157, i))
                    wstr = ","
                    sql = sql & wstr & "H06606 = " & Val(様式21HF12WK(158, i))
                    wstr = ","
                    sql = sql & wstr & "H06607 = " & Val(様式21HF12WK(159, i))
                    wstr = ","

                    sql = sql & wstr & "H023I = " & Val(様式21HF12WK(244, i))
                    wstr = ","
                    sql = sql & wstr & "H024I = " & Val(様式21HF12WK(245, i))
                    wstr = ","
                    sql = sql & wstr & "H025I = " & Val(様式21HF12WK(246, i))
                    wstr = ","
                    sql = sql & wstr & "H026I = " & Val(様式21HF12WK(247, i))
                    wstr = ","
                    sql = sql & wstr & "H053I = " & Val(様式21HF12WK(252, i))
                    wstr = ","
                    sql = sql & wstr & "H054I = " & Val(様式21HF12WK(253, i))
                    wstr = ","
                    sql = sql & wstr & "H055I = " & Val(様式21HF12WK(254, i))
                    wstr = ","
                    sql = sql & wstr & "H056I = " & Val(様式21HF12WK(255, i))
                    wstr = ","
                    sql = sql & wstr & "H057I = " & Val(様式21HF12WK(256, i))
                    wstr = ","
                    sql = sql & wstr & "H058I = " & Val(様式21HF12WK(257, i))
                    wstr = ","
                    sql = sql & wstr & "H059I = " & Val(様式21HF12WK(258, i))
                    wstr = ","
                    sql = sql & wstr & "H060I = " & Val(様式21HF12WK(259, i))
                    wstr = ","
                    sql = sql & wstr & "H063I = " & Val(様式21HF12WK(260, i))
                    wstr = ","
                    sql = sql & wstr & "H064I = " & Val(様式21HF12WK(261, i))
                    wstr = ","
                    sql = sql & wstr & "H065I = " & Val(様式21HF12WK(262, i))
                    wstr = ","
                    sql = sql & wstr & "H066I = " & Val(様式21HF12WK(263, i))
                    wstr = ","

                    ' WHERE is appended directly, so the comma left in wstr after the last
                    ' assignment never reaches the statement.
                    sql = sql & " WHERE "
                    ' Here the year is written exactly as given, with single quotes doubled so it
                    ' stays inside the SQL literal. The CONTL lookup above uses the reformatted
                    ' date instead.
                    sql = sql & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' The same two Val-converted rows that chose the CONTL entry also pick the
                    ' target row, so the lookup and the update refer to the same keys.
                    sql = sql & " AND 都道府県番号 = " & Val(様式21HF12WK(1, i))
                    sql = sql & " AND 保険者番号 = " & Val(様式21HF12WK(2, i))
                    ' Runs this record's statement before the loop moves on, so each record is
                    ' sent as its own statement.
                    rc = DBC.ExecuteSql5(sql)
                End If
            Next i

            ' Reached whenever the loop ends normally, whether at a blank record or after the last
            ' column. This includes the case where no record passed the check and nothing was
            ' written.
            rtn = True

        Catch ex As Exception
            ' Puts the method name in front of the original message and keeps the original
            ' exception as the inner exception, so callers can tell where the failure happened.
            Throw New Exception("基021F12国入 " & ex.Message, ex)
        End Try
        ' Returns True after a completed pass; the only False result comes from the early exit
        ' when the array is missing.
        Return rtn
    End Function
End Class
