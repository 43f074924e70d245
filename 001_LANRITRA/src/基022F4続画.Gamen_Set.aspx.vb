' Copies one joined database row into the page's display controls and records the row's
' update-check values for later requests. Gamen_Set takes an ODBC reader already positioned on a
' row and reads columns whose tb1_, tb2_ and tb3_ prefixes mark three source tables. Each column
' goes to the control of the same name without the prefix. Numeric values get thousands
' separators, and text fields are copied as they are. The UPDCHK values of the three tables are
' then put in an array kept in Session under "UpdChk", so the caller must have run the query and
' called Read before this method.
Imports System.Data.Odbc

Partial Public Class 基022F4続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rd must already be on a row: calling Read first and getting True is a precondition, because
    ''' reading columns from a reader with no current row throws. A column name that is missing from
    ''' the query's result throws as well, so adding a control here also means adding its aliased
    ''' column to the SELECT. The method only ever returns True, so callers see failure only as an
    ''' exception.
    ''' </summary>
    Private Function Gamen_Set(Rd As OdbcDataReader) As Boolean

        ' Every numeric line follows the same pattern. IIf is an ordinary function, so both arms
        ' are evaluated: the column is read twice and formatted even when it is DBNull, and the
        ' null arm then chooses the literal "0". The pattern "###,###,###,##0" groups digits and
        ' shows at least one digit with no decimals. For example, 1234567 becomes "1,234,567", 0
        ' becomes "0", -1500 becomes "-1,500", and 1234.6 is rounded to "1,235". The separator
        ' character comes from the current culture.
        H09201.Text = IIf(Not IsDBNull(Rd("tb1_H09201")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09201")), "0")
        H09501.Text = IIf(Not IsDBNull(Rd("tb1_H09501")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09501")), "0")
        H09801.Text = IIf(Not IsDBNull(Rd("tb1_H09801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09801")), "0")
        H09101.Text = IIf(Not IsDBNull(Rd("tb1_H09101")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09101")), "0")
        ' Controls are not grouped by table. H112, H115 and H118 are read from tb2 even though
        ' they sit among the tb1 fields, so check each prefix against the query before copying a
        ' line.
        H11201.Text = IIf(Not IsDBNull(Rd("tb2_H11201")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11201")), "0")
        H09301.Text = IIf(Not IsDBNull(Rd("tb1_H09301")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09301")), "0")
        H09401.Text = IIf(Not IsDBNull(Rd("tb1_H09401")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09401")), "0")
        H11501.Text = IIf(Not IsDBNull(Rd("tb2_H11501")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11501")), "0")
        H09601.Text = IIf(Not IsDBNull(Rd("tb1_H09601")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09601")), "0")
        H09701.Text = IIf(Not IsDBNull(Rd("tb1_H09701")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09701")), "0")
        H11801.Text = IIf(Not IsDBNull(Rd("tb2_H11801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11801")), "0")
        H09901.Text = IIf(Not IsDBNull(Rd("tb1_H09901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09901")), "0")
        H10001.Text = IIf(Not IsDBNull(Rd("tb1_H10001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10001")), "0")
        ' H172, H175 and H178, along with H192, H195 and H198 further down, come from tb3. Each of
        ' the four numbered blocks reads the same tb3 columns with its own suffix.
        H17201.Text = IIf(Not IsDBNull(Rd("tb3_H17201")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17201")), "0")
        H17501.Text = IIf(Not IsDBNull(Rd("tb3_H17501")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17501")), "0")
        H17801.Text = IIf(Not IsDBNull(Rd("tb3_H17801")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17801")), "0")
        ' H010 is the only field in each numbered block that is not number-formatted. The raw
        ' value is assigned to Text, which relies on implicit conversion from Object. A null
        ' becomes an empty string rather than "0", so an empty control here means no value, not
        ' zero.
        H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")), Rd("tb1_H01001"), "")
        H13501.Text = IIf(Not IsDBNull(Rd("tb2_H13501")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13501")), "0")
        H13801.Text = IIf(Not IsDBNull(Rd("tb2_H13801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13801")), "0")
        H13201.Text = IIf(Not IsDBNull(Rd("tb2_H13201")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13201")), "0")
        H13101.Text = IIf(Not IsDBNull(Rd("tb2_H13101")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13101")), "0")
        H13301.Text = IIf(Not IsDBNull(Rd("tb2_H13301")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13301")), "0")
        H13401.Text = IIf(Not IsDBNull(Rd("tb2_H13401")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13401")), "0")
        H13601.Text = IIf(Not IsDBNull(Rd("tb2_H13601")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13601")), "0")
        H13701.Text = IIf(Not IsDBNull(Rd("tb2_H13701")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13701")), "0")
        H13901.Text = IIf(Not IsDBNull(Rd("tb2_H13901")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13901")), "0")
        H14001.Text = IIf(Not IsDBNull(Rd("tb2_H14001")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14001")), "0")
        H15201.Text = IIf(Not IsDBNull(Rd("tb2_H15201")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15201")), "0")
        H15501.Text = IIf(Not IsDBNull(Rd("tb2_H15501")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15501")), "0")
        H15801.Text = IIf(Not IsDBNull(Rd("tb2_H15801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15801")), "0")
        H19201.Text = IIf(Not IsDBNull(Rd("tb3_H19201")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19201")), "0")
        H19501.Text = IIf(Not IsDBNull(Rd("tb3_H19501")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19501")), "0")
        H19801.Text = IIf(Not IsDBNull(Rd("tb3_H19801")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19801")), "0")

        ' The 02 block reads the same tb1, tb2 and tb3 columns as the 01 block with the suffix 02,
        ' and uses the same null-to-"0" rule.
        H09202.Text = IIf(Not IsDBNull(Rd("tb1_H09202")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09202")), "0")
        H09502.Text = IIf(Not IsDBNull(Rd("tb1_H09502")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09502")), "0")
        H09802.Text = IIf(Not IsDBNull(Rd("tb1_H09802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09802")), "0")
        H09102.Text = IIf(Not IsDBNull(Rd("tb1_H09102")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09102")), "0")
        H11202.Text = IIf(Not IsDBNull(Rd("tb2_H11202")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11202")), "0")
        H09302.Text = IIf(Not IsDBNull(Rd("tb1_H09302")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09302")), "0")
        H09402.Text = IIf(Not IsDBNull(Rd("tb1_H09402")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09402")), "0")
        H11502.Text = IIf(Not IsDBNull(Rd("tb2_H11502")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11502")), "0")
        H09602.Text = IIf(Not IsDBNull(Rd("tb1_H09602")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09602")), "0")
        H09702.Text = IIf(Not IsDBNull(Rd("tb1_H09702")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09702")), "0")
        H11802.Text = IIf(Not IsDBNull(Rd("tb2_H11802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11802")), "0")
        H09902.Text = IIf(Not IsDBNull(Rd("tb1_H09902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09902")), "0")
        H10002.Text = IIf(Not IsDBNull(Rd("tb1_H10002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10002")), "0")
        H17202.Text = IIf(Not IsDBNull(Rd("tb3_H17202")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17202")), "0")
        H17502.Text = IIf(Not IsDBNull(Rd("tb3_H17502")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17502")), "0")
        H17802.Text = IIf(Not IsDBNull(Rd("tb3_H17802")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17802")), "0")
        ' The same raw copy as H01001 applies here: no formatting, and an empty string on null.
        H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")), Rd("tb1_H01002"), "")
        H13502.Text = IIf(Not IsDBNull(Rd("tb2_H13502")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13502")), "0")
        H13802.Text = IIf(Not IsDBNull(Rd("tb2_H13802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13802")), "0")
        H13202.Text = IIf(Not IsDBNull(Rd("tb2_H13202")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13202")), "0")
        H13102.Text = IIf(Not IsDBNull(Rd("tb2_H13102")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13102")), "0")
        H13302.Text = IIf(Not IsDBNull(Rd("tb2_H13302")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13302")), "0")
        H13402.Text = IIf(Not IsDBNull(Rd("tb2_H13402")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13402")), "0")
        H13602.Text = IIf(Not IsDBNull(Rd("tb2_H13602")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13602")), "0")
        H13702.Text = IIf(Not IsDBNull(Rd("tb2_H13702")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13702")), "0")
        H13902.Text = IIf(Not IsDBNull(Rd("tb2_H13902")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13902")), "0")
        H14002.Text = IIf(Not IsDBNull(Rd("tb2_H14002")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14002")), "0")
        H15202.Text = IIf(Not IsDBNull(Rd("tb2_H15202")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15202")), "0")
        H15502.Text = IIf(Not IsDBNull(Rd("tb2_H15502")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15502")), "0")
        H15802.Text = IIf(Not IsDBNull(Rd("tb2_H15802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15802")), "0")
        H19202.Text = IIf(Not IsDBNull(Rd("tb3_H19202")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19202")), "0")
        H19502.Text = IIf(Not IsDBNull(Rd("tb3_H19502")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19502")), "0")
        H19802.Text = IIf(Not IsDBNull(Rd("tb3_H19802")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19802")), "0")
        ' The 03 block starts here and follows the 01 layout column for column.
        H09203.Text = IIf(Not IsDBNull(Rd("tb1_H09203")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09203")), "0")
        H09503.Text = IIf(Not IsDBNull(Rd("tb1_H09503")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09503")), "0")
        H09803.Text = IIf(Not IsDBNull(Rd("tb1_H09803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09803")), "0")
        H09103.Text = IIf(Not IsDBNull(Rd("tb1_H09103")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09103")), "0")
        H11203.Text = IIf(Not IsDBNull(Rd("tb2_H11203")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11203")), "0")
        H09303.Text = IIf(Not IsDBNull(Rd("tb1_H09303")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09303")), "0")
        H09403.Text = IIf(Not IsDBNull(Rd("tb1_H09403")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09403")), "0")
        H11503.Text = IIf(Not IsDBNull(Rd("tb2_H11503")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11503")), "0")
        H09603.Text = IIf(Not IsDBNull(Rd("tb1_H09603")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09603")), "0")
        H09703.Text = IIf(Not IsDBNull(Rd("tb1_H09703")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09703")), "0")
        H11803.Text = IIf(Not IsDBNull(Rd("tb2_H11803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11803")), "0")
        H09903.Text = IIf(Not IsDBNull(Rd("tb1_H09903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09903")), "0")
        H10003.Text = IIf(Not IsDBNull(Rd("tb1_H10003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10003")), "0")
        H17203.Text = IIf(Not IsDBNull(Rd("tb3_H17203")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17203")), "0")
        H17503.Text = IIf(Not IsDBNull(Rd("tb3_H17503")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17503")), "0")
        H17803.Text = IIf(Not IsDBNull(Rd("tb3_H17803")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17803")), "0")
        ' The 03 copy of the unformatted H010 field, which also gives an empty string on null.
        H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")), Rd("tb1_H01003"), "")
        H13503.Text = IIf(Not IsDBNull(Rd("tb2_H13503")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13503")), "0")
        H13803.Text = IIf(Not IsDBNull(Rd("tb2_H13803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13803")), "0")
        H13203.Text = IIf(Not IsDBNull(Rd("tb2_H13203")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13203")), "0")
        H13103.Text = IIf(Not IsDBNull(Rd("tb2_H13103")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13103")), "0")
        H13303.Text = IIf(Not IsDBNull(Rd("tb2_H13303")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13303")), "0")
        H13403.Text = IIf(Not IsDBNull(Rd("tb2_H13403")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13403")), "0")
        H13603.Text = IIf(Not IsDBNull(Rd("tb2_H13603")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13603")), "0")
        H13703.Text = IIf(Not IsDBNull(Rd("tb2_H13703")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13703")), "0")
        H13903.Text = IIf(Not IsDBNull(Rd("tb2_H13903")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13903")), "0")
        H14003.Text = IIf(Not IsDBNull(Rd("tb2_H14003")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14003")), "0")
        H15203.Text = IIf(Not IsDBNull(Rd("tb2_H15203")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15203")), "0")
        H15503.Text = IIf(Not IsDBNull(Rd("tb2_H15503")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15503")), "0")
        H15803.Text = IIf(Not IsDBNull(Rd("tb2_H15803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H15803")), "0")
        H19203.Text = IIf(Not IsDBNull(Rd("tb3_H19203")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19203")), "0")
        H19503.Text = IIf(Not IsDBNull(Rd("tb3_H19503")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19503")), "0")
        H19803.Text = IIf(Not IsDBNull(Rd("tb3_H19803")), String.Format("{0:###,###,###,##0}", Rd("tb3_H19803")), "0")
        ' The 04 block starts here and is the last of the four numbered blocks, with the same
        ' column order as the others.
        H09204.Text = IIf(Not IsDBNull(Rd("tb1_H09204")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09204")), "0")
        H09504.Text = IIf(Not IsDBNull(Rd("tb1_H09504")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09504")), "0")
        H09804.Text = IIf(Not IsDBNull(Rd("tb1_H09804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09804")), "0")
        H09104.Text = IIf(Not IsDBNull(Rd("tb1_H09104")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09104")), "0")
        H11204.Text = IIf(Not IsDBNull(Rd("tb2_H11204")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11204")), "0")
        H09304.Text = IIf(Not IsDBNull(Rd("tb1_H09304")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09304")), "0")
        H09404.Text = IIf(Not IsDBNull(Rd("tb1_H09404")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09404")), "0")
        H11504.Text = IIf(Not IsDBNull(Rd("tb2_H11504")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11504")), "0")
        H09604.Text = IIf(Not IsDBNull(Rd("tb1_H09604")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09604")), "0")
        H09704.Text = IIf(Not IsDBNull(Rd("tb1_H09704")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09704")), "0")
        H11804.Text = IIf(Not IsDBNull(Rd("tb2_H11804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11804")), "0")
        H09904.Text = IIf(Not IsDBNull(Rd("tb1_H09904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09904")), "0")
        H10004.Text = IIf(Not IsDBNull(Rd("tb1_H10004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10004")), "0")
        H17204.Text = IIf(Not IsDBNull(Rd("tb3_H17204")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17204")), "0")
        H17504.Text = IIf(Not IsDBNull(Rd("tb3_H17504")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17504")), "0")
        H17804.Text = IIf(Not IsDBNull(Rd("tb3_H17804")), String.Format("{0:###,###,###,##0}", Rd("tb3_H17804")), "0")
        ' The 04 copy of the unformatted H010 field, which also gives an empty string on null.
        H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")), Rd("tb1_H01004"), "")
        H13504.Text = IIf(Not IsDBNull(Rd("tb2_H13504")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13504")), "0")
        H13804.Text = IIf(Not IsDBNull(Rd("tb2_H13804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13804")), "0")
        H13204.Text = IIf(Not IsDBNull(Rd("tb2_H13204")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13204")), "0")
        H13104.Text = IIf(Not IsDBNull(Rd("tb2_H13104")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13104")), "0")
        H13304.Text = IIf(Not IsDBNull(Rd("tb2_H13304")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13304")), "0")
        H13404.Text = IIf(Not IsDBNull(Rd("tb2_H13404")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13404")), "0")
        H13604.Text = IIf(Not IsDBNull(Rd("tb2_H13604")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13604")), "0")
        H13704.Text = IIf(Not IsDBNull(Rd("tb2_H13704")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13704")), "0")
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
        H093I.Text = IIf(Not IsDBNull(Rd("tb1_H093I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H093I")), "0")
        H094I.Text = IIf(Not IsDBNull(Rd("tb1_H094I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H094I")), "0")
        H096I.Text = IIf(Not IsDBNull(Rd("tb1_H096I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H096I")), "0")
        H097I.Text = IIf(Not IsDBNull(Rd("tb1_H097I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H097I")), "0")
        H099I.Text = IIf(Not IsDBNull(Rd("tb1_H099I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H099I")), "0")
        H100I.Text = IIf(Not IsDBNull(Rd("tb1_H100I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H100I")), "0")
        H112I.Text = IIf(Not IsDBNull(Rd("tb2_H112I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H112I")), "0")
        H115I.Text = IIf(Not IsDBNull(Rd("tb2_H115I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H115I")), "0")
        H118I.Text = IIf(Not IsDBNull(Rd("tb2_H118I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H118I")), "0")
        ' These three tb3 columns are placed before the tb2 H13x group in this block, unlike in
        ' the numbered blocks.
        H172I.Text = IIf(Not IsDBNull(Rd("tb3_H172I")), String.Format("{0:###,###,###,##0}", Rd("tb3_H172I")), "0")
        H175I.Text = IIf(Not IsDBNull(Rd("tb3_H175I")), String.Format("{0:###,###,###,##0}", Rd("tb3_H175I")), "0")
        H178I.Text = IIf(Not IsDBNull(Rd("tb3_H178I")), String.Format("{0:###,###,###,##0}", Rd("tb3_H178I")), "0")
        H135I.Text = IIf(Not IsDBNull(Rd("tb2_H135I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H135I")), "0")
        H132I.Text = IIf(Not IsDBNull(Rd("tb2_H132I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H132I")), "0")
        H138I.Text = IIf(Not IsDBNull(Rd("tb2_H138I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H138I")), "0")
        H131I.Text = IIf(Not IsDBNull(Rd("tb2_H131I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H131I")), "0")
        H133I.Text = IIf(Not IsDBNull(Rd("tb2_H133I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H133I")), "0")
        H134I.Text = IIf(Not IsDBNull(Rd("tb2_H134I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H134I")), "0")
        H136I.Text = IIf(Not IsDBNull(Rd("tb2_H136I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H136I")), "0")
        H137I.Text = IIf(Not IsDBNull(Rd("tb2_H137I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H137I")), "0")
        H139I.Text = IIf(Not IsDBNull(Rd("tb2_H139I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H139I")), "0")
        H140I.Text = IIf(Not IsDBNull(Rd("tb2_H140I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H140I")), "0")
        H152I.Text = IIf(Not IsDBNull(Rd("tb2_H152I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H152I")), "0")
        H155I.Text = IIf(Not IsDBNull(Rd("tb2_H155I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H155I")), "0")
        H158I.Text = IIf(Not IsDBNull(Rd("tb2_H158I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H158I")), "0")
        H192I.Text = IIf(Not IsDBNull(Rd("tb3_H192I")), String.Format("{0:###,###,###,##0}", Rd("tb3_H192I")), "0")
        H195I.Text = IIf(Not IsDBNull(Rd("tb3_H195I")), String.Format("{0:###,###,###,##0}", Rd("tb3_H195I")), "0")
        ' This is the last per-field line. Any control not assigned above keeps whatever value it
        ' had before the call.
        H198I.Text = IIf(Not IsDBNull(Rd("tb3_H198I")), String.Format("{0:###,###,###,##0}", Rd("tb3_H198I")), "0")

        'ヘッダ情報（都道府県番号・保険者番号）の設定
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' The header codes are zero-padded instead of grouped. When the column comes back numeric,
        ' "{0:00}" turns 7 into "07", and "{0:000}" turns 5 into "005". Longer values are not cut,
        ' so 123 under "00" stays "123". A null gives the single character "0" without padding, so
        ' "0" and "00" show different cases.
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")

        '20200715 算定省令追加
        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")

        'データ更新チェック
        gupdchk(0) = ""
        ' Index 0 is set to an empty string. Indexes 1 to 3 hold the UPDCHK values of tb1, tb2 and
        ' tb3 in the same order as the prefixes. Unlike the display fields, these three reads have
        ' no DBNull check, so a null here reaches gupdchk as the reader returns it.
        gupdchk(1) = Rd("tb1_UPDCHK")
        gupdchk(2) = Rd("tb2_UPDCHK")
        gupdchk(3) = Rd("tb3_UPDCHK")
        ' The array is stored in Session under "UpdChk", so these update-check values stay
        ' available after this request ends. Each call replaces the values, so the last row shown
        ' is the one whose values are kept.
        Session("UpdChk") = gupdchk

        ' There is no path that returns False. Every error in the reads above is raised as an
        ' exception instead.
        Return True
    End Function
End Class
