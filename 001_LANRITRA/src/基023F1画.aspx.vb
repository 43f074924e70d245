Imports System.Data.SqlClient
Imports LANRITRA.ExcelReportCreator
Imports Microsoft.Reporting.WebForms
Imports System.Web.UI.WebControls


Partial Public Class 基023F1画
    Inherits System.Web.UI.Page

#Region "入力チェック"

    ''' <summary>
    ''' Checks every numeric entry field on the screen and returns True only when all of them hold a
    ''' number. It also rewrites each field as it goes, so the caller sees the normalised text in
    ''' both cases. Valid fields come back with group separators, or as a bare whole number for the
    ''' H041 fields, and invalid ones come back as "0". Any code that later reads these fields must
    ''' therefore accept text such as "1,234,567".
    ''' </summary>
    Private Function Gamen_Check() As Boolean

        ' Set by the first field that fails and never cleared. It decides both the return value
        ' and whether the warning is raised.
        Dim Focus As Boolean = False
        ' Holds only the first failing field, so focus lands on the earliest bad entry in the
        ' order the blocks below are written. Reordering the blocks changes which field the user
        ' is sent to.
        Dim TextF As TextBox = Nothing

        ' Full-width digits and signs typed with a Japanese IME are narrowed before the numeric
        ' test. For example, "１２３４" becomes "1234", which then passes and is formatted as "1,234".
        H01101.Text = StrConv(H01101.Text, VbStrConv.Narrow)
        ' An empty field is not numeric, so a blank entry counts as a failure and is reset to "0"
        ' below. Text already carrying commas from an earlier pass, such as "1,234", still passes.
        ' Decimal.Parse with its default number style also accepts the separators, so the check
        ' gives the same result when the page is posted again.
        If Not Decimal.TryParse(H01101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' The Integer 0 is converted to the string "0" on assignment. The bad text is
            ' overwritten, so the user sees "0" rather than what was typed.
            H01101.Text = 0
            ' Later failures still reset their own field to "0" but leave the focus target on the
            ' first one.
            If Not Focus Then
                ' Focus goes from False to True only on this path, and nothing sets it back, so
                ' once it flips every later If Not Focus test is skipped. H01101 is the first of
                ' the 60 fields checked, so when it fails it keeps the focus target whatever
                ' happens to the other 59.
                Focus = True
                TextF = H01101
            End If
        Else
            ' The format has no decimal places, so fractions are rounded to a whole number, and
            ' the group separator comes from the current culture. For example, 1234567 gives
            ' "1,234,567", -1234 gives "-1,234", and 0 gives "0" because of the final 0
            ' placeholder.
            H01101.Text = String.Format("{0:#,###,###,##0}", CDec(H01101.Text))
        End If

        ' Each field is narrowed before its own parse, even text that is already half-width.
        ' StrConv leaves ASCII digits and commas as they are, so a value such as "1,234" left by
        ' an earlier pass reaches the test unchanged.
        H01201.Text = StrConv(H01201.Text, VbStrConv.Narrow)
        ' NumberStyles.Any lets leading and trailing spaces through, so " 250 " passes and is
        ' written back as "250" with the spaces gone. Every field in this method is tested with
        ' the same flags.
        If Not Decimal.TryParse(H01201.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' Text that is numeric but lies outside the Decimal range, such as a 30-digit entry,
            ' also fails the parse. It is reset to "0" here exactly like letters or an empty box.
            H01201.Text = 0
            If Not Focus Then
                Focus = True
                ' H01201 becomes the target only when H01101 passed. If both failed, this
                ' assignment is skipped and H01101 stays the target.
                TextF = H01201
            End If
        Else
            ' Only the rounded whole number is written back, so the fraction the user typed is not
            ' kept in the field. For example, "1234.6" is stored as "1,235".
            H01201.Text = String.Format("{0:#,###,###,##0}", CDec(H01201.Text))
        End If

        H01301.Text = StrConv(H01301.Text, VbStrConv.Narrow)
        ' The last argument is a literal, so the value TryParse hands back through its ByRef
        ' parameter goes into a temporary and is dropped. CDec in the Else branch therefore parses
        ' the same narrowed text a second time.
        If Not Decimal.TryParse(H01301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' The reset happens before the focus test, so every failing field is set to "0"
            ' whether or not it ends up with the focus.
            H01301.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01301
            End If
        Else
            ' The leading # placeholders do not cap the width. A value with more digits than the
            ' pattern still prints in full, so 12345678901 gives "12,345,678,901".
            H01301.Text = String.Format("{0:#,###,###,##0}", CDec(H01301.Text))
        End If

        H01401.Text = StrConv(H01401.Text, VbStrConv.Narrow)
        ' The narrowing above also turns a full-width minus sign into "-". An entry such as "－５００"
        ' therefore reaches this test as "-500", passes, and is shown as "-500".
        If Not Decimal.TryParse(H01401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01401.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01401
            End If
        Else
            ' Only the final placeholder forces a digit. An entry of "000" passes and comes back
            ' as a single "0", and "0.4" rounds down to "0".
            H01401.Text = String.Format("{0:#,###,###,##0}", CDec(H01401.Text))
        End If

        H01501.Text = StrConv(H01501.Text, VbStrConv.Narrow)
        ' The provider argument is Nothing, so the current culture of the request supplies the
        ' decimal and group separators that TryParse accepts. The same typed text can pass under
        ' one culture and fail under another.
        If Not Decimal.TryParse(H01501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01501.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01501
            End If
        Else
            H01501.Text = String.Format("{0:#,###,###,##0}", CDec(H01501.Text))
        End If

        H01701.Text = StrConv(H01701.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01701.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01701.Text = 0
            If Not Focus Then
                Focus = True
                ' This line is reached only when H01101 through H01501, the five fields checked
                ' before it, all passed.
                TextF = H01701
            End If
        Else
            ' Text with both separators and a decimal part, such as "1,234,567.89", passes and is
            ' written back as "1,234,568".
            H01701.Text = String.Format("{0:#,###,###,##0}", CDec(H01701.Text))
        End If

        H01801.Text = StrConv(H01801.Text, VbStrConv.Narrow)
        ' VB-style hexadecimal text such as "&H10" is not accepted by these number styles. It
        ' fails here and the field is reset to "0".
        If Not Decimal.TryParse(H01801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01801.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01801
            End If
        Else
            H01801.Text = String.Format("{0:#,###,###,##0}", CDec(H01801.Text))
        End If

        H01901.Text = StrConv(H01901.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01901.Text = 0
            If Not Focus Then
                Focus = True
                ' H01901 is the eighth field checked, so it takes the focus only when the seven
                ' fields before it all passed.
                TextF = H01901
            End If
        Else
            H01901.Text = String.Format("{0:#,###,###,##0}", CDec(H01901.Text))
        End If

        ' The H041 fields follow the same reset rule as the others but are formatted differently
        ' below.
        H04101.Text = StrConv(H04101.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H04101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' A failing H04101 gets the same "0" as the other fields. The "{0:0}" branch also
            ' writes "0" for a valid zero, so a zero looks the same here whether it was typed or
            ' set by a reset.
            H04101.Text = 0
            If Not Focus Then
                Focus = True
                ' H04101 is the ninth field checked, so it receives focus only when the eight
                ' fields from H01101 to H01901 all passed.
                TextF = H04101
            End If
        Else
            ' "{0:0}" keeps the value as a plain whole number with no group separators. For
            ' example, 12345 stays "12345" and 12.3 becomes "12". Only the H041 field in each
            ' group uses this format.
            H04101.Text = String.Format("{0:0}", CDec(H04101.Text))
        End If

        ' After a successful check, the six fields from H05301 to H05901 hold text with commas,
        ' unlike H04101 just above.
        H05301.Text = StrConv(H05301.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05301.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05301
            End If
        Else
            H05301.Text = String.Format("{0:#,###,###,##0}", CDec(H05301.Text))
        End If

        H05401.Text = StrConv(H05401.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05401.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05401
            End If
        Else
            H05401.Text = String.Format("{0:#,###,###,##0}", CDec(H05401.Text))
        End If

        H05501.Text = StrConv(H05501.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05501.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05501
            End If
        Else
            H05501.Text = String.Format("{0:#,###,###,##0}", CDec(H05501.Text))
        End If

        H05701.Text = StrConv(H05701.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05701.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05701
            End If
        Else
            H05701.Text = String.Format("{0:#,###,###,##0}", CDec(H05701.Text))
        End If

        H05801.Text = StrConv(H05801.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05801.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05801
            End If
        Else
            H05801.Text = String.Format("{0:#,###,###,##0}", CDec(H05801.Text))
        End If

        H05901.Text = StrConv(H05901.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05901.Text = 0
            If Not Focus Then
                Focus = True
                ' H05901 becomes the target only when all 14 fields before it in the 01 group
                ' passed.
                TextF = H05901
            End If
        Else
            H05901.Text = String.Format("{0:#,###,###,##0}", CDec(H05901.Text))
        End If


        ' The second group repeats the first group's field list with the 02 suffix. The checks run
        ' 01, 02, 03, then 04, so a failure in any 01 field always takes the focus ahead of the
        ' later groups.
        H01102.Text = StrConv(H01102.Text, VbStrConv.Narrow)
        ' H01102 becomes the focus target only when all 15 fields of the 01 group passed, since
        ' any earlier failure has already set Focus.
        If Not Decimal.TryParse(H01102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01102.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01102
            End If
        Else
            ' For example, a typed "５００００" is narrowed to "50000", passes the parse, and is stored
            ' back here as "50,000".
            H01102.Text = String.Format("{0:#,###,###,##0}", CDec(H01102.Text))
        End If

        H01202.Text = StrConv(H01202.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01202.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01202.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01202
            End If
        Else
            H01202.Text = String.Format("{0:#,###,###,##0}", CDec(H01202.Text))
        End If

        H01302.Text = StrConv(H01302.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01302.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01302
            End If
        Else
            H01302.Text = String.Format("{0:#,###,###,##0}", CDec(H01302.Text))
        End If

        H01402.Text = StrConv(H01402.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01402.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01402
            End If
        Else
            H01402.Text = String.Format("{0:#,###,###,##0}", CDec(H01402.Text))
        End If

        H01502.Text = StrConv(H01502.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01502.Text = 0
            If Not Focus Then
                ' Within the 02 group, fields take the focus in the same order as in the 01 group,
                ' so H01502 wins over H01702 but loses to H01402.
                Focus = True
                TextF = H01502
            End If
        Else
            H01502.Text = String.Format("{0:#,###,###,##0}", CDec(H01502.Text))
        End If

        H01702.Text = StrConv(H01702.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01702.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01702.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01702
            End If
        Else
            H01702.Text = String.Format("{0:#,###,###,##0}", CDec(H01702.Text))
        End If

        H01802.Text = StrConv(H01802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01802.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01802
            End If
        Else
            H01802.Text = String.Format("{0:#,###,###,##0}", CDec(H01802.Text))
        End If

        H01902.Text = StrConv(H01902.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01902.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01902
            End If
        Else
            H01902.Text = String.Format("{0:#,###,###,##0}", CDec(H01902.Text))
        End If

        H04102.Text = StrConv(H04102.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H04102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H04102.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H04102
            End If
        Else
            ' Text that passed with group separators, such as "1,234", is rewritten as "1234"
            ' here. The H041 fields therefore keep no separators after a successful check, while
            ' the fields beside them gain them.
            H04102.Text = String.Format("{0:0}", CDec(H04102.Text))
        End If

        H05302.Text = StrConv(H05302.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05302.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05302
            End If
        Else
            H05302.Text = String.Format("{0:#,###,###,##0}", CDec(H05302.Text))
        End If

        H05402.Text = StrConv(H05402.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05402.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05402
            End If
        Else
            H05402.Text = String.Format("{0:#,###,###,##0}", CDec(H05402.Text))
        End If

        H05502.Text = StrConv(H05502.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05502.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05502
            End If
        Else
            H05502.Text = String.Format("{0:#,###,###,##0}", CDec(H05502.Text))
        End If

        H05702.Text = StrConv(H05702.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05702.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05702
            End If
        Else
            H05702.Text = String.Format("{0:#,###,###,##0}", CDec(H05702.Text))
        End If

        H05802.Text = StrConv(H05802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05802.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05802
            End If
        Else
            H05802.Text = String.Format("{0:#,###,###,##0}", CDec(H05802.Text))
        End If

        H05902.Text = StrConv(H05902.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05902.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05902
            End If
        Else
            ' Once H05902 is processed, the first two groups have all been narrowed and rewritten.
            ' Any failure in them has fixed the focus target before any 03 field is looked at.
            H05902.Text = String.Format("{0:#,###,###,##0}", CDec(H05902.Text))
        End If



        ' The third group follows the same rules, with the 03 suffix.
        H01103.Text = StrConv(H01103.Text, VbStrConv.Narrow)
        ' For example, if H05902 and H01103 both fail, focus goes to H05902. Every 02 field is
        ' checked before any 03 field, even though H01103 comes first within its own group.
        If Not Decimal.TryParse(H01103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01103.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01103
            End If
        Else
            H01103.Text = String.Format("{0:#,###,###,##0}", CDec(H01103.Text))
        End If

        H01203.Text = StrConv(H01203.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01203.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01203.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01203
            End If
        Else
            H01203.Text = String.Format("{0:#,###,###,##0}", CDec(H01203.Text))
        End If

        H01303.Text = StrConv(H01303.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01303.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01303
            End If
        Else
            H01303.Text = String.Format("{0:#,###,###,##0}", CDec(H01303.Text))
        End If

        H01403.Text = StrConv(H01403.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01403.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01403
            End If
        Else
            H01403.Text = String.Format("{0:#,###,###,##0}", CDec(H01403.Text))
        End If

        H01503.Text = StrConv(H01503.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01503.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01503
            End If
        Else
            H01503.Text = String.Format("{0:#,###,###,##0}", CDec(H01503.Text))
        End If

        H01703.Text = StrConv(H01703.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01703.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01703.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01703
            End If
        Else
            H01703.Text = String.Format("{0:#,###,###,##0}", CDec(H01703.Text))
        End If

        H01803.Text = StrConv(H01803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01803.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01803
            End If
        Else
            H01803.Text = String.Format("{0:#,###,###,##0}", CDec(H01803.Text))
        End If

        H01903.Text = StrConv(H01903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01903.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01903
            End If
        Else
            H01903.Text = String.Format("{0:#,###,###,##0}", CDec(H01903.Text))
        End If

        H04103.Text = StrConv(H04103.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H04103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H04103.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H04103
            End If
        Else
            ' A valid entry of "-12.7" in this field is rewritten as "-13", with no separators,
            ' matching the other H041 fields.
            H04103.Text = String.Format("{0:0}", CDec(H04103.Text))
        End If

        H05303.Text = StrConv(H05303.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05303.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05303
            End If
        Else
            H05303.Text = String.Format("{0:#,###,###,##0}", CDec(H05303.Text))
        End If

        H05403.Text = StrConv(H05403.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05403.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05403
            End If
        Else
            H05403.Text = String.Format("{0:#,###,###,##0}", CDec(H05403.Text))
        End If

        H05503.Text = StrConv(H05503.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05503.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05503
            End If
        Else
            H05503.Text = String.Format("{0:#,###,###,##0}", CDec(H05503.Text))
        End If

        H05703.Text = StrConv(H05703.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05703.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05703
            End If
        Else
            H05703.Text = String.Format("{0:#,###,###,##0}", CDec(H05703.Text))
        End If

        H05803.Text = StrConv(H05803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05803.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05803
            End If
        Else
            H05803.Text = String.Format("{0:#,###,###,##0}", CDec(H05803.Text))
        End If

        H05903.Text = StrConv(H05903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05903.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05903
            End If
        Else
            ' With H05903 done, 45 of the 60 fields have been processed. Only the 04 group
            ' remains, and it can take the focus only if nothing so far has failed.
            H05903.Text = String.Format("{0:#,###,###,##0}", CDec(H05903.Text))
        End If


        ' The fourth and last group follows the same rules, with the 04 suffix.
        H01104.Text = StrConv(H01104.Text, VbStrConv.Narrow)
        ' H01104 is still narrowed and reformatted even when an earlier field failed. The flag
        ' only guards the focus assignment and never skips a field's own processing.
        If Not Decimal.TryParse(H01104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01104.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01104
            End If
        Else
            H01104.Text = String.Format("{0:#,###,###,##0}", CDec(H01104.Text))
        End If

        H01204.Text = StrConv(H01204.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01204.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01204.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01204
            End If
        Else
            H01204.Text = String.Format("{0:#,###,###,##0}", CDec(H01204.Text))
        End If

        H01304.Text = StrConv(H01304.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01304.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01304
            End If
        Else
            H01304.Text = String.Format("{0:#,###,###,##0}", CDec(H01304.Text))
        End If

        H01404.Text = StrConv(H01404.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01404.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01404
            End If
        Else
            H01404.Text = String.Format("{0:#,###,###,##0}", CDec(H01404.Text))
        End If

        H01504.Text = StrConv(H01504.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01504.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01504
            End If
        Else
            H01504.Text = String.Format("{0:#,###,###,##0}", CDec(H01504.Text))
        End If

        H01704.Text = StrConv(H01704.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01704.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01704.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01704
            End If
        Else
            H01704.Text = String.Format("{0:#,###,###,##0}", CDec(H01704.Text))
        End If

        H01804.Text = StrConv(H01804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01804.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01804
            End If
        Else
            H01804.Text = String.Format("{0:#,###,###,##0}", CDec(H01804.Text))
        End If

        H01904.Text = StrConv(H01904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01904.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H01904
            End If
        Else
            H01904.Text = String.Format("{0:#,###,###,##0}", CDec(H01904.Text))
        End If

        H04104.Text = StrConv(H04104.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H04104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H04104.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H04104
            End If
        Else
            ' H04104 is the last H041 field. Like the other three, a valid entry is left with no
            ' separators, so "2,000" becomes "2000".
            H04104.Text = String.Format("{0:0}", CDec(H04104.Text))
        End If

        H05304.Text = StrConv(H05304.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05304.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05304
            End If
        Else
            H05304.Text = String.Format("{0:#,###,###,##0}", CDec(H05304.Text))
        End If

        ' The check puts no bound on the amount. Any value within the Decimal range, negative or
        ' positive, is accepted and written back here with separators.
        H05404.Text = StrConv(H05404.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05404.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05404
            End If
        Else
            H05404.Text = String.Format("{0:#,###,###,##0}", CDec(H05404.Text))
        End If

        H05504.Text = StrConv(H05504.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05504.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05504
            End If
        Else
            H05504.Text = String.Format("{0:#,###,###,##0}", CDec(H05504.Text))
        End If

        H05704.Text = StrConv(H05704.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05704.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05704
            End If
        Else
            H05704.Text = String.Format("{0:#,###,###,##0}", CDec(H05704.Text))
        End If

        H05804.Text = StrConv(H05804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05804.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05804
            End If
        Else
            H05804.Text = String.Format("{0:#,###,###,##0}", CDec(H05804.Text))
        End If

        H05904.Text = StrConv(H05904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05904.Text = 0
            If Not Focus Then
                Focus = True
                TextF = H05904
            End If
        Else
            ' H05904 is the 60th and last field. Once this line or the reset above has run, every
            ' field holds either formatted text or "0", and only the Focus flag and TextF are
            ' carried into the result step.
            H05904.Text = String.Format("{0:#,###,###,##0}", CDec(H05904.Text))
        End If


        ' This is reached only after every field has been narrowed and then reformatted or reset.
        ' A single submit therefore cleans all fields, not just the first bad one.
        If Focus Then
            ' Raised once per check, however many fields failed.
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' TextF is never Nothing here, because it is assigned in the same step that sets Focus
            ' to True. Focus() on a Web Forms control takes effect in the browser once the page is
            ' rendered.
            TextF.Focus()
            ' The result is returned by assigning to the function name. Fields already reset to
            ' "0" keep that value, so a second submit without edits passes unless the user enters
            ' new bad input.
            Gamen_Check = False
        Else
            ' True means every field parsed, and each one now holds its formatted value.
            Gamen_Check = True
        End If

    End Function

#End Region

End Class
