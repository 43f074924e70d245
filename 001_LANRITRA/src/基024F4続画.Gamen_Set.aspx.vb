' Fills the page's display controls from a single row of an ODBC result whose columns come from
' three sources, prefixed tb1_, tb2_ and tb3_. Numeric columns are shown as grouped whole numbers,
' a few columns are copied as raw text, and two code columns are zero-padded to fixed widths. The
' same set of item codes is repeated for suffixes 01 to 04 and then, for a subset, suffix I, each
' bound to a control of the matching name. Finally one UPDCHK value per source is stored in
' gupdchk and in the session, so the values stay available to later requests.
Partial Public Class 基024F4続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Expects Rd to be already positioned on a row by the caller. Reading a column before a
    ''' successful Read, or by a column name the query does not return, raises an exception from the
    ''' reader rather than making the method return False. Each assignment reads one column by name
    ''' and is independent of the others. The order of lines matters only because an exception stops
    ''' the method part-way, leaving earlier controls filled and later ones unchanged.
    ''' </summary>
    Private Function Gamen_Set(Rd As System.Data.Odbc.OdbcDataReader) As Boolean
        '項目へのセット
        H09201.Text = IIf(Not IsDBNull(Rd("tb1_H09201")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09201")), "0")
        ' IIf is a function, not an operator, so both value arguments are evaluated before the
        ' test is applied. String.Format therefore runs even when the column is DBNull, and its
        ' result is simply discarded. The Object that IIf returns is converted to String by the
        ' Text assignment.
        H09501.Text = IIf(Not IsDBNull(Rd("tb1_H09501")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09501")), "0")
        H09801.Text = IIf(Not IsDBNull(Rd("tb1_H09801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09801")), "0")
        H09101.Text = IIf(Not IsDBNull(Rd("tb1_H09101")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09101")), "0")
        H21101.Text = IIf(Not IsDBNull(Rd("tb1_H21101")), String.Format("{0:###,###,###,##0}", Rd("tb1_H21101")), "0")
        ' This value comes from a tb2_ column even though it sits among tb1_ items. The control
        ' name carries no source prefix, so the column name in the string, not the control,
        ' decides which source feeds each box. Changing a source means editing only the string.
        H11201.Text = IIf(Not IsDBNull(Rd("tb2_H11201")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11201")), "0")
        H09301.Text = IIf(Not IsDBNull(Rd("tb1_H09301")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09301")), "0")
        H09401.Text = IIf(Not IsDBNull(Rd("tb1_H09401")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09401")), "0")
        H21201.Text = IIf(Not IsDBNull(Rd("tb1_H21201")), String.Format("{0:###,###,###,##0}", Rd("tb1_H21201")), "0")
        H11501.Text = IIf(Not IsDBNull(Rd("tb2_H11501")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11501")), "0")
        H09601.Text = IIf(Not IsDBNull(Rd("tb1_H09601")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09601")), "0")
        H09701.Text = IIf(Not IsDBNull(Rd("tb1_H09701")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09701")), "0")
        H21301.Text = IIf(Not IsDBNull(Rd("tb1_H21301")), String.Format("{0:###,###,###,##0}", Rd("tb1_H21301")), "0")
        H11801.Text = IIf(Not IsDBNull(Rd("tb2_H11801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11801")), "0")
        H09901.Text = IIf(Not IsDBNull(Rd("tb1_H09901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09901")), "0")
        H10001.Text = IIf(Not IsDBNull(Rd("tb1_H10001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10001")), "0")
        ' tb3_ columns feed the H172, H175 and H178 items here and the H192, H195 and H198 items
        ' further down; the same split recurs in every run.
        H17201.Text = IIf(Not IsDBNull(Rd("tb3_H17201")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17201")), "0")
        H17501.Text = IIf(Not IsDBNull(Rd("tb3_H17501")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17501")), "0")
        H17801.Text = IIf(Not IsDBNull(Rd("tb3_H17801")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17801")), "0")
        ' Unlike the numeric items, this column is assigned as it comes from the reader, with no
        ' number formatting, and a DBNull becomes an empty string rather than "0". The value
        ' becomes text through the implicit conversion on assignment, so the column's own type
        ' decides how it looks.
        H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")), Rd("tb1_H01001"), "")
        ' From here to the H158 line the values are tb2_ columns, covering H131 to H140 and H221
        ' to H223, followed by H152, H155 and H158.
        H13201.Text = IIf(Not IsDBNull(Rd("tb2_H13201")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13201")), "0")
        H13501.Text = IIf(Not IsDBNull(Rd("tb2_H13501")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13501")), "0")
        H13801.Text = IIf(Not IsDBNull(Rd("tb2_H13801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13801")), "0")
        H13101.Text = IIf(Not IsDBNull(Rd("tb2_H13101")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13101")), "0")
        H22101.Text = IIf(Not IsDBNull(Rd("tb2_H22101")), String.Format("{0:###,###,###,##0}", Rd("tb2_H22101")), "0")
        H13301.Text = IIf(Not IsDBNull(Rd("tb2_H13301")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13301")), "0")
        H13401.Text = IIf(Not IsDBNull(Rd("tb2_H13401")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13401")), "0")
        H22201.Text = IIf(Not IsDBNull(Rd("tb2_H22201")), String.Format("{0:###,###,###,##0}", Rd("tb2_H22201")), "0")
        H13601.Text = IIf(Not IsDBNull(Rd("tb2_H13601")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13601")), "0")
        H13701.Text = IIf(Not IsDBNull(Rd("tb2_H13701")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13701")), "0")
        H22301.Text = IIf(Not IsDBNull(Rd("tb2_H22301")), String.Format("{0:###,###,###,##0}", Rd("tb2_H22301")), "0")
        H13901.Text = IIf(Not IsDBNull(Rd("tb2_H13901")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13901")), "0")
        H14001.Text = IIf(Not IsDBNull(Rd("tb2_H14001")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14001")), "0")
        ' H152, H155 and H158 close the tb2_ part of each numbered run, just before the last tb3_
        ' group.
        H15201.Text = IIf(Not IsDBNull(Rd("tb2_H15201")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15201")), "0")
        H15501.Text = IIf(Not IsDBNull(Rd("tb2_H15501")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15501")), "0")
        H15801.Text = IIf(Not IsDBNull(Rd("tb2_H15801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15801")), "0")
        H19201.Text = IIf(Not IsDBNull(Rd("tb3_H19201")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19201")), "0")
        H19501.Text = IIf(Not IsDBNull(Rd("tb3_H19501")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19501")), "0")
        H19801.Text = IIf(Not IsDBNull(Rd("tb3_H19801")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19801")), "0")
        H09202.Text = IIf(Not IsDBNull(Rd("tb1_H09202")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09202")), "0")
        H09502.Text = IIf(Not IsDBNull(Rd("tb1_H09502")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09502")), "0")
        H09802.Text = IIf(Not IsDBNull(Rd("tb1_H09802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09802")), "0")
        H09102.Text = IIf(Not IsDBNull(Rd("tb1_H09102")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09102")), "0")
        H21102.Text = IIf(Not IsDBNull(Rd("tb1_H21102")), String.Format("{0:###,###,###,##0}", Rd("tb1_H21102")), "0")
        H11202.Text = IIf(Not IsDBNull(Rd("tb2_H11202")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11202")), "0")
        H09302.Text = IIf(Not IsDBNull(Rd("tb1_H09302")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09302")), "0")
        H09402.Text = IIf(Not IsDBNull(Rd("tb1_H09402")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09402")), "0")
        H21202.Text = IIf(Not IsDBNull(Rd("tb1_H21202")), String.Format("{0:###,###,###,##0}", Rd("tb1_H21202")), "0")
        H11502.Text = IIf(Not IsDBNull(Rd("tb2_H11502")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11502")), "0")
        H09602.Text = IIf(Not IsDBNull(Rd("tb1_H09602")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09602")), "0")
        H09702.Text = IIf(Not IsDBNull(Rd("tb1_H09702")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09702")), "0")
        H21302.Text = IIf(Not IsDBNull(Rd("tb1_H21302")), String.Format("{0:###,###,###,##0}", Rd("tb1_H21302")), "0")
        H11802.Text = IIf(Not IsDBNull(Rd("tb2_H11802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11802")), "0")
        H09902.Text = IIf(Not IsDBNull(Rd("tb1_H09902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09902")), "0")
        H10002.Text = IIf(Not IsDBNull(Rd("tb1_H10002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10002")), "0")
        H17202.Text = IIf(Not IsDBNull(Rd("tb3_H17202")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17202")), "0")
        H17502.Text = IIf(Not IsDBNull(Rd("tb3_H17502")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17502")), "0")
        H17802.Text = IIf(Not IsDBNull(Rd("tb3_H17802")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17802")), "0")
        ' As in the first run, this text column gets no numeric formatting and falls back to an
        ' empty string on DBNull.
        H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")), Rd("tb1_H01002"), "")
        H13202.Text = IIf(Not IsDBNull(Rd("tb2_H13202")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13202")), "0")
        H13502.Text = IIf(Not IsDBNull(Rd("tb2_H13502")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13502")), "0")
        H13802.Text = IIf(Not IsDBNull(Rd("tb2_H13802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13802")), "0")
        H13102.Text = IIf(Not IsDBNull(Rd("tb2_H13102")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13102")), "0")
        H22102.Text = IIf(Not IsDBNull(Rd("tb2_H22102")), String.Format("{0:###,###,###,##0}", Rd("tb2_H22102")), "0")
        H13302.Text = IIf(Not IsDBNull(Rd("tb2_H13302")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13302")), "0")
        H13402.Text = IIf(Not IsDBNull(Rd("tb2_H13402")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13402")), "0")
        H22202.Text = IIf(Not IsDBNull(Rd("tb2_H22202")), String.Format("{0:###,###,###,##0}", Rd("tb2_H22202")), "0")
        H13602.Text = IIf(Not IsDBNull(Rd("tb2_H13602")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13602")), "0")
        H13702.Text = IIf(Not IsDBNull(Rd("tb2_H13702")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13702")), "0")
        H22302.Text = IIf(Not IsDBNull(Rd("tb2_H22302")), String.Format("{0:###,###,###,##0}", Rd("tb2_H22302")), "0")
        H13902.Text = IIf(Not IsDBNull(Rd("tb2_H13902")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13902")), "0")
        H14002.Text = IIf(Not IsDBNull(Rd("tb2_H14002")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14002")), "0")
        H15202.Text = IIf(Not IsDBNull(Rd("tb2_H15202")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15202")), "0")
        H15502.Text = IIf(Not IsDBNull(Rd("tb2_H15502")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15502")), "0")
        H15802.Text = IIf(Not IsDBNull(Rd("tb2_H15802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15802")), "0")
        H19202.Text = IIf(Not IsDBNull(Rd("tb3_H19202")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19202")), "0")
        H19502.Text = IIf(Not IsDBNull(Rd("tb3_H19502")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19502")), "0")
        H19802.Text = IIf(Not IsDBNull(Rd("tb3_H19802")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19802")), "0")
        ' Third run, suffix 03, with the same codes and the same sources as the 01 and 02 runs.
        H09203.Text = IIf(Not IsDBNull(Rd("tb1_H09203")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09203")), "0")
        H09503.Text = IIf(Not IsDBNull(Rd("tb1_H09503")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09503")), "0")
        H09803.Text = IIf(Not IsDBNull(Rd("tb1_H09803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09803")), "0")
        H09103.Text = IIf(Not IsDBNull(Rd("tb1_H09103")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09103")), "0")
        H21103.Text = IIf(Not IsDBNull(Rd("tb1_H21103")), String.Format("{0:###,###,###,##0}", Rd("tb1_H21103")), "0")
        H11203.Text = IIf(Not IsDBNull(Rd("tb2_H11203")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11203")), "0")
        H09303.Text = IIf(Not IsDBNull(Rd("tb1_H09303")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09303")), "0")
        H09403.Text = IIf(Not IsDBNull(Rd("tb1_H09403")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09403")), "0")
        H21203.Text = IIf(Not IsDBNull(Rd("tb1_H21203")), String.Format("{0:###,###,###,##0}", Rd("tb1_H21203")), "0")
        H11503.Text = IIf(Not IsDBNull(Rd("tb2_H11503")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11503")), "0")
        H09603.Text = IIf(Not IsDBNull(Rd("tb1_H09603")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09603")), "0")
        H09703.Text = IIf(Not IsDBNull(Rd("tb1_H09703")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09703")), "0")
        H21303.Text = IIf(Not IsDBNull(Rd("tb1_H21303")), String.Format("{0:###,###,###,##0}", Rd("tb1_H21303")), "0")
        H11803.Text = IIf(Not IsDBNull(Rd("tb2_H11803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11803")), "0")
        H09903.Text = IIf(Not IsDBNull(Rd("tb1_H09903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09903")), "0")
        H10003.Text = IIf(Not IsDBNull(Rd("tb1_H10003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10003")), "0")
        H17203.Text = IIf(Not IsDBNull(Rd("tb3_H17203")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17203")), "0")
        H17503.Text = IIf(Not IsDBNull(Rd("tb3_H17503")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17503")), "0")
        H17803.Text = IIf(Not IsDBNull(Rd("tb3_H17803")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17803")), "0")
        ' Text item for suffix 03, copied raw; DBNull gives an empty string.
        H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")), Rd("tb1_H01003"), "")
        H13203.Text = IIf(Not IsDBNull(Rd("tb2_H13203")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13203")), "0")
        H13503.Text = IIf(Not IsDBNull(Rd("tb2_H13503")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13503")), "0")
        H13803.Text = IIf(Not IsDBNull(Rd("tb2_H13803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13803")), "0")
        H13103.Text = IIf(Not IsDBNull(Rd("tb2_H13103")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13103")), "0")
        H22103.Text = IIf(Not IsDBNull(Rd("tb2_H22103")), String.Format("{0:###,###,###,##0}", Rd("tb2_H22103")), "0")
        H13303.Text = IIf(Not IsDBNull(Rd("tb2_H13303")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13303")), "0")
        H13403.Text = IIf(Not IsDBNull(Rd("tb2_H13403")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13403")), "0")
        H22203.Text = IIf(Not IsDBNull(Rd("tb2_H22203")), String.Format("{0:###,###,###,##0}", Rd("tb2_H22203")), "0")
        H13603.Text = IIf(Not IsDBNull(Rd("tb2_H13603")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13603")), "0")
        H13703.Text = IIf(Not IsDBNull(Rd("tb2_H13703")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13703")), "0")
        H22303.Text = IIf(Not IsDBNull(Rd("tb2_H22303")), String.Format("{0:###,###,###,##0}", Rd("tb2_H22303")), "0")
        H13903.Text = IIf(Not IsDBNull(Rd("tb2_H13903")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13903")), "0")
        H14003.Text = IIf(Not IsDBNull(Rd("tb2_H14003")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14003")), "0")
        H15203.Text = IIf(Not IsDBNull(Rd("tb2_H15203")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15203")), "0")
        H15503.Text = IIf(Not IsDBNull(Rd("tb2_H15503")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15503")), "0")
        H15803.Text = IIf(Not IsDBNull(Rd("tb2_H15803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15803")), "0")
        H19203.Text = IIf(Not IsDBNull(Rd("tb3_H19203")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19203")), "0")
        H19503.Text = IIf(Not IsDBNull(Rd("tb3_H19503")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19503")), "0")
        H19803.Text = IIf(Not IsDBNull(Rd("tb3_H19803")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19803")), "0")
        ' Fourth and last numbered run, suffix 04; no higher suffix is filled by this method.
        H09204.Text = IIf(Not IsDBNull(Rd("tb1_H09204")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09204")), "0")
        H09504.Text = IIf(Not IsDBNull(Rd("tb1_H09504")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09504")), "0")
        H09804.Text = IIf(Not IsDBNull(Rd("tb1_H09804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09804")), "0")
        H09104.Text = IIf(Not IsDBNull(Rd("tb1_H09104")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09104")), "0")
        H21104.Text = IIf(Not IsDBNull(Rd("tb1_H21104")), String.Format("{0:###,###,###,##0}", Rd("tb1_H21104")), "0")
        H11204.Text = IIf(Not IsDBNull(Rd("tb2_H11204")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11204")), "0")
        H09304.Text = IIf(Not IsDBNull(Rd("tb1_H09304")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09304")), "0")
        H09404.Text = IIf(Not IsDBNull(Rd("tb1_H09404")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09404")), "0")
        H21204.Text = IIf(Not IsDBNull(Rd("tb1_H21204")), String.Format("{0:###,###,###,##0}", Rd("tb1_H21204")), "0")
        H11504.Text = IIf(Not IsDBNull(Rd("tb2_H11504")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11504")), "0")
        H09604.Text = IIf(Not IsDBNull(Rd("tb1_H09604")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09604")), "0")
        H09704.Text = IIf(Not IsDBNull(Rd("tb1_H09704")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09704")), "0")
        H21304.Text = IIf(Not IsDBNull(Rd("tb1_H21304")), String.Format("{0:###,###,###,##0}", Rd("tb1_H21304")), "0")
        H11804.Text = IIf(Not IsDBNull(Rd("tb2_H11804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11804")), "0")
        H09904.Text = IIf(Not IsDBNull(Rd("tb1_H09904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09904")), "0")
        H10004.Text = IIf(Not IsDBNull(Rd("tb1_H10004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10004")), "0")
        H17204.Text = IIf(Not IsDBNull(Rd("tb3_H17204")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17204")), "0")
        H17504.Text = IIf(Not IsDBNull(Rd("tb3_H17504")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17504")), "0")
        H17804.Text = IIf(Not IsDBNull(Rd("tb3_H17804")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17804")), "0")
        H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")), Rd("tb1_H01004"), "")
        H13204.Text = IIf(Not IsDBNull(Rd("tb2_H13204")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13204")), "0")
        H13504.Text = IIf(Not IsDBNull(Rd("tb2_H13504")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13504")), "0")
        H13804.Text = IIf(Not IsDBNull(Rd("tb2_H13804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13804")), "0")
        H13104.Text = IIf(Not IsDBNull(Rd("tb2_H13104")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13104")), "0")
        H22104.Text = IIf(Not IsDBNull(Rd("tb2_H22104")), String.Format("{0:###,###,###,##0}", Rd("tb2_H22104")), "0")
        H13304.Text = IIf(Not IsDBNull(Rd("tb2_H13304")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13304")), "0")
        H13404.Text = IIf(Not IsDBNull(Rd("tb2_H13404")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13404")), "0")
        H22204.Text = IIf(Not IsDBNull(Rd("tb2_H22204")), String.Format("{0:###,###,###,##0}", Rd("tb2_H22204")), "0")
        H13604.Text = IIf(Not IsDBNull(Rd("tb2_H13604")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13604")), "0")
        H13704.Text = IIf(Not IsDBNull(Rd("tb2_H13704")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13704")), "0")
        H22304.Text = IIf(Not IsDBNull(Rd("tb2_H22304")), String.Format("{0:###,###,###,##0}", Rd("tb2_H22304")), "0")
        H13904.Text = IIf(Not IsDBNull(Rd("tb2_H13904")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13904")), "0")
        H14004.Text = IIf(Not IsDBNull(Rd("tb2_H14004")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14004")), "0")
        H15204.Text = IIf(Not IsDBNull(Rd("tb2_H15204")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15204")), "0")
        H15504.Text = IIf(Not IsDBNull(Rd("tb2_H15504")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15504")), "0")
        H15804.Text = IIf(Not IsDBNull(Rd("tb2_H15804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15804")), "0")
        H19204.Text = IIf(Not IsDBNull(Rd("tb3_H19204")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19204")), "0")
        H19504.Text = IIf(Not IsDBNull(Rd("tb3_H19504")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19504")), "0")
        H19804.Text = IIf(Not IsDBNull(Rd("tb3_H19804")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19804")), "0")
        H092I.Text = IIf(Not IsDBNull(Rd("tb1_H092I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H092I")), "0")
        H095I.Text = IIf(Not IsDBNull(Rd("tb1_H095I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H095I")), "0")
        H098I.Text = IIf(Not IsDBNull(Rd("tb1_H098I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H098I")), "0")
        H091I.Text = IIf(Not IsDBNull(Rd("tb1_H091I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H091I")), "0")
        H211I.Text = IIf(Not IsDBNull(Rd("tb1_H211I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H211I")), "0")
        H093I.Text = IIf(Not IsDBNull(Rd("tb1_H093I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H093I")), "0")
        H094I.Text = IIf(Not IsDBNull(Rd("tb1_H094I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H094I")), "0")
        H212I.Text = IIf(Not IsDBNull(Rd("tb1_H212I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H212I")), "0")
        H096I.Text = IIf(Not IsDBNull(Rd("tb1_H096I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H096I")), "0")
        H097I.Text = IIf(Not IsDBNull(Rd("tb1_H097I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H097I")), "0")
        H213I.Text = IIf(Not IsDBNull(Rd("tb1_H213I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H213I")), "0")
        H099I.Text = IIf(Not IsDBNull(Rd("tb1_H099I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H099I")), "0")
        H100I.Text = IIf(Not IsDBNull(Rd("tb1_H100I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H100I")), "0")
        H112I.Text = IIf(Not IsDBNull(Rd("tb2_H112I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H112I")), "0")
        H115I.Text = IIf(Not IsDBNull(Rd("tb2_H115I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H115I")), "0")
        H118I.Text = IIf(Not IsDBNull(Rd("tb2_H118I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H118I")), "0")
        H172I.Text = IIf(Not IsDBNull(Rd("tb3_H172I")), String.Format("{0:###,###,###,##0}", Rd("tb3_H172I")), "0")
        H175I.Text = IIf(Not IsDBNull(Rd("tb3_H175I")), String.Format("{0:###,###,###,##0}", Rd("tb3_H175I")), "0")
        H178I.Text = IIf(Not IsDBNull(Rd("tb3_H178I")), String.Format("{0:###,###,###,##0}", Rd("tb3_H178I")), "0")
        ' H135I is filled before H132I, the reverse of the numbered runs; since each line touches
        ' only its own control, the order has no effect on the result.
        H135I.Text = IIf(Not IsDBNull(Rd("tb2_H135I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H135I")), "0")
        H132I.Text = IIf(Not IsDBNull(Rd("tb2_H132I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H132I")), "0")
        H138I.Text = IIf(Not IsDBNull(Rd("tb2_H138I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H138I")), "0")
        H131I.Text = IIf(Not IsDBNull(Rd("tb2_H131I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H131I")), "0")
        H221I.Text = IIf(Not IsDBNull(Rd("tb2_H221I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H221I")), "0")
        H133I.Text = IIf(Not IsDBNull(Rd("tb2_H133I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H133I")), "0")
        H134I.Text = IIf(Not IsDBNull(Rd("tb2_H134I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H134I")), "0")
        H222I.Text = IIf(Not IsDBNull(Rd("tb2_H222I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H222I")), "0")
        H136I.Text = IIf(Not IsDBNull(Rd("tb2_H136I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H136I")), "0")
        H137I.Text = IIf(Not IsDBNull(Rd("tb2_H137I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H137I")), "0")
        H223I.Text = IIf(Not IsDBNull(Rd("tb2_H223I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H223I")), "0")
        H139I.Text = IIf(Not IsDBNull(Rd("tb2_H139I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H139I")), "0")
        H140I.Text = IIf(Not IsDBNull(Rd("tb2_H140I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H140I")), "0")
        H152I.Text = IIf(Not IsDBNull(Rd("tb2_H152I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H152I")), "0")
        H155I.Text = IIf(Not IsDBNull(Rd("tb2_H155I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H155I")), "0")
        H158I.Text = IIf(Not IsDBNull(Rd("tb2_H158I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H158I")), "0")
        H192I.Text = IIf(Not IsDBNull(Rd("tb3_H192I")), String.Format("{0:###,###,###,##0}", Rd("tb3_H192I")), "0")
        H195I.Text = IIf(Not IsDBNull(Rd("tb3_H195I")), String.Format("{0:###,###,###,##0}", Rd("tb3_H195I")), "0")
        H198I.Text = IIf(Not IsDBNull(Rd("tb3_H198I")), String.Format("{0:###,###,###,##0}", Rd("tb3_H198I")), "0")
        ' The 00 format zero-pads the code to two digits, so 5 shows as "05" and 47 as "47". A
        ' value of three or more digits is not cut: 123 stays "123". A DBNull shows as a single
        ' "0", not "00", so a missing code and a stored zero look different here. Any fractional
        ' part would be rounded away by the integer format.
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' Same approach with three digits: 7 becomes "007" and 42 becomes "042", while 1234 keeps
        ' all four digits. A DBNull again falls back to "0" rather than "000".
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")
        '更新チェック値のセット
        gupdchk(0) = ""
        ' Unlike every value above, the UPDCHK columns are converted with CStr and have no DBNull
        ' test. CStr on DBNull raises InvalidCastException, so the query must return a non-null
        ' value for each of the three. Otherwise the method stops here, after all controls are
        ' filled and before the session is updated. Slot 0 has just been blanked, and slots 1 to 3
        ' take tb1_, tb2_ and tb3_ in that order.
        gupdchk(1) = CStr(Rd("tb1_UPDCHK"))
        ' The index-to-source order set here is what ends up in the session, so anything reading
        ' these slots must use the same order.
        gupdchk(2) = CStr(Rd("tb2_UPDCHK"))
        ' The tb3_ value goes into slot 3, the last one written, so gupdchk must already exist
        ' with room for index 3.
        gupdchk(3) = CStr(Rd("tb3_UPDCHK"))
        ' gupdchk is not declared in this method. Storing it in Session under the key "UpdChk"
        ' keeps the four values available on later requests from the same session, since a page
        ' instance does not survive between requests. Each call overwrites the previous entry, so
        ' the entry reflects the row loaded by the most recent call.
        Session("UpdChk") = gupdchk

        ' There is no path that returns False. A missing column, a failed CStr or a reader without
        ' a current row surfaces as an exception to the caller instead, so a caller checking the
        ' Boolean only ever sees True.
        Return True
    End Function
End Class
