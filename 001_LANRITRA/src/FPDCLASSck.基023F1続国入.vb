' Walks the rows of the shared two-dimensional work array 様式23HF01WK. For each row whose CONTL
' lookup yields 1 and whose field 3 equals 2, it rewrites the matching record of table 様式23HF01N
' from that row's values with one UPDATE statement. The array is indexed (field, row): fields 0
' and 1 mark whether a row is present, fields 1 and 2 carry the prefecture and insurer codes,
' field 3 is the second condition, and fields from 4 onward carry the values. The array must be
' filled before the call; if it is Nothing the method returns False without touching the database.
' Each SQL text is built by string concatenation and sent through DBC.ExecuteSql5, and any failure
' leaves as one exception tagged with the method name.
Option Strict Off
Option Explicit On
Imports CHKIB.COMMON
Imports CHKIB.ConstCls

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' pﾈﾝﾄﾞ is used in two shapes. Date.Parse turns it into eight yyyyMMdd digits for the CONTL
    ''' condition, while the UPDATE's 年度 filter uses the text exactly as passed. It must therefore
    ''' both parse as a date and match the stored 年度 text. The method returns True once the loop
    ''' ends, even when no row qualified.
    ''' </summary>
    Public Function 基023F1続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        ' wk_sql is reset to empty before each qualifying row's statement is built, so no text
        ' from one row's UPDATE can carry into the next.
        Dim wk_sql As String
        Dim wk1保険者 As String
        ' Holds the CONTL lookup result converted to Double; only the value 1 lets a row be
        ' written.
        Dim wk_touhokusya As Double
        Dim wk_ret As Integer

        ' The early False return and all of the work sit inside Try, so any exception leaves
        ' through the single wrapping Catch below.
        Try
            ' Guards the shared array; without this check GetLength below would fail, and the
            ' caller gets False instead of an exception.
            If 様式23HF01WK Is Nothing Then Return False

            ''チェック処理
            Dim wk_loopmax As Integer
            Dim wk_loopcnt As Integer
            wk_sql = ""

            ' Dimension 1 counts rows and dimension 0 counts fields, so this is the last row
            ' index; with zero rows it is -1 and the loop body never runs.
            wk_loopmax = 様式23HF01WK.GetLength(1) - 1
            For wk_loopcnt = 0 To wk_loopmax
                ' Rows are taken to be packed from index 0. The first row with no field 0, or with
                ' an empty field 1, ends the whole scan, and later rows are ignored even if they
                ' are filled.
                If 様式23HF01WK(0, wk_loopcnt) Is Nothing Then
                    Exit For
                ElseIf 様式23HF01WK(1, wk_loopcnt) = "" Then
                    Exit For
                End If

                wk1保険者 = 様式23HF01WK(0, wk_loopcnt)

                ' Looks up the CONTL record for this year, prefecture code (field 1) and insurer
                ' code (field 2). Val reduces the codes to numbers, so a field holding "13" gives
                ' TCD=13 and a non-numeric field gives 0. CDbl converts the returned value; a
                ' value it cannot convert raises an exception that the Catch wraps.
                wk_touhokusya = CDbl(
                    ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") &
                        "' AND TCD=" & Val(様式23HF01WK(1, wk_loopcnt)) &
                        " AND HCD=" & Val(様式23HF01WK(2, wk_loopcnt)), 0))

                ' Both tests must hold: flag 1 from CONTL and field 3 equal to 2. With Option
                ' Strict Off the field is converted to a number for the comparison. Because And
                ' does not short-circuit, both sides run on every row, so non-numeric text in
                ' field 3 fails the method even when the flag is not 1.
                If wk_touhokusya = 1.0 And 様式23HF01WK(3, wk_loopcnt) = 2.0 Then
                    Dim comma As String

                    ' comma is empty before the first SET item and "," after each, so items join
                    ' as "H01001 = 'a',H01002 = 'b'" with no separator before the first.
                    comma = ""
                    comma = ""

                    '' 保健事業：過年度分
                    wk_sql = ""
                    ' One UPDATE is built per qualifying row. Its SET list copies the row's fields
                    ' into columns of 様式23HF01N, and its WHERE clause picks the record by year,
                    ' prefecture number and insurer number.
                    wk_sql = wk_sql & "UPDATE 様式23HF01N"
                    wk_sql = wk_sql & "   SET "
                    ' The nine H010xx columns take fields 4 to 12 as quoted text. Replace doubles
                    ' each single quote, so a value like ab'c becomes 'ab''c' and stays one SQL
                    ' literal.
                    wk_sql = wk_sql & comma & "H01001 = '" & Replace(様式23HF01WK(4, wk_loopcnt), "'", "''") & "'"
                    comma = ","
                    wk_sql = wk_sql & comma & "H01002 = '" & Replace(様式23HF01WK(5, wk_loopcnt), "'", "''") & "'"
                    comma = ","
                    wk_sql = wk_sql & comma & "H01003 = '" & Replace(様式23HF01WK(6, wk_loopcnt), "'", "''") & "'"
                    comma = ","
                    wk_sql = wk_sql & comma & "H01004 = '" & Replace(様式23HF01WK(7, wk_loopcnt), "'", "''") & "'"
                    comma = ","
                    wk_sql = wk_sql & comma & "H01005 = '" & Replace(様式23HF01WK(8, wk_loopcnt), "'", "''") & "'"
                    comma = ","
                    wk_sql = wk_sql & comma & "H01006 = '" & Replace(様式23HF01WK(9, wk_loopcnt), "'", "''") & "'"
                    comma = ","
                    wk_sql = wk_sql & comma & "H01007 = '" & Replace(様式23HF01WK(10, wk_loopcnt), "'", "''") & "'"
                    comma = ","
                    wk_sql = wk_sql & comma & "H01008 = '" & Replace(様式23HF01WK(11, wk_loopcnt), "'", "''") & "'"
                    comma = ","
                    wk_sql = wk_sql & comma & "H01009 = '" & Replace(様式23HF01WK(12, wk_loopcnt), "'", "''") & "'"
                    comma = ","
                    ' From here every column is numeric and written unquoted through Val, which
                    ' reads only the leading number of the text. Val("15") gives 15, Val("15x")
                    ' gives 15, and an empty or non-numeric field gives 0, so bad input is stored
                    ' as 0 rather than rejected.
                    wk_sql = wk_sql & comma & "H01101 = " & Val(様式23HF01WK(13, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01102 = " & Val(様式23HF01WK(14, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01103 = " & Val(様式23HF01WK(15, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01104 = " & Val(様式23HF01WK(16, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01105 = " & Val(様式23HF01WK(17, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01106 = " & Val(様式23HF01WK(18, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01107 = " & Val(様式23HF01WK(19, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01108 = " & Val(様式23HF01WK(20, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01109 = " & Val(様式23HF01WK(21, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01201 = " & Val(様式23HF01WK(22, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01202 = " & Val(様式23HF01WK(23, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01203 = " & Val(様式23HF01WK(24, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01204 = " & Val(様式23HF01WK(25, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01205 = " & Val(様式23HF01WK(26, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01206 = " & Val(様式23HF01WK(27, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01207 = " & Val(様式23HF01WK(28, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01208 = " & Val(様式23HF01WK(29, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01209 = " & Val(様式23HF01WK(30, wk_loopcnt))
                    comma = ","
                    ' The numeric groups follow one pattern for gg from 11 to 20: column H0gg0n
                    ' takes field 13 + 9*(gg-11) + (n-1). For example, H01305 is 13 + 18 + 4 =
                    ' field 35.
                    wk_sql = wk_sql & comma & "H01301 = " & Val(様式23HF01WK(31, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01302 = " & Val(様式23HF01WK(32, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01303 = " & Val(様式23HF01WK(33, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01304 = " & Val(様式23HF01WK(34, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01305 = " & Val(様式23HF01WK(35, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01306 = " & Val(様式23HF01WK(36, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01307 = " & Val(様式23HF01WK(37, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01308 = " & Val(様式23HF01WK(38, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01309 = " & Val(様式23HF01WK(39, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01401 = " & Val(様式23HF01WK(40, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01402 = " & Val(様式23HF01WK(41, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01403 = " & Val(様式23HF01WK(42, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01404 = " & Val(様式23HF01WK(43, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01405 = " & Val(様式23HF01WK(44, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01406 = " & Val(様式23HF01WK(45, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01407 = " & Val(様式23HF01WK(46, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01408 = " & Val(様式23HF01WK(47, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01409 = " & Val(様式23HF01WK(48, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01501 = " & Val(様式23HF01WK(49, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01502 = " & Val(様式23HF01WK(50, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01503 = " & Val(様式23HF01WK(51, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01504 = " & Val(様式23HF01WK(52, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01505 = " & Val(様式23HF01WK(53, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01506 = " & Val(様式23HF01WK(54, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01507 = " & Val(様式23HF01WK(55, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01508 = " & Val(様式23HF01WK(56, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01509 = " & Val(様式23HF01WK(57, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01601 = " & Val(様式23HF01WK(58, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01602 = " & Val(様式23HF01WK(59, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01603 = " & Val(様式23HF01WK(60, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01604 = " & Val(様式23HF01WK(61, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01605 = " & Val(様式23HF01WK(62, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01606 = " & Val(様式23HF01WK(63, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01607 = " & Val(様式23HF01WK(64, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01608 = " & Val(様式23HF01WK(65, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01609 = " & Val(様式23HF01WK(66, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01701 = " & Val(様式23HF01WK(67, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01702 = " & Val(様式23HF01WK(68, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01703 = " & Val(様式23HF01WK(69, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01704 = " & Val(様式23HF01WK(70, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01705 = " & Val(様式23HF01WK(71, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01706 = " & Val(様式23HF01WK(72, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01707 = " & Val(様式23HF01WK(73, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01708 = " & Val(様式23HF01WK(74, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01709 = " & Val(様式23HF01WK(75, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01801 = " & Val(様式23HF01WK(76, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01802 = " & Val(様式23HF01WK(77, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01803 = " & Val(様式23HF01WK(78, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01804 = " & Val(様式23HF01WK(79, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01805 = " & Val(様式23HF01WK(80, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01806 = " & Val(様式23HF01WK(81, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01807 = " & Val(様式23HF01WK(82, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01808 = " & Val(様式23HF01WK(83, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01809 = " & Val(様式23HF01WK(84, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01901 = " & Val(様式23HF01WK(85, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01902 = " & Val(様式23HF01WK(86, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01903 = " & Val(様式23HF01WK(87, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01904 = " & Val(様式23HF01WK(88, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01905 = " & Val(様式23HF01WK(89, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01906 = " & Val(様式23HF01WK(90, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01907 = " & Val(様式23HF01WK(91, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01908 = " & Val(様式23HF01WK(92, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H01909 = " & Val(様式23HF01WK(93, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02001 = " & Val(様式23HF01WK(94, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02002 = " & Val(様式23HF01WK(95, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02003 = " & Val(様式23HF01WK(96, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02004 = " & Val(様式23HF01WK(97, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02005 = " & Val(様式23HF01WK(98, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02006 = " & Val(様式23HF01WK(99, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02007 = " & Val(様式23HF01WK(100, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02008 = " & Val(様式23HF01WK(101, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02009 = " & Val(様式23HF01WK(102, wk_loopcnt))
                    comma = ","
                    ' The H022xx group takes fields 112 to 120 rather than the fields right after
                    ' 102, so the field-to-column offsets differ from group to group and must be
                    ' checked one by one when columns are added or moved.
                    wk_sql = wk_sql & comma & "H02201 = " & Val(様式23HF01WK(112, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02202 = " & Val(様式23HF01WK(113, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02203 = " & Val(様式23HF01WK(114, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02204 = " & Val(様式23HF01WK(115, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02205 = " & Val(様式23HF01WK(116, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02206 = " & Val(様式23HF01WK(117, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02207 = " & Val(様式23HF01WK(118, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02208 = " & Val(様式23HF01WK(119, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H02209 = " & Val(様式23HF01WK(120, wk_loopcnt))
                    comma = ","
                    ' The H041xx group reads fields 211 to 219 in order.
                    wk_sql = wk_sql & comma & "H04101 = " & Val(様式23HF01WK(211, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H04102 = " & Val(様式23HF01WK(212, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H04103 = " & Val(様式23HF01WK(213, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H04104 = " & Val(様式23HF01WK(214, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H04105 = " & Val(様式23HF01WK(215, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H04106 = " & Val(様式23HF01WK(216, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H04107 = " & Val(様式23HF01WK(217, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H04108 = " & Val(様式23HF01WK(218, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H04109 = " & Val(様式23HF01WK(219, wk_loopcnt))
                    comma = ","
                    ' The ten columns H011I to H020I read fields 220 to 229 in order, and H022I
                    ' below reads field 231.
                    wk_sql = wk_sql & comma & "H011I = " & Val(様式23HF01WK(220, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H012I = " & Val(様式23HF01WK(221, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H013I = " & Val(様式23HF01WK(222, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H014I = " & Val(様式23HF01WK(223, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H015I = " & Val(様式23HF01WK(224, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H016I = " & Val(様式23HF01WK(225, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H017I = " & Val(様式23HF01WK(226, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H018I = " & Val(様式23HF01WK(227, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H019I = " & Val(様式23HF01WK(228, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H020I = " & Val(様式23HF01WK(229, wk_loopcnt))
                    comma = ","
                    wk_sql = wk_sql & comma & "H022I = " & Val(様式23HF01WK(231, wk_loopcnt))
                    comma = ","
                    ' The comma set after the last SET item is never appended, because WHERE
                    ' follows directly. A column added after H022I needs its own comma prefix,
                    ' like the lines above.
                    wk_sql = wk_sql & " WHERE "
                    ' 年度 is matched against the raw parameter text with quotes doubled, not
                    ' against the yyyyMMdd form used for CONTL.
                    wk_sql = wk_sql & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    ' The prefecture and insurer keys use the same Val conversion as the CONTL
                    ' lookup, so the UPDATE targets the same codes that were looked up. If no
                    ' record has them, the statement itself matches nothing.
                    wk_sql = wk_sql & " AND 都道府県番号 = " & Val(様式23HF01WK(1, wk_loopcnt))
                    wk_sql = wk_sql & " AND 保険者番号 = " & Val(様式23HF01WK(2, wk_loopcnt))
                    ' Statements are sent one per qualifying row, in array order, inside the loop.
                    ' An exception on a later row therefore leaves the earlier statements already
                    ' sent.
                    wk_ret = DBC.ExecuteSql5(wk_sql)

                End If
            Next
            ' Reached once the scan stops at a blank row or after the last row of the array; True
            ' does not mean any row was written.
            Return True

        Catch ex As Exception
            ' Every failure is rethrown with the method name in front of the original message and
            ' the original kept as InnerException, so the caller can see both. This includes a
            ' Date.Parse error on pﾈﾝﾄﾞ, which is raised on the first non-blank row, as well as a
            ' failed cast or a database error.
            Throw New Exception("基023F1続国入 " & ex.Message, ex)
        End Try
    End Function

End Class
