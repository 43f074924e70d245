Imports System.Data.SqlClient
Imports LANRITRA.common
Imports LANRITRA.common.MSG

Partial Public Class 基024F3続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' 画面項目の入力チェック
    ''' </summary>
    Private Function Gamen_Check() As Boolean

        ' Normalizes and checks all eighty amount fields on every call, even after one has failed,
        ' so every bad entry is zeroed in the same pass. Returns False when at least one field was
        ' not numeric and True otherwise. Field text is rewritten in both cases.
        Dim _umuError As Boolean = False
        ' Holds the first failing field only. It is assigned together with _umuError, so it is
        ' never Nothing when _umuError is True.
        Dim _errorctl As Web.UI.WebControls.TextBox = Nothing

        ' Full-width digits, commas and minus signs become half-width here, so "１２３" is checked as
        ' "123". This block covers the first month's twenty fields; months 2 to 4 repeat the same
        ' codes with suffix 02, 03 and 04.
        H07101.Text = StrConv(H07101.Text, VbStrConv.Narrow)
        ' An empty or blank field is not numeric, so leaving a field empty raises the message and
        ' resets that field to 0.
        If Not Decimal.TryParse(H07101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' The integer becomes the text "0" on assignment. That zero passes this check on the
            ' next submit, so resubmitting without edits returns True with 0 in the field.
            H07101.Text = 0
            ' Only the first failure in this listing order is recorded. Later failures are still
            ' zeroed but do not change the focus target. The order does not follow the code
            ' numbers (120 comes before 081), so reordering the blocks changes which field gets
            ' focus.
            If Not _umuError Then
                _umuError = True
                _errorctl = H07101
            End If
        Else
            ' Rounds to whole units and inserts group separators: "1234567" becomes "1,234,567"
            ' and "12.6" becomes "13". The trailing 0 placeholder makes a zero value show as "0"
            ' rather than empty. Values longer than the twelve placeholders still show all their
            ' digits. The separated text passes Decimal.TryParse and Decimal.Parse again, so running the
            ' check twice leaves a valid value unchanged.
            H07101.Text = String.Format("{0:###,###,###,##0}", CDec(H07101.Text))
        End If
        H07801.Text = StrConv(H07801.Text, VbStrConv.Narrow)
        ' The parsed number is written into a temporary copy of the 0D literal and then dropped,
        ' so the Else branch parses the narrowed text a second time with CDec to get the value it
        ' formats.
        If Not Decimal.TryParse(H07801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' Sql_Update_Set_01 writes H07801 to 様式24HF03N, and it parses whatever text this check
            ' leaves in the box, so a rejected entry stays at 0 until the user types a new value.
            H07801.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H07801
            End If
        Else
            ' Example: "2.7" passes and is shown as "3", and "0.4" is shown as "0", so no fraction
            ' is left in the box after this step.
            H07801.Text = String.Format("{0:###,###,###,##0}", CDec(H07801.Text))
        End If
        H07901.Text = StrConv(H07901.Text, VbStrConv.Narrow)
        ' NumberStyles.Any accepts a leading sign, so "+300" passes and becomes "300", while
        ' "-300" passes and stays "-300".
        If Not Decimal.TryParse(H07901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07901.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H07901
            End If
        Else
            ' A negative value keeps its sign and gains separators: "-1234" becomes "-1,234".
            H07901.Text = String.Format("{0:###,###,###,##0}", CDec(H07901.Text))
        End If
        ' H08001 ends the first four 様式24HF03N columns of each block; the next four checks (H111
        ' to H120) are fields that Sql_Update_Set_02 writes to 様式24HF032N.
        H08001.Text = StrConv(H08001.Text, VbStrConv.Narrow)
        ' A number too large for Decimal, such as a thirty-digit entry, makes TryParse return
        ' False, so the box is reset to 0 and no exception is raised.
        If Not Decimal.TryParse(H08001.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08001.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08001
            End If
        Else
            H08001.Text = String.Format("{0:###,###,###,##0}", CDec(H08001.Text))
        End If
        ' H11101 is the first field in this listing that goes to 様式24HF032N rather than 様式24HF03N;
        ' the check treats fields of both tables alike.
        H11101.Text = StrConv(H11101.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11101.Text = 0
            If Not _umuError Then
                _umuError = True
                ' Example: if only H11101 and H08101 fail, H11101 gets the focus because its block
                ' runs earlier here, even though 081 is the smaller code.
                _errorctl = H11101
            End If
        Else
            H11101.Text = String.Format("{0:###,###,###,##0}", CDec(H11101.Text))
        End If
        ' Text with letters, such as "12a", fails as a whole; none of its digits are kept, and the
        ' box becomes "0".
        H11801.Text = StrConv(H11801.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11801.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11801
            End If
        Else
            H11801.Text = String.Format("{0:###,###,###,##0}", CDec(H11801.Text))
        End If
        ' Full-width digits and comma in "１，２００" become "1,200" after StrConv, pass as 1200, and
        ' are shown again as "1,200".
        H11901.Text = StrConv(H11901.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11901.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11901
            End If
        Else
            H11901.Text = String.Format("{0:###,###,###,##0}", CDec(H11901.Text))
        End If
        ' H12001 is the last of the four 様式24HF032N fields that sit between H080 and H081 in this
        ' listing.
        H12001.Text = StrConv(H12001.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H12001.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H12001.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H12001
            End If
        Else
            H12001.Text = String.Format("{0:###,###,###,##0}", CDec(H12001.Text))
        End If
        ' Decimal.Parse in Sql_Update_Set_01 reads the text left here: "1,235" gives 1235 in the
        ' UPDATE, with no separator, because Decimal.ToString adds none.
        H08101.Text = StrConv(H08101.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08101.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08101
            End If
        Else
            H08101.Text = String.Format("{0:###,###,###,##0}", CDec(H08101.Text))
        End If
        ' A value typed as "1234.6" is stored back as "1,235", so Sql_Update_Set_01 later sees
        ' 1235 and the fraction never reaches the SQL text.
        H08801.Text = StrConv(H08801.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08801.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08801
            End If
        Else
            H08801.Text = String.Format("{0:###,###,###,##0}", CDec(H08801.Text))
        End If
        ' Neither TryParse nor String.Format is given a format provider, so the group separator
        ' and the decimal mark follow the culture of the request thread.
        H08901.Text = StrConv(H08901.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08901.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08901
            End If
        Else
            H08901.Text = String.Format("{0:###,###,###,##0}", CDec(H08901.Text))
        End If
        ' H09001 is the last 様式24HF03N field of this block; Sql_Update_Set_01 writes eight per
        ' suffix: H071, H078 to H081 and H088 to H090.
        H09001.Text = StrConv(H09001.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09001.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09001.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09001
            End If
        Else
            H09001.Text = String.Format("{0:###,###,###,##0}", CDec(H09001.Text))
        End If
        ' From H09101 on, the remaining eight fields of the block go to 様式24HF032N through
        ' Sql_Update_Set_02; with H111 to H120 that makes twelve of the twenty per suffix.
        H09101.Text = StrConv(H09101.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09101.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09101
            End If
        Else
            H09101.Text = String.Format("{0:###,###,###,##0}", CDec(H09101.Text))
        End If
        ' "1.2.3" and "12-3" both fail, since one decimal mark is allowed and a sign only at
        ' either end, so each becomes "0".
        H09801.Text = StrConv(H09801.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09801.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09801
            End If
        Else
            H09801.Text = String.Format("{0:###,###,###,##0}", CDec(H09801.Text))
        End If
        ' A zero typed as "0.0" or "000" passes and is shown as "0", the same text a rejected
        ' entry receives.
        H09901.Text = StrConv(H09901.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09901.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09901
            End If
        Else
            H09901.Text = String.Format("{0:###,###,###,##0}", CDec(H09901.Text))
        End If
        ' Rounding works on the magnitude and keeps the sign: "-2.7" is shown as "-3".
        H10001.Text = StrConv(H10001.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10001.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10001.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10001
            End If
        Else
            H10001.Text = String.Format("{0:###,###,###,##0}", CDec(H10001.Text))
        End If
        ' Example: if H10101 is blank and H10801 holds "x", both are set to "0" in this one pass,
        ' and the focus stays on whichever failure came first in the whole listing.
        H10101.Text = StrConv(H10101.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10101.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10101
            End If
        Else
            H10101.Text = String.Format("{0:###,###,###,##0}", CDec(H10101.Text))
        End If
        ' The rewrite runs before the result is known, so a user who typed "5000" here sees
        ' "5,000" even when another box fails and nothing is saved.
        H10801.Text = StrConv(H10801.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10801.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10801
            End If
        Else
            H10801.Text = String.Format("{0:###,###,###,##0}", CDec(H10801.Text))
        End If
        ' Group separators are not checked for position: "1,2,3" passes as 123 and is shown as
        ' "123".
        H10901.Text = StrConv(H10901.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10901.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10901
            End If
        Else
            H10901.Text = String.Format("{0:###,###,###,##0}", CDec(H10901.Text))
        End If
        ' H11001 ends the suffix 01 block; the next block starts again at H07102 with the same
        ' twenty codes in the same order.
        H11001.Text = StrConv(H11001.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11001.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11001.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11001
            End If
        Else
            H11001.Text = String.Format("{0:###,###,###,##0}", CDec(H11001.Text))
        End If

        '2月
        H07102.Text = StrConv(H07102.Text, VbStrConv.Narrow)
        ' Same steps as the first month; only the field suffix differs.
        If Not Decimal.TryParse(H07102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07102.Text = 0
            ' _umuError is never set back to False within the call, so one failure in any block
            ' makes the function return False regardless of the blocks after it.
            If Not _umuError Then
                _umuError = True
                _errorctl = H07102
            End If
        Else
            H07102.Text = String.Format("{0:###,###,###,##0}", CDec(H07102.Text))
        End If
        ' H07802 is written to 様式24HF03N by Sql_Update_Set_01; full-width "７８０" is narrowed to
        ' "780", passes, and is kept as "780".
        H07802.Text = StrConv(H07802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07802.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H07802
            End If
        Else
            H07802.Text = String.Format("{0:###,###,###,##0}", CDec(H07802.Text))
        End If
        ' ASCII padding is removed along with the reformatting: "  42" passes and is stored back
        ' as "42".
        H07902.Text = StrConv(H07902.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07902.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H07902
            End If
        Else
            H07902.Text = String.Format("{0:###,###,###,##0}", CDec(H07902.Text))
        End If
        ' Rounding can add a digit and a separator: "99.9" becomes "100", and "999.9" becomes
        ' "1,000".
        H08002.Text = StrConv(H08002.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08002.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08002.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08002
            End If
        Else
            H08002.Text = String.Format("{0:###,###,###,##0}", CDec(H08002.Text))
        End If
        ' H11102 is saved through Sql_Update_Set_02, whose UPDATE on 様式24HF032N is matched against
        ' gupdchk(2) rather than gupdchk(1).
        H11102.Text = StrConv(H11102.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11102.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11102
            End If
        Else
            H11102.Text = String.Format("{0:###,###,###,##0}", CDec(H11102.Text))
        End If
        ' Under a culture whose group separator is a comma, "3,5" is read as 35 and shown as "35",
        ' so a comma meant as a decimal mark changes the magnitude.
        H11802.Text = StrConv(H11802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11802.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11802
            End If
        Else
            H11802.Text = String.Format("{0:###,###,###,##0}", CDec(H11802.Text))
        End If
        ' The check has no sign rule: "-50" passes and keeps its negative value.
        H11902.Text = StrConv(H11902.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11902.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11902
            End If
        Else
            H11902.Text = String.Format("{0:###,###,###,##0}", CDec(H11902.Text))
        End If
        ' H12002 is the last of the four 様式24HF032N fields placed before the H081 group of the
        ' suffix 02 block.
        H12002.Text = StrConv(H12002.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H12002.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H12002.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H12002
            End If
        Else
            H12002.Text = String.Format("{0:###,###,###,##0}", CDec(H12002.Text))
        End If
        ' When this box is the only failure, the visible signs are the alert, the cursor placed
        ' here and the text "0".
        H08102.Text = StrConv(H08102.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08102.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08102
            End If
        Else
            H08102.Text = String.Format("{0:###,###,###,##0}", CDec(H08102.Text))
        End If
        ' A blank box meant as zero counts as a failure, so any submit with a blank amount box
        ' among the eighty returns False.
        H08802.Text = StrConv(H08802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08802.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08802
            End If
        Else
            H08802.Text = String.Format("{0:###,###,###,##0}", CDec(H08802.Text))
        End If
        ' Full-width letters are narrowed too: "１２Ａ" becomes "12A", still fails, and the box ends
        ' as "0".
        H08902.Text = StrConv(H08902.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08902.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08902
            End If
        Else
            H08902.Text = String.Format("{0:###,###,###,##0}", CDec(H08902.Text))
        End If
        ' H09002 is the last field of this block that Sql_Update_Set_01 writes; every later field
        ' in the block is written by Sql_Update_Set_02.
        H09002.Text = StrConv(H09002.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09002.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09002.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09002
            End If
        Else
            H09002.Text = String.Format("{0:###,###,###,##0}", CDec(H09002.Text))
        End If
        ' Example: "１０，０００．４" narrows to "10,000.4", passes, and is shown as "10,000".
        H09102.Text = StrConv(H09102.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09102.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09102
            End If
        Else
            H09102.Text = String.Format("{0:###,###,###,##0}", CDec(H09102.Text))
        End If
        ' The box text is replaced even when the value is unchanged: "0012" becomes "12", since
        ' only the formatted number is written back.
        H09802.Text = StrConv(H09802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09802.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09802
            End If
        Else
            H09802.Text = String.Format("{0:###,###,###,##0}", CDec(H09802.Text))
        End If
        ' An entry holding only a sign, such as "-", has no digits, fails, and is reset to "0".
        H09902.Text = StrConv(H09902.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09902.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09902
            End If
        Else
            H09902.Text = String.Format("{0:###,###,###,##0}", CDec(H09902.Text))
        End If
        ' 登録ボタン_Click saves nothing unless this function returns True, so a failure in a
        ' 様式24HF032N field like H10002 also stops the 様式24HF03N update.
        H10002.Text = StrConv(H10002.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10002.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10002.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10002
            End If
        Else
            H10002.Text = String.Format("{0:###,###,###,##0}", CDec(H10002.Text))
        End If
        ' This box gets the focus only if no field before it in the listing failed; a bad H07102,
        ' for example, keeps the focus on H07102.
        H10102.Text = StrConv(H10102.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10102.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10102
            End If
        Else
            H10102.Text = String.Format("{0:###,###,###,##0}", CDec(H10102.Text))
        End If
        ' H10802 is one of the twelve suffix 02 fields saved by Sql_Update_Set_02; the other eight
        ' in this block go through Sql_Update_Set_01.
        H10802.Text = StrConv(H10802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10802.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10802
            End If
        Else
            H10802.Text = String.Format("{0:###,###,###,##0}", CDec(H10802.Text))
        End If
        ' Every box is checked in full whatever the order, so moving a block changes only which
        ' field gets the focus, not the return value.
        H10902.Text = StrConv(H10902.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10902.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10902
            End If
        Else
            H10902.Text = String.Format("{0:###,###,###,##0}", CDec(H10902.Text))
        End If
        ' H11002 ends the suffix 02 block; the suffix 03 block that follows repeats the same
        ' twenty codes.
        H11002.Text = StrConv(H11002.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11002.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11002.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11002
            End If
        Else
            H11002.Text = String.Format("{0:###,###,###,##0}", CDec(H11002.Text))
        End If

        '3月
        H07103.Text = StrConv(H07103.Text, VbStrConv.Narrow)
        ' An empty H07103 becomes "0" and takes the focus only if nothing in the suffix 01 and 02
        ' blocks failed.
        If Not Decimal.TryParse(H07103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07103.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H07103
            End If
        Else
            H07103.Text = String.Format("{0:###,###,###,##0}", CDec(H07103.Text))
        End If
        ' Spaces and a separator together are accepted: " 1,000 " passes and is shown as "1,000".
        H07803.Text = StrConv(H07803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07803.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H07803
            End If
        Else
            H07803.Text = String.Format("{0:###,###,###,##0}", CDec(H07803.Text))
        End If
        ' Example for this field: "3.2" passes and is shown as "3".
        H07903.Text = StrConv(H07903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07903.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H07903
            End If
        Else
            H07903.Text = String.Format("{0:###,###,###,##0}", CDec(H07903.Text))
        End If
        ' H08003 is saved to 様式24HF03N; with the other suffix 03 boxes it forms the third set of
        ' eight columns that Sql_Update_Set_01 writes.
        H08003.Text = StrConv(H08003.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08003.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08003.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08003
            End If
        Else
            H08003.Text = String.Format("{0:###,###,###,##0}", CDec(H08003.Text))
        End If
        ' A space inside the number makes it fail: "12 34" becomes "0", because white space is
        ' allowed only before and after the digits.
        H11103.Text = StrConv(H11103.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11103.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11103
            End If
        Else
            H11103.Text = String.Format("{0:###,###,###,##0}", CDec(H11103.Text))
        End If
        ' H11803 goes to 様式24HF032N through Sql_Update_Set_02, which also writes 入力フラグ; that flag
        ' is not examined by this function.
        H11803.Text = StrConv(H11803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11803.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11803
            End If
        Else
            H11803.Text = String.Format("{0:###,###,###,##0}", CDec(H11803.Text))
        End If
        ' A tab or line break pasted around the number counts as white space, so "500" followed by
        ' a newline passes and is shown as "500".
        H11903.Text = StrConv(H11903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11903.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11903
            End If
        Else
            H11903.Text = String.Format("{0:###,###,###,##0}", CDec(H11903.Text))
        End If
        ' A very small fraction such as "0.0001" passes and is shown as "0".
        H12003.Text = StrConv(H12003.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H12003.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H12003.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H12003
            End If
        Else
            H12003.Text = String.Format("{0:###,###,###,##0}", CDec(H12003.Text))
        End If
        ' When this box fails, the text the user typed is lost; the "0" written here replaces it
        ' before the page is sent back.
        H08103.Text = StrConv(H08103.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08103.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08103
            End If
        Else
            H08103.Text = String.Format("{0:###,###,###,##0}", CDec(H08103.Text))
        End If
        ' Example: "３，４５６．７８" narrows to "3,456.78", passes, and is shown as "3,457".
        H08803.Text = StrConv(H08803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08803.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08803
            End If
        Else
            H08803.Text = String.Format("{0:###,###,###,##0}", CDec(H08803.Text))
        End If
        ' A full-width minus sign is narrowed first, so "－８０" becomes "-80", passes, and is kept
        ' as "-80".
        H08903.Text = StrConv(H08903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08903.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08903
            End If
        Else
            H08903.Text = String.Format("{0:###,###,###,##0}", CDec(H08903.Text))
        End If
        ' H09003 is the last 様式24HF03N field of the suffix 03 block; the rest of the block goes to
        ' 様式24HF032N.
        H09003.Text = StrConv(H09003.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09003.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09003.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09003
            End If
        Else
            H09003.Text = String.Format("{0:###,###,###,##0}", CDec(H09003.Text))
        End If
        ' If this is the only bad box, the function returns False after writing "0" here and
        ' reformatting all seventy-nine other boxes.
        H09103.Text = StrConv(H09103.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09103.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09103
            End If
        Else
            H09103.Text = String.Format("{0:###,###,###,##0}", CDec(H09103.Text))
        End If
        ' A valid grouped value is rebuilt with the same groups: "1,000,000" passes and keeps
        ' exactly that text.
        H09803.Text = StrConv(H09803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09803.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09803
            End If
        Else
            H09803.Text = String.Format("{0:###,###,###,##0}", CDec(H09803.Text))
        End If
        ' A trailing decimal point is accepted: "45." passes and is shown as "45".
        H09903.Text = StrConv(H09903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09903.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09903
            End If
        Else
            H09903.Text = String.Format("{0:###,###,###,##0}", CDec(H09903.Text))
        End If
        ' A leading decimal point is accepted too: ".8" passes as 0.8 and is rounded to "1".
        H10003.Text = StrConv(H10003.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10003.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10003.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10003
            End If
        Else
            H10003.Text = String.Format("{0:###,###,###,##0}", CDec(H10003.Text))
        End If
        ' A box holding only zeros and separators, such as "0,000", passes and is shown as "0".
        H10103.Text = StrConv(H10103.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10103.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10103
            End If
        Else
            H10103.Text = String.Format("{0:###,###,###,##0}", CDec(H10103.Text))
        End If
        ' H10803 is tested only for being a number; this function applies no range or sum rule to
        ' any field.
        H10803.Text = StrConv(H10803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10803.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10803
            End If
        Else
            H10803.Text = String.Format("{0:###,###,###,##0}", CDec(H10803.Text))
        End If
        ' _errorctl is set once per call, so a failure here takes the focus only when every box
        ' before it, from H07101 on, passed.
        H10903.Text = StrConv(H10903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10903.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10903
            End If
        Else
            H10903.Text = String.Format("{0:###,###,###,##0}", CDec(H10903.Text))
        End If
        ' H11003 ends the suffix 03 block; the suffix 04 block below is the last group checked.
        H11003.Text = StrConv(H11003.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11003.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11003.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11003
            End If
        Else
            H11003.Text = String.Format("{0:###,###,###,##0}", CDec(H11003.Text))
        End If

        '4月
        H07104.Text = StrConv(H07104.Text, VbStrConv.Narrow)
        ' A failure in the suffix 04 block can take the focus only if all sixty boxes of the first
        ' three blocks passed.
        If Not Decimal.TryParse(H07104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07104.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H07104
            End If
        Else
            H07104.Text = String.Format("{0:###,###,###,##0}", CDec(H07104.Text))
        End If
        ' Example: "１２３，４５６" narrows to "123,456", passes, and is shown as "123,456".
        H07804.Text = StrConv(H07804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07804.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H07804
            End If
        Else
            H07804.Text = String.Format("{0:###,###,###,##0}", CDec(H07804.Text))
        End If
        ' Under a comma group separator, "5,00" is read as 500 and shown as "500", so a misplaced
        ' comma changes the amount.
        H07904.Text = StrConv(H07904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H07904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07904.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H07904
            End If
        Else
            H07904.Text = String.Format("{0:###,###,###,##0}", CDec(H07904.Text))
        End If
        ' Sql_Update_Set_01 writes H08004 next to H01004, the text column of this suffix, which
        ' this function does not touch.
        H08004.Text = StrConv(H08004.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08004.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08004.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08004
            End If
        Else
            H08004.Text = String.Format("{0:###,###,###,##0}", CDec(H08004.Text))
        End If
        ' Negative fractions round by magnitude here as well: "-12.6" is shown as "-13".
        H11104.Text = StrConv(H11104.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11104.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11104
            End If
        Else
            H11104.Text = String.Format("{0:###,###,###,##0}", CDec(H11104.Text))
        End If
        ' Leading zeros and a fraction together: "07.9" passes and is shown as "8".
        H11804.Text = StrConv(H11804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11804.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11804
            End If
        Else
            H11804.Text = String.Format("{0:###,###,###,##0}", CDec(H11804.Text))
        End If
        ' A sign and spaces together are accepted: " +75 " passes and is shown as "75".
        H11904.Text = StrConv(H11904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11904.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11904
            End If
        Else
            H11904.Text = String.Format("{0:###,###,###,##0}", CDec(H11904.Text))
        End If
        ' H12004 is the last of the four 様式24HF032N fields that come before the H081 group in the
        ' final block.
        H12004.Text = StrConv(H12004.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H12004.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H12004.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H12004
            End If
        Else
            H12004.Text = String.Format("{0:###,###,###,##0}", CDec(H12004.Text))
        End If
        ' When H08104 holds "abc", it is set to "0" here; an UPDATE can carry that 0 only after a
        ' later submit in which every box passes.
        H08104.Text = StrConv(H08104.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08104.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08104
            End If
        Else
            H08104.Text = String.Format("{0:###,###,###,##0}", CDec(H08104.Text))
        End If
        ' Large values keep every group: "100000000000" is shown as "100,000,000,000".
        H08804.Text = StrConv(H08804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08804.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08804
            End If
        Else
            H08804.Text = String.Format("{0:###,###,###,##0}", CDec(H08804.Text))
        End If
        ' A single wrong character fails the whole entry: "1O0", typed with a letter O, becomes
        ' "0".
        H08904.Text = StrConv(H08904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H08904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08904.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H08904
            End If
        Else
            H08904.Text = String.Format("{0:###,###,###,##0}", CDec(H08904.Text))
        End If
        ' H09004 is the last 様式24HF03N field checked; only 様式24HF032N fields remain after it.
        H09004.Text = StrConv(H09004.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09004.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09004.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09004
            End If
        Else
            H09004.Text = String.Format("{0:###,###,###,##0}", CDec(H09004.Text))
        End If
        ' Example: "2,500.75" passes and is shown as "2,501".
        H09104.Text = StrConv(H09104.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09104.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09104
            End If
        Else
            H09104.Text = String.Format("{0:###,###,###,##0}", CDec(H09104.Text))
        End If
        ' A blank H09804 becomes "0" and gets the focus only when none of the seventy-one boxes
        ' before it failed.
        H09804.Text = StrConv(H09804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09804.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09804
            End If
        Else
            H09804.Text = String.Format("{0:###,###,###,##0}", CDec(H09804.Text))
        End If
        ' A fraction below one half is dropped: ".49" passes and is shown as "0".
        H09904.Text = StrConv(H09904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H09904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09904.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H09904
            End If
        Else
            H09904.Text = String.Format("{0:###,###,###,##0}", CDec(H09904.Text))
        End If
        ' The order in this block matches blocks 01 to 03, so the same codes win the focus in
        ' every suffix.
        H10004.Text = StrConv(H10004.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10004.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10004.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10004
            End If
        Else
            H10004.Text = String.Format("{0:###,###,###,##0}", CDec(H10004.Text))
        End If
        ' Example: full-width "８８８" is narrowed to "888", passes, and is kept as "888".
        H10104.Text = StrConv(H10104.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10104.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10104
            End If
        Else
            H10104.Text = String.Format("{0:###,###,###,##0}", CDec(H10104.Text))
        End If
        ' H10804 is written by Sql_Update_Set_02 to the 様式24HF032N row that has the same year,
        ' prefecture and insurer key as the 様式24HF03N row.
        H10804.Text = StrConv(H10804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10804.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10804
            End If
        Else
            H10804.Text = String.Format("{0:###,###,###,##0}", CDec(H10804.Text))
        End If
        ' A mix of digits and a letter, such as "10,5a", fails as a whole and is reset to "0".
        H10904.Text = StrConv(H10904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H10904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H10904.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H10904
            End If
        Else
            H10904.Text = String.Format("{0:###,###,###,##0}", CDec(H10904.Text))
        End If
        ' H11004 is the eightieth and last box checked; after it, _umuError and _errorctl hold the
        ' values that decide the result below.
        H11004.Text = StrConv(H11004.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H11004.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11004.Text = 0
            If Not _umuError Then
                _umuError = True
                _errorctl = H11004
            End If
        Else
            H11004.Text = String.Format("{0:###,###,###,##0}", CDec(H11004.Text))
        End If


        ' The message and focus are handled once, after all fields. The user sees a single dialog
        ' however many fields failed.
        If _umuError Then
            ' The message names no field, so the focus on _errorctl is the only pointer to which
            ' entry failed.
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' Focus on a server TextBox asks the page to place the cursor in that box when the
            ' response loads in the browser, so the user lands on the first failing field.
            _errorctl.Focus()
            ' The zeroed and reformatted values stay in the text boxes when the page renders back.
            Return False
        End If

        ' Reached only when every field was numeric. Each field now holds separator-formatted
        ' text, so code that reads these fields later must parse the separators out.
        Return True

    End Function

End Class
