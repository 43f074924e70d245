Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Microsoft.Reporting.WebForms

Partial Public Class 基021画
    Inherits System.Web.UI.Page

    '**************************************************
    '*  入力チェック
    '*  【引数】  無し
    '*  【戻り値】True:エラー無し False:エラー有り
    '**************************************************
    Private Function Gamen_Check() As Boolean

        ' Checks and rewrites every numeric box on the screen in place. The result stays False
        ' unless the end is reached with no field failing.
        Gamen_Check = False '雛型

        ' Once set, the flag is never cleared, so one bad field fails the whole screen even when
        ' every later field is valid.
        Dim ErrFlg As Boolean = False     'エラーフラグ
        ' Stays Nothing until the first failing field is found.
        Dim FocusCtl As System.Web.UI.WebControls.TextBox = Nothing

        ' The text is narrowed first so that digits, signs and commas typed in full-width form
        ' reach Decimal.Parse as half-width characters. The narrowed text is written back, so the
        ' box shows the half-width form even when the check fails.
        H013.Text = StrConv(H013.Text, VbStrConv.Narrow, 0)
        ' The fourth argument is the literal 0D, so the number TryParse finds is thrown away and
        ' only its True or False result is used. The Else branch then parses the text a second
        ' time with CDec. Passing Nothing as the provider lets the current culture decide which
        ' characters count as decimal points, group separators and signs.
        If Not Decimal.TryParse(H013.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' The integer 0 is stored as the text "0". An empty entry also fails Decimal.TryParse, so a
            ' blank field counts as an error and comes back as 0. Whatever was typed is lost.
            H013.Text = 0
            ' Only the first failing field takes the focus. Later failures are still reset to 0
            ' but leave FocusCtl alone. The focus therefore follows the order of these blocks, not
            ' the screen layout, and moving a block changes which field is focused.
            If ErrFlg = False Then
                ' The first-failure test reads ErrFlg, not FocusCtl, so the flag and the focus
                ' target have to be set together as they are here. A block that set FocusCtl
                ' without also setting ErrFlg would let the next failing field replace it.
                ErrFlg = True
                ' FocusCtl keeps a reference to the TextBox itself, so the text this block has
                ' just left in the box, here "0", is what the user sees in the focused field.
                FocusCtl = H013
            End If
        Else
            ' The format drops any fraction, rounding half away from zero, and keeps every integer
            ' digit, grouped with the current culture's separator. For example, 1234567.5 becomes
            ' "1,234,568" and -1234 becomes "-1,234". The final 0 placeholder makes zero show as
            ' "0" rather than an empty string. The formatted text is written back, so the next
            ' check parses it again, and Decimal.Parse accepts the group separators under its
            ' default number style.
            H013.Text = String.Format("{0:#,###,###,##0}", CDec(H013.Text))
        End If

        ' For example, a full-width "１２３４５" typed into H014 is narrowed to "12345", passes the
        ' parse and is written back as "12,345". The same three steps of narrowing, parsing, then
        ' resetting or formatting repeat for every field below, with only the control changed.
        H014.Text = StrConv(H014.Text, VbStrConv.Narrow, 0)
        ' NumberStyles.Any lets the parse accept surrounding white space, a leading or trailing
        ' sign, a decimal point and group separators. So entries such as " 12 " or "+3" pass this
        ' test even though they are not plain digits.
        If Not Decimal.TryParse(H014.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' The reset text "0" parses and formats back to "0", so a field reset here passes on
            ' the next submit unless the user edits it. The error for a blank or mistyped H014
            ' therefore appears on one round only.
            H014.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H014
            End If
        Else
            ' A second check over text it already formatted leaves that text as it is. "12,345"
            ' passes the parse and is regrouped from the same digits into "12,345" again, so
            ' repeated submits do not alter a value the user left untouched.
            H014.Text = String.Format("{0:#,###,###,##0}", CDec(H014.Text))
        End If

        ' The blocks share nothing but ErrFlg and FocusCtl. No field's result depends on another
        ' field's value, and each block reads and writes only its own control.
        H015.Text = StrConv(H015.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H015.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H015.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H015
            End If
        Else
            H015.Text = String.Format("{0:#,###,###,##0}", CDec(H015.Text))
        End If

        ' These blocks are not in the numeric order of the names. H013 to H015 are checked before
        ' H011 and H012, so a failing H013 takes the focus ahead of a failing H011.
        H011.Text = StrConv(H011.Text, VbStrConv.Narrow, 0)
        ' An entry made only of spaces fails the parse just as an empty one does, because TryParse
        ' needs at least one digit. H011 is then reset to "0" and flagged like any other
        ' unreadable entry.
        If Not Decimal.TryParse(H011.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H011.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H011
            End If
        Else
            H011.Text = String.Format("{0:#,###,###,##0}", CDec(H011.Text))
        End If

        H012.Text = StrConv(H012.Text, VbStrConv.Narrow, 0)
        ' Values too large for Decimal fail the parse rather than being clipped. Twenty-nine nines
        ' exceeds the Decimal maximum of about 7.9 × 10^28, so such an entry in H012 is handled
        ' like text and reset to "0".
        If Not Decimal.TryParse(H012.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H012.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H012
            End If
        Else
            H012.Text = String.Format("{0:#,###,###,##0}", CDec(H012.Text))
        End If

        ' The fields are written out block by block rather than looped over. A numeric box on the
        ' screen that has no block like this one is neither narrowed nor checked nor reformatted
        ' by this function.
        H013A.Text = StrConv(H013A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H013A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H013A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H013A
            End If
        Else
            H013A.Text = String.Format("{0:#,###,###,##0}", CDec(H013A.Text))
        End If

        ' A fraction typed here is not kept. "99.5" passes and is written back as "100", so code
        ' reading H014A.Text after this check sees "100", not what was typed.
        H014A.Text = StrConv(H014A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H014A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H014A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H014A
            End If
        Else
            H014A.Text = String.Format("{0:#,###,###,##0}", CDec(H014A.Text))
        End If

        ' Exact halves round away from zero for both signs: "0.5" is written back as "1" and
        ' "-0.5" as "-1".
        H015A.Text = StrConv(H015A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H015A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H015A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H015A
            End If
        Else
            H015A.Text = String.Format("{0:#,###,###,##0}", CDec(H015A.Text))
        End If

        ' On the success path each block writes the field's Text twice, first with the narrowed
        ' text and then with the formatted text. Only the second write is what the page shows.
        H017.Text = StrConv(H017.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H017.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H017.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H017
            End If
        Else
            H017.Text = String.Format("{0:#,###,###,##0}", CDec(H017.Text))
        End If

        ' A leading plus sign is accepted by the parse and dropped by the format, so "+500" in
        ' H018 comes back as "500".
        H018.Text = StrConv(H018.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H018.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H018.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H018
            End If
        Else
            H018.Text = String.Format("{0:#,###,###,##0}", CDec(H018.Text))
        End If

        ' Surrounding white space passes the parse and is removed by the format, so " 42 " in H019
        ' comes back as "42".
        H019.Text = StrConv(H019.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H019.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H019.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H019
            End If
        Else
            H019.Text = String.Format("{0:#,###,###,##0}", CDec(H019.Text))
        End If

        ' The B fields of this group run last, after H017 to H019. Up to H041, failures therefore
        ' take the focus in this order: H013 to H015, H011, H012, H013A to H015A, H017 to H019,
        ' then H013B to H015B.
        H013B.Text = StrConv(H013B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H013B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H013B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H013B
            End If
        Else
            H013B.Text = String.Format("{0:#,###,###,##0}", CDec(H013B.Text))
        End If

        H014B.Text = StrConv(H014B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H014B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H014B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H014B
            End If
        Else
            H014B.Text = String.Format("{0:#,###,###,##0}", CDec(H014B.Text))
        End If

        ' The Decimal goes straight to String.Format, so the current culture also supplies the
        ' group separator on output. The parse and the format therefore agree on which character
        ' groups digits.
        H015B.Text = StrConv(H015B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H015B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H015B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H015B
            End If
        Else
            H015B.Text = String.Format("{0:#,###,###,##0}", CDec(H015B.Text))
        End If

        ' H041 is the only field with a range rule and the only one shown without group
        ' separators.
        H041.Text = StrConv(H041.Text, VbStrConv.Narrow, 0)
        ' A blank or unreadable H041 is reset to "0", which lies outside 1 to 3. Unlike the other
        ' fields, it fails again on the next submit, this time through the range test, until the
        ' user enters a value from 1 to 3.
        If Not Decimal.TryParse(H041.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H041.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H041
            End If
        Else
            ' The range 1 to 3 is inclusive and is tested on the value as typed, before rounding.
            ' So 0.6 is flagged even though it is then shown as 1, and 2.5 passes and is shown as
            ' 3.
            If CDbl(H041.Text) < 1 Or 3 < CDbl(H041.Text) Then
                ' A value that is numeric but out of range is flagged and kept as typed. A
                ' non-numeric entry is replaced by 0 instead, so here the user sees the wrong
                ' value in the focused field.
                If ErrFlg = False Then
                    ' For example, "5" parses, fails the test 3 < 5, is flagged and stays "5". "1"
                    ' and "3" both pass because the range includes both ends.
                    ErrFlg = True
                    FocusCtl = H041
                End If
            End If
            ' This field gets no group separators. The format still drops any fraction, rounding
            ' half away from zero, so 2.5 becomes "3".
            H041.Text = String.Format("{0:0}", CDec(H041.Text))
        End If

        ' Fields from H023 on take the focus only when H041 and every field checked before it have
        ' passed, since the focus always goes to the earliest failure.
        H023.Text = StrConv(H023.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H023.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H023.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H023
            End If
        Else
            H023.Text = String.Format("{0:#,###,###,##0}", CDec(H023.Text))
        End If

        H024.Text = StrConv(H024.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H024.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H024.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H024
            End If
        Else
            H024.Text = String.Format("{0:#,###,###,##0}", CDec(H024.Text))
        End If
        ' An entry of "0" or "0.4" passes and shows "0". Zero is a valid value, and only text that
        ' fails the parse is treated as an error.
        H025.Text = StrConv(H025.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H025.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H025.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H025
            End If
        Else
            H025.Text = String.Format("{0:#,###,###,##0}", CDec(H025.Text))
        End If


        ' Passing fields are rewritten even after an earlier field has failed. On a failing
        ' screen, every valid entry is therefore already in its formatted form when the page comes
        ' back.
        H023A.Text = StrConv(H023A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H023A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H023A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H023A
            End If
        Else
            H023A.Text = String.Format("{0:#,###,###,##0}", CDec(H023A.Text))
        End If
        H024A.Text = StrConv(H024A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H024A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H024A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H024A
            End If
        Else
            H024A.Text = String.Format("{0:#,###,###,##0}", CDec(H024A.Text))
        End If
        H025A.Text = StrConv(H025A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H025A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H025A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H025A
            End If
        Else
            H025A.Text = String.Format("{0:#,###,###,##0}", CDec(H025A.Text))
        End If


        ' For example, "1000000" typed into H027 passes and is written back as "1,000,000".
        H027.Text = StrConv(H027.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H027.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H027.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H027
            End If
        Else
            H027.Text = String.Format("{0:#,###,###,##0}", CDec(H027.Text))
        End If

        ' Decimal holds up to 28 or 29 significant digits, and the pattern prints every integer
        ' digit. So a long entry such as 12345678901234567890 passes and is shown in full as
        ' "12,345,678,901,234,567,890".
        H028.Text = StrConv(H028.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H028.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H028.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H028
            End If
        Else
            H028.Text = String.Format("{0:#,###,###,##0}", CDec(H028.Text))
        End If
        H029.Text = StrConv(H029.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H029.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H029.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H029
            End If
        Else
            H029.Text = String.Format("{0:#,###,###,##0}", CDec(H029.Text))
        End If

        ' As in the first section, the B fields of this group follow H027 to H029, so they are the
        ' last in the section to take the focus.
        H023B.Text = StrConv(H023B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H023B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H023B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H023B
            End If
        Else
            H023B.Text = String.Format("{0:#,###,###,##0}", CDec(H023B.Text))
        End If
        H024B.Text = StrConv(H024B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H024B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H024B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H024B
            End If
        Else
            H024B.Text = String.Format("{0:#,###,###,##0}", CDec(H024B.Text))
        End If
        H025B.Text = StrConv(H025B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H025B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H025B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H025B
            End If
        Else
            H025B.Text = String.Format("{0:#,###,###,##0}", CDec(H025B.Text))
        End If

        H056.Text = StrConv(H056.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H056.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H056.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H056
            End If
        Else
            ' The extra leading # adds no digits or padding, so from here on the fields are
            ' formatted the same way as the ones above.
            H056.Text = String.Format("{0:###,###,###,##0}", CDec(H056.Text))
        End If
        H057.Text = StrConv(H057.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H057.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H057.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H057
            End If
        Else
            H057.Text = String.Format("{0:###,###,###,##0}", CDec(H057.Text))
        End If
        H058.Text = StrConv(H058.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H058.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H058.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H058
            End If
        Else
            H058.Text = String.Format("{0:###,###,###,##0}", CDec(H058.Text))
        End If
        H059.Text = StrConv(H059.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H059.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H059.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H059
            End If
        Else
            H059.Text = String.Format("{0:###,###,###,##0}", CDec(H059.Text))
        End If
        H060.Text = StrConv(H060.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H060.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H060.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H060
            End If
        Else
            H060.Text = String.Format("{0:###,###,###,##0}", CDec(H060.Text))
        End If

        ' H071 stands alone between two groups, and it is checked in exactly the same way as its
        ' neighbours.
        H071.Text = StrConv(H071.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H071.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H071.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H071
            End If
        Else
            H071.Text = String.Format("{0:###,###,###,##0}", CDec(H071.Text))
        End If

        ' Each field is judged on its own. No block compares one field with another or checks
        ' totals, so figures that do not add up to their sum are not caught here.
        H078.Text = StrConv(H078.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H078.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H078.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H078
            End If
        Else
            H078.Text = String.Format("{0:###,###,###,##0}", CDec(H078.Text))
        End If
        H079.Text = StrConv(H079.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H079.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H079.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H079
            End If
        Else
            H079.Text = String.Format("{0:###,###,###,##0}", CDec(H079.Text))
        End If
        H080.Text = StrConv(H080.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H080.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H080.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H080
            End If
        Else
            H080.Text = String.Format("{0:###,###,###,##0}", CDec(H080.Text))
        End If
        H081.Text = StrConv(H081.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H081.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H081.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H081
            End If
        Else
            H081.Text = String.Format("{0:###,###,###,##0}", CDec(H081.Text))
        End If

        H088.Text = StrConv(H088.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H088.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H088.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H088
            End If
        Else
            H088.Text = String.Format("{0:###,###,###,##0}", CDec(H088.Text))
        End If
        H089.Text = StrConv(H089.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H089.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H089.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H089
            End If
        Else
            H089.Text = String.Format("{0:###,###,###,##0}", CDec(H089.Text))
        End If
        H090.Text = StrConv(H090.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H090.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H090.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H090
            End If
        Else
            H090.Text = String.Format("{0:###,###,###,##0}", CDec(H090.Text))
        End If

        ' The A fields of H081 and H088 to H090 come after all four base fields, and the B fields
        ' come after those. A failing H081A takes the focus ahead of a failing H081B but only when
        ' H090 passed.
        H081A.Text = StrConv(H081A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H081A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H081A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H081A
            End If
        Else
            H081A.Text = String.Format("{0:###,###,###,##0}", CDec(H081A.Text))
        End If
        H088A.Text = StrConv(H088A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H088A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H088A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H088A
            End If
        Else
            H088A.Text = String.Format("{0:###,###,###,##0}", CDec(H088A.Text))
        End If
        H089A.Text = StrConv(H089A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H089A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H089A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H089A
            End If
        Else
            H089A.Text = String.Format("{0:###,###,###,##0}", CDec(H089A.Text))
        End If
        H090A.Text = StrConv(H090A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H090A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H090A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H090A
            End If
        Else
            H090A.Text = String.Format("{0:###,###,###,##0}", CDec(H090A.Text))
        End If

        H081B.Text = StrConv(H081B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H081B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H081B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H081B
            End If
        Else
            H081B.Text = String.Format("{0:###,###,###,##0}", CDec(H081B.Text))
        End If
        H088B.Text = StrConv(H088B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H088B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H088B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H088B
            End If
        Else
            H088B.Text = String.Format("{0:###,###,###,##0}", CDec(H088B.Text))
        End If
        H089B.Text = StrConv(H089B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H089B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H089B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H089B
            End If
        Else
            H089B.Text = String.Format("{0:###,###,###,##0}", CDec(H089B.Text))
        End If
        H090B.Text = StrConv(H090B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H090B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H090B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H090B
            End If
        Else
            H090B.Text = String.Format("{0:###,###,###,##0}", CDec(H090B.Text))
        End If
        ' From H091 on, each base pair is followed directly by its own A and B fields. In the
        ' groups above, the A and B fields come only after the whole base group.
        H091.Text = StrConv(H091.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H091.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H091.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H091
            End If
        Else
            H091.Text = String.Format("{0:###,###,###,##0}", CDec(H091.Text))
        End If
        H092.Text = StrConv(H092.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H092.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H092.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H092
            End If
        Else
            H092.Text = String.Format("{0:###,###,###,##0}", CDec(H092.Text))
        End If
        H092A.Text = StrConv(H092A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H092A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H092A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H092A
            End If
        Else
            H092A.Text = String.Format("{0:###,###,###,##0}", CDec(H092A.Text))
        End If
        H092B.Text = StrConv(H092B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H092B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H092B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H092B
            End If
        Else
            H092B.Text = String.Format("{0:###,###,###,##0}", CDec(H092B.Text))
        End If

        H094.Text = StrConv(H094.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H094.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H094.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H094
            End If
        Else
            H094.Text = String.Format("{0:###,###,###,##0}", CDec(H094.Text))
        End If
        H095.Text = StrConv(H095.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H095.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H095.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H095
            End If
        Else
            H095.Text = String.Format("{0:###,###,###,##0}", CDec(H095.Text))
        End If
        H095A.Text = StrConv(H095A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H095A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H095A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H095A
            End If
        Else
            H095A.Text = String.Format("{0:###,###,###,##0}", CDec(H095A.Text))
        End If
        H095B.Text = StrConv(H095B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H095B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H095B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H095B
            End If
        Else
            H095B.Text = String.Format("{0:###,###,###,##0}", CDec(H095B.Text))
        End If

        ' H097, H098 and their A and B fields follow the same order as the H091 and H094 groups.
        H097.Text = StrConv(H097.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H097.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H097.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H097
            End If
        Else
            H097.Text = String.Format("{0:###,###,###,##0}", CDec(H097.Text))
        End If
        H098.Text = StrConv(H098.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H098.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H098.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H098
            End If
        Else
            H098.Text = String.Format("{0:###,###,###,##0}", CDec(H098.Text))
        End If
        H098A.Text = StrConv(H098A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H098A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H098A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H098A
            End If
        Else
            H098A.Text = String.Format("{0:###,###,###,##0}", CDec(H098A.Text))
        End If
        H098B.Text = StrConv(H098B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H098B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H098B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H098B
            End If
        Else
            H098B.Text = String.Format("{0:###,###,###,##0}", CDec(H098B.Text))
        End If
        ' The H111, H114 and H117 groups keep that order as well, with each pair of base fields
        ' checked before its A and B variants.
        H111.Text = StrConv(H111.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H111.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H111.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H111
            End If
        Else
            H111.Text = String.Format("{0:###,###,###,##0}", CDec(H111.Text))
        End If
        H112.Text = StrConv(H112.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H112.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H112.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H112
            End If
        Else
            H112.Text = String.Format("{0:###,###,###,##0}", CDec(H112.Text))
        End If
        H112A.Text = StrConv(H112A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H112A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H112A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H112A
            End If
        Else
            H112A.Text = String.Format("{0:###,###,###,##0}", CDec(H112A.Text))
        End If
        H112B.Text = StrConv(H112B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H112B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H112B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H112B
            End If
        Else
            H112B.Text = String.Format("{0:###,###,###,##0}", CDec(H112B.Text))
        End If

        H114.Text = StrConv(H114.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H114.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H114.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H114
            End If
        Else
            H114.Text = String.Format("{0:###,###,###,##0}", CDec(H114.Text))
        End If
        H115.Text = StrConv(H115.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H115.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H115.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H115
            End If
        Else
            H115.Text = String.Format("{0:###,###,###,##0}", CDec(H115.Text))
        End If
        H115A.Text = StrConv(H115A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H115A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H115A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H115A
            End If
        Else
            H115A.Text = String.Format("{0:###,###,###,##0}", CDec(H115A.Text))
        End If
        H115B.Text = StrConv(H115B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H115B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H115B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H115B
            End If
        Else
            H115B.Text = String.Format("{0:###,###,###,##0}", CDec(H115B.Text))
        End If

        ' H118B is the last block, so a failure in the final group takes the focus only when every
        ' field above it has passed.
        H117.Text = StrConv(H117.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H117.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H117.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H117
            End If
        Else
            H117.Text = String.Format("{0:###,###,###,##0}", CDec(H117.Text))
        End If
        H118.Text = StrConv(H118.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H118.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H118.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H118
            End If
        Else
            H118.Text = String.Format("{0:###,###,###,##0}", CDec(H118.Text))
        End If
        H118A.Text = StrConv(H118A.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H118A.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H118A.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H118A
            End If
        Else
            H118A.Text = String.Format("{0:###,###,###,##0}", CDec(H118A.Text))
        End If
        H118B.Text = StrConv(H118B.Text, VbStrConv.Narrow, 0)
        If Not Decimal.TryParse(H118B.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H118B.Text = 0
            If ErrFlg = False Then
                ErrFlg = True
                FocusCtl = H118B
            End If
        Else
            H118B.Text = String.Format("{0:###,###,###,##0}", CDec(H118B.Text))
        End If

        ' The message is shown once for the whole screen, however many fields failed.
        If ErrFlg = True Then
            ' This call is made only after every block has run. By then each failed field already
            ' reads "0", or keeps its out-of-range value in the case of H041, and each valid field
            ' already shows its formatted text.
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' FocusCtl is set in the same step that sets ErrFlg, so it is never Nothing here.
            FocusCtl.Focus()
            ' Return False ends the function with the same value the first line assigned, and it
            ' skips the assignment of True below.
            Return False
        End If

        ' Reached only when no field failed. Every field has still been narrowed and reformatted
        ' along the way, so a passing screen also has its text changed.
        Gamen_Check = True

    End Function


End Class
