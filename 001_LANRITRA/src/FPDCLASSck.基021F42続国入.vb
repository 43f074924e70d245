' Copies the records of the shared work array 様式21HF42WK into the table 様式21HF42N for the given
' year, issuing one UPDATE per record that qualifies. The array is read field-first: its first
' index selects a field and its second selects a record, so records run along dimension 1, and the
' scan stops at the first record whose key cells are empty. Each record is screened by a ワーク参照2
' lookup against CONTL and by the flag in field 3 before its statement is built and passed to
' DBC.ExecuteSql5. The array must be filled before the call. A Nothing array yields False, and any
' failure surfaces as a wrapped exception rather than as a False result.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True once every record up to the first blank one has been screened and, where it
    ''' qualifies, updated; it returns False only when the work array is Nothing. pﾈﾝﾄﾞ is used in
    ''' two forms. It is parsed as a date for the CONTL filter, and it is also written verbatim,
    ''' with quotes doubled, into the UPDATE's WHERE clause. It must therefore be text that
    ''' Date.Parse accepts and that also matches the 年度 values stored in the table.
    ''' </summary>
    Public Function 基021F42続国入(pﾈﾝﾄﾞ As String) As Boolean
        ' Starts as False so that the Nothing-array exit below returns False without another
        ' assignment.
        Dim rtn As Boolean = False
        Try
            ' Exit Try jumps past the loop and the Catch straight to Return, so rtn stays False
            ' and no SQL runs.
            If 様式21HF42WK Is Nothing Then
                rtn = False
                Exit Try
            End If
            Dim cnt As Integer = 0
            Dim strWK As String = ""
            Dim pwk As String
            ' GetLength(1) is the record count; dimension 0 holds the fields. The highest field
            ' read is 268, so an array with fewer than 269 fields fails with an index error,
            ' caught below, as soon as the first qualifying record is built.
            For i As Integer = 0 To 様式21HF42WK.GetLength(1) - 1
                ' A blank record ends the scan rather than being skipped. A record is blank when
                ' field 0 is Nothing or field 1, the key written to 都道府県番号 below, is empty.
                ' Records after the first blank one are never read, even if they are filled.
                If 様式21HF42WK(0, i) Is Nothing OrElse 様式21HF42WK(1, i) = "" Then Exit For
                pwk = 様式21HF42WK(0, i)
                ' The CONTL filter is built from the year reformatted as eight digits (yyyyMMdd)
                ' and from the two key fields made numeric by Val. For example, fields "13" and
                ' "00123" give TCD=13 AND HCD=123. A record is written only when the call returns
                ' 1 and field 3 equals 2. And does not short-circuit, so ワーク参照2 runs for every
                ' non-blank record even when field 3 rules it out. Date.Parse also runs on each
                ' pass, so an unparseable year throws on the first non-blank record.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF42WK(1, i)) & " AND HCD=" & Val(様式21HF42WK(2, i)), 0) = 1 And 様式21HF42WK(3, i) = 2 Then

                    ' strFLD is the separator written before each assignment. It is empty for the
                    ' first assignment, so the SET list has no leading comma, and then "," for
                    ' every later one.
                    Dim strFLD As String = ""
                    Dim strVAL As String = ""
                    strFLD = ""
                    strVAL = ""

                    strWK = ""
                    ' Every value below passes through Val, so it is written as a bare number. A
                    ' blank or non-numeric cell becomes 0, and text such as "1,234" stops at the
                    ' comma and becomes 1.
                    strWK = "UPDATE 様式21HF42N"
                    strWK = strWK & "   SET "
                    ' Fields 4 to 30 map in order to three nine-column groups: H11201–H11209,
                    ' H11501–H11509 and H11801–H11809.
                    strWK = strWK & strFLD & "H11201 = " & Val(様式21HF42WK(4, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11202 = " & Val(様式21HF42WK(5, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11203 = " & Val(様式21HF42WK(6, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11204 = " & Val(様式21HF42WK(7, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11205 = " & Val(様式21HF42WK(8, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11206 = " & Val(様式21HF42WK(9, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11207 = " & Val(様式21HF42WK(10, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11208 = " & Val(様式21HF42WK(11, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11209 = " & Val(様式21HF42WK(12, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11501 = " & Val(様式21HF42WK(13, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11502 = " & Val(様式21HF42WK(14, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11503 = " & Val(様式21HF42WK(15, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11504 = " & Val(様式21HF42WK(16, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11505 = " & Val(様式21HF42WK(17, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11506 = " & Val(様式21HF42WK(18, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11507 = " & Val(様式21HF42WK(19, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11508 = " & Val(様式21HF42WK(20, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11509 = " & Val(様式21HF42WK(21, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11801 = " & Val(様式21HF42WK(22, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11802 = " & Val(様式21HF42WK(23, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11803 = " & Val(様式21HF42WK(24, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11804 = " & Val(様式21HF42WK(25, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11805 = " & Val(様式21HF42WK(26, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11806 = " & Val(様式21HF42WK(27, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11807 = " & Val(様式21HF42WK(28, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11808 = " & Val(様式21HF42WK(29, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H11809 = " & Val(様式21HF42WK(30, i))
                    strFLD = ","
                    ' The field index jumps here from 30 to 58, so fields 31 to 57 are not written
                    ' by this method. Fields 58 to 127 fill ten seven-column groups, H131 through
                    ' H140, each with suffixes 01–07 in order. For example, 58 goes to H13101, 64
                    ' to H13107 and 65 to H13201.
                    strWK = strWK & strFLD & "H13101 = " & Val(様式21HF42WK(58, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13102 = " & Val(様式21HF42WK(59, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13103 = " & Val(様式21HF42WK(60, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13104 = " & Val(様式21HF42WK(61, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13105 = " & Val(様式21HF42WK(62, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13106 = " & Val(様式21HF42WK(63, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13107 = " & Val(様式21HF42WK(64, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13201 = " & Val(様式21HF42WK(65, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13202 = " & Val(様式21HF42WK(66, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13203 = " & Val(様式21HF42WK(67, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13204 = " & Val(様式21HF42WK(68, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13205 = " & Val(様式21HF42WK(69, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13206 = " & Val(様式21HF42WK(70, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13207 = " & Val(様式21HF42WK(71, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13301 = " & Val(様式21HF42WK(72, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13302 = " & Val(様式21HF42WK(73, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13303 = " & Val(様式21HF42WK(74, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13304 = " & Val(様式21HF42WK(75, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13305 = " & Val(様式21HF42WK(76, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13306 = " & Val(様式21HF42WK(77, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13307 = " & Val(様式21HF42WK(78, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13401 = " & Val(様式21HF42WK(79, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13402 = " & Val(様式21HF42WK(80, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13403 = " & Val(様式21HF42WK(81, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13404 = " & Val(様式21HF42WK(82, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13405 = " & Val(様式21HF42WK(83, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13406 = " & Val(様式21HF42WK(84, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13407 = " & Val(様式21HF42WK(85, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13501 = " & Val(様式21HF42WK(86, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13502 = " & Val(様式21HF42WK(87, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13503 = " & Val(様式21HF42WK(88, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13504 = " & Val(様式21HF42WK(89, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13505 = " & Val(様式21HF42WK(90, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13506 = " & Val(様式21HF42WK(91, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13507 = " & Val(様式21HF42WK(92, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13601 = " & Val(様式21HF42WK(93, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13602 = " & Val(様式21HF42WK(94, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13603 = " & Val(様式21HF42WK(95, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13604 = " & Val(様式21HF42WK(96, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13605 = " & Val(様式21HF42WK(97, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13606 = " & Val(様式21HF42WK(98, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13607 = " & Val(様式21HF42WK(99, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13701 = " & Val(様式21HF42WK(100, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13702 = " & Val(様式21HF42WK(101, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13703 = " & Val(様式21HF42WK(102, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13704 = " & Val(様式21HF42WK(103, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13705 = " & Val(様式21HF42WK(104, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13706 = " & Val(様式21HF42WK(105, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13707 = " & Val(様式21HF42WK(106, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13801 = " & Val(様式21HF42WK(107, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13802 = " & Val(様式21HF42WK(108, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13803 = " & Val(様式21HF42WK(109, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13804 = " & Val(様式21HF42WK(110, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13805 = " & Val(様式21HF42WK(111, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13806 = " & Val(様式21HF42WK(112, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13807 = " & Val(様式21HF42WK(113, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13901 = " & Val(様式21HF42WK(114, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13902 = " & Val(様式21HF42WK(115, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13903 = " & Val(様式21HF42WK(116, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13904 = " & Val(様式21HF42WK(117, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13905 = " & Val(様式21HF42WK(118, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13906 = " & Val(様式21HF42WK(119, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H13907 = " & Val(様式21HF42WK(120, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H14001 = " & Val(様式21HF42WK(121, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H14002 = " & Val(様式21HF42WK(122, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H14003 = " & Val(様式21HF42WK(123, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H14004 = " & Val(様式21HF42WK(124, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H14005 = " & Val(様式21HF42WK(125, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H14006 = " & Val(様式21HF42WK(126, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H14007 = " & Val(様式21HF42WK(127, i))
                    strFLD = ","
                    ' A second jump, from 127 to 198: fields 198 to 218 fill H152, H155 and H158,
                    ' seven columns each, so fields 128 to 197 are not written.
                    strWK = strWK & strFLD & "H15201 = " & Val(様式21HF42WK(198, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15202 = " & Val(様式21HF42WK(199, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15203 = " & Val(様式21HF42WK(200, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15204 = " & Val(様式21HF42WK(201, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15205 = " & Val(様式21HF42WK(202, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15206 = " & Val(様式21HF42WK(203, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15207 = " & Val(様式21HF42WK(204, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15501 = " & Val(様式21HF42WK(205, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15502 = " & Val(様式21HF42WK(206, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15503 = " & Val(様式21HF42WK(207, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15504 = " & Val(様式21HF42WK(208, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15505 = " & Val(様式21HF42WK(209, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15506 = " & Val(様式21HF42WK(210, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15507 = " & Val(様式21HF42WK(211, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15801 = " & Val(様式21HF42WK(212, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15802 = " & Val(様式21HF42WK(213, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15803 = " & Val(様式21HF42WK(214, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15804 = " & Val(様式21HF42WK(215, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15805 = " & Val(様式21HF42WK(216, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15806 = " & Val(様式21HF42WK(217, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H15807 = " & Val(様式21HF42WK(218, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H112I = " & Val(様式21HF42WK(240, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H115I = " & Val(様式21HF42WK(241, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H118I = " & Val(様式21HF42WK(242, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H131I = " & Val(様式21HF42WK(246, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H132I = " & Val(様式21HF42WK(247, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H133I = " & Val(様式21HF42WK(248, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H134I = " & Val(様式21HF42WK(249, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H135I = " & Val(様式21HF42WK(250, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H136I = " & Val(様式21HF42WK(251, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H137I = " & Val(様式21HF42WK(252, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H138I = " & Val(様式21HF42WK(253, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H139I = " & Val(様式21HF42WK(254, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H140I = " & Val(様式21HF42WK(255, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H152I = " & Val(様式21HF42WK(266, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H155I = " & Val(様式21HF42WK(267, i))
                    strFLD = ","
                    strWK = strWK & strFLD & "H158I = " & Val(様式21HF42WK(268, i))
                    ' The separator set after the last assignment is never appended, so the SET
                    ' list ends without a trailing comma before WHERE.
                    strFLD = ","

                    ' The row is selected by the year and by the same two keys used in the CONTL
                    ' check. If no row matches, the UPDATE changes nothing, and this method does
                    ' not insert one.
                    strWK = strWK & " WHERE "
                    ' Here the year is the raw pﾈﾝﾄﾞ text, not the yyyyMMdd form sent to CONTL.
                    ' Its single quotes are doubled so it stays one SQL literal.
                    strWK = strWK & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    ' The keys go through Val, so they match numerically; a cell holding "013"
                    ' matches 都道府県番号 13.
                    strWK = strWK & " AND 都道府県番号 = " & Val(様式21HF42WK(1, i))
                    strWK = strWK & " AND 保険者番号 = " & Val(様式21HF42WK(2, i))

                    'ＳＱＬの実行
                    cnt = DBC.ExecuteSql5(strWK)

                End If

            Next
            ' Reached when the scan ends at the first blank record or after the last record,
            ' whether or not any record qualified or was updated.
            rtn = True
        Catch ex As Exception
            ' Every failure, whether from date parsing, a short array, the lookup or the SQL, is
            ' rethrown with the method name prefixed and the original kept as InnerException, so
            ' callers get an exception rather than False. This method opens no transaction and
            ' issues no rollback, so statements already run for earlier records are not undone
            ' here.
            Throw New Exception("基021F42続国入 " & ex.Message, ex)
        End Try
        ' True after a completed scan; False only for a Nothing array.
        Return rtn
    End Function

End Class
