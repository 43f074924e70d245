' Writes the work array 様式22HF1WK back to table 様式22HF1 for the year pﾈﾝﾄﾞ, issuing one UPDATE for
' each filled column of the array. Each column is one record: rows 1 and 2 give the 都道府県番号 and
' 保険者番号 keys, row 3 a flag, rows 4–12 text values and the rows after them numeric values. A record
' is written only when a CONTL lookup through ワーク参照2 returns 1 for that year and those keys and
' its own flag is 1. The array must already be filled when this is called, and each statement is
' built as plain SQL text and run through DBC.ExecuteSql5.
Option Explicit On
Imports System
Imports CETClass
Imports CEKClass
Imports CETClass2
Imports COMMON
Partial Public Class FPDCLASSck

    '///22報告
#Region "１号対象被保険者数"

    ''' <summary>
    ''' Returns False without touching the database when the work array is Nothing, and True once
    ''' every filled column has been visited. Visiting a column does not mean it was written. Any
    ''' failure is rethrown rather than reported through the return value.
    ''' </summary>
    Public Function 基022F1国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基022F1国入 = False
        Try
            ' A Nothing array means there is nothing to write, so the function exits with its
            ' initial False result.
            If 様式22HF1WK Is Nothing Then Exit Function
            Dim ct, ect As Integer
            Dim whereSTRING, uptSTR, cdt As String
            Dim M01() As String = Nothing

            ct = 0
            ect = 0
            cdt = "" '更新データ
            whereSTRING = ""
            ' Records lie along the second dimension and fields along the first. An array with
            ' zero columns skips the loop and still returns True.
            For ct = 0 To 様式22HF1WK.GetLength(1) - 1
                ' The first column whose row 0 is Nothing ends the scan, so the filled records
                ' must be packed from column 0. For example, if the array has 100 columns and only
                ' 3 are filled, the loop stops at ct = 3.
                If 様式22HF1WK(0, ct) Is Nothing Then Exit For
                ' An empty prefecture key in row 1 also marks the end of the data, even if row 0
                ' is set.
                If 様式22HF1WK(1, ct) = "" Then Exit For
                Dim tcd As String = 様式22HF1WK(0, ct)
                Dim c As Integer
                ' The lookup's result is converted with CDbl and must equal 1, and row 3 of the
                ' record must also equal 1. The year is reformatted through DateTime.Parse as
                ' eight-digit yyyyMMdd text, and the keys go through Val. For example, row 1 =
                ' "13" and row 2 = "00123" give TCD=13 AND HCD=123. An unparseable year or a
                ' non-numeric lookup result throws into the Catch. VB's And evaluates both sides,
                ' so the flag comparison runs even when the lookup result is not 1.
                If CDbl(ワーク参照2("CONTL", "SEL", "NENDO='" &
                                                DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式22HF1WK(1, ct)) & " AND HCD=" & Val(様式22HF1WK(2, ct)), 0)) = 1 And 様式22HF1WK(3, ct) = 1 Then
                    Dim txt As String = ""

                    ' uptSTR is the separator written before each assignment. It is empty for the
                    ' first one so the SET list does not start with a comma, and it is "," for
                    ' every one after that.
                    uptSTR = ""
                    uptSTR = ""
                    ' cdt is cleared for each record, so every statement carries exactly one
                    ' record's values and keys.
                    cdt = ""
                    cdt &= "UPDATE 様式22HF1"
                    cdt &= "   SET "
                    ' Rows 4–12 fill the text columns H01001–H01009 as quoted literals. Replace
                    ' doubles each embedded apostrophe, so a'b is sent as 'a''b' and the quote
                    ' does not end the literal early.
                    cdt &= uptSTR & "H01001 = '" & Replace(様式22HF1WK(4, ct), "'", "''") & "'"
                    uptSTR = ","
                    cdt &= uptSTR & "H01002 = '" & Replace(様式22HF1WK(5, ct), "'", "''") & "'"
                    uptSTR = ","
                    cdt &= uptSTR & "H01003 = '" & Replace(様式22HF1WK(6, ct), "'", "''") & "'"
                    uptSTR = ","
                    cdt &= uptSTR & "H01004 = '" & Replace(様式22HF1WK(7, ct), "'", "''") & "'"
                    uptSTR = ","
                    cdt &= uptSTR & "H01005 = '" & Replace(様式22HF1WK(8, ct), "'", "''") & "'"
                    uptSTR = ","
                    cdt &= uptSTR & "H01006 = '" & Replace(様式22HF1WK(9, ct), "'", "''") & "'"
                    uptSTR = ","
                    cdt &= uptSTR & "H01007 = '" & Replace(様式22HF1WK(10, ct), "'", "''") & "'"
                    uptSTR = ","
                    cdt &= uptSTR & "H01008 = '" & Replace(様式22HF1WK(11, ct), "'", "''") & "'"
                    uptSTR = ","
                    cdt &= uptSTR & "H01009 = '" & Replace(様式22HF1WK(12, ct), "'", "''") & "'"
                    uptSTR = ","
                    ' From here on the values are numeric and written without quotes. Val reads
                    ' only the leading number, so "12abc" becomes 12 and a blank cell becomes 0.
                    ' Columns H011nn through H020nn follow row = 13 + (group − 11) × 9 + (nn − 1).
                    ' For example, H01505 comes from row 13 + 36 + 4 = 53.
                    cdt &= uptSTR & "H01101 = " & Val(様式22HF1WK(13, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01102 = " & Val(様式22HF1WK(14, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01103 = " & Val(様式22HF1WK(15, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01104 = " & Val(様式22HF1WK(16, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01105 = " & Val(様式22HF1WK(17, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01106 = " & Val(様式22HF1WK(18, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01107 = " & Val(様式22HF1WK(19, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01108 = " & Val(様式22HF1WK(20, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01109 = " & Val(様式22HF1WK(21, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01201 = " & Val(様式22HF1WK(22, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01202 = " & Val(様式22HF1WK(23, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01203 = " & Val(様式22HF1WK(24, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01204 = " & Val(様式22HF1WK(25, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01205 = " & Val(様式22HF1WK(26, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01206 = " & Val(様式22HF1WK(27, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01207 = " & Val(様式22HF1WK(28, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01208 = " & Val(様式22HF1WK(29, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01209 = " & Val(様式22HF1WK(30, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01301 = " & Val(様式22HF1WK(31, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01302 = " & Val(様式22HF1WK(32, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01303 = " & Val(様式22HF1WK(33, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01304 = " & Val(様式22HF1WK(34, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01305 = " & Val(様式22HF1WK(35, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01306 = " & Val(様式22HF1WK(36, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01307 = " & Val(様式22HF1WK(37, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01308 = " & Val(様式22HF1WK(38, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01309 = " & Val(様式22HF1WK(39, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01401 = " & Val(様式22HF1WK(40, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01402 = " & Val(様式22HF1WK(41, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01403 = " & Val(様式22HF1WK(42, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01404 = " & Val(様式22HF1WK(43, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01405 = " & Val(様式22HF1WK(44, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01406 = " & Val(様式22HF1WK(45, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01407 = " & Val(様式22HF1WK(46, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01408 = " & Val(様式22HF1WK(47, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01409 = " & Val(様式22HF1WK(48, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01501 = " & Val(様式22HF1WK(49, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01502 = " & Val(様式22HF1WK(50, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01503 = " & Val(様式22HF1WK(51, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01504 = " & Val(様式22HF1WK(52, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01505 = " & Val(様式22HF1WK(53, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01506 = " & Val(様式22HF1WK(54, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01507 = " & Val(様式22HF1WK(55, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01508 = " & Val(様式22HF1WK(56, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01509 = " & Val(様式22HF1WK(57, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01601 = " & Val(様式22HF1WK(58, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01602 = " & Val(様式22HF1WK(59, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01603 = " & Val(様式22HF1WK(60, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01604 = " & Val(様式22HF1WK(61, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01605 = " & Val(様式22HF1WK(62, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01606 = " & Val(様式22HF1WK(63, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01607 = " & Val(様式22HF1WK(64, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01608 = " & Val(様式22HF1WK(65, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01609 = " & Val(様式22HF1WK(66, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01701 = " & Val(様式22HF1WK(67, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01702 = " & Val(様式22HF1WK(68, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01703 = " & Val(様式22HF1WK(69, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01704 = " & Val(様式22HF1WK(70, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01705 = " & Val(様式22HF1WK(71, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01706 = " & Val(様式22HF1WK(72, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01707 = " & Val(様式22HF1WK(73, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01708 = " & Val(様式22HF1WK(74, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01709 = " & Val(様式22HF1WK(75, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01801 = " & Val(様式22HF1WK(76, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01802 = " & Val(様式22HF1WK(77, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01803 = " & Val(様式22HF1WK(78, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01804 = " & Val(様式22HF1WK(79, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01805 = " & Val(様式22HF1WK(80, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01806 = " & Val(様式22HF1WK(81, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01807 = " & Val(様式22HF1WK(82, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01808 = " & Val(様式22HF1WK(83, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01809 = " & Val(様式22HF1WK(84, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01901 = " & Val(様式22HF1WK(85, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01902 = " & Val(様式22HF1WK(86, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01903 = " & Val(様式22HF1WK(87, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01904 = " & Val(様式22HF1WK(88, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01905 = " & Val(様式22HF1WK(89, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01906 = " & Val(様式22HF1WK(90, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01907 = " & Val(様式22HF1WK(91, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01908 = " & Val(様式22HF1WK(92, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H01909 = " & Val(様式22HF1WK(93, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02001 = " & Val(様式22HF1WK(94, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02002 = " & Val(様式22HF1WK(95, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02003 = " & Val(様式22HF1WK(96, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02004 = " & Val(様式22HF1WK(97, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02005 = " & Val(様式22HF1WK(98, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02006 = " & Val(様式22HF1WK(99, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02007 = " & Val(様式22HF1WK(100, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02008 = " & Val(様式22HF1WK(101, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02009 = " & Val(様式22HF1WK(102, ct))
                    uptSTR = ","
                    ' The same formula continues for the H022nn group, starting at row 112. Rows
                    ' 103–111 are not read by this statement.
                    cdt &= uptSTR & "H02201 = " & Val(様式22HF1WK(112, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02202 = " & Val(様式22HF1WK(113, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02203 = " & Val(様式22HF1WK(114, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02204 = " & Val(様式22HF1WK(115, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02205 = " & Val(様式22HF1WK(116, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02206 = " & Val(様式22HF1WK(117, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02207 = " & Val(様式22HF1WK(118, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02208 = " & Val(様式22HF1WK(119, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H02209 = " & Val(様式22HF1WK(120, ct))
                    uptSTR = ","
                    ' The H041nn columns jump to rows 211–219. Rows 121–210 of the record are not
                    ' used here.
                    cdt &= uptSTR & "H04101 = " & Val(様式22HF1WK(211, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H04102 = " & Val(様式22HF1WK(212, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H04103 = " & Val(様式22HF1WK(213, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H04104 = " & Val(様式22HF1WK(214, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H04105 = " & Val(様式22HF1WK(215, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H04106 = " & Val(様式22HF1WK(216, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H04107 = " & Val(様式22HF1WK(217, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H04108 = " & Val(様式22HF1WK(218, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H04109 = " & Val(様式22HF1WK(219, ct))
                    uptSTR = ","
                    ' The H0nnI columns come one per group: rows 220–229 feed H011I through H020I
                    ' in order.
                    cdt &= uptSTR & "H011I = " & Val(様式22HF1WK(220, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H012I = " & Val(様式22HF1WK(221, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H013I = " & Val(様式22HF1WK(222, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H014I = " & Val(様式22HF1WK(223, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H015I = " & Val(様式22HF1WK(224, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H016I = " & Val(様式22HF1WK(225, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H017I = " & Val(様式22HF1WK(226, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H018I = " & Val(様式22HF1WK(227, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H019I = " & Val(様式22HF1WK(228, ct))
                    uptSTR = ","
                    cdt &= uptSTR & "H020I = " & Val(様式22HF1WK(229, ct))
                    uptSTR = ","
                    ' H022I takes row 231, so row 230 is not written by this statement.
                    cdt &= uptSTR & "H022I = " & Val(様式22HF1WK(231, ct))
                    uptSTR = ","

                    ' The WHERE clause selects the single year and key pair that this record
                    ' belongs to.
                    cdt &= " WHERE "
                    ' The year goes in exactly as the caller passed it, with quotes doubled. This
                    ' differs from the yyyyMMdd form used in the CONTL lookup above, so both the
                    ' table and CONTL must hold the year in the form each side uses.
                    cdt &= "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    ' The keys pass through Val again, so leading zeros and any non-numeric tail
                    ' are dropped. This keeps them matching the TCD and HCD values that were
                    ' checked in the lookup.
                    cdt &= " AND 都道府県番号 = " & Val(様式22HF1WK(1, ct))
                    cdt &= " AND 保険者番号 = " & Val(様式22HF1WK(2, ct))
                    ' The statement runs at once, one per record. Its integer result is stored in
                    ' c but does not affect the loop, so an UPDATE that matches no row leaves the
                    ' table as it was and processing moves on to the next column.
                    c = DBC.ExecuteSql5(cdt)
                End If
            Next ct
            基022F1国入 = True
        Catch ex As Exception
            ' Prefixes the function name to the message and keeps the original exception as
            ' InnerException. This lets a caller tell which report step failed. Statements already
            ' executed for earlier records are not undone by this code.
            Throw New Exception("基022F1国入 " & ex.Message, ex)
        Finally
        End Try
    End Function

#End Region

End Class
