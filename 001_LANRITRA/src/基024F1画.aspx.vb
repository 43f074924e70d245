Imports Microsoft.Reporting.WebForms
Imports LANRITRA.common
Imports LANRITRA.model

Partial Public Class 基024F1画
    Inherits System.Web.UI.Page

    ''' <summary>ｻｰﾊﾞー処理</summary>
    Private Function Gamen_Check() As Boolean

        ' Checks and normalises every amount box on the page in one pass. Each box is narrowed to
        ' half-width, then either rewritten as a formatted number or reset to 0. Returns True only
        ' when every box held a number. Otherwise it shows one message, moves focus to the first
        ' bad box and returns False. The boxes are rewritten in both cases, so after this call the
        ' caller always sees formatted or zeroed text, never the raw input.
        Dim ShoriKekka As Boolean
        ' Once any field fails, this flag stays True. Checking does not stop at the first failure,
        ' so every later field is still narrowed and reformatted or zeroed in the same pass.
        Dim ErrFlg As Boolean = False
        ' Holds the box that will get focus on the error path. It starts as Nothing and stays
        ' Nothing when every box passes; that is harmless, because it is read only after ErrFlg
        ' has been set.
        Dim objErrCtrl As TextBox = Nothing

        ' One general message covers every field. The bad box is shown to the user only through
        ' focus, so a user with several bad boxes learns about the later ones only on the next
        ' postback.
        Dim strMSG As String = "入力内容を確認して下さい。"

        '01301 金額
        H01301.Text = StrConv(H01301.Text, VbStrConv.Narrow)
        ' Narrowing runs before the check so that Decimal.TryParse and Decimal.Parse both see half-width
        ' text. A value typed with full-width digits, minus sign or comma is then judged and
        ' parsed exactly like its half-width form. The narrowed text is always overwritten below,
        ' by the formatted number or by 0, so it never stays in the box on its own.
        If Not Decimal.TryParse(H01301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' An Integer 0 is assigned to the String property, so the box shows the text 0 and the
            ' user's entry is discarded; it has to be typed again. A blank box also lands here,
            ' because Decimal.TryParse of an empty string is False. Leaving a field empty therefore
            ' counts as an error, not as zero.
            H01301.Text = 0
            ' Only the first failing field in this check order is kept for focus. Later failures
            ' are still reset to 0 but never replace it. The order of these blocks, not the layout
            ' of the page, decides which box gets focus. A new field added here needs the same
            ' three steps, and it must set objErrCtrl only inside this Not ErrFlg guard, or an
            ' earlier failure would lose its place.
            If Not ErrFlg Then
                ' The flag is set here and never cleared later in the function, so a single
                ' failing box anywhere fixes the result as False, whatever the boxes after it
                ' hold.
                ErrFlg = True
                ' This box becomes the focus target for the whole check unless an earlier block
                ' already set one.
                objErrCtrl = H01301
            End If
        Else
            ' Decimal.Parse runs only after Decimal.TryParse has accepted the text. The mask always keeps
            ' at least one digit, groups by three with the current culture's separator and shows
            ' no decimals. So 1234567 becomes 1,234,567, 0 stays 0, -1500 becomes -1,500, and
            ' 1234.6 becomes 1,235 because the fraction is rounded, not cut off. Decimal.Parse
            ' accepts group separators, so a box that already shows 1,234 reads back as 1234 once
            ' it passes Decimal.TryParse, and the same text comes out again.
            H01301.Text = String.Format("{0:#,###,###,##0}", CDec(H01301.Text))
        End If
        '01401 金額
        H01401.Text = StrConv(H01401.Text, VbStrConv.Narrow)
        ' A Nothing provider makes Decimal.TryParse use the current culture. NumberStyles.Any lets
        ' through leading and trailing spaces, a leading or trailing sign, parentheses, the
        ' culture's currency symbol, group separators and an exponent. So text such as 1500- or
        ' 1.5E3 counts as a number here.
        If Not Decimal.TryParse(H01401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' Text such as 12a or a lone minus sign fails the check above and is replaced here.
            ' The user's text is not kept anywhere else in this function, so it cannot be shown
            ' back.
            H01401.Text = 0
            ' The guard reads ErrFlg before it changes, so an earlier failing block keeps its
            ' claim on focus.
            If Not ErrFlg Then
                ' From here on, later blocks only reset their boxes to 0. They never touch ErrFlg
                ' or objErrCtrl again.
                ErrFlg = True
                ' Only boxes from this form are assigned here, so the later Focus call always
                ' targets a control on this page.
                objErrCtrl = H01401
            End If
        Else
            ' With the grouping mask, 98765.4 becomes 98,765 and 7 stays 7. Digits beyond the
            ' placeholders in the mask are still written and grouped, so 12345678901 becomes
            ' 12,345,678,901.
            H01401.Text = String.Format("{0:#,###,###,##0}", CDec(H01401.Text))
        End If
        '01501 金額
        H01501.Text = StrConv(H01501.Text, VbStrConv.Narrow)
        ' The 0D argument is a literal, so Visual Basic passes a temporary copy to the ByRef
        ' result and the parsed value is thrown away. Only the True or False result is used, and
        ' CDec below converts the text a second time.
        If Not Decimal.TryParse(H01501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' A box reset to 0 passes this same check on the next postback. If the user submits
            ' again without editing, that box counts as a valid zero.
            H01501.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01501
            End If
        Else
            ' CDec also works from the current culture, so the text is read with the same decimal
            ' point and group separator that Decimal.TryParse used a moment earlier.
            H01501.Text = String.Format("{0:#,###,###,##0}", CDec(H01501.Text))
        End If
        '01701 金額
        H01701.Text = StrConv(H01701.Text, VbStrConv.Narrow)
        ' A value beyond the Decimal range, such as 100000000000000000000000000000, makes
        ' Decimal.TryParse return False. Such input is reset to 0 like any other unreadable text.
        If Not Decimal.TryParse(H01701.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01701.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                ' The box is only recorded here. Focus itself is set once, after the last block.
                objErrCtrl = H01701
            End If
        Else
            ' Values between zero and one round to the final 0 placeholder, so 0.3 is written as 0
            ' and 0.7 as 1.
            H01701.Text = String.Format("{0:#,###,###,##0}", CDec(H01701.Text))
        End If
        '01801 金額
        H01801.Text = StrConv(H01801.Text, VbStrConv.Narrow)
        ' Text that is already negative and grouped, such as -12,000, passes the check, and the
        ' line below writes the same -12,000 back.
        If Not Decimal.TryParse(H01801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01801.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01801
            End If
        Else
            ' Midpoint values round away from zero when they are formatted, so 999.5 becomes 1,000
            ' rather than 999.
            H01801.Text = String.Format("{0:#,###,###,##0}", CDec(H01801.Text))
        End If
        '01901 金額
        H01901.Text = StrConv(H01901.Text, VbStrConv.Narrow)
        ' Two decimal points, as in 1.2.3, make the text unreadable. The box falls to 0 even
        ' though its digits look numeric.
        If Not Decimal.TryParse(H01901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01901.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01901
            End If
        Else
            ' This is the last box of the first run of six. Its result decides focus only when
            ' 01301 through 01801 all passed.
            H01901.Text = String.Format("{0:#,###,###,##0}", CDec(H01901.Text))
        End If
        '01101 金額
        H01101.Text = StrConv(H01101.Text, VbStrConv.Narrow)
        ' 01101 and 01201 are checked after 01901, not before 01301. A failure in any of 01301 to
        ' 01901 therefore takes focus ahead of a failure here. The same order repeats in each
        ' suffix group below.
        If Not Decimal.TryParse(H01101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' 01101 is the seventh box checked, not the first. A failure here takes focus only
            ' when none of the six boxes above it failed.
            H01101.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01101
            End If
        Else
            ' Text that passed with spaces around it, such as a padded 4500, comes back as 4,500
            ' with the spaces removed, because formatting writes only the number.
            H01101.Text = String.Format("{0:#,###,###,##0}", CDec(H01101.Text))
        End If
        '01201 金額
        H01201.Text = StrConv(H01201.Text, VbStrConv.Narrow)
        ' 01201 runs straight after 01101, so between these two a failure in 01101 takes focus
        ' first.
        If Not Decimal.TryParse(H01201.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01201.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                ' Within this pair, 01201 gets focus only when 01101 passed and every box before
                ' it passed too.
                objErrCtrl = H01201
            End If
        Else
            ' A large amount such as 250000000 becomes 250,000,000. The grouping separator comes
            ' from the current culture, not from the mask text.
            H01201.Text = String.Format("{0:#,###,###,##0}", CDec(H01201.Text))
        End If
        '02301 金額
        H02301.Text = StrConv(H02301.Text, VbStrConv.Narrow)
        ' From 02301 on, the boxes are checked in triples that share a prefix. Each triple is
        ' handled exactly like the amount boxes above.
        If Not Decimal.TryParse(H02301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02301.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H02301
            End If
        Else
            ' For 02301, 3000000 becomes 3,000,000. The box holds only the formatted text after
            ' this line.
            H02301.Text = String.Format("{0:#,###,###,##0}", CDec(H02301.Text))
        End If
        '02401 金額
        H02401.Text = StrConv(H02401.Text, VbStrConv.Narrow)
        ' Whole numbers with group separators in odd places, such as 12,34, are read leniently as
        ' 1234 and then written back as 1,234.
        If Not Decimal.TryParse(H02401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02401.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H02401
            End If
        Else
            ' Formatting here, not the user's typing, decides how the box looks on the next
            ' render.
            H02401.Text = String.Format("{0:#,###,###,##0}", CDec(H02401.Text))
        End If
        '02501 金額
        H02501.Text = StrConv(H02501.Text, VbStrConv.Narrow)
        ' 02501 closes the 023 to 025 triple. A failure here gets focus only if no box checked
        ' earlier failed.
        If Not Decimal.TryParse(H02501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02501.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H02501
            End If
        Else
            ' For -75.5 the result is -76, because the fraction is rounded away from zero before
            ' grouping.
            H02501.Text = String.Format("{0:#,###,###,##0}", CDec(H02501.Text))
        End If
        '03701 金額
        H03701.Text = StrConv(H03701.Text, VbStrConv.Narrow)
        ' Narrowing has already turned a full-width comma into a half-width one, so a full-width
        ' grouped value is read the same way as a half-width one.
        If Not Decimal.TryParse(H03701.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H03701.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                ' The focus target is stored as a TextBox reference. The message shown later does
                ' not name this box.
                objErrCtrl = H03701
            End If
        Else
            ' Once this line has run, the stored text no longer matches the user's typing but is
            ' always readable as a number.
            H03701.Text = String.Format("{0:#,###,###,##0}", CDec(H03701.Text))
        End If
        '03801 金額
        H03801.Text = StrConv(H03801.Text, VbStrConv.Narrow)
        ' Letters mixed with digits, as in 3O0 with a letter O, fail here and the box is reset to
        ' 0.
        If Not Decimal.TryParse(H03801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H03801.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H03801
            End If
        Else
            ' For 03801, 50000 becomes 50,000.
            H03801.Text = String.Format("{0:#,###,###,##0}", CDec(H03801.Text))
        End If
        '03901 金額
        H03901.Text = StrConv(H03901.Text, VbStrConv.Narrow)
        ' 03901 ends the 037 to 039 triple. The same three steps apply: narrow, check, then either
        ' reformat or reset.
        If Not Decimal.TryParse(H03901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H03901.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H03901
            End If
        Else
            ' Grouping applies only to the integer part. No fraction ever survives this mask, so
            ' 1000.99 becomes 1,001.
            H03901.Text = String.Format("{0:#,###,###,##0}", CDec(H03901.Text))
        End If
        '09301 金額
        H09301.Text = StrConv(H09301.Text, VbStrConv.Narrow)
        ' The 093 to 095 triple sits between 039 and 053 in check order. Its failures outrank
        ' every box after it in this group.
        If Not Decimal.TryParse(H09301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09301.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                ' Assigned only when no earlier box failed, so a failure in 09301 behind a failure
                ' in 01301 leaves focus on 01301.
                objErrCtrl = H09301
            End If
        Else
            ' For 09301, 1200 becomes 1,200 and 0 stays 0.
            H09301.Text = String.Format("{0:#,###,###,##0}", CDec(H09301.Text))
        End If
        '09401 金額
        H09401.Text = StrConv(H09401.Text, VbStrConv.Narrow)
        ' A value written in exponent form, such as 2E3, passes the check because NumberStyles.Any
        ' allows an exponent.
        If Not Decimal.TryParse(H09401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09401.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H09401
            End If
        Else
            ' For 09401, a plain 640 is written back as 640, since fewer than four digits need no
            ' separator.
            H09401.Text = String.Format("{0:#,###,###,##0}", CDec(H09401.Text))
        End If
        '09501 金額
        H09501.Text = StrConv(H09501.Text, VbStrConv.Narrow)
        ' 09501 closes its triple. Later boxes can still fail, but they never move the focus
        ' target away from an earlier failure.
        If Not Decimal.TryParse(H09501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09501.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H09501
            End If
        Else
            ' For 09501, 123456.5 becomes 123,457.
            H09501.Text = String.Format("{0:#,###,###,##0}", CDec(H09501.Text))
        End If
        '05301 金額
        H05301.Text = StrConv(H05301.Text, VbStrConv.Narrow)
        ' The 053 to 059 boxes form two triples back to back. Both follow the same narrow, check,
        ' reformat pattern as every amount box.
        If Not Decimal.TryParse(H05301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05301.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                ' Taking focus requires that all the boxes checked before 05301 passed.
                objErrCtrl = H05301
            End If
        Else
            ' For 05301, -3000 becomes -3,000 and keeps its leading minus sign.
            H05301.Text = String.Format("{0:#,###,###,##0}", CDec(H05301.Text))
        End If
        '05401 金額
        H05401.Text = StrConv(H05401.Text, VbStrConv.Narrow)
        ' Text in parentheses such as (500) passes the check, because NumberStyles.Any allows
        ' parentheses for a negative value.
        If Not Decimal.TryParse(H05401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05401.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05401
            End If
        Else
            ' The box text is replaced whether or not it was already in formatted form.
            H05401.Text = String.Format("{0:#,###,###,##0}", CDec(H05401.Text))
        End If
        '05501 金額
        H05501.Text = StrConv(H05501.Text, VbStrConv.Narrow)
        ' 05501 closes the first of the two triples. A failure here is still reset to 0 even when
        ' focus is already taken.
        If Not Decimal.TryParse(H05501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05501.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05501
            End If
        Else
            ' For 05501, 88888 becomes 88,888.
            H05501.Text = String.Format("{0:#,###,###,##0}", CDec(H05501.Text))
        End If
        '05701 金額
        H05701.Text = StrConv(H05701.Text, VbStrConv.Narrow)
        ' The 057 to 059 triple follows directly, so a failure in the 053 to 055 boxes takes focus
        ' ahead of these.
        If Not Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05701.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                ' When 05701 is the first failure, the message and focus later both point the user
                ' here.
                objErrCtrl = H05701
            End If
        Else
            ' For 05701, 100 stays 100 and 1000 becomes 1,000.
            H05701.Text = String.Format("{0:#,###,###,##0}", CDec(H05701.Text))
        End If
        '05801 金額
        H05801.Text = StrConv(H05801.Text, VbStrConv.Narrow)
        ' A sign on its own or a lone decimal point has no digits, so either one fails and the box
        ' becomes 0.
        If Not Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05801.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05801
            End If
        Else
            ' For 05801, 45000000.49 becomes 45,000,000, because the .49 rounds down.
            H05801.Text = String.Format("{0:#,###,###,##0}", CDec(H05801.Text))
        End If
        '05901 金額
        H05901.Text = StrConv(H05901.Text, VbStrConv.Narrow)
        ' 05901 is the last grouped amount before the plain-format 04101 box.
        If Not Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05901.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05901
            End If
        Else
            ' For 05901, 9999999 becomes 9,999,999.
            H05901.Text = String.Format("{0:#,###,###,##0}", CDec(H05901.Text))
        End If

        '04101 金額
        H04101.Text = StrConv(H04101.Text, VbStrConv.Narrow)
        ' The narrowing, the check and the reset to 0 match the amount fields. Only the output
        ' format in the Else branch differs.
        If Not Decimal.TryParse(H04101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' The reset is the same as for the grouped boxes. The difference lies only in how
            ' valid text is written back.
            H04101.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                ' 04101 takes focus only when every grouped box from 01301 to 05901 passed.
                objErrCtrl = H04101
            End If
        Else
            ' This field differs from the others: the 0 mask writes no group separators and no
            ' decimals. So 1234567 stays 1234567 and 12.6 becomes 13. The check and the reset to 0
            ' are the same as for the amount fields.
            H04101.Text = String.Format("{0:0}", CDec(H04101.Text))
        End If
        '06301 金額
        H06301.Text = StrConv(H06301.Text, VbStrConv.Narrow)
        ' From 06301 on, the grouped format resumes. A 04101 failure outranks any failure in 06301
        ' and the boxes after it.
        If Not Decimal.TryParse(H06301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06301.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H06301
            End If
        Else
            ' For 06301, 777777 becomes 777,777.
            H06301.Text = String.Format("{0:#,###,###,##0}", CDec(H06301.Text))
        End If

        '06401 金額
        H06401.Text = StrConv(H06401.Text, VbStrConv.Narrow)
        ' The check and the reset match the other amount boxes. Nothing here depends on the 04101
        ' result.
        If Not Decimal.TryParse(H06401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06401.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H06401
            End If
        Else
            ' For 06401, 1500.5 becomes 1,501.
            H06401.Text = String.Format("{0:#,###,###,##0}", CDec(H06401.Text))
        End If
        '06501 金額
        H06501.Text = StrConv(H06501.Text, VbStrConv.Narrow)
        ' 06501 closes the 063 to 065 triple.
        If Not Decimal.TryParse(H06501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06501.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                ' Kept as the focus target only when every box from 01301 through 06401 passed.
                objErrCtrl = H06501
            End If
        Else
            ' For 06501, 20 stays 20.
            H06501.Text = String.Format("{0:#,###,###,##0}", CDec(H06501.Text))
        End If
        '07701 金額
        H07701.Text = StrConv(H07701.Text, VbStrConv.Narrow)
        ' The 077 to 079 triple comes next, ahead of the 113 to 115 triple that ends this group.
        If Not Decimal.TryParse(H07701.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07701.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H07701
            End If
        Else
            ' For 07701, 300000 becomes 300,000.
            H07701.Text = String.Format("{0:#,###,###,##0}", CDec(H07701.Text))
        End If
        '07801 金額
        H07801.Text = StrConv(H07801.Text, VbStrConv.Narrow)
        ' A trailing sign, as in 800-, passes the check because NumberStyles.Any allows it.
        If Not Decimal.TryParse(H07801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07801.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H07801
            End If
        Else
            ' For 07801, 1234567890 becomes 1,234,567,890, since extra digits keep being grouped.
            H07801.Text = String.Format("{0:#,###,###,##0}", CDec(H07801.Text))
        End If
        '07901 金額
        H07901.Text = StrConv(H07901.Text, VbStrConv.Narrow)
        ' 07901 closes its triple. Any failure here is reset in the same pass as the boxes after
        ' it.
        If Not Decimal.TryParse(H07901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07901.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H07901
            End If
        Else
            ' For 07901, 0.49 becomes 0.
            H07901.Text = String.Format("{0:#,###,###,##0}", CDec(H07901.Text))
        End If
        '11301 金額
        H11301.Text = StrConv(H11301.Text, VbStrConv.Narrow)
        ' The 113 to 115 triple is the last part of the first group. A failure here takes focus
        ' only when every earlier box in the group passed.
        If Not Decimal.TryParse(H11301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11301.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H11301
            End If
        Else
            ' For 11301, 60000 becomes 60,000.
            H11301.Text = String.Format("{0:#,###,###,##0}", CDec(H11301.Text))
        End If

        '11401 金額
        H11401.Text = StrConv(H11401.Text, VbStrConv.Narrow)
        ' Text with inner spaces, such as 1 000, fails when the current culture's group separator
        ' is not a space, and the box becomes 0.
        If Not Decimal.TryParse(H11401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11401.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H11401
            End If
        Else
            ' For 11401, -0.6 rounds away from zero to -1.
            H11401.Text = String.Format("{0:#,###,###,##0}", CDec(H11401.Text))
        End If

        '11501 金額
        H11501.Text = StrConv(H11501.Text, VbStrConv.Narrow)
        ' 11501 is the last box of the first group. After it, checking moves to the second group.
        If Not Decimal.TryParse(H11501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11501.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                ' A failure here sets focus only when the whole first group passed before it.
                objErrCtrl = H11501
            End If
        Else
            ' For 11501, 5555.5 becomes 5,556.
            H11501.Text = String.Format("{0:#,###,###,##0}", CDec(H11501.Text))
        End If
        '01302 金額
        H01302.Text = StrConv(H01302.Text, VbStrConv.Narrow)
        ' Blocks ending in 02 repeat the 01 set in the same field order, including the
        ' plain-format 041 field. The 03 and 04 groups follow the same pattern, so any field added
        ' to one group has to be added to all four at the same position.
        If Not Decimal.TryParse(H01302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' A failure in any box of the first group outranks every failure from here to the end.
            H01302.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01302
            End If
        Else
            ' For 01302, 40000 becomes 40,000, just as 01301 would write it.
            H01302.Text = String.Format("{0:#,###,###,##0}", CDec(H01302.Text))
        End If
        '01402 金額
        H01402.Text = StrConv(H01402.Text, VbStrConv.Narrow)
        ' The same checks as 01401 run here. Nothing ties this box's result to 01401's value.
        If Not Decimal.TryParse(H01402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01402.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01402
            End If
        Else
            ' For 01402, 123 stays 123.
            H01402.Text = String.Format("{0:#,###,###,##0}", CDec(H01402.Text))
        End If
        '01502 金額
        H01502.Text = StrConv(H01502.Text, VbStrConv.Narrow)
        ' A value with more decimals than Decimal can hold is rounded by the parse and still
        ' passes. Only the range limit makes a number fail.
        If Not Decimal.TryParse(H01502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01502.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01502
            End If
        Else
            ' For 01502, 10.5 becomes 11.
            H01502.Text = String.Format("{0:#,###,###,##0}", CDec(H01502.Text))
        End If
        '01702 金額
        H01702.Text = StrConv(H01702.Text, VbStrConv.Narrow)
        ' 01702 follows 01502 directly, with no 016 box between them, in every group.
        If Not Decimal.TryParse(H01702.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01702.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01702
            End If
        Else
            ' For 01702, 2500000 becomes 2,500,000.
            H01702.Text = String.Format("{0:#,###,###,##0}", CDec(H01702.Text))
        End If
        '01802 金額
        H01802.Text = StrConv(H01802.Text, VbStrConv.Narrow)
        ' The box is narrowed before this check, like every other box.
        If Not Decimal.TryParse(H01802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01802.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01802
            End If
        Else
            ' For 01802, 999 stays 999 and 9999 becomes 9,999.
            H01802.Text = String.Format("{0:#,###,###,##0}", CDec(H01802.Text))
        End If
        '01902 金額
        H01902.Text = StrConv(H01902.Text, VbStrConv.Narrow)
        ' 01902 ends the opening run of the second group. 01102 and 01202 come after it, as in the
        ' first group.
        If Not Decimal.TryParse(H01902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01902.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01902
            End If
        Else
            ' For 01902, -45 stays -45.
            H01902.Text = String.Format("{0:#,###,###,##0}", CDec(H01902.Text))
        End If
        '01102 金額
        H01102.Text = StrConv(H01102.Text, VbStrConv.Narrow)
        ' The same late position as 01101: 01102 is checked after 01902, not before 01302.
        If Not Decimal.TryParse(H01102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01102.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01102
            End If
        Else
            ' For 01102, 18000 becomes 18,000.
            H01102.Text = String.Format("{0:#,###,###,##0}", CDec(H01102.Text))
        End If
        '01202 金額
        H01202.Text = StrConv(H01202.Text, VbStrConv.Narrow)
        ' A failure here takes focus only when 01302 through 01102, and the whole first group,
        ' passed.
        If Not Decimal.TryParse(H01202.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01202.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01202
            End If
        Else
            ' For 01202, 0.5 becomes 1.
            H01202.Text = String.Format("{0:#,###,###,##0}", CDec(H01202.Text))
        End If
        '02302 金額
        H02302.Text = StrConv(H02302.Text, VbStrConv.Narrow)
        ' The second group's 023 triple starts here, in the same relative place as 02301.
        If Not Decimal.TryParse(H02302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02302.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H02302
            End If
        Else
            ' For 02302, 6400 becomes 6,400.
            H02302.Text = String.Format("{0:#,###,###,##0}", CDec(H02302.Text))
        End If
        '02402 金額
        H02402.Text = StrConv(H02402.Text, VbStrConv.Narrow)
        ' The currency symbol of the current culture is accepted in front of the number by
        ' NumberStyles.Any.
        If Not Decimal.TryParse(H02402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02402.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H02402
            End If
        Else
            ' For 02402, 100000 becomes 100,000.
            H02402.Text = String.Format("{0:#,###,###,##0}", CDec(H02402.Text))
        End If
        '02502 金額
        H02502.Text = StrConv(H02502.Text, VbStrConv.Narrow)
        ' Each box in this triple is judged on its own. One failure never stops the others from
        ' being reformatted.
        If Not Decimal.TryParse(H02502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02502.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H02502
            End If
        Else
            ' For 02502, 7.49 becomes 7.
            H02502.Text = String.Format("{0:#,###,###,##0}", CDec(H02502.Text))
        End If
        '03702 金額
        H03702.Text = StrConv(H03702.Text, VbStrConv.Narrow)
        ' 03702 starts the second group's 037 triple.
        If Not Decimal.TryParse(H03702.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H03702.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H03702
            End If
        Else
            ' For 03702, 32000 becomes 32,000.
            H03702.Text = String.Format("{0:#,###,###,##0}", CDec(H03702.Text))
        End If
        '03802 金額
        H03802.Text = StrConv(H03802.Text, VbStrConv.Narrow)
        ' A reset box keeps no trace of why it failed; the user sees only the general message and
        ' the 0.
        If Not Decimal.TryParse(H03802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H03802.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H03802
            End If
        Else
            ' For 03802, 1000000.5 becomes 1,000,001.
            H03802.Text = String.Format("{0:#,###,###,##0}", CDec(H03802.Text))
        End If
        '03902 金額
        H03902.Text = StrConv(H03902.Text, VbStrConv.Narrow)
        ' 03902 closes the second group's 037 to 039 triple.
        If Not Decimal.TryParse(H03902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H03902.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H03902
            End If
        Else
            ' For 03902, 12 stays 12.
            H03902.Text = String.Format("{0:#,###,###,##0}", CDec(H03902.Text))
        End If
        '09302 金額
        H09302.Text = StrConv(H09302.Text, VbStrConv.Narrow)
        ' The second group's 093 triple comes next, between 039 and 053 as in the first group.
        If Not Decimal.TryParse(H09302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09302.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H09302
            End If
        Else
            ' For 09302, 4321 becomes 4,321.
            H09302.Text = String.Format("{0:#,###,###,##0}", CDec(H09302.Text))
        End If
        '09402 金額
        H09402.Text = StrConv(H09402.Text, VbStrConv.Narrow)
        ' A number typed with full-width minus and digits is narrowed first, so it passes here
        ' like its half-width form.
        If Not Decimal.TryParse(H09402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09402.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H09402
            End If
        Else
            ' For 09402, -9999 becomes -9,999.
            H09402.Text = String.Format("{0:#,###,###,##0}", CDec(H09402.Text))
        End If
        '09502 金額
        H09502.Text = StrConv(H09502.Text, VbStrConv.Narrow)
        ' 09502 closes its triple.
        If Not Decimal.TryParse(H09502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09502.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H09502
            End If
        Else
            ' For 09502, 70000 becomes 70,000.
            H09502.Text = String.Format("{0:#,###,###,##0}", CDec(H09502.Text))
        End If
        '05302 金額
        H05302.Text = StrConv(H05302.Text, VbStrConv.Narrow)
        ' The second group's 053 to 059 boxes start here, in the same two back-to-back triples.
        If Not Decimal.TryParse(H05302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05302.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05302
            End If
        Else
            ' For 05302, 2.5 becomes 3.
            H05302.Text = String.Format("{0:#,###,###,##0}", CDec(H05302.Text))
        End If
        '05402 金額
        H05402.Text = StrConv(H05402.Text, VbStrConv.Narrow)
        ' The check result is not stored. Only the box text and, on failure, the two shared
        ' variables change.
        If Not Decimal.TryParse(H05402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05402.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05402
            End If
        Else
            ' For 05402, 15000 becomes 15,000.
            H05402.Text = String.Format("{0:#,###,###,##0}", CDec(H05402.Text))
        End If
        '05502 金額
        H05502.Text = StrConv(H05502.Text, VbStrConv.Narrow)
        ' 05502 closes the first triple of this pair.
        If Not Decimal.TryParse(H05502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05502.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05502
            End If
        Else
            ' For 05502, 8 stays 8.
            H05502.Text = String.Format("{0:#,###,###,##0}", CDec(H05502.Text))
        End If
        '05702 金額
        H05702.Text = StrConv(H05702.Text, VbStrConv.Narrow)
        ' The second triple of the pair, 057 to 059, starts here.
        If Not Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05702.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05702
            End If
        Else
            ' For 05702, 123456 becomes 123,456.
            H05702.Text = String.Format("{0:#,###,###,##0}", CDec(H05702.Text))
        End If
        '05802 金額
        H05802.Text = StrConv(H05802.Text, VbStrConv.Narrow)
        ' Unreadable text here is reset even when the focus target is already set by an earlier
        ' box.
        If Not Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05802.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05802
            End If
        Else
            ' For 05802, 250.4 becomes 250.
            H05802.Text = String.Format("{0:#,###,###,##0}", CDec(H05802.Text))
        End If
        '05902 金額
        H05902.Text = StrConv(H05902.Text, VbStrConv.Narrow)
        ' 05902 is the last grouped box before the plain-format 04102.
        If Not Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05902.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05902
            End If
        Else
            ' For 05902, 9000000 becomes 9,000,000.
            H05902.Text = String.Format("{0:#,###,###,##0}", CDec(H05902.Text))
        End If

        '04102 金額
        H04102.Text = StrConv(H04102.Text, VbStrConv.Narrow)
        ' The plain-format box of the second group. It takes focus only when every box from 01302
        ' to 05902, and the whole first group, passed.
        If Not Decimal.TryParse(H04102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H04102.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H04102
            End If
        Else
            ' Same plain format as 04101: no separators and no decimals, so 5000 stays 5000 and
            ' 2.4 becomes 2.
            H04102.Text = String.Format("{0:0}", CDec(H04102.Text))
        End If
        '06302 金額
        H06302.Text = StrConv(H06302.Text, VbStrConv.Narrow)
        ' The grouped format resumes from 06302, as it does after 04101.
        If Not Decimal.TryParse(H06302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06302.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H06302
            End If
        Else
            ' For 06302, 41000 becomes 41,000.
            H06302.Text = String.Format("{0:#,###,###,##0}", CDec(H06302.Text))
        End If

        '06402 金額
        H06402.Text = StrConv(H06402.Text, VbStrConv.Narrow)
        ' 06402 follows the same three steps as every grouped box.
        If Not Decimal.TryParse(H06402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06402.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H06402
            End If
        Else
            ' For 06402, 5.5 becomes 6.
            H06402.Text = String.Format("{0:#,###,###,##0}", CDec(H06402.Text))
        End If
        '06502 金額
        H06502.Text = StrConv(H06502.Text, VbStrConv.Narrow)
        ' 06502 closes the second group's 063 triple.
        If Not Decimal.TryParse(H06502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06502.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H06502
            End If
        Else
            ' For 06502, 300 stays 300.
            H06502.Text = String.Format("{0:#,###,###,##0}", CDec(H06502.Text))
        End If
        '07702 金額
        H07702.Text = StrConv(H07702.Text, VbStrConv.Narrow)
        ' The second group's 077 triple starts here.
        If Not Decimal.TryParse(H07702.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07702.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H07702
            End If
        Else
            ' For 07702, 8800000 becomes 8,800,000.
            H07702.Text = String.Format("{0:#,###,###,##0}", CDec(H07702.Text))
        End If
        '07802 金額
        H07802.Text = StrConv(H07802.Text, VbStrConv.Narrow)
        ' A grouped value already on screen, such as 88,000, passes again on each postback.
        If Not Decimal.TryParse(H07802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07802.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H07802
            End If
        Else
            ' For 07802, -1 stays -1.
            H07802.Text = String.Format("{0:#,###,###,##0}", CDec(H07802.Text))
        End If
        '07902 金額
        H07902.Text = StrConv(H07902.Text, VbStrConv.Narrow)
        ' 07902 closes the 077 triple of the second group.
        If Not Decimal.TryParse(H07902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07902.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H07902
            End If
        Else
            ' For 07902, 65536 becomes 65,536.
            H07902.Text = String.Format("{0:#,###,###,##0}", CDec(H07902.Text))
        End If
        '11302 金額
        H11302.Text = StrConv(H11302.Text, VbStrConv.Narrow)
        ' The second group's closing 113 triple starts here.
        If Not Decimal.TryParse(H11302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11302.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H11302
            End If
        Else
            ' For 11302, 19999.5 becomes 20,000.
            H11302.Text = String.Format("{0:#,###,###,##0}", CDec(H11302.Text))
        End If
        '11402 金額
        H11402.Text = StrConv(H11402.Text, VbStrConv.Narrow)
        ' A failure here outranks only the 11502 box and the later groups.
        If Not Decimal.TryParse(H11402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11402.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H11402
            End If
        Else
            ' For 11402, 7000 becomes 7,000.
            H11402.Text = String.Format("{0:#,###,###,##0}", CDec(H11402.Text))
        End If
        '11502 金額
        H11502.Text = StrConv(H11502.Text, VbStrConv.Narrow)
        ' 11502 is the last box of the second group.
        If Not Decimal.TryParse(H11502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11502.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H11502
            End If
        Else
            ' For 11502, 0 stays 0.
            H11502.Text = String.Format("{0:#,###,###,##0}", CDec(H11502.Text))
        End If
        '01303 金額
        H01303.Text = StrConv(H01303.Text, VbStrConv.Narrow)
        ' The 03 group starts here, in the same field order as the 01 and 02 groups. Any of its
        ' failures ranks behind every failure in the 01 and 02 groups for focus.
        If Not Decimal.TryParse(H01303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' The third group repeats the same sequence, starting with 01303.
            H01303.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01303
            End If
        Else
            ' For 01303, 54321 becomes 54,321.
            H01303.Text = String.Format("{0:#,###,###,##0}", CDec(H01303.Text))
        End If
        '01403 金額
        H01403.Text = StrConv(H01403.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01403.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01403
            End If
        Else
            ' For 01403, 3.3 becomes 3.
            H01403.Text = String.Format("{0:#,###,###,##0}", CDec(H01403.Text))
        End If
        '01503 金額
        H01503.Text = StrConv(H01503.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01503.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01503
            End If
        Else
            ' For 01503, 100000000 becomes 100,000,000.
            H01503.Text = String.Format("{0:#,###,###,##0}", CDec(H01503.Text))
        End If
        '01703 金額
        H01703.Text = StrConv(H01703.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01703.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01703.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01703
            End If
        Else
            ' For 01703, -2500.5 becomes -2,501.
            H01703.Text = String.Format("{0:#,###,###,##0}", CDec(H01703.Text))
        End If
        '01803 金額
        H01803.Text = StrConv(H01803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01803.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01803
            End If
        Else
            ' For 01803, 48 stays 48.
            H01803.Text = String.Format("{0:#,###,###,##0}", CDec(H01803.Text))
        End If
        '01903 金額
        H01903.Text = StrConv(H01903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01903.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01903
            End If
        Else
            ' For 01903, 1111111 becomes 1,111,111.
            H01903.Text = String.Format("{0:#,###,###,##0}", CDec(H01903.Text))
        End If
        '01103 金額
        H01103.Text = StrConv(H01103.Text, VbStrConv.Narrow)
        ' As in the other groups, 01103 follows 01903 rather than preceding 01303.
        If Not Decimal.TryParse(H01103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01103.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01103
            End If
        Else
            H01103.Text = String.Format("{0:#,###,###,##0}", CDec(H01103.Text))
        End If
        '01203 金額
        H01203.Text = StrConv(H01203.Text, VbStrConv.Narrow)
        ' 01203 follows directly, in the same late position as 01201 and 01202.
        If Not Decimal.TryParse(H01203.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01203.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01203
            End If
        Else
            H01203.Text = String.Format("{0:#,###,###,##0}", CDec(H01203.Text))
        End If
        '02303 金額
        H02303.Text = StrConv(H02303.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H02303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02303.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H02303
            End If
        Else
            ' For 02303, 6000.6 becomes 6,001.
            H02303.Text = String.Format("{0:#,###,###,##0}", CDec(H02303.Text))
        End If
        '02403 金額
        H02403.Text = StrConv(H02403.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H02403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02403.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H02403
            End If
        Else
            ' For 02403, 12000 becomes 12,000.
            H02403.Text = String.Format("{0:#,###,###,##0}", CDec(H02403.Text))
        End If
        '02503 金額
        H02503.Text = StrConv(H02503.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H02503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02503.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H02503
            End If
        Else
            ' For 02503, 99 stays 99.
            H02503.Text = String.Format("{0:#,###,###,##0}", CDec(H02503.Text))
        End If
        '03703 金額
        H03703.Text = StrConv(H03703.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H03703.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H03703.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H03703
            End If
        Else
            ' For 03703, 7500000 becomes 7,500,000.
            H03703.Text = String.Format("{0:#,###,###,##0}", CDec(H03703.Text))
        End If
        '03803 金額
        H03803.Text = StrConv(H03803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H03803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H03803.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H03803
            End If
        Else
            H03803.Text = String.Format("{0:#,###,###,##0}", CDec(H03803.Text))
        End If
        '03903 金額
        H03903.Text = StrConv(H03903.Text, VbStrConv.Narrow)
        ' 03903 closes the third group's 037 triple.
        If Not Decimal.TryParse(H03903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H03903.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H03903
            End If
        Else
            H03903.Text = String.Format("{0:#,###,###,##0}", CDec(H03903.Text))
        End If
        '09303 金額
        H09303.Text = StrConv(H09303.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09303.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H09303
            End If
        Else
            ' For 09303, 440.5 becomes 441.
            H09303.Text = String.Format("{0:#,###,###,##0}", CDec(H09303.Text))
        End If
        '09403 金額
        H09403.Text = StrConv(H09403.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09403.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H09403
            End If
        Else
            ' For 09403, 36000 becomes 36,000.
            H09403.Text = String.Format("{0:#,###,###,##0}", CDec(H09403.Text))
        End If
        '09503 金額
        H09503.Text = StrConv(H09503.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09503.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H09503
            End If
        Else
            ' For 09503, -80000 becomes -80,000.
            H09503.Text = String.Format("{0:#,###,###,##0}", CDec(H09503.Text))
        End If
        '05303 金額
        H05303.Text = StrConv(H05303.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05303.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05303
            End If
        Else
            ' For 05303, 1.4 becomes 1.
            H05303.Text = String.Format("{0:#,###,###,##0}", CDec(H05303.Text))
        End If
        '05403 金額
        H05403.Text = StrConv(H05403.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05403.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05403
            End If
        Else
            ' For 05403, 2000000 becomes 2,000,000.
            H05403.Text = String.Format("{0:#,###,###,##0}", CDec(H05403.Text))
        End If
        '05503 金額
        H05503.Text = StrConv(H05503.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05503.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05503
            End If
        Else
            ' For 05503, 610 stays 610.
            H05503.Text = String.Format("{0:#,###,###,##0}", CDec(H05503.Text))
        End If
        '05703 金額
        H05703.Text = StrConv(H05703.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05703.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05703
            End If
        Else
            ' For 05703, 33333 becomes 33,333.
            H05703.Text = String.Format("{0:#,###,###,##0}", CDec(H05703.Text))
        End If
        '05803 金額
        H05803.Text = StrConv(H05803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05803.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05803
            End If
        Else
            ' For 05803, 0.5 becomes 1.
            H05803.Text = String.Format("{0:#,###,###,##0}", CDec(H05803.Text))
        End If
        '05903 金額
        H05903.Text = StrConv(H05903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05903.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05903
            End If
        Else
            ' For 05903, 123456789 becomes 123,456,789.
            H05903.Text = String.Format("{0:#,###,###,##0}", CDec(H05903.Text))
        End If
        '04103 金額
        H04103.Text = StrConv(H04103.Text, VbStrConv.Narrow)
        ' The third group's plain-format box. It is reset to 0 under the same rule as the grouped
        ' boxes.
        If Not Decimal.TryParse(H04103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H04103.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H04103
            End If
        Else
            ' Same plain format as 04101: no separators and no decimals, so 5000 stays 5000 and
            ' 2.4 becomes 2.
            H04103.Text = String.Format("{0:0}", CDec(H04103.Text))
        End If
        '06303 金額
        H06303.Text = StrConv(H06303.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H06303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06303.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H06303
            End If
        Else
            ' For 06303, 9500 becomes 9,500.
            H06303.Text = String.Format("{0:#,###,###,##0}", CDec(H06303.Text))
        End If
        '06403 金額
        H06403.Text = StrConv(H06403.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H06403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06403.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H06403
            End If
        Else
            ' For 06403, 14.5 becomes 15.
            H06403.Text = String.Format("{0:#,###,###,##0}", CDec(H06403.Text))
        End If
        '06503 金額
        H06503.Text = StrConv(H06503.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H06503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06503.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H06503
            End If
        Else
            ' For 06503, 400000 becomes 400,000.
            H06503.Text = String.Format("{0:#,###,###,##0}", CDec(H06503.Text))
        End If
        '07703 金額
        H07703.Text = StrConv(H07703.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07703.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07703.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H07703
            End If
        Else
            ' For 07703, -7 stays -7.
            H07703.Text = String.Format("{0:#,###,###,##0}", CDec(H07703.Text))
        End If
        '07803 金額
        H07803.Text = StrConv(H07803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07803.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H07803
            End If
        Else
            ' For 07803, 2500 becomes 2,500.
            H07803.Text = String.Format("{0:#,###,###,##0}", CDec(H07803.Text))
        End If
        '07903 金額
        H07903.Text = StrConv(H07903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07903.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H07903
            End If
        Else
            ' For 07903, 1000000000 becomes 1,000,000,000.
            H07903.Text = String.Format("{0:#,###,###,##0}", CDec(H07903.Text))
        End If
        '11303 金額
        H11303.Text = StrConv(H11303.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11303.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H11303
            End If
        Else
            ' For 11303, 850 stays 850.
            H11303.Text = String.Format("{0:#,###,###,##0}", CDec(H11303.Text))
        End If
        '11403 金額
        H11403.Text = StrConv(H11403.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11403.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H11403
            End If
        Else
            ' For 11403, 6543.21 becomes 6,543.
            H11403.Text = String.Format("{0:#,###,###,##0}", CDec(H11403.Text))
        End If
        '11503 金額
        H11503.Text = StrConv(H11503.Text, VbStrConv.Narrow)
        ' 11503 is the last box of the third group. Focus can move to the fourth group only when
        ' every box up to here passed.
        If Not Decimal.TryParse(H11503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11503.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H11503
            End If
        Else
            ' For 11503, 20000 becomes 20,000.
            H11503.Text = String.Format("{0:#,###,###,##0}", CDec(H11503.Text))
        End If
        '01304 金額
        H01304.Text = StrConv(H01304.Text, VbStrConv.Narrow)
        ' The 04 group starts here and is checked last. Its failures get focus only when no field
        ' in the 01 to 03 groups failed.
        If Not Decimal.TryParse(H01304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01304.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01304
            End If
        Else
            ' For 01304, 300000 becomes 300,000.
            H01304.Text = String.Format("{0:#,###,###,##0}", CDec(H01304.Text))
        End If
        '01404 金額
        H01404.Text = StrConv(H01404.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01404.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01404
            End If
        Else
            ' For 01404, 2.51 becomes 3.
            H01404.Text = String.Format("{0:#,###,###,##0}", CDec(H01404.Text))
        End If
        '01504 金額
        H01504.Text = StrConv(H01504.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01504.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01504
            End If
        Else
            ' For 01504, 5000 becomes 5,000.
            H01504.Text = String.Format("{0:#,###,###,##0}", CDec(H01504.Text))
        End If
        '01704 金額
        H01704.Text = StrConv(H01704.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01704.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01704.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01704
            End If
        Else
            ' For 01704, -42000 becomes -42,000.
            H01704.Text = String.Format("{0:#,###,###,##0}", CDec(H01704.Text))
        End If
        '01804 金額
        H01804.Text = StrConv(H01804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01804.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01804
            End If
        Else
            ' For 01804, 77 stays 77.
            H01804.Text = String.Format("{0:#,###,###,##0}", CDec(H01804.Text))
        End If
        '01904 金額
        H01904.Text = StrConv(H01904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01904.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01904
            End If
        Else
            ' For 01904, 7777777 becomes 7,777,777.
            H01904.Text = String.Format("{0:#,###,###,##0}", CDec(H01904.Text))
        End If
        '01104 金額
        H01104.Text = StrConv(H01104.Text, VbStrConv.Narrow)
        ' 01104 keeps the same late position after 01904 as its counterparts in the other groups.
        If Not Decimal.TryParse(H01104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01104.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01104
            End If
        Else
            H01104.Text = String.Format("{0:#,###,###,##0}", CDec(H01104.Text))
        End If
        '01204 金額
        H01204.Text = StrConv(H01204.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01204.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01204.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H01204
            End If
        Else
            ' For 01204, 1300.5 becomes 1,301.
            H01204.Text = String.Format("{0:#,###,###,##0}", CDec(H01204.Text))
        End If
        '02304 金額
        H02304.Text = StrConv(H02304.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H02304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02304.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H02304
            End If
        Else
            ' For 02304, 45000 becomes 45,000.
            H02304.Text = String.Format("{0:#,###,###,##0}", CDec(H02304.Text))
        End If
        '02404 金額
        H02404.Text = StrConv(H02404.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H02404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02404.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H02404
            End If
        Else
            ' For 02404, 0.2 becomes 0.
            H02404.Text = String.Format("{0:#,###,###,##0}", CDec(H02404.Text))
        End If
        '02504 金額
        H02504.Text = StrConv(H02504.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H02504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02504.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H02504
            End If
        Else
            ' For 02504, 150000 becomes 150,000.
            H02504.Text = String.Format("{0:#,###,###,##0}", CDec(H02504.Text))
        End If
        '03704 金額
        H03704.Text = StrConv(H03704.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H03704.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H03704.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H03704
            End If
        Else
            ' For 03704, 9 stays 9.
            H03704.Text = String.Format("{0:#,###,###,##0}", CDec(H03704.Text))
        End If
        '03804 金額
        H03804.Text = StrConv(H03804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H03804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H03804.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H03804
            End If
        Else
            ' For 03804, 2222222 becomes 2,222,222.
            H03804.Text = String.Format("{0:#,###,###,##0}", CDec(H03804.Text))
        End If
        '03904 金額
        H03904.Text = StrConv(H03904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H03904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H03904.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H03904
            End If
        Else
            ' For 03904, 60.5 becomes 61.
            H03904.Text = String.Format("{0:#,###,###,##0}", CDec(H03904.Text))
        End If
        '09304 金額
        H09304.Text = StrConv(H09304.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09304.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H09304
            End If
        Else
            ' For 09304, 81000 becomes 81,000.
            H09304.Text = String.Format("{0:#,###,###,##0}", CDec(H09304.Text))
        End If
        '09404 金額
        H09404.Text = StrConv(H09404.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09404.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H09404
            End If
        Else
            ' For 09404, -500 stays -500.
            H09404.Text = String.Format("{0:#,###,###,##0}", CDec(H09404.Text))
        End If
        '09504 金額
        H09504.Text = StrConv(H09504.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09504.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H09504
            End If
        Else
            ' For 09504, 4000000 becomes 4,000,000.
            H09504.Text = String.Format("{0:#,###,###,##0}", CDec(H09504.Text))
        End If
        '05304 金額
        H05304.Text = StrConv(H05304.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05304.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05304
            End If
        Else
            ' For 05304, 10000 becomes 10,000.
            H05304.Text = String.Format("{0:#,###,###,##0}", CDec(H05304.Text))
        End If
        '05404 金額
        H05404.Text = StrConv(H05404.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05404.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05404
            End If
        Else
            ' For 05404, 3.5 becomes 4.
            H05404.Text = String.Format("{0:#,###,###,##0}", CDec(H05404.Text))
        End If
        '05504 金額
        H05504.Text = StrConv(H05504.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05504.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05504
            End If
        Else
            ' For 05504, 250 stays 250.
            H05504.Text = String.Format("{0:#,###,###,##0}", CDec(H05504.Text))
        End If
        '05704 金額
        H05704.Text = StrConv(H05704.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05704.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05704
            End If
        Else
            ' For 05704, 11111 becomes 11,111.
            H05704.Text = String.Format("{0:#,###,###,##0}", CDec(H05704.Text))
        End If
        '05804 金額
        H05804.Text = StrConv(H05804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05804.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05804
            End If
        Else
            ' For 05804, 900000 becomes 900,000.
            H05804.Text = String.Format("{0:#,###,###,##0}", CDec(H05804.Text))
        End If
        '05904 金額
        H05904.Text = StrConv(H05904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05904.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H05904
            End If
        Else
            ' For 05904, -1234567 becomes -1,234,567.
            H05904.Text = String.Format("{0:#,###,###,##0}", CDec(H05904.Text))
        End If

        '04104 金額
        H04104.Text = StrConv(H04104.Text, VbStrConv.Narrow)
        ' The fourth group's plain-format box. Only a failure in this group's boxes after it can
        ' lose focus to it.
        If Not Decimal.TryParse(H04104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H04104.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H04104
            End If
        Else
            ' Same plain format as 04101: no separators and no decimals, so 5000 stays 5000 and
            ' 2.4 becomes 2.
            H04104.Text = String.Format("{0:0}", CDec(H04104.Text))
        End If
        '06304 金額
        H06304.Text = StrConv(H06304.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H06304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06304.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H06304
            End If
        Else
            ' For 06304, 3500 becomes 3,500.
            H06304.Text = String.Format("{0:#,###,###,##0}", CDec(H06304.Text))
        End If
        '06404 金額
        H06404.Text = StrConv(H06404.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H06404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06404.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H06404
            End If
        Else
            ' For 06404, 0.51 becomes 1.
            H06404.Text = String.Format("{0:#,###,###,##0}", CDec(H06404.Text))
        End If
        '06504 金額
        H06504.Text = StrConv(H06504.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H06504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06504.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H06504
            End If
        Else
            ' For 06504, 72000 becomes 72,000.
            H06504.Text = String.Format("{0:#,###,###,##0}", CDec(H06504.Text))
        End If
        '07704 金額
        H07704.Text = StrConv(H07704.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07704.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07704.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H07704
            End If
        Else
            ' For 07704, 600 stays 600.
            H07704.Text = String.Format("{0:#,###,###,##0}", CDec(H07704.Text))
        End If
        '07804 金額
        H07804.Text = StrConv(H07804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07804.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H07804
            End If
        Else
            ' For 07804, 1500000 becomes 1,500,000.
            H07804.Text = String.Format("{0:#,###,###,##0}", CDec(H07804.Text))
        End If
        '07904 金額
        H07904.Text = StrConv(H07904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07904.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H07904
            End If
        Else
            ' For 07904, 8.5 becomes 9.
            H07904.Text = String.Format("{0:#,###,###,##0}", CDec(H07904.Text))
        End If
        '11304 金額
        H11304.Text = StrConv(H11304.Text, VbStrConv.Narrow)
        ' The final 113 triple. A failure here takes focus only when every other box on the form
        ' passed.
        If Not Decimal.TryParse(H11304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11304.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H11304
            End If
        Else
            ' For 11304, 27000 becomes 27,000.
            H11304.Text = String.Format("{0:#,###,###,##0}", CDec(H11304.Text))
        End If
        '11404 金額
        H11404.Text = StrConv(H11404.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11404.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H11404
            End If
        Else
            ' For 11404, 400.4 becomes 400.
            H11404.Text = String.Format("{0:#,###,###,##0}", CDec(H11404.Text))
        End If
        '11504 金額
        H11504.Text = StrConv(H11504.Text, VbStrConv.Narrow)
        ' 11504 is the last box checked. After it, ErrFlg alone decides which of the two exits
        ' runs.
        If Not Decimal.TryParse(H11504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11504.Text = 0
            If Not ErrFlg Then
                ErrFlg = True
                objErrCtrl = H11504
            End If
        Else
            ' For 11504, 3000000 becomes 3,000,000.
            H11504.Text = String.Format("{0:#,###,###,##0}", CDec(H11504.Text))
        End If

        ' The message and focus appear at most once per call, however many fields failed.
        If ErrFlg = True Then
            ' JMsgBox is called with a title-like first string and the shared message. It is
            ' called before focus is set.
            JMsgBox("データチェック", strMSG)
            ' objErrCtrl is always set in the same step as ErrFlg, so it is never Nothing at this
            ' point. Focus goes to the first box that failed in block order, even if an earlier
            ' box on screen also failed.
            objErrCtrl.Focus()
            ' The zeroed and reformatted values are left in the boxes on this path too. The page
            ' comes back with 0 in every bad box and the good boxes already formatted.
            Gamen_Check = False
            ' Leaves before ShoriKekka is set, so False is the only result on this path.
            Exit Function
        End If

        ' Reached only when no block set ErrFlg, so every box now holds formatted, parsed text.
        ShoriKekka = True

        ' True here means every box passed Decimal.TryParse and was reformatted in this call.
        Gamen_Check = ShoriKekka
    End Function

End Class
