Option Strict Off
Option Explicit On
Imports System.Data.Odbc

Partial Public Class ClsCheck
#Region "様式2F-2-4"
    ''' <summary>
    ''' 様式2-2附表(その4) 入力チェック
    ''' </summary>
    Public Function 基022F4CHK6(g選択 As Integer) As Boolean
        ' ===================================================================
        Dim cnReader As OdbcDataReader = Nothing
        ' The SQL text is built by concatenation, so every filter value below goes into the
        ' statement as a literal and not as an ODBC parameter.
        Dim strSQL As String = ""

        ' For each matching insurer, checks twelve items from 様式22HF43 in odd slots 29 to 51: each
        ' H17 column must be at least its H19 counterpart.
        strSQL = "SELECT "
        ' The three key columns get a tb1_ alias, and the loop reads them back by these names, so
        ' a changed alias must also be changed in the Item lookups.
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ", tb1.保険者番号 As tb1_保険者番号"
        ' Columns come in H17/H19 pairs that share a three-digit suffix (201 to 204, 501 to 504,
        ' 801 to 804), and each pair feeds one ○/× check in the loop.
        strSQL = strSQL & ", tb2.H17201 As tb2_H17201"
        strSQL = strSQL & ", tb2.H19201 As tb2_H19201"
        strSQL = strSQL & ", tb2.H17202 As tb2_H17202"
        strSQL = strSQL & ", tb2.H19202 As tb2_H19202"
        strSQL = strSQL & ", tb2.H17203 As tb2_H17203"
        strSQL = strSQL & ", tb2.H19203 As tb2_H19203"
        strSQL = strSQL & ", tb2.H17204 As tb2_H17204"
        strSQL = strSQL & ", tb2.H19204 As tb2_H19204"
        strSQL = strSQL & ", tb2.H17501 As tb2_H17501"
        strSQL = strSQL & ", tb2.H19501 As tb2_H19501"
        strSQL = strSQL & ", tb2.H17502 As tb2_H17502"
        strSQL = strSQL & ", tb2.H19502 As tb2_H19502"
        strSQL = strSQL & ", tb2.H17503 As tb2_H17503"
        strSQL = strSQL & ", tb2.H19503 As tb2_H19503"
        strSQL = strSQL & ", tb2.H17504 As tb2_H17504"
        strSQL = strSQL & ", tb2.H19504 As tb2_H19504"
        strSQL = strSQL & ", tb2.H17801 As tb2_H17801"
        strSQL = strSQL & ", tb2.H19801 As tb2_H19801"
        strSQL = strSQL & ", tb2.H17802 As tb2_H17802"
        strSQL = strSQL & ", tb2.H19802 As tb2_H19802"
        strSQL = strSQL & ", tb2.H17803 As tb2_H17803"
        strSQL = strSQL & ", tb2.H19803 As tb2_H19803"
        strSQL = strSQL & ", tb2.H17804 As tb2_H17804"
        strSQL = strSQL & ", tb2.H19804 As tb2_H19804"
        ' tb1 supplies only the key columns and the filter; every compared figure is read from
        ' tb2.
        strSQL = strSQL & " FROM 様式22HF4 As tb1 "
        ' With an inner join, an insurer present in only one of the two tables yields no row and
        ' so gets no grid column.
        strSQL = strSQL & " INNER JOIN 様式22HF43 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' With g選択 = 0, only gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is checked. With 1, every insurer of the prefecture
        ' whose master SEL is 1 is checked, and any other value matches nothing. The subquery must
        ' find at most one master row per TCD/HCD pair; a missing row gives NULL and leaves the
        ' insurer out. gﾈﾝﾄﾞ becomes text in the current culture's date format, which the database
        ' must accept.
        strSQL = strSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基022F4CHK6 = False
        ' Only running the query and reading the rows sit inside Try; the SQL string is already
        ' complete at this point.
        Try
            ' The returned reader moves forward only, so the loop takes every value of a row
            ' before the next Read.
            cnReader = dbj.ExecuteSql2(strSQL)     ' 2019/05/09
            ' With no rows nothing is appended and OUTCNT keeps its value.
            If cnReader.HasRows Then
                ' Each successful Read adds exactly one new column to CHERRW, so the number of
                ' columns added equals the number of rows returned.
                Do While cnReader.Read()
                    ' With Option Strict Off, this assignment converts the 年度 value to Date at run
                    ' time. A value that cannot be converted throws here, before OUTCNT is raised
                    ' for that row, and the error comes out through the Catch below.
                    Dim wk年度 As Date = cnReader.Item("tb1_年度")
                    ' OUTCNT is shared with the other checks and raised before the ReDim, so the
                    ' new column's index is the new OUTCNT. If it was 5 before, this row fills
                    ' column 6 and the array grows to columns 0 to 6.
                    OUTCNT = OUTCNT + 1
                    ' Adds one column per row and keeps earlier columns, including those written
                    ' by other checks. The bound 400 gives slots 0 to 400.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = cnReader.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = cnReader.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = cnReader.Item("tb1_保険者番号")
                    ' The form number tells which form a column came from: 11 here, 12 for the
                    ' continuation sheet.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 11
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その4)"
                    ' Slot 29 holds the code. Its two figures go to 113 and 197 and its mark to
                    ' 281, each 84 further on.
                    CHERRW(29, OUTCNT) = "K1F4277"
                    ' Val gives a Double, and "#,0" groups thousands without decimals, so 1234567
                    ' becomes "1,234,567". The mark is computed from the raw database values, not
                    ' from these strings.
                    CHERRW(113, OUTCNT) = Val(cnReader.Item("tb2_H17201")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(cnReader.Item("tb2_H19201")).ToString("#,0")
                    ' A pass (○) needs the first figure to be at least the second, so equal values
                    ' pass.
                    CHERRW(281, OUTCNT) = If(cnReader.Item("tb2_H17201") >= cnReader.Item("tb2_H19201"), "○", "×")
                    ' Slot and code number both step by 2 per item, so here the code suffix is the
                    ' slot plus 4248: slot 31 gives K1F4279 and slot 51 gives K1F4299.
                    CHERRW(31, OUTCNT) = "K1F4279"
                    CHERRW(115, OUTCNT) = Val(cnReader.Item("tb2_H17202")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(cnReader.Item("tb2_H19202")).ToString("#,0")
                    ' The comparison works late-bound on the raw reader Objects under Option
                    ' Strict Off, so how it compares depends on the column types the driver
                    ' returns.
                    CHERRW(283, OUTCNT) = If(cnReader.Item("tb2_H17202") >= cnReader.Item("tb2_H19202"), "○", "×")
                    CHERRW(33, OUTCNT) = "K1F4281"
                    CHERRW(117, OUTCNT) = Val(cnReader.Item("tb2_H17203")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(cnReader.Item("tb2_H19203")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(cnReader.Item("tb2_H17203") >= cnReader.Item("tb2_H19203"), "○", "×")
                    CHERRW(35, OUTCNT) = "K1F4283"
                    CHERRW(119, OUTCNT) = Val(cnReader.Item("tb2_H17204")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(cnReader.Item("tb2_H19204")).ToString("#,0")
                    CHERRW(287, OUTCNT) = If(cnReader.Item("tb2_H17204") >= cnReader.Item("tb2_H19204"), "○", "×")

                    ' From here the tb2 suffixes move from the 2xx group to the 5xx group, while
                    ' the slots keep rising by 2 from 37.
                    CHERRW(37, OUTCNT) = "K1F4285"
                    CHERRW(121, OUTCNT) = Val(cnReader.Item("tb2_H17501")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(cnReader.Item("tb2_H19501")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(cnReader.Item("tb2_H17501") >= cnReader.Item("tb2_H19501"), "○", "×")
                    CHERRW(39, OUTCNT) = "K1F4287"
                    CHERRW(123, OUTCNT) = Val(cnReader.Item("tb2_H17502")).ToString("#,0")
                    CHERRW(207, OUTCNT) = Val(cnReader.Item("tb2_H19502")).ToString("#,0")
                    CHERRW(291, OUTCNT) = If(cnReader.Item("tb2_H17502") >= cnReader.Item("tb2_H19502"), "○", "×")
                    CHERRW(41, OUTCNT) = "K1F4289"
                    CHERRW(125, OUTCNT) = Val(cnReader.Item("tb2_H17503")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(cnReader.Item("tb2_H19503")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(cnReader.Item("tb2_H17503") >= cnReader.Item("tb2_H19503"), "○", "×")
                    CHERRW(43, OUTCNT) = "K1F4291"
                    CHERRW(127, OUTCNT) = Val(cnReader.Item("tb2_H17504")).ToString("#,0")
                    CHERRW(211, OUTCNT) = Val(cnReader.Item("tb2_H19504")).ToString("#,0")
                    CHERRW(295, OUTCNT) = If(cnReader.Item("tb2_H17504") >= cnReader.Item("tb2_H19504"), "○", "×")

                    ' The 8xx group fills slots 45 to 51, which completes the twelve items.
                    CHERRW(45, OUTCNT) = "K1F4293"
                    CHERRW(129, OUTCNT) = Val(cnReader.Item("tb2_H17801")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(cnReader.Item("tb2_H19801")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(cnReader.Item("tb2_H17801") >= cnReader.Item("tb2_H19801"), "○", "×")
                    CHERRW(47, OUTCNT) = "K1F4295"
                    CHERRW(131, OUTCNT) = Val(cnReader.Item("tb2_H17802")).ToString("#,0")
                    CHERRW(215, OUTCNT) = Val(cnReader.Item("tb2_H19802")).ToString("#,0")
                    CHERRW(299, OUTCNT) = If(cnReader.Item("tb2_H17802") >= cnReader.Item("tb2_H19802"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F4297"
                    CHERRW(133, OUTCNT) = Val(cnReader.Item("tb2_H17803")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(cnReader.Item("tb2_H19803")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(cnReader.Item("tb2_H17803") >= cnReader.Item("tb2_H19803"), "○", "×")
                    CHERRW(51, OUTCNT) = "K1F4299"
                    CHERRW(135, OUTCNT) = Val(cnReader.Item("tb2_H17804")).ToString("#,0")
                    CHERRW(219, OUTCNT) = Val(cnReader.Item("tb2_H19804")).ToString("#,0")
                    ' Mark slot 303 is the highest of the check slots this method writes, within
                    ' the 400 bound.
                    CHERRW(303, OUTCNT) = If(cnReader.Item("tb2_H17804") >= cnReader.Item("tb2_H19804"), "○", "×")
                Loop
            End If
            ' Setting the reader to Nothing after Dispose keeps Finally from disposing it twice.
            ' When an exception is thrown, Finally does the disposing.
            cnReader.Dispose()
            cnReader = Nothing
        Catch ex As Exception
            ' The method name is prefixed and the original is kept as the inner exception. The
            ' function never returns False, so failure reaches the caller only as this exception.
            Throw New Exception("基022F4CHK6 " & ex.Message, ex)
        Finally
            If Not (cnReader Is Nothing) Then
                ' If an exception was thrown, the columns already added for earlier rows stay in
                ' CHERRW, and OUTCNT keeps its raised value.
                cnReader.Dispose()
            End If
        End Try
        ' ===================================================================
        Return True
    End Function

    ''' <summary>
    ''' Runs the continuation-sheet check. It joins 様式22HF4N with 様式22HF42N under the same year,
    ''' prefecture and insurer filter as 基022F4CHK6 and adds one CHERRW column per matching insurer,
    ''' with form number 12. Like 基022F4CHK6, it returns True or throws.
    ''' </summary>
    Public Function 基022F4続CHK3(g選択 As Integer) As Boolean
        ' ===================================================================
        Dim cnReader As OdbcDataReader = Nothing
        ' The SQL is built the same way as in the first check, and the tb1_/tb2_ aliases are the
        ' names the loop reads.
        Dim strSQL As String = ""

        ' Continuation-sheet check: tb1 H09 items must be at least tb2 H13, and tb2 H11 must be at
        ' least H15. Slots 29, 39 to 43, 47, 48, 51 and 52 stay empty in these columns.
        strSQL = "SELECT "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ", tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ", tb1.H09802 As tb1_H09802"
        strSQL = strSQL & ", tb1.H09803 As tb1_H09803"
        strSQL = strSQL & ", tb1.H09804 As tb1_H09804"
        strSQL = strSQL & ", tb1.H09101 As tb1_H09101"
        strSQL = strSQL & ", tb1.H09102 As tb1_H09102"
        strSQL = strSQL & ", tb1.H09103 As tb1_H09103"
        strSQL = strSQL & ", tb1.H09104 As tb1_H09104"
        strSQL = strSQL & ", tb1.H09201 As tb1_H09201"
        strSQL = strSQL & ", tb1.H09202 As tb1_H09202"
        strSQL = strSQL & ", tb1.H09203 As tb1_H09203"
        'HOT（364） 栄養管理加算_対応
        strSQL = strSQL & ", tb2.H13801 As tb2_H13801"
        strSQL = strSQL & ", tb2.H15801 As tb2_H15801"
        strSQL = strSQL & ", tb2.H11802 As tb2_H11802"
        strSQL = strSQL & ", tb2.H13802 As tb2_H13802"
        strSQL = strSQL & ", tb2.H15802 As tb2_H15802"
        strSQL = strSQL & ", tb2.H11803 As tb2_H11803"
        strSQL = strSQL & ", tb2.H13803 As tb2_H13803"
        strSQL = strSQL & ", tb2.H15803 As tb2_H15803"
        strSQL = strSQL & ", tb2.H11804 As tb2_H11804"        '追加20220314
        strSQL = strSQL & ", tb2.H13804 As tb2_H13804"        '追加20220314
        strSQL = strSQL & ", tb2.H15804 As tb2_H15804"        '追加20220314
        ' H13101 to H13104 are the tb2 counterparts of tb1 H09101 to H09104, with one check for
        ' each.
        strSQL = strSQL & ", tb2.H13101 As tb2_H13101"
        strSQL = strSQL & ", tb2.H13102 As tb2_H13102"
        strSQL = strSQL & ", tb2.H13103 As tb2_H13103"
        strSQL = strSQL & ", tb2.H13104 As tb2_H13104"
        strSQL = strSQL & ", tb2.H13201 As tb2_H13201"
        ' H11201 and H15201 are compared with each other, while H13201 pairs with tb1 H09201. The
        ' 202 and 203 suffixes repeat this triple.
        strSQL = strSQL & ", tb2.H11201 As tb2_H11201"
        strSQL = strSQL & ", tb2.H15201 As tb2_H15201"
        strSQL = strSQL & ", tb2.H13202 As tb2_H13202"
        strSQL = strSQL & ", tb2.H11202 As tb2_H11202"
        strSQL = strSQL & ", tb2.H15202 As tb2_H15202"
        strSQL = strSQL & ", tb2.H13203 As tb2_H13203"
        strSQL = strSQL & ", tb2.H11203 As tb2_H11203"
        strSQL = strSQL & ", tb2.H15203 As tb2_H15203"
        ' Unlike 基022F4CHK6, both tables here have the N suffix, so the two checks read different
        ' tables for the same insurer.
        strSQL = strSQL & " FROM 様式22HF4N As tb1 "
        strSQL = strSQL & " INNER JOIN 様式22HF42N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' This filter is the same as in 基022F4CHK6, so g選択 means the same thing: 0 for the single
        ' current insurer, 1 for the set flagged by SEL.
        strSQL = strSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基022F4続CHK3 = False
        Try
            ' The query runs inside Try, so a failing query is reported with this method's name.
            cnReader = dbj.ExecuteSql2(strSQL)     ' 2019/09/01
            If cnReader.HasRows Then
                Do While cnReader.Read()
                    Dim wk年度 As Date = cnReader.Item("tb1_年度")
                    OUTCNT = OUTCNT + 1
                    ' The first bound, 400, must be the same in every check, because ReDim
                    ' Preserve cannot change the first dimension and throws if it differs.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = cnReader.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = cnReader.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = cnReader.Item("tb1_保険者番号")
                    ' Form number 12 tells these columns apart from those of 基022F4CHK6, which use
                    ' 11.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 12
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その4)続"
                    '20230127 チェックリスト番号修正（K1F4127）
                    CHERRW(31, OUTCNT) = "K1F4127"
                    ' The first figure comes from tb1 and the second from tb2. The mark is ○ when
                    ' the tb1 figure is at least the tb2 figure, so equal values pass.
                    CHERRW(115, OUTCNT) = Val(cnReader.Item("tb1_H09101")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(cnReader.Item("tb2_H13101")).ToString("#,0")
                    CHERRW(283, OUTCNT) = If(cnReader.Item("tb1_H09101") >= cnReader.Item("tb2_H13101"), "○", "×")
                    CHERRW(33, OUTCNT) = "K1F4129"
                    CHERRW(117, OUTCNT) = Val(cnReader.Item("tb1_H09102")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(cnReader.Item("tb2_H13102")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(cnReader.Item("tb1_H09102") >= cnReader.Item("tb2_H13102"), "○", "×")
                    CHERRW(35, OUTCNT) = "K1F4131"
                    CHERRW(119, OUTCNT) = Val(cnReader.Item("tb1_H09103")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(cnReader.Item("tb2_H13103")).ToString("#,0")
                    CHERRW(287, OUTCNT) = If(cnReader.Item("tb1_H09103") >= cnReader.Item("tb2_H13103"), "○", "×")
                    CHERRW(37, OUTCNT) = "K1F4133"
                    CHERRW(121, OUTCNT) = Val(cnReader.Item("tb1_H09104")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(cnReader.Item("tb2_H13104")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(cnReader.Item("tb1_H09104") >= cnReader.Item("tb2_H13104"), "○", "×")
                    ' Slot 45 puts its figures at 129 and 213 and its mark at 297.
                    CHERRW(45, OUTCNT) = "K1F4141"
                    CHERRW(129, OUTCNT) = Val(cnReader.Item("tb1_H09201")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(cnReader.Item("tb2_H13201")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(cnReader.Item("tb1_H09201") >= cnReader.Item("tb2_H13201"), "○", "×")
                    ' This item compares two tb2 columns rather than tb1 against tb2, and takes
                    ' the slot right after 45. Items 50 and 54 follow the same pattern next to 49
                    ' and 53.
                    CHERRW(46, OUTCNT) = "K1F4142"
                    CHERRW(130, OUTCNT) = Val(cnReader.Item("tb2_H11201")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(cnReader.Item("tb2_H15201")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(cnReader.Item("tb2_H11201") >= cnReader.Item("tb2_H15201"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F4145"
                    CHERRW(133, OUTCNT) = Val(cnReader.Item("tb1_H09202")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(cnReader.Item("tb2_H13202")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(cnReader.Item("tb1_H09202") >= cnReader.Item("tb2_H13202"), "○", "×")
                    CHERRW(50, OUTCNT) = "K1F4146"
                    CHERRW(134, OUTCNT) = Val(cnReader.Item("tb2_H11202")).ToString("#,0")
                    CHERRW(218, OUTCNT) = Val(cnReader.Item("tb2_H15202")).ToString("#,0")
                    CHERRW(302, OUTCNT) = If(cnReader.Item("tb2_H11202") >= cnReader.Item("tb2_H15202"), "○", "×")
                    ' Slot 53 uses 137, 221 and 305. Mark slot 306, for its neighbour 54, is the
                    ' highest check slot written in this method.
                    CHERRW(53, OUTCNT) = "K1F4149"
                    CHERRW(137, OUTCNT) = Val(cnReader.Item("tb1_H09203")).ToString("#,0")
                    CHERRW(221, OUTCNT) = Val(cnReader.Item("tb2_H13203")).ToString("#,0")
                    CHERRW(305, OUTCNT) = If(cnReader.Item("tb1_H09203") >= cnReader.Item("tb2_H13203"), "○", "×")
                    CHERRW(54, OUTCNT) = "K1F4150"
                    CHERRW(138, OUTCNT) = Val(cnReader.Item("tb2_H11203")).ToString("#,0")
                    CHERRW(222, OUTCNT) = Val(cnReader.Item("tb2_H15203")).ToString("#,0")
                    CHERRW(306, OUTCNT) = If(cnReader.Item("tb2_H11203") >= cnReader.Item("tb2_H15203"), "○", "×")
                Loop
            End If
            cnReader.Dispose()
            cnReader = Nothing
        Catch ex As Exception
            ' When this is thrown, the columns already added for earlier rows stay in CHERRW, and
            ' OUTCNT keeps its raised value, so the caller sees a partly filled result.
            Throw New Exception("基022F4続CHK3 " & ex.Message, ex)
        Finally
            If Not (cnReader Is Nothing) Then
                cnReader.Dispose()
            End If
        End Try
        ' ===================================================================
        Return True
    End Function

#End Region
End Class
