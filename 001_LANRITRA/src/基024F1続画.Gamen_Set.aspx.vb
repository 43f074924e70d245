Imports System.Data.Odbc

Partial Public Class 基024F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills the page from the current row of an ODBC reader whose columns come from three tables,
    ''' marked by the tb1_, tb2_ and tb3_ prefixes. Each H column goes to the control named without
    ''' that prefix, as grouped digits, or as "0" for DBNull. The H010 fields and 算定省令 are copied
    ''' unformatted and show empty text for DBNull. The reader must already be on a row, and it is
    ''' neither advanced nor closed here. The three UPDCHK stamps go into gupdchk, which needs slots
    ''' 0 to 3, and then into the session.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        '영수인수부금액1
        H01301.Text = IIf(Not IsDBNull(Rd("tb1_H01301")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01301")), "0")
        '과년도수입미수납액
        H01401.Text = IIf(Not IsDBNull(Rd("tb1_H01401")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01401")), "0")
        '일시차입금
        H01501.Text = IIf(Not IsDBNull(Rd("tb1_H01501")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01501")), "0")
        '조성이자
        H01601.Text = IIf(Not IsDBNull(Rd("tb1_H01601")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01601")), "0")
        '정부관리기금이자
        H01701.Text = IIf(Not IsDBNull(Rd("tb1_H01701")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01701")), "0")
        '기타이자
        H01801.Text = IIf(Not IsDBNull(Rd("tb1_H01801")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01801")), "0")
        '일시대부금이자
        H01901.Text = IIf(Not IsDBNull(Rd("tb1_H01901")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01901")), "0")
        '장학금대부원금
        H02001.Text = IIf(Not IsDBNull(Rd("tb1_H02001")), String.Format("{0:#,###,###,##0}", Rd("tb1_H02001")), "0")
        '잡입금
        H01101.Text = IIf(Not IsDBNull(Rd("tb1_H01101")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01101")), "0")
        '계정구분(3)-10
        H01201.Text = IIf(Not IsDBNull(Rd("tb1_H01201")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01201")), "0")
        '<계정구분 ９>
        H02201.Text = IIf(Not IsDBNull(Rd("tb1_H02201")), String.Format("{0:###,##0}", Rd("tb1_H02201")), "0")
        ' H022 above comes from tb1, but H023 to H026 come from tb2 even under the same group
        ' header. The prefix must follow the table that holds the column, not the header.
        H02301.Text = IIf(Not IsDBNull(Rd("tb2_H02301")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02301")), "0")
        ' Every amount shows "0" for DBNull, so a null and a stored zero look the same on screen.
        H02401.Text = IIf(Not IsDBNull(Rd("tb2_H02401")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02401")), "0")
        ' IIf evaluates both branches, so the format call also runs when the value is DBNull.
        ' DBNull formats as empty text, and that result is dropped in favour of "0".
        H02501.Text = IIf(Not IsDBNull(Rd("tb2_H02501")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02501")), "0")
        ' The final 0 placeholder keeps a zero visible. For example, 1234567 shows as "1,234,567",
        ' -1234 as "-1,234" and 0 as "0". Fractions are rounded to whole units, so 1234.5 shows as
        ' "1,235".
        H02601.Text = IIf(Not IsDBNull(Rd("tb2_H02601")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02601")), "0")
        '<계정구분 ３>
        H03701.Text = IIf(Not IsDBNull(Rd("tb3_H03701")), String.Format("{0:#,###,###,##0}", Rd("tb3_H03701")), "0")
        ' No format provider is passed, so the group separator comes from the current culture of
        ' the request. Any later parse of this text must use the same culture.
        H03801.Text = IIf(Not IsDBNull(Rd("tb3_H03801")), String.Format("{0:#,###,###,##0}", Rd("tb3_H03801")), "0")
        ' H039 and H040 come from tb3 like H037 and H038 above. Looking up a name the query did
        ' not return throws at that line, so a wrong prefix stops the method instead of leaving
        ' the control blank.
        H03901.Text = IIf(Not IsDBNull(Rd("tb3_H03901")), String.Format("{0:#,###,###,##0}", Rd("tb3_H03901")), "0")
        ' Each table's copy of an item has its own prefixed name, so a lookup never has to choose
        ' between two columns with the same name, which the reader would settle by taking the
        ' first match.
        H04001.Text = IIf(Not IsDBNull(Rd("tb3_H04001")), String.Format("{0:#,###,###,##0}", Rd("tb3_H04001")), "0")
        '９ー２　４－２　４－３　４－４
        H09301.Text = IIf(Not IsDBNull(Rd("tb3_H09301")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09301")), "0")
        ' H094 to H096 read tb3 like H093. That is the same table as H037 to H040, even though a
        ' separate header sits between the two groups.
        H09401.Text = IIf(Not IsDBNull(Rd("tb3_H09401")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09401")), "0")
        H09501.Text = IIf(Not IsDBNull(Rd("tb3_H09501")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09501")), "0")
        ' H096 ends the tb3 run of the 01 column. The next reads switch to the H010 field of tb1
        ' and then to the tb2 block starting at H053.
        H09601.Text = IIf(Not IsDBNull(Rd("tb3_H09601")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09601")), "0")
        '수수료
        H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")), (Rd("tb1_H01001")), "")
        '<계정구분 ９-2>
        H05301.Text = IIf(Not IsDBNull(Rd("tb2_H05301")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05301")), "0")
        ' The eight H053 to H060 columns all come from tb2.
        H05401.Text = IIf(Not IsDBNull(Rd("tb2_H05401")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05401")), "0")
        ' If the driver hands back a column as text rather than a number, the pattern has no
        ' effect, because strings ignore numeric format strings, and the stored text shows as it
        ' is.
        H05501.Text = IIf(Not IsDBNull(Rd("tb2_H05501")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05501")), "0")
        H05601.Text = IIf(Not IsDBNull(Rd("tb2_H05601")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05601")), "0")
        H05701.Text = IIf(Not IsDBNull(Rd("tb2_H05701")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05701")), "0")
        H05801.Text = IIf(Not IsDBNull(Rd("tb2_H05801")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05801")), "0")
        H05901.Text = IIf(Not IsDBNull(Rd("tb2_H05901")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05901")), "0")
        ' H060 ends the tb2 block. The next read, H041, goes back to tb1 and drops group
        ' separators.
        H06001.Text = IIf(Not IsDBNull(Rd("tb2_H06001")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06001")), "0")
        '<계정구분 ４>
        H04101.Text = IIf(Not IsDBNull(Rd("tb1_H04101")), String.Format("{0:0}", Rd("tb1_H04101")), "0")
        '<계정구분 ６>
        H06301.Text = IIf(Not IsDBNull(Rd("tb2_H06301")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06301")), "0")
        ' H064 to H066 keep the tb2 prefix of H063. The 01 column turns to tb3 only at H077.
        H06401.Text = IIf(Not IsDBNull(Rd("tb2_H06401")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06401")), "0")
        H06501.Text = IIf(Not IsDBNull(Rd("tb2_H06501")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06501")), "0")
        H06601.Text = IIf(Not IsDBNull(Rd("tb2_H06601")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06601")), "0")
        '<계정구분 ７>
        H07701.Text = IIf(Not IsDBNull(Rd("tb3_H07701")), String.Format("{0:#,###,###,##0}", Rd("tb3_H07701")), "0")
        ' The H077 to H080 columns all come from tb3.
        H07801.Text = IIf(Not IsDBNull(Rd("tb3_H07801")), String.Format("{0:#,###,###,##0}", Rd("tb3_H07801")), "0")
        H07901.Text = IIf(Not IsDBNull(Rd("tb3_H07901")), String.Format("{0:#,###,###,##0}", Rd("tb3_H07901")), "0")
        ' H080 closes the tb3 H077 group, and the H113 group below reads tb3 as well.
        H08001.Text = IIf(Not IsDBNull(Rd("tb3_H08001")), String.Format("{0:#,###,###,##0}", Rd("tb3_H08001")), "0")
        '<계정구분 ８>
        H11301.Text = IIf(Not IsDBNull(Rd("tb3_H11301")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11301")), "0")
        ' H114 to H116 read tb3 like H113. After H116 the reads restart at H013 with the 02
        ' suffix, so every 01 control is filled before any 02 control.
        H11401.Text = IIf(Not IsDBNull(Rd("tb3_H11401")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11401")), "0")
        H11501.Text = IIf(Not IsDBNull(Rd("tb3_H11501")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11501")), "0")
        H11601.Text = IIf(Not IsDBNull(Rd("tb3_H11601")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11601")), "0")

        '여기서부터 CHKLIST7 펜스WP
        '영수인수부금액1
        H01302.Text = IIf(Not IsDBNull(Rd("tb1_H01302")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01302")), "0")
        '과년도수입미수납액
        H01402.Text = IIf(Not IsDBNull(Rd("tb1_H01402")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01402")), "0")
        '일시차입금
        H01502.Text = IIf(Not IsDBNull(Rd("tb1_H01502")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01502")), "0")
        '조성이자
        H01602.Text = IIf(Not IsDBNull(Rd("tb1_H01602")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01602")), "0")
        '정부관리기금이자
        H01702.Text = IIf(Not IsDBNull(Rd("tb1_H01702")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01702")), "0")
        '기타이자
        H01802.Text = IIf(Not IsDBNull(Rd("tb1_H01802")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01802")), "0")
        '일시대부금이자
        H01902.Text = IIf(Not IsDBNull(Rd("tb1_H01902")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01902")), "0")
        '장학금대부원금
        H02002.Text = IIf(Not IsDBNull(Rd("tb1_H02002")), String.Format("{0:#,###,###,##0}", Rd("tb1_H02002")), "0")
        '잡입금
        H01102.Text = IIf(Not IsDBNull(Rd("tb1_H01102")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01102")), "0")
        '계정구분(3)-10
        H01202.Text = IIf(Not IsDBNull(Rd("tb1_H01202")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01202")), "0")
        '<계정구분 ９>
        H02202.Text = IIf(Not IsDBNull(Rd("tb1_H02202")), String.Format("{0:###,##0}", Rd("tb1_H02202")), "0")
        ' The shorter ###,##0 pattern on H022 gives the same text as the longer one. Grouping
        ' follows the culture's group size, and extra # places add no digits or limit, so 1234567
        ' still shows as "1,234,567".
        H02302.Text = IIf(Not IsDBNull(Rd("tb2_H02302")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02302")), "0")
        ' A value shorter than one group, such as 999, prints as "999" with no separator, and 1000
        ' prints as "1,000", since separators only appear between groups that hold digits.
        H02402.Text = IIf(Not IsDBNull(Rd("tb2_H02402")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02402")), "0")
        H02502.Text = IIf(Not IsDBNull(Rd("tb2_H02502")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02502")), "0")
        H02602.Text = IIf(Not IsDBNull(Rd("tb2_H02602")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02602")), "0")
        '<계정구분 ３>
        H03702.Text = IIf(Not IsDBNull(Rd("tb3_H03702")), String.Format("{0:#,###,###,##0}", Rd("tb3_H03702")), "0")
        ' A fraction below one half, such as 0.4, rounds to 0 and shows as "0", the same text a
        ' DBNull gives.
        H03802.Text = IIf(Not IsDBNull(Rd("tb3_H03802")), String.Format("{0:#,###,###,##0}", Rd("tb3_H03802")), "0")
        H03902.Text = IIf(Not IsDBNull(Rd("tb3_H03902")), String.Format("{0:#,###,###,##0}", Rd("tb3_H03902")), "0")
        ' H040 ends the tb3 run of the 02 column that began at H037.
        H04002.Text = IIf(Not IsDBNull(Rd("tb3_H04002")), String.Format("{0:#,###,###,##0}", Rd("tb3_H04002")), "0")
        '９ー２　４－２　４－３　４－４
        H09302.Text = IIf(Not IsDBNull(Rd("tb3_H09302")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09302")), "0")
        H09402.Text = IIf(Not IsDBNull(Rd("tb3_H09402")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09402")), "0")
        ' H094 to H096 in the 02 column keep tb3, matching their 01 counterparts.
        H09502.Text = IIf(Not IsDBNull(Rd("tb3_H09502")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09502")), "0")
        H09602.Text = IIf(Not IsDBNull(Rd("tb3_H09602")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09602")), "0")
        '수수료
        H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")), (Rd("tb1_H01002")), "")
        '<계정구분 ９-2>
        H05302.Text = IIf(Not IsDBNull(Rd("tb2_H05302")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05302")), "0")
        ' A value longer than the ten placeholders, such as 12345678901, still prints in full as
        ' "12,345,678,901", because extra integer digits are added to the left of the first
        ' placeholder.
        H05402.Text = IIf(Not IsDBNull(Rd("tb2_H05402")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05402")), "0")
        H05502.Text = IIf(Not IsDBNull(Rd("tb2_H05502")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05502")), "0")
        H05602.Text = IIf(Not IsDBNull(Rd("tb2_H05602")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05602")), "0")
        H05702.Text = IIf(Not IsDBNull(Rd("tb2_H05702")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05702")), "0")
        H05802.Text = IIf(Not IsDBNull(Rd("tb2_H05802")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05802")), "0")
        H05902.Text = IIf(Not IsDBNull(Rd("tb2_H05902")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05902")), "0")
        ' H060 ends the 02 tb2 block. H041 right after it reads tb1 with the ungrouped pattern, as
        ' in the 01 column.
        H06002.Text = IIf(Not IsDBNull(Rd("tb2_H06002")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06002")), "0")
        '<계정구분 ４>
        H04102.Text = IIf(Not IsDBNull(Rd("tb1_H04102")), String.Format("{0:0}", Rd("tb1_H04102")), "0")
        '<계정구분 ６>
        H06302.Text = IIf(Not IsDBNull(Rd("tb2_H06302")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06302")), "0")
        ' The one-section pattern takes the minus sign from the culture, so -5 prints as "-5" and
        ' -1234567 as "-1,234,567".
        H06402.Text = IIf(Not IsDBNull(Rd("tb2_H06402")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06402")), "0")
        H06502.Text = IIf(Not IsDBNull(Rd("tb2_H06502")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06502")), "0")
        H06602.Text = IIf(Not IsDBNull(Rd("tb2_H06602")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06602")), "0")

        '<계정구분 ７>
        H07702.Text = IIf(Not IsDBNull(Rd("tb3_H07702")), String.Format("{0:#,###,###,##0}", Rd("tb3_H07702")), "0")
        ' H078 to H080 read tb3 in the 02 column too, although their group starts right after the
        ' tb2 H063 block.
        H07802.Text = IIf(Not IsDBNull(Rd("tb3_H07802")), String.Format("{0:#,###,###,##0}", Rd("tb3_H07802")), "0")
        H07902.Text = IIf(Not IsDBNull(Rd("tb3_H07902")), String.Format("{0:#,###,###,##0}", Rd("tb3_H07902")), "0")
        H08002.Text = IIf(Not IsDBNull(Rd("tb3_H08002")), String.Format("{0:#,###,###,##0}", Rd("tb3_H08002")), "0")
        '<계정구분 ８>
        H11302.Text = IIf(Not IsDBNull(Rd("tb3_H11302")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11302")), "0")
        H11402.Text = IIf(Not IsDBNull(Rd("tb3_H11402")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11402")), "0")
        H11502.Text = IIf(Not IsDBNull(Rd("tb3_H11502")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11502")), "0")
        ' H116 is the last read of the 02 column. The 03 column below starts again at H013.
        H11602.Text = IIf(Not IsDBNull(Rd("tb3_H11602")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11602")), "0")

        'ここから　別表というWP

        H01303.Text = IIf(Not IsDBNull(Rd("tb1_H01303")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01303")), "0")
        ' The 03 column reads its items in the same order and from the same tables as the 01 and
        ' 02 columns; only the suffix changes.
        H01403.Text = IIf(Not IsDBNull(Rd("tb1_H01403")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01403")), "0")
        H01503.Text = IIf(Not IsDBNull(Rd("tb1_H01503")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01503")), "0")
        H01603.Text = IIf(Not IsDBNull(Rd("tb1_H01603")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01603")), "0")
        H01703.Text = IIf(Not IsDBNull(Rd("tb1_H01703")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01703")), "0")
        H01803.Text = IIf(Not IsDBNull(Rd("tb1_H01803")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01803")), "0")
        H01903.Text = IIf(Not IsDBNull(Rd("tb1_H01903")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01903")), "0")
        H02003.Text = IIf(Not IsDBNull(Rd("tb1_H02003")), String.Format("{0:#,###,###,##0}", Rd("tb1_H02003")), "0")
        ' H011 comes after H020 here as in the other columns, and H012 follows it before H022.
        H01103.Text = IIf(Not IsDBNull(Rd("tb1_H01103")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01103")), "0")
        'Ｈ０１２０３−合計）
        H01203.Text = IIf(Not IsDBNull(Rd("tb1_H01203")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01203")), "0")
        H02203.Text = IIf(Not IsDBNull(Rd("tb1_H02203")), String.Format("{0:###,##0}", Rd("tb1_H02203")), "0")
        '９－２合計
        H02303.Text = IIf(Not IsDBNull(Rd("tb2_H02303")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02303")), "0")
        ' The third column follows the same rules: tb2 for H023 to H026 and H053 to H066, tb3 for
        ' H037 to H040, H077 to H080, H093 to H096 and H113 to H116.
        H02403.Text = IIf(Not IsDBNull(Rd("tb2_H02403")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02403")), "0")
        H02503.Text = IIf(Not IsDBNull(Rd("tb2_H02503")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02503")), "0")
        ' H026 closes the tb2 run. H037 to H040 below turn to tb3 under a header of their own.
        H02603.Text = IIf(Not IsDBNull(Rd("tb2_H02603")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02603")), "0")
        '合計
        H03703.Text = IIf(Not IsDBNull(Rd("tb3_H03703")), String.Format("{0:#,###,###,##0}", Rd("tb3_H03703")), "0")
        H03803.Text = IIf(Not IsDBNull(Rd("tb3_H03803")), String.Format("{0:#,###,###,##0}", Rd("tb3_H03803")), "0")
        H03903.Text = IIf(Not IsDBNull(Rd("tb3_H03903")), String.Format("{0:#,###,###,##0}", Rd("tb3_H03903")), "0")
        H04003.Text = IIf(Not IsDBNull(Rd("tb3_H04003")), String.Format("{0:#,###,###,##0}", Rd("tb3_H04003")), "0")
        '合計９ー２　４－２　４－３　４－４
        H09303.Text = IIf(Not IsDBNull(Rd("tb3_H09303")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09303")), "0")
        ' H094 to H096 read tb3. The H010 field after them reads tb1 with no pattern, so its
        ' DBNull shows as empty text rather than "0".
        H09403.Text = IIf(Not IsDBNull(Rd("tb3_H09403")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09403")), "0")
        H09503.Text = IIf(Not IsDBNull(Rd("tb3_H09503")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09503")), "0")
        H09603.Text = IIf(Not IsDBNull(Rd("tb3_H09603")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09603")), "0")
        '計）
        H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")), (Rd("tb1_H01003")), "")
        '合計９ー２
        H05303.Text = IIf(Not IsDBNull(Rd("tb2_H05303")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05303")), "0")
        ' H054 to H060 read tb2 like H053.
        H05403.Text = IIf(Not IsDBNull(Rd("tb2_H05403")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05403")), "0")
        H05503.Text = IIf(Not IsDBNull(Rd("tb2_H05503")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05503")), "0")
        H05603.Text = IIf(Not IsDBNull(Rd("tb2_H05603")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05603")), "0")
        H05703.Text = IIf(Not IsDBNull(Rd("tb2_H05703")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05703")), "0")
        H05803.Text = IIf(Not IsDBNull(Rd("tb2_H05803")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05803")), "0")
        H05903.Text = IIf(Not IsDBNull(Rd("tb2_H05903")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05903")), "0")
        ' After H060 the 03 column reads H041 from tb1 before returning to tb2 for H063.
        H06003.Text = IIf(Not IsDBNull(Rd("tb2_H06003")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06003")), "0")
        '<計>
        H04103.Text = IIf(Not IsDBNull(Rd("tb1_H04103")), String.Format("{0:0}", Rd("tb1_H04103")), "0")
        '合計６
        H06303.Text = IIf(Not IsDBNull(Rd("tb2_H06303")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06303")), "0")
        ' H063 to H066 are read from tb2, but H077 to H080 on the lines right after them come from
        ' tb3.
        H06403.Text = IIf(Not IsDBNull(Rd("tb2_H06403")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06403")), "0")
        H06503.Text = IIf(Not IsDBNull(Rd("tb2_H06503")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06503")), "0")
        H06603.Text = IIf(Not IsDBNull(Rd("tb2_H06603")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06603")), "0")
        H07703.Text = IIf(Not IsDBNull(Rd("tb3_H07703")), String.Format("{0:#,###,###,##0}", Rd("tb3_H07703")), "0")
        ' H078 to H080 read tb3 like H077.
        H07803.Text = IIf(Not IsDBNull(Rd("tb3_H07803")), String.Format("{0:#,###,###,##0}", Rd("tb3_H07803")), "0")
        H07903.Text = IIf(Not IsDBNull(Rd("tb3_H07903")), String.Format("{0:#,###,###,##0}", Rd("tb3_H07903")), "0")
        ' H080 ends the tb3 H077 group of the 03 column, and H113 follows from the same table.
        H08003.Text = IIf(Not IsDBNull(Rd("tb3_H08003")), String.Format("{0:#,###,###,##0}", Rd("tb3_H08003")), "0")
        '合計８
        H11303.Text = IIf(Not IsDBNull(Rd("tb3_H11303")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11303")), "0")
        ' H114 to H116 read tb3 and close the 03 column. The 04 column follows.
        H11403.Text = IIf(Not IsDBNull(Rd("tb3_H11403")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11403")), "0")
        H11503.Text = IIf(Not IsDBNull(Rd("tb3_H11503")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11503")), "0")
        H11603.Text = IIf(Not IsDBNull(Rd("tb3_H11603")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11603")), "0")

        'ここから　決算統計用紙というWP
        H01304.Text = IIf(Not IsDBNull(Rd("tb1_H01304")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01304")), "0")
        ' The fourth column reads the 04 suffix of each field with the same patterns as the first
        ' three.
        H01404.Text = IIf(Not IsDBNull(Rd("tb1_H01404")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01404")), "0")
        ' H015 to H020 read tb1 in the 04 column, like the tb1 items of the other columns.
        H01504.Text = IIf(Not IsDBNull(Rd("tb1_H01504")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01504")), "0")
        H01604.Text = IIf(Not IsDBNull(Rd("tb1_H01604")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01604")), "0")
        H01704.Text = IIf(Not IsDBNull(Rd("tb1_H01704")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01704")), "0")
        H01804.Text = IIf(Not IsDBNull(Rd("tb1_H01804")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01804")), "0")
        H01904.Text = IIf(Not IsDBNull(Rd("tb1_H01904")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01904")), "0")
        H02004.Text = IIf(Not IsDBNull(Rd("tb1_H02004")), String.Format("{0:#,###,###,##0}", Rd("tb1_H02004")), "0")
        H01104.Text = IIf(Not IsDBNull(Rd("tb1_H01104")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01104")), "0")
        ' H012 with suffix 04 is read before H022, which keeps its own shorter pattern.
        H01204.Text = IIf(Not IsDBNull(Rd("tb1_H01204")), String.Format("{0:#,###,###,##0}", Rd("tb1_H01204")), "0")
        ' H022 keeps the shorter pattern here too, so its text matches the other columns.
        H02204.Text = IIf(Not IsDBNull(Rd("tb1_H02204")), String.Format("{0:###,##0}", Rd("tb1_H02204")), "0")
        '９－２
        H02304.Text = IIf(Not IsDBNull(Rd("tb2_H02304")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02304")), "0")
        ' H024 to H026 read tb2 like H023 in the 04 column.
        H02404.Text = IIf(Not IsDBNull(Rd("tb2_H02404")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02404")), "0")
        H02504.Text = IIf(Not IsDBNull(Rd("tb2_H02504")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02504")), "0")
        H02604.Text = IIf(Not IsDBNull(Rd("tb2_H02604")), String.Format("{0:#,###,###,##0}", Rd("tb2_H02604")), "0")
        ' No header separates H037 from the H026 line above, yet the prefix changes here from tb2
        ' to tb3.
        H03704.Text = IIf(Not IsDBNull(Rd("tb3_H03704")), String.Format("{0:#,###,###,##0}", Rd("tb3_H03704")), "0")
        H03804.Text = IIf(Not IsDBNull(Rd("tb3_H03804")), String.Format("{0:#,###,###,##0}", Rd("tb3_H03804")), "0")
        H03904.Text = IIf(Not IsDBNull(Rd("tb3_H03904")), String.Format("{0:#,###,###,##0}", Rd("tb3_H03904")), "0")
        ' H040 in the 04 column is the last of the H037 group read from tb3.
        H04004.Text = IIf(Not IsDBNull(Rd("tb3_H04004")), String.Format("{0:#,###,###,##0}", Rd("tb3_H04004")), "0")
        '９－２　４－２　４－３　４－４
        H09304.Text = IIf(Not IsDBNull(Rd("tb3_H09304")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09304")), "0")
        ' H094 to H096 stay on tb3, as in the first three columns.
        H09404.Text = IIf(Not IsDBNull(Rd("tb3_H09404")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09404")), "0")
        H09504.Text = IIf(Not IsDBNull(Rd("tb3_H09504")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09504")), "0")
        H09604.Text = IIf(Not IsDBNull(Rd("tb3_H09604")), String.Format("{0:#,###,###,##0}", Rd("tb3_H09604")), "0")
        '수수료
        H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")), (Rd("tb1_H01004")), "")
        '計
        H05304.Text = IIf(Not IsDBNull(Rd("tb2_H05304")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05304")), "0")
        ' H054 to H060 read tb2 like H053.
        H05404.Text = IIf(Not IsDBNull(Rd("tb2_H05404")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05404")), "0")
        H05504.Text = IIf(Not IsDBNull(Rd("tb2_H05504")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05504")), "0")
        H05604.Text = IIf(Not IsDBNull(Rd("tb2_H05604")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05604")), "0")
        H05704.Text = IIf(Not IsDBNull(Rd("tb2_H05704")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05704")), "0")
        H05804.Text = IIf(Not IsDBNull(Rd("tb2_H05804")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05804")), "0")
        H05904.Text = IIf(Not IsDBNull(Rd("tb2_H05904")), String.Format("{0:#,###,###,##0}", Rd("tb2_H05904")), "0")
        H06004.Text = IIf(Not IsDBNull(Rd("tb2_H06004")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06004")), "0")
        '<計>
        H04104.Text = IIf(Not IsDBNull(Rd("tb1_H04104")), String.Format("{0:0}", Rd("tb1_H04104")), "0")
        ' H041 just above uses {0:0}, so 12345 prints as "12345" with no separators. From here on
        ' the amounts go back to grouped digits.
        H06304.Text = IIf(Not IsDBNull(Rd("tb2_H06304")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06304")), "0")
        ' H064 to H066 stay on tb2, and H077 below switches to tb3 with no header between them.
        H06404.Text = IIf(Not IsDBNull(Rd("tb2_H06404")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06404")), "0")
        H06504.Text = IIf(Not IsDBNull(Rd("tb2_H06504")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06504")), "0")
        H06604.Text = IIf(Not IsDBNull(Rd("tb2_H06604")), String.Format("{0:#,###,###,##0}", Rd("tb2_H06604")), "0")
        H07704.Text = IIf(Not IsDBNull(Rd("tb3_H07704")), String.Format("{0:#,###,###,##0}", Rd("tb3_H07704")), "0")
        H07804.Text = IIf(Not IsDBNull(Rd("tb3_H07804")), String.Format("{0:#,###,###,##0}", Rd("tb3_H07804")), "0")
        H07904.Text = IIf(Not IsDBNull(Rd("tb3_H07904")), String.Format("{0:#,###,###,##0}", Rd("tb3_H07904")), "0")
        ' H080 is followed by H113 to H116, all still on tb3.
        H08004.Text = IIf(Not IsDBNull(Rd("tb3_H08004")), String.Format("{0:#,###,###,##0}", Rd("tb3_H08004")), "0")
        H11304.Text = IIf(Not IsDBNull(Rd("tb3_H11304")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11304")), "0")
        H11404.Text = IIf(Not IsDBNull(Rd("tb3_H11404")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11404")), "0")
        H11504.Text = IIf(Not IsDBNull(Rd("tb3_H11504")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11504")), "0")
        H11604.Text = IIf(Not IsDBNull(Rd("tb3_H11604")), String.Format("{0:#,###,###,##0}", Rd("tb3_H11604")), "0")

        'ここまで

        H013I.Text = IIf(Not IsDBNull(Rd("tb1_H013I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H013I")), "0")
        H014I.Text = IIf(Not IsDBNull(Rd("tb1_H014I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H014I")), "0")
        H015I.Text = IIf(Not IsDBNull(Rd("tb1_H015I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H015I")), "0")
        H016I.Text = IIf(Not IsDBNull(Rd("tb1_H016I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H016I")), "0")
        H017I.Text = IIf(Not IsDBNull(Rd("tb1_H017I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H017I")), "0")
        H018I.Text = IIf(Not IsDBNull(Rd("tb1_H018I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H018I")), "0")
        H019I.Text = IIf(Not IsDBNull(Rd("tb1_H019I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H019I")), "0")
        H020I.Text = IIf(Not IsDBNull(Rd("tb1_H020I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H020I")), "0")
        H011I.Text = IIf(Not IsDBNull(Rd("tb1_H011I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H011I")), "0")
        ' H012I is the last tb1 read before the block moves to tb2 for H024I.
        H012I.Text = IIf(Not IsDBNull(Rd("tb1_H012I")), String.Format("{0:#,###,###,##0}", Rd("tb1_H012I")), "0")
        ' Columns are read by name in no fixed order, which works only while the reader is not
        ' opened for sequential access.
        H024I.Text = IIf(Not IsDBNull(Rd("tb2_H024I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H024I")), "0")
        ' H025I reads tb2 like H024I, while the H022I read below returns to tb1 for one line.
        H025I.Text = IIf(Not IsDBNull(Rd("tb2_H025I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H025I")), "0")
        ' H022I uses the same shorter pattern as the other H022 fields, and the output is the
        ' same.
        H022I.Text = IIf(Not IsDBNull(Rd("tb1_H022I")), String.Format("{0:###,##0}", Rd("tb1_H022I")), "0")
        H023I.Text = IIf(Not IsDBNull(Rd("tb2_H023I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H023I")), "0")
        H026I.Text = IIf(Not IsDBNull(Rd("tb2_H026I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H026I")), "0")
        ' H037I to H040I read tb3.
        H037I.Text = IIf(Not IsDBNull(Rd("tb3_H037I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H037I")), "0")
        H038I.Text = IIf(Not IsDBNull(Rd("tb3_H038I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H038I")), "0")
        H039I.Text = IIf(Not IsDBNull(Rd("tb3_H039I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H039I")), "0")
        H040I.Text = IIf(Not IsDBNull(Rd("tb3_H040I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H040I")), "0")
        ' H093I to H096I read tb3 and come straight before the tb2 H053I block. The numbered
        ' columns have an H010 read between these groups, but this block has none.
        H093I.Text = IIf(Not IsDBNull(Rd("tb3_H093I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H093I")), "0")
        H094I.Text = IIf(Not IsDBNull(Rd("tb3_H094I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H094I")), "0")
        H095I.Text = IIf(Not IsDBNull(Rd("tb3_H095I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H095I")), "0")
        H096I.Text = IIf(Not IsDBNull(Rd("tb3_H096I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H096I")), "0")
        ' H053I to H060I read tb2.
        H053I.Text = IIf(Not IsDBNull(Rd("tb2_H053I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H053I")), "0")
        H054I.Text = IIf(Not IsDBNull(Rd("tb2_H054I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H054I")), "0")
        H055I.Text = IIf(Not IsDBNull(Rd("tb2_H055I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H055I")), "0")
        H056I.Text = IIf(Not IsDBNull(Rd("tb2_H056I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H056I")), "0")
        ' H057I to H060I continue the tb2 reads of H053I.
        H057I.Text = IIf(Not IsDBNull(Rd("tb2_H057I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H057I")), "0")
        H058I.Text = IIf(Not IsDBNull(Rd("tb2_H058I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H058I")), "0")
        H059I.Text = IIf(Not IsDBNull(Rd("tb2_H059I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H059I")), "0")
        H060I.Text = IIf(Not IsDBNull(Rd("tb2_H060I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H060I")), "0")
        ' H063I to H066I read tb2. No H041I read sits between them and the H060I line, unlike the
        ' numbered columns.
        H063I.Text = IIf(Not IsDBNull(Rd("tb2_H063I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H063I")), "0")
        H064I.Text = IIf(Not IsDBNull(Rd("tb2_H064I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H064I")), "0")
        H065I.Text = IIf(Not IsDBNull(Rd("tb2_H065I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H065I")), "0")
        H066I.Text = IIf(Not IsDBNull(Rd("tb2_H066I")), String.Format("{0:#,###,###,##0}", Rd("tb2_H066I")), "0")
        ' H077I to H080I read tb3.
        H077I.Text = IIf(Not IsDBNull(Rd("tb3_H077I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H077I")), "0")
        H078I.Text = IIf(Not IsDBNull(Rd("tb3_H078I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H078I")), "0")
        H079I.Text = IIf(Not IsDBNull(Rd("tb3_H079I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H079I")), "0")
        H080I.Text = IIf(Not IsDBNull(Rd("tb3_H080I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H080I")), "0")
        ' H113I to H116I read tb3 and are the last amounts. The code fields after them use
        ' zero-padding patterns instead of grouping.
        H113I.Text = IIf(Not IsDBNull(Rd("tb3_H113I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H113I")), "0")
        H114I.Text = IIf(Not IsDBNull(Rd("tb3_H114I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H114I")), "0")
        H115I.Text = IIf(Not IsDBNull(Rd("tb3_H115I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H115I")), "0")
        H116I.Text = IIf(Not IsDBNull(Rd("tb3_H116I")), String.Format("{0:#,###,###,##0}", Rd("tb3_H116I")), "0")


        '都道府県番号
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' The padding patterns widen short codes but never cut long ones: 7 shows as "007" and
        ' 1234 as "1234". A null code shows as a bare "0" rather than "00" or "000".
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")

        '省令８条
        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), (Rd("tb1_省令8条")), "")


        '更新
        gupdchk(0) = ""
        ' Slot n holds the UPDCHK stamp of the tbn columns, so the index matches the table prefix.
        ' Slot 0 is set to an empty string.
        gupdchk(1) = Rd("tb1_UPDCHK")
        ' The tb2 and tb3 stamps are copied as the reader returns them, with no formatting, so the
        ' session keeps the stored values.
        gupdchk(2) = Rd("tb2_UPDCHK")
        ' tb3_UPDCHK is the last column read. If it is missing, the lookup throws after every
        ' control has been filled but before the session is updated.
        gupdchk(3) = Rd("tb3_UPDCHK")
        ' The session keeps the stamps across postbacks for the save step. It is set only when
        ' every read above has completed without an exception.
        Session("UpdChk") = gupdchk

        ' Every path that reaches this line returns True, so a failure shows up as an exception
        ' rather than as a False result.
        Return True

    End Function


End Class
