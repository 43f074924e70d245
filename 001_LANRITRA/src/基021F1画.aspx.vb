Imports System.Data.SqlClient


Partial Public Class 基021F1画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' 画面チェック処理(データの整合性が取れていない場合、Falseを返す)
    ''' </summary>
    Private Function Gamen_Check() As Boolean

        ' This is set on the first invalid field and never cleared. It records that some field
        ' failed, not how many or which. Every field is still processed after an error, so all of
        ' them are normalised and formatted in one pass.
        Dim blnError As Boolean = False
        ' This keeps the first field that failed. Later failures never overwrite it, because they
        ' are guarded by blnError. So focus lands on the earliest bad field in check order.
        Dim ctltmp As System.Web.UI.WebControls.TextBox

        ' This stays Nothing unless a check fails. Every branch that sets blnError also sets this
        ' in the same step. The final block only uses it when blnError is True, so the Focus call
        ' never sees Nothing.
        ctltmp = Nothing

        '科目
        H01301.Text = StrConv(H01301.Text, VbStrConv.Narrow)
        ' Narrowing runs first so that full-width digits, commas, signs and points typed through
        ' an IME become half-width and can pass this test and the parse below. The narrowed text
        ' is written back into the field even if it then fails. An empty or all-blank field is not
        ' numeric, so it is reset to 0 and counted as an error like any other bad entry. Negative
        ' numbers and fractions pass, because only the form is checked, not the range. Text
        ' already grouped by an earlier run, such as "1,234", still passes, so running the check
        ' again on the same page gives the same result.
        If Decimal.TryParse(H01301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' The integer 0 is converted to the text "0" on assignment. The user's bad input is
            ' replaced, not kept, so the field shows 0 when the warning appears.
            H01301.Text = 0
            ' Only the first failure is recorded. Every later bad field is still reset to 0 and
            ' still checked, but it leaves the focus target unchanged.
            If blnError = False Then
                ' blnError is a local that starts False on every call, so a failure from an
                ' earlier postback never carries into this one. Only fields that fail in the
                ' current pass can set it, and once True it stays True to the end of the method.
                blnError = True
                ' Check order runs through column 01 first, then 02, 03 and 04. Within each column
                ' the order is 013, 014, 015, 011, 012, 017, 018, 019, 023, 024, 025, 093, 094,
                ' 095, 053, 054, 055, 041, 063, 064, 065, 057, 058, 059, 113, 114, 115. Moving a
                ' block changes which field receives focus when several fail.
                ctltmp = H01301
            End If
        Else
            ' The pattern has no decimal places, so fractions are rounded away. It groups every
            ' three digits using the current culture's separator. For example, 1234567.8 becomes
            ' "1,234,568", and -1500 becomes "-1,500". The trailing 0 placeholder makes a zero
            ' amount show as "0" rather than an empty string. Grouping keeps repeating past the
            ' groups written in the pattern, so 1234567890 becomes "1,234,567,890".
            H01301.Text = String.Format("{0:#,###,###,##0}", CDec(H01301.Text))
        End If
        '科目
        H01401.Text = StrConv(H01401.Text, VbStrConv.Narrow)
        ' NumberStyles.Any lets the parse accept leading and trailing blanks, a leading or
        ' trailing sign, parentheses for a negative, a decimal point, group separators, an
        ' exponent and the culture's currency symbol. For example, " 2,000 " passes and is later
        ' shown as "2,000", and "(250)" passes as -250 and is later shown as "-250".
        If Decimal.TryParse(H01401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' After this reset the field passes on the next call if it is left alone, because "0"
            ' parses and formats back to "0". So a second call with no fields changed returns
            ' True, since every zeroed field now parses.
            H01401.Text = 0
            If blnError = False Then
                blnError = True
                ' The guard means a later failure never displaces an earlier one. If H01301 holds
                ' "abc" and this field holds "x", both are reset to 0, but ctltmp stays H01301
                ' because blnError was already True when this block ran.
                ctltmp = H01401
            End If
        Else
            ' CDec parses the text a second time because the TryParse result was passed into the
            ' literal 0D. VB creates a temporary for a literal given to a ByRef parameter, so the
            ' parsed value is thrown away and only the Boolean is kept. Both parses read the same
            ' narrowed text.
            H01401.Text = String.Format("{0:#,###,###,##0}", CDec(H01401.Text))
        End If
        '科目
        H01501.Text = StrConv(H01501.Text, VbStrConv.Narrow)
        ' The format provider is Nothing, so the parse uses the current thread culture's
        ' separators and symbols. Under a culture whose decimal mark is a comma and whose group
        ' mark is a period, "1.234" is read as 1234, so what passes depends on the culture the
        ' request runs under.
        If Decimal.TryParse(H01501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01501.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01501
            End If
        Else
            ' NumberStyles.Any allows an exponent, so "1E3" passes as 1000 and is rewritten as
            ' "1,000". After this line the field holds the grouped form, and that is what the next
            ' call and any later reader of Text see.
            H01501.Text = String.Format("{0:#,###,###,##0}", CDec(H01501.Text))
        End If
        '科目
        H01101.Text = StrConv(H01101.Text, VbStrConv.Narrow)
        ' Text outside the Decimal range, roughly beyond 7.9 times ten to the 28th, makes TryParse
        ' return False. So an overlong string of digits is handled like any other bad entry: it is
        ' zeroed, flagged, and made the focus target if it is the first failure.
        If Decimal.TryParse(H01101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01101.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01101
            End If
        Else
            ' When the dropped fraction is exactly one half, .NET number formatting rounds away
            ' from zero, so 2.5 becomes "3" and -2.5 becomes "-3" rather than the even neighbour.
            ' The rounded value exists only in the displayed text; nothing here keeps the original
            ' fraction.
            H01101.Text = String.Format("{0:#,###,###,##0}", CDec(H01101.Text))
        End If
        '科目
        H01201.Text = StrConv(H01201.Text, VbStrConv.Narrow)
        ' The parse accepts the current culture's currency symbol, and the format drops it,
        ' because the pattern contains no symbol. A value typed with a leading currency sign
        ' therefore comes back as a bare grouped number.
        If Decimal.TryParse(H01201.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01201.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01201
            End If
        Else
            ' The group separator written here comes from the current culture, and the parse in
            ' the next call also reads separators from the current culture. The round trip stays
            ' consistent only while both calls run under the same culture.
            H01201.Text = String.Format("{0:#,###,###,##0}", CDec(H01201.Text))
        End If
        '科目
        H01701.Text = StrConv(H01701.Text, VbStrConv.Narrow)
        ' Example: "１２３４５" typed in full-width digits is narrowed to "12345" on the line above,
        ' passes here, and is shown by the Else branch as "12,345".
        If Decimal.TryParse(H01701.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01701.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01701
            End If
        Else
            ' A sign after the number is allowed, so "500-" passes as -500 and is shown as "-500"
            ' with the sign in front. Negative values keep their sign through the format, because
            ' the single pattern section covers both positive and negative numbers.
            H01701.Text = String.Format("{0:#,###,###,##0}", CDec(H01701.Text))
        End If
        '科目
        H01801.Text = StrConv(H01801.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01801.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01801
            End If
        Else
            ' A leading plus sign is accepted and removed. "+750" parses as 750 and is shown as
            ' "750", because the pattern writes a sign only for negatives.
            H01801.Text = String.Format("{0:#,###,###,##0}", CDec(H01801.Text))
        End If
        '科目
        H01901.Text = StrConv(H01901.Text, VbStrConv.Narrow)
        ' Decimal.TryParse returns False instead of throwing on bad text, so no field's parse can
        ' raise an exception. The only conversion here that could throw is CDec, and it runs only
        ' after this parse has succeeded.
        If Decimal.TryParse(H01901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01901.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01901
            End If
        Else
            ' Values that already carry separators are accepted, so "12,345,678" passes and is
            ' rewritten unchanged, while "12345678" is rewritten as "12,345,678".
            H01901.Text = String.Format("{0:#,###,###,##0}", CDec(H01901.Text))
        End If
        '科目
        H02301.Text = StrConv(H02301.Text, VbStrConv.Narrow)
        ' The pattern lists fewer digit places than a Decimal can hold, but extra integer digits
        ' are still printed. A very large amount such as 98765432109876 comes out fully grouped
        ' rather than cut short.
        If Decimal.TryParse(H02301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02301.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H02301
            End If
        Else
            ' Trailing zeros disappear along with the fraction. "3.00" passes as 3.00 and is shown
            ' as "3", and any digits after the decimal point are rounded into the integer part
            ' before they are dropped from the display.
            H02301.Text = String.Format("{0:#,###,###,##0}", CDec(H02301.Text))
        End If
        '科目
        H02401.Text = StrConv(H02401.Text, VbStrConv.Narrow)
        ' Only the form of each value is checked. No block compares this field with another,
        ' enforces a minimum or maximum, or requires the four columns to agree, so no cross-field
        ' rule is applied in this method.
        If Decimal.TryParse(H02401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02401.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H02401
            End If
        Else
            H02401.Text = String.Format("{0:#,###,###,##0}", CDec(H02401.Text))
        End If
        '科目
        H02501.Text = StrConv(H02501.Text, VbStrConv.Narrow)
        ' One decimal point with digits on both sides is fine. Two points, as in "1.2.3", fail,
        ' and so do letters mixed with digits, as in "12a". Each of these is zeroed as a whole
        ' rather than partly kept.
        If Decimal.TryParse(H02501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02501.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H02501
            End If
        Else
            H02501.Text = String.Format("{0:#,###,###,##0}", CDec(H02501.Text))
        End If
        '科目
        H09301.Text = StrConv(H09301.Text, VbStrConv.Narrow)
        ' Spaces inside the number, as in "1 000", fail under a culture whose group separator is a
        ' comma, because NumberStyles.Any allows blanks only before and after the value. Such an
        ' entry is reset to 0 and flagged.
        If Decimal.TryParse(H09301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09301.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H09301
            End If
        Else
            ' Once the parse has succeeded, the value always fits this pattern, so the Else branch
            ' always leaves the field with non-empty digit text.
            H09301.Text = String.Format("{0:#,###,###,##0}", CDec(H09301.Text))
        End If
        '科目
        H09401.Text = StrConv(H09401.Text, VbStrConv.Narrow)
        ' A letter typed in place of a digit, for example "1O0" with a capital O, fails the parse.
        ' The whole entry is then replaced by 0, so none of the typed digits remain for the user
        ' to correct.
        If Decimal.TryParse(H09401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09401.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H09401
            End If
        Else
            H09401.Text = String.Format("{0:#,###,###,##0}", CDec(H09401.Text))
        End If
        '科目
        H09501.Text = StrConv(H09501.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09501.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H09501
            End If
        Else
            ' An entry in exponent form with a negative power, such as "5E-1", passes as 0.5 and
            ' is shown as "1", because the half rounds away from zero when the fraction is
            ' dropped. "0.5" would give the same result.
            H09501.Text = String.Format("{0:#,###,###,##0}", CDec(H09501.Text))
        End If
        '科目
        H05301.Text = StrConv(H05301.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05301.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05301
            End If
        Else
            H05301.Text = String.Format("{0:#,###,###,##0}", CDec(H05301.Text))
        End If
        '科目
        H05401.Text = StrConv(H05401.Text, VbStrConv.Narrow)
        ' Each block narrows and tests only its own field, and no value from one field feeds into
        ' another. So moving blocks never changes any field's resulting text; only the choice of
        ' focus target depends on the order.
        If Decimal.TryParse(H05401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05401.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05401
            End If
        Else
            H05401.Text = String.Format("{0:#,###,###,##0}", CDec(H05401.Text))
        End If
        '科目
        H05501.Text = StrConv(H05501.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05501.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05501
            End If
        Else
            H05501.Text = String.Format("{0:#,###,###,##0}", CDec(H05501.Text))
        End If
        '科目
        H04101.Text = StrConv(H04101.Text, VbStrConv.Narrow)
        ' The H041 fields are narrowed, parsed and zeroed exactly like every other field, so
        ' "１，２３４" is accepted here just as it would be elsewhere. The separators are removed only
        ' in the success branch, which writes "1234".
        If Decimal.TryParse(H04101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H04101.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H04101
            End If
        Else
            ' H04101 is the one field in each column that is kept without separators. "{0:0}"
            ' still rounds off any fraction, so 1234.7 becomes "1235", and 12345 stays "12345"
            ' instead of "12,345".
            H04101.Text = String.Format("{0:0}", CDec(H04101.Text))
        End If
        '科目
        H06301.Text = StrConv(H06301.Text, VbStrConv.Narrow)
        ' Parentheses act as a negative marker. "(1,200)" passes as -1200 and the next line
        ' rewrites it as "-1,200". An unmatched bracket such as "(1200" fails and is zeroed.
        If Decimal.TryParse(H06301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06301.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H06301
            End If
        Else
            H06301.Text = String.Format("{0:#,###,###,##0}", CDec(H06301.Text))
        End If
        '科目
        H06401.Text = StrConv(H06401.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06401.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H06401
            End If
        Else
            H06401.Text = String.Format("{0:#,###,###,##0}", CDec(H06401.Text))
        End If
        '科目
        H06501.Text = StrConv(H06501.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06501.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H06501
            End If
        Else
            H06501.Text = String.Format("{0:#,###,###,##0}", CDec(H06501.Text))
        End If
        '科目
        H05701.Text = StrConv(H05701.Text, VbStrConv.Narrow)
        ' A lone sign or separator, such as "-" or ",", contains no digits and fails. It is reset
        ' to 0 and flagged exactly like an empty box.
        If Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05701.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05701
            End If
        Else
            H05701.Text = String.Format("{0:#,###,###,##0}", CDec(H05701.Text))
        End If
        '科目
        H05801.Text = StrConv(H05801.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05801.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05801
            End If
        Else
            H05801.Text = String.Format("{0:#,###,###,##0}", CDec(H05801.Text))
        End If
        '科目
        H05901.Text = StrConv(H05901.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05901.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05901
            End If
        Else
            H05901.Text = String.Format("{0:#,###,###,##0}", CDec(H05901.Text))
        End If
        '科目
        H11301.Text = StrConv(H11301.Text, VbStrConv.Narrow)
        ' This is the last field of column 01. If every field in column 01 passed, blnError is
        ' still False when column 02 begins, and the first failure there becomes the focus target.
        If Decimal.TryParse(H11301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11301.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H11301
            End If
        Else
            H11301.Text = String.Format("{0:#,###,###,##0}", CDec(H11301.Text))
        End If
        '科目
        H11401.Text = StrConv(H11401.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11401.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H11401
            End If
        Else
            H11401.Text = String.Format("{0:#,###,###,##0}", CDec(H11401.Text))
        End If
        '科目
        H11501.Text = StrConv(H11501.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11501.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H11501
            End If
        Else
            H11501.Text = String.Format("{0:#,###,###,##0}", CDec(H11501.Text))
        End If
        '科目
        H01302.Text = StrConv(H01302.Text, VbStrConv.Narrow)
        ' The second column starts here. It uses the same field order as the first, so the rule
        ' for which field gets focus works the same way in every column.
        If Decimal.TryParse(H01302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' Example: if all of column 01 is valid and H01302 holds "abc", it is reset to 0 here
            ' and becomes the focus target. Every remaining field in columns 02 to 04 is still
            ' narrowed and formatted.
            H01302.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01302
            End If
        Else
            H01302.Text = String.Format("{0:#,###,###,##0}", CDec(H01302.Text))
        End If
        '科目
        H01402.Text = StrConv(H01402.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01402.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01402
            End If
        Else
            H01402.Text = String.Format("{0:#,###,###,##0}", CDec(H01402.Text))
        End If
        '科目
        H01502.Text = StrConv(H01502.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01502.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01502
            End If
        Else
            H01502.Text = String.Format("{0:#,###,###,##0}", CDec(H01502.Text))
        End If
        '科目
        H01102.Text = StrConv(H01102.Text, VbStrConv.Narrow)
        ' Suppose both H01102 and H05501 fail. H05501 belongs to column 01, so it is checked first
        ' and keeps focus, even though H01102 comes earlier in the per-column order.
        If Decimal.TryParse(H01102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01102.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01102
            End If
        Else
            H01102.Text = String.Format("{0:#,###,###,##0}", CDec(H01102.Text))
        End If
        '科目
        H01202.Text = StrConv(H01202.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01202.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01202.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01202
            End If
        Else
            H01202.Text = String.Format("{0:#,###,###,##0}", CDec(H01202.Text))
        End If
        '科目
        H01702.Text = StrConv(H01702.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01702.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01702.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01702
            End If
        Else
            H01702.Text = String.Format("{0:#,###,###,##0}", CDec(H01702.Text))
        End If
        '科目
        H01802.Text = StrConv(H01802.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01802.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01802
            End If
        Else
            H01802.Text = String.Format("{0:#,###,###,##0}", CDec(H01802.Text))
        End If
        '科目
        H01902.Text = StrConv(H01902.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01902.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01902
            End If
        Else
            H01902.Text = String.Format("{0:#,###,###,##0}", CDec(H01902.Text))
        End If
        '科目
        H02302.Text = StrConv(H02302.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02302.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H02302
            End If
        Else
            H02302.Text = String.Format("{0:#,###,###,##0}", CDec(H02302.Text))
        End If
        '科目
        H02402.Text = StrConv(H02402.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02402.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H02402
            End If
        Else
            H02402.Text = String.Format("{0:#,###,###,##0}", CDec(H02402.Text))
        End If
        '科目
        H02502.Text = StrConv(H02502.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02502.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H02502
            End If
        Else
            H02502.Text = String.Format("{0:#,###,###,##0}", CDec(H02502.Text))
        End If
        '科目
        H09302.Text = StrConv(H09302.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09302.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H09302
            End If
        Else
            H09302.Text = String.Format("{0:#,###,###,##0}", CDec(H09302.Text))
        End If
        '科目
        H09402.Text = StrConv(H09402.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09402.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H09402
            End If
        Else
            H09402.Text = String.Format("{0:#,###,###,##0}", CDec(H09402.Text))
        End If
        '科目
        H09502.Text = StrConv(H09502.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09502.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H09502
            End If
        Else
            H09502.Text = String.Format("{0:#,###,###,##0}", CDec(H09502.Text))
        End If
        '科目
        H05302.Text = StrConv(H05302.Text, VbStrConv.Narrow)
        ' Column 02 mirrors column 01 row for row, so H05302 is checked at the same position
        ' within its column as H05301. When the same row fails in two columns, focus always goes
        ' to the lower-numbered column.
        If Decimal.TryParse(H05302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05302.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05302
            End If
        Else
            H05302.Text = String.Format("{0:#,###,###,##0}", CDec(H05302.Text))
        End If
        '科目
        H05402.Text = StrConv(H05402.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05402.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05402
            End If
        Else
            H05402.Text = String.Format("{0:#,###,###,##0}", CDec(H05402.Text))
        End If
        '科目
        H05502.Text = StrConv(H05502.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05502.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05502
            End If
        Else
            H05502.Text = String.Format("{0:#,###,###,##0}", CDec(H05502.Text))
        End If
        '科目
        H04102.Text = StrConv(H04102.Text, VbStrConv.Narrow)
        ' H04102 gets the same parse and zeroing as the grouped fields; only the success branch
        ' differs. A bad entry here still shows "0" after the check.
        If Decimal.TryParse(H04102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H04102.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H04102
            End If
        Else
            ' Same plain format as H04101, with no separators and fractions rounded. For example,
            ' 980.4 shows as "980".
            H04102.Text = String.Format("{0:0}", CDec(H04102.Text))
        End If
        '科目
        H06302.Text = StrConv(H06302.Text, VbStrConv.Narrow)
        ' Every field in all four columns is processed on every call, including after a failure.
        ' The method's work does not shrink when an early field fails: all 108 fields are narrowed
        ' each time.
        If Decimal.TryParse(H06302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06302.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H06302
            End If
        Else
            H06302.Text = String.Format("{0:#,###,###,##0}", CDec(H06302.Text))
        End If
        '科目
        H06402.Text = StrConv(H06402.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06402.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H06402
            End If
        Else
            H06402.Text = String.Format("{0:#,###,###,##0}", CDec(H06402.Text))
        End If
        '科目
        H06502.Text = StrConv(H06502.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06502.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H06502
            End If
        Else
            H06502.Text = String.Format("{0:#,###,###,##0}", CDec(H06502.Text))
        End If
        '科目
        H05702.Text = StrConv(H05702.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05702.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05702
            End If
        Else
            H05702.Text = String.Format("{0:#,###,###,##0}", CDec(H05702.Text))
        End If
        '科目
        H05802.Text = StrConv(H05802.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05802.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05802
            End If
        Else
            H05802.Text = String.Format("{0:#,###,###,##0}", CDec(H05802.Text))
        End If
        '科目
        H05902.Text = StrConv(H05902.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05902.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05902
            End If
        Else
            H05902.Text = String.Format("{0:#,###,###,##0}", CDec(H05902.Text))
        End If
        '科目
        H11302.Text = StrConv(H11302.Text, VbStrConv.Narrow)
        ' This is the last field of column 02. If blnError is still False here, all 54 fields in
        ' the first two columns have passed and been reformatted.
        If Decimal.TryParse(H11302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11302.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H11302
            End If
        Else
            H11302.Text = String.Format("{0:#,###,###,##0}", CDec(H11302.Text))
        End If
        '科目
        H11402.Text = StrConv(H11402.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11402.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H11402
            End If
        Else
            H11402.Text = String.Format("{0:#,###,###,##0}", CDec(H11402.Text))
        End If
        '科目
        H11502.Text = StrConv(H11502.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11502.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H11502
            End If
        Else
            H11502.Text = String.Format("{0:#,###,###,##0}", CDec(H11502.Text))
        End If
        '科目
        H01303.Text = StrConv(H01303.Text, VbStrConv.Narrow)
        ' The third column starts here, in the same field order as the first two. It is reached
        ' only after all of columns 01 and 02 have been checked. So a failure here gets focus only
        ' if nothing earlier failed.
        If Decimal.TryParse(H01303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' Example: if columns 01 and 02 are valid and H01303 is empty, it is zeroed here and
            ' takes focus. A bad H11504 later in the pass is then zeroed without taking focus.
            H01303.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01303
            End If
        Else
            H01303.Text = String.Format("{0:#,###,###,##0}", CDec(H01303.Text))
        End If
        '科目
        H01403.Text = StrConv(H01403.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01403.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01403
            End If
        Else
            H01403.Text = String.Format("{0:#,###,###,##0}", CDec(H01403.Text))
        End If
        '科目
        H01503.Text = StrConv(H01503.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01503.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01503
            End If
        Else
            H01503.Text = String.Format("{0:#,###,###,##0}", CDec(H01503.Text))
        End If
        '科目
        H01103.Text = StrConv(H01103.Text, VbStrConv.Narrow)
        ' Fields that share a row across columns, such as H01101, H01102, H01103 and H01104, are
        ' independent. Each is parsed from its own Text, and a failure in one leaves the others'
        ' values untouched.
        If Decimal.TryParse(H01103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01103.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01103
            End If
        Else
            H01103.Text = String.Format("{0:#,###,###,##0}", CDec(H01103.Text))
        End If
        '科目
        H01203.Text = StrConv(H01203.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01203.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01203.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01203
            End If
        Else
            H01203.Text = String.Format("{0:#,###,###,##0}", CDec(H01203.Text))
        End If
        '科目
        H01703.Text = StrConv(H01703.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01703.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01703.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01703
            End If
        Else
            H01703.Text = String.Format("{0:#,###,###,##0}", CDec(H01703.Text))
        End If
        '科目
        H01803.Text = StrConv(H01803.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01803.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01803
            End If
        Else
            H01803.Text = String.Format("{0:#,###,###,##0}", CDec(H01803.Text))
        End If
        '科目
        H01903.Text = StrConv(H01903.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01903.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01903
            End If
        Else
            H01903.Text = String.Format("{0:#,###,###,##0}", CDec(H01903.Text))
        End If
        '科目
        H02303.Text = StrConv(H02303.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' The reset writes the string "0", which is the same text the plain format would
            ' produce for zero. A later reader of Text therefore sees "0" whichever branch ran.
            H02303.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H02303
            End If
        Else
            H02303.Text = String.Format("{0:#,###,###,##0}", CDec(H02303.Text))
        End If
        '科目
        H02403.Text = StrConv(H02403.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02403.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H02403
            End If
        Else
            H02403.Text = String.Format("{0:#,###,###,##0}", CDec(H02403.Text))
        End If
        '科目
        H02503.Text = StrConv(H02503.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02503.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H02503
            End If
        Else
            H02503.Text = String.Format("{0:#,###,###,##0}", CDec(H02503.Text))
        End If
        '科目
        H09303.Text = StrConv(H09303.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09303.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H09303
            End If
        Else
            H09303.Text = String.Format("{0:#,###,###,##0}", CDec(H09303.Text))
        End If
        '科目
        H09403.Text = StrConv(H09403.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09403.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H09403
            End If
        Else
            H09403.Text = String.Format("{0:#,###,###,##0}", CDec(H09403.Text))
        End If
        '科目
        H09503.Text = StrConv(H09503.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09503.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H09503
            End If
        Else
            H09503.Text = String.Format("{0:#,###,###,##0}", CDec(H09503.Text))
        End If
        '科目
        H05303.Text = StrConv(H05303.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05303.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05303
            End If
        Else
            H05303.Text = String.Format("{0:#,###,###,##0}", CDec(H05303.Text))
        End If
        '科目
        H05403.Text = StrConv(H05403.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05403.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05403
            End If
        Else
            H05403.Text = String.Format("{0:#,###,###,##0}", CDec(H05403.Text))
        End If
        '科目
        H05503.Text = StrConv(H05503.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05503.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05503
            End If
        Else
            H05503.Text = String.Format("{0:#,###,###,##0}", CDec(H05503.Text))
        End If
        '科目
        H04103.Text = StrConv(H04103.Text, VbStrConv.Narrow)
        ' Example: H04103 holding "12,500" passes because group separators are allowed. The
        ' success branch then writes "12500", with the separator removed.
        If Decimal.TryParse(H04103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H04103.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H04103
            End If
        Else
            ' Same plain format as H04101, with no separators and fractions rounded. For example,
            ' 10000 shows as "10000".
            H04103.Text = String.Format("{0:0}", CDec(H04103.Text))
        End If
        '科目
        H06303.Text = StrConv(H06303.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' Narrowing also converts a full-width minus sign and full-width brackets. "（５００）"
            ' typed in full width becomes "(500)", passes here as -500, and is shown as "-500".
            H06303.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H06303
            End If
        Else
            H06303.Text = String.Format("{0:#,###,###,##0}", CDec(H06303.Text))
        End If
        '科目
        H06403.Text = StrConv(H06403.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06403.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H06403
            End If
        Else
            H06403.Text = String.Format("{0:#,###,###,##0}", CDec(H06403.Text))
        End If
        '科目
        H06503.Text = StrConv(H06503.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06503.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H06503
            End If
        Else
            H06503.Text = String.Format("{0:#,###,###,##0}", CDec(H06503.Text))
        End If
        '科目
        H05703.Text = StrConv(H05703.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05703.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05703
            End If
        Else
            H05703.Text = String.Format("{0:#,###,###,##0}", CDec(H05703.Text))
        End If
        '科目
        H05803.Text = StrConv(H05803.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05803.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05803
            End If
        Else
            H05803.Text = String.Format("{0:#,###,###,##0}", CDec(H05803.Text))
        End If
        '科目
        H05903.Text = StrConv(H05903.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05903.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05903
            End If
        Else
            H05903.Text = String.Format("{0:#,###,###,##0}", CDec(H05903.Text))
        End If
        '科目
        H11303.Text = StrConv(H11303.Text, VbStrConv.Narrow)
        ' This is the last field of column 03. When its block finishes, 81 fields have been
        ' checked, and only column 04 remains.
        If Decimal.TryParse(H11303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11303.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H11303
            End If
        Else
            H11303.Text = String.Format("{0:#,###,###,##0}", CDec(H11303.Text))
        End If
        '科目
        H11403.Text = StrConv(H11403.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11403.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H11403
            End If
        Else
            H11403.Text = String.Format("{0:#,###,###,##0}", CDec(H11403.Text))
        End If
        '科目
        H11503.Text = StrConv(H11503.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11503.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H11503
            End If
        Else
            H11503.Text = String.Format("{0:#,###,###,##0}", CDec(H11503.Text))
        End If
        '科目
        H01304.Text = StrConv(H01304.Text, VbStrConv.Narrow)
        ' The fourth and last column starts here, in the same order. A failure in this column gets
        ' focus only when all three earlier columns passed.
        If Decimal.TryParse(H01304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' Example: if the first three columns are all valid and H01304 holds "x", it is zeroed
            ' here and becomes the focus target, and the rest of column 04 is still processed.
            H01304.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01304
            End If
        Else
            H01304.Text = String.Format("{0:#,###,###,##0}", CDec(H01304.Text))
        End If
        '科目
        H01404.Text = StrConv(H01404.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01404.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01404
            End If
        Else
            H01404.Text = String.Format("{0:#,###,###,##0}", CDec(H01404.Text))
        End If
        '科目
        H01504.Text = StrConv(H01504.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01504.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01504
            End If
        Else
            H01504.Text = String.Format("{0:#,###,###,##0}", CDec(H01504.Text))
        End If
        '科目
        H01104.Text = StrConv(H01104.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01104.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01104
            End If
        Else
            H01104.Text = String.Format("{0:#,###,###,##0}", CDec(H01104.Text))
        End If
        '科目
        H01204.Text = StrConv(H01204.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01204.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01204.Text = 0
            If blnError = False Then
                ' This assignment can run only when all 85 fields checked before H01204 have
                ' passed.
                blnError = True
                ctltmp = H01204
            End If
        Else
            H01204.Text = String.Format("{0:#,###,###,##0}", CDec(H01204.Text))
        End If
        '科目
        H01704.Text = StrConv(H01704.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01704.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01704.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01704
            End If
        Else
            H01704.Text = String.Format("{0:#,###,###,##0}", CDec(H01704.Text))
        End If
        '科目
        H01804.Text = StrConv(H01804.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01804.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01804
            End If
        Else
            H01804.Text = String.Format("{0:#,###,###,##0}", CDec(H01804.Text))
        End If
        '科目
        H01904.Text = StrConv(H01904.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01904.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H01904
            End If
        Else
            H01904.Text = String.Format("{0:#,###,###,##0}", CDec(H01904.Text))
        End If
        '科目
        H02304.Text = StrConv(H02304.Text, VbStrConv.Narrow)
        ' Trailing blanks are allowed, so text padded with spaces, such as "300 ", still passes
        ' and is rewritten without the padding as "300".
        If Decimal.TryParse(H02304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02304.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H02304
            End If
        Else
            H02304.Text = String.Format("{0:#,###,###,##0}", CDec(H02304.Text))
        End If
        '科目
        H02404.Text = StrConv(H02404.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02404.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H02404
            End If
        Else
            H02404.Text = String.Format("{0:#,###,###,##0}", CDec(H02404.Text))
        End If
        '科目
        H02504.Text = StrConv(H02504.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02504.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H02504
            End If
        Else
            H02504.Text = String.Format("{0:#,###,###,##0}", CDec(H02504.Text))
        End If
        '科目
        H09304.Text = StrConv(H09304.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09304.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H09304
            End If
        Else
            H09304.Text = String.Format("{0:#,###,###,##0}", CDec(H09304.Text))
        End If
        '科目
        H09404.Text = StrConv(H09404.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09404.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H09404
            End If
        Else
            ' Rounding happens before grouping, so 999.5 is shown as "1,000": the half rounds away
            ' from zero to 1000, and that value then gets a separator.
            H09404.Text = String.Format("{0:#,###,###,##0}", CDec(H09404.Text))
        End If
        '科目
        H09504.Text = StrConv(H09504.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09504.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H09504
            End If
        Else
            H09504.Text = String.Format("{0:#,###,###,##0}", CDec(H09504.Text))
        End If
        '科目
        H05304.Text = StrConv(H05304.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05304.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05304
            End If
        Else
            H05304.Text = String.Format("{0:#,###,###,##0}", CDec(H05304.Text))
        End If
        '科目
        H05404.Text = StrConv(H05404.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05404.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05404
            End If
        Else
            H05404.Text = String.Format("{0:#,###,###,##0}", CDec(H05404.Text))
        End If
        '科目
        H05504.Text = StrConv(H05504.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05504.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05504
            End If
        Else
            H05504.Text = String.Format("{0:#,###,###,##0}", CDec(H05504.Text))
        End If
        '科目
        H04104.Text = StrConv(H04104.Text, VbStrConv.Narrow)
        ' Example: "(45.6)" passes as -45.6, and the plain-format branch writes "-46", rounding
        ' the half-or-more fraction away from zero and adding no separator.
        If Decimal.TryParse(H04104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H04104.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H04104
            End If
        Else
            ' Same plain format as H04101, with no separators and fractions rounded. This is the
            ' last unseparated field in the check order.
            H04104.Text = String.Format("{0:0}", CDec(H04104.Text))
        End If
        '科目
        H06304.Text = StrConv(H06304.Text, VbStrConv.Narrow)
        ' Negative amounts are accepted like any other value. "-1,000,000" passes here and stays
        ' "-1,000,000" after formatting.
        If Decimal.TryParse(H06304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06304.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H06304
            End If
        Else
            H06304.Text = String.Format("{0:#,###,###,##0}", CDec(H06304.Text))
        End If
        '科目
        H06404.Text = StrConv(H06404.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06404.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H06404
            End If
        Else
            H06404.Text = String.Format("{0:#,###,###,##0}", CDec(H06404.Text))
        End If
        '科目
        H06504.Text = StrConv(H06504.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06504.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H06504
            End If
        Else
            H06504.Text = String.Format("{0:#,###,###,##0}", CDec(H06504.Text))
        End If
        '科目
        H05704.Text = StrConv(H05704.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05704.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05704
            End If
        Else
            H05704.Text = String.Format("{0:#,###,###,##0}", CDec(H05704.Text))
        End If
        '科目
        H05804.Text = StrConv(H05804.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05804.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05804
            End If
        Else
            H05804.Text = String.Format("{0:#,###,###,##0}", CDec(H05804.Text))
        End If
        '科目
        H05904.Text = StrConv(H05904.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05904.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H05904
            End If
        Else
            H05904.Text = String.Format("{0:#,###,###,##0}", CDec(H05904.Text))
        End If
        '科目
        H11304.Text = StrConv(H11304.Text, VbStrConv.Narrow)
        ' Only two fields come after this one, so a failure here takes focus only if all 105
        ' earlier fields passed.
        If Decimal.TryParse(H11304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11304.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H11304
            End If
        Else
            H11304.Text = String.Format("{0:#,###,###,##0}", CDec(H11304.Text))
        End If
        '科目
        H11404.Text = StrConv(H11404.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11404.Text = 0
            If blnError = False Then
                blnError = True
                ctltmp = H11404
            End If
        Else
            H11404.Text = String.Format("{0:#,###,###,##0}", CDec(H11404.Text))
        End If
        '科目
        H11504.Text = StrConv(H11504.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11504.Text = 0
            If blnError = False Then
                blnError = True
                ' When this line runs, H11504 is the only field that failed, because each of the
                ' other 107 fields was checked earlier and passed.
                ctltmp = H11504
            End If
        Else
            ' This is the last field checked. If only this field fails, it is the one that
            ' receives focus.
            H11504.Text = String.Format("{0:#,###,###,##0}", CDec(H11504.Text))
        End If


        'メッセージ表示、フォーカス設定、処理中止(False)
        If blnError = True Then
            ' One warning is shown however many fields failed. The other failed fields can be
            ' recognised only by the 0 now shown in them.
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' ctltmp holds the earliest field that failed, in the order the fields were checked.
            ' That is not necessarily the first one on screen.
            ctltmp.Focus()
            ' By this point every field has already been narrowed and reformatted, and the bad
            ' ones have been zeroed. A False result leaves the page showing those rewritten
            ' values, not what the user typed.
            Gamen_Check = False
            ' Exit Function returns with False already assigned to the function name. Without it,
            ' execution would fall through to the assignment of True below, and the caller would
            ' treat a page with failed fields as valid.
            Exit Function
        End If

        ' This is reached only when every field passed. Every field now holds formatted text with
        ' group separators, except the H041 fields. Code that reads these fields after this must
        ' allow for the separators when parsing.
        Gamen_Check = True

    End Function

End Class
