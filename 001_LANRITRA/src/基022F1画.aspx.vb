Imports System.Data.SqlClient
Imports System.Math

Partial Public Class 基022F1画
    Inherits System.Web.UI.Page

    '***************************************
    '　　　　　 画面関数
    '***************************************

    Private Function Gamen_Check() As Boolean
        ' Checks every amount field on the page and normalises it in place. There are 27 item
        ' codes, each in four sets (suffixes 01 to 04), so 108 fields in all. Each field is
        ' narrowed to half-width and tested with Decimal.TryParse. A numeric field is rewritten in its
        ' display format; a failing one is reset to "0". Returns False if any field failed, after
        ' warning the user and focusing the first failing field.
        Dim ret As Boolean
        ' Starts False and is only ever set to True, never back. One invalid field is enough to
        ' make the whole check fail.
        Dim err_flg As Boolean = False
        ' Stays Nothing until the first failure and is only ever assigned alongside err_flg. Its
        ' type is TextBox, so only a text box can receive focus.
        Dim err_ctrl As TextBox = Nothing

        '-----------------------------------------------------------
        '【半角変換】
        '-----------------------------------------------------------
        '売上高 01-30-1-02 機関内合計（01-30-1-①）
        H01301.Text = StrConv(H01301.Text, VbStrConv.Narrow)
        ' The test runs on the text just narrowed to half-width, so the test and Decimal.Parse
        ' below both see the converted characters. The narrowed text is written back to the field
        ' before the test, so the conversion stays even when the value then fails and is replaced.
        If Decimal.TryParse(H01301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' Assigning the integer 0 to Text stores the string "0". The text the user typed is
            ' thrown away, not kept for correction, and the field shows 0 when it gets focus.
            ' Decimal.TryParse is False for an empty string, so a blank field is also reset to "0" and
            ' counts as an error.
            H01301.Text = 0
            ' Only the first failing field is recorded here. Later failures find err_flg already
            ' True and leave err_ctrl alone. Checking still carries on to the end, so every field
            ' is narrowed and rewritten, not just the ones before the first error.
            If err_flg = False Then
                ' From here on, later failures skip this block, so the recorded control does not
                ' change.
                err_flg = True
                ' This records the control, not its value. The value has already been replaced by
                ' "0" above.
                err_ctrl = H01301
            End If
        Else
            ' The custom pattern has no decimal part, so the value is rounded to a whole number
            ' and grouped in threes. For example, 1234567.6 becomes "1,234,568", 0 stays "0"
            ' because of the "0" at the end, and -1234 becomes "-1,234". String.Format is given no
            ' provider, so the separator comes from the current culture.
            H01301.Text = String.Format("{0:#,###,###,##0}", CDec(H01301.Text))
        End If
        '売上高 01-40-1-02 機関内合計（01-40-1-①）
        H01401.Text = StrConv(H01401.Text, VbStrConv.Narrow)
        ' Second of the 108 checks. It takes the focus only when 01-30 of the first set passed. A
        ' full-width entry such as "２５０００" has already been narrowed to "25000" on the line above,
        ' so it passes here and the Else branch rewrites it as "25,000".
        If Decimal.TryParse(H01401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' The Integer 0 is turned into the text "0" by VB's implicit conversion. The number
            ' TryParse may have produced is not used on this path, and the characters the user
            ' typed are overwritten in the same step.
            H01401.Text = 0
            If err_flg = False Then
                err_flg = True
                ' If 01-30 passed and this field failed, H01401 is the control focused at the end,
                ' even when many later fields also failed. The reference kept here is the control
                ' itself, so Focus needs no lookup by name.
                err_ctrl = H01401
            End If
        Else
            ' CDec parses the text a second time because TryParse wrote its number into a
            ' temporary copy of the literal 0D, and that copy is lost. Both parses read the same
            ' narrowed text under the current culture. String.Format, with no provider, writes
            ' that culture's group separator, which TryParse accepts again on the next check.
            H01401.Text = String.Format("{0:#,###,###,##0}", CDec(H01401.Text))
        End If
        '売上高 01-50-1-02 機関内合計（01-50-1-①）
        H01501.Text = StrConv(H01501.Text, VbStrConv.Narrow)
        ' Third field checked. NumberStyles.Any lets TryParse accept thousands separators. A value
        ' this method already wrote as "1,234,568" therefore parses again as 1234568 on a later
        ' check and is written back unchanged instead of being reset.
        If Decimal.TryParse(H01501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01501.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01501
            End If
        Else
            ' The pattern has ten digit places, but grouping is not limited to them, so
            ' 12345678901 becomes "12,345,678,901". The comma between placeholders only turns
            ' grouping on; the number of "#" signs sets no maximum.
            H01501.Text = String.Format("{0:#,###,###,##0}", CDec(H01501.Text))
        End If
        '売上高 01-10-1-02 機関内合計（01-10-1-①）
        H01101.Text = StrConv(H01101.Text, VbStrConv.Narrow)
        ' 01-10 and 01-20 are checked after 01-50, not in item-code order. The order of the checks
        ' in this method, not the item numbers, decides which field receives focus when several
        ' are wrong.
        If Decimal.TryParse(H01101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' 01-10 is the fourth field checked, although it has the lowest item number in its
            ' set. The reset to "0" comes before the err_flg test, so this field is reset on every
            ' failure, not only when it is the first one.
            H01101.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01101
            End If
        Else
            H01101.Text = String.Format("{0:#,###,###,##0}", CDec(H01101.Text))
        End If
        '売上高 01-20-1-02 機関内合計（01-20-1-①）
        H01201.Text = StrConv(H01201.Text, VbStrConv.Narrow)
        ' Fifth field. Decimal.TryParse returns False when the digits exceed the Decimal range. An
        ' overlong run of digits is therefore handled like letters: the field becomes "0" and the
        ' check fails, with no overflow exception raised.
        If Decimal.TryParse(H01201.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01201.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01201
            End If
        Else
            ' A negative entry keeps its sign and loses its fraction. "-4500.2" parses as -4500.2
            ' and is written as "-4,500". A full-width minus "－" is narrowed to "-" first, so it
            ' is read the same way.
            H01201.Text = String.Format("{0:#,###,###,##0}", CDec(H01201.Text))
        End If
        '売上高 01-70-1-02 機関内合計（01-70-1-①）
        H01701.Text = StrConv(H01701.Text, VbStrConv.Narrow)
        ' Sixth field. A decimal part is not an error: "99.9" passes TryParse, and only the
        ' whole-number pattern in the Else branch rounds it, to "100". Nothing in this method
        ' rejects fractions or negative amounts.
        If Decimal.TryParse(H01701.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01701.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01701
            End If
        Else
            H01701.Text = String.Format("{0:#,###,###,##0}", CDec(H01701.Text))
        End If
        '売上高 01-80-1-02 機関内合計（01-80-1-①）
        H01801.Text = StrConv(H01801.Text, VbStrConv.Narrow)
        ' Seventh field. A full-width space narrows to an ordinary space. With no digits left,
        ' TryParse fails, so a field holding only spaces is reset to "0" and reported just like an
        ' empty one.
        If Decimal.TryParse(H01801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01801.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01801
            End If
        Else
            H01801.Text = String.Format("{0:#,###,###,##0}", CDec(H01801.Text))
        End If
        '売上高 01-90-1-02 機関内合計（01-90-1-①）
        H01901.Text = StrConv(H01901.Text, VbStrConv.Narrow)
        ' Eighth field and the last of the 01 items in this set. If 01-30 through 01-80 all passed
        ' and this one fails, H01901 takes the focus even when the 02 items below are also wrong.
        If Decimal.TryParse(H01901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01901.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01901
            End If
        Else
            H01901.Text = String.Format("{0:#,###,###,##0}", CDec(H01901.Text))
        End If
        '売上高 02-30-1-02 機関内合計（02-30-1-①）
        H02301.Text = StrConv(H02301.Text, VbStrConv.Narrow)
        ' 02-30 is ninth. An entry such as "12a" fails as a whole. No characters are stripped out,
        ' so the digits the user typed are lost along with the letter and the field shows "0".
        If Decimal.TryParse(H02301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02301.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H02301
            End If
        Else
            ' Example: "３，０００" narrows to "3,000" with an ordinary comma. TryParse accepts the
            ' comma as a thousands separator, and 3000 is written back as "3,000".
            H02301.Text = String.Format("{0:#,###,###,##0}", CDec(H02301.Text))
        End If
        '売上高 02-40-1-02 機関内合計（02-40-1-①）
        H02401.Text = StrConv(H02401.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02401.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H02401
            End If
        Else
            ' After a pass, the box holds the formatted string, not what was typed. A user who
            ' entered "0500" sees "500", because leading zeros have no place in the pattern beyond
            ' its final "0".
            H02401.Text = String.Format("{0:#,###,###,##0}", CDec(H02401.Text))
        End If
        '売上高 02-50-1-02 機関内合計（02-50-1-①）
        H02501.Text = StrConv(H02501.Text, VbStrConv.Narrow)
        ' Eleventh field. A valid zero is written as "0" by the trailing "0" placeholder, and a
        ' failed entry is also reset to "0". After the check the two look identical; only the
        ' warning and the focus show that a reset happened.
        If Decimal.TryParse(H02501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02501.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H02501
            End If
        Else
            H02501.Text = String.Format("{0:#,###,###,##0}", CDec(H02501.Text))
        End If
        '売上高 09-30-1-02 機関内合計（09-30-1-①）
        H09301.Text = StrConv(H09301.Text, VbStrConv.Narrow)
        ' 09-30 is twelfth in the first set and comes before all of the 05 items. If it and a 05
        ' field both fail, H09301 gets the focus.
        If Decimal.TryParse(H09301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09301.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H09301
            End If
        Else
            H09301.Text = String.Format("{0:#,###,###,##0}", CDec(H09301.Text))
        End If
        '売上高 09-40-1-02 機関内合計（09-40-1-①）
        H09401.Text = StrConv(H09401.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09401.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H09401
            End If
        Else
            ' Example: "１２３４５６７" narrows to "1234567" and is written back as "1,234,567". The
            ' full-width digits the user typed do not survive a successful check.
            H09401.Text = String.Format("{0:#,###,###,##0}", CDec(H09401.Text))
        End If
        '売上高 09-50-1-02 機関内合計（09-50-1-①）
        H09501.Text = StrConv(H09501.Text, VbStrConv.Narrow)
        ' Fourteenth field, the last of the 09 items. A failure here outranks every failure from
        ' 05-30 onward in this set, and every failure in sets two to four.
        If Decimal.TryParse(H09501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09501.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H09501
            End If
        Else
            H09501.Text = String.Format("{0:#,###,###,##0}", CDec(H09501.Text))
        End If
        '売上高 05-30-1-02 機関内合計（05-30-1-①）
        H05301.Text = StrConv(H05301.Text, VbStrConv.Narrow)
        ' In each set the 09 items come before the 05 items. 04-10 sits between 05-50 and 06-30,
        ' and 05-70 to 05-90 follow the 06 items. Moving a block changes which bad field is
        ' reported first.
        If Decimal.TryParse(H05301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' Fifteenth field. The reset happens first. err_ctrl is set only if none of the
            ' fourteen fields checked before this one failed.
            H05301.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05301
            End If
        Else
            H05301.Text = String.Format("{0:#,###,###,##0}", CDec(H05301.Text))
        End If
        '売上高 05-40-1-02 機関内合計（05-40-1-①）
        H05401.Text = StrConv(H05401.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05401.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05401
            End If
        Else
            H05401.Text = String.Format("{0:#,###,###,##0}", CDec(H05401.Text))
        End If
        '売上高 05-50-1-02 機関内合計（05-50-1-①）
        H05501.Text = StrConv(H05501.Text, VbStrConv.Narrow)
        ' Seventeenth field, the last one before 04-10. It uses the grouped pattern, so 1500 typed
        ' here ends as "1,500", while the same value in 04-10 ends as "1500".
        If Decimal.TryParse(H05501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05501.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05501
            End If
        Else
            H05501.Text = String.Format("{0:#,###,###,##0}", CDec(H05501.Text))
        End If
        '売上高 04-10-1-02 機関内合計（04-10-1-①）
        H04101.Text = StrConv(H04101.Text, VbStrConv.Narrow)
        ' The check for 04-10 is the same as for the others. Only the format on success differs.
        If Decimal.TryParse(H04101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' For 04-10 the reset value "0" is also exactly what the "0" pattern writes for a
            ' valid zero. A failed entry and a typed zero cannot be told apart on screen
            ' afterwards.
            H04101.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H04101
            End If
        Else
            ' The 04-10 item is the one kind formatted with "0" instead of the grouped pattern. It
            ' is rounded to a whole number with no thousands separators, so 1234.6 becomes "1235"
            ' and 12345 stays "12345". Its error handling is the same as for every other field.
            H04101.Text = String.Format("{0:0}", CDec(H04101.Text))
        End If
        '売上高 06-30-1-02 機関内合計（06-30-1-①）
        H06301.Text = StrConv(H06301.Text, VbStrConv.Narrow)
        ' 06-30 is nineteenth, directly after 04-10, and goes back to the grouped pattern. An
        ' error in 04-10 of this set still wins the focus over an error here.
        If Decimal.TryParse(H06301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06301.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H06301
            End If
        Else
            H06301.Text = String.Format("{0:#,###,###,##0}", CDec(H06301.Text))
        End If
        '売上高 06-40-1-02 機関内合計（06-40-1-①）
        H06401.Text = StrConv(H06401.Text, VbStrConv.Narrow)
        ' Twentieth field. A bad value here is focused only if all nineteen fields before it
        ' passed, including the 04-10 field with its own format.
        If Decimal.TryParse(H06401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06401.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H06401
            End If
        Else
            H06401.Text = String.Format("{0:#,###,###,##0}", CDec(H06401.Text))
        End If
        '売上高 06-50-1-02 機関内合計（06-50-1-①）
        H06501.Text = StrConv(H06501.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06501.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H06501
            End If
        Else
            H06501.Text = String.Format("{0:#,###,###,##0}", CDec(H06501.Text))
        End If
        '売上高 05-70-1-02 機関内合計（05-70-1-①）
        H05701.Text = StrConv(H05701.Text, VbStrConv.Narrow)
        ' Twenty-second field. It competes for focus only with fields that come after it: 05-80,
        ' 05-90, the three 11 items, and everything in sets two to four.
        If Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05701.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05701
            End If
        Else
            H05701.Text = String.Format("{0:#,###,###,##0}", CDec(H05701.Text))
        End If
        '売上高 05-80-1-02 機関内合計（05-80-1-①）
        H05801.Text = StrConv(H05801.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05801.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05801
            End If
        Else
            H05801.Text = String.Format("{0:#,###,###,##0}", CDec(H05801.Text))
        End If
        '売上高 05-90-1-02 機関内合計（05-90-1-①）
        H05901.Text = StrConv(H05901.Text, VbStrConv.Narrow)
        ' Twenty-fourth field, the last 05 item checked in this set. Example: "７５０．５" narrows to
        ' "750.5", passes, and the Else branch rounds it to a whole number in the grouped pattern.
        If Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05901.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05901
            End If
        Else
            H05901.Text = String.Format("{0:#,###,###,##0}", CDec(H05901.Text))
        End If
        '売上高 11-30-1-02 機関内合計（11-30-1-①）
        H11301.Text = StrConv(H11301.Text, VbStrConv.Narrow)
        ' 11-30 is the twenty-fifth field. The three 11 items close every set, so they have the
        ' lowest focus priority within each set.
        If Decimal.TryParse(H11301.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11301.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H11301
            End If
        Else
            H11301.Text = String.Format("{0:#,###,###,##0}", CDec(H11301.Text))
        End If
        '売上高 11-40-1-02 機関内合計（11-40-1-①）
        H11401.Text = StrConv(H11401.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11401.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11401.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H11401
            End If
        Else
            H11401.Text = String.Format("{0:#,###,###,##0}", CDec(H11401.Text))
        End If
        '売上高 11-50-1-02 機関内合計（11-50-1-①）
        H11501.Text = StrConv(H11501.Text, VbStrConv.Narrow)
        ' Twenty-seventh and last field of the first set. If it is the only failure in set one, it
        ' still outranks every failure in sets two to four, because those are checked after it.
        If Decimal.TryParse(H11501.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11501.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H11501
            End If
        Else
            H11501.Text = String.Format("{0:#,###,###,##0}", CDec(H11501.Text))
        End If
        '売上高 01-30-1-03 機関内合計（01-30-1-②）
        H01302.Text = StrConv(H01302.Text, VbStrConv.Narrow)
        ' The second set repeats the same 27 item codes in the same order as the first. A failure
        ' in an earlier set always wins the focus over any failure in this one.
        If Decimal.TryParse(H01302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' H01302 is the twenty-eighth field checked. It receives the focus only if all 27
            ' fields of the first set passed. Like every field, it is reset here whether or not it
            ' ends up focused.
            H01302.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01302
            End If
        Else
            H01302.Text = String.Format("{0:#,###,###,##0}", CDec(H01302.Text))
        End If
        '売上高 01-40-1-03 機関内合計（01-40-1-②）
        H01402.Text = StrConv(H01402.Text, VbStrConv.Narrow)
        ' Twenty-ninth field. The same text typed into H01401 and H01402 gives the same result,
        ' because the two blocks differ only in which control they read and write.
        If Decimal.TryParse(H01402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01402.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01402
            End If
        Else
            H01402.Text = String.Format("{0:#,###,###,##0}", CDec(H01402.Text))
        End If
        '売上高 01-50-1-03 機関内合計（01-50-1-②）
        H01502.Text = StrConv(H01502.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01502.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01502
            End If
        Else
            H01502.Text = String.Format("{0:#,###,###,##0}", CDec(H01502.Text))
        End If
        '売上高 01-10-1-03 機関内合計（01-10-1-②）
        H01102.Text = StrConv(H01102.Text, VbStrConv.Narrow)
        ' Thirty-first field, 01-10 of set two. Like its set-one counterpart, it is checked after
        ' 01-50 and before 01-20.
        If Decimal.TryParse(H01102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01102.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01102
            End If
        Else
            H01102.Text = String.Format("{0:#,###,###,##0}", CDec(H01102.Text))
        End If
        '売上高 01-20-1-03 機関内合計（01-20-1-②）
        H01202.Text = StrConv(H01202.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01202.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01202.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01202
            End If
        Else
            H01202.Text = String.Format("{0:#,###,###,##0}", CDec(H01202.Text))
        End If
        '売上高 01-70-1-03 機関内合計（01-70-1-②）
        H01702.Text = StrConv(H01702.Text, VbStrConv.Narrow)
        ' Thirty-third field. Example: a blank box fails TryParse, is reset to "0", and the page
        ' then shows the warning. A second submission of that "0" passes, because "0" parses as
        ' zero.
        If Decimal.TryParse(H01702.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01702.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01702
            End If
        Else
            H01702.Text = String.Format("{0:#,###,###,##0}", CDec(H01702.Text))
        End If
        '売上高 01-80-1-03 機関内合計（01-80-1-②）
        H01802.Text = StrConv(H01802.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01802.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01802
            End If
        Else
            H01802.Text = String.Format("{0:#,###,###,##0}", CDec(H01802.Text))
        End If
        '売上高 01-90-1-03 機関内合計（01-90-1-②）
        H01902.Text = StrConv(H01902.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01902.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01902
            End If
        Else
            H01902.Text = String.Format("{0:#,###,###,##0}", CDec(H01902.Text))
        End If
        '売上高 02-30-1-03 機関内合計（02-30-1-②）
        H02302.Text = StrConv(H02302.Text, VbStrConv.Narrow)
        ' Thirty-sixth field, 02-30 of set two. NumberStyles.Any also accepts leading and trailing
        ' white space, so " 800 " passes and is written back as "800" with no spaces.
        If Decimal.TryParse(H02302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02302.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H02302
            End If
        Else
            H02302.Text = String.Format("{0:#,###,###,##0}", CDec(H02302.Text))
        End If
        '売上高 02-40-1-03 機関内合計（02-40-1-②）
        H02402.Text = StrConv(H02402.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02402.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H02402
            End If
        Else
            H02402.Text = String.Format("{0:#,###,###,##0}", CDec(H02402.Text))
        End If
        '売上高 02-50-1-03 機関内合計（02-50-1-②）
        H02502.Text = StrConv(H02502.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02502.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H02502
            End If
        Else
            H02502.Text = String.Format("{0:#,###,###,##0}", CDec(H02502.Text))
        End If
        '売上高 09-30-1-03 機関内合計（09-30-1-②）
        H09302.Text = StrConv(H09302.Text, VbStrConv.Narrow)
        ' Thirty-ninth field, 09-30 of set two. As in set one, the 09 items here come before the
        ' 05 items in the order of checks.
        If Decimal.TryParse(H09302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09302.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H09302
            End If
        Else
            H09302.Text = String.Format("{0:#,###,###,##0}", CDec(H09302.Text))
        End If
        '売上高 09-40-1-03 機関内合計（09-40-1-②）
        H09402.Text = StrConv(H09402.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09402.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H09402
            End If
        Else
            H09402.Text = String.Format("{0:#,###,###,##0}", CDec(H09402.Text))
        End If
        '売上高 09-50-1-03 機関内合計（09-50-1-②）
        H09502.Text = StrConv(H09502.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09502.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H09502
            End If
        Else
            H09502.Text = String.Format("{0:#,###,###,##0}", CDec(H09502.Text))
        End If
        '売上高 05-30-1-03 機関内合計（05-30-1-②）
        H05302.Text = StrConv(H05302.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05302.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05302
            End If
        Else
            H05302.Text = String.Format("{0:#,###,###,##0}", CDec(H05302.Text))
        End If
        '売上高 05-40-1-03 機関内合計（05-40-1-②）
        H05402.Text = StrConv(H05402.Text, VbStrConv.Narrow)
        ' Forty-third field. A value far too large for a Decimal, such as a 40-digit number, fails
        ' TryParse and is reset to "0" like any other invalid entry.
        If Decimal.TryParse(H05402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05402.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05402
            End If
        Else
            H05402.Text = String.Format("{0:#,###,###,##0}", CDec(H05402.Text))
        End If
        '売上高 05-50-1-03 機関内合計（05-50-1-②）
        H05502.Text = StrConv(H05502.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05502.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05502
            End If
        Else
            H05502.Text = String.Format("{0:#,###,###,##0}", CDec(H05502.Text))
        End If
        '売上高 04-10-1-03 機関内合計（04-10-1-②）
        H04102.Text = StrConv(H04102.Text, VbStrConv.Narrow)
        ' 04-10 of set two. NumberStyles.Any accepts separators, so "1,234" typed here passes. The
        ' "0" pattern then drops them and the field shows "1234".
        If Decimal.TryParse(H04102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H04102.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H04102
            End If
        Else
            ' Second-set 04-10 uses the whole-number "0" pattern with no separators, the same as
            ' the first set. 2500.4 becomes "2500".
            H04102.Text = String.Format("{0:0}", CDec(H04102.Text))
        End If
        '売上高 06-30-1-03 機関内合計（06-30-1-②）
        H06302.Text = StrConv(H06302.Text, VbStrConv.Narrow)
        ' Forty-sixth field, 06-30 of set two. It is checked right after 04-10 and uses the
        ' grouped pattern again.
        If Decimal.TryParse(H06302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06302.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H06302
            End If
        Else
            H06302.Text = String.Format("{0:#,###,###,##0}", CDec(H06302.Text))
        End If
        '売上高 06-40-1-03 機関内合計（06-40-1-②）
        H06402.Text = StrConv(H06402.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06402.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H06402
            End If
        Else
            H06402.Text = String.Format("{0:#,###,###,##0}", CDec(H06402.Text))
        End If
        '売上高 06-50-1-03 機関内合計（06-50-1-②）
        H06502.Text = StrConv(H06502.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06502.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H06502
            End If
        Else
            H06502.Text = String.Format("{0:#,###,###,##0}", CDec(H06502.Text))
        End If
        '売上高 05-70-1-03 機関内合計（05-70-1-②）
        H05702.Text = StrConv(H05702.Text, VbStrConv.Narrow)
        ' Forty-ninth field, 05-70 of set two. Example: "１００００００" narrows to "1000000" and comes
        ' back as "1,000,000".
        If Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05702.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05702
            End If
        Else
            H05702.Text = String.Format("{0:#,###,###,##0}", CDec(H05702.Text))
        End If
        '売上高 05-80-1-03 機関内合計（05-80-1-②）
        H05802.Text = StrConv(H05802.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05802.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05802
            End If
        Else
            H05802.Text = String.Format("{0:#,###,###,##0}", CDec(H05802.Text))
        End If
        '売上高 05-90-1-03 機関内合計（05-90-1-②）
        H05902.Text = StrConv(H05902.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05902.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05902
            End If
        Else
            H05902.Text = String.Format("{0:#,###,###,##0}", CDec(H05902.Text))
        End If
        '売上高 11-30-1-03 機関内合計（11-30-1-②）
        H11302.Text = StrConv(H11302.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11302.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11302.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H11302
            End If
        Else
            H11302.Text = String.Format("{0:#,###,###,##0}", CDec(H11302.Text))
        End If
        '売上高 11-40-1-03 機関内合計（11-40-1-②）
        H11402.Text = StrConv(H11402.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11402.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11402.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H11402
            End If
        Else
            H11402.Text = String.Format("{0:#,###,###,##0}", CDec(H11402.Text))
        End If
        '売上高 11-50-1-03 機関内合計（11-50-1-②）
        H11502.Text = StrConv(H11502.Text, VbStrConv.Narrow)
        ' Fifty-fourth field, the last of set two. After this block, every field of the first two
        ' sets has been narrowed and rewritten, whatever happened to earlier fields.
        If Decimal.TryParse(H11502.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11502.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H11502
            End If
        Else
            H11502.Text = String.Format("{0:#,###,###,##0}", CDec(H11502.Text))
        End If
        '売上高 01-30-1-04 機関内合計（01-30-1-③）
        H01303.Text = StrConv(H01303.Text, VbStrConv.Narrow)
        ' Third set, with the same 27 item codes and order. Its errors take focus only when the
        ' first two sets are all numeric.
        If Decimal.TryParse(H01303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' H01303 is the fifty-fifth field checked. It is the first field of set three, and it
            ' becomes the focus target only if all 54 fields of sets one and two passed.
            H01303.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01303
            End If
        Else
            H01303.Text = String.Format("{0:#,###,###,##0}", CDec(H01303.Text))
        End If
        '売上高 01-40-1-04 機関内合計（01-40-1-③）
        H01403.Text = StrConv(H01403.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01403.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01403
            End If
        Else
            H01403.Text = String.Format("{0:#,###,###,##0}", CDec(H01403.Text))
        End If
        '売上高 01-50-1-04 機関内合計（01-50-1-③）
        H01503.Text = StrConv(H01503.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01503.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01503
            End If
        Else
            H01503.Text = String.Format("{0:#,###,###,##0}", CDec(H01503.Text))
        End If
        '売上高 01-10-1-04 機関内合計（01-10-1-③）
        H01103.Text = StrConv(H01103.Text, VbStrConv.Narrow)
        ' Fifty-eighth field, 01-10 of set three. It is checked in the same slot as in the earlier
        ' sets, after 01-50 and before 01-20.
        If Decimal.TryParse(H01103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01103.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01103
            End If
        Else
            H01103.Text = String.Format("{0:#,###,###,##0}", CDec(H01103.Text))
        End If
        '売上高 01-20-1-04 機関内合計（01-20-1-③）
        H01203.Text = StrConv(H01203.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01203.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01203.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01203
            End If
        Else
            H01203.Text = String.Format("{0:#,###,###,##0}", CDec(H01203.Text))
        End If
        '売上高 01-70-1-04 機関内合計（01-70-1-③）
        H01703.Text = StrConv(H01703.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01703.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01703.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01703
            End If
        Else
            H01703.Text = String.Format("{0:#,###,###,##0}", CDec(H01703.Text))
        End If
        '売上高 01-80-1-04 機関内合計（01-80-1-③）
        H01803.Text = StrConv(H01803.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01803.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01803
            End If
        Else
            H01803.Text = String.Format("{0:#,###,###,##0}", CDec(H01803.Text))
        End If
        '売上高 01-90-1-04 機関内合計（01-90-1-③）
        H01903.Text = StrConv(H01903.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01903.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01903
            End If
        Else
            H01903.Text = String.Format("{0:#,###,###,##0}", CDec(H01903.Text))
        End If
        '売上高 02-30-1-04 機関内合計（02-30-1-③）
        H02303.Text = StrConv(H02303.Text, VbStrConv.Narrow)
        ' Sixty-third field, 02-30 of set three. A fraction such as "0.4" passes and is written as
        ' "0", the same text a failed entry gets.
        If Decimal.TryParse(H02303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02303.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H02303
            End If
        Else
            H02303.Text = String.Format("{0:#,###,###,##0}", CDec(H02303.Text))
        End If
        '売上高 02-40-1-04 機関内合計（02-40-1-③）
        H02403.Text = StrConv(H02403.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02403.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H02403
            End If
        Else
            H02403.Text = String.Format("{0:#,###,###,##0}", CDec(H02403.Text))
        End If
        '売上高 02-50-1-04 機関内合計（02-50-1-③）
        H02503.Text = StrConv(H02503.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02503.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H02503
            End If
        Else
            H02503.Text = String.Format("{0:#,###,###,##0}", CDec(H02503.Text))
        End If
        '売上高 09-30-1-04 機関内合計（09-30-1-③）
        H09303.Text = StrConv(H09303.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09303.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H09303
            End If
        Else
            H09303.Text = String.Format("{0:#,###,###,##0}", CDec(H09303.Text))
        End If
        '売上高 09-40-1-04 機関内合計（09-40-1-③）
        H09403.Text = StrConv(H09403.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09403.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H09403
            End If
        Else
            H09403.Text = String.Format("{0:#,###,###,##0}", CDec(H09403.Text))
        End If
        '売上高 09-50-1-04 機関内合計（09-50-1-③）
        H09503.Text = StrConv(H09503.Text, VbStrConv.Narrow)
        ' Sixty-eighth field, the last 09 item of set three. It is checked before all of the 05
        ' items of this set.
        If Decimal.TryParse(H09503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09503.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H09503
            End If
        Else
            H09503.Text = String.Format("{0:#,###,###,##0}", CDec(H09503.Text))
        End If
        '売上高 05-30-1-04 機関内合計（05-30-1-③）
        H05303.Text = StrConv(H05303.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05303.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05303
            End If
        Else
            H05303.Text = String.Format("{0:#,###,###,##0}", CDec(H05303.Text))
        End If
        '売上高 05-40-1-04 機関内合計（05-40-1-③）
        H05403.Text = StrConv(H05403.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05403.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05403
            End If
        Else
            H05403.Text = String.Format("{0:#,###,###,##0}", CDec(H05403.Text))
        End If
        '売上高 05-50-1-04 機関内合計（05-50-1-③）
        H05503.Text = StrConv(H05503.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05503.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05503
            End If
        Else
            H05503.Text = String.Format("{0:#,###,###,##0}", CDec(H05503.Text))
        End If
        '売上高 04-10-1-04 機関内合計（04-10-1-③）
        H04103.Text = StrConv(H04103.Text, VbStrConv.Narrow)
        ' 04-10 of set three. Example: "１２３４．７" narrows to "1234.7", passes, and the "0" pattern
        ' writes "1235" with no separator.
        If Decimal.TryParse(H04103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H04103.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H04103
            End If
        Else
            ' Third-set 04-10 also uses the whole-number "0" pattern with no separators.
            H04103.Text = String.Format("{0:0}", CDec(H04103.Text))
        End If
        '売上高 06-30-1-04 機関内合計（06-30-1-③）
        H06303.Text = StrConv(H06303.Text, VbStrConv.Narrow)
        ' Seventy-third field, 06-30 of set three. It is checked directly after 04-10 and uses the
        ' grouped pattern.
        If Decimal.TryParse(H06303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06303.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H06303
            End If
        Else
            H06303.Text = String.Format("{0:#,###,###,##0}", CDec(H06303.Text))
        End If
        '売上高 06-40-1-04 機関内合計（06-40-1-③）
        H06403.Text = StrConv(H06403.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06403.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H06403
            End If
        Else
            H06403.Text = String.Format("{0:#,###,###,##0}", CDec(H06403.Text))
        End If
        '売上高 06-50-1-04 機関内合計（06-50-1-③）
        H06503.Text = StrConv(H06503.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06503.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H06503
            End If
        Else
            H06503.Text = String.Format("{0:#,###,###,##0}", CDec(H06503.Text))
        End If
        '売上高 05-70-1-04 機関内合計（05-70-1-③）
        H05703.Text = StrConv(H05703.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05703.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05703
            End If
        Else
            H05703.Text = String.Format("{0:#,###,###,##0}", CDec(H05703.Text))
        End If
        '売上高 05-80-1-04 機関内合計（05-80-1-③）
        H05803.Text = StrConv(H05803.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05803.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05803
            End If
        Else
            H05803.Text = String.Format("{0:#,###,###,##0}", CDec(H05803.Text))
        End If
        '売上高 05-90-1-04 機関内合計（05-90-1-③）
        H05903.Text = StrConv(H05903.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05903.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05903
            End If
        Else
            H05903.Text = String.Format("{0:#,###,###,##0}", CDec(H05903.Text))
        End If
        '売上高 11-30-1-04 機関内合計（11-30-1-③）
        H11303.Text = StrConv(H11303.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11303.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11303.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H11303
            End If
        Else
            H11303.Text = String.Format("{0:#,###,###,##0}", CDec(H11303.Text))
        End If
        '売上高 11-40-1-04 機関内合計（11-40-1-③）
        H11403.Text = StrConv(H11403.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11403.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11403.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H11403
            End If
        Else
            H11403.Text = String.Format("{0:#,###,###,##0}", CDec(H11403.Text))
        End If
        '売上高 11-50-1-04 機関内合計（11-50-1-③）
        H11503.Text = StrConv(H11503.Text, VbStrConv.Narrow)
        ' Eighty-first field, the last of set three. After it, only the 27 fields of set four
        ' remain to be checked.
        If Decimal.TryParse(H11503.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11503.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H11503
            End If
        Else
            H11503.Text = String.Format("{0:#,###,###,##0}", CDec(H11503.Text))
        End If
        '売上高 01-30-1-05 機関内合計（01-30-1-④）
        H01304.Text = StrConv(H01304.Text, VbStrConv.Narrow)
        ' Fourth and last set, with the same 27 item codes and order. Its errors take focus only
        ' when the first three sets are all numeric.
        If Decimal.TryParse(H01304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' H01304 is the eighty-second field checked. It is the first field of set four and
            ' gets the focus only if all 81 fields before it passed.
            H01304.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01304
            End If
        Else
            H01304.Text = String.Format("{0:#,###,###,##0}", CDec(H01304.Text))
        End If
        '売上高 01-40-1-05 機関内合計（01-40-1-④）
        H01404.Text = StrConv(H01404.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01404.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01404
            End If
        Else
            H01404.Text = String.Format("{0:#,###,###,##0}", CDec(H01404.Text))
        End If
        '売上高 01-50-1-05 機関内合計（01-50-1-④）
        H01504.Text = StrConv(H01504.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01504.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01504
            End If
        Else
            H01504.Text = String.Format("{0:#,###,###,##0}", CDec(H01504.Text))
        End If
        '売上高 01-10-1-05 機関内合計（01-10-1-④）
        H01104.Text = StrConv(H01104.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01104.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01104
            End If
        Else
            H01104.Text = String.Format("{0:#,###,###,##0}", CDec(H01104.Text))
        End If
        '売上高 01-20-1-05 機関内合計（01-20-1-④）
        H01204.Text = StrConv(H01204.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01204.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01204.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01204
            End If
        Else
            H01204.Text = String.Format("{0:#,###,###,##0}", CDec(H01204.Text))
        End If
        '売上高 01-70-1-05 機関内合計（01-70-1-④）
        H01704.Text = StrConv(H01704.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01704.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01704.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01704
            End If
        Else
            H01704.Text = String.Format("{0:#,###,###,##0}", CDec(H01704.Text))
        End If
        '売上高 01-80-1-05 機関内合計（01-80-1-④）
        H01804.Text = StrConv(H01804.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01804.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01804
            End If
        Else
            H01804.Text = String.Format("{0:#,###,###,##0}", CDec(H01804.Text))
        End If
        '売上高 01-90-1-05 機関内合計（01-90-1-④）
        H01904.Text = StrConv(H01904.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H01904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H01904.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H01904
            End If
        Else
            H01904.Text = String.Format("{0:#,###,###,##0}", CDec(H01904.Text))
        End If
        '売上高 02-30-1-05 機関内合計（02-30-1-④）
        H02304.Text = StrConv(H02304.Text, VbStrConv.Narrow)
        ' Ninetieth field, 02-30 of set four. Its reset and its formatting follow the same rules
        ' as its counterparts in sets one to three.
        If Decimal.TryParse(H02304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02304.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H02304
            End If
        Else
            H02304.Text = String.Format("{0:#,###,###,##0}", CDec(H02304.Text))
        End If
        '売上高 02-40-1-05 機関内合計（02-40-1-④）
        H02404.Text = StrConv(H02404.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02404.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H02404
            End If
        Else
            H02404.Text = String.Format("{0:#,###,###,##0}", CDec(H02404.Text))
        End If
        '売上高 02-50-1-05 機関内合計（02-50-1-④）
        H02504.Text = StrConv(H02504.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H02504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H02504.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H02504
            End If
        Else
            H02504.Text = String.Format("{0:#,###,###,##0}", CDec(H02504.Text))
        End If
        '売上高 09-30-1-05 機関内合計（09-30-1-④）
        H09304.Text = StrConv(H09304.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09304.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H09304
            End If
        Else
            H09304.Text = String.Format("{0:#,###,###,##0}", CDec(H09304.Text))
        End If
        '売上高 09-40-1-05 機関内合計（09-40-1-④）
        H09404.Text = StrConv(H09404.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09404.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H09404
            End If
        Else
            H09404.Text = String.Format("{0:#,###,###,##0}", CDec(H09404.Text))
        End If
        '売上高 09-50-1-05 機関内合計（09-50-1-④）
        H09504.Text = StrConv(H09504.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09504.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H09504
            End If
        Else
            H09504.Text = String.Format("{0:#,###,###,##0}", CDec(H09504.Text))
        End If
        '売上高 05-30-1-05 機関内合計（05-30-1-④）
        H05304.Text = StrConv(H05304.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05304.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05304
            End If
        Else
            H05304.Text = String.Format("{0:#,###,###,##0}", CDec(H05304.Text))
        End If
        '売上高 05-40-1-05 機関内合計（05-40-1-④）
        H05404.Text = StrConv(H05404.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05404.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05404
            End If
        Else
            H05404.Text = String.Format("{0:#,###,###,##0}", CDec(H05404.Text))
        End If
        '売上高 05-50-1-05 機関内合計（05-50-1-④）
        H05504.Text = StrConv(H05504.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05504.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05504
            End If
        Else
            H05504.Text = String.Format("{0:#,###,###,##0}", CDec(H05504.Text))
        End If
        '売上高 04-10-1-05 機関内合計（04-10-1-④）
        H04104.Text = StrConv(H04104.Text, VbStrConv.Narrow)
        ' 04-10 of set four, the ninety-ninth field checked. Like the other three 04-10 fields, it
        ' gets the same reset but its own whole-number pattern on success.
        If Decimal.TryParse(H04104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H04104.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H04104
            End If
        Else
            ' Fourth-set 04-10 also uses the whole-number "0" pattern with no separators.
            H04104.Text = String.Format("{0:0}", CDec(H04104.Text))
        End If
        '売上高 06-30-1-05 機関内合計（06-30-1-④）
        H06304.Text = StrConv(H06304.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06304.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H06304
            End If
        Else
            H06304.Text = String.Format("{0:#,###,###,##0}", CDec(H06304.Text))
        End If
        '売上高 06-40-1-05 機関内合計（06-40-1-④）
        H06404.Text = StrConv(H06404.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06404.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H06404
            End If
        Else
            H06404.Text = String.Format("{0:#,###,###,##0}", CDec(H06404.Text))
        End If
        '売上高 06-50-1-05 機関内合計（06-50-1-④）
        H06504.Text = StrConv(H06504.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06504.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H06504
            End If
        Else
            H06504.Text = String.Format("{0:#,###,###,##0}", CDec(H06504.Text))
        End If
        '売上高 05-70-1-05 機関内合計（05-70-1-④）
        H05704.Text = StrConv(H05704.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05704.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05704
            End If
        Else
            H05704.Text = String.Format("{0:#,###,###,##0}", CDec(H05704.Text))
        End If
        '売上高 05-80-1-05 機関内合計（05-80-1-④）
        H05804.Text = StrConv(H05804.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05804.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05804
            End If
        Else
            H05804.Text = String.Format("{0:#,###,###,##0}", CDec(H05804.Text))
        End If
        '売上高 05-90-1-05 機関内合計（05-90-1-④）
        H05904.Text = StrConv(H05904.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05904.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H05904
            End If
        Else
            H05904.Text = String.Format("{0:#,###,###,##0}", CDec(H05904.Text))
        End If
        '売上高 11-30-1-05 機関内合計（11-30-1-④）
        H11304.Text = StrConv(H11304.Text, VbStrConv.Narrow)
        ' 11-30 of set four, the hundred-and-sixth field. Only 11-40 and 11-50 of this set come
        ' after it, so it can take the focus over those two alone.
        If Decimal.TryParse(H11304.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11304.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H11304
            End If
        Else
            H11304.Text = String.Format("{0:#,###,###,##0}", CDec(H11304.Text))
        End If
        '売上高 11-40-1-05 機関内合計（11-40-1-④）
        H11404.Text = StrConv(H11404.Text, VbStrConv.Narrow)
        ' Hundred-and-seventh field. A failure here is focused only when the 106 fields before it
        ' all held numbers.
        If Decimal.TryParse(H11404.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11404.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H11404
            End If
        Else
            H11404.Text = String.Format("{0:#,###,###,##0}", CDec(H11404.Text))
        End If
        '売上高 11-50-1-05 機関内合計（11-50-1-④）
        H11504.Text = StrConv(H11504.Text, VbStrConv.Narrow)
        ' This is the last field checked. It becomes the focus target only when every earlier
        ' field passed.
        If Decimal.TryParse(H11504.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' If this is the only failing field, err_flg is still False when this block runs. The
            ' next lines then make H11504 the focus target.
            H11504.Text = 0
            If err_flg = False Then
                err_flg = True
                err_ctrl = H11504
            End If
        Else
            ' This is the last rewrite in the sequence. A valid entry such as "７７７７" ends here as
            ' "7,777", before the err_flg test below runs.
            H11504.Text = String.Format("{0:#,###,###,##0}", CDec(H11504.Text))
        End If
        ' This runs after all 108 fields are processed. By the time the warning appears, every
        ' field already holds its final text: reformatted if valid, "0" if not.
        If err_flg = True Then
            ' The warning appears once for the whole check, however many fields failed. The
            ' message does not name the field; the focused control shows which one to fix first.
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' err_ctrl cannot be Nothing here, because every branch that sets err_flg to True sets
            ' err_ctrl in the same step. In Web Forms, Focus does not move the cursor at once. The
            ' rendered page puts focus on this control when it loads in the browser.
            err_ctrl.Focus()
            ' False means at least one field was reset to "0". The reset and reformatted values
            ' are already in the text boxes either way.
            ret = False
        Else
            ' True means every field held a number. Each one has now been rewritten in its display
            ' format.
            ret = True
        End If
        ' ret is assigned on both branches above, so its default of False is never returned unset.
        Return ret
    End Function

End Class
