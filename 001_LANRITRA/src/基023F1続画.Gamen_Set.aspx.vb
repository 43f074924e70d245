' Fills the page's controls from one row of an ODBC data reader and saves two update-check values
' for that row in session state. Gamen_Set reads columns prefixed tb1_ and tb2_ from the reader's
' current row. The caller must already have run a query that returns all of these columns and
' moved the reader onto a row. Each shown value becomes a string: numeric nulls show as "0" and
' text nulls as an empty string. The method ends by storing the gupdchk array in Session under
' "UpdChk", and it returns True whenever it finishes without an exception.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.Odbc
Partial Public Class 基023F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each Rd("...") lookup throws if the named column is not in the result, so a new control here
    ''' needs its column added to the query as well. The reader is only read, never advanced or
    ''' closed, so its lifetime stays with the caller. The Boolean result is always True.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean
        ' IIf evaluates both branches before it picks one, so String.Format runs even when the
        ' value is DBNull and its result is then thrown away; any new branch must not throw on
        ' DBNull. The format inserts the current culture's group separator and rounds to a whole
        ' number: 1234567 becomes "1,234,567", 1234.6 becomes "1,235", and 0 becomes "0" because
        ' of the final 0 placeholder.
        H01101.Text = IIf(Not IsDBNull(Rd("tb1_H01101")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01101")), "0")
        H01201.Text = IIf(Not IsDBNull(Rd("tb1_H01201")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01201")), "0")
        H01301.Text = IIf(Not IsDBNull(Rd("tb1_H01301")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01301")), "0")
        H01401.Text = IIf(Not IsDBNull(Rd("tb1_H01401")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01401")), "0")
        H01501.Text = IIf(Not IsDBNull(Rd("tb1_H01501")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01501")), "0")
        H01601.Text = IIf(Not IsDBNull(Rd("tb1_H01601")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01601")), "0")
        H01701.Text = IIf(Not IsDBNull(Rd("tb1_H01701")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01701")), "0")
        H01801.Text = IIf(Not IsDBNull(Rd("tb1_H01801")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01801")), "0")
        H01901.Text = IIf(Not IsDBNull(Rd("tb1_H01901")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01901")), "0")
        H02001.Text = IIf(Not IsDBNull(Rd("tb1_H02001")), String.Format("{0:#,###,###,##0}", Rd("tb1_H02001")), "0")
        ' "###,##0" gives the same output as the longer pattern above, because a comma between
        ' digit placeholders turns on grouping for the whole integer part; 1234567 still shows as
        ' "1,234,567".
        H02201.Text = IIf(Not IsDBNull(Rd("tb1_H02201")), String.Format("{0:###,##0}", Rd("tb1_H02201")), "0")
        ' Unlike the numeric fields, this value is not formatted: the raw column value is
        ' converted to text, and a null leaves the control blank rather than "0".
        H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")), Rd("tb1_H01001"), "")
        ' "0" rounds to an integer with no group separators, so 1234 shows as "1234", unlike the
        ' grouped fields above.
        H04101.Text = IIf(Not IsDBNull(Rd("tb1_H04101")), String.Format("{0:0}", Rd("tb1_H04101")), "0")

        ' The tb2_ columns follow the same null-to-"0" and grouping rules as the tb1_ ones, and
        ' they are read from the same row, so one result must supply both prefixes.
        H05301.Text = IIf(Not IsDBNull(Rd("tb2_H05301")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05301")), "0")
        H05401.Text = IIf(Not IsDBNull(Rd("tb2_H05401")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05401")), "0")
        H05501.Text = IIf(Not IsDBNull(Rd("tb2_H05501")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05501")), "0")
        H05601.Text = IIf(Not IsDBNull(Rd("tb2_H05601")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05601")), "0")
        H05701.Text = IIf(Not IsDBNull(Rd("tb2_H05701")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05701")), "0")
        H05801.Text = IIf(Not IsDBNull(Rd("tb2_H05801")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05801")), "0")
        H05901.Text = IIf(Not IsDBNull(Rd("tb2_H05901")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05901")), "0")
        H06001.Text = IIf(Not IsDBNull(Rd("tb2_H06001")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06001")), "0")


        ' The 02 block repeats the 01 block column for column with the same formats, and the 03
        ' and 04 blocks below do the same, so a format change in one block usually has to be made
        ' in the other three.
        H01102.Text = IIf(Not IsDBNull(Rd("tb1_H01102")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01102")), "0")
        H01202.Text = IIf(Not IsDBNull(Rd("tb1_H01202")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01202")), "0")
        H01302.Text = IIf(Not IsDBNull(Rd("tb1_H01302")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01302")), "0")
        H01402.Text = IIf(Not IsDBNull(Rd("tb1_H01402")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01402")), "0")
        H01502.Text = IIf(Not IsDBNull(Rd("tb1_H01502")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01502")), "0")
        H01602.Text = IIf(Not IsDBNull(Rd("tb1_H01602")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01602")), "0")
        H01702.Text = IIf(Not IsDBNull(Rd("tb1_H01702")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01702")), "0")
        H01802.Text = IIf(Not IsDBNull(Rd("tb1_H01802")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01802")), "0")
        H01902.Text = IIf(Not IsDBNull(Rd("tb1_H01902")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01902")), "0")
        H02002.Text = IIf(Not IsDBNull(Rd("tb1_H02002")), String.Format("{0:#,###,###,##0}", Rd("tb1_H02002")), "0")
        H02202.Text = IIf(Not IsDBNull(Rd("tb1_H02202")), String.Format("{0:###,##0}", Rd("tb1_H02202")), "0")
        H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")), Rd("tb1_H01002"), "")
        H04102.Text = IIf(Not IsDBNull(Rd("tb1_H04102")), String.Format("{0:0}", Rd("tb1_H04102")), "0")

        H05302.Text = IIf(Not IsDBNull(Rd("tb2_H05302")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05302")), "0")
        H05402.Text = IIf(Not IsDBNull(Rd("tb2_H05402")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05402")), "0")
        H05502.Text = IIf(Not IsDBNull(Rd("tb2_H05502")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05502")), "0")
        H05602.Text = IIf(Not IsDBNull(Rd("tb2_H05602")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05602")), "0")
        H05702.Text = IIf(Not IsDBNull(Rd("tb2_H05702")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05702")), "0")
        H05802.Text = IIf(Not IsDBNull(Rd("tb2_H05802")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05802")), "0")
        H05902.Text = IIf(Not IsDBNull(Rd("tb2_H05902")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05902")), "0")
        H06002.Text = IIf(Not IsDBNull(Rd("tb2_H06002")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06002")), "0")


        H01103.Text = IIf(Not IsDBNull(Rd("tb1_H01103")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01103")), "0")
        H01203.Text = IIf(Not IsDBNull(Rd("tb1_H01203")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01203")), "0")
        H01303.Text = IIf(Not IsDBNull(Rd("tb1_H01303")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01303")), "0")
        H01403.Text = IIf(Not IsDBNull(Rd("tb1_H01403")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01403")), "0")
        H01503.Text = IIf(Not IsDBNull(Rd("tb1_H01503")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01503")), "0")
        H01603.Text = IIf(Not IsDBNull(Rd("tb1_H01603")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01603")), "0")
        H01703.Text = IIf(Not IsDBNull(Rd("tb1_H01703")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01703")), "0")
        H01803.Text = IIf(Not IsDBNull(Rd("tb1_H01803")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01803")), "0")
        H01903.Text = IIf(Not IsDBNull(Rd("tb1_H01903")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01903")), "0")
        H02003.Text = IIf(Not IsDBNull(Rd("tb1_H02003")), String.Format("{0:#,###,###,##0}", Rd("tb1_H02003")), "0")
        H02203.Text = IIf(Not IsDBNull(Rd("tb1_H02203")), String.Format("{0:###,##0}", Rd("tb1_H02203")), "0")
        H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")), Rd("tb1_H01003"), "")
        H04103.Text = IIf(Not IsDBNull(Rd("tb1_H04103")), String.Format("{0:0}", Rd("tb1_H04103")), "0")

        H05303.Text = IIf(Not IsDBNull(Rd("tb2_H05303")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05303")), "0")
        H05403.Text = IIf(Not IsDBNull(Rd("tb2_H05403")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05403")), "0")
        H05503.Text = IIf(Not IsDBNull(Rd("tb2_H05503")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05503")), "0")
        H05603.Text = IIf(Not IsDBNull(Rd("tb2_H05603")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05603")), "0")
        H05703.Text = IIf(Not IsDBNull(Rd("tb2_H05703")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05703")), "0")
        H05803.Text = IIf(Not IsDBNull(Rd("tb2_H05803")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05803")), "0")
        H05903.Text = IIf(Not IsDBNull(Rd("tb2_H05903")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05903")), "0")
        H06003.Text = IIf(Not IsDBNull(Rd("tb2_H06003")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06003")), "0")

        H01104.Text = IIf(Not IsDBNull(Rd("tb1_H01104")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01104")), "0")
        H01204.Text = IIf(Not IsDBNull(Rd("tb1_H01204")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01204")), "0")
        H01304.Text = IIf(Not IsDBNull(Rd("tb1_H01304")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01304")), "0")
        H01404.Text = IIf(Not IsDBNull(Rd("tb1_H01404")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01404")), "0")
        H01504.Text = IIf(Not IsDBNull(Rd("tb1_H01504")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01504")), "0")
        H01604.Text = IIf(Not IsDBNull(Rd("tb1_H01604")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01604")), "0")
        H01704.Text = IIf(Not IsDBNull(Rd("tb1_H01704")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01704")), "0")
        H01804.Text = IIf(Not IsDBNull(Rd("tb1_H01804")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01804")), "0")
        H01904.Text = IIf(Not IsDBNull(Rd("tb1_H01904")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01904")), "0")
        H02004.Text = IIf(Not IsDBNull(Rd("tb1_H02004")), String.Format("{0:#,###,###,##0}", Rd("tb1_H02004")), "0")
        H02204.Text = IIf(Not IsDBNull(Rd("tb1_H02204")), String.Format("{0:###,##0}", Rd("tb1_H02204")), "0")
        H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")), Rd("tb1_H01004"), "")
        H04104.Text = IIf(Not IsDBNull(Rd("tb1_H04104")), String.Format("{0:0}", Rd("tb1_H04104")), "0")

        H05304.Text = IIf(Not IsDBNull(Rd("tb2_H05304")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05304")), "0")
        H05404.Text = IIf(Not IsDBNull(Rd("tb2_H05404")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05404")), "0")
        H05504.Text = IIf(Not IsDBNull(Rd("tb2_H05504")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05504")), "0")
        H05604.Text = IIf(Not IsDBNull(Rd("tb2_H05604")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05604")), "0")
        H05704.Text = IIf(Not IsDBNull(Rd("tb2_H05704")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05704")), "0")
        H05804.Text = IIf(Not IsDBNull(Rd("tb2_H05804")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05804")), "0")
        H05904.Text = IIf(Not IsDBNull(Rd("tb2_H05904")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05904")), "0")
        H06004.Text = IIf(Not IsDBNull(Rd("tb2_H06004")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06004")), "0")


        H011I.Text = IIf(Not IsDBNull(Rd("tb1_H011I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H011I")), "0")
        H012I.Text = IIf(Not IsDBNull(Rd("tb1_H012I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H012I")), "0")
        H013I.Text = IIf(Not IsDBNull(Rd("tb1_H013I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H013I")), "0")
        H014I.Text = IIf(Not IsDBNull(Rd("tb1_H014I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H014I")), "0")
        H015I.Text = IIf(Not IsDBNull(Rd("tb1_H015I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H015I")), "0")
        H016I.Text = IIf(Not IsDBNull(Rd("tb1_H016I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H016I")), "0")
        H017I.Text = IIf(Not IsDBNull(Rd("tb1_H017I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H017I")), "0")
        H018I.Text = IIf(Not IsDBNull(Rd("tb1_H018I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H018I")), "0")
        H019I.Text = IIf(Not IsDBNull(Rd("tb1_H019I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H019I")), "0")
        H020I.Text = IIf(Not IsDBNull(Rd("tb1_H020I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H020I")), "0")
        ' Uses the same "###,##0" grouping as the H022 fields in the numbered blocks.
        H022I.Text = IIf(Not IsDBNull(Rd("tb1_H022I")), String.Format("{0:###,##0}", Rd("tb1_H022I")), "0")

        H053I.Text = IIf(Not IsDBNull(Rd("tb2_H053I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H053I")), "0")
        H054I.Text = IIf(Not IsDBNull(Rd("tb2_H054I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H054I")), "0")
        H055I.Text = IIf(Not IsDBNull(Rd("tb2_H055I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H055I")), "0")
        H056I.Text = IIf(Not IsDBNull(Rd("tb2_H056I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H056I")), "0")
        H057I.Text = IIf(Not IsDBNull(Rd("tb2_H057I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H057I")), "0")
        H058I.Text = IIf(Not IsDBNull(Rd("tb2_H058I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H058I")), "0")
        H059I.Text = IIf(Not IsDBNull(Rd("tb2_H059I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H059I")), "0")
        H060I.Text = IIf(Not IsDBNull(Rd("tb2_H060I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H060I")), "0")

        ' "00" pads to two digits, so 5 shows as "05", but a null shows as a single "0", not "00".
        ' The padding applies only when the column arrives as a numeric type; a string value
        ' ignores the format and is shown unchanged.
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' "000" pads to three digits, so 7 becomes "007" and 123 stays "123". A value with four or
        ' more digits is shown in full, and a null again shows as "0".
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")

        ' Slot 0 is cleared on each call, and slots 1 and 2 take the tb1_ and tb2_ UPDCHK values
        ' of the row just shown. gupdchk is declared outside this method, so its element type and
        ' size are set there.
        gupdchk(0) = ""
        ' Unlike every display field above, these two reads have no IsDBNull test, so the raw
        ' column values go into the array directly, whatever their type.
        gupdchk(1) = Rd("tb1_UPDCHK")
        gupdchk(2) = Rd("tb2_UPDCHK")

        ' Storing the array here makes the two UPDCHK values available under "UpdChk" to later
        ' requests in the same session. Calling Gamen_Set again for another row replaces them.
        Session("UpdChk") = gupdchk
        ' True is the only result returned; a missing column or a failed read surfaces as an
        ' exception from the reader, not as False.
        Return True
    End Function

End Class
