Option Explicit On

Imports System.Data.Odbc
Imports LANRITRA.COM01
Imports LANRITRA.ComValue
Imports LANRITRA.ComFunction

Partial Public Class 基024F1画
    Inherits System.Web.UI.Page

#Region "画面設定"
    ''' <summary>
    ''' Fills the page's display controls from the current row of an ODBC reader, then records three
    ''' update-check markers in session state. The caller must already have moved the reader onto a
    ''' row; this method never calls Read, reads every column by name, and leaves the reader open.
    ''' Numeric columns get thousand separators and show "0" for a null, while text columns show an
    ''' empty string for a null. Detail rows use the suffixes 01 to 04 and totals use I, and every
    ''' value comes from a column prefixed tb1_, tb2_ or tb3_. Only after all controls are set are
    ''' the tbn_UPDCHK values placed at index n of gupdchk and the array stored under the session
    ''' key "UpdChk".
    ''' </summary>
    Private Function Gamen_Set(Rd As OdbcDataReader) As Boolean

        ' IIf is a function, so both branches are evaluated before the IsDBNull test picks one.
        ' String.Format therefore runs even on DBNull, and only its result is thrown away. Do not
        ' put a call that fails on DBNull into the true branch and expect the test to guard it.
        H01301.Text = IIf(IsDBNull(Rd("tb1_H01301")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01301")), "0")
        ' Every amount field has this shape. The pattern ends in a 0 placeholder, so a stored zero
        ' also prints "0", and on screen a zero looks the same as a null. Only the text columns,
        ' which fall back to "", keep the two apart.
        H01401.Text = IIf(IsDBNull(Rd("tb1_H01401")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01401")), "0")
        ' The pattern has no decimal point, so any fraction is rounded to a whole number before
        ' grouping: 1234.4 gives "1,234" and 1234.6 gives "1,235". A negative value keeps its sign
        ' in front, so -1234567 gives "-1,234,567".
        H01501.Text = IIf(IsDBNull(Rd("tb1_H01501")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01501")), "0")
        ' String.Format is called without a format provider, so the group separator comes from the
        ' current thread culture. The comma in the pattern only marks where groups go. Under a
        ' culture whose group separator is a dot, 1234567 would appear as "1.234.567".
        H01601.Text = IIf(IsDBNull(Rd("tb1_H01601")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01601")), "0")
        ' If a column name is not in the reader's result set, the indexer throws
        ' IndexOutOfRangeException and the method stops at that line. Controls assigned above it
        ' keep their new text and controls below it keep what they held before, so the screen can
        ' show part of the new row next to older values.
        H01701.Text = IIf(IsDBNull(Rd("tb1_H01701")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01701")), "0")
        ' Each column is fetched twice, once for the null test and once for formatting, and
        ' columns are read in an order unrelated to the select list. Both need a reader that
        ' allows free access to the current row's columns, which a reader opened with sequential
        ' access does not allow.
        H01801.Text = IIf(IsDBNull(Rd("tb1_H01801")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01801")), "0")
        ' The value reaches String.Format boxed as Object, so the pattern applies only when the
        ' driver returns the column as a numeric type. A column returned as text would be placed
        ' on screen exactly as stored, with no separators.
        H01901.Text = IIf(IsDBNull(Rd("tb1_H01901")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01901")), "0")
        ' H020 closes the eight-column block H013 to H020. Rows 02, 03 and 04 and the totals H013I
        ' to H020I repeat these eight in the same order, so a column added here must also be added
        ' in each of those places.
        H02001.Text = IIf(IsDBNull(Rd("tb1_H02001")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H02001")), "0")
        ' The H011 and H012 fields follow the H013 to H020 block here. The same order is repeated
        ' in every row below, so keep the rows in step when adding a column.
        H01101.Text = IIf(IsDBNull(Rd("tb1_H01101")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01101")), "0")
        ' Assigning the Object from IIf straight to Text depends on implicit narrowing from Object
        ' to String. That conversion is only permitted with Option Strict off, so turning it on
        ' would stop every line in this method from compiling.
        H01201.Text = IIf(IsDBNull(Rd("tb1_H01201")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01201")), "0")
        ' The shorter pattern produces the same output as "#,###,###,##0". The number of # signs
        ' does not limit or pad the digits, because grouping repeats. For example, 1234567 still
        ' gives "1,234,567".
        H02201.Text = IIf(IsDBNull(Rd("tb1_H02201")) = False, String.Format("{0:###,##0}", Rd("tb1_H02201")), "0")
        ' From here to H02601 the columns come from the tb2_ set, while H02201 above read tb1_.
        ' The prefix tells which column set a field belongs to, and the marker for that set is
        ' saved at the same index of gupdchk, here index 2.
        H02301.Text = IIf(IsDBNull(Rd("tb2_H02301")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02301")), "0")
        H02401.Text = IIf(IsDBNull(Rd("tb2_H02401")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02401")), "0")
        ' A value under four digits prints without a comma: 999 gives "999" and 1000 gives
        ' "1,000".
        H02501.Text = IIf(IsDBNull(Rd("tb2_H02501")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02501")), "0")
        H02601.Text = IIf(IsDBNull(Rd("tb2_H02601")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02601")), "0")
        ' H037 to H040, and then H093 to H096, read the tb3_ columns. Their set's marker goes to
        ' index 3 of gupdchk.
        H03701.Text = IIf(IsDBNull(Rd("tb3_H03701")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H03701")), "0")
        H03801.Text = IIf(IsDBNull(Rd("tb3_H03801")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H03801")), "0")
        ' Grouping keeps repeating past the groups written in the pattern. For example,
        ' 12345678901 gives "12,345,678,901", and the digits are neither cut nor padded.
        H03901.Text = IIf(IsDBNull(Rd("tb3_H03901")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H03901")), "0")
        H04001.Text = IIf(IsDBNull(Rd("tb3_H04001")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H04001")), "0")
        ' H093 to H096 follow H040 directly, in this row, in rows 02 to 04 and in the totals, so
        ' keep this order in every block.
        H09301.Text = IIf(IsDBNull(Rd("tb3_H09301")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09301")), "0")
        H09401.Text = IIf(IsDBNull(Rd("tb3_H09401")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09401")), "0")
        H09501.Text = IIf(IsDBNull(Rd("tb3_H09501")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09501")), "0")
        H09601.Text = IIf(IsDBNull(Rd("tb3_H09601")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09601")), "0")
        ' This text column is assigned without a format, and the Object returned by IIf is
        ' converted to String. A null becomes an empty field here, not "0".
        H01001.Text = IIf(IsDBNull(Rd("tb1_H01001")) = False, Rd("tb1_H01001"), "")

        ' After the text field the row continues with H053 to H060 from tb2_. The order of lines
        ' within a row does not change the output, because each line reads only from the reader
        ' and never from a control set earlier.
        H05301.Text = IIf(IsDBNull(Rd("tb2_H05301")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05301")), "0")
        H05401.Text = IIf(IsDBNull(Rd("tb2_H05401")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05401")), "0")
        H05501.Text = IIf(IsDBNull(Rd("tb2_H05501")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05501")), "0")
        H05601.Text = IIf(IsDBNull(Rd("tb2_H05601")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05601")), "0")
        H05701.Text = IIf(IsDBNull(Rd("tb2_H05701")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05701")), "0")
        H05801.Text = IIf(IsDBNull(Rd("tb2_H05801")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05801")), "0")
        H05901.Text = IIf(IsDBNull(Rd("tb2_H05901")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05901")), "0")
        ' H06001 ends the H053 to H060 run. The unformatted H041 field comes next, and its
        ' position inside the row is the same in all four rows.
        H06001.Text = IIf(IsDBNull(Rd("tb2_H06001")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06001")), "0")
        ' The "0" pattern has no grouping and shows no decimals. For example, 1234 gives "1234"
        ' and 2.6 rounds to "3". Unlike its neighbours, this field never shows a comma.
        H04101.Text = IIf(IsDBNull(Rd("tb1_H04101")) = False, String.Format("{0:0}", Rd("tb1_H04101")), "0")
        ' H063 to H066 come from tb2_ again, right after the tb1_ field H041. The prefix changes
        ' from one line to the next here, so it has to be copied exactly when lines are
        ' duplicated.
        H06301.Text = IIf(IsDBNull(Rd("tb2_H06301")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06301")), "0")
        H06401.Text = IIf(IsDBNull(Rd("tb2_H06401")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06401")), "0")
        H06501.Text = IIf(IsDBNull(Rd("tb2_H06501")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06501")), "0")
        ' Small negative values print with no separator, so -5 gives "-5". Nothing in this method
        ' limits the sign or range of any amount.
        H06601.Text = IIf(IsDBNull(Rd("tb2_H06601")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06601")), "0")

        ' H077 to H080 read the tb3_ columns, the same set as the H037 and H093 groups above.
        H07701.Text = IIf(IsDBNull(Rd("tb3_H07701")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H07701")), "0")
        H07801.Text = IIf(IsDBNull(Rd("tb3_H07801")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H07801")), "0")
        H07901.Text = IIf(IsDBNull(Rd("tb3_H07901")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H07901")), "0")
        H08001.Text = IIf(IsDBNull(Rd("tb3_H08001")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H08001")), "0")
        ' H113 to H116 close each detail row. The blank line after this group marks where the next
        ' suffix begins.
        H11301.Text = IIf(IsDBNull(Rd("tb3_H11301")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11301")), "0")
        H11401.Text = IIf(IsDBNull(Rd("tb3_H11401")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11401")), "0")
        H11501.Text = IIf(IsDBNull(Rd("tb3_H11501")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11501")), "0")
        H11601.Text = IIf(IsDBNull(Rd("tb3_H11601")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11601")), "0")

        ' Row 2 repeats row 1 with suffix 02. Each control reads the column with the matching
        ' suffix, so a copied line must have both its control name and its column name changed.
        H01302.Text = IIf(IsDBNull(Rd("tb1_H01302")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01302")), "0")
        ' Every row 2 column keeps the tb prefix of its row 1 counterpart. For example, H01302
        ' reads tb1_ like H01301, and H05302 reads tb2_ like H05301.
        H01402.Text = IIf(IsDBNull(Rd("tb1_H01402")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01402")), "0")
        H01502.Text = IIf(IsDBNull(Rd("tb1_H01502")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01502")), "0")
        H01602.Text = IIf(IsDBNull(Rd("tb1_H01602")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01602")), "0")
        H01702.Text = IIf(IsDBNull(Rd("tb1_H01702")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01702")), "0")
        H01802.Text = IIf(IsDBNull(Rd("tb1_H01802")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01802")), "0")
        H01902.Text = IIf(IsDBNull(Rd("tb1_H01902")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01902")), "0")
        H02002.Text = IIf(IsDBNull(Rd("tb1_H02002")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H02002")), "0")
        H01102.Text = IIf(IsDBNull(Rd("tb1_H01102")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01102")), "0")
        H01202.Text = IIf(IsDBNull(Rd("tb1_H01202")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01202")), "0")
        ' H022 keeps its shorter pattern here as well, as it does in every row and in H022I.
        H02202.Text = IIf(IsDBNull(Rd("tb1_H02202")) = False, String.Format("{0:###,##0}", Rd("tb1_H02202")), "0")
        ' H023 to H026 of row 2 switch to tb2_, at the same point where row 1 switches.
        H02302.Text = IIf(IsDBNull(Rd("tb2_H02302")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02302")), "0")
        H02402.Text = IIf(IsDBNull(Rd("tb2_H02402")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02402")), "0")
        H02502.Text = IIf(IsDBNull(Rd("tb2_H02502")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02502")), "0")
        H02602.Text = IIf(IsDBNull(Rd("tb2_H02602")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02602")), "0")
        ' The tb3_ block of row 2 starts here with H03702 and runs through H09602.
        H03702.Text = IIf(IsDBNull(Rd("tb3_H03702")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H03702")), "0")
        H03802.Text = IIf(IsDBNull(Rd("tb3_H03802")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H03802")), "0")
        H03902.Text = IIf(IsDBNull(Rd("tb3_H03902")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H03902")), "0")
        H04002.Text = IIf(IsDBNull(Rd("tb3_H04002")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H04002")), "0")
        H09302.Text = IIf(IsDBNull(Rd("tb3_H09302")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09302")), "0")
        H09402.Text = IIf(IsDBNull(Rd("tb3_H09402")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09402")), "0")
        H09502.Text = IIf(IsDBNull(Rd("tb3_H09502")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09502")), "0")
        H09602.Text = IIf(IsDBNull(Rd("tb3_H09602")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09602")), "0")
        ' As in row 1, the text column is shown raw, and null gives "" rather than "0".
        H01002.Text = IIf(IsDBNull(Rd("tb1_H01002")) = False, Rd("tb1_H01002"), "")

        ' Row 2 continues with H053 to H060 from tb2_, directly after its text field, as in row 1.
        H05302.Text = IIf(IsDBNull(Rd("tb2_H05302")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05302")), "0")
        H05402.Text = IIf(IsDBNull(Rd("tb2_H05402")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05402")), "0")
        H05502.Text = IIf(IsDBNull(Rd("tb2_H05502")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05502")), "0")
        H05602.Text = IIf(IsDBNull(Rd("tb2_H05602")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05602")), "0")
        H05702.Text = IIf(IsDBNull(Rd("tb2_H05702")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05702")), "0")
        H05802.Text = IIf(IsDBNull(Rd("tb2_H05802")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05802")), "0")
        H05902.Text = IIf(IsDBNull(Rd("tb2_H05902")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05902")), "0")
        H06002.Text = IIf(IsDBNull(Rd("tb2_H06002")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06002")), "0")
        ' The "0" pattern has no grouping and no decimals, the same as H04101.
        H04102.Text = IIf(IsDBNull(Rd("tb1_H04102")) = False, String.Format("{0:0}", Rd("tb1_H04102")), "0")
        ' H063 to H066 of row 2 read tb2_, as in row 1.
        H06302.Text = IIf(IsDBNull(Rd("tb2_H06302")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06302")), "0")
        H06402.Text = IIf(IsDBNull(Rd("tb2_H06402")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06402")), "0")
        H06502.Text = IIf(IsDBNull(Rd("tb2_H06502")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06502")), "0")
        H06602.Text = IIf(IsDBNull(Rd("tb2_H06602")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06602")), "0")

        ' The tb3_ groups H077 to H080 and H113 to H116 finish row 2.
        H07702.Text = IIf(IsDBNull(Rd("tb3_H07702")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H07702")), "0")
        H07802.Text = IIf(IsDBNull(Rd("tb3_H07802")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H07802")), "0")
        H07902.Text = IIf(IsDBNull(Rd("tb3_H07902")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H07902")), "0")
        H08002.Text = IIf(IsDBNull(Rd("tb3_H08002")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H08002")), "0")
        H11302.Text = IIf(IsDBNull(Rd("tb3_H11302")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11302")), "0")
        H11402.Text = IIf(IsDBNull(Rd("tb3_H11402")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11402")), "0")
        H11502.Text = IIf(IsDBNull(Rd("tb3_H11502")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11502")), "0")
        ' H11602 is the last field of row 2, and the 03 suffix begins after it.
        H11602.Text = IIf(IsDBNull(Rd("tb3_H11602")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11602")), "0")

        ' Row 3 uses suffix 03 and follows the same layout and null rules as rows 1 and 2.
        H01303.Text = IIf(IsDBNull(Rd("tb1_H01303")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01303")), "0")
        ' Row 3 lists the same columns in the same order as rows 1 and 2, and only the suffix
        ' changes.
        H01403.Text = IIf(IsDBNull(Rd("tb1_H01403")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01403")), "0")
        H01503.Text = IIf(IsDBNull(Rd("tb1_H01503")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01503")), "0")
        H01603.Text = IIf(IsDBNull(Rd("tb1_H01603")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01603")), "0")
        H01703.Text = IIf(IsDBNull(Rd("tb1_H01703")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01703")), "0")
        H01803.Text = IIf(IsDBNull(Rd("tb1_H01803")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01803")), "0")
        H01903.Text = IIf(IsDBNull(Rd("tb1_H01903")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01903")), "0")
        H02003.Text = IIf(IsDBNull(Rd("tb1_H02003")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H02003")), "0")
        H01103.Text = IIf(IsDBNull(Rd("tb1_H01103")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01103")), "0")
        H01203.Text = IIf(IsDBNull(Rd("tb1_H01203")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01203")), "0")
        ' H022 again uses the shorter pattern, which gives the same grouped result.
        H02203.Text = IIf(IsDBNull(Rd("tb1_H02203")) = False, String.Format("{0:###,##0}", Rd("tb1_H02203")), "0")
        H02303.Text = IIf(IsDBNull(Rd("tb2_H02303")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02303")), "0")
        H02403.Text = IIf(IsDBNull(Rd("tb2_H02403")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02403")), "0")
        H02503.Text = IIf(IsDBNull(Rd("tb2_H02503")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02503")), "0")
        H02603.Text = IIf(IsDBNull(Rd("tb2_H02603")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02603")), "0")
        ' The tb3_ block for row 3 starts here, following the same layout as the rows above.
        H03703.Text = IIf(IsDBNull(Rd("tb3_H03703")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H03703")), "0")
        H03803.Text = IIf(IsDBNull(Rd("tb3_H03803")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H03803")), "0")
        H03903.Text = IIf(IsDBNull(Rd("tb3_H03903")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H03903")), "0")
        H04003.Text = IIf(IsDBNull(Rd("tb3_H04003")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H04003")), "0")
        H09303.Text = IIf(IsDBNull(Rd("tb3_H09303")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09303")), "0")
        H09403.Text = IIf(IsDBNull(Rd("tb3_H09403")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09403")), "0")
        H09503.Text = IIf(IsDBNull(Rd("tb3_H09503")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09503")), "0")
        H09603.Text = IIf(IsDBNull(Rd("tb3_H09603")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09603")), "0")
        ' IsDBNull is true only for a database null. An empty or blank string stored in this
        ' column passes the test and is shown as stored, and only a null becomes "".
        H01003.Text = IIf(IsDBNull(Rd("tb1_H01003")) = False, Rd("tb1_H01003"), "")

        ' H053 to H060 of row 3 read tb2_, right after the text field.
        H05303.Text = IIf(IsDBNull(Rd("tb2_H05303")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05303")), "0")
        H05403.Text = IIf(IsDBNull(Rd("tb2_H05403")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05403")), "0")
        H05503.Text = IIf(IsDBNull(Rd("tb2_H05503")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05503")), "0")
        H05603.Text = IIf(IsDBNull(Rd("tb2_H05603")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05603")), "0")
        H05703.Text = IIf(IsDBNull(Rd("tb2_H05703")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05703")), "0")
        H05803.Text = IIf(IsDBNull(Rd("tb2_H05803")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05803")), "0")
        H05903.Text = IIf(IsDBNull(Rd("tb2_H05903")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05903")), "0")
        H06003.Text = IIf(IsDBNull(Rd("tb2_H06003")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06003")), "0")
        ' The "0" pattern has no grouping and no decimals, the same as H04101.
        H04103.Text = IIf(IsDBNull(Rd("tb1_H04103")) = False, String.Format("{0:0}", Rd("tb1_H04103")), "0")
        H06303.Text = IIf(IsDBNull(Rd("tb2_H06303")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06303")), "0")
        H06403.Text = IIf(IsDBNull(Rd("tb2_H06403")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06403")), "0")
        H06503.Text = IIf(IsDBNull(Rd("tb2_H06503")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06503")), "0")
        H06603.Text = IIf(IsDBNull(Rd("tb2_H06603")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06603")), "0")

        ' H077 to H080 and H113 to H116 of row 3 read tb3_.
        H07703.Text = IIf(IsDBNull(Rd("tb3_H07703")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H07703")), "0")
        H07803.Text = IIf(IsDBNull(Rd("tb3_H07803")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H07803")), "0")
        H07903.Text = IIf(IsDBNull(Rd("tb3_H07903")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H07903")), "0")
        H08003.Text = IIf(IsDBNull(Rd("tb3_H08003")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H08003")), "0")
        H11303.Text = IIf(IsDBNull(Rd("tb3_H11303")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11303")), "0")
        H11403.Text = IIf(IsDBNull(Rd("tb3_H11403")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11403")), "0")
        H11503.Text = IIf(IsDBNull(Rd("tb3_H11503")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11503")), "0")
        ' H11603 ends row 3.
        H11603.Text = IIf(IsDBNull(Rd("tb3_H11603")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11603")), "0")

        ' Row 4 uses suffix 04. Its text field H01004 and the H053 block follow straight on,
        ' without the blank-line grouping used in the earlier rows.
        H01304.Text = IIf(IsDBNull(Rd("tb1_H01304")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01304")), "0")
        ' Row 4 begins, with the same column order as rows 1 to 3.
        H01404.Text = IIf(IsDBNull(Rd("tb1_H01404")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01404")), "0")
        H01504.Text = IIf(IsDBNull(Rd("tb1_H01504")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01504")), "0")
        H01604.Text = IIf(IsDBNull(Rd("tb1_H01604")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01604")), "0")
        H01704.Text = IIf(IsDBNull(Rd("tb1_H01704")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01704")), "0")
        H01804.Text = IIf(IsDBNull(Rd("tb1_H01804")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01804")), "0")
        H01904.Text = IIf(IsDBNull(Rd("tb1_H01904")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01904")), "0")
        H02004.Text = IIf(IsDBNull(Rd("tb1_H02004")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H02004")), "0")
        H01104.Text = IIf(IsDBNull(Rd("tb1_H01104")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01104")), "0")
        H01204.Text = IIf(IsDBNull(Rd("tb1_H01204")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H01204")), "0")
        ' The shorter pattern gives the same grouped output as the long one.
        H02204.Text = IIf(IsDBNull(Rd("tb1_H02204")) = False, String.Format("{0:###,##0}", Rd("tb1_H02204")), "0")
        ' H023 to H026 of row 4 read tb2_, as in the rows above.
        H02304.Text = IIf(IsDBNull(Rd("tb2_H02304")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02304")), "0")
        H02404.Text = IIf(IsDBNull(Rd("tb2_H02404")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02404")), "0")
        H02504.Text = IIf(IsDBNull(Rd("tb2_H02504")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02504")), "0")
        H02604.Text = IIf(IsDBNull(Rd("tb2_H02604")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H02604")), "0")
        ' The tb3_ block of row 4 starts here with H03704.
        H03704.Text = IIf(IsDBNull(Rd("tb3_H03704")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H03704")), "0")
        H03804.Text = IIf(IsDBNull(Rd("tb3_H03804")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H03804")), "0")
        H03904.Text = IIf(IsDBNull(Rd("tb3_H03904")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H03904")), "0")
        H04004.Text = IIf(IsDBNull(Rd("tb3_H04004")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H04004")), "0")
        H09304.Text = IIf(IsDBNull(Rd("tb3_H09304")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09304")), "0")
        H09404.Text = IIf(IsDBNull(Rd("tb3_H09404")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09404")), "0")
        H09504.Text = IIf(IsDBNull(Rd("tb3_H09504")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09504")), "0")
        H09604.Text = IIf(IsDBNull(Rd("tb3_H09604")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H09604")), "0")
        ' The raw value is turned into text by the implicit conversion from Object, so any spaces
        ' stored with the value stay in the control.
        H01004.Text = IIf(IsDBNull(Rd("tb1_H01004")) = False, Rd("tb1_H01004"), "")
        H05304.Text = IIf(IsDBNull(Rd("tb2_H05304")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05304")), "0")
        H05404.Text = IIf(IsDBNull(Rd("tb2_H05404")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05404")), "0")
        H05504.Text = IIf(IsDBNull(Rd("tb2_H05504")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05504")), "0")
        H05604.Text = IIf(IsDBNull(Rd("tb2_H05604")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05604")), "0")
        H05704.Text = IIf(IsDBNull(Rd("tb2_H05704")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05704")), "0")
        H05804.Text = IIf(IsDBNull(Rd("tb2_H05804")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05804")), "0")
        H05904.Text = IIf(IsDBNull(Rd("tb2_H05904")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H05904")), "0")
        ' H06004 ends the H053 to H060 block of row 4. H04104 follows after a blank line and holds
        ' the same place in the row as H04101 to H04103.
        H06004.Text = IIf(IsDBNull(Rd("tb2_H06004")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06004")), "0")

        ' The "0" pattern has no grouping and no decimals, the same as H04101.
        H04104.Text = IIf(IsDBNull(Rd("tb1_H04104")) = False, String.Format("{0:0}", Rd("tb1_H04104")), "0")
        ' H063 to H066 of row 4 read tb2_.
        H06304.Text = IIf(IsDBNull(Rd("tb2_H06304")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06304")), "0")
        H06404.Text = IIf(IsDBNull(Rd("tb2_H06404")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06404")), "0")
        H06504.Text = IIf(IsDBNull(Rd("tb2_H06504")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06504")), "0")
        H06604.Text = IIf(IsDBNull(Rd("tb2_H06604")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H06604")), "0")

        ' H077 to H080 of row 4 read tb3_.
        H07704.Text = IIf(IsDBNull(Rd("tb3_H07704")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H07704")), "0")
        H07804.Text = IIf(IsDBNull(Rd("tb3_H07804")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H07804")), "0")
        H07904.Text = IIf(IsDBNull(Rd("tb3_H07904")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H07904")), "0")
        H08004.Text = IIf(IsDBNull(Rd("tb3_H08004")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H08004")), "0")

        ' H113 to H116 of row 4 read tb3_ and are the last detail fields; only totals and codes
        ' follow.
        H11304.Text = IIf(IsDBNull(Rd("tb3_H11304")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11304")), "0")
        H11404.Text = IIf(IsDBNull(Rd("tb3_H11404")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11404")), "0")
        H11504.Text = IIf(IsDBNull(Rd("tb3_H11504")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11504")), "0")
        H11604.Text = IIf(IsDBNull(Rd("tb3_H11604")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H11604")), "0")

        ' Totals are taken as stored in the row. Nothing here adds up rows 01 to 04, so a total
        ' and its rows can differ on screen if the stored values differ.
        H013I.Text = IIf(IsDBNull(Rd("tb1_H013I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H013I")), "0")
        H014I.Text = IIf(IsDBNull(Rd("tb1_H014I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H014I")), "0")
        H015I.Text = IIf(IsDBNull(Rd("tb1_H015I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H015I")), "0")
        H016I.Text = IIf(IsDBNull(Rd("tb1_H016I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H016I")), "0")
        H017I.Text = IIf(IsDBNull(Rd("tb1_H017I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H017I")), "0")
        H018I.Text = IIf(IsDBNull(Rd("tb1_H018I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H018I")), "0")
        H019I.Text = IIf(IsDBNull(Rd("tb1_H019I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H019I")), "0")
        H020I.Text = IIf(IsDBNull(Rd("tb1_H020I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H020I")), "0")
        ' H011I and H012I come after H020I, the same place H011 and H012 hold within each detail
        ' row.
        H011I.Text = IIf(IsDBNull(Rd("tb1_H011I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H011I")), "0")
        H012I.Text = IIf(IsDBNull(Rd("tb1_H012I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H012I")), "0")
        ' The H024 and H025 totals come before H022 and H023, unlike the row order. The
        ' assignments do not depend on each other, so this order has no effect on the result.
        H024I.Text = IIf(IsDBNull(Rd("tb2_H024I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H024I")), "0")
        H025I.Text = IIf(IsDBNull(Rd("tb2_H025I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H025I")), "0")
        ' The shorter pattern gives the same grouped output as the long one.
        H022I.Text = IIf(IsDBNull(Rd("tb1_H022I")) = False, String.Format("{0:###,##0}", Rd("tb1_H022I")), "0")
        ' H023I switches back to tb2_ after H022I, which reads tb1_, matching the switch in the
        ' detail rows.
        H023I.Text = IIf(IsDBNull(Rd("tb2_H023I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H023I")), "0")
        H026I.Text = IIf(IsDBNull(Rd("tb2_H026I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H026I")), "0")
        ' The tb3_ totals H037I to H040I and H093I to H096I come next, in the same order as in the
        ' rows.
        H037I.Text = IIf(IsDBNull(Rd("tb3_H037I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H037I")), "0")
        H038I.Text = IIf(IsDBNull(Rd("tb3_H038I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H038I")), "0")
        H039I.Text = IIf(IsDBNull(Rd("tb3_H039I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H039I")), "0")
        H040I.Text = IIf(IsDBNull(Rd("tb3_H040I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H040I")), "0")
        H093I.Text = IIf(IsDBNull(Rd("tb3_H093I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H093I")), "0")
        H094I.Text = IIf(IsDBNull(Rd("tb3_H094I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H094I")), "0")
        H095I.Text = IIf(IsDBNull(Rd("tb3_H095I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H095I")), "0")
        H096I.Text = IIf(IsDBNull(Rd("tb3_H096I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H096I")), "0")

        ' H053I to H060I read the tb2_ totals, matching the H053 block of each row.
        H053I.Text = IIf(IsDBNull(Rd("tb2_H053I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H053I")), "0")
        H054I.Text = IIf(IsDBNull(Rd("tb2_H054I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H054I")), "0")
        H055I.Text = IIf(IsDBNull(Rd("tb2_H055I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H055I")), "0")
        H056I.Text = IIf(IsDBNull(Rd("tb2_H056I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H056I")), "0")
        H057I.Text = IIf(IsDBNull(Rd("tb2_H057I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H057I")), "0")
        H058I.Text = IIf(IsDBNull(Rd("tb2_H058I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H058I")), "0")
        H059I.Text = IIf(IsDBNull(Rd("tb2_H059I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H059I")), "0")
        H060I.Text = IIf(IsDBNull(Rd("tb2_H060I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H060I")), "0")
        ' H063I to H066I read tb2_.
        H063I.Text = IIf(IsDBNull(Rd("tb2_H063I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H063I")), "0")
        H064I.Text = IIf(IsDBNull(Rd("tb2_H064I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H064I")), "0")
        H065I.Text = IIf(IsDBNull(Rd("tb2_H065I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H065I")), "0")
        H066I.Text = IIf(IsDBNull(Rd("tb2_H066I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb2_H066I")), "0")
        ' H077I to H080I read tb3_.
        H077I.Text = IIf(IsDBNull(Rd("tb3_H077I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H077I")), "0")
        H078I.Text = IIf(IsDBNull(Rd("tb3_H078I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H078I")), "0")
        H079I.Text = IIf(IsDBNull(Rd("tb3_H079I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H079I")), "0")
        H080I.Text = IIf(IsDBNull(Rd("tb3_H080I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H080I")), "0")

        ' H113I to H116I read tb3_ and are the last amount totals. The code fields and update
        ' markers follow.
        H113I.Text = IIf(IsDBNull(Rd("tb3_H113I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H113I")), "0")
        H114I.Text = IIf(IsDBNull(Rd("tb3_H114I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H114I")), "0")
        H115I.Text = IIf(IsDBNull(Rd("tb3_H115I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H115I")), "0")
        ' H116I is the last formatted amount. From here on, the pattern width sets how many digits
        ' are padded.
        H116I.Text = IIf(IsDBNull(Rd("tb3_H116I")) = False, String.Format("{0:#,###,###,##0}", Rd("tb3_H116I")), "0")

        ' "00" pads a numeric value to two digits. For example, 5 gives "05", and 123 stays "123".
        ' A null gives "0", not "00". If the column comes back as a string, the pattern is ignored
        ' and the value is shown unchanged.
        TCD.Text = IIf(IsDBNull(Rd("tb1_都道府県番号")) = False, String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' "000" pads a numeric value to three digits. For example, 7 gives "007", and 1234 stays
        ' "1234". A null gives "0", not "000". A string value is shown unchanged, as with TCD.
        HCD.Text = IIf(IsDBNull(Rd("tb1_保険者番号")) = False, String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        算定省令.Text = IIf(IsDBNull(Rd("tb1_省令8条")) = False, Rd("tb1_省令8条"), "")

        '更新チェック用項目セット（１～３行目）
        gupdchk(0) = ""
        ' The three UPDCHK columns are read with CStr and no IsDBNull test, so each must be
        ' non-null in the row. Index 0 stays blank so that index n lines up with the tbn prefix.
        gupdchk(1) = CStr(Rd("tb1_UPDCHK"))
        ' CStr turns the column into text whatever its type, so all three markers are held as
        ' strings.
        gupdchk(2) = CStr(Rd("tb2_UPDCHK"))
        ' gupdchk must have at least four elements, or this assignment throws
        ' IndexOutOfRangeException and the new markers never reach the session.
        gupdchk(3) = CStr(Rd("tb3_UPDCHK"))
        ' The markers are stored only after every field has been filled. If any column read
        ' throws, the session keeps the markers saved earlier. The key "UpdChk" and the 0 to 3
        ' layout must match wherever these markers are read back to detect a concurrent change.
        Session("UpdChk") = gupdchk

        ' This method has no path that returns False. A failed column read or cast surfaces as an
        ' exception instead.
        Return True

    End Function

#End Region

End Class
