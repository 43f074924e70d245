Imports CHKIB.COMMON
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Runtime.CompilerServices
Imports System.Web.UI.WebControls

Partial Public Class 基021F1画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Copies one joined row into the page's controls. Each column is read by a name whose tb1_,
    ''' tb2_ or tb3_ prefix gives its source table. Rd must already be on a row (Read returned
    ''' True), or every indexer call throws. A column name missing from the result set throws
    ''' IndexOutOfRangeException, so the query's column aliases and this method must change
    ''' together. Nothing is caught here: the only value returned is True, and any failure comes out
    ''' as an exception.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        ' IIf is an ordinary function, so both branches are evaluated. Rd is read and
        ' String.Format runs even for a null column; the null test only picks which result is
        ' kept. A null amount shows as "0", the same as a stored zero. The pattern rounds to a
        ' whole number and groups by three with the current culture's separator, e.g. 1234567
        ' gives "1,234,567", 1234.6 gives "1,235" and -500 gives "-500". Values longer than the
        ' pattern still show every digit, e.g. 12345678901 gives "12,345,678,901".
        H01301.Text = IIf(IsDBNull(Rd("tb1_H01301")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01301")), "0")
        ' Each line reads its column through the reader twice, once for the null test and once
        ' inside a branch. Both reads must spell the column the same way. Because each line stands
        ' alone, the order of the lines does not change what the page shows.
        H01401.Text = IIf(IsDBNull(Rd("tb1_H01401")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01401")), "0")
        ' For a null column the discarded branch formats DBNull.Value. DBNull is not IFormattable,
        ' so String.Format falls back to its ToString, which is an empty string. No exception is
        ' raised before IIf keeps "0".
        H01501.Text = IIf(IsDBNull(Rd("tb1_H01501")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01501")), "0")
        ' The pattern applies only to numeric values. If the query returns this column as text,
        ' String.Format ignores the pattern and shows the string as stored, so "1234567" keeps no
        ' separators.
        H01601.Text = IIf(IsDBNull(Rd("tb1_H01601")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01601")), "0")
        ' IIf returns Object, so here and on every other line the result reaches Text by implicit
        ' conversion. That needs Option Strict Off for this file or its project.
        H01101.Text = IIf(IsDBNull(Rd("tb1_H01101")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01101")), "0")
        ' A negative amount keeps its minus sign ahead of the first group, e.g. -1234567 gives
        ' "-1,234,567".
        H01201.Text = IIf(IsDBNull(Rd("tb1_H01201")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01201")), "0")
        ' Rounding happens only in the displayed text. For example, 0.4 shows as "0", the same
        ' text as a null or a stored zero, so the page cannot tell these three apart.
        H01701.Text = IIf(IsDBNull(Rd("tb1_H01701")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01701")), "0")
        H01801.Text = IIf(IsDBNull(Rd("tb1_H01801")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01801")), "0")
        H01901.Text = IIf(IsDBNull(Rd("tb1_H01901")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01901")), "0")
        H02001.Text = IIf(IsDBNull(Rd("tb1_H02001")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H02001")), "0")
        ' "###,##0" is shorter but gives the same output as the longer pattern. One separator
        ' between digit placeholders turns on grouping for the whole integer part, so 1234567
        ' still gives "1,234,567".
        H02201.Text = IIf(IsDBNull(Rd("tb1_H02201")) = False, String.Format("{0:###,##0}", Rd("tb1_H02201")), "0")
        ' The source switches to tb2 here while the control numbers keep counting up. H022 comes
        ' from tb1 and H023 from tb2, so a control's number does not tell which table feeds it.
        H02301.Text = IIf(IsDBNull(Rd("tb2_H02301")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02301")), "0")
        H02401.Text = IIf(IsDBNull(Rd("tb2_H02401")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02401")), "0")
        H02501.Text = IIf(IsDBNull(Rd("tb2_H02501")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02501")), "0")
        H02601.Text = IIf(IsDBNull(Rd("tb2_H02601")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02601")), "0")
        ' These four come from tb3. If a tb3 column arrives as null it shows as "0" without
        ' failing. The tb3 update stamp read after all the display values has no such null test.
        H09301.Text = IIf(IsDBNull(Rd("tb3_H09301")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09301")), "0")
        H09401.Text = IIf(IsDBNull(Rd("tb3_H09401")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09401")), "0")
        H09501.Text = IIf(IsDBNull(Rd("tb3_H09501")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09501")), "0")
        H09601.Text = IIf(IsDBNull(Rd("tb3_H09601")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09601")), "0")
        ' This column is assigned as it is, not formatted as an amount. IIf returns Object and the
        ' value is converted to text implicitly. A null shows as blank rather than "0". The same
        ' rule applies at the matching line of each numbered block.
        H01001.Text = IIf(IsDBNull(Rd("tb1_H01001")) = False, Rd("tb1_H01001"), "")
        ' After the unformatted text field, the numbering jumps to H053 and the source goes back
        ' to tb2.
        H05301.Text = IIf(IsDBNull(Rd("tb2_H05301")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05301")), "0")
        ' The control receives only the rounded, grouped string. Reading Text back later gives
        ' e.g. "1,235" for a stored 1234.6, not the original number.
        H05401.Text = IIf(IsDBNull(Rd("tb2_H05401")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05401")), "0")
        H05501.Text = IIf(IsDBNull(Rd("tb2_H05501")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05501")), "0")
        H05601.Text = IIf(IsDBNull(Rd("tb2_H05601")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05601")), "0")
        ' "{0:0}" rounds to a whole number with no separators, so 1234 shows as "1234", not
        ' "1,234".
        H04101.Text = IIf(IsDBNull(Rd("tb1_H04101")) = False, String.Format("{0:0}", Rd("tb1_H04101")), "0")
        ' H063 to H066 are set before H057 to H060 even though their numbers are higher. This
        ' order repeats in every numbered block and affects only how the lines read.
        H06301.Text = IIf(IsDBNull(Rd("tb2_H06301")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06301")), "0")
        H06401.Text = IIf(IsDBNull(Rd("tb2_H06401")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06401")), "0")
        H06501.Text = IIf(IsDBNull(Rd("tb2_H06501")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06501")), "0")
        H06601.Text = IIf(IsDBNull(Rd("tb2_H06601")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06601")), "0")
        H05701.Text = IIf(IsDBNull(Rd("tb2_H05701")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05701")), "0")
        H05801.Text = IIf(IsDBNull(Rd("tb2_H05801")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05801")), "0")
        H05901.Text = IIf(IsDBNull(Rd("tb2_H05901")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05901")), "0")
        H06001.Text = IIf(IsDBNull(Rd("tb2_H06001")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06001")), "0")
        ' These four tb3 amounts close each numbered block.
        H11301.Text = IIf(IsDBNull(Rd("tb3_H11301")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11301")), "0")
        H11401.Text = IIf(IsDBNull(Rd("tb3_H11401")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11401")), "0")
        H11501.Text = IIf(IsDBNull(Rd("tb3_H11501")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11501")), "0")
        H11601.Text = IIf(IsDBNull(Rd("tb3_H11601")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11601")), "0")

        ' Each numbered block (suffix 01 to 04) repeats the same columns in the same order, and
        ' only the two-digit suffix changes. A new column has to go into all four blocks and into
        ' the query.
        H01302.Text = IIf(IsDBNull(Rd("tb1_H01302")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01302")), "0")
        ' Each line in this block carries the 02 suffix three times, once on the control and once
        ' on each column reference. Changing only the control name when copying a line from block
        ' 01 would show block 01's value in a block 02 control.
        H01402.Text = IIf(IsDBNull(Rd("tb1_H01402")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01402")), "0")
        H01502.Text = IIf(IsDBNull(Rd("tb1_H01502")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01502")), "0")
        H01602.Text = IIf(IsDBNull(Rd("tb1_H01602")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01602")), "0")
        H01102.Text = IIf(IsDBNull(Rd("tb1_H01102")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01102")), "0")
        H01202.Text = IIf(IsDBNull(Rd("tb1_H01202")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01202")), "0")
        H01702.Text = IIf(IsDBNull(Rd("tb1_H01702")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01702")), "0")
        H01802.Text = IIf(IsDBNull(Rd("tb1_H01802")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01802")), "0")
        H01902.Text = IIf(IsDBNull(Rd("tb1_H01902")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01902")), "0")
        H02002.Text = IIf(IsDBNull(Rd("tb1_H02002")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H02002")), "0")
        H02202.Text = IIf(IsDBNull(Rd("tb1_H02202")) = False, String.Format("{0:###,##0}", Rd("tb1_H02202")), "0")
        H02302.Text = IIf(IsDBNull(Rd("tb2_H02302")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02302")), "0")
        H02402.Text = IIf(IsDBNull(Rd("tb2_H02402")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02402")), "0")
        H02502.Text = IIf(IsDBNull(Rd("tb2_H02502")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02502")), "0")
        H02602.Text = IIf(IsDBNull(Rd("tb2_H02602")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02602")), "0")
        H09302.Text = IIf(IsDBNull(Rd("tb3_H09302")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09302")), "0")
        H09402.Text = IIf(IsDBNull(Rd("tb3_H09402")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09402")), "0")
        H09502.Text = IIf(IsDBNull(Rd("tb3_H09502")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09502")), "0")
        H09602.Text = IIf(IsDBNull(Rd("tb3_H09602")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09602")), "0")
        H01002.Text = IIf(IsDBNull(Rd("tb1_H01002")) = False, Rd("tb1_H01002"), "")
        H05302.Text = IIf(IsDBNull(Rd("tb2_H05302")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05302")), "0")
        H05402.Text = IIf(IsDBNull(Rd("tb2_H05402")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05402")), "0")
        H05502.Text = IIf(IsDBNull(Rd("tb2_H05502")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05502")), "0")
        H05602.Text = IIf(IsDBNull(Rd("tb2_H05602")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05602")), "0")
        ' A null here shows as "0" like the amounts do, so a missing H041 value and a stored zero
        ' look the same on the page.
        H04102.Text = IIf(IsDBNull(Rd("tb1_H04102")) = False, String.Format("{0:0}", Rd("tb1_H04102")), "0")
        H06302.Text = IIf(IsDBNull(Rd("tb2_H06302")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06302")), "0")
        H06402.Text = IIf(IsDBNull(Rd("tb2_H06402")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06402")), "0")
        H06502.Text = IIf(IsDBNull(Rd("tb2_H06502")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06502")), "0")
        H06602.Text = IIf(IsDBNull(Rd("tb2_H06602")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06602")), "0")
        H05702.Text = IIf(IsDBNull(Rd("tb2_H05702")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05702")), "0")
        H05802.Text = IIf(IsDBNull(Rd("tb2_H05802")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05802")), "0")
        H05902.Text = IIf(IsDBNull(Rd("tb2_H05902")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05902")), "0")
        H06002.Text = IIf(IsDBNull(Rd("tb2_H06002")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06002")), "0")
        H11302.Text = IIf(IsDBNull(Rd("tb3_H11302")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11302")), "0")
        H11402.Text = IIf(IsDBNull(Rd("tb3_H11402")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11402")), "0")
        H11502.Text = IIf(IsDBNull(Rd("tb3_H11502")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11502")), "0")
        H11602.Text = IIf(IsDBNull(Rd("tb3_H11602")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11602")), "0")

        ' Block 03 mirrors block 01 line for line, with 03 in place of the suffix on the control
        ' and on both column references.
        H01303.Text = IIf(IsDBNull(Rd("tb1_H01303")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01303")), "0")
        H01403.Text = IIf(IsDBNull(Rd("tb1_H01403")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01403")), "0")
        H01503.Text = IIf(IsDBNull(Rd("tb1_H01503")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01503")), "0")
        H01603.Text = IIf(IsDBNull(Rd("tb1_H01603")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01603")), "0")
        H01103.Text = IIf(IsDBNull(Rd("tb1_H01103")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01103")), "0")
        H01203.Text = IIf(IsDBNull(Rd("tb1_H01203")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01203")), "0")
        H01703.Text = IIf(IsDBNull(Rd("tb1_H01703")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01703")), "0")
        H01803.Text = IIf(IsDBNull(Rd("tb1_H01803")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01803")), "0")
        H01903.Text = IIf(IsDBNull(Rd("tb1_H01903")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01903")), "0")
        H02003.Text = IIf(IsDBNull(Rd("tb1_H02003")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H02003")), "0")
        H02203.Text = IIf(IsDBNull(Rd("tb1_H02203")) = False, String.Format("{0:###,##0}", Rd("tb1_H02203")), "0")
        H02303.Text = IIf(IsDBNull(Rd("tb2_H02303")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02303")), "0")
        H02403.Text = IIf(IsDBNull(Rd("tb2_H02403")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02403")), "0")
        H02503.Text = IIf(IsDBNull(Rd("tb2_H02503")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02503")), "0")
        H02603.Text = IIf(IsDBNull(Rd("tb2_H02603")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02603")), "0")
        H09303.Text = IIf(IsDBNull(Rd("tb3_H09303")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09303")), "0")
        H09403.Text = IIf(IsDBNull(Rd("tb3_H09403")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09403")), "0")
        H09503.Text = IIf(IsDBNull(Rd("tb3_H09503")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09503")), "0")
        H09603.Text = IIf(IsDBNull(Rd("tb3_H09603")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09603")), "0")
        ' No pattern is applied on this line, so whatever type the column has, its default text
        ' form is what appears.
        H01003.Text = IIf(IsDBNull(Rd("tb1_H01003")) = False, Rd("tb1_H01003"), "")
        H05303.Text = IIf(IsDBNull(Rd("tb2_H05303")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05303")), "0")
        H05403.Text = IIf(IsDBNull(Rd("tb2_H05403")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05403")), "0")
        H05503.Text = IIf(IsDBNull(Rd("tb2_H05503")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05503")), "0")
        H05603.Text = IIf(IsDBNull(Rd("tb2_H05603")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05603")), "0")
        H04103.Text = IIf(IsDBNull(Rd("tb1_H04103")) = False, String.Format("{0:0}", Rd("tb1_H04103")), "0")
        H06303.Text = IIf(IsDBNull(Rd("tb2_H06303")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06303")), "0")
        H06403.Text = IIf(IsDBNull(Rd("tb2_H06403")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06403")), "0")
        H06503.Text = IIf(IsDBNull(Rd("tb2_H06503")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06503")), "0")
        H06603.Text = IIf(IsDBNull(Rd("tb2_H06603")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06603")), "0")
        H05703.Text = IIf(IsDBNull(Rd("tb2_H05703")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05703")), "0")
        H05803.Text = IIf(IsDBNull(Rd("tb2_H05803")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05803")), "0")
        H05903.Text = IIf(IsDBNull(Rd("tb2_H05903")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05903")), "0")
        H06003.Text = IIf(IsDBNull(Rd("tb2_H06003")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06003")), "0")
        H11303.Text = IIf(IsDBNull(Rd("tb3_H11303")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11303")), "0")
        H11403.Text = IIf(IsDBNull(Rd("tb3_H11403")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11403")), "0")
        H11503.Text = IIf(IsDBNull(Rd("tb3_H11503")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11503")), "0")
        H11603.Text = IIf(IsDBNull(Rd("tb3_H11603")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11603")), "0")

        ' Block 04 is the last numbered block. Every control named here must exist on the page, so
        ' a further block would need new controls as well as new query columns before this file
        ' compiles.
        H01304.Text = IIf(IsDBNull(Rd("tb1_H01304")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01304")), "0")
        H01404.Text = IIf(IsDBNull(Rd("tb1_H01404")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01404")), "0")
        H01504.Text = IIf(IsDBNull(Rd("tb1_H01504")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01504")), "0")
        H01604.Text = IIf(IsDBNull(Rd("tb1_H01604")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01604")), "0")
        H01104.Text = IIf(IsDBNull(Rd("tb1_H01104")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01104")), "0")
        H01204.Text = IIf(IsDBNull(Rd("tb1_H01204")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01204")), "0")
        H01704.Text = IIf(IsDBNull(Rd("tb1_H01704")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01704")), "0")
        H01804.Text = IIf(IsDBNull(Rd("tb1_H01804")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01804")), "0")
        H01904.Text = IIf(IsDBNull(Rd("tb1_H01904")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01904")), "0")
        H02004.Text = IIf(IsDBNull(Rd("tb1_H02004")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H02004")), "0")
        H02204.Text = IIf(IsDBNull(Rd("tb1_H02204")) = False, String.Format("{0:###,##0}", Rd("tb1_H02204")), "0")
        H02304.Text = IIf(IsDBNull(Rd("tb2_H02304")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02304")), "0")
        H02404.Text = IIf(IsDBNull(Rd("tb2_H02404")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02404")), "0")
        H02504.Text = IIf(IsDBNull(Rd("tb2_H02504")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02504")), "0")
        H02604.Text = IIf(IsDBNull(Rd("tb2_H02604")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02604")), "0")
        H09304.Text = IIf(IsDBNull(Rd("tb3_H09304")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09304")), "0")
        H09404.Text = IIf(IsDBNull(Rd("tb3_H09404")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09404")), "0")
        H09504.Text = IIf(IsDBNull(Rd("tb3_H09504")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09504")), "0")
        H09604.Text = IIf(IsDBNull(Rd("tb3_H09604")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09604")), "0")
        H01004.Text = IIf(IsDBNull(Rd("tb1_H01004")) = False, Rd("tb1_H01004"), "")
        H05304.Text = IIf(IsDBNull(Rd("tb2_H05304")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05304")), "0")
        H05404.Text = IIf(IsDBNull(Rd("tb2_H05404")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05404")), "0")
        H05504.Text = IIf(IsDBNull(Rd("tb2_H05504")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05504")), "0")
        H05604.Text = IIf(IsDBNull(Rd("tb2_H05604")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05604")), "0")
        H04104.Text = IIf(IsDBNull(Rd("tb1_H04104")) = False, String.Format("{0:0}", Rd("tb1_H04104")), "0")
        H06304.Text = IIf(IsDBNull(Rd("tb2_H06304")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06304")), "0")
        H06404.Text = IIf(IsDBNull(Rd("tb2_H06404")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06404")), "0")
        H06504.Text = IIf(IsDBNull(Rd("tb2_H06504")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06504")), "0")
        H06604.Text = IIf(IsDBNull(Rd("tb2_H06604")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06604")), "0")
        H05704.Text = IIf(IsDBNull(Rd("tb2_H05704")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05704")), "0")
        H05804.Text = IIf(IsDBNull(Rd("tb2_H05804")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05804")), "0")
        H05904.Text = IIf(IsDBNull(Rd("tb2_H05904")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05904")), "0")
        H06004.Text = IIf(IsDBNull(Rd("tb2_H06004")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06004")), "0")
        H11304.Text = IIf(IsDBNull(Rd("tb3_H11304")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11304")), "0")
        H11404.Text = IIf(IsDBNull(Rd("tb3_H11404")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11404")), "0")
        H11504.Text = IIf(IsDBNull(Rd("tb3_H11504")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11504")), "0")
        H11604.Text = IIf(IsDBNull(Rd("tb3_H11604")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11604")), "0")

        ' The I-suffixed block holds a different set. It has no H010 text field and no H041 count,
        ' and some tb2 columns sit among the tb1 ones. It cannot be built by copying a numbered
        ' block.
        H013I.Text = IIf(IsDBNull(Rd("tb1_H013I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H013I")), "0")
        ' The I-suffixed column names have three digits before the I, so they cannot be made by
        ' swapping a suffix. tb1_H01301 pairs with tb1_H013I, not tb1_H0130I.
        H014I.Text = IIf(IsDBNull(Rd("tb1_H014I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H014I")), "0")
        H015I.Text = IIf(IsDBNull(Rd("tb1_H015I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H015I")), "0")
        H016I.Text = IIf(IsDBNull(Rd("tb1_H016I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H016I")), "0")
        H011I.Text = IIf(IsDBNull(Rd("tb1_H011I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H011I")), "0")
        H012I.Text = IIf(IsDBNull(Rd("tb1_H012I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H012I")), "0")
        ' H024I and H025I come from tb2 and are set before H017I. In the numbered blocks, H024 and
        ' H025 follow H023, so lines at the same position in different blocks do not match.
        H024I.Text = IIf(IsDBNull(Rd("tb2_H024I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H024I")), "0")
        H025I.Text = IIf(IsDBNull(Rd("tb2_H025I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H025I")), "0")
        H017I.Text = IIf(IsDBNull(Rd("tb1_H017I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H017I")), "0")
        H018I.Text = IIf(IsDBNull(Rd("tb1_H018I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H018I")), "0")
        H019I.Text = IIf(IsDBNull(Rd("tb1_H019I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H019I")), "0")
        H020I.Text = IIf(IsDBNull(Rd("tb1_H020I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H020I")), "0")
        ' The grouping here matches the other amounts, as on the numbered H022 lines.
        H022I.Text = IIf(IsDBNull(Rd("tb1_H022I")) = False, String.Format("{0:###,##0}", Rd("tb1_H022I")), "0")
        ' H023I follows H022I here, while its numbered partners H024 and H025 already appeared
        ' above.
        H023I.Text = IIf(IsDBNull(Rd("tb2_H023I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H023I")), "0")
        H026I.Text = IIf(IsDBNull(Rd("tb2_H026I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H026I")), "0")
        H093I.Text = IIf(IsDBNull(Rd("tb3_H093I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H093I")), "0")
        H094I.Text = IIf(IsDBNull(Rd("tb3_H094I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H094I")), "0")
        H095I.Text = IIf(IsDBNull(Rd("tb3_H095I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H095I")), "0")
        H096I.Text = IIf(IsDBNull(Rd("tb3_H096I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H096I")), "0")
        ' H053I to H056I follow the tb3 amounts directly, since this block has no text field
        ' between them.
        H053I.Text = IIf(IsDBNull(Rd("tb2_H053I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H053I")), "0")
        H054I.Text = IIf(IsDBNull(Rd("tb2_H054I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H054I")), "0")
        H055I.Text = IIf(IsDBNull(Rd("tb2_H055I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H055I")), "0")
        H056I.Text = IIf(IsDBNull(Rd("tb2_H056I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H056I")), "0")
        H057I.Text = IIf(IsDBNull(Rd("tb2_H057I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H057I")), "0")
        H058I.Text = IIf(IsDBNull(Rd("tb2_H058I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H058I")), "0")
        H059I.Text = IIf(IsDBNull(Rd("tb2_H059I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H059I")), "0")
        H060I.Text = IIf(IsDBNull(Rd("tb2_H060I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H060I")), "0")
        ' H063I to H066I come after H057I to H060I here, the reverse of the numbered blocks. The
        ' output does not depend on which order is used.
        H063I.Text = IIf(IsDBNull(Rd("tb2_H063I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H063I")), "0")
        H064I.Text = IIf(IsDBNull(Rd("tb2_H064I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H064I")), "0")
        H065I.Text = IIf(IsDBNull(Rd("tb2_H065I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H065I")), "0")
        H066I.Text = IIf(IsDBNull(Rd("tb2_H066I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H066I")), "0")
        H113I.Text = IIf(IsDBNull(Rd("tb3_H113I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H113I")), "0")
        H114I.Text = IIf(IsDBNull(Rd("tb3_H114I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H114I")), "0")
        H115I.Text = IIf(IsDBNull(Rd("tb3_H115I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H115I")), "0")
        ' After this line the two code fields are padded only when the reader returns a number. A
        ' text column ignores "00" and "000" and shows as stored, and a longer value such as 123
        ' under "00" is shown in full.
        H116I.Text = IIf(IsDBNull(Rd("tb3_H116I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H116I")), "0")

        ' Padded with zeros to two digits, e.g. 7 gives "07". A null shows as the single character
        ' "0", not "00".
        TCD.Text = IIf(IsDBNull(Rd("tb1_都道府県番号")) = False, String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' Padded with zeros to three digits, e.g. 5 gives "005". The line after this one copies
        ' its text column unformatted and shows a null as blank.
        HCD.Text = IIf(IsDBNull(Rd("tb1_保険者番号")) = False, String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        算定省令.Text = IIf(IsDBNull(Rd("tb1_省令8条")) = False, Rd("tb1_省令8条"), "")
        ' Element 0 holds no table stamp. Elements 1 to 3 hold the UPDCHK values of tb1, tb2 and
        ' tb3, in that order.
        gupdchk(0) = ""
        ' The three stamps are read without the IsDBNull test used for every display value above.
        ' A null UPDCHK therefore reaches the array as DBNull.Value, and what happens next depends
        ' on gupdchk's element type. A missing UPDCHK column throws here, and Session("UpdChk")
        ' then keeps whatever it held before.
        gupdchk(1) = Rd("tb1_UPDCHK")
        gupdchk(2) = Rd("tb2_UPDCHK")
        ' gupdchk must already have room for index 3 before this method runs, because nothing here
        ' resizes it.
        gupdchk(3) = Rd("tb3_UPDCHK")
        ' This runs only after all four elements are set. An exception on any earlier line skips
        ' this assignment for this call.
        Session("UpdChk") = gupdchk

        ' The method never calls Read or Close, so the reader stays on the same row and remains
        ' the caller's to advance or close. If any earlier line throws, controls set before it
        ' already show this row while later ones keep their previous text.
        Return True

    End Function


End Class
