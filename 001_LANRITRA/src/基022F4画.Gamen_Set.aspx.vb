Imports System.Data.Odbc

Partial Public Class 基022F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' 画面データ設定処理
    ''' </summary>
    ''' <param name="Rd">DataReader</param>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        ' Reads the reader's current row, so the caller must already have called Read and got
        ' True. Every column named here must be in the select list under its tbN_ prefix, or the
        ' indexer throws. The pattern inserts the culture's group separator and keeps at least one
        ' digit, so 1234567 shows as "1,234,567", 0 shows as "0" and -1500 shows as "-1,500". The
        ' pattern has no decimal places, so 1234.6 is rounded to "1,235". A null column also shows
        ' "0", so an empty column and a stored zero look the same on screen. IIf evaluates both
        ' branches, so Rd is read and String.Format runs even when the value is DBNull. DBNull
        ' formats as an empty string, and that result is thrown away.
        H09201.Text = IIf(IsDBNull(Rd("tb1_H09201")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09201")), "0")
        ' The column string and the control name are typed separately on each line, so they can
        ' drift apart. The compiler checks the control name, but a wrong column string fails only
        ' when the page runs and this line is reached.
        H09501.Text = IIf(IsDBNull(Rd("tb1_H09501")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09501")), "0")
        ' The lines go H092, H095, H098 and then back to H091. Each line writes only its own
        ' control, so the order of the lines has no effect on the result, and a new line can go
        ' anywhere in the block as long as it is repeated in every block.
        H09801.Text = IIf(IsDBNull(Rd("tb1_H09801")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09801")), "0")
        ' Values wider than the pattern's twelve digit places are not cut. The extra leading
        ' digits are kept and still grouped, so 1234567890123 shows as "1,234,567,890,123".
        H09101.Text = IIf(IsDBNull(Rd("tb1_H09101")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09101")), "0")
        ' The prefix, not the position in the list, decides the source. This tb2 column sits among
        ' tb1 columns, so the query must return tb2's values in the same row as tb1's.
        H11201.Text = IIf(IsDBNull(Rd("tb2_H11201")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H11201")), "0")
        ' A column that the driver returns as text is not a formattable number, so String.Format
        ' hands it back unchanged and without separators. The grouping appears only when the
        ' column comes back as a numeric type.
        H09301.Text = IIf(IsDBNull(Rd("tb1_H09301")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09301")), "0")
        H09401.Text = IIf(IsDBNull(Rd("tb1_H09401")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09401")), "0")
        H11501.Text = IIf(IsDBNull(Rd("tb2_H11501")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H11501")), "0")
        H09601.Text = IIf(IsDBNull(Rd("tb1_H09601")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09601")), "0")
        ' A text column holding an empty string is not DBNull, so it passes through as an empty
        ' field. Only a real null is turned into "0".
        H09701.Text = IIf(IsDBNull(Rd("tb1_H09701")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09701")), "0")
        H11801.Text = IIf(IsDBNull(Rd("tb2_H11801")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H11801")), "0")
        H09901.Text = IIf(IsDBNull(Rd("tb1_H09901")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09901")), "0")
        H10001.Text = IIf(IsDBNull(Rd("tb1_H10001")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H10001")), "0")
        ' The tb3 amounts follow the same null rule as tb1 and tb2. If every tb3 amount in the row
        ' is null, all the H17 and H19 fields show "0", and nothing on the screen tells that apart
        ' from stored zeros.
        H17201.Text = IIf(IsDBNull(Rd("tb3_H17201")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H17201")), "0")
        H17501.Text = IIf(IsDBNull(Rd("tb3_H17501")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H17501")), "0")
        H17801.Text = IIf(IsDBNull(Rd("tb3_H17801")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H17801")), "0")
        ' This column is shown as it is, with no number formatting, and a null gives an empty
        ' string, not "0". The same rule holds for the matching H010 lines in the 02, 03 and 04
        ' blocks below.
        H01001.Text = IIf(IsDBNull(Rd("tb1_H01001")) = False, Rd("tb1_H01001"), "")
        ' After the text field, the tb2 group runs H132, H135, H138, H131, H133, H134, H136, H137,
        ' H139, H140. This mirrors the H092, H095, H098, H091 order of the tb1 group above it, so
        ' the two groups can be checked side by side.
        H13201.Text = IIf(IsDBNull(Rd("tb2_H13201")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13201")), "0")
        H13501.Text = IIf(IsDBNull(Rd("tb2_H13501")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13501")), "0")
        H13801.Text = IIf(IsDBNull(Rd("tb2_H13801")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13801")), "0")
        ' As in the tb1 group, H131 follows H138 here. A column added between them has to keep
        ' this order in all four blocks for the blocks to stay comparable.
        H13101.Text = IIf(IsDBNull(Rd("tb2_H13101")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13101")), "0")
        H13301.Text = IIf(IsDBNull(Rd("tb2_H13301")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13301")), "0")
        H13401.Text = IIf(IsDBNull(Rd("tb2_H13401")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13401")), "0")
        H13601.Text = IIf(IsDBNull(Rd("tb2_H13601")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13601")), "0")
        H13701.Text = IIf(IsDBNull(Rd("tb2_H13701")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13701")), "0")
        H13901.Text = IIf(IsDBNull(Rd("tb2_H13901")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13901")), "0")
        H14001.Text = IIf(IsDBNull(Rd("tb2_H14001")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H14001")), "0")
        ' H152, H155 and H158 follow the H13 group in one run. H112, H115 and H118, by contrast,
        ' are spread between the tb1 lines, although all six come from tb2.
        H15201.Text = IIf(IsDBNull(Rd("tb2_H15201")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H15201")), "0")
        H15501.Text = IIf(IsDBNull(Rd("tb2_H15501")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H15501")), "0")
        H15801.Text = IIf(IsDBNull(Rd("tb2_H15801")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H15801")), "0")
        ' H192, H195 and H198 come from tb3, as H172, H175 and H178 do. The tb3 trio therefore
        ' closes each half of the block, once before the text field and once at the end.
        H19201.Text = IIf(IsDBNull(Rd("tb3_H19201")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H19201")), "0")
        H19501.Text = IIf(IsDBNull(Rd("tb3_H19501")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H19501")), "0")
        H19801.Text = IIf(IsDBNull(Rd("tb3_H19801")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H19801")), "0")
        ' From here the 01 block's columns repeat with suffix 02, then 03 and 04, in the same
        ' order. Each column keeps its table prefix across the blocks. For example, H112xx, H13xxx
        ' and H15xxx always come from tb2, and H17xxx and H19xxx always come from tb3. A column
        ' added to one block needs its counterparts in the other blocks and in the select.
        H09202.Text = IIf(IsDBNull(Rd("tb1_H09202")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09202")), "0")
        H09502.Text = IIf(IsDBNull(Rd("tb1_H09502")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09502")), "0")
        H09802.Text = IIf(IsDBNull(Rd("tb1_H09802")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09802")), "0")
        H09102.Text = IIf(IsDBNull(Rd("tb1_H09102")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09102")), "0")
        ' The tb2 columns keep their places among the tb1 lines in this block too, so the source
        ' of a field can be read from the prefix alone.
        H11202.Text = IIf(IsDBNull(Rd("tb2_H11202")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H11202")), "0")
        H09302.Text = IIf(IsDBNull(Rd("tb1_H09302")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09302")), "0")
        H09402.Text = IIf(IsDBNull(Rd("tb1_H09402")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09402")), "0")
        H11502.Text = IIf(IsDBNull(Rd("tb2_H11502")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H11502")), "0")
        H09602.Text = IIf(IsDBNull(Rd("tb1_H09602")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09602")), "0")
        H09702.Text = IIf(IsDBNull(Rd("tb1_H09702")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09702")), "0")
        H11802.Text = IIf(IsDBNull(Rd("tb2_H11802")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H11802")), "0")
        H09902.Text = IIf(IsDBNull(Rd("tb1_H09902")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09902")), "0")
        H10002.Text = IIf(IsDBNull(Rd("tb1_H10002")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H10002")), "0")
        ' The tb3 trio sits right before the text field here as well. Any field added to this trio
        ' needs a tb3_ column in the select for each of the four suffixes.
        H17202.Text = IIf(IsDBNull(Rd("tb3_H17202")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H17202")), "0")
        H17502.Text = IIf(IsDBNull(Rd("tb3_H17502")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H17502")), "0")
        H17802.Text = IIf(IsDBNull(Rd("tb3_H17802")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H17802")), "0")
        H01002.Text = IIf(IsDBNull(Rd("tb1_H01002")) = False, Rd("tb1_H01002"), "")
        H13202.Text = IIf(IsDBNull(Rd("tb2_H13202")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13202")), "0")
        H13502.Text = IIf(IsDBNull(Rd("tb2_H13502")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13502")), "0")
        H13802.Text = IIf(IsDBNull(Rd("tb2_H13802")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13802")), "0")
        H13102.Text = IIf(IsDBNull(Rd("tb2_H13102")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13102")), "0")
        H13302.Text = IIf(IsDBNull(Rd("tb2_H13302")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13302")), "0")
        H13402.Text = IIf(IsDBNull(Rd("tb2_H13402")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13402")), "0")
        H13602.Text = IIf(IsDBNull(Rd("tb2_H13602")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13602")), "0")
        H13702.Text = IIf(IsDBNull(Rd("tb2_H13702")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13702")), "0")
        H13902.Text = IIf(IsDBNull(Rd("tb2_H13902")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13902")), "0")
        H14002.Text = IIf(IsDBNull(Rd("tb2_H14002")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H14002")), "0")
        ' The H15 run comes from tb2 in every block. A null here shows "0" just like a null in any
        ' other amount field.
        H15202.Text = IIf(IsDBNull(Rd("tb2_H15202")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H15202")), "0")
        H15502.Text = IIf(IsDBNull(Rd("tb2_H15502")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H15502")), "0")
        H15802.Text = IIf(IsDBNull(Rd("tb2_H15802")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H15802")), "0")
        H19202.Text = IIf(IsDBNull(Rd("tb3_H19202")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H19202")), "0")
        H19502.Text = IIf(IsDBNull(Rd("tb3_H19502")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H19502")), "0")
        H19802.Text = IIf(IsDBNull(Rd("tb3_H19802")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H19802")), "0")
        ' The 03 block starts here and keeps the 01 order line for line, from H092 through H198,
        ' with the text field in the same middle slot.
        H09203.Text = IIf(IsDBNull(Rd("tb1_H09203")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09203")), "0")
        H09503.Text = IIf(IsDBNull(Rd("tb1_H09503")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09503")), "0")
        H09803.Text = IIf(IsDBNull(Rd("tb1_H09803")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09803")), "0")
        H09103.Text = IIf(IsDBNull(Rd("tb1_H09103")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09103")), "0")
        H11203.Text = IIf(IsDBNull(Rd("tb2_H11203")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H11203")), "0")
        H09303.Text = IIf(IsDBNull(Rd("tb1_H09303")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09303")), "0")
        H09403.Text = IIf(IsDBNull(Rd("tb1_H09403")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09403")), "0")
        H11503.Text = IIf(IsDBNull(Rd("tb2_H11503")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H11503")), "0")
        H09603.Text = IIf(IsDBNull(Rd("tb1_H09603")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09603")), "0")
        H09703.Text = IIf(IsDBNull(Rd("tb1_H09703")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09703")), "0")
        H11803.Text = IIf(IsDBNull(Rd("tb2_H11803")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H11803")), "0")
        H09903.Text = IIf(IsDBNull(Rd("tb1_H09903")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09903")), "0")
        H10003.Text = IIf(IsDBNull(Rd("tb1_H10003")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H10003")), "0")
        H17203.Text = IIf(IsDBNull(Rd("tb3_H17203")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H17203")), "0")
        H17503.Text = IIf(IsDBNull(Rd("tb3_H17503")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H17503")), "0")
        H17803.Text = IIf(IsDBNull(Rd("tb3_H17803")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H17803")), "0")
        H01003.Text = IIf(IsDBNull(Rd("tb1_H01003")) = False, Rd("tb1_H01003"), "")
        ' The H13 group of the 03 block, like the others, has no text field between its lines.
        ' Only the single H010 line in each block breaks the run of formatted amounts.
        H13203.Text = IIf(IsDBNull(Rd("tb2_H13203")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13203")), "0")
        H13503.Text = IIf(IsDBNull(Rd("tb2_H13503")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13503")), "0")
        H13803.Text = IIf(IsDBNull(Rd("tb2_H13803")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13803")), "0")
        H13103.Text = IIf(IsDBNull(Rd("tb2_H13103")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13103")), "0")
        H13303.Text = IIf(IsDBNull(Rd("tb2_H13303")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13303")), "0")
        H13403.Text = IIf(IsDBNull(Rd("tb2_H13403")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13403")), "0")
        H13603.Text = IIf(IsDBNull(Rd("tb2_H13603")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13603")), "0")
        H13703.Text = IIf(IsDBNull(Rd("tb2_H13703")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13703")), "0")
        H13903.Text = IIf(IsDBNull(Rd("tb2_H13903")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13903")), "0")
        H14003.Text = IIf(IsDBNull(Rd("tb2_H14003")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H14003")), "0")
        H15203.Text = IIf(IsDBNull(Rd("tb2_H15203")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H15203")), "0")
        H15503.Text = IIf(IsDBNull(Rd("tb2_H15503")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H15503")), "0")
        H15803.Text = IIf(IsDBNull(Rd("tb2_H15803")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H15803")), "0")
        H19203.Text = IIf(IsDBNull(Rd("tb3_H19203")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H19203")), "0")
        H19503.Text = IIf(IsDBNull(Rd("tb3_H19503")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H19503")), "0")
        H19803.Text = IIf(IsDBNull(Rd("tb3_H19803")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H19803")), "0")
        ' The 04 block is the last numbered block. Its sixteen tb1-and-tb2 lines before the text
        ' field and its sixteen lines after it match the three blocks above.
        H09204.Text = IIf(IsDBNull(Rd("tb1_H09204")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09204")), "0")
        H09504.Text = IIf(IsDBNull(Rd("tb1_H09504")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09504")), "0")
        H09804.Text = IIf(IsDBNull(Rd("tb1_H09804")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09804")), "0")
        H09104.Text = IIf(IsDBNull(Rd("tb1_H09104")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09104")), "0")
        H11204.Text = IIf(IsDBNull(Rd("tb2_H11204")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H11204")), "0")
        H09304.Text = IIf(IsDBNull(Rd("tb1_H09304")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09304")), "0")
        H09404.Text = IIf(IsDBNull(Rd("tb1_H09404")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09404")), "0")
        H11504.Text = IIf(IsDBNull(Rd("tb2_H11504")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H11504")), "0")
        H09604.Text = IIf(IsDBNull(Rd("tb1_H09604")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09604")), "0")
        H09704.Text = IIf(IsDBNull(Rd("tb1_H09704")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09704")), "0")
        H11804.Text = IIf(IsDBNull(Rd("tb2_H11804")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H11804")), "0")
        H09904.Text = IIf(IsDBNull(Rd("tb1_H09904")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H09904")), "0")
        H10004.Text = IIf(IsDBNull(Rd("tb1_H10004")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H10004")), "0")
        H17204.Text = IIf(IsDBNull(Rd("tb3_H17204")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H17204")), "0")
        H17504.Text = IIf(IsDBNull(Rd("tb3_H17504")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H17504")), "0")
        H17804.Text = IIf(IsDBNull(Rd("tb3_H17804")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H17804")), "0")
        H01004.Text = IIf(IsDBNull(Rd("tb1_H01004")) = False, Rd("tb1_H01004"), "")
        ' The tb2 H13 group of the last block follows the same order as in 01 to 03. A line
        ' missing or swapped here shows a wrong value only in this block's column of the screen.
        H13204.Text = IIf(IsDBNull(Rd("tb2_H13204")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13204")), "0")
        H13504.Text = IIf(IsDBNull(Rd("tb2_H13504")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13504")), "0")
        H13804.Text = IIf(IsDBNull(Rd("tb2_H13804")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13804")), "0")
        H13104.Text = IIf(IsDBNull(Rd("tb2_H13104")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13104")), "0")
        H13304.Text = IIf(IsDBNull(Rd("tb2_H13304")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13304")), "0")
        H13404.Text = IIf(IsDBNull(Rd("tb2_H13404")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13404")), "0")
        H13604.Text = IIf(IsDBNull(Rd("tb2_H13604")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13604")), "0")
        H13704.Text = IIf(IsDBNull(Rd("tb2_H13704")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13704")), "0")
        H13904.Text = IIf(IsDBNull(Rd("tb2_H13904")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H13904")), "0")
        H14004.Text = IIf(IsDBNull(Rd("tb2_H14004")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H14004")), "0")
        H15204.Text = IIf(IsDBNull(Rd("tb2_H15204")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H15204")), "0")
        H15504.Text = IIf(IsDBNull(Rd("tb2_H15504")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H15504")), "0")
        H15804.Text = IIf(IsDBNull(Rd("tb2_H15804")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H15804")), "0")
        H19204.Text = IIf(IsDBNull(Rd("tb3_H19204")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H19204")), "0")
        H19504.Text = IIf(IsDBNull(Rd("tb3_H19504")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H19504")), "0")
        H19804.Text = IIf(IsDBNull(Rd("tb3_H19804")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H19804")), "0")
        H092I.Text = IIf(IsDBNull(Rd("tb1_H092I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H092I")), "0")
        H095I.Text = IIf(IsDBNull(Rd("tb1_H095I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H095I")), "0")
        H098I.Text = IIf(IsDBNull(Rd("tb1_H098I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H098I")), "0")
        H091I.Text = IIf(IsDBNull(Rd("tb1_H091I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H091I")), "0")
        H093I.Text = IIf(IsDBNull(Rd("tb1_H093I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H093I")), "0")
        H094I.Text = IIf(IsDBNull(Rd("tb1_H094I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H094I")), "0")
        H096I.Text = IIf(IsDBNull(Rd("tb1_H096I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H096I")), "0")
        H097I.Text = IIf(IsDBNull(Rd("tb1_H097I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H097I")), "0")
        H099I.Text = IIf(IsDBNull(Rd("tb1_H099I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H099I")), "0")
        H100I.Text = IIf(IsDBNull(Rd("tb1_H100I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H100I")), "0")
        H112I.Text = IIf(IsDBNull(Rd("tb2_H112I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H112I")), "0")
        H115I.Text = IIf(IsDBNull(Rd("tb2_H115I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H115I")), "0")
        H118I.Text = IIf(IsDBNull(Rd("tb2_H118I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H118I")), "0")
        H172I.Text = IIf(IsDBNull(Rd("tb3_H172I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H172I")), "0")
        H175I.Text = IIf(IsDBNull(Rd("tb3_H175I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H175I")), "0")
        H178I.Text = IIf(IsDBNull(Rd("tb3_H178I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H178I")), "0")
        ' Here H135I comes before H132I, the reverse of the numbered blocks. Only the listing
        ' differs, since each line writes its own control and reads its own column.
        H135I.Text = IIf(IsDBNull(Rd("tb2_H135I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H135I")), "0")
        H132I.Text = IIf(IsDBNull(Rd("tb2_H132I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H132I")), "0")
        H138I.Text = IIf(IsDBNull(Rd("tb2_H138I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H138I")), "0")
        H131I.Text = IIf(IsDBNull(Rd("tb2_H131I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H131I")), "0")
        H133I.Text = IIf(IsDBNull(Rd("tb2_H133I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H133I")), "0")
        H134I.Text = IIf(IsDBNull(Rd("tb2_H134I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H134I")), "0")
        H136I.Text = IIf(IsDBNull(Rd("tb2_H136I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H136I")), "0")
        H137I.Text = IIf(IsDBNull(Rd("tb2_H137I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H137I")), "0")
        H139I.Text = IIf(IsDBNull(Rd("tb2_H139I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H139I")), "0")
        H140I.Text = IIf(IsDBNull(Rd("tb2_H140I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H140I")), "0")
        H152I.Text = IIf(IsDBNull(Rd("tb2_H152I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H152I")), "0")
        H155I.Text = IIf(IsDBNull(Rd("tb2_H155I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H155I")), "0")
        H158I.Text = IIf(IsDBNull(Rd("tb2_H158I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb2_H158I")), "0")
        H192I.Text = IIf(IsDBNull(Rd("tb3_H192I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H192I")), "0")
        H195I.Text = IIf(IsDBNull(Rd("tb3_H195I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H195I")), "0")
        ' This is the last amount field to use the grouped pattern. Any exception up to here
        ' leaves the controls already set on this run holding their new text, and the rest
        ' unchanged.
        H198I.Text = IIf(IsDBNull(Rd("tb3_H198I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb3_H198I")), "0")
        ' "00" pads to two digits, so 1 shows as "01" and 13 stays "13". A null gives "0", not
        ' "00", so this field can hold a one-character value. The padding applies only when the
        ' column arrives as a number. A string value is passed through unchanged.
        TCD.Text = IIf(IsDBNull(Rd("tb1_都道府県番号")) = False, String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' "000" pads to three digits, so 7 shows as "007". Longer values are not cut, so 1234
        ' shows as "1234". A null gives a single "0".
        HCD.Text = IIf(IsDBNull(Rd("tb1_保険者番号")) = False, String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        算定省令.Text = IIf(IsDBNull(Rd("tb1_省令8条")) = False, Rd("tb1_省令8条"), "")

        'データ設定（更新チェック用）
        gupdchk(0) = ""
        ' The stamps are stored only after every field above has been filled, so an exception
        ' while reading any column leaves Session("UpdChk") holding the stamps from the previous
        ' load. Slots 1 to 3 hold the tb1, tb2 and tb3 stamps in that order, and slot 0 is
        ' blanked, so the positions must stay fixed for any code that reads them back. CStr throws
        ' on DBNull, so all three stamp columns must be non-null, even though the amount columns
        ' from tb2 and tb3 are allowed to be null.
        gupdchk(1) = CStr(Rd("tb1_UPDCHK"))
        ' CStr gives the string form of whatever type the driver returns. A stamp compared against
        ' this slot matches only when it is turned into text the same way.
        gupdchk(2) = CStr(Rd("tb2_UPDCHK"))
        ' The tb3 stamp fills slot 3, so gupdchk must have at least four slots, or this line
        ' throws before the session is written.
        gupdchk(3) = CStr(Rd("tb3_UPDCHK"))
        ' The stamps go under one fixed key per session, so loading another record, in this or
        ' another window of the same session, replaces the stamps stored from the earlier load.
        Session("UpdChk") = gupdchk 'セッション格納

        ' The function always returns True. A missing column, a null stamp or a conversion failure
        ' surfaces as an exception, never as False.
        Return True

    End Function

End Class
