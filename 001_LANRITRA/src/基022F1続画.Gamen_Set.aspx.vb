Option Strict Off
Imports System
Imports System.Data.Odbc

Partial Public Class 基022F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills the display controls from the current row of Rd and returns True. No path returns
    ''' False, so a missing column, an unpositioned reader or a failed conversion reaches the caller
    ''' as an exception. Rd must already be on a row (Read returned True), because the
    ''' OdbcDataReader indexer throws otherwise. Each column is read twice, once for the null test
    ''' and once for the value, and tb1_, tb2_ and tb3_ columns are read interleaved, so the reader
    ''' must allow repeated, out-of-order access to the current row's columns.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        '基本情報
        H01301.Text = IIf(Not IsDBNull(Rd("tb1_H01301")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01301")), "0") 'ｱ)国_割合（食事代金）
        ' Every amount follows this pattern. IIf evaluates both the formatted value and "0" before
        ' choosing, so String.Format also runs when the column is DB null, and that result is
        ' discarded. Not binds looser than =, so the test reads as Not (IsDBNull(x) = True), which
        ' is the same as Not IsDBNull(x). The comma in the pattern turns on grouping in threes
        ' with the current culture's separator: 1234567 gives "1,234,567", 0 gives "0" because the
        ' last placeholder is 0, -1500 gives "-1,500", and 12.6 is rounded to "13".
        H01401.Text = IIf(Not IsDBNull(Rd("tb1_H01401")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01401")), "0") '  県_割合（食事代金）
        ' A DB null displays as "0", so none of these amount controls is left empty by this call,
        ' and a stored zero and a missing value produce the same text.
        H01501.Text = IIf(Not IsDBNull(Rd("tb1_H01501")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01501")), "0") '　市町村_割合（合計）
        H01601.Text = IIf(Not IsDBNull(Rd("tb1_H01601")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01601")), "0") '　加入者_割合（標準負担額）
        ' Each assignment stands alone, reading one column and writing one control. The order
        ' inside a block, such as H011/H012 after H013 to H016 here, therefore has no effect on
        ' the result.
        H01101.Text = IIf(Not IsDBNull(Rd("tb1_H01101")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01101")), "0") '  国_割合
        H01201.Text = IIf(Not IsDBNull(Rd("tb1_H01201")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01201")), "0") ' 県_割合
        H01701.Text = IIf(Not IsDBNull(Rd("tb1_H01701")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01701")), "0") '  後期_割合_患者負担なし
        H01801.Text = IIf(Not IsDBNull(Rd("tb1_H01801")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01801")), "0") ' 後期_割合_患者負担あり
        H01901.Text = IIf(Not IsDBNull(Rd("tb1_H01901")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01901")), "0") '    国_割合_難病等
        H02001.Text = IIf(Not IsDBNull(Rd("tb1_H02001")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H02001")), "0") ' 県_割合_難病等
        ' The shorter pattern "###,##0" still groups every three digits and still prints all
        ' integer digits. It gives the same text as the longer pattern: 12345678 becomes
        ' "12,345,678".
        H02201.Text = IIf(Not IsDBNull(Rd("tb1_H02201")) = True, String.Format("{0:###,##0}", Rd("tb1_H02201")), "0") '  割合_公費対象診療費請求額
        ' The column name must match the result set exactly, prefix included. Here the prefix
        ' switches from tb1_ to tb2_, so the value comes from a differently named column. A name
        ' the reader does not have makes the indexer throw IndexOutOfRangeException.
        H02301.Text = IIf(Not IsDBNull(Rd("tb2_H02301")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02301")), "0") ' 割合_自己負担
        H02401.Text = IIf(Not IsDBNull(Rd("tb2_H02401")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02401")), "0") ' 割合_一部負担金減額
        H02501.Text = IIf(Not IsDBNull(Rd("tb2_H02501")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02501")), "0") '     割合_保険対象診療費請求額
        H02601.Text = IIf(Not IsDBNull(Rd("tb2_H02601")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02601")), "0") ' 割合_合計

        '１，７５７円の場合
        H09301.Text = IIf(Not IsDBNull(Rd("tb3_H09301")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09301")), "0") '      国_割合（選定療養費）
        ' This group reads tb3_ columns H093 to H096 with suffix 01. The same four numbers
        ' reappear later with suffixes 02, 03, 04 and I, each read from its own column.
        H09401.Text = IIf(Not IsDBNull(Rd("tb3_H09401")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09401")), "0") '     県_割合（選定療養費）
        H09501.Text = IIf(Not IsDBNull(Rd("tb3_H09501")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09501")), "0") '市町村_割合（選定療養費）
        H09601.Text = IIf(Not IsDBNull(Rd("tb3_H09601")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09601")), "0") '     加入者_割合（選定療養費）

        '事象(次のレコードの計算に使用)
        H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")) = True, Rd("tb1_H01001"), "") '　公費優先_事象番号

        '再審査請求
        H05301.Text = IIf(Not IsDBNull(Rd("tb2_H05301")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05301")), "0") '  公費優先_割合_診療費請求額
        ' The event-number line just above is the only assignment in this block with no format and
        ' an empty-string fallback. Its raw value is converted to text as it stands, so a stored
        ' 12 gives "12" and a null gives "" rather than "0".
        H05401.Text = IIf(Not IsDBNull(Rd("tb2_H05401")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05401")), "0") '  公費優先_割合_決定額（他県調整額）
        H05501.Text = IIf(Not IsDBNull(Rd("tb2_H05501")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05501")), "0") '  公費優先_割合_請求者
        H05601.Text = IIf(Not IsDBNull(Rd("tb2_H05601")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05601")), "0") '  公費優先_割合_加入者（公費対象診療費請求額内訳）

        ' The review-result field uses "{0:0}", which prints the whole number without separators.
        ' For example, 1234 gives "1234", where the amount pattern would give "1,234"; a null
        ' still shows "0".
        H04101.Text = IIf(Not IsDBNull(Rd("tb1_H04101")) = True, String.Format("{0:0}", Rd("tb1_H04101")), "0") '  審査請求結果

        ' This group (H063 to H066) and the decision group further down (H057 to H060) each take
        ' four tb2_ columns with the same structure. Keep the numbers distinct when editing, since
        ' a swapped digit shows the other group's amount without any error.
        H06301.Text = IIf(Not IsDBNull(Rd("tb2_H06301")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06301")), "0") '　公費優先_割合_結果_診療費請求額
        H06401.Text = IIf(Not IsDBNull(Rd("tb2_H06401")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06401")), "0") '　公費優先_割合_結果_決定額（他県調整額）
        H06501.Text = IIf(Not IsDBNull(Rd("tb2_H06501")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06501")), "0") '　公費優先_割合_結果_請求者
        H06601.Text = IIf(Not IsDBNull(Rd("tb2_H06601")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06601")), "0") '　公費優先_割合_結果_加入者（公費対象診療費請求額内訳）

        '決定情報
        H05701.Text = IIf(Not IsDBNull(Rd("tb2_H05701")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05701")), "0") '     公費優先_割合_診療費請求額
        H05801.Text = IIf(Not IsDBNull(Rd("tb2_H05801")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05801")), "0") '     公費優先_割合_決定額（他県調整額）
        H05901.Text = IIf(Not IsDBNull(Rd("tb2_H05901")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05901")), "0") '     公費優先_割合_請求者
        H06001.Text = IIf(Not IsDBNull(Rd("tb2_H06001")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06001")), "0") '     公費優先_割合_加入者（公費対象診療費請求額内訳）

        'レセプト全般情報
        H11301.Text = IIf(Not IsDBNull(Rd("tb3_H11301")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11301")), "0") '     国_割合（食事・生活療養費）
        ' The last group of each block reads tb3_ columns, so values from the third prefix appear
        ' both here and in the 選定療養費 group above.
        H11401.Text = IIf(Not IsDBNull(Rd("tb3_H11401")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11401")), "0") '     県_割合（食事・生活療養費）
        H11501.Text = IIf(Not IsDBNull(Rd("tb3_H11501")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11501")), "0") '     市町村_割合（食事・生活療養費）
        H11601.Text = IIf(Not IsDBNull(Rd("tb3_H11601")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11601")), "0") '     加入者_割合（食事・生活療養費）

        '基本情報
        H01302.Text = IIf(Not IsDBNull(Rd("tb1_H01302")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01302")), "0") ' 受領委任_国_割合（食事代金）
        ' A second block starts here. It has the same field set as above, with every control and
        ' column suffix changed from 01 to 02. The blocks share no values, so a field added to or
        ' removed from one block must be mirrored in the others, and the reader must supply the
        ' matching column.
        H01402.Text = IIf(Not IsDBNull(Rd("tb1_H01402")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01402")), "0") ' 受領委任_県_割合（食事代金）
        H01502.Text = IIf(Not IsDBNull(Rd("tb1_H01502")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01502")), "0") ' 受領委任_市町村_割合（合計）
        H01602.Text = IIf(Not IsDBNull(Rd("tb1_H01602")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01602")), "0") ' 受領委任_加入者_割合（標準負担額）
        H01102.Text = IIf(Not IsDBNull(Rd("tb1_H01102")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01102")), "0") ' 受領委任_国_割合
        H01202.Text = IIf(Not IsDBNull(Rd("tb1_H01202")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01202")), "0") ' 受領委任_県_割合
        H01702.Text = IIf(Not IsDBNull(Rd("tb1_H01702")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01702")), "0") ' 受領委任_後期_割合_患者負担なし
        H01802.Text = IIf(Not IsDBNull(Rd("tb1_H01802")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01802")), "0") ' 受領委任_後期_割合_患者負担あり
        H01902.Text = IIf(Not IsDBNull(Rd("tb1_H01902")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01902")), "0") ' 受領委任_国_割合_難病等
        H02002.Text = IIf(Not IsDBNull(Rd("tb1_H02002")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H02002")), "0") ' 受領委任_県_割合_難病等
        ' Same shorter pattern as in the first block; its output matches the longer pattern.
        H02202.Text = IIf(Not IsDBNull(Rd("tb1_H02202")) = True, String.Format("{0:###,##0}", Rd("tb1_H02202")), "0") ' 受領委任_割合_公費対象診療費請求額
        H02302.Text = IIf(Not IsDBNull(Rd("tb2_H02302")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02302")), "0") ' 受領委任_割合_自己負担
        H02402.Text = IIf(Not IsDBNull(Rd("tb2_H02402")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02402")), "0") ' 受領委任_割合_一部負担金減額
        H02502.Text = IIf(Not IsDBNull(Rd("tb2_H02502")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02502")), "0") ' 受領委任_割合_保険対象診療費請求額
        H02602.Text = IIf(Not IsDBNull(Rd("tb2_H02602")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02602")), "0") ' 受領委任_割合_合計
    
        '１，７５７円の場合
        H09302.Text = IIf(Not IsDBNull(Rd("tb3_H09302")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09302")), "0") ' 受領委任_国_割合（選定療養費）
        H09402.Text = IIf(Not IsDBNull(Rd("tb3_H09402")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09402")), "0") ' 受領委任_県_割合（選定療養費）
        H09502.Text = IIf(Not IsDBNull(Rd("tb3_H09502")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09502")), "0") ' 受領委任_市町村_割合（選定療養費）
        H09602.Text = IIf(Not IsDBNull(Rd("tb3_H09602")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09602")), "0") ' 受領委任_加入者_割合（選定療養費）

        '事象(次のレコードの計算に使用)
        H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")) = True, Rd("tb1_H01002"), "") '　公費優先_事象番号

        '再審査請求
        H05302.Text = IIf(Not IsDBNull(Rd("tb2_H05302")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05302")), "0") '   受領委任_合計_公費優先_診療費請求額
        ' As in the first block, the event-number line above keeps its raw value and falls back to
        ' "". The amounts from here on fall back to "0".
        H05402.Text = IIf(Not IsDBNull(Rd("tb2_H05402")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05402")), "0") '   受領委任_合計_公費優先_決定額（他県調整額）
        H05502.Text = IIf(Not IsDBNull(Rd("tb2_H05502")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05502")), "0") '   受領委任_合計_公費優先_請求者
        H05602.Text = IIf(Not IsDBNull(Rd("tb2_H05602")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05602")), "0") '   受領委任_合計_公費優先_加入者（公費対象診療費請求額内訳）

        ' Suffix-02 review result, formatted with plain "{0:0}" and no separators, like its 01
        ' counterpart.
        H04102.Text = IIf(Not IsDBNull(Rd("tb1_H04102")) = True, String.Format("{0:0}", Rd("tb1_H04102")), "0") '   審査請求結果

        H06302.Text = IIf(Not IsDBNull(Rd("tb2_H06302")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06302")), "0") '　受領委任_公費優先_割合_結果_診療費請求額
        H06402.Text = IIf(Not IsDBNull(Rd("tb2_H06402")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06402")), "0") '　受領委任_公費優先_割合_結果_決定額（他県調整額）
        H06502.Text = IIf(Not IsDBNull(Rd("tb2_H06502")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06502")), "0") '　受領委任_公費優先_割合_結果_請求者
        H06602.Text = IIf(Not IsDBNull(Rd("tb2_H06602")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06602")), "0") '　受領委任_公費優先_割合_結果_加入者（公費対象診療費請求額内訳）

        '決定情報
        H05702.Text = IIf(Not IsDBNull(Rd("tb2_H05702")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05702")), "0") ' 受領委任_公費優先_割合_診療費請求額
        H05802.Text = IIf(Not IsDBNull(Rd("tb2_H05802")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05802")), "0") ' 受領委任_公費優先_割合_決定額（他県調整額）
        H05902.Text = IIf(Not IsDBNull(Rd("tb2_H05902")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05902")), "0") ' 受領委任_公費優先_割合_請求者
        H06002.Text = IIf(Not IsDBNull(Rd("tb2_H06002")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06002")), "0") ' 受領委任_公費優先_割合_加入者（公費対象診療費請求額内訳）

        '一般レセプト全般情報

        H11302.Text = IIf(Not IsDBNull(Rd("tb3_H11302")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11302")), "0") '     受領委任_国_割合（食事・生活療養費）
        H11402.Text = IIf(Not IsDBNull(Rd("tb3_H11402")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11402")), "0") '     受領委任_県_割合（食事・生活療養費）
        H11502.Text = IIf(Not IsDBNull(Rd("tb3_H11502")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11502")), "0") '     受領委任_市町村_割合（食事・生活療養費）
        H11602.Text = IIf(Not IsDBNull(Rd("tb3_H11602")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11602")), "0") '     受領委任_加入者_割合（食事・生活療養費）

        '基本情報
        H01303.Text = IIf(Not IsDBNull(Rd("tb1_H01303")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01303")), "0") ' 受領者委任_国_割合（食事代金）
        ' Third block, suffix 03, with the same structure and the same tb1_/tb2_/tb3_ split as the
        ' first two.
        H01403.Text = IIf(Not IsDBNull(Rd("tb1_H01403")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01403")), "0") ' 受領者委任_県_割合（食事代金）
        H01503.Text = IIf(Not IsDBNull(Rd("tb1_H01503")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01503")), "0") ' 受領者委任_市町村_割合（合計）
        H01603.Text = IIf(Not IsDBNull(Rd("tb1_H01603")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01603")), "0") ' 受領者委任_加入者_割合（標準負担額）
        H01103.Text = IIf(Not IsDBNull(Rd("tb1_H01103")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01103")), "0") ' 受領者委任_国_割合
        H01203.Text = IIf(Not IsDBNull(Rd("tb1_H01203")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01203")), "0") ' 受領者委任_県_割合
        H01703.Text = IIf(Not IsDBNull(Rd("tb1_H01703")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01703")), "0") ' 受領者委任_後期_割合_患者負担なし
        H01803.Text = IIf(Not IsDBNull(Rd("tb1_H01803")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01803")), "0") ' 受領者委任_後期_割合_患者負担あり
        H01903.Text = IIf(Not IsDBNull(Rd("tb1_H01903")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01903")), "0") ' 受領者委任_国_割合_難病等
        H02003.Text = IIf(Not IsDBNull(Rd("tb1_H02003")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H02003")), "0") ' 受領者委任_県_割合_難病等
        H02203.Text = IIf(Not IsDBNull(Rd("tb1_H02203")) = True, String.Format("{0:###,##0}", Rd("tb1_H02203")), "0") ' 受領者委任_割合_公費対象診療費請求額
        H02303.Text = IIf(Not IsDBNull(Rd("tb2_H02303")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02303")), "0") ' 受領者委任_割合_自己負担
        H02403.Text = IIf(Not IsDBNull(Rd("tb2_H02403")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02403")), "0") ' 受領者委任_割合_一部負担金減額
        H02503.Text = IIf(Not IsDBNull(Rd("tb2_H02503")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02503")), "0") ' 受領者委任_割合_保険対象診療費請求額
        H02603.Text = IIf(Not IsDBNull(Rd("tb2_H02603")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02603")), "0") ' 受領者委任_割合_合計

        '１，７５７円の場合
        H09303.Text = IIf(Not IsDBNull(Rd("tb3_H09303")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09303")), "0") ' 受領者委任_国_割合（選定療養費）
        H09403.Text = IIf(Not IsDBNull(Rd("tb3_H09403")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09403")), "0") ' 受領者委任_県_割合（選定療養費）
        H09503.Text = IIf(Not IsDBNull(Rd("tb3_H09503")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09503")), "0") ' 受領者委任_市町村_割合（選定療養費）
        H09603.Text = IIf(Not IsDBNull(Rd("tb3_H09603")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09603")), "0") ' 受領者委任_加入者_割合（選定療養費）

        '事象(次のレコードの計算に使用)
        H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")) = True, Rd("tb1_H01003"), "") '　公費優先_事象番号

        '再審査請求
        H05303.Text = IIf(Not IsDBNull(Rd("tb2_H05303")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05303")), "0") '受領者委任_割合_合計_診療費請求額
        ' The event-number line above again converts the raw value and uses an empty-string
        ' fallback instead of "0".
        H05403.Text = IIf(Not IsDBNull(Rd("tb2_H05403")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05403")), "0") '受領者委任_割合_合計_決定額（他県調整額）
        H05503.Text = IIf(Not IsDBNull(Rd("tb2_H05503")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05503")), "0") '受領者委任_割合_合計_請求者
        H05603.Text = IIf(Not IsDBNull(Rd("tb2_H05603")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05603")), "0") '受領者委任_割合_合計_加入者（公費対象診療費請求額内訳）

        H04103.Text = IIf(Not IsDBNull(Rd("tb1_H04103")) = True, String.Format("{0:0}", Rd("tb1_H04103")), "0") '     審査請求結果

        H06303.Text = IIf(Not IsDBNull(Rd("tb2_H06303")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06303")), "0") '　受領者委任_割合_結果_診療費請求額
        H06403.Text = IIf(Not IsDBNull(Rd("tb2_H06403")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06403")), "0") '　受領者委任_割合_結果_決定額（他県調整額）
        H06503.Text = IIf(Not IsDBNull(Rd("tb2_H06503")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06503")), "0") '　受領者委任_割合_結果_請求者
        H06603.Text = IIf(Not IsDBNull(Rd("tb2_H06603")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06603")), "0") '　受領者委任_割合_結果_加入者（公費対象診療費請求額内訳）

        '決定情報
        H05703.Text = IIf(Not IsDBNull(Rd("tb2_H05703")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05703")), "0") '     受領者委任_割合_診療費請求額
        H05803.Text = IIf(Not IsDBNull(Rd("tb2_H05803")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05803")), "0") '     受領者委任_割合_決定額（他県調整額）
        H05903.Text = IIf(Not IsDBNull(Rd("tb2_H05903")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05903")), "0") '     受領者委任_割合_請求者
        H06003.Text = IIf(Not IsDBNull(Rd("tb2_H06003")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06003")), "0") '      受領者委任_割合_加入者（公費対象診療費請求額内訳）

        'レセプト全般情報
        H11303.Text = IIf(Not IsDBNull(Rd("tb3_H11303")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11303")), "0") '     受領者委任_国_割合（食事・生活療養費）
        H11403.Text = IIf(Not IsDBNull(Rd("tb3_H11403")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11403")), "0") '     受領者委任_県_割合（食事・生活療養費）
        H11503.Text = IIf(Not IsDBNull(Rd("tb3_H11503")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11503")), "0") '     受領者委任_市町村_割合（食事・生活療養費）
        H11603.Text = IIf(Not IsDBNull(Rd("tb3_H11603")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11603")), "0") '     受領者委任_加入者_割合（食事・生活療養費）

        '基本情報
        H01304.Text = IIf(Not IsDBNull(Rd("tb1_H01304")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01304")), "0") ' 現物給付_国_割合（食事代金）
        ' Fourth block, suffix 04. It is the last block that includes the event-number and
        ' review-result fields.
        H01404.Text = IIf(Not IsDBNull(Rd("tb1_H01404")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01404")), "0") ' 現物給付_県_割合（食事代金）
        H01504.Text = IIf(Not IsDBNull(Rd("tb1_H01504")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01504")), "0") ' 現物給付_市町村_割合（合計）
        H01604.Text = IIf(Not IsDBNull(Rd("tb1_H01604")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01604")), "0") ' 現物給付_加入者_割合（標準負担額）
        H01104.Text = IIf(Not IsDBNull(Rd("tb1_H01104")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01104")), "0") ' 現物給付_国_割合
        H01204.Text = IIf(Not IsDBNull(Rd("tb1_H01204")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01204")), "0") ' 現物給付_県_割合
        H01704.Text = IIf(Not IsDBNull(Rd("tb1_H01704")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01704")), "0") ' 現物給付_後期_割合_患者負担なし
        H01804.Text = IIf(Not IsDBNull(Rd("tb1_H01804")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01804")), "0") ' 現物給付_後期_割合_患者負担あり
        H01904.Text = IIf(Not IsDBNull(Rd("tb1_H01904")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H01904")), "0") ' 現物給付_国_割合_難病等
        H02004.Text = IIf(Not IsDBNull(Rd("tb1_H02004")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H02004")), "0") ' 現物給付_県_割合_難病等
        H02204.Text = IIf(Not IsDBNull(Rd("tb1_H02204")) = True, String.Format("{0:###,##0}", Rd("tb1_H02204")), "0") ' 現物給付_割合_公費対象診療費請求額
        H02304.Text = IIf(Not IsDBNull(Rd("tb2_H02304")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02304")), "0") ' 現物給付_割合_自己負担
        H02404.Text = IIf(Not IsDBNull(Rd("tb2_H02404")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02404")), "0") ' 現物給付_割合_一部負担金減額
        H02504.Text = IIf(Not IsDBNull(Rd("tb2_H02504")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02504")), "0") ' 現物給付_割合_保険対象診療費請求額
        H02604.Text = IIf(Not IsDBNull(Rd("tb2_H02604")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H02604")), "0") ' 現物給付_割合_合計
    
        '１，７５７円の場合
        H09304.Text = IIf(Not IsDBNull(Rd("tb3_H09304")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09304")), "0") ' 現物給付_国_割合（選定療養費）
        H09404.Text = IIf(Not IsDBNull(Rd("tb3_H09404")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09404")), "0") ' 現物給付_県_割合（選定療養費）
        H09504.Text = IIf(Not IsDBNull(Rd("tb3_H09504")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09504")), "0") ' 現物給付_市町村_割合（選定療養費）
        H09604.Text = IIf(Not IsDBNull(Rd("tb3_H09604")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H09604")), "0") ' 現物給付_加入者_割合（選定療養費）

        '事象(次のレコードの計算に使用)
        H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")) = True, Rd("tb1_H01004"), "") '　公費優先_事象番号

        '再審査請求
        H05304.Text = IIf(Not IsDBNull(Rd("tb2_H05304")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05304")), "0") ' 現物給付_割合_合計_診療費請求額
        H05404.Text = IIf(Not IsDBNull(Rd("tb2_H05404")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05404")), "0") ' 現物給付_割合_合計_決定額（他県調整額）
        H05504.Text = IIf(Not IsDBNull(Rd("tb2_H05504")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05504")), "0") ' 現物給付_割合_合計_請求者
        H05604.Text = IIf(Not IsDBNull(Rd("tb2_H05604")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05604")), "0") ' 現物給付_割合_合計_加入者（公費対象診療費請求額内訳）

        ' Last of the four review-result fields; each one uses "{0:0}" and shows "0" for null.
        H04104.Text = IIf(Not IsDBNull(Rd("tb1_H04104")) = True, String.Format("{0:0}", Rd("tb1_H04104")), "0") '  審査請求結果

        H06304.Text = IIf(Not IsDBNull(Rd("tb2_H06304")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06304")), "0") '　現物給付_割合_結果_診療費請求額
        H06404.Text = IIf(Not IsDBNull(Rd("tb2_H06404")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06404")), "0") '　現物給付_割合_結果_決定額（他県調整額）
        H06504.Text = IIf(Not IsDBNull(Rd("tb2_H06504")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06504")), "0") '　現物給付_割合_結果_請求者
        H06604.Text = IIf(Not IsDBNull(Rd("tb2_H06604")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06604")), "0") '　現物給付_割合_結果_加入者（公費対象診療費請求額内訳）

        '決定情報
        H05704.Text = IIf(Not IsDBNull(Rd("tb2_H05704")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05704")), "0") ' 現物給付_割合_診療費請求額
        H05804.Text = IIf(Not IsDBNull(Rd("tb2_H05804")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05804")), "0") ' 現物給付_割合_決定額（他県調整額）
        H05904.Text = IIf(Not IsDBNull(Rd("tb2_H05904")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H05904")), "0") ' 現物給付_割合_請求者
        H06004.Text = IIf(Not IsDBNull(Rd("tb2_H06004")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H06004")), "0") ' 現物給付_割合_加入者（公費対象診療費請求額内訳）

        '一般レセプト全般情報

        H11304.Text = IIf(Not IsDBNull(Rd("tb3_H11304")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11304")), "0") '     現物給付_国_割合（食事・生活療養費）
        H11404.Text = IIf(Not IsDBNull(Rd("tb3_H11404")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11404")), "0") '     現物給付_県_割合（食事・生活療養費）
        H11504.Text = IIf(Not IsDBNull(Rd("tb3_H11504")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11504")), "0") '     現物給付_市町村_割合（食事・生活療養費）
        H11604.Text = IIf(Not IsDBNull(Rd("tb3_H11604")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H11604")), "0") '     現物給付_加入者_割合（食事・生活療養費）

        '文書料・給付管理票
        H013I.Text = IIf(Not IsDBNull(Rd("tb1_H013I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H013I")), "0") ' 国_割合
        H014I.Text = IIf(Not IsDBNull(Rd("tb1_H014I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H014I")), "0") ' 県_割合
        H015I.Text = IIf(Not IsDBNull(Rd("tb1_H015I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H015I")), "0") ' 市町村_割合（合計）
        H016I.Text = IIf(Not IsDBNull(Rd("tb1_H016I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H016I")), "0") ' 加入者_割合（標準負担額）
        H011I.Text = IIf(Not IsDBNull(Rd("tb1_H011I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H011I")), "0") ' 国_割合
        H012I.Text = IIf(Not IsDBNull(Rd("tb1_H012I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H012I")), "0") ' 県_割合
        H024I.Text = IIf(Not IsDBNull(Rd("tb2_H024I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H024I")), "0") ' 割合_一部負担金減額
        H025I.Text = IIf(Not IsDBNull(Rd("tb2_H025I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H025I")), "0") ' 割合_保険対象診療費請求額
        H017I.Text = IIf(Not IsDBNull(Rd("tb1_H017I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H017I")), "0") ' 後期_割合_患者負担なし
        H018I.Text = IIf(Not IsDBNull(Rd("tb1_H018I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H018I")), "0") ' 後期_割合_患者負担あり
        H019I.Text = IIf(Not IsDBNull(Rd("tb1_H019I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H019I")), "0") ' 国_割合_難病等
        H020I.Text = IIf(Not IsDBNull(Rd("tb1_H020I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb1_H020I")), "0") ' 県_割合_難病等
        ' Same "###,##0" pattern as H022 in the numbered blocks, giving identical grouped output.
        H022I.Text = IIf(Not IsDBNull(Rd("tb1_H022I")) = True, String.Format("{0:###,##0}", Rd("tb1_H022I")), "0") ' 割合_公費対象診療費請求額
        H023I.Text = IIf(Not IsDBNull(Rd("tb2_H023I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H023I")), "0") ' 割合_自己負担
        H026I.Text = IIf(Not IsDBNull(Rd("tb2_H026I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H026I")), "0") ' 割合_合計
    
        '１，７５７円の場合
        H093I.Text = IIf(Not IsDBNull(Rd("tb3_H093I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H093I")), "0") ' 国_割合（選定療養費）
        H094I.Text = IIf(Not IsDBNull(Rd("tb3_H094I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H094I")), "0") ' 県_割合（選定療養費）
        H095I.Text = IIf(Not IsDBNull(Rd("tb3_H095I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H095I")), "0") ' 市町村_割合（選定療養費）
        H096I.Text = IIf(Not IsDBNull(Rd("tb3_H096I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H096I")), "0") ' 加入者_割合（選定療養費）

        ' These four tb2_ totals have no heading of their own. By number they line up with the
        ' H053 to H056 group of the numbered blocks.
        H053I.Text = IIf(Not IsDBNull(Rd("tb2_H053I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H053I")), "0") '   合計_公費優先_診療費請求額
        H054I.Text = IIf(Not IsDBNull(Rd("tb2_H054I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H054I")), "0") '   合計_公費優先_決定額（他県調整額）
        H055I.Text = IIf(Not IsDBNull(Rd("tb2_H055I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H055I")), "0") '   合計_公費優先_請求者
        H056I.Text = IIf(Not IsDBNull(Rd("tb2_H056I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H056I")), "0") '   合計_公費優先_加入者（公費対象診療費請求額内訳）

        H057I.Text = IIf(Not IsDBNull(Rd("tb2_H057I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H057I")), "0") '　公費優先_割合_結果_診療費請求額
        H058I.Text = IIf(Not IsDBNull(Rd("tb2_H058I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H058I")), "0") '　公費優先_割合_結果_決定額（他県調整額）
        H059I.Text = IIf(Not IsDBNull(Rd("tb2_H059I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H059I")), "0") '　公費優先_割合_結果_請求者
        H060I.Text = IIf(Not IsDBNull(Rd("tb2_H060I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H060I")), "0") '　公費優先_割合_結果_加入者（公費対象診療費請求額内訳）

        H063I.Text = IIf(Not IsDBNull(Rd("tb2_H063I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H063I")), "0") '   公費優先_割合_診療費請求額
        H064I.Text = IIf(Not IsDBNull(Rd("tb2_H064I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H064I")), "0") '   公費優先_割合_決定額（他県調整額）
        H065I.Text = IIf(Not IsDBNull(Rd("tb2_H065I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H065I")), "0") '   公費優先_割合_請求者
        H066I.Text = IIf(Not IsDBNull(Rd("tb2_H066I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb2_H066I")), "0") '   公費優先_割合_加入者（公費対象診療費請求額内訳）

        'レセプト全般情報
        H113I.Text = IIf(Not IsDBNull(Rd("tb3_H113I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H113I")), "0") ' 国_割合（食事・生活療養費）
        H114I.Text = IIf(Not IsDBNull(Rd("tb3_H114I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H114I")), "0") ' 県_割合（食事・生活療養費）
        H115I.Text = IIf(Not IsDBNull(Rd("tb3_H115I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H115I")), "0") ' 市町村_割合（食事・生活療養費）
        H116I.Text = IIf(Not IsDBNull(Rd("tb3_H116I")) = True, String.Format("{0:#,###,###,##0}", Rd("tb3_H116I")), "0") ' 加入者_割合（食事・生活療養費）

        '様式コード・保険者番号(RCSV0110)
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")) = True, String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' TCD above uses "{0:00}" and this line uses "{0:000}", padding with leading zeros to a
        ' minimum width. For example, 5 gives "05" and 7 gives "007", while 1234 stays "1234"
        ' because the pattern sets only a minimum. A null gives a single "0" for both fields, not
        ' "00" or "000".
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")) = True, String.Format("{0:000}", Rd("tb1_保険者番号")), "0")

        '8条関連
        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")) = True, Rd("tb1_省令8条"), "")

        ' The 算定省令 line above copies tb1_省令8条 without formatting and shows "" for null. In
        ' gupdchk, slot 0 is set to an empty string and slots 1 to 3 take the UPDCHK column from
        ' tb1_, tb2_ and tb3_ in that order, so index n matches prefix tbn_.
        gupdchk(0) = ""
        ' Unlike the display fields, these reads have no IsDBNull test. The value goes into the
        ' array as the reader returns it, DBNull included, and is converted to the array's element
        ' type under Option Strict Off rules.
        gupdchk(1) = Rd("tb1_UPDCHK")
        gupdchk(2) = Rd("tb2_UPDCHK")
        gupdchk(3) = Rd("tb3_UPDCHK")
        ' Storing the array in Session under "UpdChk" makes the three values available to later
        ' requests in the same session. It also replaces anything stored under that key before.
        Session("UpdChk") = gupdchk

        ' The result is always True, so a caller that tests it learns only that no exception
        ' occurred.
        Return True

    End Function

End Class
