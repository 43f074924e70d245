' Copies per-row values from the 2-D work array 様式22HF1WK into existing rows of table 様式22HF1N,
' sending one UPDATE statement per qualifying row. The array is indexed as field by row: fields 0
' and 1 must be filled for a row to count, fields 1 and 2 identify the row in both the CONTL
' lookup and the UPDATE's WHERE, field 3 gates the write, and fields 4 onward supply column
' values. For each row, ワーク参照2 is consulted against CONTL first, and the UPDATE is built and sent
' through DBC.ExecuteSql5 only when it returns 1 and field 3 equals 2. The work array must be
' filled before this is called, or the method returns False without touching the database.
Option Strict Off
Option Explicit On


Partial Public Class FPDCLASSck

    '''<summary>
    ''' 様式22HF1 続国入
    '''</summary>
    Public Function 基022F1続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        ' Any exception in the loop, including a Date.Parse failure on pﾈﾝﾄﾞ or a database error,
        ' is caught below and rethrown; UPDATEs already sent for earlier rows are not undone by
        ' this method.
        Try
            'マスタ存在チェック
            If 様式22HF1WK Is Nothing Then
                基022F1続国入 = False
                ' False means only that the work array was never set; an allocated array with no
                ' usable rows still returns True.
                Exit Function
            End If
            ' Rebuilt from empty for every qualifying row, so each statement carries only that
            ' row's values.
            Dim strSQL As String = ""

            ' GetLength(1) is the row count, because dimension 0 indexes fields; row i is read as
            ' 様式22HF1WK(field, i).
            For i As Integer = 0 To 様式22HF1WK.GetLength(1) - 1
                ' The first row whose field 0 is Nothing or whose field 1 is empty ends the whole
                ' loop, so filled rows after such a gap are never processed; rows must be packed
                ' from index 0.
                If 様式22HF1WK(0, i) Is Nothing OrElse 様式22HF1WK(1, i) = "" Then Exit For
                Dim 県コード = 様式22HF1WK(0, i)
                ' CONTL is searched with pﾈﾝﾄﾞ parsed by Date.Parse under the current culture and
                ' reformatted as yyyyMMdd, so a date string with separators becomes eight digits;
                ' unparseable input throws. TCD and HCD come from fields 1 and 2 through Val, so
                ' "0012" becomes 12. Because And does not short-circuit, the lookup runs even when
                ' field 3 is not 2. The field 3 test relies on Option Strict Off to compare the
                ' stored value with the number 2.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式22HF1WK(1, i)) & " AND HCD=" & Val(様式22HF1WK(2, i)), 0) = 1 And 様式22HF1WK(3, i) = 2 Then '新規作成
                    ' KUGIRI is empty for the first SET assignment and a comma afterwards, so the
                    ' list never starts with a comma. Every line prefixes KUGIRI and then sets it,
                    ' so lines can be removed or reordered without breaking comma placement.
                    Dim KUGIRI As String = ""
                    Dim ZERO As String = ""
                    strSQL = ""
                    ' Only existing rows are changed; if no 様式22HF1N row matches the WHERE,
                    ' nothing is inserted.
                    strSQL += "UPDATE 様式22HF1N"
                    strSQL += "   SET "
                    ' Fields 4 to 12 go in as quoted text into H01001 to H01009. Doubling each
                    ' single quote keeps a value like it's as the literal 'it''s' instead of
                    ' ending the string early.
                    strSQL += KUGIRI & "H01001 = '" & Replace(様式22HF1WK(4, i), "'", "''") & "'" : KUGIRI = ","
                    strSQL += KUGIRI & "H01002 = '" & Replace(様式22HF1WK(5, i), "'", "''") & "'" : KUGIRI = ","
                    strSQL += KUGIRI & "H01003 = '" & Replace(様式22HF1WK(6, i), "'", "''") & "'" : KUGIRI = ","
                    strSQL += KUGIRI & "H01004 = '" & Replace(様式22HF1WK(7, i), "'", "''") & "'" : KUGIRI = ","
                    strSQL += KUGIRI & "H01005 = '" & Replace(様式22HF1WK(8, i), "'", "''") & "'" : KUGIRI = ","
                    strSQL += KUGIRI & "H01006 = '" & Replace(様式22HF1WK(9, i), "'", "''") & "'" : KUGIRI = ","
                    strSQL += KUGIRI & "H01007 = '" & Replace(様式22HF1WK(10, i), "'", "''") & "'" : KUGIRI = ","
                    strSQL += KUGIRI & "H01008 = '" & Replace(様式22HF1WK(11, i), "'", "''") & "'" : KUGIRI = ","
                    strSQL += KUGIRI & "H01009 = '" & Replace(様式22HF1WK(12, i), "'", "''") & "'" : KUGIRI = ","
                    ' From here every column is numeric. Val takes the leading number of the text
                    ' and yields 0 for empty or non-numeric text: Val("35") gives 35, Val("12a")
                    ' gives 12, and Val("") gives 0. Fields 13 to 102 fill H01101 through H02009
                    ' in ten blocks of nine. Column H0nn0k takes field 13 + 9×(nn−11) + (k−1); for
                    ' example, H02009 takes 13 + 81 + 8 = 102.
                    strSQL += KUGIRI & "H01101 = " & Val(様式22HF1WK(13, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01102 = " & Val(様式22HF1WK(14, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01103 = " & Val(様式22HF1WK(15, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01104 = " & Val(様式22HF1WK(16, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01105 = " & Val(様式22HF1WK(17, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01106 = " & Val(様式22HF1WK(18, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01107 = " & Val(様式22HF1WK(19, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01108 = " & Val(様式22HF1WK(20, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01109 = " & Val(様式22HF1WK(21, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01201 = " & Val(様式22HF1WK(22, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01202 = " & Val(様式22HF1WK(23, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01203 = " & Val(様式22HF1WK(24, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01204 = " & Val(様式22HF1WK(25, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01205 = " & Val(様式22HF1WK(26, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01206 = " & Val(様式22HF1WK(27, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01207 = " & Val(様式22HF1WK(28, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01208 = " & Val(様式22HF1WK(29, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01209 = " & Val(様式22HF1WK(30, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01301 = " & Val(様式22HF1WK(31, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01302 = " & Val(様式22HF1WK(32, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01303 = " & Val(様式22HF1WK(33, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01304 = " & Val(様式22HF1WK(34, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01305 = " & Val(様式22HF1WK(35, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01306 = " & Val(様式22HF1WK(36, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01307 = " & Val(様式22HF1WK(37, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01308 = " & Val(様式22HF1WK(38, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01309 = " & Val(様式22HF1WK(39, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01401 = " & Val(様式22HF1WK(40, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01402 = " & Val(様式22HF1WK(41, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01403 = " & Val(様式22HF1WK(42, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01404 = " & Val(様式22HF1WK(43, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01405 = " & Val(様式22HF1WK(44, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01406 = " & Val(様式22HF1WK(45, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01407 = " & Val(様式22HF1WK(46, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01408 = " & Val(様式22HF1WK(47, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01409 = " & Val(様式22HF1WK(48, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01501 = " & Val(様式22HF1WK(49, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01502 = " & Val(様式22HF1WK(50, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01503 = " & Val(様式22HF1WK(51, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01504 = " & Val(様式22HF1WK(52, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01505 = " & Val(様式22HF1WK(53, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01506 = " & Val(様式22HF1WK(54, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01507 = " & Val(様式22HF1WK(55, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01508 = " & Val(様式22HF1WK(56, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01509 = " & Val(様式22HF1WK(57, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01601 = " & Val(様式22HF1WK(58, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01602 = " & Val(様式22HF1WK(59, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01603 = " & Val(様式22HF1WK(60, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01604 = " & Val(様式22HF1WK(61, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01605 = " & Val(様式22HF1WK(62, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01606 = " & Val(様式22HF1WK(63, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01607 = " & Val(様式22HF1WK(64, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01608 = " & Val(様式22HF1WK(65, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01609 = " & Val(様式22HF1WK(66, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01701 = " & Val(様式22HF1WK(67, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01702 = " & Val(様式22HF1WK(68, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01703 = " & Val(様式22HF1WK(69, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01704 = " & Val(様式22HF1WK(70, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01705 = " & Val(様式22HF1WK(71, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01706 = " & Val(様式22HF1WK(72, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01707 = " & Val(様式22HF1WK(73, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01708 = " & Val(様式22HF1WK(74, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01709 = " & Val(様式22HF1WK(75, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01801 = " & Val(様式22HF1WK(76, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01802 = " & Val(様式22HF1WK(77, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01803 = " & Val(様式22HF1WK(78, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01804 = " & Val(様式22HF1WK(79, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01805 = " & Val(様式22HF1WK(80, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01806 = " & Val(様式22HF1WK(81, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01807 = " & Val(様式22HF1WK(82, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01808 = " & Val(様式22HF1WK(83, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01809 = " & Val(様式22HF1WK(84, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01901 = " & Val(様式22HF1WK(85, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01902 = " & Val(様式22HF1WK(86, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01903 = " & Val(様式22HF1WK(87, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01904 = " & Val(様式22HF1WK(88, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01905 = " & Val(様式22HF1WK(89, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01906 = " & Val(様式22HF1WK(90, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01907 = " & Val(様式22HF1WK(91, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01908 = " & Val(様式22HF1WK(92, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H01909 = " & Val(様式22HF1WK(93, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02001 = " & Val(様式22HF1WK(94, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02002 = " & Val(様式22HF1WK(95, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02003 = " & Val(様式22HF1WK(96, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02004 = " & Val(様式22HF1WK(97, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02005 = " & Val(様式22HF1WK(98, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02006 = " & Val(様式22HF1WK(99, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02007 = " & Val(様式22HF1WK(100, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02008 = " & Val(様式22HF1WK(101, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02009 = " & Val(様式22HF1WK(102, i)) : KUGIRI = ","
                    ' Fields 103 to 111 are not read. H02201 to H02209 take fields 112 to 120,
                    ' which the same formula gives for block 22 (13 + 99 = 112), so no block 21
                    ' columns are written.
                    strSQL += KUGIRI & "H02201 = " & Val(様式22HF1WK(112, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02202 = " & Val(様式22HF1WK(113, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02203 = " & Val(様式22HF1WK(114, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02204 = " & Val(様式22HF1WK(115, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02205 = " & Val(様式22HF1WK(116, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02206 = " & Val(様式22HF1WK(117, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02207 = " & Val(様式22HF1WK(118, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02208 = " & Val(様式22HF1WK(119, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H02209 = " & Val(様式22HF1WK(120, i)) : KUGIRI = ","
                    ' Fields 121 to 210 are not read. H04101 to H04109 take fields 211 to 219,
                    ' which does not follow the block formula above, so these indexes must be
                    ' changed by hand if the array layout moves.
                    strSQL += KUGIRI & "H04101 = " & Val(様式22HF1WK(211, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H04102 = " & Val(様式22HF1WK(212, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H04103 = " & Val(様式22HF1WK(213, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H04104 = " & Val(様式22HF1WK(214, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H04105 = " & Val(様式22HF1WK(215, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H04106 = " & Val(様式22HF1WK(216, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H04107 = " & Val(様式22HF1WK(217, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H04108 = " & Val(様式22HF1WK(218, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H04109 = " & Val(様式22HF1WK(219, i)) : KUGIRI = ","
                    ' H011I to H020I take fields 220 to 229, one per block in block order. Field
                    ' 230 is skipped, so H022I takes 231 and no H021I is set, mirroring the
                    ' missing block 21.
                    strSQL += KUGIRI & "H011I = " & Val(様式22HF1WK(220, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H012I = " & Val(様式22HF1WK(221, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H013I = " & Val(様式22HF1WK(222, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H014I = " & Val(様式22HF1WK(223, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H015I = " & Val(様式22HF1WK(224, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H016I = " & Val(様式22HF1WK(225, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H017I = " & Val(様式22HF1WK(226, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H018I = " & Val(様式22HF1WK(227, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H019I = " & Val(様式22HF1WK(228, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H020I = " & Val(様式22HF1WK(229, i)) : KUGIRI = ","
                    strSQL += KUGIRI & "H022I = " & Val(様式22HF1WK(231, i)) : KUGIRI = ","
                    ' The leading space separates WHERE from the last SET value. Any new column
                    ' assignment must go above this line and follow the same KUGIRI pattern.
                    strSQL += " WHERE "
                    ' 年度 is matched against pﾈﾝﾄﾞ exactly as passed, quoted and with single quotes
                    ' doubled, not against the yyyyMMdd form used for CONTL. The stored 年度 must
                    ' therefore be in the caller's format for any row to match.
                    strSQL += "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    ' Fields 1 and 2 pass through Val here just as in the CONTL lookup, so the row
                    ' updated is keyed by the same pair of numbers that passed the check.
                    strSQL += " AND 都道府県番号 = " & Val(様式22HF1WK(1, i))
                    strSQL += " AND 保険者番号 = " & Val(様式22HF1WK(2, i))
                    ' Each statement is executed as soon as it is built, one per qualifying row,
                    ' so earlier rows are already written if a later row throws.
                    Dim ret As Integer = DBC.ExecuteSql5(strSQL)
                End If

            Next i
            基022F1続国入 = True
        Catch ex As Exception
            ' The caught exception is kept as InnerException, and the message is prefixed with the
            ' method name so callers can see which step failed.
            Throw New Exception("基022F1続国入 " & ex.Message, ex)
        End Try
    End Function
End Class
