Imports System.Data.Odbc

Partial Public Class 基025画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills every screen field from the current row of Rd, so the reader must already be
    ''' positioned on a row. A column missing from the query makes its Rd!name lookup throw. Null
    ''' columns show as "0", never as a blank.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean
        ' IIf evaluates both of its arguments, so String.Format runs even when the column is null;
        ' that result is then discarded in favour of "0". The grouped format shows 1234567 as
        ' "1,234,567" and 0 as "0", using the group separator of the current culture.
        H014.Text = IIf(IsDBNull(Rd!tb1_H014) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H014), "0")
        ' Ratios show five decimals, rounded: 0.123456 becomes "0.12346". A null ratio shows "0"
        ' rather than "0.00000", so a null and a stored zero look different on screen.
        H015.Text = IIf(IsDBNull(Rd!tb1_H015) = False, String.Format("{0:0.00000}", Rd!tb1_H015), "0")
        ' Each line reads its own column by name and assigns at once. If a lookup throws partway
        ' down, the fields already filled keep their new text, later fields keep their previous
        ' text, and the unlock step below never runs.
        H016.Text = IIf(IsDBNull(Rd!tb1_H016) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H016), "0")
        ' The grouping in this pattern repeats past its nine # places, so a large amount such as
        ' 12345678901 still prints in full as "12,345,678,901" rather than being cut short.
        H017.Text = IIf(IsDBNull(Rd!tb1_H017) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H017), "0")
        ' H017 to H019 follow the H014 to H016 trio as separate amounts. None of the three is
        ' unlocked below, so they stay display-only whatever the flag holds.
        H018.Text = IIf(IsDBNull(Rd!tb1_H018) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H018), "0")
        H019.Text = IIf(IsDBNull(Rd!tb1_H019) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H019), "0")
        ' This format has no decimal places, so a fractional amount is rounded to a whole number:
        ' 1234.6 shows as "1,235". A negative amount keeps its sign, so -1234 shows as "-1,234".
        H024.Text = IIf(IsDBNull(Rd!tb1_H024) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H024), "0")
        ' A ratio above one keeps its integer part, so 1.5 shows as "1.50000". The decimal
        ' separator follows the current culture, like the group separator in the amount fields.
        H025.Text = IIf(IsDBNull(Rd!tb1_H025) = False, String.Format("{0:0.00000}", Rd!tb1_H025), "0")
        H026.Text = IIf(IsDBNull(Rd!tb1_H026) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H026), "0")
        ' H174 to H176 form a trio: an amount, a ratio and a second amount. Only the last one,
        ' H176, becomes editable when the flag is set.
        H174.Text = IIf(IsDBNull(Rd!tb1_H174) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H174), "0")
        H175.Text = IIf(IsDBNull(Rd!tb1_H175) = False, String.Format("{0:0.00000}", Rd!tb1_H175), "0")
        H176.Text = IIf(IsDBNull(Rd!tb1_H176) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H176), "0")
        入力フラグ.Text = IIf(IsDBNull(Rd!tb1_入力フラグ) = False, String.Format("{0:0}", Rd!tb1_入力フラグ), "0")
        ' H114 to H116 repeat the same amount, ratio, amount layout. Of the three, only H116 is
        ' unlocked below.
        H114.Text = IIf(IsDBNull(Rd!tb1_H114) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H114), "0")
        H115.Text = IIf(IsDBNull(Rd!tb1_H115) = False, String.Format("{0:0.00000}", Rd!tb1_H115), "0")
        H116.Text = IIf(IsDBNull(Rd!tb1_H116) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H116), "0")
        ' H125 is filled before H124 here, and H185 before H184 further down. Each line looks up
        ' its own column by name, so swapping them changes nothing on screen.
        H125.Text = IIf(IsDBNull(Rd!tb1_H125) = False, String.Format("{0:0.00000}", Rd!tb1_H125), "0")
        H124.Text = IIf(IsDBNull(Rd!tb1_H124) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H124), "0")
        H126.Text = IIf(IsDBNull(Rd!tb1_H126) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H126), "0")
        H185.Text = IIf(IsDBNull(Rd!tb1_H185) = False, String.Format("{0:0.00000}", Rd!tb1_H185), "0")
        H184.Text = IIf(IsDBNull(Rd!tb1_H184) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H184), "0")
        H186.Text = IIf(IsDBNull(Rd!tb1_H186) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H186), "0")
        ' The H03x group has only two amounts, H034 and H036, with no ratio between them. H036
        ' ends in 6 but is absent from the unlock list below, so it stays read-only even when the
        ' flag is set.
        H034.Text = IIf(IsDBNull(Rd!tb1_H034) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H034), "0")
        H036.Text = IIf(IsDBNull(Rd!tb1_H036) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H036), "0")
        ' H084 to H089 mirror the H014 to H019 layout. H084, H085 and H086 form the trio, and H087
        ' to H089 are extra amounts that are never unlocked.
        H084.Text = IIf(IsDBNull(Rd!tb1_H084) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H084), "0")
        H085.Text = IIf(IsDBNull(Rd!tb1_H085) = False, String.Format("{0:0.00000}", Rd!tb1_H085), "0")
        H086.Text = IIf(IsDBNull(Rd!tb1_H086) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H086), "0")
        H087.Text = IIf(IsDBNull(Rd!tb1_H087) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H087), "0")
        H088.Text = IIf(IsDBNull(Rd!tb1_H088) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H088), "0")
        H089.Text = IIf(IsDBNull(Rd!tb1_H089) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H089), "0")
        ' The trios from H094 onward each pair an amount and a five-decimal ratio with a third
        ' field. That third field is the one made editable when the flag text is not "0".
        H094.Text = IIf(IsDBNull(Rd!tb1_H094) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H094), "0")
        H095.Text = IIf(IsDBNull(Rd!tb1_H095) = False, String.Format("{0:0.00000}", Rd!tb1_H095), "0")
        H096.Text = IIf(IsDBNull(Rd!tb1_H096) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H096), "0")
        H194.Text = IIf(IsDBNull(Rd!tb1_H194) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H194), "0")
        H195.Text = IIf(IsDBNull(Rd!tb1_H195) = False, String.Format("{0:0.00000}", Rd!tb1_H195), "0")
        H196.Text = IIf(IsDBNull(Rd!tb1_H196) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H196), "0")
        H134.Text = IIf(IsDBNull(Rd!tb1_H134) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H134), "0")
        H135.Text = IIf(IsDBNull(Rd!tb1_H135) = False, String.Format("{0:0.00000}", Rd!tb1_H135), "0")
        H136.Text = IIf(IsDBNull(Rd!tb1_H136) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H136), "0")
        H144.Text = IIf(IsDBNull(Rd!tb1_H144) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H144), "0")
        H145.Text = IIf(IsDBNull(Rd!tb1_H145) = False, String.Format("{0:0.00000}", Rd!tb1_H145), "0")
        H146.Text = IIf(IsDBNull(Rd!tb1_H146) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H146), "0")
        H204.Text = IIf(IsDBNull(Rd!tb1_H204) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H204), "0")
        H205.Text = IIf(IsDBNull(Rd!tb1_H205) = False, String.Format("{0:0.00000}", Rd!tb1_H205), "0")
        H206.Text = IIf(IsDBNull(Rd!tb1_H206) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H206), "0")
        ' H104 and H106 are another pair with no ratio between them. Like H036, H106 is filled
        ' here but left out of the unlock list.
        H104.Text = IIf(IsDBNull(Rd!tb1_H104) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H104), "0")
        H106.Text = IIf(IsDBNull(Rd!tb1_H106) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H106), "0")
        H044.Text = IIf(IsDBNull(Rd!tb1_H044) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H044), "0")
        H045.Text = IIf(IsDBNull(Rd!tb1_H045) = False, String.Format("{0:0.00000}", Rd!tb1_H045), "0")
        H046.Text = IIf(IsDBNull(Rd!tb1_H046) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H046), "0")
        ' H047 to H049 are extra amounts after the H044 to H046 trio, the same shape as H017 to
        ' H019 and H087 to H089.
        H047.Text = IIf(IsDBNull(Rd!tb1_H047) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H047), "0")
        H048.Text = IIf(IsDBNull(Rd!tb1_H048) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H048), "0")
        H049.Text = IIf(IsDBNull(Rd!tb1_H049) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H049), "0")
        H054.Text = IIf(IsDBNull(Rd!tb1_H054) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H054), "0")
        H055.Text = IIf(IsDBNull(Rd!tb1_H055) = False, String.Format("{0:0.00000}", Rd!tb1_H055), "0")
        H056.Text = IIf(IsDBNull(Rd!tb1_H056) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H056), "0")
        H214.Text = IIf(IsDBNull(Rd!tb1_H214) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H214), "0")
        H215.Text = IIf(IsDBNull(Rd!tb1_H215) = False, String.Format("{0:0.00000}", Rd!tb1_H215), "0")
        H216.Text = IIf(IsDBNull(Rd!tb1_H216) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H216), "0")
        H154.Text = IIf(IsDBNull(Rd!tb1_H154) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H154), "0")
        H155.Text = IIf(IsDBNull(Rd!tb1_H155) = False, String.Format("{0:0.00000}", Rd!tb1_H155), "0")
        H156.Text = IIf(IsDBNull(Rd!tb1_H156) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H156), "0")
        H164.Text = IIf(IsDBNull(Rd!tb1_H164) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H164), "0")
        H165.Text = IIf(IsDBNull(Rd!tb1_H165) = False, String.Format("{0:0.00000}", Rd!tb1_H165), "0")
        H166.Text = IIf(IsDBNull(Rd!tb1_H166) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H166), "0")
        H224.Text = IIf(IsDBNull(Rd!tb1_H224) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H224), "0")
        H225.Text = IIf(IsDBNull(Rd!tb1_H225) = False, String.Format("{0:0.00000}", Rd!tb1_H225), "0")
        H226.Text = IIf(IsDBNull(Rd!tb1_H226) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H226), "0")
        ' H064 and H066 form a third two-amount group with no ratio. H066 also stays outside the
        ' unlock list below.
        H064.Text = IIf(IsDBNull(Rd!tb1_H064) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H064), "0")
        H066.Text = IIf(IsDBNull(Rd!tb1_H066) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H066), "0")
        H234.Text = IIf(IsDBNull(Rd!tb1_H234) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H234), "0")
        H235.Text = IIf(IsDBNull(Rd!tb1_H235) = False, String.Format("{0:0.00000}", Rd!tb1_H235), "0")
        H236.Text = IIf(IsDBNull(Rd!tb1_H236) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H236), "0")
        ' H237 to H239 are extra amounts after the H234 to H236 trio. They are display-only in
        ' every case.
        H237.Text = IIf(IsDBNull(Rd!tb1_H237) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H237), "0")
        H238.Text = IIf(IsDBNull(Rd!tb1_H238) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H238), "0")
        H239.Text = IIf(IsDBNull(Rd!tb1_H239) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H239), "0")
        H244.Text = IIf(IsDBNull(Rd!tb1_H244) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H244), "0")
        H245.Text = IIf(IsDBNull(Rd!tb1_H245) = False, String.Format("{0:0.00000}", Rd!tb1_H245), "0")
        H246.Text = IIf(IsDBNull(Rd!tb1_H246) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H246), "0")
        H254.Text = IIf(IsDBNull(Rd!tb1_H254) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H254), "0")
        H255.Text = IIf(IsDBNull(Rd!tb1_H255) = False, String.Format("{0:0.00000}", Rd!tb1_H255), "0")
        H256.Text = IIf(IsDBNull(Rd!tb1_H256) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H256), "0")
        H264.Text = IIf(IsDBNull(Rd!tb1_H264) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H264), "0")
        H265.Text = IIf(IsDBNull(Rd!tb1_H265) = False, String.Format("{0:0.00000}", Rd!tb1_H265), "0")
        H266.Text = IIf(IsDBNull(Rd!tb1_H266) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H266), "0")
        H274.Text = IIf(IsDBNull(Rd!tb1_H274) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H274), "0")
        H275.Text = IIf(IsDBNull(Rd!tb1_H275) = False, String.Format("{0:0.00000}", Rd!tb1_H275), "0")
        H276.Text = IIf(IsDBNull(Rd!tb1_H276) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H276), "0")
        H284.Text = IIf(IsDBNull(Rd!tb1_H284) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H284), "0")
        H285.Text = IIf(IsDBNull(Rd!tb1_H285) = False, String.Format("{0:0.00000}", Rd!tb1_H285), "0")
        H286.Text = IIf(IsDBNull(Rd!tb1_H286) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H286), "0")
        ' H294 and H296 are the last two-amount group. H296 is filled but not unlocked, which
        ' makes four fields ending in 6 (H036, H066, H106 and H296) that never become editable
        ' here.
        H294.Text = IIf(IsDBNull(Rd!tb1_H294) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H294), "0")
        H296.Text = IIf(IsDBNull(Rd!tb1_H296) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H296), "0")
        ' H071 to H074 and H171 to H173 are whole-number amounts with no ratio partner, and none
        ' of them is touched by the unlock step.
        H071.Text = IIf(IsDBNull(Rd!tb1_H071) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H071), "0")
        H072.Text = IIf(IsDBNull(Rd!tb1_H072) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H072), "0")
        H073.Text = IIf(IsDBNull(Rd!tb1_H073) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H073), "0")
        H074.Text = IIf(IsDBNull(Rd!tb1_H074) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H074), "0")
        H171.Text = IIf(IsDBNull(Rd!tb1_H171) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H171), "0")
        H172.Text = IIf(IsDBNull(Rd!tb1_H172) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H172), "0")
        H173.Text = IIf(IsDBNull(Rd!tb1_H173) = False, String.Format("{0:###,###,###,##0}", Rd!tb1_H173), "0")
        ' Pads to two digits, so prefecture 5 shows as "05". A null shows an unpadded "0".
        TCD.Text = IIf(IsDBNull(Rd!tb1_都道府県番号) = False, String.Format("{0:00}", Rd!tb1_都道府県番号), "0")
        ' Pads to three digits, so insurer 7 shows as "007". A null gives "0", not "000".
        HCD.Text = IIf(IsDBNull(Rd!tb1_保険者番号) = False, String.Format("{0:000}", Rd!tb1_保険者番号), "0")
        算定省令.Text = IIf(IsDBNull(Rd!tb1_省令8条) = False, Rd!tb1_省令8条, "")

        '初期処理
        If 入力フラグ.Text <> "0" Then

            ' Only the fields whose names end in 6 are unlocked, and only when the flag text is
            ' not "0". A null flag was turned into "0" above, so such a row stays read-only. This
            ' check must stay after 入力フラグ.Text is filled, or it would test the old text. Nothing
            ' here ever sets ReadOnly back to True.
            H016.ReadOnly = False
            ' Unlocking always pairs ReadOnly = False with a white background. Until this branch
            ' runs, a field keeps whatever look and read-only state it already had. Twenty-four
            ' fields are unlocked in all, in eight groups of three.
            H016.BackColor = System.Drawing.Color.White

            ' H026 and H176 complete the first group, with H016: the third member of each trio
            ' from H014, H024 and H174.
            H026.ReadOnly = False
            H026.BackColor = System.Drawing.Color.White
            H176.ReadOnly = False
            H176.BackColor = System.Drawing.Color.White

            ' This group covers the trios led by H114, H124 and H184. The ratio fields H115, H125
            ' and H185 stay read-only, so only the outer amounts can be typed.
            H116.ReadOnly = False
            H116.BackColor = System.Drawing.Color.White
            H126.ReadOnly = False
            H126.BackColor = System.Drawing.Color.White
            H186.ReadOnly = False
            H186.BackColor = System.Drawing.Color.White

            ' The groups follow the same three-by-three pattern down to H286. Any new editable
            ' field needs both lines, the ReadOnly change and the colour change, or it will look
            ' editable without being so, or the reverse.
            H086.ReadOnly = False
            H086.BackColor = System.Drawing.Color.White
            H096.ReadOnly = False
            H096.BackColor = System.Drawing.Color.White
            H196.ReadOnly = False
            H196.BackColor = System.Drawing.Color.White

            H136.ReadOnly = False
            H136.BackColor = System.Drawing.Color.White
            H146.ReadOnly = False
            H146.BackColor = System.Drawing.Color.White
            H206.ReadOnly = False
            H206.BackColor = System.Drawing.Color.White

            H046.ReadOnly = False
            H046.BackColor = System.Drawing.Color.White
            H056.ReadOnly = False
            H056.BackColor = System.Drawing.Color.White
            H216.ReadOnly = False
            H216.BackColor = System.Drawing.Color.White

            H156.ReadOnly = False
            H156.BackColor = System.Drawing.Color.White
            H166.ReadOnly = False
            H166.BackColor = System.Drawing.Color.White
            H226.ReadOnly = False
            H226.BackColor = System.Drawing.Color.White

            ' H236 is unlocked, but the extra amounts H237 to H239 next to it are not, because
            ' only the third member of each trio appears in this list.
            H236.ReadOnly = False
            H236.BackColor = System.Drawing.Color.White
            H246.ReadOnly = False
            H246.BackColor = System.Drawing.Color.White
            H256.ReadOnly = False
            H256.BackColor = System.Drawing.Color.White

            ' The last group covers the H264, H274 and H284 trios. After this the branch ends, and
            ' the fields that were not listed keep their previous state.
            H266.ReadOnly = False
            H266.BackColor = System.Drawing.Color.White
            H276.ReadOnly = False
            H276.BackColor = System.Drawing.Color.White
            H286.ReadOnly = False
            H286.BackColor = System.Drawing.Color.White

        End If

        ' Slot 0 is emptied and slot 1 takes tb1_UPDCHK exactly as read, with no null
        ' substitution. The array is then stored in session under the key "UpdChk".
        gupdchk(0) = ""
        ' tb1_UPDCHK is read last, after the unlock step. A query that lacks this column therefore
        ' throws only after every screen field has been filled and, where the flag allows,
        ' unlocked.
        gupdchk(1) = Rd!tb1_UPDCHK
        ' Storing the array in session under "UpdChk" lets a later request read the value taken
        ' from this row. Each call replaces the entry that is already stored under that key.
        Session.Item("UpdChk") = gupdchk

        ' Always True; a failure surfaces only as an exception from the lookups above.
        Return True

    End Function

End Class
