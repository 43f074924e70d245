' Copies one database row into the page's display controls and records that row's update-check
' values in session state. Gamen_Set takes an open OdbcDataReader that the caller has already
' moved onto a row, so Read must have returned True before the call. It reads columns with the
' tb1_ and tb2_ prefixes by name, without moving the reader. Numeric columns become comma-grouped
' text, and code columns become zero-padded text. The tb1_UPDCHK and tb2_UPDCHK values go into the
' gupdchk array, which is then stored in Session("UpdChk").
Imports System.Data.Odbc
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基023F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills every label or box from the current reader row and returns True whenever it finishes.
    ''' A missing column name makes the reader's indexer throw, and nothing here catches that
    ''' exception, so it goes to the caller. A caller that tests the return value learns nothing
    ''' extra, because there is no path that returns False.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean
        ' Each numeric field follows the same pattern. A non-null value is formatted with
        ' "###,###,###,##0", which adds thousands separators and always keeps at least one digit.
        ' For example, 1234567 becomes "1,234,567", 0 becomes "0", and -4500 becomes "-4,500". A
        ' fractional value such as 12.6 is rounded to "13". A DBNull value shows "0". IIf
        ' evaluates both branches before it chooses one, so String.Format also runs on DBNull. The
        ' result is assigned to Text as an Object and relies on implicit conversion.
        H09101.Text = IIf(Not IsDBNull(Rd("tb1_H09101")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09101")), "0")
        H09201.Text = IIf(Not IsDBNull(Rd("tb1_H09201")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09201")), "0")
        H09301.Text = IIf(Not IsDBNull(Rd("tb1_H09301")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09301")), "0")
        H09401.Text = IIf(Not IsDBNull(Rd("tb1_H09401")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09401")), "0")
        H09501.Text = IIf(Not IsDBNull(Rd("tb1_H09501")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09501")), "0")
        H09601.Text = IIf(Not IsDBNull(Rd("tb1_H09601")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09601")), "0")
        H09701.Text = IIf(Not IsDBNull(Rd("tb1_H09701")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09701")), "0")
        H09801.Text = IIf(Not IsDBNull(Rd("tb1_H09801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09801")), "0")
        H09901.Text = IIf(Not IsDBNull(Rd("tb1_H09901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09901")), "0")
        H10001.Text = IIf(Not IsDBNull(Rd("tb1_H10001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10001")), "0")
        ' This is a text column, not a number. A non-null value is passed through unchanged and
        ' converted implicitly when it is assigned to Text. A DBNull value gives an empty string,
        ' not "0", so a blank display here means the value is null.
        H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")), Rd("tb1_H01001"), "")

        ' This block has the same layout as the tb1 block above but reads the tb2_ columns H131 to
        ' H140 with the same 01 suffix. Every control name has a matching column with the same
        ' name plus a table prefix, so renaming a control or a column requires changing both
        ' sides.
        H13101.Text = IIf(Not IsDBNull(Rd("tb2_H13101")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13101")), "0")
        H13201.Text = IIf(Not IsDBNull(Rd("tb2_H13201")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13201")), "0")
        H13301.Text = IIf(Not IsDBNull(Rd("tb2_H13301")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13301")), "0")
        H13401.Text = IIf(Not IsDBNull(Rd("tb2_H13401")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13401")), "0")
        H13501.Text = IIf(Not IsDBNull(Rd("tb2_H13501")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13501")), "0")
        H13601.Text = IIf(Not IsDBNull(Rd("tb2_H13601")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13601")), "0")
        H13701.Text = IIf(Not IsDBNull(Rd("tb2_H13701")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13701")), "0")
        H13801.Text = IIf(Not IsDBNull(Rd("tb2_H13801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13801")), "0")
        H13901.Text = IIf(Not IsDBNull(Rd("tb2_H13901")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13901")), "0")
        H14001.Text = IIf(Not IsDBNull(Rd("tb2_H14001")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14001")), "0")

        ' The 02 set repeats the 01 pattern. There are ten tb1 numeric fields, one tb1 text field,
        ' and then ten tb2 numeric fields. The suffix digit is the only thing that changes between
        ' sets, so a new set added later needs all twenty-one lines with the new suffix.
        H09102.Text = IIf(Not IsDBNull(Rd("tb1_H09102")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09102")), "0")
        H09202.Text = IIf(Not IsDBNull(Rd("tb1_H09202")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09202")), "0")
        H09302.Text = IIf(Not IsDBNull(Rd("tb1_H09302")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09302")), "0")
        H09402.Text = IIf(Not IsDBNull(Rd("tb1_H09402")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09402")), "0")
        H09502.Text = IIf(Not IsDBNull(Rd("tb1_H09502")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09502")), "0")
        H09602.Text = IIf(Not IsDBNull(Rd("tb1_H09602")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09602")), "0")
        H09702.Text = IIf(Not IsDBNull(Rd("tb1_H09702")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09702")), "0")
        H09802.Text = IIf(Not IsDBNull(Rd("tb1_H09802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09802")), "0")
        H09902.Text = IIf(Not IsDBNull(Rd("tb1_H09902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09902")), "0")
        H10002.Text = IIf(Not IsDBNull(Rd("tb1_H10002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10002")), "0")
        H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")), Rd("tb1_H01002"), "")

        ' These are the tb2 numeric fields for suffix 02. Null values show as "0", the same as in
        ' every other numeric block.
        H13102.Text = IIf(Not IsDBNull(Rd("tb2_H13102")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13102")), "0")
        H13202.Text = IIf(Not IsDBNull(Rd("tb2_H13202")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13202")), "0")
        H13302.Text = IIf(Not IsDBNull(Rd("tb2_H13302")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13302")), "0")
        H13402.Text = IIf(Not IsDBNull(Rd("tb2_H13402")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13402")), "0")
        H13502.Text = IIf(Not IsDBNull(Rd("tb2_H13502")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13502")), "0")
        H13602.Text = IIf(Not IsDBNull(Rd("tb2_H13602")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13602")), "0")
        H13702.Text = IIf(Not IsDBNull(Rd("tb2_H13702")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13702")), "0")
        H13802.Text = IIf(Not IsDBNull(Rd("tb2_H13802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13802")), "0")
        H13902.Text = IIf(Not IsDBNull(Rd("tb2_H13902")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13902")), "0")
        H14002.Text = IIf(Not IsDBNull(Rd("tb2_H14002")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14002")), "0")

        ' This is the third set, with suffix 03. It follows the same null-to-"0" and
        ' comma-grouping rules as sets 01 and 02.
        H09103.Text = IIf(Not IsDBNull(Rd("tb1_H09103")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09103")), "0")
        H09203.Text = IIf(Not IsDBNull(Rd("tb1_H09203")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09203")), "0")
        H09303.Text = IIf(Not IsDBNull(Rd("tb1_H09303")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09303")), "0")
        H09403.Text = IIf(Not IsDBNull(Rd("tb1_H09403")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09403")), "0")
        H09503.Text = IIf(Not IsDBNull(Rd("tb1_H09503")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09503")), "0")
        H09603.Text = IIf(Not IsDBNull(Rd("tb1_H09603")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09603")), "0")
        H09703.Text = IIf(Not IsDBNull(Rd("tb1_H09703")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09703")), "0")
        H09803.Text = IIf(Not IsDBNull(Rd("tb1_H09803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09803")), "0")
        H09903.Text = IIf(Not IsDBNull(Rd("tb1_H09903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09903")), "0")
        H10003.Text = IIf(Not IsDBNull(Rd("tb1_H10003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10003")), "0")
        ' This is the text field for suffix 03. Null gives an empty string here, unlike the
        ' numeric lines around it.
        H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")), Rd("tb1_H01003"), "")

        H13103.Text = IIf(Not IsDBNull(Rd("tb2_H13103")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13103")), "0")
        H13203.Text = IIf(Not IsDBNull(Rd("tb2_H13203")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13203")), "0")
        H13303.Text = IIf(Not IsDBNull(Rd("tb2_H13303")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13303")), "0")
        H13403.Text = IIf(Not IsDBNull(Rd("tb2_H13403")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13403")), "0")
        H13503.Text = IIf(Not IsDBNull(Rd("tb2_H13503")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13503")), "0")
        H13603.Text = IIf(Not IsDBNull(Rd("tb2_H13603")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13603")), "0")
        H13703.Text = IIf(Not IsDBNull(Rd("tb2_H13703")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13703")), "0")
        H13803.Text = IIf(Not IsDBNull(Rd("tb2_H13803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13803")), "0")
        H13903.Text = IIf(Not IsDBNull(Rd("tb2_H13903")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13903")), "0")
        H14003.Text = IIf(Not IsDBNull(Rd("tb2_H14003")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14003")), "0")

        ' This is the fourth and last numbered set, with suffix 04. It has the same column layout
        ' and formatting as the earlier sets.
        H09104.Text = IIf(Not IsDBNull(Rd("tb1_H09104")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09104")), "0")
        H09204.Text = IIf(Not IsDBNull(Rd("tb1_H09204")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09204")), "0")
        H09304.Text = IIf(Not IsDBNull(Rd("tb1_H09304")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09304")), "0")
        H09404.Text = IIf(Not IsDBNull(Rd("tb1_H09404")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09404")), "0")
        H09504.Text = IIf(Not IsDBNull(Rd("tb1_H09504")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09504")), "0")
        H09604.Text = IIf(Not IsDBNull(Rd("tb1_H09604")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09604")), "0")
        H09704.Text = IIf(Not IsDBNull(Rd("tb1_H09704")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09704")), "0")
        H09804.Text = IIf(Not IsDBNull(Rd("tb1_H09804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09804")), "0")
        H09904.Text = IIf(Not IsDBNull(Rd("tb1_H09904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09904")), "0")
        H10004.Text = IIf(Not IsDBNull(Rd("tb1_H10004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H10004")), "0")
        H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")), Rd("tb1_H01004"), "")

        H13104.Text = IIf(Not IsDBNull(Rd("tb2_H13104")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13104")), "0")
        H13204.Text = IIf(Not IsDBNull(Rd("tb2_H13204")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13204")), "0")
        H13304.Text = IIf(Not IsDBNull(Rd("tb2_H13304")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13304")), "0")
        H13404.Text = IIf(Not IsDBNull(Rd("tb2_H13404")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13404")), "0")
        H13504.Text = IIf(Not IsDBNull(Rd("tb2_H13504")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13504")), "0")
        H13604.Text = IIf(Not IsDBNull(Rd("tb2_H13604")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13604")), "0")
        H13704.Text = IIf(Not IsDBNull(Rd("tb2_H13704")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13704")), "0")
        H13804.Text = IIf(Not IsDBNull(Rd("tb2_H13804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13804")), "0")
        H13904.Text = IIf(Not IsDBNull(Rd("tb2_H13904")), String.Format("{0:###,###,###,##0}", Rd("tb2_H13904")), "0")
        H14004.Text = IIf(Not IsDBNull(Rd("tb2_H14004")), String.Format("{0:###,###,###,##0}", Rd("tb2_H14004")), "0")

        H091I.Text = IIf(Not IsDBNull(Rd("tb1_H091I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H091I")), "0")
        H092I.Text = IIf(Not IsDBNull(Rd("tb1_H092I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H092I")), "0")
        H093I.Text = IIf(Not IsDBNull(Rd("tb1_H093I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H093I")), "0")
        H094I.Text = IIf(Not IsDBNull(Rd("tb1_H094I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H094I")), "0")
        H095I.Text = IIf(Not IsDBNull(Rd("tb1_H095I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H095I")), "0")
        H096I.Text = IIf(Not IsDBNull(Rd("tb1_H096I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H096I")), "0")
        H097I.Text = IIf(Not IsDBNull(Rd("tb1_H097I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H097I")), "0")
        H098I.Text = IIf(Not IsDBNull(Rd("tb1_H098I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H098I")), "0")
        H099I.Text = IIf(Not IsDBNull(Rd("tb1_H099I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H099I")), "0")
        H100I.Text = IIf(Not IsDBNull(Rd("tb1_H100I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H100I")), "0")

        H131I.Text = IIf(Not IsDBNull(Rd("tb2_H131I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H131I")), "0")
        H132I.Text = IIf(Not IsDBNull(Rd("tb2_H132I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H132I")), "0")
        H133I.Text = IIf(Not IsDBNull(Rd("tb2_H133I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H133I")), "0")
        H134I.Text = IIf(Not IsDBNull(Rd("tb2_H134I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H134I")), "0")
        H135I.Text = IIf(Not IsDBNull(Rd("tb2_H135I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H135I")), "0")
        H136I.Text = IIf(Not IsDBNull(Rd("tb2_H136I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H136I")), "0")
        H137I.Text = IIf(Not IsDBNull(Rd("tb2_H137I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H137I")), "0")
        H138I.Text = IIf(Not IsDBNull(Rd("tb2_H138I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H138I")), "0")
        H139I.Text = IIf(Not IsDBNull(Rd("tb2_H139I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H139I")), "0")
        H140I.Text = IIf(Not IsDBNull(Rd("tb2_H140I")), String.Format("{0:###,###,###,##0}", Rd("tb2_H140I")), "0")

        ' The format "00" pads to at least two digits, so 5 shows as "05" and 13 shows as "13". A
        ' null value shows as a single "0" because the fallback text is not padded. The value is
        ' therefore not always two characters long.
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' The format "000" pads to at least three digits, so 7 becomes "007" and 42 becomes "042".
        ' A value above 999 keeps all of its digits. Null shows as "0", which is not padded to
        ' three digits.
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")

        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")

        ' Slot 0 is cleared on every load, so nothing carried over from an earlier call stays in
        ' that position.
        gupdchk(0) = ""
        ' The update-check values are read without the IsDBNull guard that the display fields use.
        ' Slot 1 always takes tb1_UPDCHK and slot 2 takes tb2_UPDCHK, so code that reads the array
        ' back must use the same index order.
        gupdchk(1) = Rd("tb1_UPDCHK")
        gupdchk(2) = Rd("tb2_UPDCHK")

        ' The array is placed in session state under the key "UpdChk". This makes the values
        ' captured at display time available to later requests in the same session. A later call
        ' to this method replaces what is stored under that key.
        Session("UpdChk") = gupdchk

        ' The only exit from this method returns True. Any failure while reading a column arrives
        ' as an exception instead of a False result.
        Return True
    End Function
End Class
