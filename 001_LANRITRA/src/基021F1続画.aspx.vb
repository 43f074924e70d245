Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Shinobj
Imports ShinBL
Partial Public Class 基021F1続画
    Inherits System.Web.UI.Page


#Region "データチェック"

    ''' <summary>
    ''' Normalizes and checks every amount field on the page, returning True only if all of them
    ''' held a number. Each field's Text is rewritten in place whether or not it passes: bad entries
    ''' become "0" and good ones are reformatted. All fields are processed even after the first
    ''' error, so one call leaves the whole page normalized.
    ''' </summary>
    Private Function Gamen_Check() As Boolean

        ' Set only together with ErrFlg, and only once. It holds the first failing field in block
        ' order and stays Nothing when every field passes.
        Dim foc_tb As TextBox = Nothing
        ' Once True, this is never set back to False in this function. The "If ErrFlg = False"
        ' guard in each block relies on that so later failures do not take focus from the first
        ' one.
        Dim ErrFlg As Boolean = False

        '＜入力チェック＞
        H01301.Text = StrConv(H01301.Text, VbStrConv.Narrow, 0)
        ' The width conversion on the line above runs before this check, so Decimal.TryParse and
        ' Decimal.Parse see half-width characters: "１２３４" is checked as "1234". The converted text
        ' is written back to the field before the check.
        If Decimal.TryParse(H01301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' An empty field also fails Decimal.TryParse, so a blank entry becomes "0" and counts as an
            ' error. The typed text is discarded here, and the user sees 0 in its place. The
            ' Integer 0 is converted implicitly to the string "0".
            H01301.Text = 0
            ' Only the first failing field becomes the focus target. Later failures are still
            ' reset to 0 but leave foc_tb unchanged, so reordering these blocks changes which
            ' field gets focus.
            If ErrFlg = False Then
                ' ErrFlg and foc_tb are set together inside one guard, and the end of the method
                ' depends on that pairing because it calls foc_tb.Focus() whenever ErrFlg is True.
                ' If a block set only ErrFlg and was the first to fail, foc_tb would still be
                ' Nothing at that call.
                ErrFlg = True
                ' foc_tb keeps a reference to the control, not to its text, so the closing Focus
                ' call acts on this same TextBox. H01301 is first in block order, so whenever it
                ' fails it takes focus, whatever fails after it.
                foc_tb = H01301
            End If
        Else
            ' The comma between digit placeholders turns on grouping for the whole integer part,
            ' and the trailing 0 keeps a zero value from printing as empty. With no decimal point
            ' in the format, the value is rounded to a whole number. Examples: 1234567 gives
            ' "1,234,567", 1234.6 gives "1,235", 0 gives "0", -1500 gives "-1,500". 12345678901
            ' gives "12,345,678,901", because digits beyond the placeholders are still printed.
            ' Decimal.TryParse and Decimal.Parse both accept group separators, so text already formatted
            ' as "1,234,567" by an earlier call passes again and comes out unchanged.
            H01301.Text = String.Format("{0:#,###,###,##0}", CDec(H01301.Text))
        End If
        ' H01401 is second in block order. It gets focus only when it fails and H01301 passed. If
        ' H01301 also failed, this field is still reset to 0, but the cursor stays on H01301.
        H01401.Text = StrConv(H01401.Text, VbStrConv.Narrow, 0)
        ' The last argument of Decimal.TryParse is ByRef. Passing the literal 0D makes Visual
        ' Basic hand it a temporary, so the parsed value is thrown away. TryParse therefore serves
        ' only as a yes/no test, and the Else branch parses the text a second time with CDec to
        ' get the value it formats.
        If Decimal.TryParse(H01401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' A field reset here holds "0", which passes on the next call. Calling Gamen_Check
            ' twice in a row with no user input in between returns False the first time and True
            ' the second, so the message box appears once for each bad entry. Assigning an Integer
            ' to the String Text property compiles only under Option Strict Off.
            H01401.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01401
            End If
        Else
            ' Passing Nothing as the format provider to TryParse lets the current culture decide
            ' the decimal point and group separator. CDec and String.Format follow the current
            ' culture as well, so all three read and write the same symbols. With "," as the group
            ' separator, "1,234.5" passes and is written back as "1,235". In a culture that groups
            ' with "." the same typed text is read differently.
            H01401.Text = String.Format("{0:#,###,###,##0}", CDec(H01401.Text))
        End If
        H01501.Text = StrConv(H01501.Text, VbStrConv.Narrow, 0)
        ' NumberStyles.Any lets the check accept more than plain digits. Leading and trailing
        ' spaces, a leading or trailing sign, parentheses, a currency symbol and an exponent all
        ' pass, so " 250 " and "2.5e2" both pass here. Group separators may sit anywhere in the
        ' integer part, so "1,2,3" passes the check as 123.
        If Decimal.TryParse(H01501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01501.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01501
            End If
        Else
            H01501.Text = String.Format("{0:#,###,###,##0}", CDec(H01501.Text))
        End If
        ' H01101 is fourth in block order even though its number is lower than H01301's. Focus
        ' follows the order of these blocks, not the numbering. If H01501 and H01101 both fail and
        ' every earlier field passed, the cursor goes to H01501.
        H01101.Text = StrConv(H01101.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01101.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01101
            End If
        Else
            ' When the fraction is exactly one half, the custom format rounds away from zero: 2.5
            ' gives "3" and -2.5 gives "-3". The rounded text replaces the field, so the fraction
            ' is gone from the page and a later call sees only the whole number.
            H01101.Text = String.Format("{0:#,###,###,##0}", CDec(H01101.Text))
        End If
        ' H01201 is fifth in block order, right after H01101. A rejected entry here becomes "0".
        ' That is the same text the grouped format writes for a real zero, so the field alone does
        ' not show which of the two happened.
        H01201.Text = StrConv(H01201.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01201.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01201.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01201
            End If
        Else
            H01201.Text = String.Format("{0:#,###,###,##0}", CDec(H01201.Text))
        End If
        H01701.Text = StrConv(H01701.Text, VbStrConv.Narrow, 0)
        ' Text too large for Decimal makes TryParse return False instead of throwing, so it is
        ' handled like any other bad entry. Decimal.MaxValue has 29 digits and begins with 79. A
        ' field holding twenty-nine 9s exceeds it, fails here, and is reset to 0.
        If Decimal.TryParse(H01701.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01701.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01701
            End If
        Else
            ' Values under one thousand get no separator: 999 gives "999" and 1000 gives "1,000".
            ' Leading zeros and a plus sign are dropped, so "000123" gives "123" and "+42" gives
            ' "42".
            H01701.Text = String.Format("{0:#,###,###,##0}", CDec(H01701.Text))
        End If
        H01801.Text = StrConv(H01801.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01801.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01801
            End If
        Else
            H01801.Text = String.Format("{0:#,###,###,##0}", CDec(H01801.Text))
        End If
        ' Text made only of spaces fails the check just as an empty field does, so "   " is reset
        ' to "0" and counts as an error. Digits with spaces around them, such as " 75 ", pass, and
        ' the rewritten text "75" has no spaces.
        H01901.Text = StrConv(H01901.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01901.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01901
            End If
        Else
            H01901.Text = String.Format("{0:#,###,###,##0}", CDec(H01901.Text))
        End If
        ' H02301 starts the three H02x fields. Block order runs H013, H014, H015, H011, H012,
        ' H017, H018, H019, then H023 to H025. A failure in any H01x field of this set therefore
        ' keeps focus ahead of a failure here.
        H02301.Text = StrConv(H02301.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H02301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02301.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H02301
            End If
        Else
            H02301.Text = String.Format("{0:#,###,###,##0}", CDec(H02301.Text))
        End If
        H02401.Text = StrConv(H02401.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H02401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02401.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H02401
            End If
        Else
            ' Each passing field is written back even when the new text equals the old, so every
            ' field's Text is assigned on every call. Text that mixes letters and digits, such as
            ' "12a", fails the check and is reset to "0".
            H02401.Text = String.Format("{0:#,###,###,##0}", CDec(H02401.Text))
        End If
        H02501.Text = StrConv(H02501.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H02501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02501.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H02501
            End If
        Else
            H02501.Text = String.Format("{0:#,###,###,##0}", CDec(H02501.Text))
        End If
        ' The H09x fields come right after H025 and before the H05x fields, so block order does
        ' not follow the numbering here either. Moving this group below H055 would change which
        ' field gets focus when fields in both groups fail.
        H09301.Text = StrConv(H09301.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09301.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H09301
            End If
        Else
            H09301.Text = String.Format("{0:#,###,###,##0}", CDec(H09301.Text))
        End If
        H09401.Text = StrConv(H09401.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09401.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H09401
            End If
        Else
            H09401.Text = String.Format("{0:#,###,###,##0}", CDec(H09401.Text))
        End If
        H09501.Text = StrConv(H09501.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09501.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H09501
            End If
        Else
            H09501.Text = String.Format("{0:#,###,###,##0}", CDec(H09501.Text))
        End If
        ' H05301 opens the H053 to H055 group, which is checked after H093 to H095. Hexadecimal
        ' text such as "0x10" fails the check, because NumberStyles.Any does not include the hex
        ' specifier, and the field is reset to "0".
        H05301.Text = StrConv(H05301.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05301.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05301
            End If
        Else
            H05301.Text = String.Format("{0:#,###,###,##0}", CDec(H05301.Text))
        End If
        H05401.Text = StrConv(H05401.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05401.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05401
            End If
        Else
            H05401.Text = String.Format("{0:#,###,###,##0}", CDec(H05401.Text))
        End If
        H05501.Text = StrConv(H05501.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05501.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05501
            End If
        Else
            ' H05501 is the last field before the ungrouped H04101 block, and its value still gets
            ' group separators. Given the input 12345, this field shows "12,345" after the call,
            ' while H04101 shows "12345".
            H05501.Text = String.Format("{0:#,###,###,##0}", CDec(H05501.Text))
        End If
        H04101.Text = StrConv(H04101.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H04101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' A reset H04101 shows "0", the same text a valid zero produces under "{0:0}". Only
            ' the returned False and the message tell a rejected entry from a real zero.
            H04101.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H04101
            End If
        Else
            ' Unlike the other fields, this one uses "{0:0}": no group separators, and the value
            ' is rounded to a whole number. Examples: 1234 gives "1234", "1,234" typed or left
            ' from an earlier call also gives "1234", and 12.6 gives "13". The same format is used
            ' for H04102, H04103 and H04104.
            H04101.Text = String.Format("{0:0}", CDec(H04101.Text))
        End If
        ' H06301 follows H04101 and opens the H063 to H065 group, which comes before H057 to H059.
        ' The grouped format returns here for the rest of the set.
        H06301.Text = StrConv(H06301.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06301.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H06301
            End If
        Else
            H06301.Text = String.Format("{0:#,###,###,##0}", CDec(H06301.Text))
        End If
        H06401.Text = StrConv(H06401.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06401.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H06401
            End If
        Else
            H06401.Text = String.Format("{0:#,###,###,##0}", CDec(H06401.Text))
        End If
        H06501.Text = StrConv(H06501.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06501.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H06501
            End If
        Else
            H06501.Text = String.Format("{0:#,###,###,##0}", CDec(H06501.Text))
        End If
        ' H05701 is checked after H06501, another place where block order departs from the
        ' numbering. When only H06501 and H05701 fail, focus goes to H06501.
        H05701.Text = StrConv(H05701.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05701.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05701
            End If
        Else
            H05701.Text = String.Format("{0:#,###,###,##0}", CDec(H05701.Text))
        End If
        H05801.Text = StrConv(H05801.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05801.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05801
            End If
        Else
            H05801.Text = String.Format("{0:#,###,###,##0}", CDec(H05801.Text))
        End If
        H05901.Text = StrConv(H05901.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05901.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05901
            End If
        Else
            H05901.Text = String.Format("{0:#,###,###,##0}", CDec(H05901.Text))
        End If
        ' H11301 begins the final group of the 01 set. Each set holds 27 fields in this block
        ' order, so the four sets give 108 fields. The four H041xx fields use "{0:0}" and the
        ' other 104 use the grouped format.
        H11301.Text = StrConv(H11301.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11301.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H11301
            End If
        Else
            H11301.Text = String.Format("{0:#,###,###,##0}", CDec(H11301.Text))
        End If
        H11401.Text = StrConv(H11401.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11401.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H11401
            End If
        Else
            H11401.Text = String.Format("{0:#,###,###,##0}", CDec(H11401.Text))
        End If
        H11501.Text = StrConv(H11501.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11501.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H11501
            End If
        Else
            ' H11501 closes the 01 set. By this point every field with suffix 01 has been
            ' rewritten, either formatted or reset, and no field of the 02 set has been touched
            ' yet.
            H11501.Text = String.Format("{0:#,###,###,##0}", CDec(H11501.Text))
        End If
        ' The same field sequence repeats here with suffix 02, then 03 and 04 further down. All
        ' four sets share one ErrFlg, so a failure in the 01 set keeps focus ahead of any failure
        ' from here on.
        H01302.Text = StrConv(H01302.Text, VbStrConv.Narrow, 0)
        ' Parentheses count as a minus sign under NumberStyles.Any, so "(500)" passes the check. A
        ' sign placed after the digits, as in "500-", also passes, because trailing signs are
        ' allowed.
        If Decimal.TryParse(H01302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01302.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01302
            End If
        Else
            ' A large value prints all its digits even though the format has ten placeholders.
            ' Decimal.MaxValue comes out as "79,228,162,514,264,337,593,543,950,335".
            H01302.Text = String.Format("{0:#,###,###,##0}", CDec(H01302.Text))
        End If
        H01402.Text = StrConv(H01402.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01402.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01402
            End If
        Else
            H01402.Text = String.Format("{0:#,###,###,##0}", CDec(H01402.Text))
        End If
        H01502.Text = StrConv(H01502.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01502.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01502
            End If
        Else
            H01502.Text = String.Format("{0:#,###,###,##0}", CDec(H01502.Text))
        End If
        H01102.Text = StrConv(H01102.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01102.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01102
            End If
        Else
            H01102.Text = String.Format("{0:#,###,###,##0}", CDec(H01102.Text))
        End If
        H01202.Text = StrConv(H01202.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01202.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01202.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01202
            End If
        Else
            H01202.Text = String.Format("{0:#,###,###,##0}", CDec(H01202.Text))
        End If
        H01702.Text = StrConv(H01702.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01702.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01702.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01702
            End If
        Else
            H01702.Text = String.Format("{0:#,###,###,##0}", CDec(H01702.Text))
        End If
        H01802.Text = StrConv(H01802.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01802.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01802
            End If
        Else
            H01802.Text = String.Format("{0:#,###,###,##0}", CDec(H01802.Text))
        End If
        H01902.Text = StrConv(H01902.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01902.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01902
            End If
        Else
            H01902.Text = String.Format("{0:#,###,###,##0}", CDec(H01902.Text))
        End If
        H02302.Text = StrConv(H02302.Text, VbStrConv.Narrow, 0)
        ' H02302 is ninth in the 02 set, the same position H02301 has in the 01 set. Every set
        ' repeats one order, so a field's focus priority within its set depends only on its
        ' position, and the set suffix decides priority between sets.
        If Decimal.TryParse(H02302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02302.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H02302
            End If
        Else
            H02302.Text = String.Format("{0:#,###,###,##0}", CDec(H02302.Text))
        End If
        H02402.Text = StrConv(H02402.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H02402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02402.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H02402
            End If
        Else
            H02402.Text = String.Format("{0:#,###,###,##0}", CDec(H02402.Text))
        End If
        H02502.Text = StrConv(H02502.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H02502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02502.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H02502
            End If
        Else
            H02502.Text = String.Format("{0:#,###,###,##0}", CDec(H02502.Text))
        End If
        H09302.Text = StrConv(H09302.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09302.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H09302
            End If
        Else
            H09302.Text = String.Format("{0:#,###,###,##0}", CDec(H09302.Text))
        End If
        H09402.Text = StrConv(H09402.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09402.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H09402
            End If
        Else
            H09402.Text = String.Format("{0:#,###,###,##0}", CDec(H09402.Text))
        End If
        H09502.Text = StrConv(H09502.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09502.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H09502
            End If
        Else
            H09502.Text = String.Format("{0:#,###,###,##0}", CDec(H09502.Text))
        End If
        H05302.Text = StrConv(H05302.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05302.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05302
            End If
        Else
            H05302.Text = String.Format("{0:#,###,###,##0}", CDec(H05302.Text))
        End If
        H05402.Text = StrConv(H05402.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05402.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05402
            End If
        Else
            H05402.Text = String.Format("{0:#,###,###,##0}", CDec(H05402.Text))
        End If
        H05502.Text = StrConv(H05502.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05502.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05502
            End If
        Else
            H05502.Text = String.Format("{0:#,###,###,##0}", CDec(H05502.Text))
        End If
        H04102.Text = StrConv(H04102.Text, VbStrConv.Narrow, 0)
        ' H04102 has the same position in the 02 set as H04101 in the 01 set. A fraction is
        ' rounded as in the grouped fields, so 0.5 gives "1" and 99.5 gives "100".
        If Decimal.TryParse(H04102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H04102.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H04102
            End If
        Else
            ' Same ungrouped "{0:0}" format as H04101. Every other field in this set gets
            ' thousands separators.
            H04102.Text = String.Format("{0:0}", CDec(H04102.Text))
        End If
        ' From H06302 to the end of the 02 set every field uses the grouped format again. A value
        ' such as 5000.4 is written as "5,000", so the next call parses "5,000" and writes the
        ' same text back.
        H06302.Text = StrConv(H06302.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06302.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H06302
            End If
        Else
            H06302.Text = String.Format("{0:#,###,###,##0}", CDec(H06302.Text))
        End If
        H06402.Text = StrConv(H06402.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06402.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H06402
            End If
        Else
            H06402.Text = String.Format("{0:#,###,###,##0}", CDec(H06402.Text))
        End If
        H06502.Text = StrConv(H06502.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06502.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H06502
            End If
        Else
            H06502.Text = String.Format("{0:#,###,###,##0}", CDec(H06502.Text))
        End If
        H05702.Text = StrConv(H05702.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05702.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05702
            End If
        Else
            H05702.Text = String.Format("{0:#,###,###,##0}", CDec(H05702.Text))
        End If
        H05802.Text = StrConv(H05802.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05802.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05802
            End If
        Else
            H05802.Text = String.Format("{0:#,###,###,##0}", CDec(H05802.Text))
        End If
        H05902.Text = StrConv(H05902.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05902.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05902
            End If
        Else
            H05902.Text = String.Format("{0:#,###,###,##0}", CDec(H05902.Text))
        End If
        ' H11302 through H11502 close the 02 set. A failure here takes focus only when all 27
        ' fields of the 01 set and the 24 earlier fields of this set passed.
        H11302.Text = StrConv(H11302.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11302.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H11302
            End If
        Else
            H11302.Text = String.Format("{0:#,###,###,##0}", CDec(H11302.Text))
        End If
        H11402.Text = StrConv(H11402.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11402.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H11402
            End If
        Else
            H11402.Text = String.Format("{0:#,###,###,##0}", CDec(H11402.Text))
        End If
        H11502.Text = StrConv(H11502.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11502.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H11502
            End If
        Else
            ' After this block, all 54 fields of the 01 and 02 sets have been processed. ErrFlg
            ' may already be True here, and the 03 and 04 blocks still run, so their fields are
            ' normalized even though none of them can take focus in that case.
            H11502.Text = String.Format("{0:#,###,###,##0}", CDec(H11502.Text))
        End If
        ' The 03 set, with the same field sequence and formats as the 01 set.
        H01303.Text = StrConv(H01303.Text, VbStrConv.Narrow, 0)
        ' Once an earlier field has failed, each block in this set still runs its conversion,
        ' check and rewrite. Only the focus step inside the guard is skipped.
        If Decimal.TryParse(H01303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01303.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01303
            End If
        Else
            H01303.Text = String.Format("{0:#,###,###,##0}", CDec(H01303.Text))
        End If
        H01403.Text = StrConv(H01403.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01403.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01403
            End If
        Else
            H01403.Text = String.Format("{0:#,###,###,##0}", CDec(H01403.Text))
        End If
        H01503.Text = StrConv(H01503.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01503.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01503
            End If
        Else
            H01503.Text = String.Format("{0:#,###,###,##0}", CDec(H01503.Text))
        End If
        H01103.Text = StrConv(H01103.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01103.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01103
            End If
        Else
            H01103.Text = String.Format("{0:#,###,###,##0}", CDec(H01103.Text))
        End If
        H01203.Text = StrConv(H01203.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01203.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01203.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01203
            End If
        Else
            H01203.Text = String.Format("{0:#,###,###,##0}", CDec(H01203.Text))
        End If
        ' H01703 is sixth in the 03 set. Exponent notation passes the check under
        ' NumberStyles.Any, so "1.5e3" is accepted as 1500.
        H01703.Text = StrConv(H01703.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01703.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01703.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01703
            End If
        Else
            H01703.Text = String.Format("{0:#,###,###,##0}", CDec(H01703.Text))
        End If
        H01803.Text = StrConv(H01803.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01803.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01803
            End If
        Else
            H01803.Text = String.Format("{0:#,###,###,##0}", CDec(H01803.Text))
        End If
        H01903.Text = StrConv(H01903.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01903.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01903
            End If
        Else
            H01903.Text = String.Format("{0:#,###,###,##0}", CDec(H01903.Text))
        End If
        H02303.Text = StrConv(H02303.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H02303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02303.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H02303
            End If
        Else
            H02303.Text = String.Format("{0:#,###,###,##0}", CDec(H02303.Text))
        End If
        H02403.Text = StrConv(H02403.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H02403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02403.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H02403
            End If
        Else
            H02403.Text = String.Format("{0:#,###,###,##0}", CDec(H02403.Text))
        End If
        H02503.Text = StrConv(H02503.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H02503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02503.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H02503
            End If
        Else
            H02503.Text = String.Format("{0:#,###,###,##0}", CDec(H02503.Text))
        End If
        ' As in the 01 and 02 sets, the H09x group of the 03 set is checked before its H05x group.
        ' Focus priority is therefore the same in every set.
        H09303.Text = StrConv(H09303.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09303.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H09303
            End If
        Else
            H09303.Text = String.Format("{0:#,###,###,##0}", CDec(H09303.Text))
        End If
        H09403.Text = StrConv(H09403.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09403.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H09403
            End If
        Else
            H09403.Text = String.Format("{0:#,###,###,##0}", CDec(H09403.Text))
        End If
        H09503.Text = StrConv(H09503.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09503.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H09503
            End If
        Else
            H09503.Text = String.Format("{0:#,###,###,##0}", CDec(H09503.Text))
        End If
        H05303.Text = StrConv(H05303.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05303.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05303
            End If
        Else
            H05303.Text = String.Format("{0:#,###,###,##0}", CDec(H05303.Text))
        End If
        H05403.Text = StrConv(H05403.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05403.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05403
            End If
        Else
            H05403.Text = String.Format("{0:#,###,###,##0}", CDec(H05403.Text))
        End If
        H05503.Text = StrConv(H05503.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05503.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05503
            End If
        Else
            H05503.Text = String.Format("{0:#,###,###,##0}", CDec(H05503.Text))
        End If
        ' H04103 is the third of the four ungrouped fields. Its value is written without
        ' separators even when it is large, so 1234567.8 gives "1234568".
        H04103.Text = StrConv(H04103.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H04103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H04103.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H04103
            End If
        Else
            ' Same ungrouped "{0:0}" format as H04101. Every other field in this set gets
            ' thousands separators.
            H04103.Text = String.Format("{0:0}", CDec(H04103.Text))
        End If
        ' H06303 uses the grouped format again. Only the first decimal place past the point
        ' decides the rounding, so 1234.499 gives "1,234" and 1234.5 gives "1,235".
        H06303.Text = StrConv(H06303.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06303.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H06303
            End If
        Else
            H06303.Text = String.Format("{0:#,###,###,##0}", CDec(H06303.Text))
        End If
        H06403.Text = StrConv(H06403.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06403.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H06403
            End If
        Else
            H06403.Text = String.Format("{0:#,###,###,##0}", CDec(H06403.Text))
        End If
        H06503.Text = StrConv(H06503.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06503.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H06503
            End If
        Else
            H06503.Text = String.Format("{0:#,###,###,##0}", CDec(H06503.Text))
        End If
        H05703.Text = StrConv(H05703.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05703.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05703
            End If
        Else
            H05703.Text = String.Format("{0:#,###,###,##0}", CDec(H05703.Text))
        End If
        H05803.Text = StrConv(H05803.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05803.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05803
            End If
        Else
            H05803.Text = String.Format("{0:#,###,###,##0}", CDec(H05803.Text))
        End If
        H05903.Text = StrConv(H05903.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05903.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05903
            End If
        Else
            H05903.Text = String.Format("{0:#,###,###,##0}", CDec(H05903.Text))
        End If
        ' H11303 starts the last group of the 03 set. If this is the first failing field of the
        ' call, it becomes the cursor target even when fields of the 04 set also fail after it.
        H11303.Text = StrConv(H11303.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11303.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H11303
            End If
        Else
            H11303.Text = String.Format("{0:#,###,###,##0}", CDec(H11303.Text))
        End If
        H11403.Text = StrConv(H11403.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11403.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H11403
            End If
        Else
            H11403.Text = String.Format("{0:#,###,###,##0}", CDec(H11403.Text))
        End If
        H11503.Text = StrConv(H11503.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11503.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H11503
            End If
        Else
            ' When this block ends, the 81 fields of the 01, 02 and 03 sets have been processed.
            ' ErrFlg and foc_tb already reflect the first failure among them, if there was one.
            H11503.Text = String.Format("{0:#,###,###,##0}", CDec(H11503.Text))
        End If
        ' The 04 set is checked last. A failure here gets focus only if every field in the earlier
        ' sets passed.
        H01304.Text = StrConv(H01304.Text, VbStrConv.Narrow, 0)
        ' H01304 opens the 04 set. Its block matches H01301's apart from the control name, so an
        ' entry gets the same treatment in every set only as long as the four blocks stay alike.
        If Decimal.TryParse(H01304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01304.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01304
            End If
        Else
            H01304.Text = String.Format("{0:#,###,###,##0}", CDec(H01304.Text))
        End If
        H01404.Text = StrConv(H01404.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01404.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01404
            End If
        Else
            H01404.Text = String.Format("{0:#,###,###,##0}", CDec(H01404.Text))
        End If
        H01504.Text = StrConv(H01504.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01504.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01504
            End If
        Else
            H01504.Text = String.Format("{0:#,###,###,##0}", CDec(H01504.Text))
        End If
        H01104.Text = StrConv(H01104.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01104.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01104
            End If
        Else
            H01104.Text = String.Format("{0:#,###,###,##0}", CDec(H01104.Text))
        End If
        H01204.Text = StrConv(H01204.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01204.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01204.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01204
            End If
        Else
            H01204.Text = String.Format("{0:#,###,###,##0}", CDec(H01204.Text))
        End If
        H01704.Text = StrConv(H01704.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01704.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01704.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01704
            End If
        Else
            H01704.Text = String.Format("{0:#,###,###,##0}", CDec(H01704.Text))
        End If
        H01804.Text = StrConv(H01804.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01804.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01804
            End If
        Else
            H01804.Text = String.Format("{0:#,###,###,##0}", CDec(H01804.Text))
        End If
        ' H01904 is eighth in the 04 set. A currency symbol of the current culture is allowed by
        ' NumberStyles.Any, so an amount preceded by that symbol passes the check.
        H01904.Text = StrConv(H01904.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H01904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01904.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H01904
            End If
        Else
            H01904.Text = String.Format("{0:#,###,###,##0}", CDec(H01904.Text))
        End If
        H02304.Text = StrConv(H02304.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H02304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02304.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H02304
            End If
        Else
            H02304.Text = String.Format("{0:#,###,###,##0}", CDec(H02304.Text))
        End If
        H02404.Text = StrConv(H02404.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H02404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02404.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H02404
            End If
        Else
            H02404.Text = String.Format("{0:#,###,###,##0}", CDec(H02404.Text))
        End If
        H02504.Text = StrConv(H02504.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H02504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02504.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H02504
            End If
        Else
            H02504.Text = String.Format("{0:#,###,###,##0}", CDec(H02504.Text))
        End If
        H09304.Text = StrConv(H09304.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09304.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H09304
            End If
        Else
            H09304.Text = String.Format("{0:#,###,###,##0}", CDec(H09304.Text))
        End If
        H09404.Text = StrConv(H09404.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09404.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H09404
            End If
        Else
            H09404.Text = String.Format("{0:#,###,###,##0}", CDec(H09404.Text))
        End If
        H09504.Text = StrConv(H09504.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09504.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H09504
            End If
        Else
            H09504.Text = String.Format("{0:#,###,###,##0}", CDec(H09504.Text))
        End If
        ' H05304 opens the H05x group of the 04 set, placed after the H09x group as in the other
        ' sets. An entry with two decimal points, such as "1.2.3", fails the check and is reset to
        ' "0".
        H05304.Text = StrConv(H05304.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05304.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05304
            End If
        Else
            H05304.Text = String.Format("{0:#,###,###,##0}", CDec(H05304.Text))
        End If
        H05404.Text = StrConv(H05404.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05404.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05404
            End If
        Else
            H05404.Text = String.Format("{0:#,###,###,##0}", CDec(H05404.Text))
        End If
        H05504.Text = StrConv(H05504.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05504.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05504
            End If
        Else
            H05504.Text = String.Format("{0:#,###,###,##0}", CDec(H05504.Text))
        End If
        H04104.Text = StrConv(H04104.Text, VbStrConv.Narrow, 0)
        ' H04104 is the last ungrouped field. The rewritten text of the four H041xx fields never
        ' contains a group separator, so code that reads them gets plain digits with an optional
        ' leading minus sign, such as "-5".
        If Decimal.TryParse(H04104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H04104.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H04104
            End If
        Else
            ' Same ungrouped "{0:0}" format as H04101. Every other field in this set gets
            ' thousands separators.
            H04104.Text = String.Format("{0:0}", CDec(H04104.Text))
        End If
        ' H06304 through H11504 are the remaining nine fields, and all of them are grouped. Each
        ' one is checked even if the call has already failed, so after a failing call these fields
        ' still hold either formatted text or "0".
        H06304.Text = StrConv(H06304.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06304.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H06304
            End If
        Else
            H06304.Text = String.Format("{0:#,###,###,##0}", CDec(H06304.Text))
        End If
        H06404.Text = StrConv(H06404.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06404.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H06404
            End If
        Else
            H06404.Text = String.Format("{0:#,###,###,##0}", CDec(H06404.Text))
        End If
        H06504.Text = StrConv(H06504.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06504.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H06504
            End If
        Else
            H06504.Text = String.Format("{0:#,###,###,##0}", CDec(H06504.Text))
        End If
        H05704.Text = StrConv(H05704.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05704.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05704
            End If
        Else
            H05704.Text = String.Format("{0:#,###,###,##0}", CDec(H05704.Text))
        End If
        H05804.Text = StrConv(H05804.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05804.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05804
            End If
        Else
            H05804.Text = String.Format("{0:#,###,###,##0}", CDec(H05804.Text))
        End If
        H05904.Text = StrConv(H05904.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05904.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H05904
            End If
        Else
            H05904.Text = String.Format("{0:#,###,###,##0}", CDec(H05904.Text))
        End If
        ' H11304 is the 106th of the 108 fields in block order. It takes focus only when every
        ' field before it passed.
        H11304.Text = StrConv(H11304.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11304.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H11304
            End If
        Else
            H11304.Text = String.Format("{0:#,###,###,##0}", CDec(H11304.Text))
        End If
        H11404.Text = StrConv(H11404.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11404.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H11404
            End If
        Else
            H11404.Text = String.Format("{0:#,###,###,##0}", CDec(H11404.Text))
        End If
        ' H11504 is the last field checked. If it alone fails, the method still returns False, the
        ' message appears, and the cursor lands here. If any earlier field failed, this field is
        ' only reset to 0.
        H11504.Text = StrConv(H11504.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11504.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                foc_tb = H11504
            End If
        Else
            ' After this line, each of the 108 fields holds either its formatted value or "0", and
            ' ErrFlg decides which result the method returns.
            H11504.Text = String.Format("{0:#,###,###,##0}", CDec(H11504.Text))
        End If

        ' foc_tb is never Nothing on this branch, because every place that sets ErrFlg to True
        ' also sets foc_tb.
        If ErrFlg Then
            ' Shown once for the whole page, however many fields failed. The text does not name
            ' the failing field.
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' In Web Forms, Focus takes effect when the page is rendered back to the browser. The
            ' cursor lands on the first failing field in the order of the blocks above.
            foc_tb.Focus()
            ' False means at least one field was reset to 0. Every field has already been
            ' rewritten by this point, so the user's original entries are no longer in the fields.
            Gamen_Check = False
            ' Assigning to the function name sets the return value without leaving the function.
            ' Exit Function then returns False, and the Else branch below is never reached on this
            ' path.
            Exit Function
        Else
            ' True means every field held a number and now carries its formatted text. Code that
            ' reads these fields afterwards gets strings with group separators such as "1,234",
            ' except the H041xx fields.
            Gamen_Check = True

        End If
    End Function

#End Region

End Class
