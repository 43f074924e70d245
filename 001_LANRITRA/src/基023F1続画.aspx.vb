Option Strict On

Imports System.Data.SqlClient
Imports LANRITRA.ExclusiveControl
Imports System.Web.UI.WebControls

Partial Public Class 基023F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Validates and normalises every numeric entry field on the page, one column at a time.
    ''' Returns True when every field holds a number. Otherwise it resets the bad fields to 0, warns
    ''' once, focuses the first bad field and returns False. Fields are rewritten in place on both
    ''' outcomes, so the page text changes even when the check fails.
    ''' </summary>
    Private Function Gamen_Check() As Boolean

        '入力チェック

        Dim have_error As Boolean = False    '入力エラーがあればTrue
        ' Set only together with have_error and only on the first failure, so it is never Nothing
        ' once have_error is True. The order of the blocks below therefore decides which field
        ' receives the focus.
        Dim first_error As TextBox = Nothing 'フォーカスを設定するコントロール

        '正の整数
        '記入欄
        H01101.Text = StrConv(H01101.Text, VbStrConv.Narrow)
        ' The text was narrowed just above, so full-width input such as "１２３" reaches Decimal.TryParse as
        ' "123". A blank or whitespace-only field is not numeric and counts as an error here, so
        ' it comes back as 0.
        If Not Decimal.TryParse(H01101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' A rejected entry is overwritten with "0" rather than kept. After the warning the
            ' user sees 0 in that field, not what was typed.
            H01101.Text = "0"
            ' Every field is still checked after a failure, and later bad fields are reset to 0
            ' too. Only the first one is remembered for the focus.
            If Not have_error Then
                ' Nothing in this function ever clears have_error once it is raised, here or in
                ' the identical blocks below. A single rejected box anywhere on the page is
                ' therefore enough to make the final check return False.
                have_error = True
                ' The control itself is stored, not its text. The Focus call at the end still
                ' reaches this box after its Text has been replaced with "0".
                first_error = H01101
            End If
        Else
            ' Reformats with thousands separators and no decimals. 1234567 becomes "1,234,567", 0
            ' stays "0", and 1234.5 is rounded to "1,235". The pattern does not cap the length, so
            ' 12345678901 becomes "12,345,678,901". Decimal.TryParse and Decimal.Parse both accept group
            ' separators under the current culture, so text already formatted by an earlier pass
            ' is accepted again and comes out unchanged.
            H01101.Text = String.Format("{0:#,###,###,##0}", CDec(H01101.Text))
        End If


        ' Each block below repeats the same steps for one box: narrow the text, test it, then
        ' either reset it to "0" or reformat it. A new numeric box needs its own copy, placed
        ' where it should rank for the focus, because the block's position alone sets that rank.
        H01201.Text = StrConv(H01201.Text, VbStrConv.Narrow)
        ' Passing Nothing as the provider makes TryParse follow the current culture, so the
        ' accepted decimal point and group separator depend on the culture the request runs under.
        ' The 0D literal becomes a temporary that receives the parsed value and is then discarded.
        ' The number is read again in the Else branch.
        If Not Decimal.TryParse(H01201.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' A value beyond the Decimal range also fails TryParse. A thirty-digit entry is
            ' therefore handled like letters and comes back as "0" instead of raising an error.
            H01201.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01201
            End If
        Else
            ' CDec parses the text a second time because the value TryParse produced was not kept.
            ' The rewritten Text is sent back to the browser in this response, so the user sees
            ' the formatted number even when some other box fails.
            H01201.Text = String.Format("{0:#,###,###,##0}", CDec(H01201.Text))
        End If


        H01301.Text = StrConv(H01301.Text, VbStrConv.Narrow)
        ' NumberStyles.Any also admits a sign, a currency symbol, an exponent and surrounding
        ' spaces. For example, " -1234 " passes and is shown as "-1,234". The test checks only
        ' that the text is a number, not its sign or size.
        If Not Decimal.TryParse(H01301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01301.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01301
            End If
        Else
            H01301.Text = String.Format("{0:#,###,###,##0}", CDec(H01301.Text))
        End If


        ' Narrowing also turns a full-width comma into ",". "１，２３４" arrives as "1,234", parses
        ' under a culture whose group separator is the comma, and is rewritten unchanged as
        ' "1,234". Full-width letters are narrowed too, but they still fail the test.
        H01401.Text = StrConv(H01401.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01401.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01401
            End If
        Else
            H01401.Text = String.Format("{0:#,###,###,##0}", CDec(H01401.Text))
        End If


        H01501.Text = StrConv(H01501.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01501.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01501
            End If
        Else
            H01501.Text = String.Format("{0:#,###,###,##0}", CDec(H01501.Text))
        End If

        ' No block exists here for H01601, and the first column likewise has none for H02001,
        ' H02201 or the boxes ending in I. This function neither narrows nor reformats those
        ' boxes, so Sql_Update_Set_01 hands their text to Decimal.Parse exactly as it stands.
        H01701.Text = StrConv(H01701.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01701.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01701.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01701
            End If
        Else
            ' After a successful check, this formatted text is what Sql_Update_Set_01 reads.
            ' Decimal.Parse turns "1,234,567" back into 1234567. Because the box was rounded here
            ' first, an entry of 1234.5 reaches the table as 1235, not 1234.5.
            H01701.Text = String.Format("{0:#,###,###,##0}", CDec(H01701.Text))
        End If

        ' Entries with a fraction, such as 12.34, pass the test. The fraction is removed only by
        ' the rounding in the format, so this box would show "12", and 12 is the value later
        ' written to the table.
        H01801.Text = StrConv(H01801.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01801.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01801
            End If
        Else
            H01801.Text = String.Format("{0:#,###,###,##0}", CDec(H01801.Text))
        End If

        H01901.Text = StrConv(H01901.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01901.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01901
            End If
        Else
            H01901.Text = String.Format("{0:#,###,###,##0}", CDec(H01901.Text))
        End If

        ' Only the Else branch of this block differs from the rows above. Rejection, reset and
        ' focus handling are the same as for every other box.
        H04101.Text = StrConv(H04101.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H04101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H04101.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H04101
            End If
        Else
            ' This row uses "{0:0}", a whole number without separators. 1234 stays "1234" and 12.6
            ' becomes "13". The same format is repeated for this row in every column, so change
            ' all four together if the row's format changes.
            H04101.Text = String.Format("{0:0}", CDec(H04101.Text))
        End If

        ' The H053 to H059 boxes are written by Sql_Update_Set_02 to 様式23HF012N, yet they are
        ' checked in this same pass. A single bad box here therefore stops 登録ボタン_Click before
        ' either table is updated.
        H05301.Text = StrConv(H05301.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05301.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05301
            End If
        Else
            H05301.Text = String.Format("{0:#,###,###,##0}", CDec(H05301.Text))
        End If

        H05401.Text = StrConv(H05401.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05401.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05401
            End If
        Else
            H05401.Text = String.Format("{0:#,###,###,##0}", CDec(H05401.Text))
        End If

        ' As with H01601, there is no block for H05601 between H05501 and H05701, and none for
        ' H06001 after H05901. Sql_Update_Set_02 parses those boxes without this normalisation.
        H05501.Text = StrConv(H05501.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05501.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05501
            End If
        Else
            H05501.Text = String.Format("{0:#,###,###,##0}", CDec(H05501.Text))
        End If

        H05701.Text = StrConv(H05701.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05701.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05701
            End If
        Else
            H05701.Text = String.Format("{0:#,###,###,##0}", CDec(H05701.Text))
        End If

        H05801.Text = StrConv(H05801.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05801.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05801
            End If
        Else
            H05801.Text = String.Format("{0:#,###,###,##0}", CDec(H05801.Text))
        End If

        H05901.Text = StrConv(H05901.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05901.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05901
            End If
        Else
            H05901.Text = String.Format("{0:#,###,###,##0}", CDec(H05901.Text))
        End If

        ' Second column. Rows are checked in the same order as in the first column, and the whole
        ' first column runs before this one. A bad field here only gets the focus when the first
        ' column had no errors.
        H01102.Text = StrConv(H01102.Text, VbStrConv.Narrow)
        ' Each later column repeats the first column's row list: H011 to H019 without H016, then
        ' H041, then H053 to H059 without H056. Keeping the four lists in the same order keeps the
        ' focus rule the same in every column.
        If Not Decimal.TryParse(H01102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01102.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01102
            End If
        Else
            H01102.Text = String.Format("{0:#,###,###,##0}", CDec(H01102.Text))
        End If


        H01202.Text = StrConv(H01202.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01202.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01202.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01202
            End If
        Else
            H01202.Text = String.Format("{0:#,###,###,##0}", CDec(H01202.Text))
        End If


        ' Example: if H01302 and H05301 are both bad, H05301 receives the focus. The whole first
        ' column, including its H053 rows, is finished before H01302 is tested.
        H01302.Text = StrConv(H01302.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01302.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01302
            End If
        Else
            H01302.Text = String.Format("{0:#,###,###,##0}", CDec(H01302.Text))
        End If


        H01402.Text = StrConv(H01402.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01402.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01402
            End If
        Else
            H01402.Text = String.Format("{0:#,###,###,##0}", CDec(H01402.Text))
        End If


        H01502.Text = StrConv(H01502.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01502.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01502
            End If
        Else
            H01502.Text = String.Format("{0:#,###,###,##0}", CDec(H01502.Text))
        End If

        H01702.Text = StrConv(H01702.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01702.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01702.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01702
            End If
        Else
            H01702.Text = String.Format("{0:#,###,###,##0}", CDec(H01702.Text))
        End If

        H01802.Text = StrConv(H01802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01802.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01802
            End If
        Else
            H01802.Text = String.Format("{0:#,###,###,##0}", CDec(H01802.Text))
        End If

        H01902.Text = StrConv(H01902.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01902.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01902
            End If
        Else
            H01902.Text = String.Format("{0:#,###,###,##0}", CDec(H01902.Text))
        End If

        ' Separators typed into this row are dropped on reformatting, so "1,234" is shown as
        ' "1234". Sql_Update_Set_01 writes 1234 in either case.
        H04102.Text = StrConv(H04102.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H04102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H04102.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H04102
            End If
        Else
            H04102.Text = String.Format("{0:0}", CDec(H04102.Text))
        End If

        H05302.Text = StrConv(H05302.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05302.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05302
            End If
        Else
            H05302.Text = String.Format("{0:#,###,###,##0}", CDec(H05302.Text))
        End If

        H05402.Text = StrConv(H05402.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05402.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05402
            End If
        Else
            H05402.Text = String.Format("{0:#,###,###,##0}", CDec(H05402.Text))
        End If

        H05502.Text = StrConv(H05502.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05502.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05502
            End If
        Else
            H05502.Text = String.Format("{0:#,###,###,##0}", CDec(H05502.Text))
        End If

        H05702.Text = StrConv(H05702.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05702.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05702
            End If
        Else
            H05702.Text = String.Format("{0:#,###,###,##0}", CDec(H05702.Text))
        End If

        H05802.Text = StrConv(H05802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05802.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05802
            End If
        Else
            H05802.Text = String.Format("{0:#,###,###,##0}", CDec(H05802.Text))
        End If

        H05902.Text = StrConv(H05902.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05902.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05902
            End If
        Else
            H05902.Text = String.Format("{0:#,###,###,##0}", CDec(H05902.Text))
        End If

        '記入欄
        H01103.Text = StrConv(H01103.Text, VbStrConv.Narrow)
        ' Third column, same row order. Focus reaches this column only when the first two columns
        ' were clean.
        If Not Decimal.TryParse(H01103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' A rejected box is overwritten with "0". Pressing 登録 again without editing therefore
            ' passes this check and saves 0 for that box.
            H01103.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01103
            End If
        Else
            H01103.Text = String.Format("{0:#,###,###,##0}", CDec(H01103.Text))
        End If
        H01203.Text = StrConv(H01203.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01203.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01203.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01203
            End If
        Else
            H01203.Text = String.Format("{0:#,###,###,##0}", CDec(H01203.Text))
        End If
        H01303.Text = StrConv(H01303.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01303.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01303
            End If
        Else
            H01303.Text = String.Format("{0:#,###,###,##0}", CDec(H01303.Text))
        End If
        H01403.Text = StrConv(H01403.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01403.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01403
            End If
        Else
            H01403.Text = String.Format("{0:#,###,###,##0}", CDec(H01403.Text))
        End If
        H01503.Text = StrConv(H01503.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01503.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01503
            End If
        Else
            H01503.Text = String.Format("{0:#,###,###,##0}", CDec(H01503.Text))
        End If
        H01703.Text = StrConv(H01703.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01703.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01703.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01703
            End If
        Else
            H01703.Text = String.Format("{0:#,###,###,##0}", CDec(H01703.Text))
        End If
        H01803.Text = StrConv(H01803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01803.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01803
            End If
        Else
            H01803.Text = String.Format("{0:#,###,###,##0}", CDec(H01803.Text))
        End If
        H01903.Text = StrConv(H01903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01903.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01903
            End If
        Else
            H01903.Text = String.Format("{0:#,###,###,##0}", CDec(H01903.Text))
        End If
        H04103.Text = StrConv(H04103.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H04103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H04103.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H04103
            End If
        Else
            H04103.Text = String.Format("{0:0}", CDec(H04103.Text))
        End If

        H05303.Text = StrConv(H05303.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05303.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05303
            End If
        Else
            H05303.Text = String.Format("{0:#,###,###,##0}", CDec(H05303.Text))
        End If

        H05403.Text = StrConv(H05403.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05403.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05403
            End If
        Else
            H05403.Text = String.Format("{0:#,###,###,##0}", CDec(H05403.Text))
        End If

        H05503.Text = StrConv(H05503.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05503.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05503
            End If
        Else
            H05503.Text = String.Format("{0:#,###,###,##0}", CDec(H05503.Text))
        End If

        H05703.Text = StrConv(H05703.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05703.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05703
            End If
        Else
            H05703.Text = String.Format("{0:#,###,###,##0}", CDec(H05703.Text))
        End If

        H05803.Text = StrConv(H05803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05803.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05803
            End If
        Else
            H05803.Text = String.Format("{0:#,###,###,##0}", CDec(H05803.Text))
        End If

        H05903.Text = StrConv(H05903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' The reset text "0" is the same text the separator format prints for zero. A box
            ' reset on one pass parses on the next pass and stays "0".
            H05903.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05903
            End If
        Else
            H05903.Text = String.Format("{0:#,###,###,##0}", CDec(H05903.Text))
        End If

        '記入欄
        H01104.Text = StrConv(H01104.Text, VbStrConv.Narrow)
        ' Fourth column, same row order. The "{0:0}" row is again the one exception to the
        ' separator format.
        If Not Decimal.TryParse(H01104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01104.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01104
            End If
        Else
            H01104.Text = String.Format("{0:#,###,###,##0}", CDec(H01104.Text))
        End If
        ' A bad box in this column gets the focus only when all three earlier columns were clean.
        ' If H01104 and H01204 are both bad, H01104 wins because its block comes first.
        H01204.Text = StrConv(H01204.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01204.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01204.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01204
            End If
        Else
            H01204.Text = String.Format("{0:#,###,###,##0}", CDec(H01204.Text))
        End If
        H01304.Text = StrConv(H01304.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01304.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01304
            End If
        Else
            H01304.Text = String.Format("{0:#,###,###,##0}", CDec(H01304.Text))
        End If
        H01404.Text = StrConv(H01404.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01404.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01404
            End If
        Else
            H01404.Text = String.Format("{0:#,###,###,##0}", CDec(H01404.Text))
        End If
        H01504.Text = StrConv(H01504.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01504.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01504
            End If
        Else
            H01504.Text = String.Format("{0:#,###,###,##0}", CDec(H01504.Text))
        End If
        H01704.Text = StrConv(H01704.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01704.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01704.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01704
            End If
        Else
            H01704.Text = String.Format("{0:#,###,###,##0}", CDec(H01704.Text))
        End If
        H01804.Text = StrConv(H01804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01804.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01804
            End If
        Else
            H01804.Text = String.Format("{0:#,###,###,##0}", CDec(H01804.Text))
        End If
        H01904.Text = StrConv(H01904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H01904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01904.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H01904
            End If
        Else
            H01904.Text = String.Format("{0:#,###,###,##0}", CDec(H01904.Text))
        End If
        ' A value such as 0.4 in this row passes, is shown as "0", and is stored as 0.
        ' Sql_Update_Set_01 parses the rounded text, not what was typed.
        H04104.Text = StrConv(H04104.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H04104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H04104.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H04104
            End If
        Else
            H04104.Text = String.Format("{0:0}", CDec(H04104.Text))
        End If


        ' The remaining six blocks cover the fourth column's H053 to H059 rows and are the last
        ' boxes tested. One of them gets the focus only when every box above it is valid.
        H05304.Text = StrConv(H05304.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05304.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05304
            End If
        Else
            H05304.Text = String.Format("{0:#,###,###,##0}", CDec(H05304.Text))
        End If

        H05404.Text = StrConv(H05404.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05404.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05404
            End If
        Else
            H05404.Text = String.Format("{0:#,###,###,##0}", CDec(H05404.Text))
        End If

        H05504.Text = StrConv(H05504.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05504.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05504
            End If
        Else
            H05504.Text = String.Format("{0:#,###,###,##0}", CDec(H05504.Text))
        End If

        H05704.Text = StrConv(H05704.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05704.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05704
            End If
        Else
            H05704.Text = String.Format("{0:#,###,###,##0}", CDec(H05704.Text))
        End If

        H05804.Text = StrConv(H05804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05804.Text = "0"
            If Not have_error Then
                have_error = True
                ' This assignment runs only when no earlier box failed, because have_error is
                ' already True otherwise and the If skips it.
                first_error = H05804
            End If
        Else
            H05804.Text = String.Format("{0:#,###,###,##0}", CDec(H05804.Text))
        End If

        H05904.Text = StrConv(H05904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05904.Text = "0"
            If Not have_error Then
                have_error = True
                first_error = H05904
            End If
        Else
            ' After this last block, every checked box holds either its reformatted value or "0".
            ' That is the text Sql_Update_Set_01 and Sql_Update_Set_02 read when the function
            ' returns True.
            H05904.Text = String.Format("{0:#,###,###,##0}", CDec(H05904.Text))
        End If


        'エラーがあればフォーカスを設定し、処理返す
        If have_error Then
            ' Shown once for the whole page, however many fields failed. The field in question is
            ' pointed out only by the focus.
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' Focus is requested on the server and takes effect in the page rendered for this
            ' response.
            first_error.Focus()
            ' Every field has already been reformatted or reset to 0 by now, and returning False
            ' does not undo those changes.
            Return False
        End If

        '================= 正常終了 ===================
        Return True
    End Function

End Class
