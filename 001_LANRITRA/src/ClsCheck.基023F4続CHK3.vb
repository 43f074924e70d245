' Runs three cross-checks that compare figures from 様式23HF04N (tb1) with the matching figures from
' 様式23HF042N (tb2) for the same year, prefecture and insurer. Each method builds one joined query,
' filtered by the shared year and prefecture globals and by its g選択 argument. It then appends one
' row per returned record to the shared grid CHERRW and advances the shared counter OUTCNT. Within
' a row, each checked item fills four slots spaced 84 apart: an item code, the formatted tb1
' figure, the formatted tb2 figure, and a ○ or × mark that shows whether tb1 is at least tb2. The
' methods only append, so running all three yields three rows per insurer, all tagged with pattern
' 18.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports Microsoft.Reporting.WebForms
Imports System.Data.Odbc

Partial Public Class ClsCheck

    '2-3附表(その4)続のチェック ハ～ト'
    Public Function 基023F4続CHK3(ByVal g選択 As Integer) As Boolean
        ' rs starts as Nothing so the Finally block can tell whether a reader is still open when
        ' it runs.
        Dim rs As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        ' Every selected column gets a tb1_ or tb2_ alias because both tables carry 年度, 都道府県番号 and
        ' 保険者番号; the loop reads values only through these aliases, so a renamed alias must be
        ' changed here and in the loop together.
        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ", tb1.保険者番号 As tb1_保険者番号"
        '----- 2016/10/18 -----'
        SQL = SQL & ", tb1.H09802 As tb1_H09802"
        SQL = SQL & ", tb1.H09803 As tb1_H09803"
        SQL = SQL & ", tb1.H09804 As tb1_H09804"
        SQL = SQL & ", tb1.H09101 As tb1_H09101"
        SQL = SQL & ", tb1.H09102 As tb1_H09102"
        SQL = SQL & ", tb1.H09103 As tb1_H09103"
        SQL = SQL & ", tb1.H09104 As tb1_H09104"
        SQL = SQL & ", tb1.H09201 As tb1_H09201"
        SQL = SQL & ", tb1.H09202 As tb1_H09202"
        SQL = SQL & ", tb1.H09203 As tb1_H09203"
        ' The tb2 columns pair with the tb1 columns by suffix (H09101 with H13101, H09203 with
        ' H13203), and each item below compares exactly one such pair.
        SQL = SQL & ", tb2.H13801 As tb2_H13801"
        SQL = SQL & ", tb2.H13802 As tb2_H13802"
        SQL = SQL & ", tb2.H13803 As tb2_H13803"
        SQL = SQL & ", tb2.H13804 As tb2_H13804"
        SQL = SQL & ", tb2.H13101 As tb2_H13101"
        SQL = SQL & ", tb2.H13102 As tb2_H13102"
        SQL = SQL & ", tb2.H13103 As tb2_H13103"
        SQL = SQL & ", tb2.H13104 As tb2_H13104"
        SQL = SQL & ", tb2.H13201 As tb2_H13201"
        SQL = SQL & ", tb2.H13202 As tb2_H13202"
        SQL = SQL & ", tb2.H13203 As tb2_H13203"

        SQL = SQL & " FROM 様式23HF04N As tb1 "
        ' The inner join keeps only insurers that have a row in both tables for the same year,
        ' prefecture and insurer number, so an insurer present in just one table produces no check
        ' row.
        SQL = SQL & " INNER JOIN 様式23HF042N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        ' g選択 is pasted in as a literal, so the database picks the branch. With 0 the clause reads
        ' 0=0 and only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ qualifies. With 1 every insurer whose 保険者マスタ
        ' SEL is 1 qualifies, and an insurer with no master row gets a NULL subquery result and is
        ' left out. Any other value makes both branches false and returns no rows. The year is
        ' quoted as text; the prefecture and insurer numbers go in as bare numbers.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基023F4続CHK3 = False
        Try
            ' If ExecuteSql2 throws, rs stays Nothing and the Catch below wraps the error with
            ' this method's name.
            rs = dbj.ExecuteSql2(SQL)
            ' With no rows the loop is skipped, OUTCNT and CHERRW stay unchanged and the method
            ' still returns True.
            If rs.HasRows = True Then
                Do While rs.Read()
                    '年度'
                    Dim NENDO As Date = rs.item("tb1_年度")
                    ' OUTCNT is shared with the other check methods, so each record read here
                    ' lands after whatever rows earlier checks already stored.
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only grow the last dimension, so the row index is the
                    ' second subscript. The first subscript stays fixed at 0 to 400, which covers
                    ' every slot used here; the highest is 305.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = rs.item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = rs.item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = rs.item("tb1_保険者番号")
                    ' Pattern 18 and the form name are identical in all three methods, so their
                    ' rows differ only in which item-code slots they fill.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 18
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その4)続"

                    '新総人口（65～74歳）'

                    'チェック'

                    '国民健康保険'
                    CHERRW(31, OUTCNT) = "K1F4127"
                    ' Slot layout: code in 31, tb1 figure 84 later at 115, tb2 figure 84 later at
                    ' 199, mark 84 later at 283. Every item in these methods follows the same
                    ' offsets.
                    CHERRW(115, OUTCNT) = Val(rs.item("tb1_H09101")).ToString("#,0")              '市町村国保'
                    CHERRW(199, OUTCNT) = Val(rs.item("tb2_H13101")).ToString("#,0")              '国保組合'
                    ' The mark compares the raw column values late-bound under Option Strict Off,
                    ' not the formatted strings. For example, 500 against 300 gives ○, equal
                    ' values give ○, and 200 against 300 gives ×.
                    CHERRW(283, OUTCNT) = If(rs.item("tb1_H09101") >= rs.item("tb2_H13101"), "○", "×")

                    '退職者医療制度適用者'
                    CHERRW(33, OUTCNT) = "K1F4129"
                    ' Val turns the value into a Double, and "#,0" adds thousands separators with
                    ' no decimals; 1234567.4 becomes "1,234,567".
                    CHERRW(117, OUTCNT) = Val(rs.item("tb1_H09102")).ToString("#,0")              '市町村国保''
                    CHERRW(201, OUTCNT) = Val(rs.item("tb2_H13102")).ToString("#,0")              '国保組合'
                    CHERRW(285, OUTCNT) = If(rs.item("tb1_H09102") >= rs.item("tb2_H13102"), "○", "×")

                    '介護保険第2号被保険者'
                    CHERRW(35, OUTCNT) = "K1F4131"
                    CHERRW(119, OUTCNT) = Val(rs.item("tb1_H09103")).ToString("#,0")              '市町村国保'
                    CHERRW(203, OUTCNT) = Val(rs.item("tb2_H13103")).ToString("#,0")              '国保組合'
                    CHERRW(287, OUTCNT) = If(rs.item("tb1_H09103") >= rs.item("tb2_H13103"), "○", "×")

                    '後期高齢者医療'
                    CHERRW(37, OUTCNT) = "K1F4133"
                    CHERRW(121, OUTCNT) = Val(rs.item("tb1_H09104")).ToString("#,0")              '市町村国保'
                    CHERRW(205, OUTCNT) = Val(rs.item("tb2_H13104")).ToString("#,0")              '国保組合'
                    CHERRW(289, OUTCNT) = If(rs.item("tb1_H09104") >= rs.item("tb2_H13104"), "○", "×")

                    '新給付件数'

                    '国民健康保険'
                    CHERRW(45, OUTCNT) = "K1F4141"
                    ' Codes in this group jump from 37 to 45, 49 and 53, so the skipped slots in
                    ' between keep the Nothing that ReDim Preserve gives new elements.
                    CHERRW(129, OUTCNT) = Val(rs.item("tb1_H09201")).ToString("#,0")              '市町村国保'
                    CHERRW(213, OUTCNT) = Val(rs.item("tb2_H13201")).ToString("#,0")              '国保組合'
                    CHERRW(297, OUTCNT) = If(rs.item("tb1_H09201") >= rs.item("tb2_H13201"), "○", "×")

                    '退職者医療制度適用者'
                    CHERRW(49, OUTCNT) = "K1F4145"
                    CHERRW(133, OUTCNT) = Val(rs.item("tb1_H09202")).ToString("#,0")              '市町村国保'
                    CHERRW(217, OUTCNT) = Val(rs.item("tb2_H13202")).ToString("#,0")              '国保組合'
                    CHERRW(301, OUTCNT) = If(rs.item("tb1_H09202") >= rs.item("tb2_H13202"), "○", "×")

                    '後期高齢者医療'
                    CHERRW(53, OUTCNT) = "K1F4149"
                    CHERRW(137, OUTCNT) = Val(rs.item("tb1_H09203")).ToString("#,0")              '市町村国保'
                    CHERRW(221, OUTCNT) = Val(rs.item("tb2_H13203")).ToString("#,0")              '国保組合'
                    CHERRW(305, OUTCNT) = If(rs.item("tb1_H09203") >= rs.item("tb2_H13203"), "○", "×")

                Loop
            End If

            ' Disposing and clearing rs here on success stops the Finally block from disposing it
            ' twice. When an exception skips this line, rs is still set and Finally closes the
            ' reader instead.
            rs.dispose()
            rs = Nothing
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is prefixed with
            ' the method name, so a caller can tell which check failed.
            Throw New Exception("基023F4続CHK3 " & ex.Message, ex)
        Finally
            If IsNothing(rs) = False Then
                rs.dispose()
            End If
        End Try

        ' Reaching this line returns True whether or not any rows matched; failure is signalled
        ' only by the exception thrown above.
        Return True
    End Function

    ''' <summary>
    ''' Same query shape and filter as 基023F4続CHK3, but reads the H09204, H094xx and H095xx columns
    ''' and their H13 counterparts, adding one more row per matching insurer.
    ''' </summary>
    Public Function 基023F4続CHK4(ByVal g選択 As Integer) As Boolean
        Dim rs As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ", tb1.保険者番号 As tb1_保険者番号"
        '----- 2016/10/18 -----'

        SQL = SQL & ", tb1.H09204 As tb1_H09204"
        SQL = SQL & ", tb1.H09401 As tb1_H09401"
        SQL = SQL & ", tb1.H09402 As tb1_H09402"
        SQL = SQL & ", tb1.H09403 As tb1_H09403"
        SQL = SQL & ", tb1.H09404 As tb1_H09404"
        SQL = SQL & ", tb1.H09501 As tb1_H09501"
        SQL = SQL & ", tb1.H09502 As tb1_H09502"
        SQL = SQL & ", tb1.H09503 As tb1_H09503"
        SQL = SQL & ", tb1.H09504 As tb1_H09504"
        SQL = SQL & ", tb2.H13204 As tb2_H13204"
        SQL = SQL & ", tb2.H13401 As tb2_H13401"
        SQL = SQL & ", tb2.H13402 As tb2_H13402"
        SQL = SQL & ", tb2.H13403 As tb2_H13403"
        SQL = SQL & ", tb2.H13404 As tb2_H13404"
        SQL = SQL & ", tb2.H13501 As tb2_H13501"
        SQL = SQL & ", tb2.H13502 As tb2_H13502"
        SQL = SQL & ", tb2.H13503 As tb2_H13503"
        SQL = SQL & ", tb2.H13504 As tb2_H13504"

        SQL = SQL & " FROM 様式23HF04N As tb1 "
        ' As in 基023F4続CHK3, only insurers with data in both tables for the same key are checked.
        SQL = SQL & " INNER JOIN 様式23HF042N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        ' Identical filter to the other two methods, so for the same globals and g選択 all three
        ' append rows for the same set of insurers.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基023F4続CHK4 = False
        Try
            rs = dbj.ExecuteSql2(SQL)
            If rs.HasRows = True Then
                Do While rs.Read()
                    '年度'
                    Dim NENDO As Date = rs.item("tb1_年度")
                    OUTCNT = OUTCNT + 1
                    ' Grows the grid by one row per record so every earlier row is kept.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = rs.item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = rs.item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = rs.item("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 18
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その4)続"

                    '新保険給付の種類ごとの件数・日数'

                    '療養費・家族療養費・高額療養費'
                    CHERRW(7, OUTCNT) = "K1F4153"
                    ' This item uses slot 7, so its tb1 figure goes to 91, its tb2 figure to 175
                    ' and its mark to 259.
                    CHERRW(91, OUTCNT) = Val(rs.item("tb1_H09204")).ToString("#,0")              '市町村国保'
                    CHERRW(175, OUTCNT) = Val(rs.item("tb2_H13204")).ToString("#,0")              '国保組合'
                    CHERRW(259, OUTCNT) = If(rs.item("tb1_H09204") >= rs.item("tb2_H13204"), "○", "×")

                    ''外来 一般'
                    CHERRW(23, OUTCNT) = "K1F4169"
                    CHERRW(107, OUTCNT) = Val(rs.item("tb1_H09401")).ToString("#,0")              '市町村国保'
                    CHERRW(191, OUTCNT) = Val(rs.item("tb2_H13401")).ToString("#,0")              '国保組合'
                    ' A tb1 value below the tb2 value, such as 10 against 12, marks this item ×.
                    CHERRW(275, OUTCNT) = If(rs.item("tb1_H09401") >= rs.item("tb2_H13401"), "○", "×")

                    '外来 退職'
                    CHERRW(25, OUTCNT) = "K1F4171"
                    CHERRW(109, OUTCNT) = Val(rs.item("tb1_H09402")).ToString("#,0")              '市町村国保'
                    CHERRW(193, OUTCNT) = Val(rs.item("tb2_H13402")).ToString("#,0")              '国保組合'
                    CHERRW(277, OUTCNT) = If(rs.item("tb1_H09402") >= rs.item("tb2_H13402"), "○", "×")

                    ''入院 一般'
                    CHERRW(27, OUTCNT) = "K1F4173"
                    CHERRW(111, OUTCNT) = Val(rs.item("tb1_H09403")).ToString("#,0")              '市町村国保'
                    CHERRW(195, OUTCNT) = Val(rs.item("tb2_H13403")).ToString("#,0")              '国保組合'
                    CHERRW(279, OUTCNT) = If(rs.item("tb1_H09403") >= rs.item("tb2_H13403"), "○", "×")

                    '入院 退職'
                    CHERRW(29, OUTCNT) = "K1F4175"
                    CHERRW(113, OUTCNT) = Val(rs.item("tb1_H09404")).ToString("#,0")              '市町村国保'
                    CHERRW(197, OUTCNT) = Val(rs.item("tb2_H13404")).ToString("#,0")              '国保組合'
                    CHERRW(281, OUTCNT) = If(rs.item("tb1_H09404") >= rs.item("tb2_H13404"), "○", "×")

                    '入院時食事療養費'
                    CHERRW(37, OUTCNT) = "K1F4183"
                    ' Slots 37, 121, 205 and 289 hold a different item in 基023F4続CHK3; there is no
                    ' clash because each method writes only into the row it has just added.
                    CHERRW(121, OUTCNT) = Val(rs.item("tb1_H09501")).ToString("#,0")              '市町村国保'
                    CHERRW(205, OUTCNT) = Val(rs.item("tb2_H13501")).ToString("#,0")              '国保組合'
                    CHERRW(289, OUTCNT) = If(rs.item("tb1_H09501") >= rs.item("tb2_H13501"), "○", "×")

                    ''入院時生活療養費'
                    CHERRW(41, OUTCNT) = "K1F4187"
                    CHERRW(125, OUTCNT) = Val(rs.item("tb1_H09502")).ToString("#,0")              '市町村国保'
                    CHERRW(209, OUTCNT) = Val(rs.item("tb2_H13502")).ToString("#,0")              '国保組合'
                    CHERRW(293, OUTCNT) = If(rs.item("tb1_H09502") >= rs.item("tb2_H13502"), "○", "×")

                    ''療養費'
                    CHERRW(45, OUTCNT) = "K1F4191"
                    CHERRW(129, OUTCNT) = Val(rs.item("tb1_H09503")).ToString("#,0")              '市町村国保'
                    CHERRW(213, OUTCNT) = Val(rs.item("tb2_H13503")).ToString("#,0")              '国保組合'
                    CHERRW(297, OUTCNT) = If(rs.item("tb1_H09503") >= rs.item("tb2_H13503"), "○", "×")

                    '移送費'
                    CHERRW(49, OUTCNT) = "K1F4195"
                    CHERRW(133, OUTCNT) = Val(rs.item("tb1_H09504")).ToString("#,0")              '市町村国保'
                    CHERRW(217, OUTCNT) = Val(rs.item("tb2_H13504")).ToString("#,0")              '国保組合'
                    CHERRW(301, OUTCNT) = If(rs.item("tb1_H09504") >= rs.item("tb2_H13504"), "○", "×")
                Loop
            End If

            ' On success the reader is closed here and cleared so Finally leaves it alone.
            rs.dispose()
            rs = Nothing
        Catch ex As Exception
            ' Wraps any query or read failure with this method's name, keeping the original as
            ' InnerException.
            Throw New Exception("基023F4続CHK4 " & ex.Message, ex)
        Finally
            If IsNothing(rs) = False Then
                rs.dispose()
            End If
        End Try

        ' Returns True whenever no exception escapes, even if no insurer matched.
        Return True
    End Function

    ''' <summary>
    ''' Reads the H097xx and H098xx columns and their H13 counterparts with the same filter and join
    ''' as the other checks, adding a third row per insurer.
    ''' </summary>
    Public Function 基023F4続CHK5(ByVal g選択 As Integer) As Boolean
        Dim rs As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ", tb1.保険者番号 As tb1_保険者番号"
        '----- 2016/10/18 -----'
        SQL = SQL & ", tb1.H09701 As tb1_H09701"
        SQL = SQL & ", tb1.H09702 As tb1_H09702"
        SQL = SQL & ", tb1.H09703 As tb1_H09703"
        SQL = SQL & ", tb1.H09704 As tb1_H09704"
        SQL = SQL & ", tb1.H09801 As tb1_H09801"
        SQL = SQL & ", tb1.H09802 As tb1_H09802"
        SQL = SQL & ", tb1.H09803 As tb1_H09803"
        SQL = SQL & ", tb1.H09804 As tb1_H09804"
        SQL = SQL & ", tb2.H13701 As tb2_H13701"
        SQL = SQL & ", tb2.H13702 As tb2_H13702"
        SQL = SQL & ", tb2.H13703 As tb2_H13703"
        SQL = SQL & ", tb2.H13704 As tb2_H13704"
        SQL = SQL & ", tb2.H13801 As tb2_H13801"
        SQL = SQL & ", tb2.H13802 As tb2_H13802"
        SQL = SQL & ", tb2.H13803 As tb2_H13803"
        SQL = SQL & ", tb2.H13804 As tb2_H13804"

        SQL = SQL & " FROM 様式23HF04N As tb1 "
        SQL = SQL & " INNER JOIN 様式23HF042N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        ' g選択 chooses single-insurer mode (0) or master-selected mode (1) in the same way as in
        ' 基023F4続CHK3.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基023F4続CHK5 = False
        Try
            rs = dbj.ExecuteSql2(SQL)
            If rs.HasRows = True Then
                Do While rs.Read()
                    '年度'
                    Dim NENDO As Date = rs.item("tb1_年度")
                    OUTCNT = OUTCNT + 1
                    ' The first dimension must stay 400 in every method, because ReDim Preserve
                    ' cannot change it once the grid holds rows.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = rs.item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = rs.item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = rs.item("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 18
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その4)続"

                    '保険給付費等交付金（特別交付金を除く)'

                    '(1)療養給付費等

                    ''退職被保険者等に係る療養の給付費'
                    CHERRW(15, OUTCNT) = "K1F4211"
                    ' This item uses slot 15, so the figures go to 99 and 183 and the mark to 267.
                    CHERRW(99, OUTCNT) = Val(rs.item("tb1_H09701")).ToString("#,0")              '市町村国保'
                    CHERRW(183, OUTCNT) = Val(rs.item("tb2_H13701")).ToString("#,0")              '国保組合'
                    CHERRW(267, OUTCNT) = If(rs.item("tb1_H09701") >= rs.item("tb2_H13701"), "○", "×")

                    '審査支払手数料'
                    CHERRW(17, OUTCNT) = "K1F4213"
                    CHERRW(101, OUTCNT) = Val(rs.item("tb1_H09702")).ToString("#,0")              '市町村国保'
                    CHERRW(185, OUTCNT) = Val(rs.item("tb2_H13702")).ToString("#,0")              '国保組合'
                    CHERRW(269, OUTCNT) = If(rs.item("tb1_H09702") >= rs.item("tb2_H13702"), "○", "×")

                    '(2)前期高齢者関係事務費拠出金'
                    CHERRW(19, OUTCNT) = "K1F4215"
                    CHERRW(103, OUTCNT) = Val(rs.item("tb1_H09703")).ToString("#,0")              '市町村国保'
                    CHERRW(187, OUTCNT) = Val(rs.item("tb2_H13703")).ToString("#,0")              '国保組合'
                    CHERRW(271, OUTCNT) = If(rs.item("tb1_H09703") >= rs.item("tb2_H13703"), "○", "×")

                    '(3)後期高齢者関係事務費拠出金'
                    CHERRW(21, OUTCNT) = "K1F4217"
                    CHERRW(105, OUTCNT) = Val(rs.item("tb1_H09704")).ToString("#,0")              '市町村国保'
                    CHERRW(189, OUTCNT) = Val(rs.item("tb2_H13704")).ToString("#,0")              '国保組合'
                    CHERRW(273, OUTCNT) = If(rs.item("tb1_H09704") >= rs.item("tb2_H13704"), "○", "×")

                    '出産育児一時金'
                    CHERRW(29, OUTCNT) = "K1F4225"
                    ' Slot 29 also appears in 基023F4続CHK4 for another item; each method fills only
                    ' its own new row, so both values survive.
                    CHERRW(113, OUTCNT) = Val(rs.item("tb1_H09801")).ToString("#,0")              '市町村国保'
                    CHERRW(197, OUTCNT) = Val(rs.item("tb2_H13801")).ToString("#,0")              '国保組合'
                    CHERRW(281, OUTCNT) = If(rs.item("tb1_H09801") >= rs.item("tb2_H13801"), "○", "×")

                    '葬祭費'
                    CHERRW(33, OUTCNT) = "K1F4229"
                    CHERRW(117, OUTCNT) = Val(rs.item("tb1_H09802")).ToString("#,0")              '市町村国保'
                    CHERRW(201, OUTCNT) = Val(rs.item("tb2_H13802")).ToString("#,0")              '国保組合'
                    CHERRW(285, OUTCNT) = If(rs.item("tb1_H09802") >= rs.item("tb2_H13802"), "○", "×")

                    '傷病手当金（退職被保険者等の任意継続被保険者の被扶養者）'
                    CHERRW(37, OUTCNT) = "K1F4233"
                    CHERRW(121, OUTCNT) = Val(rs.item("tb1_H09803")).ToString("#,0")              '市町村国保'
                    CHERRW(205, OUTCNT) = Val(rs.item("tb2_H13803")).ToString("#,0")              '国保組合'
                    CHERRW(289, OUTCNT) = If(rs.item("tb1_H09803") >= rs.item("tb2_H13803"), "○", "×")

                    '傷病手当金（退職被保険者等の任意継続被保険者の被扶養者）'
                    CHERRW(41, OUTCNT) = "K1F4237"
                    ' Last item of this row: code at 41, figures at 125 and 209, mark at 293.
                    CHERRW(125, OUTCNT) = Val(rs.item("tb1_H09804")).ToString("#,0")              '市町村国保'
                    CHERRW(209, OUTCNT) = Val(rs.item("tb2_H13804")).ToString("#,0")              '国保組合'
                    CHERRW(293, OUTCNT) = If(rs.item("tb1_H09804") >= rs.item("tb2_H13804"), "○", "×")

                Loop
            End If

            ' Closing the reader before leaving the Try lets the Finally check see Nothing and
            ' skip a second dispose.
            rs.dispose()
            rs = Nothing
        Catch ex As Exception
            ' The method name in the message tells the caller which of the three checks raised the
            ' error.
            Throw New Exception("基023F4続CHK5 " & ex.Message, ex)
        Finally
            If IsNothing(rs) = False Then
                rs.dispose()
            End If
        End Try

        ' True means only that no exception occurred; the ○ and × marks in CHERRW carry the actual
        ' check results.
        Return True
    End Function
End Class
