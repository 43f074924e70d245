' Copies records from the shared two-dimensional work table 様式22HF42WK into existing 様式22HF42N
' rows, one UPDATE per qualifying record. Each index of the array's second dimension is one
' record. Row 1 and row 2 hold the two key numbers, row 3 holds an entry flag, and rows from 4 up
' hold values that go to fixed H-numbered fields. A record is written only when a ワーク参照2 lookup in
' CONTL for the same year and keys returns 1 and its flag equals 2. 数値項目_38 turns both keys into
' plain integer text before they enter either the lookup filter or the UPDATE, and the work table
' must be filled before the call because this method only reads it.
Option Strict Off
Option Explicit On

Partial Public Class FPDCLASSck



    ''' <summary>
    ''' Takes the year as text, which must parse with DateTime.Parse under the current culture
    ''' because the CONTL filter uses it as a date. Returns True once the loop ends, whether or not
    ''' any row was updated. This method does not roll back updates already sent for earlier records
    ''' when a later one fails.
    ''' </summary>
    Function 基022F42続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        Dim wkSQL As String = ""
        ' Separator placed before each SET assignment: empty for the first, a comma after that, so
        ' the list never starts with a comma.
        Dim wkStrCom As String = ""
        Dim wkRet As Integer

        ' The guard, the lookups and each UPDATE all run inside the Try, so any failure reaches
        ' the wrapping Catch below.
        Try

            基022F42続国入 = False

            ' With no work table there is nothing to write, and this path returns without touching
            ' the database.
            If 様式22HF42WK Is Nothing Then
                基022F42続国入 = False
                Exit Function
            End If

            wkSQL = ""
            ' The second dimension indexes records and the first indexes fields, so i selects one
            ' record. GetLength(1) bounds the walk, but the loop may stop earlier.
            For i As Integer = 0 To 様式22HF42WK.GetLength(1) - 1

                ' Filled records must be contiguous from index 0. The first record with no row 0
                ' value or an empty row 1 ends the loop, and any filled record after it is
                ' ignored: with records 0, 1 and 3 filled and 2 empty, only 0 and 1 are examined.
                If 様式22HF42WK(0, i) Is Nothing Then Exit For
                If 様式22HF42WK(1, i) = "" Then Exit For

                ' Every record reaching this point takes the Case Else branch, whatever row 0
                ' holds.
                Select Case 様式22HF42WK(0, i)

                    Case Else

                        ' The filter sends the year reformatted as eight yyyyMMdd digits and both
                        ' keys as normalised integers. And does not short-circuit, so the lookup
                        ' and the row 3 comparison both run for every examined record, and a
                        ' failure in either throws even when the other half would be false. Only a
                        ' lookup result of 1 together with a flag of 2 leads to an update.
                        If ワーク参照2("CONTL", _
                                       "SEL", _
                                       "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'" _
                                     & " AND TCD=" & 数値項目_38(様式22HF42WK(1, i)) _
                                     & " AND HCD=" & 数値項目_38(様式22HF42WK(2, i)), _
                                      0) = 1 And 様式22HF42WK(3, i) = 2 Then

                            ' The separator restarts empty for each record, so the first
                            ' assignment of every statement has no leading comma.
                            wkStrCom = ""
                            wkStrCom = ""

                            ' Each qualifying record gets its own statement, built from scratch,
                            ' and nothing from the previous record's SQL carries over.
                            wkSQL = ""
                            wkSQL = wkSQL & "UPDATE 様式22HF42N"
                            wkSQL = wkSQL & "   SET "
                            ' Values pass through Val, which reads the leading numeric part and
                            ' yields a Double: "12.5" gives 12.5, "3x" gives 3 and "" gives 0. A
                            ' blank or non-numeric cell therefore writes 0 instead of failing.
                            ' Rows 4 to 12 go to H11201–H11209.
                            wkSQL = wkSQL & wkStrCom & "H11201 = " & Val(様式22HF42WK(4, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11202 = " & Val(様式22HF42WK(5, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11203 = " & Val(様式22HF42WK(6, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11204 = " & Val(様式22HF42WK(7, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11205 = " & Val(様式22HF42WK(8, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11206 = " & Val(様式22HF42WK(9, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11207 = " & Val(様式22HF42WK(10, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11208 = " & Val(様式22HF42WK(11, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11209 = " & Val(様式22HF42WK(12, i))
                            wkStrCom = ","
                            ' Rows 13 to 21 map in order onto H11501–H11509.
                            wkSQL = wkSQL & wkStrCom & "H11501 = " & Val(様式22HF42WK(13, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11502 = " & Val(様式22HF42WK(14, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11503 = " & Val(様式22HF42WK(15, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11504 = " & Val(様式22HF42WK(16, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11505 = " & Val(様式22HF42WK(17, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11506 = " & Val(様式22HF42WK(18, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11507 = " & Val(様式22HF42WK(19, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11508 = " & Val(様式22HF42WK(20, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11509 = " & Val(様式22HF42WK(21, i))
                            wkStrCom = ","
                            ' Rows 22 to 30 map in order onto H11801–H11809, which ends the first
                            ' contiguous block of 27 values.
                            wkSQL = wkSQL & wkStrCom & "H11801 = " & Val(様式22HF42WK(22, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11802 = " & Val(様式22HF42WK(23, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11803 = " & Val(様式22HF42WK(24, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11804 = " & Val(様式22HF42WK(25, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11805 = " & Val(様式22HF42WK(26, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11806 = " & Val(様式22HF42WK(27, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11807 = " & Val(様式22HF42WK(28, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11808 = " & Val(様式22HF42WK(29, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H11809 = " & Val(様式22HF42WK(30, i))
                            wkStrCom = ","
                            ' The index jumps from 30 to 58, so rows 31 to 57 are not written
                            ' here. Rows 58 to 127 fill ten groups of seven, H131xx through
                            ' H140xx, each group taking the next seven rows: H13201 is row 65 = 58
                            ' + 7.
                            wkSQL = wkSQL & wkStrCom & "H13101 = " & Val(様式22HF42WK(58, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13102 = " & Val(様式22HF42WK(59, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13103 = " & Val(様式22HF42WK(60, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13104 = " & Val(様式22HF42WK(61, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13105 = " & Val(様式22HF42WK(62, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13106 = " & Val(様式22HF42WK(63, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13107 = " & Val(様式22HF42WK(64, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13201 = " & Val(様式22HF42WK(65, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13202 = " & Val(様式22HF42WK(66, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13203 = " & Val(様式22HF42WK(67, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13204 = " & Val(様式22HF42WK(68, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13205 = " & Val(様式22HF42WK(69, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13206 = " & Val(様式22HF42WK(70, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13207 = " & Val(様式22HF42WK(71, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13301 = " & Val(様式22HF42WK(72, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13302 = " & Val(様式22HF42WK(73, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13303 = " & Val(様式22HF42WK(74, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13304 = " & Val(様式22HF42WK(75, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13305 = " & Val(様式22HF42WK(76, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13306 = " & Val(様式22HF42WK(77, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13307 = " & Val(様式22HF42WK(78, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13401 = " & Val(様式22HF42WK(79, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13402 = " & Val(様式22HF42WK(80, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13403 = " & Val(様式22HF42WK(81, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13404 = " & Val(様式22HF42WK(82, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13405 = " & Val(様式22HF42WK(83, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13406 = " & Val(様式22HF42WK(84, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13407 = " & Val(様式22HF42WK(85, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13501 = " & Val(様式22HF42WK(86, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13502 = " & Val(様式22HF42WK(87, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13503 = " & Val(様式22HF42WK(88, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13504 = " & Val(様式22HF42WK(89, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13505 = " & Val(様式22HF42WK(90, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13506 = " & Val(様式22HF42WK(91, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13507 = " & Val(様式22HF42WK(92, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13601 = " & Val(様式22HF42WK(93, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13602 = " & Val(様式22HF42WK(94, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13603 = " & Val(様式22HF42WK(95, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13604 = " & Val(様式22HF42WK(96, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13605 = " & Val(様式22HF42WK(97, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13606 = " & Val(様式22HF42WK(98, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13607 = " & Val(様式22HF42WK(99, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13701 = " & Val(様式22HF42WK(100, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13702 = " & Val(様式22HF42WK(101, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13703 = " & Val(様式22HF42WK(102, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13704 = " & Val(様式22HF42WK(103, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13705 = " & Val(様式22HF42WK(104, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13706 = " & Val(様式22HF42WK(105, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13707 = " & Val(様式22HF42WK(106, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13801 = " & Val(様式22HF42WK(107, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13802 = " & Val(様式22HF42WK(108, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13803 = " & Val(様式22HF42WK(109, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13804 = " & Val(様式22HF42WK(110, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13805 = " & Val(様式22HF42WK(111, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13806 = " & Val(様式22HF42WK(112, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13807 = " & Val(様式22HF42WK(113, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13901 = " & Val(様式22HF42WK(114, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13902 = " & Val(様式22HF42WK(115, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13903 = " & Val(様式22HF42WK(116, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13904 = " & Val(様式22HF42WK(117, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13905 = " & Val(様式22HF42WK(118, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13906 = " & Val(様式22HF42WK(119, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H13907 = " & Val(様式22HF42WK(120, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H14001 = " & Val(様式22HF42WK(121, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H14002 = " & Val(様式22HF42WK(122, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H14003 = " & Val(様式22HF42WK(123, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H14004 = " & Val(様式22HF42WK(124, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H14005 = " & Val(様式22HF42WK(125, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H14006 = " & Val(様式22HF42WK(126, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H14007 = " & Val(様式22HF42WK(127, i))
                            wkStrCom = ","
                            ' A second jump, from 127 to 198, leaves rows 128 to 197 unwritten
                            ' here. Rows 198 to 218 fill three groups of seven: H152xx, H155xx and
                            ' H158xx.
                            wkSQL = wkSQL & wkStrCom & "H15201 = " & Val(様式22HF42WK(198, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15202 = " & Val(様式22HF42WK(199, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15203 = " & Val(様式22HF42WK(200, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15204 = " & Val(様式22HF42WK(201, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15205 = " & Val(様式22HF42WK(202, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15206 = " & Val(様式22HF42WK(203, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15207 = " & Val(様式22HF42WK(204, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15501 = " & Val(様式22HF42WK(205, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15502 = " & Val(様式22HF42WK(206, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15503 = " & Val(様式22HF42WK(207, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15504 = " & Val(様式22HF42WK(208, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15505 = " & Val(様式22HF42WK(209, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15506 = " & Val(様式22HF42WK(210, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15507 = " & Val(様式22HF42WK(211, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15801 = " & Val(様式22HF42WK(212, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15802 = " & Val(様式22HF42WK(213, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15803 = " & Val(様式22HF42WK(214, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15804 = " & Val(様式22HF42WK(215, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15805 = " & Val(様式22HF42WK(216, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15806 = " & Val(様式22HF42WK(217, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H15807 = " & Val(様式22HF42WK(218, i))
                            wkStrCom = ","
                            ' The I-suffixed fields come from rows 240 to 242, then 246 to 255,
                            ' then 266 to 268, so rows 219–239, 243–245 and 256–265 are skipped.
                            ' The first dimension of the work table must reach index 268, or this
                            ' access throws once a record qualifies.
                            wkSQL = wkSQL & wkStrCom & "H112I = " & Val(様式22HF42WK(240, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H115I = " & Val(様式22HF42WK(241, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H118I = " & Val(様式22HF42WK(242, i))
                            wkStrCom = ","
                            ' Rows 246 to 255 map one to one onto H131I through H140I, matching
                            ' the ten seven-field groups above.
                            wkSQL = wkSQL & wkStrCom & "H131I = " & Val(様式22HF42WK(246, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H132I = " & Val(様式22HF42WK(247, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H133I = " & Val(様式22HF42WK(248, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H134I = " & Val(様式22HF42WK(249, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H135I = " & Val(様式22HF42WK(250, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H136I = " & Val(様式22HF42WK(251, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H137I = " & Val(様式22HF42WK(252, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H138I = " & Val(様式22HF42WK(253, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H139I = " & Val(様式22HF42WK(254, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H140I = " & Val(様式22HF42WK(255, i))
                            wkStrCom = ","
                            ' Rows 266 to 268 end the list with H152I, H155I and H158I. In all,
                            ' 134 fields are set per statement.
                            wkSQL = wkSQL & wkStrCom & "H152I = " & Val(様式22HF42WK(266, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H155I = " & Val(様式22HF42WK(267, i))
                            wkStrCom = ","
                            wkSQL = wkSQL & wkStrCom & "H158I = " & Val(様式22HF42WK(268, i))
                            wkStrCom = ","
                            ' WHERE is appended directly, so the comma left in wkStrCom after the
                            ' last assignment never reaches the SQL.
                            wkSQL = wkSQL & " WHERE "
                            ' Unlike the CONTL filter, the year is written as passed rather than
                            ' reformatted, with each single quote doubled so the literal stays
                            ' closed. The lookup and the update match the same year only if the
                            ' two tables hold it in these two forms.
                            wkSQL = wkSQL & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                            ' Both keys go in unquoted and pass through 数値項目_38 again. Only an
                            ' existing row with matching year and keys is changed; if none
                            ' matches, the statement changes nothing and no row is inserted.
                            wkSQL = wkSQL & " AND 都道府県番号 = " & 数値項目_38(様式22HF42WK(1, i))
                            wkSQL = wkSQL & " AND 保険者番号 = " & 数値項目_38(様式22HF42WK(2, i))

                            ' Runs once per qualifying record, inside the loop, so each record is
                            ' sent before the next one is examined.
                            wkRet = DBC.ExecuteSql5(wkSQL)

                        End If

                End Select

            Next

            基022F42続国入 = True

            ' Reached after the loop ends normally, whether it covered every record or stopped at
            ' the first empty one.
            Exit Function
        Catch ex As Exception
            ' Every failure leaves as an exception: a non-numeric key from 数値項目_38, a bad year, a bad
            ' entry flag or a database error. The message is prefixed with the method name, and
            ' the original is kept as InnerException. False is returned only for a Nothing work
            ' table.
            Throw New Exception("基022F42続国入 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Turns a key cell into canonical integer text for SQL. TryParse with the Integer style
    ''' accepts surrounding whitespace and a leading sign, so " 007" becomes "7" and "-5" stays
    ''' "-5". Anything else throws, including "1,000", "12.0", an empty string, Nothing or a value
    ''' beyond the Long range.
    ''' </summary>
    Private Shared Function 数値項目_38(ByVal pValue As String) As String
        Dim wkNum As Long
        If Not Long.TryParse(pValue, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, wkNum) Then
            ' The FormatException carries the offending text, and the caller's Catch adds its own
            ' method name in front.
            Throw New FormatException("数値ではありません: " & pValue)
        End If
        ' Formatting back with the invariant culture gives only an optional minus sign and digits,
        ' with no group separators, which is why callers can place the text in SQL without quotes.
        Return wkNum.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function


End Class
