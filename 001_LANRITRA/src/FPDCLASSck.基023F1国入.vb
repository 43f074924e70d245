Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Overwrites matching rows of 様式23HF01 for year pﾈﾝﾄﾞ from 様式23HF01WK. It returns True once
    ''' all rows are processed, False only when the work array is Nothing, and throws on any other
    ''' failure.
    ''' </summary>
    Public Function 基023F1国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基023F1国入 = False

        ' The result starts as False and becomes True only after the loop finishes, so a caller
        ' sees True whether zero, some or all rows produced an UPDATE. The Nothing check and the
        ' loop both sit inside this Try. An array too short in its first dimension, a failing date
        ' parse, a failing lookup or a failing execution therefore all end in the Catch below
        ' rather than in a return value.
        Try

            ' This is the only path that returns False, and it touches no database.
            If 様式23HF01WK Is Nothing Then
                基023F1国入 = False
                ' Exit Function inside a Try leaves without entering the Catch, so the caller
                ' receives the False already assigned. On this path pﾈﾝﾄﾞ is never parsed and
                ' nothing is looked up or sent, so an unparseable year string raises no error when
                ' the array is Nothing.
                Exit Function
            End If

            ' Reset before each row's statement, so no text carries over from one row to the next.
            Dim 出力データ As String = ""

            ' Rows run along the second dimension. The first row whose column 0 is Nothing or
            ' whose column 1 is empty ends the loop, so rows after a gap are never processed.
            For WK_C23k = 0 To 様式23HF01WK.GetLength(1) - 1
                ' The loop bound comes from GetLength(1), so an array declared as (231, 9) gives
                ' rows 0 to 9, and one with zero length in that dimension skips the body and
                ' returns True. Columns 0 to 3 are read for every row reached, but the SET list
                ' reads positions 4 to 102, 112 to 120, 211 to 229 and 231. The first dimension
                ' must therefore hold at least 232 entries, or the first qualifying row throws
                ' IndexOutOfRangeException into the Catch. Past H02009 a column name no longer
                ' follows its array position by a fixed offset: H02201 reads 112 and H022I reads
                ' 231.
                If 様式23HF01WK(0, WK_C23k) Is Nothing Then
                    ' Leaving the loop here still reaches the True assignment. An array whose
                    ' first row has Nothing in column 0 returns True having sent nothing, and rows
                    ' updated before the gap keep their changes.
                    Exit For
                Else
                    ' VB string comparison treats Nothing as equal to "", so a Nothing in column 1
                    ' also ends the loop.
                    If 様式23HF01WK(1, WK_C23k) = "" Then
                        ' Only an empty or Nothing value stops the loop here. A column 1 of spaces
                        ' passes, and Val("   ") gives 0, so that row is looked up with TCD=0 and,
                        ' if it qualifies, is matched on 都道府県番号 = 0.
                        Exit For
                    End If
                End If

                ' Columns 1 and 2 feed both the CONTL lookup and the WHERE clause through Val, so
                ' "13" and "013" both become 13, and "13A" also becomes 13. VB's And does not
                ' short-circuit, so ワーク参照2 runs for every row that passes the gap checks, and
                ' column 3 is compared even when the lookup does not return 1; the row is updated
                ' only when both sides hold. Columns 4 to 12 are quoted with apostrophes doubled,
                ' so it's is written as 'it''s'. The remaining columns go through Val, which stops
                ' at the first character it cannot read, so "1,234" is written as 1.
                Dim WK_様式番号 = 様式23HF01WK(0, WK_C23k)
                ' The control table is keyed by the year as yyyyMMdd, but the form's WHERE clause
                ' uses pﾈﾝﾄﾞ as given. So "2023/04/01" is looked up as '20230401' in CONTL and
                ' matched as '2023/04/01' in 様式23HF01. pﾈﾝﾄﾞ must parse with Date.Parse under the
                ' current culture, or the run throws.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" &
                    Val(様式23HF01WK(1, WK_C23k)) & " AND HCD=" & Val(様式23HF01WK(2, WK_C23k)), 0) = 1 And 様式23HF01WK(3, WK_C23k) = 1 Then

                    ' The comma is written before each assignment and never after, so the last
                    ' assignment leaves nothing dangling before WHERE. A column added in front
                    ' must start with the empty delimiter. The 'デリミタ = ","' after the last item
                    ' has no effect.
                    Dim デリミタ As String = ""
                    デリミタ = ""
                    出力データ = ""
                    出力データ = 出力データ & "UPDATE 様式23HF01"
                    出力データ = 出力データ & "   SET "
                    出力データ = 出力データ & デリミタ & "H01001 = '" & Replace(様式23HF01WK(4, WK_C23k), "'", "''") & "'"
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01002 = '" & Replace(様式23HF01WK(5, WK_C23k), "'", "''") & "'"
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01003 = '" & Replace(様式23HF01WK(6, WK_C23k), "'", "''") & "'"
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01004 = '" & Replace(様式23HF01WK(7, WK_C23k), "'", "''") & "'"
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01005 = '" & Replace(様式23HF01WK(8, WK_C23k), "'", "''") & "'"
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01006 = '" & Replace(様式23HF01WK(9, WK_C23k), "'", "''") & "'"
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01007 = '" & Replace(様式23HF01WK(10, WK_C23k), "'", "''") & "'"
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01008 = '" & Replace(様式23HF01WK(11, WK_C23k), "'", "''") & "'"
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01009 = '" & Replace(様式23HF01WK(12, WK_C23k), "'", "''") & "'"
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01101 = " & Val(様式23HF01WK(13, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01102 = " & Val(様式23HF01WK(14, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01103 = " & Val(様式23HF01WK(15, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01104 = " & Val(様式23HF01WK(16, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01105 = " & Val(様式23HF01WK(17, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01106 = " & Val(様式23HF01WK(18, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01107 = " & Val(様式23HF01WK(19, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01108 = " & Val(様式23HF01WK(20, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01109 = " & Val(様式23HF01WK(21, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01201 = " & Val(様式23HF01WK(22, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01202 = " & Val(様式23HF01WK(23, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01203 = " & Val(様式23HF01WK(24, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01204 = " & Val(様式23HF01WK(25, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01205 = " & Val(様式23HF01WK(26, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01206 = " & Val(様式23HF01WK(27, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01207 = " & Val(様式23HF01WK(28, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01208 = " & Val(様式23HF01WK(29, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01209 = " & Val(様式23HF01WK(30, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01301 = " & Val(様式23HF01WK(31, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01302 = " & Val(様式23HF01WK(32, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01303 = " & Val(様式23HF01WK(33, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01304 = " & Val(様式23HF01WK(34, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01305 = " & Val(様式23HF01WK(35, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01306 = " & Val(様式23HF01WK(36, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01307 = " & Val(様式23HF01WK(37, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01308 = " & Val(様式23HF01WK(38, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01309 = " & Val(様式23HF01WK(39, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01401 = " & Val(様式23HF01WK(40, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01402 = " & Val(様式23HF01WK(41, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01403 = " & Val(様式23HF01WK(42, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01404 = " & Val(様式23HF01WK(43, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01405 = " & Val(様式23HF01WK(44, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01406 = " & Val(様式23HF01WK(45, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01407 = " & Val(様式23HF01WK(46, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01408 = " & Val(様式23HF01WK(47, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01409 = " & Val(様式23HF01WK(48, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01501 = " & Val(様式23HF01WK(49, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01502 = " & Val(様式23HF01WK(50, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01503 = " & Val(様式23HF01WK(51, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01504 = " & Val(様式23HF01WK(52, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01505 = " & Val(様式23HF01WK(53, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01506 = " & Val(様式23HF01WK(54, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01507 = " & Val(様式23HF01WK(55, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01508 = " & Val(様式23HF01WK(56, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01509 = " & Val(様式23HF01WK(57, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01601 = " & Val(様式23HF01WK(58, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01602 = " & Val(様式23HF01WK(59, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01603 = " & Val(様式23HF01WK(60, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01604 = " & Val(様式23HF01WK(61, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01605 = " & Val(様式23HF01WK(62, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01606 = " & Val(様式23HF01WK(63, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01607 = " & Val(様式23HF01WK(64, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01608 = " & Val(様式23HF01WK(65, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01609 = " & Val(様式23HF01WK(66, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01701 = " & Val(様式23HF01WK(67, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01702 = " & Val(様式23HF01WK(68, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01703 = " & Val(様式23HF01WK(69, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01704 = " & Val(様式23HF01WK(70, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01705 = " & Val(様式23HF01WK(71, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01706 = " & Val(様式23HF01WK(72, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01707 = " & Val(様式23HF01WK(73, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01708 = " & Val(様式23HF01WK(74, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01709 = " & Val(様式23HF01WK(75, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01801 = " & Val(様式23HF01WK(76, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01802 = " & Val(様式23HF01WK(77, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01803 = " & Val(様式23HF01WK(78, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01804 = " & Val(様式23HF01WK(79, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01805 = " & Val(様式23HF01WK(80, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01806 = " & Val(様式23HF01WK(81, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01807 = " & Val(様式23HF01WK(82, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01808 = " & Val(様式23HF01WK(83, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01809 = " & Val(様式23HF01WK(84, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01901 = " & Val(様式23HF01WK(85, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01902 = " & Val(様式23HF01WK(86, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01903 = " & Val(様式23HF01WK(87, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01904 = " & Val(様式23HF01WK(88, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01905 = " & Val(様式23HF01WK(89, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01906 = " & Val(様式23HF01WK(90, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01907 = " & Val(様式23HF01WK(91, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01908 = " & Val(様式23HF01WK(92, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H01909 = " & Val(様式23HF01WK(93, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02001 = " & Val(様式23HF01WK(94, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02002 = " & Val(様式23HF01WK(95, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02003 = " & Val(様式23HF01WK(96, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02004 = " & Val(様式23HF01WK(97, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02005 = " & Val(様式23HF01WK(98, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02006 = " & Val(様式23HF01WK(99, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02007 = " & Val(様式23HF01WK(100, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02008 = " & Val(様式23HF01WK(101, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02009 = " & Val(様式23HF01WK(102, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02201 = " & Val(様式23HF01WK(112, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02202 = " & Val(様式23HF01WK(113, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02203 = " & Val(様式23HF01WK(114, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02204 = " & Val(様式23HF01WK(115, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02205 = " & Val(様式23HF01WK(116, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02206 = " & Val(様式23HF01WK(117, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02207 = " & Val(様式23HF01WK(118, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02208 = " & Val(様式23HF01WK(119, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H02209 = " & Val(様式23HF01WK(120, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H04101 = " & Val(様式23HF01WK(211, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H04102 = " & Val(様式23HF01WK(212, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H04103 = " & Val(様式23HF01WK(213, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H04104 = " & Val(様式23HF01WK(214, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H04105 = " & Val(様式23HF01WK(215, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H04106 = " & Val(様式23HF01WK(216, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H04107 = " & Val(様式23HF01WK(217, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H04108 = " & Val(様式23HF01WK(218, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H04109 = " & Val(様式23HF01WK(219, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H011I = " & Val(様式23HF01WK(220, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H012I = " & Val(様式23HF01WK(221, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H013I = " & Val(様式23HF01WK(222, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H014I = " & Val(様式23HF01WK(223, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H015I = " & Val(様式23HF01WK(224, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H016I = " & Val(様式23HF01WK(225, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H017I = " & Val(様式23HF01WK(226, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H018I = " & Val(様式23HF01WK(227, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H019I = " & Val(様式23HF01WK(228, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H020I = " & Val(様式23HF01WK(229, WK_C23k))
                    デリミタ = ","
                    出力データ = 出力データ & デリミタ & "H022I = " & Val(様式23HF01WK(231, WK_C23k))
                    デリミタ = ","

                    '共通
                    出力データ = 出力データ & " WHERE "
                    出力データ = 出力データ & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    出力データ = 出力データ & " AND 都道府県番号 = " & Val(様式23HF01WK(1, WK_C23k))
                    出力データ = 出力データ & " AND 保険者番号 = " & Val(様式23HF01WK(2, WK_C23k))

                    ' Each qualifying row is sent as its own statement. If a later row throws,
                    ' statements already sent are not undone here. The returned count is not
                    ' checked, so a key absent from 様式23HF01 passes without notice.
                    Dim 実行結果 As Integer = DBC.ExecuteSql5(出力データ)

                End If

            Next

            基023F1国入 = True
        Catch ex As Exception
            ' Every failure, whether in parsing, the lookup, conversion or execution, surfaces as
            ' an exception carrying this method's name with the original kept as inner exception.
            ' The method never returns False for these.
            Throw New Exception("基023F1国入 " & ex.Message, ex)
        End Try

    End Function

End Class
