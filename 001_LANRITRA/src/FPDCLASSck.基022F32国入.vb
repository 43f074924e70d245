' Writes rows of the shared two-dimensional work array 様式22HF32WK back to the database, one UPDATE
' per qualifying row. The first index picks a field and the second picks a row. Fields 1 and 2 are
' the keys matched against 都道府県番号 and 保険者番号, field 3 chooses the target, and fields 4–12 and
' 67–110 become column values. 基022F32国入 takes rows whose field 3 is 1 and updates 様式22HF32, while
' 基022F32続国入 takes rows whose field 3 is 2 and updates 様式22HF32N. The array must be filled before
' either is called, and Option Strict Off is what lets its cells be compared with both strings and
' integers.
Option Strict Off
Option Explicit On

Partial Public Class FPDCLASSck

    '#############################################################
    '#  機能      : 基022F32国入
    '#  返り値    :
    '#  機能説明  :
    '#
    '#  備考      :
    '#############################################################
    Public Function 基022F32国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基022F32国入 = False
        Dim wSQLSTR As String
        Dim wHCd As String
        Dim wLine As Integer
        Dim wKEY As String
        Dim wV As String
        Dim wRet As Integer

        Try
            ' A missing work array is the only case that returns False; every other failure
            ' reaches the caller as an exception from the Catch below.
            If 様式22HF32WK Is Nothing Then Return False

            wSQLSTR = ""
            ' GetLength(1) is the row count, so wLine walks rows while the first index selects
            ' fields.
            For wLine = 0 To 様式22HF32WK.GetLength(1) - 1
                ' OrElse keeps field 1 from being read when field 0 is Nothing. The first row
                ' failing this test ends the whole scan, so rows after a gap are never written,
                ' and a blank first row gives True with no updates.
                If 様式22HF32WK(0, wLine) Is Nothing OrElse 様式22HF32WK(1, wLine) = "" Then
                    Exit For
                End If

                wHCd = 様式22HF32WK(0, wLine)
                ' The two conditions are joined with And, not AndAlso, so ワーク参照2 runs for every
                ' row, even when field 3 is not 1. The lookup key uses the year reformatted
                ' through Date.Parse to yyyyMMdd, while the WHERE clause uses pﾈﾝﾄﾞ verbatim. Text
                ' that Date.Parse cannot read throws here, after statements for earlier rows have
                ' already been sent to DBC.ExecuteSql5.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式22HF32WK(1, wLine)) & " AND HCD=" & Val(様式22HF32WK(2, wLine)), 0) = 1 And 様式22HF32WK(3, wLine) = 1 Then
                    ' wV is the separator. It is empty before the first SET item and a comma
                    ' afterwards, so the list never begins with a comma.
                    wV = ""
                    wKEY = ""
                    ' The statement is rebuilt from empty for each qualifying row.
                    wSQLSTR = ""
                    wSQLSTR = wSQLSTR & "UPDATE 様式22HF32"
                    wSQLSTR = wSQLSTR & "   SET "
                    ' Fields 4 to 12 map in order to H09101–H09109. Fields 13 to 66 are not
                    ' written by this statement.
                    wSQLSTR = wSQLSTR & wV & "H09101 = " & Val(様式22HF32WK(4, wLine))
                    wV = ","
                    ' Val turns each cell into a number before it is spliced in, so the cell text
                    ' itself never enters the SQL. An empty cell gives 0, "12" gives 12, and
                    ' "1,234" gives 1 because Val stops at the comma.
                    wSQLSTR = wSQLSTR & wV & "H09102 = " & Val(様式22HF32WK(5, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09103 = " & Val(様式22HF32WK(6, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09104 = " & Val(様式22HF32WK(7, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09105 = " & Val(様式22HF32WK(8, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09106 = " & Val(様式22HF32WK(9, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09107 = " & Val(様式22HF32WK(10, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09108 = " & Val(様式22HF32WK(11, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09109 = " & Val(様式22HF32WK(12, wLine))
                    ' The field index jumps to 67 here and then runs without gaps: H09801 takes
                    ' field 67, H10101 takes field 94, and H11004 takes field 109.
                    wSQLSTR = wSQLSTR & wV & "H09801 = " & Val(様式22HF32WK(67, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09802 = " & Val(様式22HF32WK(68, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09803 = " & Val(様式22HF32WK(69, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09804 = " & Val(様式22HF32WK(70, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09805 = " & Val(様式22HF32WK(71, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09806 = " & Val(様式22HF32WK(72, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09807 = " & Val(様式22HF32WK(73, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09808 = " & Val(様式22HF32WK(74, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09809 = " & Val(様式22HF32WK(75, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09901 = " & Val(様式22HF32WK(76, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09902 = " & Val(様式22HF32WK(77, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09903 = " & Val(様式22HF32WK(78, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09904 = " & Val(様式22HF32WK(79, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09905 = " & Val(様式22HF32WK(80, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09906 = " & Val(様式22HF32WK(81, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09907 = " & Val(様式22HF32WK(82, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09908 = " & Val(様式22HF32WK(83, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09909 = " & Val(様式22HF32WK(84, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10001 = " & Val(様式22HF32WK(85, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10002 = " & Val(様式22HF32WK(86, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10003 = " & Val(様式22HF32WK(87, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10004 = " & Val(様式22HF32WK(88, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10005 = " & Val(様式22HF32WK(89, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10006 = " & Val(様式22HF32WK(90, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10007 = " & Val(様式22HF32WK(91, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10008 = " & Val(様式22HF32WK(92, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10009 = " & Val(様式22HF32WK(93, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10101 = " & Val(様式22HF32WK(94, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10102 = " & Val(様式22HF32WK(95, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10103 = " & Val(様式22HF32WK(96, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10104 = " & Val(様式22HF32WK(97, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10801 = " & Val(様式22HF32WK(98, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10802 = " & Val(様式22HF32WK(99, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10803 = " & Val(様式22HF32WK(100, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10804 = " & Val(様式22HF32WK(101, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10901 = " & Val(様式22HF32WK(102, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10902 = " & Val(様式22HF32WK(103, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10903 = " & Val(様式22HF32WK(104, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10904 = " & Val(様式22HF32WK(105, wLine))
                    wSQLSTR = wSQLSTR & wV & "H11001 = " & Val(様式22HF32WK(106, wLine))
                    wSQLSTR = wSQLSTR & wV & "H11002 = " & Val(様式22HF32WK(107, wLine))
                    wSQLSTR = wSQLSTR & wV & "H11003 = " & Val(様式22HF32WK(108, wLine))
                    wSQLSTR = wSQLSTR & wV & "H11004 = " & Val(様式22HF32WK(109, wLine))
                    ' Field 110 is the highest index read, so every row must have at least 111
                    ' fields or this access throws.
                    wSQLSTR = wSQLSTR & wV & "入力フラグ = " & Val(様式22HF32WK(110, wLine))
                    wSQLSTR = wSQLSTR & " WHERE "
                    ' 年度 is compared as a quoted string with embedded single quotes doubled. The
                    ' raw pﾈﾝﾄﾞ text must therefore equal the stored value exactly, not the
                    ' yyyyMMdd form used by the lookup.
                    wSQLSTR = wSQLSTR & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    ' The key fields also pass through Val, so a cell holding "01" is written as
                    ' 1.
                    wSQLSTR = wSQLSTR & " AND 都道府県番号 = " & Val(様式22HF32WK(1, wLine))
                    wSQLSTR = wSQLSTR & " AND 保険者番号 = " & Val(様式22HF32WK(2, wLine))

                    ' Each statement is sent as soon as it is built, one per row, not batched
                    ' after the loop.
                    wRet = DBC.ExecuteSql5(wSQLSTR)
                End If
            Next

            '終了処理
            基022F32国入 = True
        Catch ex As Exception
            ' Rethrows with the function name prefixed to the message and the original kept as
            ' InnerException, so callers get an exception rather than a False return.
            Throw New Exception("基022F32国入 " & ex.Message, ex)
        End Try
    End Function

    '#############################################################
    '#  機能      : 基022F32続国入
    '#  返り値    :
    '#  機能説明  :
    '#
    '#  備考      :
    '#############################################################
    Public Function 基022F32続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基022F32続国入 = False
        Dim wSQLSTR As String
        Dim wHCd As String
        Dim wLine As Integer
        Dim wKEY As String
        Dim wV As String
        Dim wRet As Integer

        Try
            ' As in 基022F32国入, only a missing array yields False.
            If 様式22HF32WK Is Nothing Then Return False

            wSQLSTR = ""
            For wLine = 0 To 様式22HF32WK.GetLength(1) - 1
                ' The same end-of-data rule applies here: the first row with no field 0 or an
                ' empty field 1 stops the scan.
                If 様式22HF32WK(0, wLine) Is Nothing OrElse 様式22HF32WK(1, wLine) = "" Then
                    Exit For
                End If

                wHCd = 様式22HF32WK(0, wLine)
                ' This is the same gate as in 基022F32国入, except that field 3 must be 2. Each row
                ' therefore goes to at most one of the two functions, and to neither when field 3
                ' holds any other value. And again evaluates ワーク参照2 for every row.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式22HF32WK(1, wLine)) & " AND HCD=" & Val(様式22HF32WK(2, wLine)), 0) = 1 And 様式22HF32WK(3, wLine) = 2 Then
                    wV = ""
                    wKEY = ""
                    wSQLSTR = ""
                    ' Targets 様式22HF32N. The SET list below repeats the field mapping of 基022F32国入
                    ' column for column, and a mapping change made in one function does not carry
                    ' over to the other.
                    wSQLSTR = wSQLSTR & "UPDATE 様式22HF32N"
                    wSQLSTR = wSQLSTR & "   SET "
                    wSQLSTR = wSQLSTR & wV & "H09101 = " & Val(様式22HF32WK(4, wLine))
                    wV = ","
                    wSQLSTR = wSQLSTR & wV & "H09102 = " & Val(様式22HF32WK(5, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09103 = " & Val(様式22HF32WK(6, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09104 = " & Val(様式22HF32WK(7, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09105 = " & Val(様式22HF32WK(8, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09106 = " & Val(様式22HF32WK(9, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09107 = " & Val(様式22HF32WK(10, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09108 = " & Val(様式22HF32WK(11, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09109 = " & Val(様式22HF32WK(12, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09801 = " & Val(様式22HF32WK(67, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09802 = " & Val(様式22HF32WK(68, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09803 = " & Val(様式22HF32WK(69, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09804 = " & Val(様式22HF32WK(70, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09805 = " & Val(様式22HF32WK(71, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09806 = " & Val(様式22HF32WK(72, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09807 = " & Val(様式22HF32WK(73, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09808 = " & Val(様式22HF32WK(74, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09809 = " & Val(様式22HF32WK(75, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09901 = " & Val(様式22HF32WK(76, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09902 = " & Val(様式22HF32WK(77, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09903 = " & Val(様式22HF32WK(78, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09904 = " & Val(様式22HF32WK(79, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09905 = " & Val(様式22HF32WK(80, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09906 = " & Val(様式22HF32WK(81, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09907 = " & Val(様式22HF32WK(82, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09908 = " & Val(様式22HF32WK(83, wLine))
                    wSQLSTR = wSQLSTR & wV & "H09909 = " & Val(様式22HF32WK(84, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10001 = " & Val(様式22HF32WK(85, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10002 = " & Val(様式22HF32WK(86, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10003 = " & Val(様式22HF32WK(87, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10004 = " & Val(様式22HF32WK(88, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10005 = " & Val(様式22HF32WK(89, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10006 = " & Val(様式22HF32WK(90, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10007 = " & Val(様式22HF32WK(91, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10008 = " & Val(様式22HF32WK(92, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10009 = " & Val(様式22HF32WK(93, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10101 = " & Val(様式22HF32WK(94, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10102 = " & Val(様式22HF32WK(95, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10103 = " & Val(様式22HF32WK(96, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10104 = " & Val(様式22HF32WK(97, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10801 = " & Val(様式22HF32WK(98, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10802 = " & Val(様式22HF32WK(99, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10803 = " & Val(様式22HF32WK(100, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10804 = " & Val(様式22HF32WK(101, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10901 = " & Val(様式22HF32WK(102, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10902 = " & Val(様式22HF32WK(103, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10903 = " & Val(様式22HF32WK(104, wLine))
                    wSQLSTR = wSQLSTR & wV & "H10904 = " & Val(様式22HF32WK(105, wLine))
                    wSQLSTR = wSQLSTR & wV & "H11001 = " & Val(様式22HF32WK(106, wLine))
                    wSQLSTR = wSQLSTR & wV & "H11002 = " & Val(様式22HF32WK(107, wLine))
                    wSQLSTR = wSQLSTR & wV & "H11003 = " & Val(様式22HF32WK(108, wLine))
                    wSQLSTR = wSQLSTR & wV & "H11004 = " & Val(様式22HF32WK(109, wLine))
                    ' Field 110 feeds 入力フラグ here too, so rows of the array need the same width as
                    ' in 基022F32国入.
                    wSQLSTR = wSQLSTR & wV & "入力フラグ = " & Val(様式22HF32WK(110, wLine))
                    wSQLSTR = wSQLSTR & " WHERE "
                    ' The year is again matched as the verbatim, quote-doubled pﾈﾝﾄﾞ text, not the
                    ' yyyyMMdd form used in the lookup above.
                    wSQLSTR = wSQLSTR & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    wSQLSTR = wSQLSTR & " AND 都道府県番号 = " & Val(様式22HF32WK(1, wLine))
                    wSQLSTR = wSQLSTR & " AND 保険者番号 = " & Val(様式22HF32WK(2, wLine))

                    ' One statement per qualifying row, sent immediately inside the loop.
                    wRet = DBC.ExecuteSql5(wSQLSTR)
                End If
            Next

            '終了処理
            基022F32続国入 = True
        Catch ex As Exception
            ' The message is prefixed with this function's name, so a failure can be told apart
            ' from one raised in 基022F32国入.
            Throw New Exception("基022F32続国入 " & ex.Message, ex)
        End Try
    End Function

End Class
