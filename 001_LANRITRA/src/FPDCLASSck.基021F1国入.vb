' Imports rows of a shared work array into the 様式21HF1 table, building one UPDATE statement per
' qualifying row. 基021F1国入 walks the two-dimensional array 様式21HF1WK. Its first index is the field
' and its second is the row, so the array must be filled before the call. Each row's prefecture
' and insurer numbers are first checked by 番号項目 to be digits only. Then a CONTL lookup through
' ワーク参照2 for the given year and those numbers, together with the row's own flag in field 3,
' decides whether the row is written. Qualifying rows update the existing 様式21HF1 record keyed by
' year, prefecture and insurer, and nothing is inserted.
Partial Public Class FPDCLASSck
#Region "送付用データ取込"

#Region "国保連"
    ''' <summary>
    ''' 国保連レセプトファイル取込処理(様式21 ; H26.5用)
    ''' </summary>
    Public Function 基021F1国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基021F1国入 = False
        Try
            ' With no work array there is nothing to import, so the function leaves with its
            ' initial False and the caller can tell that no import ran.
            If 様式21HF1WK Is Nothing Then
                Exit Function
            End If

            Dim W_SQL As String = ""

            Dim WW_TCD As String = ""

            ' Rows run along the second dimension, so GetLength(1) counts them, and each index in
            ' the first dimension is one field of that row.
            For I As Integer = 0 To 様式21HF1WK.GetLength(1) - 1
                ' The first row with no field 0 or an empty field 1 ends the import, so no row
                ' after it is read. In VB a Nothing string compares equal to "", so a Nothing
                ' field 1 also stops the loop.
                If 様式21HF1WK(0, I) Is Nothing OrElse 様式21HF1WK(1, I) = "" Then
                    Exit For
                End If

                Dim WW_HCD As String = 様式21HF1WK(0, I)

                ' Both key parts go through 番号項目 before use because they are pasted unquoted into
                ' the CONTL condition and the UPDATE's WHERE clause. A value with a non-digit
                ' raises FormatException, which the Catch below wraps.
                Dim WW_都道府県番号 As String = 番号項目(様式21HF1WK(1, I))
                Dim WW_保険者番号 As String = 番号項目(様式21HF1WK(2, I))

                ' Both tests must hold: the CONTL lookup for this year and key pair must return 1,
                ' and field 3 of the row must equal 1. The operator is And rather than AndAlso, so
                ' both sides are evaluated, and a field 3 that cannot convert to Double throws
                ' even when the lookup returns something else. The year is reformatted for CONTL
                ' through Date.Parse, so pﾈﾝﾄﾞ must be a parsable date: '2014/04/01' becomes
                ' NENDO='20140401'. The UPDATE below, by contrast, matches 年度 against the raw
                ' parameter text.
                If CType(ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'" & " AND TCD=" & WW_都道府県番号 & " AND HCD=" & WW_保険者番号, 0), Double) = 1 And CType(様式21HF1WK(3, I), Double) = 1 Then
                    Dim WW_DELI As String = ""
                    Dim WW_SET As String = ""

                    ' WW_DELI starts empty, so the first assignment gets no leading comma, and
                    ' every later assignment is prefixed with ','. Resetting WW_DELI after each
                    ' item repeats the same value.
                    W_SQL = ""
                    W_SQL = W_SQL & "UPDATE 様式21HF1"
                    W_SQL = W_SQL & "   SET "
                    ' Fields 4 to 12 go into the text columns H01001 to H01009 as quoted literals.
                    ' Each single quote is doubled, so a value like O'Neil is stored as written.
                    W_SQL = W_SQL & WW_DELI & "H01001 = '" & Replace(様式21HF1WK(4, I), "'", "''") & "'"
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01002 = '" & Replace(様式21HF1WK(5, I), "'", "''") & "'"
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01003 = '" & Replace(様式21HF1WK(6, I), "'", "''") & "'"
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01004 = '" & Replace(様式21HF1WK(7, I), "'", "''") & "'"
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01005 = '" & Replace(様式21HF1WK(8, I), "'", "''") & "'"
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01006 = '" & Replace(様式21HF1WK(9, I), "'", "''") & "'"
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01007 = '" & Replace(様式21HF1WK(10, I), "'", "''") & "'"
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01008 = '" & Replace(様式21HF1WK(11, I), "'", "''") & "'"
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01009 = '" & Replace(様式21HF1WK(12, I), "'", "''") & "'"
                    WW_DELI = ","
                    ' From here on the columns are numeric and each value passes through Val,
                    ' which reads the leading number and stops at the first character it cannot
                    ' use. '123abc' gives 123, and an empty or non-numeric field gives 0 instead
                    ' of failing. Fields 13 to 102 fill groups H011 to H020 in blocks of nine, so
                    ' the index is 13 + 9 × (group − 11) + (item − 1); for H01501 that is 13 + 36
                    ' + 0 = 49.
                    W_SQL = W_SQL & WW_DELI & "H01101 = " & Val(様式21HF1WK(13, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01102 = " & Val(様式21HF1WK(14, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01103 = " & Val(様式21HF1WK(15, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01104 = " & Val(様式21HF1WK(16, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01105 = " & Val(様式21HF1WK(17, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01106 = " & Val(様式21HF1WK(18, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01107 = " & Val(様式21HF1WK(19, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01108 = " & Val(様式21HF1WK(20, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01109 = " & Val(様式21HF1WK(21, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01201 = " & Val(様式21HF1WK(22, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01202 = " & Val(様式21HF1WK(23, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01203 = " & Val(様式21HF1WK(24, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01204 = " & Val(様式21HF1WK(25, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01205 = " & Val(様式21HF1WK(26, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01206 = " & Val(様式21HF1WK(27, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01207 = " & Val(様式21HF1WK(28, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01208 = " & Val(様式21HF1WK(29, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01209 = " & Val(様式21HF1WK(30, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01301 = " & Val(様式21HF1WK(31, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01302 = " & Val(様式21HF1WK(32, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01303 = " & Val(様式21HF1WK(33, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01304 = " & Val(様式21HF1WK(34, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01305 = " & Val(様式21HF1WK(35, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01306 = " & Val(様式21HF1WK(36, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01307 = " & Val(様式21HF1WK(37, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01308 = " & Val(様式21HF1WK(38, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01309 = " & Val(様式21HF1WK(39, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01401 = " & Val(様式21HF1WK(40, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01402 = " & Val(様式21HF1WK(41, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01403 = " & Val(様式21HF1WK(42, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01404 = " & Val(様式21HF1WK(43, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01405 = " & Val(様式21HF1WK(44, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01406 = " & Val(様式21HF1WK(45, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01407 = " & Val(様式21HF1WK(46, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01408 = " & Val(様式21HF1WK(47, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01409 = " & Val(様式21HF1WK(48, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01501 = " & Val(様式21HF1WK(49, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01502 = " & Val(様式21HF1WK(50, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01503 = " & Val(様式21HF1WK(51, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01504 = " & Val(様式21HF1WK(52, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01505 = " & Val(様式21HF1WK(53, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01506 = " & Val(様式21HF1WK(54, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01507 = " & Val(様式21HF1WK(55, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01508 = " & Val(様式21HF1WK(56, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01509 = " & Val(様式21HF1WK(57, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01601 = " & Val(様式21HF1WK(58, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01602 = " & Val(様式21HF1WK(59, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01603 = " & Val(様式21HF1WK(60, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01604 = " & Val(様式21HF1WK(61, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01605 = " & Val(様式21HF1WK(62, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01606 = " & Val(様式21HF1WK(63, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01607 = " & Val(様式21HF1WK(64, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01608 = " & Val(様式21HF1WK(65, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01609 = " & Val(様式21HF1WK(66, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01701 = " & Val(様式21HF1WK(67, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01702 = " & Val(様式21HF1WK(68, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01703 = " & Val(様式21HF1WK(69, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01704 = " & Val(様式21HF1WK(70, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01705 = " & Val(様式21HF1WK(71, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01706 = " & Val(様式21HF1WK(72, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01707 = " & Val(様式21HF1WK(73, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01708 = " & Val(様式21HF1WK(74, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01709 = " & Val(様式21HF1WK(75, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01801 = " & Val(様式21HF1WK(76, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01802 = " & Val(様式21HF1WK(77, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01803 = " & Val(様式21HF1WK(78, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01804 = " & Val(様式21HF1WK(79, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01805 = " & Val(様式21HF1WK(80, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01806 = " & Val(様式21HF1WK(81, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01807 = " & Val(様式21HF1WK(82, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01808 = " & Val(様式21HF1WK(83, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01809 = " & Val(様式21HF1WK(84, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01901 = " & Val(様式21HF1WK(85, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01902 = " & Val(様式21HF1WK(86, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01903 = " & Val(様式21HF1WK(87, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01904 = " & Val(様式21HF1WK(88, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01905 = " & Val(様式21HF1WK(89, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01906 = " & Val(様式21HF1WK(90, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01907 = " & Val(様式21HF1WK(91, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01908 = " & Val(様式21HF1WK(92, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H01909 = " & Val(様式21HF1WK(93, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02001 = " & Val(様式21HF1WK(94, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02002 = " & Val(様式21HF1WK(95, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02003 = " & Val(様式21HF1WK(96, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02004 = " & Val(様式21HF1WK(97, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02005 = " & Val(様式21HF1WK(98, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02006 = " & Val(様式21HF1WK(99, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02007 = " & Val(様式21HF1WK(100, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02008 = " & Val(様式21HF1WK(101, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02009 = " & Val(様式21HF1WK(102, I))
                    WW_DELI = ","
                    ' Fields 103 to 111 are not read, so the H021 columns keep whatever they held.
                    ' H02201 to H02209 take fields 112 to 120, which still fit the same formula
                    ' (13 + 9 × 11 = 112).
                    W_SQL = W_SQL & WW_DELI & "H02201 = " & Val(様式21HF1WK(112, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02202 = " & Val(様式21HF1WK(113, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02203 = " & Val(様式21HF1WK(114, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02204 = " & Val(様式21HF1WK(115, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02205 = " & Val(様式21HF1WK(116, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02206 = " & Val(様式21HF1WK(117, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02207 = " & Val(様式21HF1WK(118, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02208 = " & Val(様式21HF1WK(119, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H02209 = " & Val(様式21HF1WK(120, I))
                    WW_DELI = ","
                    ' Fields 121 to 210 are not read. H04101 to H04109 take fields 211 to 219,
                    ' outside the nine-per-group formula used above.
                    W_SQL = W_SQL & WW_DELI & "H04101 = " & Val(様式21HF1WK(211, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H04102 = " & Val(様式21HF1WK(212, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H04103 = " & Val(様式21HF1WK(213, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H04104 = " & Val(様式21HF1WK(214, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H04105 = " & Val(様式21HF1WK(215, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H04106 = " & Val(様式21HF1WK(216, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H04107 = " & Val(様式21HF1WK(217, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H04108 = " & Val(様式21HF1WK(218, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H04109 = " & Val(様式21HF1WK(219, I))
                    WW_DELI = ","
                    ' The H0xxI columns take fields 220 to 229 in order, one per group from H011I
                    ' to H020I.
                    W_SQL = W_SQL & WW_DELI & "H011I = " & Val(様式21HF1WK(220, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H012I = " & Val(様式21HF1WK(221, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H013I = " & Val(様式21HF1WK(222, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H014I = " & Val(様式21HF1WK(223, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H015I = " & Val(様式21HF1WK(224, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H016I = " & Val(様式21HF1WK(225, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H017I = " & Val(様式21HF1WK(226, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H018I = " & Val(様式21HF1WK(227, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H019I = " & Val(様式21HF1WK(228, I))
                    WW_DELI = ","
                    W_SQL = W_SQL & WW_DELI & "H020I = " & Val(様式21HF1WK(229, I))
                    WW_DELI = ","
                    ' Field 230, which would sit in the H021I position, is not read. H022I takes
                    ' field 231, so the first dimension of the array needs at least 232 entries,
                    ' or this line throws IndexOutOfRangeException.
                    W_SQL = W_SQL & WW_DELI & "H022I = " & Val(様式21HF1WK(231, I))
                    WW_DELI = ","

                    ' The record is found by year, prefecture number and insurer number. The year
                    ' is quoted with its single quotes doubled. The two numbers, already confirmed
                    ' by 番号項目 to be digits only, are written as bare numeric literals such as 01.
                    W_SQL = W_SQL & " WHERE "
                    W_SQL = W_SQL & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    W_SQL = W_SQL & " AND 都道府県番号 = " & WW_都道府県番号
                    W_SQL = W_SQL & " AND 保険者番号 = " & WW_保険者番号

                    ' One statement is sent per qualifying row as soon as it is built. The count
                    ' it returns is stored but not acted on here, so the number of records touched
                    ' does not change the function's result.
                    Dim WW_CNT As Integer = DBC.ExecuteSql5(W_SQL)

                End If
            Next

            基021F1国入 = True

        Catch ex As Exception
            ' Any failure is rethrown with the method name in front of the message and the
            ' original exception kept as InnerException. This covers a FormatException from 番号項目,
            ' a bad date in pﾈﾝﾄﾞ and a database error, so the function never returns False after
            ' an error. Updates already sent for earlier rows are not undone here.
            Throw New Exception("基021F1国入 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Normalizes a key value: Nothing becomes empty, surrounding spaces are trimmed, and the
    ''' result must be one or more ASCII digits. ' 13 ' returns '13', while '', '1-2' or full-width
    ''' '１３' throw FormatException carrying the trimmed text. Leading zeros are kept, and the
    ''' returned string is exactly what the caller splices into SQL.
    ''' </summary>
    Private Shared Function 番号項目(ByVal p値 As String) As String
        Dim w As String = If(p値, "").Trim()
        If Not System.Text.RegularExpressions.Regex.IsMatch(w, "^[0-9]+$") Then
            Throw New FormatException("番号項目が数値ではありません: " & w)
        End If
        Return w
    End Function
#End Region
#End Region

End Class
