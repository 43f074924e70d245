' Copies one row from an ODBC data reader into the page's controls, turning each column into
' display text. Numeric columns get thousands separators and show 0 when null, a few text columns
' are copied as they are and show blank when null, and two code columns are zero-padded. Columns
' prefixed tb1_ and tb2_ arrive in the same row and feed controls whose IDs are the column name
' without the prefix. The caller must have moved the reader onto a row before calling. The two
' row-check values are then kept in session state under UpdChk.
Partial Public Class 基023F4続画
    Inherits System.Web.UI.Page

    '   画面セット
    Private Function Gamen_Set(ByVal Rd As System.Data.Odbc.OdbcDataReader) As Boolean

        ' Each numeric line tests the column for DBNull. If it holds a value, the line formats it
        ' with the custom pattern ###,###,###,##0. The final 0 forces at least one digit, and the
        ' commas turn on group separators taken from the current culture. So 1234567 shows as
        ' 1,234,567, 0 shows as 0, -1500 shows as -1,500, and a fractional 1234.4 is rounded to
        ' 1,234. A null column shows the literal 0, so an empty value and a real zero look the
        ' same on screen.
        H09101.Text = IIf(Not IsDBNull(Rd("tb1_H09101")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09101")), "0") 'V3.0.0.1 ADD
        ' IIf is an ordinary function, so both of its value arguments are evaluated before the
        ' test picks one. The column is therefore read twice on each line, and String.Format runs
        ' even when the column is null, with that result discarded.
        H09201.Text = IIf(Not IsDBNull(Rd("tb1_H09201")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09201")), "0") 'V3.0.0.1 ADD
        H09301.Text = IIf(Not IsDBNull(Rd("tb1_H09301")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09301")), "0") 'V3.0.0.1 ADD
        H09401.Text = IIf(Not IsDBNull(Rd("tb1_H09401")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09401")), "0") 'V3.0.0.1 ADD
        H09501.Text = IIf(Not IsDBNull(Rd("tb1_H09501")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09501")), "0") 'V3.0.0.1 ADD
        H09601.Text = IIf(Not IsDBNull(Rd("tb1_H09601")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09601")), "0") 'V3.0.0.1 ADD
        H09701.Text = IIf(Not IsDBNull(Rd("tb1_H09701")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09701")), "0") 'V3.0.0.1 ADD
        H09801.Text = IIf(Not IsDBNull(Rd("tb1_H09801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09801")), "0") 'V3.0.0.1 ADD
        H09901.Text = IIf(Not IsDBNull(Rd("tb1_H09901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09901")), "0") 'V3.0.0.1 ADD
        H10001.Text = IIf(Not IsDBNull(Rd("tb1_H10001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10001")), "0") 'V3.0.0.1 ADD
        ' The tb1_H010 column of each block is copied without formatting. IIf returns Object, and
        ' assigning it to Text converts it with the normal string conversion. A null gives an
        ' empty string rather than 0, so this field stays blank where the numeric fields would
        ' show 0.
        H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")), Rd("tb1_H01001"), "") 'V3.0.0.1 ADD

        ' This is the second half of the block ending in 01: ten tb2_ columns numbered 131 to 140,
        ' formatted the same way. Each name passed to Rd must match a column alias in the result
        ' set exactly. A missing name makes the reader's indexer throw, which stops the whole fill
        ' partway, leaving earlier controls updated and later ones untouched.
        H13101.Text = IIf(Not IsDBNull(Rd("tb2_H13101")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13101")), "0") 'V3.0.0.1 ADD
        H13201.Text = IIf(Not IsDBNull(Rd("tb2_H13201")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13201")), "0") 'V3.0.0.1 ADD
        H13301.Text = IIf(Not IsDBNull(Rd("tb2_H13301")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13301")), "0") 'V3.0.0.1 ADD
        H13401.Text = IIf(Not IsDBNull(Rd("tb2_H13401")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13401")), "0") 'V3.0.0.1 ADD
        H13501.Text = IIf(Not IsDBNull(Rd("tb2_H13501")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13501")), "0") 'V3.0.0.1 ADD
        H13601.Text = IIf(Not IsDBNull(Rd("tb2_H13601")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13601")), "0") 'V3.0.0.1 ADD
        H13701.Text = IIf(Not IsDBNull(Rd("tb2_H13701")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13701")), "0") 'V3.0.0.1 ADD
        H13801.Text = IIf(Not IsDBNull(Rd("tb2_H13801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13801")), "0") 'V3.0.0.1 ADD
        H13901.Text = IIf(Not IsDBNull(Rd("tb2_H13901")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13901")), "0") 'V3.0.0.1 ADD
        H14001.Text = IIf(Not IsDBNull(Rd("tb2_H14001")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14001")), "0") 'V3.0.0.1 ADD

        ' The blocks ending in 02, 03 and 04 repeat the layout of 01. Each has ten tb1_ numbers
        ' 091 to 100, one tb1_ text H010, and ten tb2_ numbers 131 to 140, and every control takes
        ' the column with the same name and suffix. Adding or renumbering a block needs matching
        ' changes to the query's aliases and to the page's control IDs.
        H09102.Text = IIf(Not IsDBNull(Rd("tb1_H09102")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09102")), "0") 'V3.0.0.1 ADD
        H09202.Text = IIf(Not IsDBNull(Rd("tb1_H09202")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09202")), "0") 'V3.0.0.1 ADD
        H09302.Text = IIf(Not IsDBNull(Rd("tb1_H09302")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09302")), "0") 'V3.0.0.1 ADD
        H09402.Text = IIf(Not IsDBNull(Rd("tb1_H09402")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09402")), "0") 'V3.0.0.1 ADD
        H09502.Text = IIf(Not IsDBNull(Rd("tb1_H09502")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09502")), "0") 'V3.0.0.1 ADD
        H09602.Text = IIf(Not IsDBNull(Rd("tb1_H09602")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09602")), "0") 'V3.0.0.1 ADD
        H09702.Text = IIf(Not IsDBNull(Rd("tb1_H09702")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09702")), "0") 'V3.0.0.1 ADD
        H09802.Text = IIf(Not IsDBNull(Rd("tb1_H09802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09802")), "0") 'V3.0.0.1 ADD
        H09902.Text = IIf(Not IsDBNull(Rd("tb1_H09902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09902")), "0") 'V3.0.0.1 ADD
        H10002.Text = IIf(Not IsDBNull(Rd("tb1_H10002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10002")), "0") 'V3.0.0.1 ADD
        ' This is the text column of block 02, copied raw, so a null shows blank rather than 0.
        H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")), Rd("tb1_H01002"), "") 'V3.0.0.1 ADD

        ' These are the tb2_ values of block 02, with the same null-to-0 rule and grouping as
        ' block 01.
        H13102.Text = IIf(Not IsDBNull(Rd("tb2_H13102")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13102")), "0") 'V3.0.0.1 ADD
        H13202.Text = IIf(Not IsDBNull(Rd("tb2_H13202")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13202")), "0") 'V3.0.0.1 ADD
        H13302.Text = IIf(Not IsDBNull(Rd("tb2_H13302")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13302")), "0") 'V3.0.0.1 ADD
        H13402.Text = IIf(Not IsDBNull(Rd("tb2_H13402")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13402")), "0") 'V3.0.0.1 ADD
        H13502.Text = IIf(Not IsDBNull(Rd("tb2_H13502")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13502")), "0") 'V3.0.0.1 ADD
        H13602.Text = IIf(Not IsDBNull(Rd("tb2_H13602")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13602")), "0") 'V3.0.0.1 ADD
        H13702.Text = IIf(Not IsDBNull(Rd("tb2_H13702")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13702")), "0") 'V3.0.0.1 ADD
        H13802.Text = IIf(Not IsDBNull(Rd("tb2_H13802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13802")), "0") 'V3.0.0.1 ADD
        H13902.Text = IIf(Not IsDBNull(Rd("tb2_H13902")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13902")), "0") 'V3.0.0.1 ADD
        H14002.Text = IIf(Not IsDBNull(Rd("tb2_H14002")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14002")), "0") 'V3.0.0.1 ADD

        ' Block 03 follows the same pattern, but with no blank line between its tb1_ and tb2_
        ' groups.
        H09103.Text = IIf(Not IsDBNull(Rd("tb1_H09103")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09103")), "0") 'V3.0.0.1 ADD
        H09203.Text = IIf(Not IsDBNull(Rd("tb1_H09203")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09203")), "0") 'V3.0.0.1 ADD
        H09303.Text = IIf(Not IsDBNull(Rd("tb1_H09303")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09303")), "0") 'V3.0.0.1 ADD
        H09403.Text = IIf(Not IsDBNull(Rd("tb1_H09403")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09403")), "0") 'V3.0.0.1 ADD
        H09503.Text = IIf(Not IsDBNull(Rd("tb1_H09503")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09503")), "0") 'V3.0.0.1 ADD
        H09603.Text = IIf(Not IsDBNull(Rd("tb1_H09603")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09603")), "0") 'V3.0.0.1 ADD
        H09703.Text = IIf(Not IsDBNull(Rd("tb1_H09703")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09703")), "0") 'V3.0.0.1 ADD
        H09803.Text = IIf(Not IsDBNull(Rd("tb1_H09803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09803")), "0") 'V3.0.0.1 ADD
        H09903.Text = IIf(Not IsDBNull(Rd("tb1_H09903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09903")), "0") 'V3.0.0.1 ADD
        H10003.Text = IIf(Not IsDBNull(Rd("tb1_H10003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10003")), "0") 'V3.0.0.1 ADD
        ' This is the text column of block 03, copied without number formatting.
        H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")), Rd("tb1_H01003"), "") 'V3.0.0.1 ADD
        ' The tb2_ group of block 03 is read from columns ending in 03, like the controls it
        ' fills.
        H13103.Text = IIf(Not IsDBNull(Rd("tb2_H13103")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13103")), "0") 'V3.0.0.1 ADD
        H13203.Text = IIf(Not IsDBNull(Rd("tb2_H13203")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13203")), "0") 'V3.0.0.1 ADD
        H13303.Text = IIf(Not IsDBNull(Rd("tb2_H13303")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13303")), "0") 'V3.0.0.1 ADD
        H13403.Text = IIf(Not IsDBNull(Rd("tb2_H13403")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13403")), "0") 'V3.0.0.1 ADD
        H13503.Text = IIf(Not IsDBNull(Rd("tb2_H13503")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13503")), "0") 'V3.0.0.1 ADD
        H13603.Text = IIf(Not IsDBNull(Rd("tb2_H13603")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13603")), "0") 'V3.0.0.1 ADD
        H13703.Text = IIf(Not IsDBNull(Rd("tb2_H13703")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13703")), "0") 'V3.0.0.1 ADD
        H13803.Text = IIf(Not IsDBNull(Rd("tb2_H13803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13803")), "0") 'V3.0.0.1 ADD
        H13903.Text = IIf(Not IsDBNull(Rd("tb2_H13903")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13903")), "0") 'V3.0.0.1 ADD
        H14003.Text = IIf(Not IsDBNull(Rd("tb2_H14003")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14003")), "0") 'V3.0.0.1 ADD

        ' Block 04 is the last numbered block and is laid out exactly like block 03.
        H09104.Text = IIf(Not IsDBNull(Rd("tb1_H09104")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09104")), "0") 'V3.0.0.1 ADD
        H09204.Text = IIf(Not IsDBNull(Rd("tb1_H09204")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09204")), "0") 'V3.0.0.1 ADD
        H09304.Text = IIf(Not IsDBNull(Rd("tb1_H09304")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09304")), "0") 'V3.0.0.1 ADD
        H09404.Text = IIf(Not IsDBNull(Rd("tb1_H09404")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09404")), "0") 'V3.0.0.1 ADD
        H09504.Text = IIf(Not IsDBNull(Rd("tb1_H09504")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09504")), "0") 'V3.0.0.1 ADD
        H09604.Text = IIf(Not IsDBNull(Rd("tb1_H09604")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09604")), "0") 'V3.0.0.1 ADD
        H09704.Text = IIf(Not IsDBNull(Rd("tb1_H09704")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09704")), "0") 'V3.0.0.1 ADD
        H09804.Text = IIf(Not IsDBNull(Rd("tb1_H09804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09804")), "0") 'V3.0.0.1 ADD
        H09904.Text = IIf(Not IsDBNull(Rd("tb1_H09904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09904")), "0") 'V3.0.0.1 ADD
        H10004.Text = IIf(Not IsDBNull(Rd("tb1_H10004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10004")), "0") 'V3.0.0.1 ADD
        ' This is the text column of block 04, where a null becomes an empty string.
        H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")), Rd("tb1_H01004"), "") 'V3.0.0.1 ADD
        ' The tb2_ group of block 04 holds numbers 131 to 140, the same as in the other blocks.
        H13104.Text = IIf(Not IsDBNull(Rd("tb2_H13104")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13104")), "0") 'V3.0.0.1 ADD
        H13204.Text = IIf(Not IsDBNull(Rd("tb2_H13204")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13204")), "0") 'V3.0.0.1 ADD
        H13304.Text = IIf(Not IsDBNull(Rd("tb2_H13304")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13304")), "0") 'V3.0.0.1 ADD
        H13404.Text = IIf(Not IsDBNull(Rd("tb2_H13404")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13404")), "0") 'V3.0.0.1 ADD
        H13504.Text = IIf(Not IsDBNull(Rd("tb2_H13504")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13504")), "0") 'V3.0.0.1 ADD
        H13604.Text = IIf(Not IsDBNull(Rd("tb2_H13604")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13604")), "0") 'V3.0.0.1 ADD
        H13704.Text = IIf(Not IsDBNull(Rd("tb2_H13704")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13704")), "0") 'V3.0.0.1 ADD
        H13804.Text = IIf(Not IsDBNull(Rd("tb2_H13804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13804")), "0") 'V3.0.0.1 ADD
        H13904.Text = IIf(Not IsDBNull(Rd("tb2_H13904")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13904")), "0") 'V3.0.0.1 ADD
        H14004.Text = IIf(Not IsDBNull(Rd("tb2_H14004")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14004")), "0") 'V3.0.0.1 ADD


        H091I.Text = IIf(Not IsDBNull(Rd("tb1_H091I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H091I")), "0") 'V3.0.0.1 ADD
        H092I.Text = IIf(Not IsDBNull(Rd("tb1_H092I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H092I")), "0") 'V3.0.0.1 ADD
        H093I.Text = IIf(Not IsDBNull(Rd("tb1_H093I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H093I")), "0") 'V3.0.0.1 ADD
        H094I.Text = IIf(Not IsDBNull(Rd("tb1_H094I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H094I")), "0") 'V3.0.0.1 ADD
        H095I.Text = IIf(Not IsDBNull(Rd("tb1_H095I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H095I")), "0") 'V3.0.0.1 ADD
        H096I.Text = IIf(Not IsDBNull(Rd("tb1_H096I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H096I")), "0") 'V3.0.0.1 ADD
        H097I.Text = IIf(Not IsDBNull(Rd("tb1_H097I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H097I")), "0") 'V3.0.0.1 ADD
        H098I.Text = IIf(Not IsDBNull(Rd("tb1_H098I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H098I")), "0") 'V3.0.0.1 ADD
        H099I.Text = IIf(Not IsDBNull(Rd("tb1_H099I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H099I")), "0") 'V3.0.0.1 ADD
        H100I.Text = IIf(Not IsDBNull(Rd("tb1_H100I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H100I")), "0") 'V3.0.0.1 ADD

        ' The I-suffixed tb2_ values come from columns H131I to H140I and use the same formatting
        ' and null rule as every other numeric field.
        H131I.Text = IIf(Not IsDBNull(Rd("tb2_H131I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H131I")), "0") 'V3.0.0.1 ADD
        H132I.Text = IIf(Not IsDBNull(Rd("tb2_H132I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H132I")), "0") 'V3.0.0.1 ADD
        H133I.Text = IIf(Not IsDBNull(Rd("tb2_H133I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H133I")), "0") 'V3.0.0.1 ADD
        H134I.Text = IIf(Not IsDBNull(Rd("tb2_H134I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H134I")), "0") 'V3.0.0.1 ADD
        H135I.Text = IIf(Not IsDBNull(Rd("tb2_H135I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H135I")), "0") 'V3.0.0.1 ADD
        H136I.Text = IIf(Not IsDBNull(Rd("tb2_H136I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H136I")), "0") 'V3.0.0.1 ADD
        H137I.Text = IIf(Not IsDBNull(Rd("tb2_H137I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H137I")), "0") 'V3.0.0.1 ADD
        H138I.Text = IIf(Not IsDBNull(Rd("tb2_H138I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H138I")), "0") 'V3.0.0.1 ADD
        H139I.Text = IIf(Not IsDBNull(Rd("tb2_H139I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H139I")), "0") 'V3.0.0.1 ADD
        H140I.Text = IIf(Not IsDBNull(Rd("tb2_H140I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H140I")), "0") 'V3.0.0.1 ADD

        ' The pattern 00 pads to two digits, so 5 shows as 05 and 13 stays 13. A null gives a
        ' single 0, not 00, so the empty case is not padded the way a stored value is.
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0") 'V3.0.0.1 ADD
        ' The pattern 000 pads to three digits, so 7 shows as 007 and 123 stays 123. A value above
        ' 999 is not cut, so 1234 shows as 1234. A null again gives an unpadded single 0.
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0") 'V3.0.0.1 ADD

        'V3.0.0.1 ADD START
        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")
        'V3.0.0.1 ADD E N D

        'V3.1.0.0 ADD START
        gupdchk(0) = ""
        ' Slot 0 is set to an empty string. Slots 1 and 2 then take the tb1_ and tb2_ UPDCHK
        ' values in that order, one per source. Unlike the display fields, these are assigned
        ' straight from the reader with no IsDBNull test and no formatting, so each slot holds the
        ' value exactly as the row returned it.
        gupdchk(1) = Rd("tb1_UPDCHK")
        gupdchk(2) = Rd("tb2_UPDCHK")
        ' The array is placed in session only after every field above has been filled. If any
        ' column read throws first, UpdChk keeps whatever it held before this call. The function
        ' has no path that returns False, so a failure reaches the caller only as an exception.
        Session("UpdChk") = gupdchk
        'V3.1.0.0 ADD E N D
        Return True

    End Function
End Class
