Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Partial Public Class 基024F3画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Normalizes and checks every amount field in one pass and reports whether all of them held
    ''' numbers. Each field goes through the same steps: full-width characters are narrowed, the
    ''' text is tested with Decimal.TryParse, and then it is either replaced with 0 or rewritten as a whole
    ''' number with group separators. The pass does not stop at the first bad field, so afterwards
    ''' every field shows either a formatted number or 0. Returns True only when no field was
    ''' replaced.
    ''' </summary>
    Private Function Gamen_Check() As Boolean

        ' Becomes True at the first failing field and is never reset to False. It decides both the
        ' return value and whether the message is shown.
        Dim bCancel As Boolean = False
        ' Assigned in the same step that sets bCancel to True, so it is never Nothing when bCancel
        ' is True and the Focus call at the end always has a target.
        Dim objControl As TextBox = Nothing

        ' Narrowing runs before the check so that digits, signs and separators typed in full-width
        ' form, such as "１２３", are tested and stored as "123". If the order were swapped, the
        ' check and the parse would see the full-width text.
        H07101.Text = StrConv(H07101.Text, VbStrConv.Narrow)
        ' Decimal.TryParse, Decimal.Parse and String.Format all use the current thread culture, so the
        ' accepted decimal and group separators follow that culture.
        If Not Decimal.TryParse(H07101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' An empty or blank field also fails Decimal.TryParse, so it is set to 0 and counted as an
            ' error, the same as text containing letters. The user's original entry is overwritten
            ' here and is not kept anywhere. Assigning the Integer 0 to Text relies on Option
            ' Strict Off and stores the string "0".
            H07101.Text = 0
            ' Only the first failing field is remembered. Later failures are still set to 0 but
            ' leave objControl unchanged, so focus lands on the earliest bad field in the written
            ' order of these blocks, not in screen order. Moving a block changes which field
            ' receives focus when several fields are wrong.
            If bCancel = False Then
                ' The TextBox itself is kept, not its text, so the Focus call after all blocks
                ' targets this control even though its Text has just become "0". Later blocks may
                ' replace other fields as well.
                objControl = Me.H07101
                bCancel = True
            End If
        Else
            ' Decimal keeps every digit of long amounts, where Double would lose some, for example
            ' "12345678901234567". The custom format rounds away any fraction and inserts the
            ' culture's group separator, so "1234567" becomes "1,234,567" and "12.4" becomes "12".
            ' Integer digits beyond the eleven placeholders still print in full with grouping
            ' continued, so "123456789012" becomes "123,456,789,012". The trailing 0 placeholder
            ' makes a zero value show as "0" instead of an empty string. Decimal.TryParse and
            ' Decimal.Parse both accept group separators, so text already formatted by an earlier
            ' call passes again and comes out the same.
            H07101.Text = String.Format("{0:###,###,###,##0}", CDec(H07101.Text))
        End If

        ' This block repeats the steps above for the next field. Blocks share nothing except
        ' bCancel and objControl, so a field can be added or removed by copying or deleting a
        ' whole block, as long as all of its references name the same control.
        H07801.Text = StrConv(H07801.Text, VbStrConv.Narrow)
        ' NumberStyles.Any allows parentheses and trailing signs, so "(1,500)" parses as -1500 and
        ' becomes "-1,500", and "250-" becomes "-250". Negative amounts pass. No block in this
        ' method checks a sign or a range, only whether the text parses.
        If Not Decimal.TryParse(H07801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' After this assignment the field holds "0", which parses. If the same text comes back
            ' on a later postback and this method runs again, this block takes the Else branch. A
            ' field replaced here then no longer counts as an error unless the user types
            ' something else.
            H07801.Text = 0
            If bCancel = False Then
                objControl = Me.H07801
                bCancel = True
            End If
        Else
            ' Formatting rounds a fraction half away from zero instead of cutting it off, so "2.5"
            ' becomes "3", "1,234.56" becomes "1,235" and "-0.5" becomes "-1". A rounded fraction
            ' is not an error: the field passes, and the method can return True with the entered
            ' value changed.
            H07801.Text = String.Format("{0:###,###,###,##0}", CDec(H07801.Text))
        End If

        ' Both branches below overwrite Text, so this narrowed string is never left in the box as
        ' it stands. It serves only as input to the parse and to CDec, and a full-width entry ends
        ' as either "0" or a half-width formatted number.
        H07901.Text = StrConv(H07901.Text, VbStrConv.Narrow)
        ' The exponent flag in NumberStyles.Any admits scientific notation. "1.5E3" parses as 1500
        ' and is written back as "1,500", and "1E-2" parses as 0.01 and is written back as "0".
        ' "1E30" exceeds the Decimal range, so TryParse returns False and the field becomes "0"
        ' like any other failure.
        If Not Decimal.TryParse(H07901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07901.Text = 0
            If bCancel = False Then
                objControl = Me.H07901
                bCancel = True
            End If
        Else
            ' The written text depends only on the numeric value, not on how it was typed.
            ' "001500", "1500.0", "+1500" and "1,500" all end as "1,500", so leading zeros, a plus
            ' sign and a zero fraction are dropped.
            H07901.Text = String.Format("{0:###,###,###,##0}", CDec(H07901.Text))
        End If

        H08001.Text = StrConv(H08001.Text, VbStrConv.Narrow)
        ' The parse does not check where group separators sit, so "1,2,3" is read as 123 and
        ' rewritten as "123". Separators are accepted only as the current culture defines them.
        ' With a comma group separator, "1 000" with an inner space fails and the field becomes
        ' "0".
        If Not Decimal.TryParse(H08001.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08001.Text = 0
            If bCancel = False Then
                objControl = Me.H08001
                bCancel = True
            End If
        Else
            H08001.Text = String.Format("{0:###,###,###,##0}", CDec(H08001.Text))
        End If

        H11101.Text = StrConv(H11101.Text, VbStrConv.Narrow)
        ' NumberStyles.Any includes every style flag except AllowHexSpecifier. Hexadecimal forms
        ' such as "0x10" or "&H10" therefore fail, and the field becomes "0". Text with a percent
        ' sign, such as "50%", also fails, because no flag in this set allows one.
        If Not Decimal.TryParse(H11101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11101.Text = 0
            If bCancel = False Then
                objControl = Me.H11101
                bCancel = True
            End If
        Else
            H11101.Text = String.Format("{0:###,###,###,##0}", CDec(H11101.Text))
        End If

        H11801.Text = StrConv(H11801.Text, VbStrConv.Narrow)
        ' NumberStyles.Any also accepts the current culture's currency symbol, so an amount typed
        ' with that symbol passes. The symbol disappears when the Else branch rewrites the text as
        ' a plain grouped number.
        If Not Decimal.TryParse(H11801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11801.Text = 0
            If bCancel = False Then
                objControl = Me.H11801
                bCancel = True
            End If
        Else
            ' The format string has a single section, so a negative value is written with the
            ' culture's negative sign in front: -1234567 becomes "-1,234,567". The output is the
            ' same whether the input used parentheses, a leading sign or a trailing sign, since
            ' only the parsed value is formatted.
            H11801.Text = String.Format("{0:###,###,###,##0}", CDec(H11801.Text))
        End If

        H11901.Text = StrConv(H11901.Text, VbStrConv.Narrow)
        ' TryParse returns False on overflow instead of throwing. A value beyond Decimal.MaxValue,
        ' such as a run of 29 nines, therefore takes the failure path and the field becomes "0".
        ' CDec runs only in the Else branch, so it never sees text that TryParse rejected.
        If Not Decimal.TryParse(H11901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11901.Text = 0
            If bCancel = False Then
                objControl = Me.H11901
                bCancel = True
            End If
        Else
            H11901.Text = String.Format("{0:###,###,###,##0}", CDec(H11901.Text))
        End If

        H12001.Text = StrConv(H12001.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H12001.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H12001.Text = 0
            If bCancel = False Then
                objControl = Me.H12001
                bCancel = True
            End If
        Else
            H12001.Text = String.Format("{0:###,###,###,##0}", CDec(H12001.Text))
        End If

        ' The written order is not numeric here: 120 is followed by 081. Focus priority follows
        ' this written order, not the field codes.
        H08101.Text = StrConv(H08101.Text, VbStrConv.Narrow)
        ' The whole string must parse, and no leading digits are read on their own. "12a" and
        ' "1.2.3" each fail entirely and the field becomes "0", not 12. A lone "-" or a lone ","
        ' with no digits fails as well.
        If Not Decimal.TryParse(H08101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08101.Text = 0
            If bCancel = False Then
                objControl = Me.H08101
                bCancel = True
            End If
        Else
            ' CDec reads the Text property again instead of reusing a stored value, and the two
            ' readings match only because nothing between the test and this line changes Text. The
            ' value TryParse produced went into a temporary made for the literal 0D passed ByRef
            ' and is discarded, so the text is converted twice.
            H08101.Text = String.Format("{0:###,###,###,##0}", CDec(H08101.Text))
        End If

        H08801.Text = StrConv(H08801.Text, VbStrConv.Narrow)
        ' A decimal point with digits on only one side still parses. "12." reads as 12 and ".5" as
        ' 0.5, which the Else branch writes back as "12" and "1".
        If Not Decimal.TryParse(H08801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08801.Text = 0
            If bCancel = False Then
                objControl = Me.H08801
                bCancel = True
            End If
        Else
            H08801.Text = String.Format("{0:###,###,###,##0}", CDec(H08801.Text))
        End If

        H08901.Text = StrConv(H08901.Text, VbStrConv.Narrow)
        ' Narrowing maps the full-width hyphen-minus to "-", so an entry such as "－３００" reaches
        ' the parse as "-300", passes and is written back as "-300".
        If Not Decimal.TryParse(H08901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08901.Text = 0
            If bCancel = False Then
                objControl = Me.H08901
                bCancel = True
            End If
        Else
            H08901.Text = String.Format("{0:###,###,###,##0}", CDec(H08901.Text))
        End If

        H09001.Text = StrConv(H09001.Text, VbStrConv.Narrow)
        ' No block reads or compares another field. A failure in one amount never changes how
        ' another is judged, and no totals or relations between these amounts are checked here.
        ' Each field passes or fails on its own text alone.
        If Not Decimal.TryParse(H09001.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09001.Text = 0
            If bCancel = False Then
                objControl = Me.H09001
                bCancel = True
            End If
        Else
            ' The format has no fraction placeholders, so after a passing call every field holds
            ' whole-number text with group separators. Converting these Text values back to
            ' numbers needs a parse that accepts those separators.
            H09001.Text = String.Format("{0:###,###,###,##0}", CDec(H09001.Text))
        End If

        H09101.Text = StrConv(H09101.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09101.Text = 0
            If bCancel = False Then
                objControl = Me.H09101
                bCancel = True
            End If
        Else
            H09101.Text = String.Format("{0:###,###,###,##0}", CDec(H09101.Text))
        End If

        H09801.Text = StrConv(H09801.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09801.Text = 0
            If bCancel = False Then
                objControl = Me.H09801
                bCancel = True
            End If
        Else
            H09801.Text = String.Format("{0:###,###,###,##0}", CDec(H09801.Text))
        End If

        H09901.Text = StrConv(H09901.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09901.Text = 0
            If bCancel = False Then
                objControl = Me.H09901
                bCancel = True
            End If
        Else
            H09901.Text = String.Format("{0:###,###,###,##0}", CDec(H09901.Text))
        End If

        H10001.Text = StrConv(H10001.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10001.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10001.Text = 0
            If bCancel = False Then
                objControl = Me.H10001
                bCancel = True
            End If
        Else
            H10001.Text = String.Format("{0:###,###,###,##0}", CDec(H10001.Text))
        End If

        H10101.Text = StrConv(H10101.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10101.Text = 0
            If bCancel = False Then
                objControl = Me.H10101
                bCancel = True
            End If
        Else
            H10101.Text = String.Format("{0:###,###,###,##0}", CDec(H10101.Text))
        End If

        H10801.Text = StrConv(H10801.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10801.Text = 0
            If bCancel = False Then
                objControl = Me.H10801
                bCancel = True
            End If
        Else
            H10801.Text = String.Format("{0:###,###,###,##0}", CDec(H10801.Text))
        End If

        H10901.Text = StrConv(H10901.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10901.Text = 0
            If bCancel = False Then
                objControl = Me.H10901
                bCancel = True
            End If
        Else
            H10901.Text = String.Format("{0:###,###,###,##0}", CDec(H10901.Text))
        End If

        H11001.Text = StrConv(H11001.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11001.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11001.Text = 0
            If bCancel = False Then
                objControl = Me.H11001
                bCancel = True
            End If
        Else
            H11001.Text = String.Format("{0:###,###,###,##0}", CDec(H11001.Text))
        End If

        ' Fields with suffix 02 follow in the same code sequence as the 01 set. An error in any 01
        ' field takes focus before any error from here on.
        H07102.Text = StrConv(H07102.Text, VbStrConv.Narrow)
        ' Trace for H07102 with "１，２３４．５": narrowing gives "1,234.5", TryParse accepts it, and the
        ' Else branch writes "1,235". With "abc" the field becomes "0", and H07102 is recorded for
        ' focus only if no 01 field failed.
        If Not Decimal.TryParse(H07102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07102.Text = 0
            If bCancel = False Then
                objControl = Me.H07102
                bCancel = True
            End If
        Else
            ' Zero in forms such as "0", "000" or "0.4" parses and is written back as "0". That is
            ' the same text a failing field receives, so after the call the box alone does not
            ' show which of the two happened.
            H07102.Text = String.Format("{0:###,###,###,##0}", CDec(H07102.Text))
        End If

        H07802.Text = StrConv(H07802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07802.Text = 0
            If bCancel = False Then
                objControl = Me.H07802
                bCancel = True
            End If
        Else
            H07802.Text = String.Format("{0:###,###,###,##0}", CDec(H07802.Text))
        End If

        H07902.Text = StrConv(H07902.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07902.Text = 0
            If bCancel = False Then
                objControl = Me.H07902
                bCancel = True
            End If
        Else
            H07902.Text = String.Format("{0:###,###,###,##0}", CDec(H07902.Text))
        End If

        H08002.Text = StrConv(H08002.Text, VbStrConv.Narrow)
        ' Rounding is permanent. "2.5" becomes "3" on the first call and stays "3" on later calls,
        ' so the entered fraction cannot be recovered from the box.
        If Not Decimal.TryParse(H08002.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08002.Text = 0
            If bCancel = False Then
                objControl = Me.H08002
                bCancel = True
            End If
        Else
            H08002.Text = String.Format("{0:###,###,###,##0}", CDec(H08002.Text))
        End If

        H11102.Text = StrConv(H11102.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11102.Text = 0
            If bCancel = False Then
                objControl = Me.H11102
                bCancel = True
            End If
        Else
            H11102.Text = String.Format("{0:###,###,###,##0}", CDec(H11102.Text))
        End If

        H11802.Text = StrConv(H11802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11802.Text = 0
            If bCancel = False Then
                objControl = Me.H11802
                bCancel = True
            End If
        Else
            H11802.Text = String.Format("{0:###,###,###,##0}", CDec(H11802.Text))
        End If

        H11902.Text = StrConv(H11902.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11902.Text = 0
            If bCancel = False Then
                objControl = Me.H11902
                bCancel = True
            End If
        Else
            H11902.Text = String.Format("{0:###,###,###,##0}", CDec(H11902.Text))
        End If

        H12002.Text = StrConv(H12002.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H12002.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H12002.Text = 0
            If bCancel = False Then
                objControl = Me.H12002
                bCancel = True
            End If
        Else
            H12002.Text = String.Format("{0:###,###,###,##0}", CDec(H12002.Text))
        End If

        H08102.Text = StrConv(H08102.Text, VbStrConv.Narrow)
        ' Trace with an empty H08102: narrowing leaves it empty, TryParse fails, and Text becomes
        ' "0". If an earlier field already failed, objControl stays on that field; otherwise it
        ' moves to H08102.
        If Not Decimal.TryParse(H08102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08102.Text = 0
            If bCancel = False Then
                objControl = Me.H08102
                bCancel = True
            End If
        Else
            H08102.Text = String.Format("{0:###,###,###,##0}", CDec(H08102.Text))
        End If

        H08802.Text = StrConv(H08802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08802.Text = 0
            If bCancel = False Then
                objControl = Me.H08802
                bCancel = True
            End If
        Else
            H08802.Text = String.Format("{0:###,###,###,##0}", CDec(H08802.Text))
        End If

        H08902.Text = StrConv(H08902.Text, VbStrConv.Narrow)
        ' Full-width parentheses narrow to "(" and ")". "（９００）" therefore reaches the parse as
        ' "(900)", reads as -900 and is written back as "-900".
        If Not Decimal.TryParse(H08902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08902.Text = 0
            If bCancel = False Then
                objControl = Me.H08902
                bCancel = True
            End If
        Else
            H08902.Text = String.Format("{0:###,###,###,##0}", CDec(H08902.Text))
        End If

        H09002.Text = StrConv(H09002.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09002.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09002.Text = 0
            If bCancel = False Then
                objControl = Me.H09002
                bCancel = True
            End If
        Else
            H09002.Text = String.Format("{0:###,###,###,##0}", CDec(H09002.Text))
        End If

        H09102.Text = StrConv(H09102.Text, VbStrConv.Narrow)
        ' Narrowing also covers the exponent letter. "１Ｅ３" becomes "1E3", parses as 1000 and is
        ' written back as "1,000".
        If Not Decimal.TryParse(H09102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09102.Text = 0
            If bCancel = False Then
                objControl = Me.H09102
                bCancel = True
            End If
        Else
            H09102.Text = String.Format("{0:###,###,###,##0}", CDec(H09102.Text))
        End If

        H09802.Text = StrConv(H09802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09802.Text = 0
            If bCancel = False Then
                objControl = Me.H09802
                bCancel = True
            End If
        Else
            H09802.Text = String.Format("{0:###,###,###,##0}", CDec(H09802.Text))
        End If

        H09902.Text = StrConv(H09902.Text, VbStrConv.Narrow)
        ' Trace where H09902 and H10002 both fail and no earlier field did: this block records
        ' H09902 and sets bCancel. The next block then only replaces H10002 with "0", because its
        ' bCancel test is False.
        If Not Decimal.TryParse(H09902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09902.Text = 0
            If bCancel = False Then
                objControl = Me.H09902
                bCancel = True
            End If
        Else
            H09902.Text = String.Format("{0:###,###,###,##0}", CDec(H09902.Text))
        End If

        H10002.Text = StrConv(H10002.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10002.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10002.Text = 0
            If bCancel = False Then
                objControl = Me.H10002
                bCancel = True
            End If
        Else
            H10002.Text = String.Format("{0:###,###,###,##0}", CDec(H10002.Text))
        End If

        H10102.Text = StrConv(H10102.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10102.Text = 0
            If bCancel = False Then
                objControl = Me.H10102
                bCancel = True
            End If
        Else
            H10102.Text = String.Format("{0:###,###,###,##0}", CDec(H10102.Text))
        End If

        H10802.Text = StrConv(H10802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10802.Text = 0
            If bCancel = False Then
                objControl = Me.H10802
                bCancel = True
            End If
        Else
            H10802.Text = String.Format("{0:###,###,###,##0}", CDec(H10802.Text))
        End If

        H10902.Text = StrConv(H10902.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10902.Text = 0
            If bCancel = False Then
                objControl = Me.H10902
                bCancel = True
            End If
        Else
            H10902.Text = String.Format("{0:###,###,###,##0}", CDec(H10902.Text))
        End If

        H11002.Text = StrConv(H11002.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11002.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11002.Text = 0
            If bCancel = False Then
                objControl = Me.H11002
                bCancel = True
            End If
        Else
            H11002.Text = String.Format("{0:###,###,###,##0}", CDec(H11002.Text))
        End If

        ' The 03 set repeats the same code sequence. Its errors get focus only when no 01 or 02
        ' field failed.
        H07103.Text = StrConv(H07103.Text, VbStrConv.Narrow)
        ' A full-width trailing minus narrows to a trailing "-". "５００－" becomes "500-", which the
        ' trailing-sign flag accepts as -500, and the Else branch writes "-500".
        If Not Decimal.TryParse(H07103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07103.Text = 0
            If bCancel = False Then
                objControl = Me.H07103
                bCancel = True
            End If
        Else
            H07103.Text = String.Format("{0:###,###,###,##0}", CDec(H07103.Text))
        End If

        H07803.Text = StrConv(H07803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07803.Text = 0
            If bCancel = False Then
                objControl = Me.H07803
                bCancel = True
            End If
        Else
            H07803.Text = String.Format("{0:###,###,###,##0}", CDec(H07803.Text))
        End If

        H07903.Text = StrConv(H07903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07903.Text = 0
            If bCancel = False Then
                objControl = Me.H07903
                bCancel = True
            End If
        Else
            H07903.Text = String.Format("{0:###,###,###,##0}", CDec(H07903.Text))
        End If

        H08003.Text = StrConv(H08003.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08003.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08003.Text = 0
            If bCancel = False Then
                objControl = Me.H08003
                bCancel = True
            End If
        Else
            H08003.Text = String.Format("{0:###,###,###,##0}", CDec(H08003.Text))
        End If

        H11103.Text = StrConv(H11103.Text, VbStrConv.Narrow)
        ' The same text can give different values under different cultures. Where "." is the group
        ' separator, "12.345" reads as 12345 and is written as "12.345". Where "." is the decimal
        ' point, it reads as 12.345 and is written as "12".
        If Not Decimal.TryParse(H11103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11103.Text = 0
            If bCancel = False Then
                objControl = Me.H11103
                bCancel = True
            End If
        Else
            H11103.Text = String.Format("{0:###,###,###,##0}", CDec(H11103.Text))
        End If

        H11803.Text = StrConv(H11803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11803.Text = 0
            If bCancel = False Then
                objControl = Me.H11803
                bCancel = True
            End If
        Else
            H11803.Text = String.Format("{0:###,###,###,##0}", CDec(H11803.Text))
        End If

        H11903.Text = StrConv(H11903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11903.Text = 0
            If bCancel = False Then
                objControl = Me.H11903
                bCancel = True
            End If
        Else
            H11903.Text = String.Format("{0:###,###,###,##0}", CDec(H11903.Text))
        End If

        H12003.Text = StrConv(H12003.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H12003.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H12003.Text = 0
            If bCancel = False Then
                objControl = Me.H12003
                bCancel = True
            End If
        Else
            H12003.Text = String.Format("{0:###,###,###,##0}", CDec(H12003.Text))
        End If

        H08103.Text = StrConv(H08103.Text, VbStrConv.Narrow)
        ' Trace with "９９９．５": narrowing gives "999.5", and the Else branch rounds it to 1000 and
        ' writes "1,000". Rounding can add a group separator that the entry did not have.
        If Not Decimal.TryParse(H08103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08103.Text = 0
            If bCancel = False Then
                objControl = Me.H08103
                bCancel = True
            End If
        Else
            H08103.Text = String.Format("{0:###,###,###,##0}", CDec(H08103.Text))
        End If

        H08803.Text = StrConv(H08803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08803.Text = 0
            If bCancel = False Then
                objControl = Me.H08803
                bCancel = True
            End If
        Else
            H08803.Text = String.Format("{0:###,###,###,##0}", CDec(H08803.Text))
        End If

        H08903.Text = StrConv(H08903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08903.Text = 0
            If bCancel = False Then
                objControl = Me.H08903
                bCancel = True
            End If
        Else
            H08903.Text = String.Format("{0:###,###,###,##0}", CDec(H08903.Text))
        End If

        H09003.Text = StrConv(H09003.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09003.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09003.Text = 0
            If bCancel = False Then
                objControl = Me.H09003
                bCancel = True
            End If
        Else
            H09003.Text = String.Format("{0:###,###,###,##0}", CDec(H09003.Text))
        End If

        H09103.Text = StrConv(H09103.Text, VbStrConv.Narrow)
        ' Trace where only H09103 and H07104 fail: H09103 is recorded here because the 03 set is
        ' processed before the 04 set. H07104 is still replaced with "0" later but cannot take
        ' focus.
        If Not Decimal.TryParse(H09103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09103.Text = 0
            If bCancel = False Then
                objControl = Me.H09103
                bCancel = True
            End If
        Else
            H09103.Text = String.Format("{0:###,###,###,##0}", CDec(H09103.Text))
        End If

        H09803.Text = StrConv(H09803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09803.Text = 0
            If bCancel = False Then
                objControl = Me.H09803
                bCancel = True
            End If
        Else
            H09803.Text = String.Format("{0:###,###,###,##0}", CDec(H09803.Text))
        End If

        H09903.Text = StrConv(H09903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09903.Text = 0
            If bCancel = False Then
                objControl = Me.H09903
                bCancel = True
            End If
        Else
            H09903.Text = String.Format("{0:###,###,###,##0}", CDec(H09903.Text))
        End If

        H10003.Text = StrConv(H10003.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10003.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10003.Text = 0
            If bCancel = False Then
                objControl = Me.H10003
                bCancel = True
            End If
        Else
            H10003.Text = String.Format("{0:###,###,###,##0}", CDec(H10003.Text))
        End If

        H10103.Text = StrConv(H10103.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10103.Text = 0
            If bCancel = False Then
                objControl = Me.H10103
                bCancel = True
            End If
        Else
            H10103.Text = String.Format("{0:###,###,###,##0}", CDec(H10103.Text))
        End If

        H10803.Text = StrConv(H10803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10803.Text = 0
            If bCancel = False Then
                objControl = Me.H10803
                bCancel = True
            End If
        Else
            H10803.Text = String.Format("{0:###,###,###,##0}", CDec(H10803.Text))
        End If

        H10903.Text = StrConv(H10903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10903.Text = 0
            If bCancel = False Then
                objControl = Me.H10903
                bCancel = True
            End If
        Else
            H10903.Text = String.Format("{0:###,###,###,##0}", CDec(H10903.Text))
        End If

        H11003.Text = StrConv(H11003.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11003.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11003.Text = 0
            If bCancel = False Then
                objControl = Me.H11003
                bCancel = True
            End If
        Else
            H11003.Text = String.Format("{0:###,###,###,##0}", CDec(H11003.Text))
        End If

        ' The 04 set is processed last, so one of its fields gets focus only when every earlier
        ' field passed.
        H07104.Text = StrConv(H07104.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07104.Text = 0
            If bCancel = False Then
                objControl = Me.H07104
                bCancel = True
            End If
        Else
            H07104.Text = String.Format("{0:###,###,###,##0}", CDec(H07104.Text))
        End If

        H07804.Text = StrConv(H07804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07804.Text = 0
            If bCancel = False Then
                objControl = Me.H07804
                bCancel = True
            End If
        Else
            H07804.Text = String.Format("{0:###,###,###,##0}", CDec(H07804.Text))
        End If

        H07904.Text = StrConv(H07904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07904.Text = 0
            If bCancel = False Then
                objControl = Me.H07904
                bCancel = True
            End If
        Else
            H07904.Text = String.Format("{0:###,###,###,##0}", CDec(H07904.Text))
        End If

        H08004.Text = StrConv(H08004.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08004.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08004.Text = 0
            If bCancel = False Then
                objControl = Me.H08004
                bCancel = True
            End If
        Else
            H08004.Text = String.Format("{0:###,###,###,##0}", CDec(H08004.Text))
        End If

        H11104.Text = StrConv(H11104.Text, VbStrConv.Narrow)
        ' Decimal has no NaN or infinity values, so text such as "NaN" or the culture's infinity
        ' symbol fails here, even though a Double parse could accept it. The field becomes "0".
        If Not Decimal.TryParse(H11104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11104.Text = 0
            If bCancel = False Then
                objControl = Me.H11104
                bCancel = True
            End If
        Else
            H11104.Text = String.Format("{0:###,###,###,##0}", CDec(H11104.Text))
        End If

        H11804.Text = StrConv(H11804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11804.Text = 0
            If bCancel = False Then
                objControl = Me.H11804
                bCancel = True
            End If
        Else
            H11804.Text = String.Format("{0:###,###,###,##0}", CDec(H11804.Text))
        End If

        H11904.Text = StrConv(H11904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11904.Text = 0
            If bCancel = False Then
                objControl = Me.H11904
                bCancel = True
            End If
        Else
            H11904.Text = String.Format("{0:###,###,###,##0}", CDec(H11904.Text))
        End If

        H12004.Text = StrConv(H12004.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H12004.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H12004.Text = 0
            If bCancel = False Then
                objControl = Me.H12004
                bCancel = True
            End If
        Else
            H12004.Text = String.Format("{0:###,###,###,##0}", CDec(H12004.Text))
        End If

        H08104.Text = StrConv(H08104.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08104.Text = 0
            If bCancel = False Then
                objControl = Me.H08104
                bCancel = True
            End If
        Else
            H08104.Text = String.Format("{0:###,###,###,##0}", CDec(H08104.Text))
        End If

        H08804.Text = StrConv(H08804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08804.Text = 0
            If bCancel = False Then
                objControl = Me.H08804
                bCancel = True
            End If
        Else
            H08804.Text = String.Format("{0:###,###,###,##0}", CDec(H08804.Text))
        End If

        H08904.Text = StrConv(H08904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08904.Text = 0
            If bCancel = False Then
                objControl = Me.H08904
                bCancel = True
            End If
        Else
            H08904.Text = String.Format("{0:###,###,###,##0}", CDec(H08904.Text))
        End If

        H09004.Text = StrConv(H09004.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09004.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09004.Text = 0
            If bCancel = False Then
                objControl = Me.H09004
                bCancel = True
            End If
        Else
            H09004.Text = String.Format("{0:###,###,###,##0}", CDec(H09004.Text))
        End If

        H09104.Text = StrConv(H09104.Text, VbStrConv.Narrow)
        ' A leading plus sign is accepted and dropped. "+0.49" parses as 0.49 and rounds to "0",
        ' and "+７" narrows to "+7" and is written back as "7".
        If Not Decimal.TryParse(H09104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09104.Text = 0
            If bCancel = False Then
                objControl = Me.H09104
                bCancel = True
            End If
        Else
            H09104.Text = String.Format("{0:###,###,###,##0}", CDec(H09104.Text))
        End If

        H09804.Text = StrConv(H09804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09804.Text = 0
            If bCancel = False Then
                objControl = Me.H09804
                bCancel = True
            End If
        Else
            H09804.Text = String.Format("{0:###,###,###,##0}", CDec(H09804.Text))
        End If

        H09904.Text = StrConv(H09904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09904.Text = 0
            If bCancel = False Then
                objControl = Me.H09904
                bCancel = True
            End If
        Else
            H09904.Text = String.Format("{0:###,###,###,##0}", CDec(H09904.Text))
        End If

        H10004.Text = StrConv(H10004.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10004.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10004.Text = 0
            If bCancel = False Then
                objControl = Me.H10004
                bCancel = True
            End If
        Else
            H10004.Text = String.Format("{0:###,###,###,##0}", CDec(H10004.Text))
        End If

        H10104.Text = StrConv(H10104.Text, VbStrConv.Narrow)
        ' The method checks 80 fields in all: the same 20 codes in the same written order for each
        ' suffix from 01 to 04. A change to the steps in one block affects only that field unless
        ' it is repeated in every block.
        If Not Decimal.TryParse(H10104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10104.Text = 0
            If bCancel = False Then
                objControl = Me.H10104
                bCancel = True
            End If
        Else
            H10104.Text = String.Format("{0:###,###,###,##0}", CDec(H10104.Text))
        End If

        H10804.Text = StrConv(H10804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10804.Text = 0
            If bCancel = False Then
                objControl = Me.H10804
                bCancel = True
            End If
        Else
            H10804.Text = String.Format("{0:###,###,###,##0}", CDec(H10804.Text))
        End If

        H10904.Text = StrConv(H10904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10904.Text = 0
            If bCancel = False Then
                objControl = Me.H10904
                bCancel = True
            End If
        Else
            H10904.Text = String.Format("{0:###,###,###,##0}", CDec(H10904.Text))
        End If

        H11004.Text = StrConv(H11004.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11004.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11004.Text = 0
            If bCancel = False Then
                objControl = Me.H11004
                bCancel = True
            End If
        Else
            ' This is the last of the 80 blocks. Only after it does bCancel reflect every field,
            ' which is why the message and the Focus call follow all blocks instead of sitting
            ' inside any of them.
            H11004.Text = String.Format("{0:###,###,###,##0}", CDec(H11004.Text))
        End If
        ' Reached only after every field has been processed, so all fields are already narrowed
        ' and either formatted or set to 0, whichever value is returned.
        If bCancel = True Then
            ' One message covers every failure. It does not name a field or say how many were
            ' replaced with 0.
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' In Web Forms, Focus takes effect when the page is rendered back to the browser,
            ' placing the cursor on the first field that was set to 0.
            objControl.Focus()
            ' False means at least one field was replaced with 0. The replaced and reformatted
            ' text stays in the controls, so the user sees 0 in each failing field.
            Return False
        Else
            ' True means every field parsed and now holds half-width, group-separated whole-number
            ' text.
            Return True
        End If
    End Function

End Class
