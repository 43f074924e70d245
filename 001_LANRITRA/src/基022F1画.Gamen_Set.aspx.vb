' Copies one already-read database row into the page's labels or text boxes, turning each column
' into display text. Gamen_Set reads columns prefixed tb1_, tb2_ and tb3_ from the same reader
' row. Most numeric columns become digit-grouped strings, and a few code columns become
' zero-padded strings. Text columns are copied as they are. After filling the controls, it saves
' the three UPDCHK values from the row in session state under "UpdChk", so that later requests can
' read them. The caller must open the reader and advance it onto a row before calling.
Imports System.Data.Odbc
Imports CHKIB.common

Partial Class 基022F1画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills every display control from the current row of Rd and returns True. Rd must already be
    ''' positioned on a row by a successful Read, because each Rd("name") lookup reads that current
    ''' row. Every column name used below must exist in the result set, or the indexer throws and
    ''' the remaining controls and the session entry are left unchanged. Each assignment is
    ''' independent of the others, so reordering them only changes which missing column fails first.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        ' Pattern used for most numeric fields: IsDBNull picks between the formatted value and the
        ' literal "0". The format "#,###,###,##0" groups thousands and keeps at least one digit
        ' with no decimals. For example, 1234567 gives "1,234,567", 0 gives "0", -1500 gives
        ' "-1,500", and a fractional 1234.4 is rounded to "1,234". The separator comes from the
        ' current thread culture, because no format provider is passed.
        H01301.Text = IIf(Not IsDBNull(Rd("tb1_H01301")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01301")), "0")
        ' IIf is an ordinary function, not a short-circuit operator, so String.Format runs with
        ' Rd's value even when the column is DBNull. Only the chosen branch reaches Text. Any
        ' change that makes the true branch fail on DBNull would break null columns, unless it is
        ' rewritten with If(...) or an If block.
        H01401.Text = IIf(Not IsDBNull(Rd("tb1_H01401")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01401")), "0")
        H01501.Text = IIf(Not IsDBNull(Rd("tb1_H01501")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01501")), "0")
        H01601.Text = IIf(Not IsDBNull(Rd("tb1_H01601")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01601")), "0")
        ' The H011 and H012 columns come after H013 to H016 here. Because every statement writes
        ' its own control, this placement has no effect on the result.
        H01101.Text = IIf(Not IsDBNull(Rd("tb1_H01101")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01101")), "0")
        H01201.Text = IIf(Not IsDBNull(Rd("tb1_H01201")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01201")), "0")
        H01701.Text = IIf(Not IsDBNull(Rd("tb1_H01701")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01701")), "0")
        H01801.Text = IIf(Not IsDBNull(Rd("tb1_H01801")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01801")), "0")
        H01901.Text = IIf(Not IsDBNull(Rd("tb1_H01901")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01901")), "0")
        H02001.Text = IIf(Not IsDBNull(Rd("tb1_H02001")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H02001")), "0")
        ' "###,##0" gives the same output as the longer pattern. A comma between digit
        ' placeholders turns on grouping for every digit, and the count of leading # signs does
        ' not limit the width. For example, 1234567 still becomes "1,234,567". The same holds at
        ' every H022 field below.
        H02201.Text = IIf(Not IsDBNull(Rd("tb1_H02201")),
                  String.Format("{0:###,##0}", Rd("tb1_H02201")), "0")
        ' From here the values come from tb2_-prefixed columns of the same row, not tb1_. The
        ' control name keeps the part after the prefix, so tb2_H02301 feeds H02301.
        H02301.Text = IIf(Not IsDBNull(Rd("tb2_H02301")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02301")), "0")
        H02401.Text = IIf(Not IsDBNull(Rd("tb2_H02401")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02401")), "0")
        H02501.Text = IIf(Not IsDBNull(Rd("tb2_H02501")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02501")), "0")
        H02601.Text = IIf(Not IsDBNull(Rd("tb2_H02601")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02601")), "0")
        ' These four H093 to H096 fields read tb3_-prefixed columns, the third source in the row.
        H09301.Text = IIf(Not IsDBNull(Rd("tb3_H09301")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09301")), "0")
        H09401.Text = IIf(Not IsDBNull(Rd("tb3_H09401")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09401")), "0")
        H09501.Text = IIf(Not IsDBNull(Rd("tb3_H09501")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09501")), "0")
        H09601.Text = IIf(Not IsDBNull(Rd("tb3_H09601")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09601")), "0")

        ' This text field is copied without formatting, and a null becomes "" rather than "0". IIf
        ' returns Object, so assigning it to Text relies on Visual Basic's implicit conversion to
        ' String. The same handling applies to the H010 field in each of the numbered blocks that
        ' follow.
        H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")),
                  Rd("tb1_H01001"), "")
        ' H053 to H056 come from tb2_ and use the grouped numeric pattern, like the H023 to H026
        ' run above.
        H05301.Text = IIf(Not IsDBNull(Rd("tb2_H05301")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05301")), "0")
        H05401.Text = IIf(Not IsDBNull(Rd("tb2_H05401")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05401")), "0")
        H05501.Text = IIf(Not IsDBNull(Rd("tb2_H05501")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05501")), "0")
        H05601.Text = IIf(Not IsDBNull(Rd("tb2_H05601")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05601")), "0")

        ' The format "{0:0}" rounds to a whole number and adds no group separators. For example,
        ' 12345 gives "12345", not "12,345". A null still shows "0".
        H04101.Text = IIf(Not IsDBNull(Rd("tb1_H04101")),
                  String.Format("{0:0}", Rd("tb1_H04101")), "0")
        ' H063 to H066 are assigned before H057 to H060. Both runs use tb2_ columns and the same
        ' grouped pattern.
        H06301.Text = IIf(Not IsDBNull(Rd("tb2_H06301")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06301")), "0")
        H06401.Text = IIf(Not IsDBNull(Rd("tb2_H06401")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06401")), "0")
        H06501.Text = IIf(Not IsDBNull(Rd("tb2_H06501")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06501")), "0")
        H06601.Text = IIf(Not IsDBNull(Rd("tb2_H06601")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06601")), "0")
        H05701.Text = IIf(Not IsDBNull(Rd("tb2_H05701")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05701")), "0")
        H05801.Text = IIf(Not IsDBNull(Rd("tb2_H05801")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05801")), "0")
        H05901.Text = IIf(Not IsDBNull(Rd("tb2_H05901")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05901")), "0")
        H06001.Text = IIf(Not IsDBNull(Rd("tb2_H06001")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06001")), "0")
        ' H113 to H116 close each numbered block and read tb3_ columns.
        H11301.Text = IIf(Not IsDBNull(Rd("tb3_H11301")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11301")), "0")
        H11401.Text = IIf(Not IsDBNull(Rd("tb3_H11401")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11401")), "0")
        H11501.Text = IIf(Not IsDBNull(Rd("tb3_H11501")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11501")), "0")
        H11601.Text = IIf(Not IsDBNull(Rd("tb3_H11601")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11601")), "0")

        H01302.Text = IIf(Not IsDBNull(Rd("tb1_H01302")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01302")), "0")
        H01402.Text = IIf(Not IsDBNull(Rd("tb1_H01402")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01402")), "0")
        H01502.Text = IIf(Not IsDBNull(Rd("tb1_H01502")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01502")), "0")
        H01602.Text = IIf(Not IsDBNull(Rd("tb1_H01602")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01602")), "0")
        H01102.Text = IIf(Not IsDBNull(Rd("tb1_H01102")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01102")), "0")
        H01202.Text = IIf(Not IsDBNull(Rd("tb1_H01202")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01202")), "0")
        H01702.Text = IIf(Not IsDBNull(Rd("tb1_H01702")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01702")), "0")
        H01802.Text = IIf(Not IsDBNull(Rd("tb1_H01802")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01802")), "0")
        H01902.Text = IIf(Not IsDBNull(Rd("tb1_H01902")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01902")), "0")
        H02002.Text = IIf(Not IsDBNull(Rd("tb1_H02002")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H02002")), "0")
        H02202.Text = IIf(Not IsDBNull(Rd("tb1_H02202")),
                  String.Format("{0:###,##0}", Rd("tb1_H02202")), "0")
        H02302.Text = IIf(Not IsDBNull(Rd("tb2_H02302")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02302")), "0")
        H02402.Text = IIf(Not IsDBNull(Rd("tb2_H02402")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02402")), "0")
        H02502.Text = IIf(Not IsDBNull(Rd("tb2_H02502")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02502")), "0")
        H02602.Text = IIf(Not IsDBNull(Rd("tb2_H02602")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02602")), "0")
        H09302.Text = IIf(Not IsDBNull(Rd("tb3_H09302")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09302")), "0")
        H09402.Text = IIf(Not IsDBNull(Rd("tb3_H09402")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09402")), "0")
        H09502.Text = IIf(Not IsDBNull(Rd("tb3_H09502")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09502")), "0")
        H09602.Text = IIf(Not IsDBNull(Rd("tb3_H09602")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09602")), "0")

        H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")),
                  Rd("tb1_H01002"), "")

        H05302.Text = IIf(Not IsDBNull(Rd("tb2_H05302")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05302")), "0")
        H05402.Text = IIf(Not IsDBNull(Rd("tb2_H05402")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05402")), "0")
        H05502.Text = IIf(Not IsDBNull(Rd("tb2_H05502")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05502")), "0")
        H05602.Text = IIf(Not IsDBNull(Rd("tb2_H05602")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05602")), "0")

        H04102.Text = IIf(Not IsDBNull(Rd("tb1_H04102")),
                  String.Format("{0:0}", Rd("tb1_H04102")), "0")
        H06302.Text = IIf(Not IsDBNull(Rd("tb2_H06302")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06302")), "0")
        H06402.Text = IIf(Not IsDBNull(Rd("tb2_H06402")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06402")), "0")
        H06502.Text = IIf(Not IsDBNull(Rd("tb2_H06502")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06502")), "0")
        H06602.Text = IIf(Not IsDBNull(Rd("tb2_H06602")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06602")), "0")
        H05702.Text = IIf(Not IsDBNull(Rd("tb2_H05702")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05702")), "0")
        H05802.Text = IIf(Not IsDBNull(Rd("tb2_H05802")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05802")), "0")
        H05902.Text = IIf(Not IsDBNull(Rd("tb2_H05902")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05902")), "0")
        H06002.Text = IIf(Not IsDBNull(Rd("tb2_H06002")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06002")), "0")
        H11302.Text = IIf(Not IsDBNull(Rd("tb3_H11302")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11302")), "0")
        H11402.Text = IIf(Not IsDBNull(Rd("tb3_H11402")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11402")), "0")
        H11502.Text = IIf(Not IsDBNull(Rd("tb3_H11502")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11502")), "0")
        H11602.Text = IIf(Not IsDBNull(Rd("tb3_H11602")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11602")), "0")

        ' Third block: the same layout and formats as the first, with the suffix 03 on both the
        ' control and the column.
        H01303.Text = IIf(Not IsDBNull(Rd("tb1_H01303")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01303")), "0")
        H01403.Text = IIf(Not IsDBNull(Rd("tb1_H01403")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01403")), "0")
        H01503.Text = IIf(Not IsDBNull(Rd("tb1_H01503")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01503")), "0")
        H01603.Text = IIf(Not IsDBNull(Rd("tb1_H01603")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01603")), "0")
        H01103.Text = IIf(Not IsDBNull(Rd("tb1_H01103")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01103")), "0")
        H01203.Text = IIf(Not IsDBNull(Rd("tb1_H01203")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01203")), "0")
        H01703.Text = IIf(Not IsDBNull(Rd("tb1_H01703")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01703")), "0")
        H01803.Text = IIf(Not IsDBNull(Rd("tb1_H01803")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01803")), "0")
        H01903.Text = IIf(Not IsDBNull(Rd("tb1_H01903")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01903")), "0")
        H02003.Text = IIf(Not IsDBNull(Rd("tb1_H02003")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H02003")), "0")
        H02203.Text = IIf(Not IsDBNull(Rd("tb1_H02203")),
                  String.Format("{0:###,##0}", Rd("tb1_H02203")), "0")
        H02303.Text = IIf(Not IsDBNull(Rd("tb2_H02303")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02303")), "0")
        H02403.Text = IIf(Not IsDBNull(Rd("tb2_H02403")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02403")), "0")
        H02503.Text = IIf(Not IsDBNull(Rd("tb2_H02503")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02503")), "0")
        H02603.Text = IIf(Not IsDBNull(Rd("tb2_H02603")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02603")), "0")
        H09303.Text = IIf(Not IsDBNull(Rd("tb3_H09303")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09303")), "0")
        H09403.Text = IIf(Not IsDBNull(Rd("tb3_H09403")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09403")), "0")
        H09503.Text = IIf(Not IsDBNull(Rd("tb3_H09503")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09503")), "0")
        H09603.Text = IIf(Not IsDBNull(Rd("tb3_H09603")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09603")), "0")

        H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")),
                  Rd("tb1_H01003"), "")

        H05303.Text = IIf(Not IsDBNull(Rd("tb2_H05303")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05303")), "0")
        H05403.Text = IIf(Not IsDBNull(Rd("tb2_H05403")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05403")), "0")
        H05503.Text = IIf(Not IsDBNull(Rd("tb2_H05503")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05503")), "0")
        H05603.Text = IIf(Not IsDBNull(Rd("tb2_H05603")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05603")), "0")

        H04103.Text = IIf(Not IsDBNull(Rd("tb1_H04103")),
                  String.Format("{0:0}", Rd("tb1_H04103")), "0")
        H06303.Text = IIf(Not IsDBNull(Rd("tb2_H06303")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06303")), "0")
        H06403.Text = IIf(Not IsDBNull(Rd("tb2_H06403")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06403")), "0")
        H06503.Text = IIf(Not IsDBNull(Rd("tb2_H06503")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06503")), "0")
        H06603.Text = IIf(Not IsDBNull(Rd("tb2_H06603")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06603")), "0")
        H05703.Text = IIf(Not IsDBNull(Rd("tb2_H05703")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05703")), "0")
        H05803.Text = IIf(Not IsDBNull(Rd("tb2_H05803")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05803")), "0")
        H05903.Text = IIf(Not IsDBNull(Rd("tb2_H05903")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05903")), "0")
        H06003.Text = IIf(Not IsDBNull(Rd("tb2_H06003")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06003")), "0")
        H11303.Text = IIf(Not IsDBNull(Rd("tb3_H11303")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11303")), "0")
        H11403.Text = IIf(Not IsDBNull(Rd("tb3_H11403")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11403")), "0")
        H11503.Text = IIf(Not IsDBNull(Rd("tb3_H11503")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11503")), "0")
        H11603.Text = IIf(Not IsDBNull(Rd("tb3_H11603")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11603")), "0")

        ' Fourth block: the same layout again, with the suffix 04.
        H01304.Text = IIf(Not IsDBNull(Rd("tb1_H01304")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01304")), "0")
        H01404.Text = IIf(Not IsDBNull(Rd("tb1_H01404")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01404")), "0")
        H01504.Text = IIf(Not IsDBNull(Rd("tb1_H01504")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01504")), "0")
        H01604.Text = IIf(Not IsDBNull(Rd("tb1_H01604")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01604")), "0")
        H01104.Text = IIf(Not IsDBNull(Rd("tb1_H01104")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01104")), "0")
        H01204.Text = IIf(Not IsDBNull(Rd("tb1_H01204")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01204")), "0")
        H01704.Text = IIf(Not IsDBNull(Rd("tb1_H01704")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01704")), "0")
        H01804.Text = IIf(Not IsDBNull(Rd("tb1_H01804")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01804")), "0")
        H01904.Text = IIf(Not IsDBNull(Rd("tb1_H01904")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H01904")), "0")
        H02004.Text = IIf(Not IsDBNull(Rd("tb1_H02004")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H02004")), "0")
        H02204.Text = IIf(Not IsDBNull(Rd("tb1_H02204")),
                  String.Format("{0:###,##0}", Rd("tb1_H02204")), "0")
        H02304.Text = IIf(Not IsDBNull(Rd("tb2_H02304")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02304")), "0")
        H02404.Text = IIf(Not IsDBNull(Rd("tb2_H02404")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02404")), "0")
        H02504.Text = IIf(Not IsDBNull(Rd("tb2_H02504")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02504")), "0")
        H02604.Text = IIf(Not IsDBNull(Rd("tb2_H02604")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H02604")), "0")
        H09304.Text = IIf(Not IsDBNull(Rd("tb3_H09304")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09304")), "0")
        H09404.Text = IIf(Not IsDBNull(Rd("tb3_H09404")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09404")), "0")
        H09504.Text = IIf(Not IsDBNull(Rd("tb3_H09504")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09504")), "0")
        H09604.Text = IIf(Not IsDBNull(Rd("tb3_H09604")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H09604")), "0")

        H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")),
                  Rd("tb1_H01004"), "")

        H05304.Text = IIf(Not IsDBNull(Rd("tb2_H05304")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05304")), "0")
        H05404.Text = IIf(Not IsDBNull(Rd("tb2_H05404")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05404")), "0")
        H05504.Text = IIf(Not IsDBNull(Rd("tb2_H05504")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05504")), "0")
        H05604.Text = IIf(Not IsDBNull(Rd("tb2_H05604")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05604")), "0")

        H04104.Text = IIf(Not IsDBNull(Rd("tb1_H04104")),
                  String.Format("{0:0}", Rd("tb1_H04104")), "0")
        H06304.Text = IIf(Not IsDBNull(Rd("tb2_H06304")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06304")), "0")
        H06404.Text = IIf(Not IsDBNull(Rd("tb2_H06404")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06404")), "0")
        H06504.Text = IIf(Not IsDBNull(Rd("tb2_H06504")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06504")), "0")
        H06604.Text = IIf(Not IsDBNull(Rd("tb2_H06604")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06604")), "0")
        H05704.Text = IIf(Not IsDBNull(Rd("tb2_H05704")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05704")), "0")
        H05804.Text = IIf(Not IsDBNull(Rd("tb2_H05804")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05804")), "0")
        H05904.Text = IIf(Not IsDBNull(Rd("tb2_H05904")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H05904")), "0")
        H06004.Text = IIf(Not IsDBNull(Rd("tb2_H06004")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H06004")), "0")
        H11304.Text = IIf(Not IsDBNull(Rd("tb3_H11304")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11304")), "0")
        H11404.Text = IIf(Not IsDBNull(Rd("tb3_H11404")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11404")), "0")
        H11504.Text = IIf(Not IsDBNull(Rd("tb3_H11504")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11504")), "0")
        H11604.Text = IIf(Not IsDBNull(Rd("tb3_H11604")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H11604")), "0")

        H013I.Text = IIf(Not IsDBNull(Rd("tb1_H013I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H013I")), "0")
        H014I.Text = IIf(Not IsDBNull(Rd("tb1_H014I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H014I")), "0")
        H015I.Text = IIf(Not IsDBNull(Rd("tb1_H015I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H015I")), "0")
        H016I.Text = IIf(Not IsDBNull(Rd("tb1_H016I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H016I")), "0")
        H011I.Text = IIf(Not IsDBNull(Rd("tb1_H011I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H011I")), "0")
        H012I.Text = IIf(Not IsDBNull(Rd("tb1_H012I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H012I")), "0")
        ' H024I and H025I read tb2_ columns even though the lines around them read tb1_. This
        ' matches the numbered blocks, where H024 and H025 also come from tb2_.
        H024I.Text = IIf(Not IsDBNull(Rd("tb2_H024I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H024I")), "0")
        H025I.Text = IIf(Not IsDBNull(Rd("tb2_H025I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H025I")), "0")
        H017I.Text = IIf(Not IsDBNull(Rd("tb1_H017I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H017I")), "0")
        H018I.Text = IIf(Not IsDBNull(Rd("tb1_H018I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H018I")), "0")
        H019I.Text = IIf(Not IsDBNull(Rd("tb1_H019I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H019I")), "0")
        H020I.Text = IIf(Not IsDBNull(Rd("tb1_H020I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb1_H020I")), "0")
        H022I.Text = IIf(Not IsDBNull(Rd("tb1_H022I")),
                  String.Format("{0:###,##0}", Rd("tb1_H022I")), "0")
        H023I.Text = IIf(Not IsDBNull(Rd("tb2_H023I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H023I")), "0")
        H026I.Text = IIf(Not IsDBNull(Rd("tb2_H026I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H026I")), "0")
        H093I.Text = IIf(Not IsDBNull(Rd("tb3_H093I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H093I")), "0")
        H094I.Text = IIf(Not IsDBNull(Rd("tb3_H094I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H094I")), "0")
        H095I.Text = IIf(Not IsDBNull(Rd("tb3_H095I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H095I")), "0")
        H096I.Text = IIf(Not IsDBNull(Rd("tb3_H096I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H096I")), "0")
        H053I.Text = IIf(Not IsDBNull(Rd("tb2_H053I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H053I")), "0")
        H054I.Text = IIf(Not IsDBNull(Rd("tb2_H054I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H054I")), "0")
        H055I.Text = IIf(Not IsDBNull(Rd("tb2_H055I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H055I")), "0")
        H056I.Text = IIf(Not IsDBNull(Rd("tb2_H056I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H056I")), "0")
        H057I.Text = IIf(Not IsDBNull(Rd("tb2_H057I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H057I")), "0")
        H058I.Text = IIf(Not IsDBNull(Rd("tb2_H058I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H058I")), "0")
        H059I.Text = IIf(Not IsDBNull(Rd("tb2_H059I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H059I")), "0")
        H060I.Text = IIf(Not IsDBNull(Rd("tb2_H060I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H060I")), "0")
        H063I.Text = IIf(Not IsDBNull(Rd("tb2_H063I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H063I")), "0")
        H064I.Text = IIf(Not IsDBNull(Rd("tb2_H064I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H064I")), "0")
        H065I.Text = IIf(Not IsDBNull(Rd("tb2_H065I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H065I")), "0")
        H066I.Text = IIf(Not IsDBNull(Rd("tb2_H066I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb2_H066I")), "0")

        ' H113I to H116I read tb3_ columns, like H113 to H116 in each numbered block.
        H113I.Text = IIf(Not IsDBNull(Rd("tb3_H113I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H113I")), "0")
        H114I.Text = IIf(Not IsDBNull(Rd("tb3_H114I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H114I")), "0")
        H115I.Text = IIf(Not IsDBNull(Rd("tb3_H115I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H115I")), "0")
        H116I.Text = IIf(Not IsDBNull(Rd("tb3_H116I")),
                  String.Format("{0:#,###,###,##0}", Rd("tb3_H116I")), "0")

        ' The format "{0:00}" pads to at least two digits, so 5 becomes "05" and 13 stays "13".
        ' The null fallback is the unpadded "0", so a missing value shows one digit rather than
        ' "00".
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")),
                  String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' The format "{0:000}" pads to three digits, so 7 becomes "007" and 42 becomes "042". A
        ' null again shows "0".
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")),
                  String.Format("{0:000}", Rd("tb1_保険者番号")), "0")

        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")),
                  Rd("tb1_省令8条"), "")

        ' Slot 0 is set to "" and holds no value from the row. Slots 1 to 3 line up with the tb1_,
        ' tb2_ and tb3_ prefixes in that order.
        gupdchk(0) = ""
        ' Unlike the display fields, the three UPDCHK columns are read with no IsDBNull check and
        ' no fallback. Whatever the reader returns goes straight into the array. A missing column
        ' name throws here, after every control has already been filled.
        gupdchk(1) = Rd("tb1_UPDCHK")
        gupdchk(2) = Rd("tb2_UPDCHK")
        gupdchk(3) = Rd("tb3_UPDCHK")
        ' The array is placed in session state under "UpdChk", which keeps it available to later
        ' requests from the same session. Because gupdchk is assigned before this line, the
        ' session entry reflects the row just read, not any earlier one.
        Session("UpdChk") = gupdchk

        ' Every path that reaches the end returns True. Any failure shows up as an exception from
        ' a column lookup, not as a False result.
        Return True
    End Function
End Class
