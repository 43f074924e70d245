' Fills the page's display controls from a single row of an ODBC data reader. Each column is named
' with a tb1_, tb2_ or tb3_ prefix, so the query must return all three prefix groups in that one
' row. Numeric columns are formatted for display, mostly with thousands separators. A null numeric
' column shows as "0", and a null text column shows as an empty string. After the controls are
' filled, the UPDCHK value of each of the three prefix groups goes into the class-level gupdchk
' array, which is then put in session state under "UpdChk". The caller must already have advanced
' the reader onto a row before calling.
Imports System.Data.Odbc
Partial Public Class 基021F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Reads each column by name through the reader's default Item property, so a misspelled or
    ''' absent column alias throws instead of returning null. Nothing is caught here, so such an
    ''' exception, or a conversion failure, leaves the method before the session update at the end.
    ''' When no exception occurs the result is True, so callers learn of failure only through
    ''' exceptions.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        ' VB's IIf is a function, so both branches are evaluated before the choice is made, and
        ' String.Format runs even when the column is null; in that case its result is thrown away
        ' and "0" is used. The pattern "#,###,###,##0" shows at least one digit and inserts the
        ' culture's group separator, e.g. 1234567 gives "1,234,567" and 0 gives "0". A null and a
        ' stored zero therefore look the same on screen.
        H01301.Text = IIf(Not IsDBNull(Rd!tb1_H01301) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01301), "0")
        H01401.Text = IIf(Not IsDBNull(Rd!tb1_H01401) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01401), "0")
        H01501.Text = IIf(Not IsDBNull(Rd!tb1_H01501) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01501), "0")
        H01601.Text = IIf(Not IsDBNull(Rd!tb1_H01601) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01601), "0")
        ' Each assignment reads its own column and writes its own control, so this order, which is
        ' not numeric, has no effect on the result; new columns can go anywhere in the set.
        H01101.Text = IIf(Not IsDBNull(Rd!tb1_H01101) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01101), "0")
        H01201.Text = IIf(Not IsDBNull(Rd!tb1_H01201) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01201), "0")
        H01701.Text = IIf(Not IsDBNull(Rd!tb1_H01701) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01701), "0")
        H01801.Text = IIf(Not IsDBNull(Rd!tb1_H01801) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01801), "0")
        H01901.Text = IIf(Not IsDBNull(Rd!tb1_H01901) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01901), "0")
        H02001.Text = IIf(Not IsDBNull(Rd!tb1_H02001) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H02001), "0")
        ' The shorter pattern "###,##0" gives the same text as the long one for whole numbers,
        ' because group sizes come from the culture, not from how many # placeholders there are;
        ' e.g. 1234567 still gives "1,234,567".
        H02201.Text = IIf(Not IsDBNull(Rd!tb1_H02201) = True, String.Format("{0:###,##0}", Rd!tb1_H02201), "0")
        ' The tb2_ columns come from the same reader row as the tb1_ columns above, so one read
        ' fills controls from all three prefix groups at once.
        H02301.Text = IIf(Not IsDBNull(Rd!tb2_H02301) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02301), "0")
        H02401.Text = IIf(Not IsDBNull(Rd!tb2_H02401) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02401), "0")
        H02501.Text = IIf(Not IsDBNull(Rd!tb2_H02501) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02501), "0")
        H02601.Text = IIf(Not IsDBNull(Rd!tb2_H02601) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02601), "0")
        ' The tb3_ columns follow the same null-to-"0" rule; if the third group has no matching
        ' data and the query returns nulls for it, these controls show "0".
        H09301.Text = IIf(Not IsDBNull(Rd!tb3_H09301) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09301), "0")
        H09401.Text = IIf(Not IsDBNull(Rd!tb3_H09401) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09401), "0")
        H09501.Text = IIf(Not IsDBNull(Rd!tb3_H09501) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09501), "0")
        H09601.Text = IIf(Not IsDBNull(Rd!tb3_H09601) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09601), "0")
        ' This column is copied as is, with no format pattern, and a null gives an empty string
        ' rather than "0". A non-string value is converted with the default VB conversion, so a
        ' number would show with no group separators.
        H01001.Text = IIf(Not IsDBNull(Rd!tb1_H01001) = True, Rd!tb1_H01001, "")
        H05301.Text = IIf(Not IsDBNull(Rd!tb2_H05301) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05301), "0")
        H05401.Text = IIf(Not IsDBNull(Rd!tb2_H05401) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05401), "0")
        H05501.Text = IIf(Not IsDBNull(Rd!tb2_H05501) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05501), "0")
        H05601.Text = IIf(Not IsDBNull(Rd!tb2_H05601) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05601), "0")
        ' The pattern "0" shows a whole number with no separators. A fractional value is rounded,
        ' e.g. 12.6 gives "13", and 1234 gives "1234", not "1,234".
        H04101.Text = IIf(Not IsDBNull(Rd!tb1_H04101) = True, String.Format("{0:0}", Rd!tb1_H04101), "0")
        H06301.Text = IIf(Not IsDBNull(Rd!tb2_H06301) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06301), "0")
        H06401.Text = IIf(Not IsDBNull(Rd!tb2_H06401) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06401), "0")
        H06501.Text = IIf(Not IsDBNull(Rd!tb2_H06501) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06501), "0")
        H06601.Text = IIf(Not IsDBNull(Rd!tb2_H06601) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06601), "0")
        H05701.Text = IIf(Not IsDBNull(Rd!tb2_H05701) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05701), "0")
        H05801.Text = IIf(Not IsDBNull(Rd!tb2_H05801) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05801), "0")
        H05901.Text = IIf(Not IsDBNull(Rd!tb2_H05901) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05901), "0")
        H06001.Text = IIf(Not IsDBNull(Rd!tb2_H06001) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06001), "0")
        ' This closes the first set of controls, those ending in 01; the next three sets repeat
        ' the same columns and patterns with endings 02, 03 and 04.
        H11301.Text = IIf(Not IsDBNull(Rd!tb3_H11301) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11301), "0")
        H11401.Text = IIf(Not IsDBNull(Rd!tb3_H11401) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11401), "0")
        H11501.Text = IIf(Not IsDBNull(Rd!tb3_H11501) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11501), "0")
        H11601.Text = IIf(Not IsDBNull(Rd!tb3_H11601) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11601), "0")

        ' This second set mirrors the first column for column, with the 02 ending on both the
        ' control and the column alias. A column added to one set must be added to every set, and
        ' to the query, or the reader lookup throws.
        H01302.Text = IIf(Not IsDBNull(Rd!tb1_H01302) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01302), "0")
        H01402.Text = IIf(Not IsDBNull(Rd!tb1_H01402) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01402), "0")
        H01502.Text = IIf(Not IsDBNull(Rd!tb1_H01502) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01502), "0")
        H01602.Text = IIf(Not IsDBNull(Rd!tb1_H01602) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01602), "0")
        H01102.Text = IIf(Not IsDBNull(Rd!tb1_H01102) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01102), "0")
        H01202.Text = IIf(Not IsDBNull(Rd!tb1_H01202) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01202), "0")
        H01702.Text = IIf(Not IsDBNull(Rd!tb1_H01702) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01702), "0")
        H01802.Text = IIf(Not IsDBNull(Rd!tb1_H01802) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01802), "0")
        H01902.Text = IIf(Not IsDBNull(Rd!tb1_H01902) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01902), "0")
        H02002.Text = IIf(Not IsDBNull(Rd!tb1_H02002) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H02002), "0")
        ' The short grouped pattern is used again here, as in the other sets, for the H022 entry.
        H02202.Text = IIf(Not IsDBNull(Rd!tb1_H02202) = True, String.Format("{0:###,##0}", Rd!tb1_H02202), "0")
        H02302.Text = IIf(Not IsDBNull(Rd!tb2_H02302) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02302), "0")
        H02402.Text = IIf(Not IsDBNull(Rd!tb2_H02402) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02402), "0")
        H02502.Text = IIf(Not IsDBNull(Rd!tb2_H02502) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02502), "0")
        H02602.Text = IIf(Not IsDBNull(Rd!tb2_H02602) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02602), "0")
        H09302.Text = IIf(Not IsDBNull(Rd!tb3_H09302) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09302), "0")
        H09402.Text = IIf(Not IsDBNull(Rd!tb3_H09402) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09402), "0")
        H09502.Text = IIf(Not IsDBNull(Rd!tb3_H09502) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09502), "0")
        H09602.Text = IIf(Not IsDBNull(Rd!tb3_H09602) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09602), "0")
        ' As in the first set, this entry is plain text with an empty-string fallback, not "0".
        H01002.Text = IIf(Not IsDBNull(Rd!tb1_H01002) = True, Rd!tb1_H01002, "")
        H05302.Text = IIf(Not IsDBNull(Rd!tb2_H05302) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05302), "0")
        H05402.Text = IIf(Not IsDBNull(Rd!tb2_H05402) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05402), "0")
        H05502.Text = IIf(Not IsDBNull(Rd!tb2_H05502) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05502), "0")
        H05602.Text = IIf(Not IsDBNull(Rd!tb2_H05602) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05602), "0")
        ' As in the first set, this entry is a rounded whole number without group separators.
        H04102.Text = IIf(Not IsDBNull(Rd!tb1_H04102) = True, String.Format("{0:0}", Rd!tb1_H04102), "0")
        H06302.Text = IIf(Not IsDBNull(Rd!tb2_H06302) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06302), "0")
        H06402.Text = IIf(Not IsDBNull(Rd!tb2_H06402) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06402), "0")
        H06502.Text = IIf(Not IsDBNull(Rd!tb2_H06502) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06502), "0")
        H06602.Text = IIf(Not IsDBNull(Rd!tb2_H06602) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06602), "0")
        H05702.Text = IIf(Not IsDBNull(Rd!tb2_H05702) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05702), "0")
        H05802.Text = IIf(Not IsDBNull(Rd!tb2_H05802) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05802), "0")
        H05902.Text = IIf(Not IsDBNull(Rd!tb2_H05902) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05902), "0")
        H06002.Text = IIf(Not IsDBNull(Rd!tb2_H06002) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06002), "0")
        H11302.Text = IIf(Not IsDBNull(Rd!tb3_H11302) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11302), "0")
        H11402.Text = IIf(Not IsDBNull(Rd!tb3_H11402) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11402), "0")
        H11502.Text = IIf(Not IsDBNull(Rd!tb3_H11502) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11502), "0")
        H11602.Text = IIf(Not IsDBNull(Rd!tb3_H11602) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11602), "0")

        ' This third set mirrors the first two, with the 03 ending; each control is paired only
        ' with the column that has the same ending.
        H01303.Text = IIf(Not IsDBNull(Rd!tb1_H01303) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01303), "0")
        H01403.Text = IIf(Not IsDBNull(Rd!tb1_H01403) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01403), "0")
        H01503.Text = IIf(Not IsDBNull(Rd!tb1_H01503) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01503), "0")
        H01603.Text = IIf(Not IsDBNull(Rd!tb1_H01603) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01603), "0")
        H01103.Text = IIf(Not IsDBNull(Rd!tb1_H01103) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01103), "0")
        H01203.Text = IIf(Not IsDBNull(Rd!tb1_H01203) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01203), "0")
        H01703.Text = IIf(Not IsDBNull(Rd!tb1_H01703) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01703), "0")
        H01803.Text = IIf(Not IsDBNull(Rd!tb1_H01803) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01803), "0")
        H01903.Text = IIf(Not IsDBNull(Rd!tb1_H01903) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01903), "0")
        H02003.Text = IIf(Not IsDBNull(Rd!tb1_H02003) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H02003), "0")
        H02203.Text = IIf(Not IsDBNull(Rd!tb1_H02203) = True, String.Format("{0:###,##0}", Rd!tb1_H02203), "0")
        H02303.Text = IIf(Not IsDBNull(Rd!tb2_H02303) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02303), "0")
        H02403.Text = IIf(Not IsDBNull(Rd!tb2_H02403) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02403), "0")
        H02503.Text = IIf(Not IsDBNull(Rd!tb2_H02503) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02503), "0")
        H02603.Text = IIf(Not IsDBNull(Rd!tb2_H02603) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02603), "0")
        H09303.Text = IIf(Not IsDBNull(Rd!tb3_H09303) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09303), "0")
        H09403.Text = IIf(Not IsDBNull(Rd!tb3_H09403) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09403), "0")
        H09503.Text = IIf(Not IsDBNull(Rd!tb3_H09503) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09503), "0")
        H09603.Text = IIf(Not IsDBNull(Rd!tb3_H09603) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09603), "0")
        ' The text entry of the third set is treated the same way: unformatted, with an empty
        ' string for null.
        H01003.Text = IIf(Not IsDBNull(Rd!tb1_H01003) = True, Rd!tb1_H01003, "")
        H05303.Text = IIf(Not IsDBNull(Rd!tb2_H05303) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05303), "0")
        H05403.Text = IIf(Not IsDBNull(Rd!tb2_H05403) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05403), "0")
        H05503.Text = IIf(Not IsDBNull(Rd!tb2_H05503) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05503), "0")
        H05603.Text = IIf(Not IsDBNull(Rd!tb2_H05603) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05603), "0")
        ' The whole-number entry of the third set uses pattern "0"; e.g. 7.4 gives "7".
        H04103.Text = IIf(Not IsDBNull(Rd!tb1_H04103) = True, String.Format("{0:0}", Rd!tb1_H04103), "0")
        H06303.Text = IIf(Not IsDBNull(Rd!tb2_H06303) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06303), "0")
        H06403.Text = IIf(Not IsDBNull(Rd!tb2_H06403) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06403), "0")
        H06503.Text = IIf(Not IsDBNull(Rd!tb2_H06503) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06503), "0")
        H06603.Text = IIf(Not IsDBNull(Rd!tb2_H06603) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06603), "0")
        H05703.Text = IIf(Not IsDBNull(Rd!tb2_H05703) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05703), "0")
        H05803.Text = IIf(Not IsDBNull(Rd!tb2_H05803) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05803), "0")
        H05903.Text = IIf(Not IsDBNull(Rd!tb2_H05903) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05903), "0")
        H06003.Text = IIf(Not IsDBNull(Rd!tb2_H06003) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06003), "0")
        H11303.Text = IIf(Not IsDBNull(Rd!tb3_H11303) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11303), "0")
        H11403.Text = IIf(Not IsDBNull(Rd!tb3_H11403) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11403), "0")
        H11503.Text = IIf(Not IsDBNull(Rd!tb3_H11503) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11503), "0")
        H11603.Text = IIf(Not IsDBNull(Rd!tb3_H11603) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11603), "0")

        ' This fourth set completes the numbered sets, with the 04 ending, and keeps the same
        ' order and patterns as the sets above.
        H01304.Text = IIf(Not IsDBNull(Rd!tb1_H01304) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01304), "0")
        H01404.Text = IIf(Not IsDBNull(Rd!tb1_H01404) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01404), "0")
        H01504.Text = IIf(Not IsDBNull(Rd!tb1_H01504) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01504), "0")
        H01604.Text = IIf(Not IsDBNull(Rd!tb1_H01604) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01604), "0")
        H01104.Text = IIf(Not IsDBNull(Rd!tb1_H01104) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01104), "0")
        H01204.Text = IIf(Not IsDBNull(Rd!tb1_H01204) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01204), "0")
        H01704.Text = IIf(Not IsDBNull(Rd!tb1_H01704) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01704), "0")
        H01804.Text = IIf(Not IsDBNull(Rd!tb1_H01804) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01804), "0")
        H01904.Text = IIf(Not IsDBNull(Rd!tb1_H01904) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H01904), "0")
        H02004.Text = IIf(Not IsDBNull(Rd!tb1_H02004) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H02004), "0")
        H02204.Text = IIf(Not IsDBNull(Rd!tb1_H02204) = True, String.Format("{0:###,##0}", Rd!tb1_H02204), "0")
        H02304.Text = IIf(Not IsDBNull(Rd!tb2_H02304) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02304), "0")
        H02404.Text = IIf(Not IsDBNull(Rd!tb2_H02404) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02404), "0")
        H02504.Text = IIf(Not IsDBNull(Rd!tb2_H02504) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02504), "0")
        H02604.Text = IIf(Not IsDBNull(Rd!tb2_H02604) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H02604), "0")
        H09304.Text = IIf(Not IsDBNull(Rd!tb3_H09304) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09304), "0")
        H09404.Text = IIf(Not IsDBNull(Rd!tb3_H09404) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09404), "0")
        H09504.Text = IIf(Not IsDBNull(Rd!tb3_H09504) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09504), "0")
        H09604.Text = IIf(Not IsDBNull(Rd!tb3_H09604) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H09604), "0")
        ' The text entry of the fourth set is also copied unformatted, with an empty string for
        ' null.
        H01004.Text = IIf(Not IsDBNull(Rd!tb1_H01004) = True, Rd!tb1_H01004, "")
        H05304.Text = IIf(Not IsDBNull(Rd!tb2_H05304) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05304), "0")
        H05404.Text = IIf(Not IsDBNull(Rd!tb2_H05404) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05404), "0")
        H05504.Text = IIf(Not IsDBNull(Rd!tb2_H05504) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05504), "0")
        H05604.Text = IIf(Not IsDBNull(Rd!tb2_H05604) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05604), "0")
        ' The whole-number entry of the fourth set uses pattern "0" and has no separators.
        H04104.Text = IIf(Not IsDBNull(Rd!tb1_H04104) = True, String.Format("{0:0}", Rd!tb1_H04104), "0")
        H06304.Text = IIf(Not IsDBNull(Rd!tb2_H06304) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06304), "0")
        H06404.Text = IIf(Not IsDBNull(Rd!tb2_H06404) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06404), "0")
        H06504.Text = IIf(Not IsDBNull(Rd!tb2_H06504) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06504), "0")
        H06604.Text = IIf(Not IsDBNull(Rd!tb2_H06604) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06604), "0")
        H05704.Text = IIf(Not IsDBNull(Rd!tb2_H05704) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05704), "0")
        H05804.Text = IIf(Not IsDBNull(Rd!tb2_H05804) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05804), "0")
        H05904.Text = IIf(Not IsDBNull(Rd!tb2_H05904) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H05904), "0")
        H06004.Text = IIf(Not IsDBNull(Rd!tb2_H06004) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H06004), "0")
        H11304.Text = IIf(Not IsDBNull(Rd!tb3_H11304) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11304), "0")
        H11404.Text = IIf(Not IsDBNull(Rd!tb3_H11404) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11404), "0")
        H11504.Text = IIf(Not IsDBNull(Rd!tb3_H11504) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11504), "0")
        H11604.Text = IIf(Not IsDBNull(Rd!tb3_H11604) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H11604), "0")


        ' In the set ending in I, every entry is numeric with a "0" fallback; unlike the numbered
        ' sets, it has no H010 text entry and no H041 whole-number entry. Most entries use the
        ' long grouped pattern.
        H013I.Text = IIf(Not IsDBNull(Rd!tb1_H013I) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H013I), "0")
        H014I.Text = IIf(Not IsDBNull(Rd!tb1_H014I) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H014I), "0")
        H015I.Text = IIf(Not IsDBNull(Rd!tb1_H015I) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H015I), "0")
        H016I.Text = IIf(Not IsDBNull(Rd!tb1_H016I) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H016I), "0")
        H011I.Text = IIf(Not IsDBNull(Rd!tb1_H011I) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H011I), "0")
        H012I.Text = IIf(Not IsDBNull(Rd!tb1_H012I) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H012I), "0")
        ' The tb2_ entries H024I and H025I sit in the middle of the tb1_ entries; the order does
        ' not matter because each line stands alone.
        H024I.Text = IIf(Not IsDBNull(Rd!tb2_H024I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H024I), "0")
        H025I.Text = IIf(Not IsDBNull(Rd!tb2_H025I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H025I), "0")
        H017I.Text = IIf(Not IsDBNull(Rd!tb1_H017I) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H017I), "0")
        H018I.Text = IIf(Not IsDBNull(Rd!tb1_H018I) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H018I), "0")
        H019I.Text = IIf(Not IsDBNull(Rd!tb1_H019I) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H019I), "0")
        H020I.Text = IIf(Not IsDBNull(Rd!tb1_H020I) = True, String.Format("{0:#,###,###,##0}", Rd!tb1_H020I), "0")
        ' H022I uses the short grouped pattern, as its H022 counterparts do in the numbered sets.
        H022I.Text = IIf(Not IsDBNull(Rd!tb1_H022I) = True, String.Format("{0:###,##0}", Rd!tb1_H022I), "0")
        H023I.Text = IIf(Not IsDBNull(Rd!tb2_H023I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H023I), "0")
        H026I.Text = IIf(Not IsDBNull(Rd!tb2_H026I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H026I), "0")
        H093I.Text = IIf(Not IsDBNull(Rd!tb3_H093I) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H093I), "0")
        H094I.Text = IIf(Not IsDBNull(Rd!tb3_H094I) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H094I), "0")
        H095I.Text = IIf(Not IsDBNull(Rd!tb3_H095I) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H095I), "0")
        H096I.Text = IIf(Not IsDBNull(Rd!tb3_H096I) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H096I), "0")
        H053I.Text = IIf(Not IsDBNull(Rd!tb2_H053I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H053I), "0")
        H054I.Text = IIf(Not IsDBNull(Rd!tb2_H054I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H054I), "0")
        H055I.Text = IIf(Not IsDBNull(Rd!tb2_H055I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H055I), "0")
        H056I.Text = IIf(Not IsDBNull(Rd!tb2_H056I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H056I), "0")
        H057I.Text = IIf(Not IsDBNull(Rd!tb2_H057I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H057I), "0")
        H058I.Text = IIf(Not IsDBNull(Rd!tb2_H058I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H058I), "0")
        H059I.Text = IIf(Not IsDBNull(Rd!tb2_H059I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H059I), "0")
        H060I.Text = IIf(Not IsDBNull(Rd!tb2_H060I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H060I), "0")
        H063I.Text = IIf(Not IsDBNull(Rd!tb2_H063I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H063I), "0")
        H064I.Text = IIf(Not IsDBNull(Rd!tb2_H064I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H064I), "0")
        H065I.Text = IIf(Not IsDBNull(Rd!tb2_H065I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H065I), "0")
        H066I.Text = IIf(Not IsDBNull(Rd!tb2_H066I) = True, String.Format("{0:#,###,###,##0}", Rd!tb2_H066I), "0")
        H113I.Text = IIf(Not IsDBNull(Rd!tb3_H113I) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H113I), "0")
        H114I.Text = IIf(Not IsDBNull(Rd!tb3_H114I) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H114I), "0")
        H115I.Text = IIf(Not IsDBNull(Rd!tb3_H115I) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H115I), "0")
        H116I.Text = IIf(Not IsDBNull(Rd!tb3_H116I) = True, String.Format("{0:#,###,###,##0}", Rd!tb3_H116I), "0")

        ' The pattern "00" pads to at least two digits, e.g. 7 gives "07" and 13 gives "13". The
        ' null fallback is a single "0", which is not padded.
        TCD.Text = IIf(Not IsDBNull(Rd!tb1_都道府県番号) = True, String.Format("{0:00}", Rd!tb1_都道府県番号), "0")
        ' The pattern "000" pads to at least three digits, e.g. 5 gives "005". Longer values are
        ' not cut, so 1234 gives "1234". As above, a null gives an unpadded "0".
        HCD.Text = IIf(Not IsDBNull(Rd!tb1_保険者番号) = True, String.Format("{0:000}", Rd!tb1_保険者番号), "0")

        算定省令.Text = IIf(Not IsDBNull(Rd!tb1_省令8条) = True, Rd!tb1_省令8条, "")

        ' Slot 0 is set to an empty string so that slots 1 to 3 line up with the tb1_, tb2_ and
        ' tb3_ groups.
        gupdchk(0) = ""
        ' The UPDCHK values are read directly, without the IsDBNull test used for the display
        ' fields, and are kept exactly as found in this row.
        gupdchk(1) = Rd!tb1_UPDCHK
        gupdchk(2) = Rd!tb2_UPDCHK
        gupdchk(3) = Rd!tb3_UPDCHK
        ' The array goes into session under "UpdChk", so code reading that key later in the same
        ' session sees the values from the most recent call. Each new call replaces them.
        Session.Item("UpdChk") = gupdchk

        ' Reached only when every column above was read and assigned without an exception.
        Return True

    End Function

End Class
