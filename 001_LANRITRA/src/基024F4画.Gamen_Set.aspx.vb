' Fills the page's display controls from the current row of an ODBC data reader, then records that
' row's update-check values in session state. Gamen_Set reads each column by name and turns
' numeric values into comma-grouped whole numbers, showing a null as "0". A few text columns pass
' through unchanged, with a null shown as empty. Column names carry tb1_, tb2_ or tb3_ prefixes,
' and each control's ID is its column name without the prefix, arranged in blocks suffixed 01 to
' 04 plus a block suffixed I. The caller must already have positioned the reader on a row, and the
' three UPDCHK columns are copied into gupdchk and stored under the "UpdChk" session key.
Imports System.Data.Odbc
Imports System.Math
Imports CHKIB.common
Imports CHKIB.Fn09_ListEdit
Imports CHKIB.ErrCode
Imports Microsoft.Reporting.WebForms
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing.Imaging
Imports Microsoft.Ajax.Utilities

Partial Public Class 基024F4画
    Inherits System.Web.UI.Page

    '*********************************************************************************
    '処理概要:画面セット処理
    '引数    :rd DBリーダー
    '返り値  :True:表示項目編集
    '備考    :
    '*********************************************************************************
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        ' Every numeric field follows this pattern: IsDBNull picks between the formatted value and
        ' the literal "0". IIf is an ordinary function, so both branches are evaluated before the
        ' choice is made. String.Format therefore also runs on a DBNull, which just yields an
        ' empty string that is then discarded. The custom format inserts group separators and
        ' always keeps at least one digit because the last placeholder is 0. For example, 1234567
        ' becomes "1,234,567", 0 becomes "0", and -1500 becomes "-1,500".
        H09201.Text = IIf(IsDBNull(Rd.Item("tb1_H09201")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09201")), "0")                           '(09)依頼納品情報
        H09501.Text = IIf(IsDBNull(Rd.Item("tb1_H09501")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09501")), "0")                   '(11の1表)非該当
        H09801.Text = IIf(IsDBNull(Rd.Item("tb1_H09801")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09801")), "0")                   '(11の1表)人件費率該当(㎡)
        H09101.Text = IIf(IsDBNull(Rd.Item("tb1_H09101")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09101")), "0")                   '(11の2表)非該当
        H21101.Text = IIf(IsDBNull(Rd.Item("tb1_H21101")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H21101")), "0")                   '(11の2表)計
        ' This is the first column read with the tb2_ prefix, so the row must carry tb1_, tb2_ and
        ' tb3_ columns together. If a column name is absent from the reader, Rd.Item throws. In
        ' that case, every control assigned above keeps its new text and every control below keeps
        ' whatever it held before. Nothing is rolled back, and the function never reaches its
        ' Return.
        H11201.Text = IIf(IsDBNull(Rd.Item("tb2_H11201")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11201")), "0")                   '(11)事業所数
        H09301.Text = IIf(IsDBNull(Rd.Item("tb1_H09301")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09301")), "0")                   '該当
        H09401.Text = IIf(IsDBNull(Rd.Item("tb1_H09401")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09401")), "0")                   '非該当
        H21201.Text = IIf(IsDBNull(Rd.Item("tb1_H21201")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H21201")), "0")                   '計
        ' A money total can exceed the twelve placeholders in the format string. Extra digits are
        ' still written and grouped the same way. For example, 1234567890123 displays as
        ' "1,234,567,890,123", so large amounts are never truncated by the pattern.
        H11501.Text = IIf(IsDBNull(Rd.Item("tb2_H11501")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11501")), "0")                   '介護給付総費用額（円）
        H09601.Text = IIf(IsDBNull(Rd.Item("tb1_H09601")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09601")), "0")                   '人件費該当(円)
        H09701.Text = IIf(IsDBNull(Rd.Item("tb1_H09701")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09701")), "0")                   '人件費率該当（㎡）
        H21301.Text = IIf(IsDBNull(Rd.Item("tb1_H21301")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H21301")), "0")                   '計（人件費）
        H11801.Text = IIf(IsDBNull(Rd.Item("tb2_H11801")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11801")), "0")                   '総費用額（円）
        ' The format has no decimal places, so a fractional value is rounded to a whole number for
        ' display. For example, 12.4 shows as "12" and 0.4 shows as "0". The control can therefore
        ' show "0" both for a null column and for a small non-zero value.
        H09901.Text = IIf(IsDBNull(Rd.Item("tb1_H09901")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09901")), "0")                   '人件費率
        H10001.Text = IIf(IsDBNull(Rd.Item("tb1_H10001")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H10001")), "0")                   '(14の1表) 決定数
        ' The tb3_ columns start here. They follow the same null-to-"0" and whole-number rule as
        ' the tb1_ and tb2_ columns, so the prefix only selects which columns of the row are read.
        H17201.Text = IIf(IsDBNull(Rd.Item("tb3_H17201")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H17201")), "0")                   '平均点値
        H17501.Text = IIf(IsDBNull(Rd.Item("tb3_H17501")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H17501")), "0")                   '地域単価差
        H17801.Text = IIf(IsDBNull(Rd.Item("tb3_H17801")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H17801")), "0")                   '平均単価
        ' This column is not passed through String.Format. A non-null value goes to Text as it is,
        ' so a stored 1234 shows as "1234" without a separator. A null gives an empty string
        ' rather than "0", which is the one deliberate difference from the numeric fields around
        ' it.
        H01001.Text = IIf(IsDBNull(Rd.Item("tb1_H01001")) = False, Rd.Item("tb1_H01001"), "")                                                           '(01の1表)非該当
        ' From here the block returns to tb2_ columns, and the order of reads within a block is
        ' irrelevant to the result. Each assignment touches only its own control, so lines can be
        ' regrouped freely as long as each column still maps to the control of the same name.
        H13201.Text = IIf(IsDBNull(Rd.Item("tb2_H13201")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13201")), "0")                   '(13の1表)事業所数
        H13501.Text = IIf(IsDBNull(Rd.Item("tb2_H13501")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13501")), "0")                   '入居時指導該当事業所数
        H13801.Text = IIf(IsDBNull(Rd.Item("tb2_H13801")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13801")), "0")                   '(13)合計
        H13101.Text = IIf(IsDBNull(Rd.Item("tb2_H13101")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13101")), "0")                   '(13の2表)非該当
        H22101.Text = IIf(IsDBNull(Rd.Item("tb2_H22101")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H22101")), "0")                   '計
        H13301.Text = IIf(IsDBNull(Rd.Item("tb2_H13301")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13301")), "0")                   '(15の1表)事業所数
        H13401.Text = IIf(IsDBNull(Rd.Item("tb2_H13401")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13401")), "0")                   '看護体制強化加算該当事業所数
        H22201.Text = IIf(IsDBNull(Rd.Item("tb2_H22201")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H22201")), "0")                   '(15)合計
        H13601.Text = IIf(IsDBNull(Rd.Item("tb2_H13601")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13601")), "0")                   '(15の2表)事業所数
        H13701.Text = IIf(IsDBNull(Rd.Item("tb2_H13701")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13701")), "0")                   '看護体制加算該当事業所数
        H22301.Text = IIf(IsDBNull(Rd.Item("tb2_H22301")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H22301")), "0")                   '(15)の2表合計
        H13901.Text = IIf(IsDBNull(Rd.Item("tb2_H13901")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13901")), "0")                   '(16の1表）合計数
        H14001.Text = IIf(IsDBNull(Rd.Item("tb2_H14001")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H14001")), "0")                   '初回加算算定
        H15201.Text = IIf(IsDBNull(Rd.Item("tb2_H15201")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H15201")), "0")                   '(18の1表)合計数
        ' Counts such as this are formatted like money amounts. For example, a count of 3 shows as
        ' "3" and a count of 1200 shows as "1,200".
        H15501.Text = IIf(IsDBNull(Rd.Item("tb2_H15501")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H15501")), "0")                   '認知症行動・心理症状緊急対応加算該当事業所数
        H15801.Text = IIf(IsDBNull(Rd.Item("tb2_H15801")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H15801")), "0")                   '認知症行動・心理症状緊急対応加算　延べ日数
        H19201.Text = IIf(IsDBNull(Rd.Item("tb3_H19201")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H19201")), "0")                   '同行訪問支援加算該当事業所数
        H19501.Text = IIf(IsDBNull(Rd.Item("tb3_H19501")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H19501")), "0")                   '受講回数
        ' This is the last assignment of the block suffixed 01. Every column this block reads ends
        ' in 01, and every control it fills has that same suffix.
        H19801.Text = IIf(IsDBNull(Rd.Item("tb3_H19801")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H19801")), "0")                   '合計数

        ' The block suffixed 02 repeats the 01 block field for field in the same order, only with
        ' suffix 02. When a field is added or removed in one numbered block, the same change is
        ' needed in each of the 01 to 04 blocks to keep them aligned.
        H09202.Text = IIf(IsDBNull(Rd.Item("tb1_H09202")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09202")), "0")                   '(09)依頼納品情報
        H09502.Text = IIf(IsDBNull(Rd.Item("tb1_H09502")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09502")), "0")                   '(11の1表)非該当
        H09802.Text = IIf(IsDBNull(Rd.Item("tb1_H09802")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09802")), "0")                   '(11の1表)人件費率該当(㎡)
        H09102.Text = IIf(IsDBNull(Rd.Item("tb1_H09102")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09102")), "0")                   '(11の2表)非該当
        H21102.Text = IIf(IsDBNull(Rd.Item("tb1_H21102")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H21102")), "0")                   '(11の2表)計
        ' The tb2_ column read here again means the reader must expose the 02-suffixed tb2_
        ' columns. A row built without them fails at this line with all the 01 controls already
        ' filled.
        H11202.Text = IIf(IsDBNull(Rd.Item("tb2_H11202")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11202")), "0")                   '(11)事業所数
        H09302.Text = IIf(IsDBNull(Rd.Item("tb1_H09302")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09302")), "0")                   '該当
        H09402.Text = IIf(IsDBNull(Rd.Item("tb1_H09402")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09402")), "0")                   '非該当
        H21202.Text = IIf(IsDBNull(Rd.Item("tb1_H21202")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H21202")), "0")                   '計
        H11502.Text = IIf(IsDBNull(Rd.Item("tb2_H11502")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11502")), "0")                   '介護給付総費用額（円）
        H09602.Text = IIf(IsDBNull(Rd.Item("tb1_H09602")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09602")), "0")                   '人件費該当(円)
        H09702.Text = IIf(IsDBNull(Rd.Item("tb1_H09702")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09702")), "0")                   '人件費率該当（㎡）
        H21302.Text = IIf(IsDBNull(Rd.Item("tb1_H21302")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H21302")), "0")                   '計（人件費）
        H11802.Text = IIf(IsDBNull(Rd.Item("tb2_H11802")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11802")), "0")                   '総費用額（円）
        H09902.Text = IIf(IsDBNull(Rd.Item("tb1_H09902")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09902")), "0")                   '人件費率
        H10002.Text = IIf(IsDBNull(Rd.Item("tb1_H10002")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H10002")), "0")                   '(14の1表) 決定数
        H17202.Text = IIf(IsDBNull(Rd.Item("tb3_H17202")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H17202")), "0")                   '平均点値
        H17502.Text = IIf(IsDBNull(Rd.Item("tb3_H17502")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H17502")), "0")                   '地域単価差
        H17802.Text = IIf(IsDBNull(Rd.Item("tb3_H17802")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H17802")), "0")                   '平均単価
        ' As with the 01 text field, the 02 value is shown raw and a null becomes empty. Only the
        ' numbered suffix changes from the earlier line.
        H01002.Text = IIf(IsDBNull(Rd.Item("tb1_H01002")) = False, Rd.Item("tb1_H01002"), "")                                                           '(01の1表)非該当
        H13202.Text = IIf(IsDBNull(Rd.Item("tb2_H13202")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13202")), "0")                   '(13の1表)事業所数
        H13502.Text = IIf(IsDBNull(Rd.Item("tb2_H13502")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13502")), "0")                   '入居時指導該当事業所数
        H13802.Text = IIf(IsDBNull(Rd.Item("tb2_H13802")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13802")), "0")                   '(13)合計
        H13102.Text = IIf(IsDBNull(Rd.Item("tb2_H13102")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13102")), "0")                   '(13の2表)非該当
        H22102.Text = IIf(IsDBNull(Rd.Item("tb2_H22102")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H22102")), "0")                   '計
        H13302.Text = IIf(IsDBNull(Rd.Item("tb2_H13302")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13302")), "0")                   '(15の1表)事業所数
        H13402.Text = IIf(IsDBNull(Rd.Item("tb2_H13402")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13402")), "0")                   '看護体制強化加算該当事業所数
        H22202.Text = IIf(IsDBNull(Rd.Item("tb2_H22202")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H22202")), "0")                   '(15)合計
        H13602.Text = IIf(IsDBNull(Rd.Item("tb2_H13602")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13602")), "0")                   '(15の2表)事業所数
        H13702.Text = IIf(IsDBNull(Rd.Item("tb2_H13702")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13702")), "0")                   '看護体制加算該当事業所数
        H22302.Text = IIf(IsDBNull(Rd.Item("tb2_H22302")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H22302")), "0")                   '(15)の2表合計
        H13902.Text = IIf(IsDBNull(Rd.Item("tb2_H13902")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13902")), "0")                   '(16の1表）合計数
        H14002.Text = IIf(IsDBNull(Rd.Item("tb2_H14002")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H14002")), "0")                   '初回加算算定
        H15202.Text = IIf(IsDBNull(Rd.Item("tb2_H15202")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H15202")), "0")                   '(18の1表)合計数
        H15502.Text = IIf(IsDBNull(Rd.Item("tb2_H15502")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H15502")), "0")                   '認知症行動・心理症状緊急対応加算該当事業所数
        H15802.Text = IIf(IsDBNull(Rd.Item("tb2_H15802")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H15802")), "0")                   '認知症行動・心理症状緊急対応加算　延べ日数
        H19202.Text = IIf(IsDBNull(Rd.Item("tb3_H19202")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H19202")), "0")                   '同行訪問支援加算該当事業所数
        H19502.Text = IIf(IsDBNull(Rd.Item("tb3_H19502")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H19502")), "0")                   '受講回数
        ' This ends the 02 block. Its null rule is the same as the 01 block's, so a row with no
        ' data for this block displays a column of "0" values and one empty text field.
        H19802.Text = IIf(IsDBNull(Rd.Item("tb3_H19802")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H19802")), "0")                   '合計数

        ' The block suffixed 03 mirrors the 01 and 02 blocks exactly. Its numeric columns show "0"
        ' on null, and its H010 column shows empty on null.
        H09203.Text = IIf(IsDBNull(Rd.Item("tb1_H09203")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09203")), "0")                   '(09)依頼納品情報
        H09503.Text = IIf(IsDBNull(Rd.Item("tb1_H09503")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09503")), "0")                   '(11の1表)非該当
        H09803.Text = IIf(IsDBNull(Rd.Item("tb1_H09803")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09803")), "0")                   '(11の1表)人件費率該当(㎡)
        H09103.Text = IIf(IsDBNull(Rd.Item("tb1_H09103")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09103")), "0")                   '(11の2表)非該当
        H21103.Text = IIf(IsDBNull(Rd.Item("tb1_H21103")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H21103")), "0")                   '(11の2表)計
        H11203.Text = IIf(IsDBNull(Rd.Item("tb2_H11203")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11203")), "0")                   '(11)事業所数
        H09303.Text = IIf(IsDBNull(Rd.Item("tb1_H09303")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09303")), "0")                   '該当
        H09403.Text = IIf(IsDBNull(Rd.Item("tb1_H09403")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09403")), "0")                   '非該当
        H21203.Text = IIf(IsDBNull(Rd.Item("tb1_H21203")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H21203")), "0")                   '計
        H11503.Text = IIf(IsDBNull(Rd.Item("tb2_H11503")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11503")), "0")                   '介護給付総費用額（円）
        H09603.Text = IIf(IsDBNull(Rd.Item("tb1_H09603")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09603")), "0")                   '人件費該当(円)
        H09703.Text = IIf(IsDBNull(Rd.Item("tb1_H09703")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09703")), "0")                   '人件費率該当（㎡）
        H21303.Text = IIf(IsDBNull(Rd.Item("tb1_H21303")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H21303")), "0")                   '計（人件費）
        H11803.Text = IIf(IsDBNull(Rd.Item("tb2_H11803")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11803")), "0")                   '総費用額（円）
        H09903.Text = IIf(IsDBNull(Rd.Item("tb1_H09903")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09903")), "0")                   '人件費率
        H10003.Text = IIf(IsDBNull(Rd.Item("tb1_H10003")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H10003")), "0")                   '(14の1表) 決定数
        ' This tb3_ value is rounded to a whole number like the others, so 245.6 shows as "246".
        ' Any decimals held in the column never reach the screen through this method.
        H17203.Text = IIf(IsDBNull(Rd.Item("tb3_H17203")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H17203")), "0")                   '平均点値
        H17503.Text = IIf(IsDBNull(Rd.Item("tb3_H17503")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H17503")), "0")                   '地域単価差
        H17803.Text = IIf(IsDBNull(Rd.Item("tb3_H17803")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H17803")), "0")                   '平均単価
        ' This is the raw text field of block 03. Because it bypasses formatting, whatever string
        ' the database returns appears unchanged, including any leading zeros or spaces it holds.
        H01003.Text = IIf(IsDBNull(Rd.Item("tb1_H01003")) = False, Rd.Item("tb1_H01003"), "")                                                           '(01の1表)非該当
        H13203.Text = IIf(IsDBNull(Rd.Item("tb2_H13203")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13203")), "0")                   '(13の1表)事業所数
        H13503.Text = IIf(IsDBNull(Rd.Item("tb2_H13503")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13503")), "0")                   '入居時指導該当事業所数
        H13803.Text = IIf(IsDBNull(Rd.Item("tb2_H13803")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13803")), "0")                   '(13)合計
        H13103.Text = IIf(IsDBNull(Rd.Item("tb2_H13103")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13103")), "0")                   '(13の2表)非該当
        H22103.Text = IIf(IsDBNull(Rd.Item("tb2_H22103")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H22103")), "0")                   '計
        H13303.Text = IIf(IsDBNull(Rd.Item("tb2_H13303")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13303")), "0")                   '(15の1表)事業所数
        H13403.Text = IIf(IsDBNull(Rd.Item("tb2_H13403")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13403")), "0")                   '看護体制強化加算該当事業所数
        H22203.Text = IIf(IsDBNull(Rd.Item("tb2_H22203")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H22203")), "0")                   '(15)合計
        H13603.Text = IIf(IsDBNull(Rd.Item("tb2_H13603")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13603")), "0")                   '(15の2表)事業所数
        H13703.Text = IIf(IsDBNull(Rd.Item("tb2_H13703")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13703")), "0")                   '看護体制加算該当事業所数
        H22303.Text = IIf(IsDBNull(Rd.Item("tb2_H22303")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H22303")), "0")                   '(15)の2表合計
        H13903.Text = IIf(IsDBNull(Rd.Item("tb2_H13903")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13903")), "0")                   '(16の1表）合計数
        H14003.Text = IIf(IsDBNull(Rd.Item("tb2_H14003")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H14003")), "0")                   '初回加算算定
        H15203.Text = IIf(IsDBNull(Rd.Item("tb2_H15203")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H15203")), "0")                   '(18の1表)合計数
        H15503.Text = IIf(IsDBNull(Rd.Item("tb2_H15503")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H15503")), "0")                   '認知症行動・心理症状緊急対応加算該当事業所数
        H15803.Text = IIf(IsDBNull(Rd.Item("tb2_H15803")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H15803")), "0")                   '認知症行動・心理症状緊急対応加算　延べ日数
        H19203.Text = IIf(IsDBNull(Rd.Item("tb3_H19203")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H19203")), "0")                   '同行訪問支援加算該当事業所数
        H19503.Text = IIf(IsDBNull(Rd.Item("tb3_H19503")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H19503")), "0")                   '受講回数
        ' This ends the 03 block. The assignments do not depend on each other, so a failure here
        ' affects only this and later controls.
        H19803.Text = IIf(IsDBNull(Rd.Item("tb3_H19803")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H19803")), "0")                   '合計数

        ' The block suffixed 04 is the last of the four numbered blocks and follows the same
        ' column order and null rules as blocks 01 to 03.
        H09204.Text = IIf(IsDBNull(Rd.Item("tb1_H09204")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09204")), "0")                   '(09)依頼納品情報
        H09504.Text = IIf(IsDBNull(Rd.Item("tb1_H09504")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09504")), "0")                   '(11の1表)非該当
        H09804.Text = IIf(IsDBNull(Rd.Item("tb1_H09804")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09804")), "0")                   '(11の1表)人件費率該当(㎡)
        H09104.Text = IIf(IsDBNull(Rd.Item("tb1_H09104")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09104")), "0")                   '(11の2表)非該当
        H21104.Text = IIf(IsDBNull(Rd.Item("tb1_H21104")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H21104")), "0")                   '(11の2表)計
        H11204.Text = IIf(IsDBNull(Rd.Item("tb2_H11204")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11204")), "0")                   '(11)事業所数
        H09304.Text = IIf(IsDBNull(Rd.Item("tb1_H09304")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09304")), "0")                   '該当
        H09404.Text = IIf(IsDBNull(Rd.Item("tb1_H09404")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09404")), "0")                   '非該当
        H21204.Text = IIf(IsDBNull(Rd.Item("tb1_H21204")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H21204")), "0")                   '計
        H11504.Text = IIf(IsDBNull(Rd.Item("tb2_H11504")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11504")), "0")                   '介護給付総費用額（円）
        H09604.Text = IIf(IsDBNull(Rd.Item("tb1_H09604")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09604")), "0")                   '人件費該当(円)
        H09704.Text = IIf(IsDBNull(Rd.Item("tb1_H09704")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09704")), "0")                   '人件費率該当（㎡）
        H21304.Text = IIf(IsDBNull(Rd.Item("tb1_H21304")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H21304")), "0")                   '計（人件費）
        H11804.Text = IIf(IsDBNull(Rd.Item("tb2_H11804")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11804")), "0")                   '総費用額（円）
        H09904.Text = IIf(IsDBNull(Rd.Item("tb1_H09904")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09904")), "0")                   '人件費率
        H10004.Text = IIf(IsDBNull(Rd.Item("tb1_H10004")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H10004")), "0")                   '(14の1表) 決定数
        H17204.Text = IIf(IsDBNull(Rd.Item("tb3_H17204")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H17204")), "0")                   '平均点値
        H17504.Text = IIf(IsDBNull(Rd.Item("tb3_H17504")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H17504")), "0")                   '地域単価差
        H17804.Text = IIf(IsDBNull(Rd.Item("tb3_H17804")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H17804")), "0")                   '平均単価
        ' This is block 04's raw text field, where a null gives "", unlike the "0" used by every
        ' numeric field in the block.
        H01004.Text = IIf(IsDBNull(Rd.Item("tb1_H01004")) = False, Rd.Item("tb1_H01004"), "")                                                           '(01の1表)非該当
        H13204.Text = IIf(IsDBNull(Rd.Item("tb2_H13204")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13204")), "0")                   '(13の1表)事業所数
        H13504.Text = IIf(IsDBNull(Rd.Item("tb2_H13504")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13504")), "0")                   '入居時指導該当事業所数
        H13804.Text = IIf(IsDBNull(Rd.Item("tb2_H13804")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13804")), "0")                   '(13)合計
        H13104.Text = IIf(IsDBNull(Rd.Item("tb2_H13104")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13104")), "0")                   '(13の2表)非該当
        H22104.Text = IIf(IsDBNull(Rd.Item("tb2_H22104")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H22104")), "0")                   '計
        H13304.Text = IIf(IsDBNull(Rd.Item("tb2_H13304")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13304")), "0")                   '(15の1表)事業所数
        H13404.Text = IIf(IsDBNull(Rd.Item("tb2_H13404")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13404")), "0")                   '看護体制強化加算該当事業所数
        H22204.Text = IIf(IsDBNull(Rd.Item("tb2_H22204")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H22204")), "0")                   '(15)合計
        H13604.Text = IIf(IsDBNull(Rd.Item("tb2_H13604")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13604")), "0")                   '(15の2表)事業所数
        H13704.Text = IIf(IsDBNull(Rd.Item("tb2_H13704")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13704")), "0")                   '看護体制加算該当事業所数
        H22304.Text = IIf(IsDBNull(Rd.Item("tb2_H22304")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H22304")), "0")                   '(15)の2表合計
        H13904.Text = IIf(IsDBNull(Rd.Item("tb2_H13904")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H13904")), "0")                   '(16の1表）合計数
        H14004.Text = IIf(IsDBNull(Rd.Item("tb2_H14004")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H14004")), "0")                   '初回加算算定
        H15204.Text = IIf(IsDBNull(Rd.Item("tb2_H15204")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H15204")), "0")                   '(18の1表)合計数
        H15504.Text = IIf(IsDBNull(Rd.Item("tb2_H15504")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H15504")), "0")                   '認知症行動・心理症状緊急対応加算該当事業所数
        H15804.Text = IIf(IsDBNull(Rd.Item("tb2_H15804")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H15804")), "0")                   '認知症行動・心理症状緊急対応加算　延べ日数
        H19204.Text = IIf(IsDBNull(Rd.Item("tb3_H19204")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H19204")), "0")                   '同行訪問支援加算該当事業所数
        H19504.Text = IIf(IsDBNull(Rd.Item("tb3_H19504")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H19504")), "0")                   '受講回数
        ' This is the final numbered assignment. After this line, all four numbered blocks of
        ' controls reflect the current reader row.
        H19804.Text = IIf(IsDBNull(Rd.Item("tb3_H19804")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H19804")), "0")                   '合計数

        H092I.Text = IIf(IsDBNull(Rd.Item("tb1_H092I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H092I")), "0")                       '0(9)依頼納品情報
        H095I.Text = IIf(IsDBNull(Rd.Item("tb1_H095I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H095I")), "0")                       '非該当
        H098I.Text = IIf(IsDBNull(Rd.Item("tb1_H098I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H098I")), "0")                       '該当事業所（人員配置区分Ⅰ）（か所）
        H091I.Text = IIf(IsDBNull(Rd.Item("tb1_H091I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H091I")), "0")                       '0(9の2表)都道府県番号毎 依頼納品情報
        ' This tb1_ total is displayed independently of the fields it sums. The method never
        ' recomputes or checks totals, it only copies what the row holds.
        H211I.Text = IIf(IsDBNull(Rd.Item("tb1_H211I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H211I")), "0")                       '都道府県番号毎 請求件数計
        H093I.Text = IIf(IsDBNull(Rd.Item("tb1_H093I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H093I")), "0")                       '該当事業所の総介護料(円)
        H094I.Text = IIf(IsDBNull(Rd.Item("tb1_H094I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H094I")), "0")                       '非該当事業所の総介護料（円）10.17
        H212I.Text = IIf(IsDBNull(Rd.Item("tb1_H212I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H212I")), "0")                       '全事業所の総介護料（円）
        H096I.Text = IIf(IsDBNull(Rd.Item("tb1_H096I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H096I")), "0")                       '該当事業所の待遇改善加算額（円）
        H097I.Text = IIf(IsDBNull(Rd.Item("tb1_H097I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H097I")), "0")                       '非該当事業所の待遇改善加算額（円）
        H213I.Text = IIf(IsDBNull(Rd.Item("tb1_H213I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H213I")), "0")                       '全事業所の待遇改善加算額（円）
        ' Percentage columns use the same integer format, so a ratio such as 37.8 displays as "38"
        ' and 0.3 displays as "0". No percent sign or decimal point is added here.
        H099I.Text = IIf(IsDBNull(Rd.Item("tb1_H099I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H099I")), "0")                       '該当事業所の介護料収入に占める割合（％）
        H100I.Text = IIf(IsDBNull(Rd.Item("tb1_H100I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H100I")), "0")                       '非該当事業所の介護料収入に占める割合（％）
        H112I.Text = IIf(IsDBNull(Rd.Item("tb2_H112I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H112I")), "0")                       '次期総費用額①(円)
        H115I.Text = IIf(IsDBNull(Rd.Item("tb2_H115I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H115I")), "0")                       '次期総費用額②(円)
        H118I.Text = IIf(IsDBNull(Rd.Item("tb2_H118I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H118I")), "0")                       '次期総費用額①＋②（円）
        ' These tb3_ averages are rounded to whole numbers on display. For example, 1085.5 shows
        ' as "1,086", following the midpoint rounding of .NET custom numeric formatting.
        H172I.Text = IIf(IsDBNull(Rd.Item("tb3_H172I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H172I")), "0")                       '該当事業所の平均点(人員配置)
        H175I.Text = IIf(IsDBNull(Rd.Item("tb3_H175I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H175I")), "0")                       '該当事業所の地域単価差(人員配置)
        H178I.Text = IIf(IsDBNull(Rd.Item("tb3_H178I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H178I")), "0")                       '該当事業所の平均単価(人員配置)
        H135I.Text = IIf(IsDBNull(Rd.Item("tb2_H135I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H135I")), "0")                       '該当事業所数（居住継続支援加算）
        H132I.Text = IIf(IsDBNull(Rd.Item("tb2_H132I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H132I")), "0")                       '該当事業所数（２ユニット型）
        H138I.Text = IIf(IsDBNull(Rd.Item("tb2_H138I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H138I")), "0")                       '該当合計（２ユニット型）
        H131I.Text = IIf(IsDBNull(Rd.Item("tb2_H131I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H131I")), "0")                       '該当事業所数(外泊時)
        ' Day counts are formatted like any other number, so 365 shows as "365" and 1000 shows as
        ' "1,000".
        H221I.Text = IIf(IsDBNull(Rd.Item("tb2_H221I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H221I")), "0")                       '該当外泊日数(外泊時)
        H133I.Text = IIf(IsDBNull(Rd.Item("tb2_H133I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H133I")), "0")                       '該当事業所数(外部サービス)
        H134I.Text = IIf(IsDBNull(Rd.Item("tb2_H134I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H134I")), "0")                       '半数以上該当事業所数
        H222I.Text = IIf(IsDBNull(Rd.Item("tb2_H222I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H222I")), "0")                       '1/6以上該当事業所数
        H136I.Text = IIf(IsDBNull(Rd.Item("tb2_H136I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H136I")), "0")                       '該当事業所数(生活労働衛生)
        H137I.Text = IIf(IsDBNull(Rd.Item("tb2_H137I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H137I")), "0")                       '中止該当事業所数
        H223I.Text = IIf(IsDBNull(Rd.Item("tb2_H223I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H223I")), "0")                       '中止該当回数
        H139I.Text = IIf(IsDBNull(Rd.Item("tb2_H139I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H139I")), "0")                       '計（延べ）
        H140I.Text = IIf(IsDBNull(Rd.Item("tb2_H140I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H140I")), "0")                       '計（常勤換算）
        H152I.Text = IIf(IsDBNull(Rd.Item("tb2_H152I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H152I")), "0")                       '該当事業所数
        H155I.Text = IIf(IsDBNull(Rd.Item("tb2_H155I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H155I")), "0")                       '該当利用者数
        H158I.Text = IIf(IsDBNull(Rd.Item("tb2_H158I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H158I")), "0")                       '計（日数）
        ' The trailing spaces after this comment have no effect. The assignment is the same
        ' null-checked numeric pattern.
        H192I.Text = IIf(IsDBNull(Rd.Item("tb3_H192I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H192I")), "0")                       '該当事業所数     
        H195I.Text = IIf(IsDBNull(Rd.Item("tb3_H195I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H195I")), "0")                       '定期開催数
        H198I.Text = IIf(IsDBNull(Rd.Item("tb3_H198I")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb3_H198I")), "0")                       '計（累積）
        ' The "00" format pads a numeric value to at least two digits, so 7 becomes "07" and 13
        ' stays "13". A string value would pass through String.Format unchanged because only
        ' formattable values honour the pattern. A null gives the single character "0", not "00".
        TCD.Text = IIf(IsDBNull(Rd.Item("tb1_都道府県番号")) = False, String.Format("{0:00}", Rd.Item("tb1_都道府県番号")), "0")                           '都道府県番号
        ' The "000" format pads to three digits, so 5 becomes "005" and 1234 stays "1234". A null
        ' gives "0" here as well, without padding.
        HCD.Text = IIf(IsDBNull(Rd.Item("tb1_保険者番号")) = False, String.Format("{0:000}", Rd.Item("tb1_保険者番号")), "0")                             '保険者番号
        算定省令.Text = IIf(IsDBNull(Rd.Item("tb1_省令8条")) = False, Rd.Item("tb1_省令8条"), "")                                                          '算定省令

        ' Slot 0 is set to an empty string so that slots 1 to 3 line up with the tb1_, tb2_ and
        ' tb3_ prefixes.
        gupdchk(0) = ""                                                                         '更新チェック用
        ' Unlike the display fields, the update-check values are stored without an IsDBNull test.
        ' Whatever Rd.Item returns for each column is assigned into the array.
        gupdchk(1) = Rd.Item("tb1_UPDCHK")                                                      '更新チェック用
        gupdchk(2) = Rd.Item("tb2_UPDCHK")                                                      '更新チェック用
        gupdchk(3) = Rd.Item("tb3_UPDCHK")                                                      '更新チェック用
        ' The array is placed in session only after all controls are set, so if any earlier column
        ' read throws, the "UpdChk" entry from a previous call is left as it was.
        Session.Item("UpdChk") = gupdchk
        ' Every normal path ends here, so the result is always True. Failures show up only as
        ' exceptions thrown by the column reads above, never as a False return.
        Return True
    End Function

End Class
