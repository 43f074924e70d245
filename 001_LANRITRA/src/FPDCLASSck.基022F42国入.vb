' Copies qualifying columns of the two-dimensional array 様式22HF42WK into existing 様式22HF42 records
' for the year pﾈﾝﾄﾞ, one UPDATE per column. 基022F42国入 walks the array's second dimension. For
' each column it asks ワーク参照2 whether the CONTL entry for that year, prefecture code and insurer
' code reads 1, and it also requires a 1 in row 3. The codes in rows 1 and 2 pass through 整数値文字列
' before they reach either SQL string. The array must be filled before the call, and every failure
' surfaces as an exception.
Option Strict Off

Partial Public Class FPDCLASSck

#Region "　１号被保険者異動等に関する状況転入"
    '-------------------------------------------------------------------------------
    '　機能：１号被保険者異動等に関する状況転入
    '
    '　引数：pﾈﾝﾄﾞ　：年度
    '
    '　戻値：True:正常終了、False:異常終了
    '
    '　備考：
    '-------------------------------------------------------------------------------
    Public Function 基022F42国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        ' W holds the SQL text of the current column's UPDATE; it is rebuilt from empty for each
        ' qualifying column, so no text carries over between columns.
        Dim W As String = ""

        ' Every exception in the body is caught below and rethrown with the function name added.
        ' The False return value therefore only ever signals a missing array, never an error.
        Try

            基022F42国入 = False

            ' With no array there is nothing to write, so the False set just above is returned
            ' without touching the database.
            If 様式22HF42WK Is Nothing Then Exit Function


            'マスターの有無
            For i = 0 To 様式22HF42WK.GetLength(1) - 1

                ' A column whose row 0 is Nothing ends the whole loop rather than being skipped,
                ' so filled columns must be contiguous from index 0. Any columns after the first
                ' empty one are never examined.
                If 様式22HF42WK(0, i) Is Nothing Then Exit For
                ' An empty prefecture code in row 1 also ends the loop. This check must come
                ' before the 整数値文字列 calls on the next statement, which would throw FormatException
                ' on an empty string.
                If 様式22HF42WK(1, i) = "" Then Exit For

                Dim Ｗ１年度 As String = 様式22HF42WK(0, i)

                ' The CONTL lookup keys on NENDO as pﾈﾝﾄﾞ parsed by DateTime.Parse and
                ' re-formatted as yyyyMMdd, so pﾈﾝﾄﾞ must be a date string the current culture can
                ' parse. TCD and HCD are normalised integers; for example, row 1 "13" and row 2
                ' "0042" give TCD=13 AND HCD=42. The final 0 is passed to ワーク参照2 along with the
                ' condition. Both CDbl results must equal 1. A non-numeric value from the lookup
                ' or in row 3 throws, and the whole call aborts.
                If CDbl(ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'" & _
                                   " AND TCD=" & 整数値文字列(様式22HF42WK(1, i)) & _
                                   " AND HCD=" & 整数値文字列(様式22HF42WK(2, i)), 0)) = 1 And CDbl(様式22HF42WK(3, i)) = 1 Then

                    ' w1Error is used only as the separator for the SET list. It is empty before
                    ' the first assignment and a comma after every one, so the list never starts
                    ' with a comma.
                    Dim w1Error As String = ""
                    w1Error = ""

                    W = ""
                    W &= "UPDATE 様式22HF42"
                    W &= "   SET "

                    ' Val reads only the leading numeric part of each cell; for example, "" gives
                    ' 0 and "12abc" gives 12. The number is appended unquoted, so each H column
                    ' receives a numeric literal whatever text the cell held. The H112xx, H115xx
                    ' and H118xx groups take nine values each from rows 4 to 30 in order.
                    W &= w1Error & "H11201 = " & Val(様式22HF42WK(4, i))
                    w1Error = ","
                    W &= w1Error & "H11202 = " & Val(様式22HF42WK(5, i))
                    w1Error = ","
                    W &= w1Error & "H11203 = " & Val(様式22HF42WK(6, i))
                    w1Error = ","
                    W &= w1Error & "H11204 = " & Val(様式22HF42WK(7, i))
                    w1Error = ","
                    W &= w1Error & "H11205 = " & Val(様式22HF42WK(8, i))
                    w1Error = ","
                    W &= w1Error & "H11206 = " & Val(様式22HF42WK(9, i))
                    w1Error = ","
                    W &= w1Error & "H11207 = " & Val(様式22HF42WK(10, i))
                    w1Error = ","
                    W &= w1Error & "H11208 = " & Val(様式22HF42WK(11, i))
                    w1Error = ","
                    W &= w1Error & "H11209 = " & Val(様式22HF42WK(12, i))
                    w1Error = ","
                    W &= w1Error & "H11501 = " & Val(様式22HF42WK(13, i))
                    w1Error = ","
                    W &= w1Error & "H11502 = " & Val(様式22HF42WK(14, i))
                    w1Error = ","
                    W &= w1Error & "H11503 = " & Val(様式22HF42WK(15, i))
                    w1Error = ","
                    W &= w1Error & "H11504 = " & Val(様式22HF42WK(16, i))
                    w1Error = ","
                    W &= w1Error & "H11505 = " & Val(様式22HF42WK(17, i))
                    w1Error = ","
                    W &= w1Error & "H11506 = " & Val(様式22HF42WK(18, i))
                    w1Error = ","
                    W &= w1Error & "H11507 = " & Val(様式22HF42WK(19, i))
                    w1Error = ","
                    W &= w1Error & "H11508 = " & Val(様式22HF42WK(20, i))
                    w1Error = ","
                    W &= w1Error & "H11509 = " & Val(様式22HF42WK(21, i))
                    w1Error = ","
                    W &= w1Error & "H11801 = " & Val(様式22HF42WK(22, i))
                    w1Error = ","
                    W &= w1Error & "H11802 = " & Val(様式22HF42WK(23, i))
                    w1Error = ","
                    W &= w1Error & "H11803 = " & Val(様式22HF42WK(24, i))
                    w1Error = ","
                    W &= w1Error & "H11804 = " & Val(様式22HF42WK(25, i))
                    w1Error = ","
                    W &= w1Error & "H11805 = " & Val(様式22HF42WK(26, i))
                    w1Error = ","
                    W &= w1Error & "H11806 = " & Val(様式22HF42WK(27, i))
                    w1Error = ","
                    W &= w1Error & "H11807 = " & Val(様式22HF42WK(28, i))
                    w1Error = ","
                    W &= w1Error & "H11808 = " & Val(様式22HF42WK(29, i))
                    w1Error = ","
                    W &= w1Error & "H11809 = " & Val(様式22HF42WK(30, i))
                    w1Error = ","
                    ' Array rows 31 to 57 are not read. The H131xx to H140xx columns take rows 58
                    ' to 127 as ten groups of seven; for example, H13101 to H13107 come from rows
                    ' 58 to 64 and H14001 to H14007 from rows 121 to 127.
                    W &= w1Error & "H13101 = " & Val(様式22HF42WK(58, i))
                    w1Error = ","
                    W &= w1Error & "H13102 = " & Val(様式22HF42WK(59, i))
                    w1Error = ","
                    W &= w1Error & "H13103 = " & Val(様式22HF42WK(60, i))
                    w1Error = ","
                    W &= w1Error & "H13104 = " & Val(様式22HF42WK(61, i))
                    w1Error = ","
                    W &= w1Error & "H13105 = " & Val(様式22HF42WK(62, i))
                    w1Error = ","
                    W &= w1Error & "H13106 = " & Val(様式22HF42WK(63, i))
                    w1Error = ","
                    W &= w1Error & "H13107 = " & Val(様式22HF42WK(64, i))
                    w1Error = ","
                    W &= w1Error & "H13201 = " & Val(様式22HF42WK(65, i))
                    w1Error = ","
                    W &= w1Error & "H13202 = " & Val(様式22HF42WK(66, i))
                    w1Error = ","
                    W &= w1Error & "H13203 = " & Val(様式22HF42WK(67, i))
                    w1Error = ","
                    W &= w1Error & "H13204 = " & Val(様式22HF42WK(68, i))
                    w1Error = ","
                    W &= w1Error & "H13205 = " & Val(様式22HF42WK(69, i))
                    w1Error = ","
                    W &= w1Error & "H13206 = " & Val(様式22HF42WK(70, i))
                    w1Error = ","
                    W &= w1Error & "H13207 = " & Val(様式22HF42WK(71, i))
                    w1Error = ","
                    W &= w1Error & "H13301 = " & Val(様式22HF42WK(72, i))
                    w1Error = ","
                    W &= w1Error & "H13302 = " & Val(様式22HF42WK(73, i))
                    w1Error = ","
                    W &= w1Error & "H13303 = " & Val(様式22HF42WK(74, i))
                    w1Error = ","
                    W &= w1Error & "H13304 = " & Val(様式22HF42WK(75, i))
                    w1Error = ","
                    W &= w1Error & "H13305 = " & Val(様式22HF42WK(76, i))
                    w1Error = ","
                    W &= w1Error & "H13306 = " & Val(様式22HF42WK(77, i))
                    w1Error = ","
                    W &= w1Error & "H13307 = " & Val(様式22HF42WK(78, i))
                    w1Error = ","
                    W &= w1Error & "H13401 = " & Val(様式22HF42WK(79, i))
                    w1Error = ","
                    W &= w1Error & "H13402 = " & Val(様式22HF42WK(80, i))
                    w1Error = ","
                    W &= w1Error & "H13403 = " & Val(様式22HF42WK(81, i))
                    w1Error = ","
                    W &= w1Error & "H13404 = " & Val(様式22HF42WK(82, i))
                    w1Error = ","
                    W &= w1Error & "H13405 = " & Val(様式22HF42WK(83, i))
                    w1Error = ","
                    W &= w1Error & "H13406 = " & Val(様式22HF42WK(84, i))
                    w1Error = ","
                    W &= w1Error & "H13407 = " & Val(様式22HF42WK(85, i))
                    w1Error = ","
                    W &= w1Error & "H13501 = " & Val(様式22HF42WK(86, i))
                    w1Error = ","
                    W &= w1Error & "H13502 = " & Val(様式22HF42WK(87, i))
                    w1Error = ","
                    W &= w1Error & "H13503 = " & Val(様式22HF42WK(88, i))
                    w1Error = ","
                    W &= w1Error & "H13504 = " & Val(様式22HF42WK(89, i))
                    w1Error = ","
                    W &= w1Error & "H13505 = " & Val(様式22HF42WK(90, i))
                    w1Error = ","
                    W &= w1Error & "H13506 = " & Val(様式22HF42WK(91, i))
                    w1Error = ","
                    W &= w1Error & "H13507 = " & Val(様式22HF42WK(92, i))
                    w1Error = ","
                    W &= w1Error & "H13601 = " & Val(様式22HF42WK(93, i))
                    w1Error = ","
                    W &= w1Error & "H13602 = " & Val(様式22HF42WK(94, i))
                    w1Error = ","
                    W &= w1Error & "H13603 = " & Val(様式22HF42WK(95, i))
                    w1Error = ","
                    W &= w1Error & "H13604 = " & Val(様式22HF42WK(96, i))
                    w1Error = ","
                    W &= w1Error & "H13605 = " & Val(様式22HF42WK(97, i))
                    w1Error = ","
                    W &= w1Error & "H13606 = " & Val(様式22HF42WK(98, i))
                    w1Error = ","
                    W &= w1Error & "H13607 = " & Val(様式22HF42WK(99, i))
                    w1Error = ","
                    W &= w1Error & "H13701 = " & Val(様式22HF42WK(100, i))
                    w1Error = ","
                    W &= w1Error & "H13702 = " & Val(様式22HF42WK(101, i))
                    w1Error = ","
                    W &= w1Error & "H13703 = " & Val(様式22HF42WK(102, i))
                    w1Error = ","
                    W &= w1Error & "H13704 = " & Val(様式22HF42WK(103, i))
                    w1Error = ","
                    W &= w1Error & "H13705 = " & Val(様式22HF42WK(104, i))
                    w1Error = ","
                    W &= w1Error & "H13706 = " & Val(様式22HF42WK(105, i))
                    w1Error = ","
                    W &= w1Error & "H13707 = " & Val(様式22HF42WK(106, i))
                    w1Error = ","
                    W &= w1Error & "H13801 = " & Val(様式22HF42WK(107, i))
                    w1Error = ","
                    W &= w1Error & "H13802 = " & Val(様式22HF42WK(108, i))
                    w1Error = ","
                    W &= w1Error & "H13803 = " & Val(様式22HF42WK(109, i))
                    w1Error = ","
                    W &= w1Error & "H13804 = " & Val(様式22HF42WK(110, i))
                    w1Error = ","
                    W &= w1Error & "H13805 = " & Val(様式22HF42WK(111, i))
                    w1Error = ","
                    W &= w1Error & "H13806 = " & Val(様式22HF42WK(112, i))
                    w1Error = ","
                    W &= w1Error & "H13807 = " & Val(様式22HF42WK(113, i))
                    w1Error = ","
                    W &= w1Error & "H13901 = " & Val(様式22HF42WK(114, i))
                    w1Error = ","
                    W &= w1Error & "H13902 = " & Val(様式22HF42WK(115, i))
                    w1Error = ","
                    W &= w1Error & "H13903 = " & Val(様式22HF42WK(116, i))
                    w1Error = ","
                    W &= w1Error & "H13904 = " & Val(様式22HF42WK(117, i))
                    w1Error = ","
                    W &= w1Error & "H13905 = " & Val(様式22HF42WK(118, i))
                    w1Error = ","
                    W &= w1Error & "H13906 = " & Val(様式22HF42WK(119, i))
                    w1Error = ","
                    W &= w1Error & "H13907 = " & Val(様式22HF42WK(120, i))
                    w1Error = ","
                    W &= w1Error & "H14001 = " & Val(様式22HF42WK(121, i))
                    w1Error = ","
                    W &= w1Error & "H14002 = " & Val(様式22HF42WK(122, i))
                    w1Error = ","
                    W &= w1Error & "H14003 = " & Val(様式22HF42WK(123, i))
                    w1Error = ","
                    W &= w1Error & "H14004 = " & Val(様式22HF42WK(124, i))
                    w1Error = ","
                    W &= w1Error & "H14005 = " & Val(様式22HF42WK(125, i))
                    w1Error = ","
                    W &= w1Error & "H14006 = " & Val(様式22HF42WK(126, i))
                    w1Error = ","
                    W &= w1Error & "H14007 = " & Val(様式22HF42WK(127, i))
                    w1Error = ","
                    ' Rows 128 to 197 are not read. H152xx, H155xx and H158xx take three groups of
                    ' seven from rows 198 to 218.
                    W &= w1Error & "H15201 = " & Val(様式22HF42WK(198, i))
                    w1Error = ","
                    W &= w1Error & "H15202 = " & Val(様式22HF42WK(199, i))
                    w1Error = ","
                    W &= w1Error & "H15203 = " & Val(様式22HF42WK(200, i))
                    w1Error = ","
                    W &= w1Error & "H15204 = " & Val(様式22HF42WK(201, i))
                    w1Error = ","
                    W &= w1Error & "H15205 = " & Val(様式22HF42WK(202, i))
                    w1Error = ","
                    W &= w1Error & "H15206 = " & Val(様式22HF42WK(203, i))
                    w1Error = ","
                    W &= w1Error & "H15207 = " & Val(様式22HF42WK(204, i))
                    w1Error = ","
                    W &= w1Error & "H15501 = " & Val(様式22HF42WK(205, i))
                    w1Error = ","
                    W &= w1Error & "H15502 = " & Val(様式22HF42WK(206, i))
                    w1Error = ","
                    W &= w1Error & "H15503 = " & Val(様式22HF42WK(207, i))
                    w1Error = ","
                    W &= w1Error & "H15504 = " & Val(様式22HF42WK(208, i))
                    w1Error = ","
                    W &= w1Error & "H15505 = " & Val(様式22HF42WK(209, i))
                    w1Error = ","
                    W &= w1Error & "H15506 = " & Val(様式22HF42WK(210, i))
                    w1Error = ","
                    W &= w1Error & "H15507 = " & Val(様式22HF42WK(211, i))
                    w1Error = ","
                    W &= w1Error & "H15801 = " & Val(様式22HF42WK(212, i))
                    w1Error = ","
                    W &= w1Error & "H15802 = " & Val(様式22HF42WK(213, i))
                    w1Error = ","
                    W &= w1Error & "H15803 = " & Val(様式22HF42WK(214, i))
                    w1Error = ","
                    W &= w1Error & "H15804 = " & Val(様式22HF42WK(215, i))
                    w1Error = ","
                    W &= w1Error & "H15805 = " & Val(様式22HF42WK(216, i))
                    w1Error = ","
                    W &= w1Error & "H15806 = " & Val(様式22HF42WK(217, i))
                    w1Error = ","
                    W &= w1Error & "H15807 = " & Val(様式22HF42WK(218, i))
                    w1Error = ","
                    W &= w1Error & "H112I = " & Val(様式22HF42WK(240, i))
                    w1Error = ","
                    W &= w1Error & "H115I = " & Val(様式22HF42WK(241, i))
                    w1Error = ","
                    W &= w1Error & "H118I = " & Val(様式22HF42WK(242, i))
                    w1Error = ","
                    W &= w1Error & "H131I = " & Val(様式22HF42WK(246, i))
                    w1Error = ","
                    W &= w1Error & "H132I = " & Val(様式22HF42WK(247, i))
                    w1Error = ","
                    W &= w1Error & "H133I = " & Val(様式22HF42WK(248, i))
                    w1Error = ","
                    W &= w1Error & "H134I = " & Val(様式22HF42WK(249, i))
                    w1Error = ","
                    W &= w1Error & "H135I = " & Val(様式22HF42WK(250, i))
                    w1Error = ","
                    W &= w1Error & "H136I = " & Val(様式22HF42WK(251, i))
                    w1Error = ","
                    W &= w1Error & "H137I = " & Val(様式22HF42WK(252, i))
                    w1Error = ","
                    W &= w1Error & "H138I = " & Val(様式22HF42WK(253, i))
                    w1Error = ","
                    W &= w1Error & "H139I = " & Val(様式22HF42WK(254, i))
                    w1Error = ","
                    W &= w1Error & "H140I = " & Val(様式22HF42WK(255, i))
                    w1Error = ","
                    W &= w1Error & "H152I = " & Val(様式22HF42WK(266, i))
                    w1Error = ","
                    W &= w1Error & "H155I = " & Val(様式22HF42WK(267, i))
                    w1Error = ","
                    W &= w1Error & "H158I = " & Val(様式22HF42WK(268, i))
                    ' The final separator assignment appends nothing, so the WHERE clause follows
                    ' the last SET item directly.
                    w1Error = ","

                    W &= " WHERE "
                    ' Unlike the CONTL lookup, the year here is matched as the raw pﾈﾝﾄﾞ text,
                    ' with single quotes doubled to keep it a single SQL literal. Rows are updated
                    ' only when 年度 holds exactly the text the caller passed.
                    W &= "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' The prefecture and insurer codes are embedded as unquoted integers. 整数値文字列
                    ' guarantees that only digits and an optional minus sign reach the SQL text.
                    W &= " AND 都道府県番号 = " & 整数値文字列(様式22HF42WK(1, i))
                    W &= " AND 保険者番号 = " & 整数値文字列(様式22HF42WK(2, i))

                    ' Each column's statement is executed as soon as it is built. If a later
                    ' column throws, the UPDATEs already sent for earlier columns are not undone
                    ' by anything in this method. An UPDATE that matches no row adds nothing.
                    Dim ret As Integer = DBC.ExecuteSql5(W)
                End If
            Next i

            基022F42国入 = True

            ' Leaving here skips the Catch and keeps the True just assigned as the return value.
            Exit Function


        Catch ex As Exception
            ' The original exception is kept as InnerException, but callers now receive a plain
            ' Exception. A caller catching FormatException or a database exception type directly
            ' will not match it.
            Throw New Exception("基022F42国入 " & ex.Message, ex)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Turns a cell value into canonical integer text for embedding in SQL, or throws. It returns
    ''' the text instead of the number because both callers concatenate it into a query string.
    ''' </summary>
    Private Shared Function 整数値文字列(ByVal value As String) As String
        Dim n As Long
        ' NumberStyles.Integer allows surrounding whitespace and a leading sign, but no decimal
        ' point or thousands separator. The invariant culture makes the result independent of
        ' machine settings. Nothing, an empty string, "1.5" and values outside the Long range all
        ' fail and raise FormatException with the offending text.
        If Not Long.TryParse(value, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, n) Then
            Throw New FormatException("数値ではありません: " & value)
        End If
        ' Re-formatting drops padding and leading zeros; for example, " 0042 " becomes "42" and
        ' "-7" stays "-7". The same code therefore produces the same SQL text however the cell was
        ' written.
        Return n.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function


End Class
