Imports System.Web.UI.WebControls

Partial Public Class 基022F1続画
    Inherits System.Web.UI.Page

    ''//*****************************************************************************
    ''' <summary>
    ''' 入力チェック 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''//*****************************************************************************
    Private Function Gamen_Check() As Boolean

        ' Normalizes and checks every amount box on the screen in a single pass. Each box is
        ' narrowed to half-width characters, then either rewritten as a formatted number or reset
        ' to 0. Processing does not stop at the first failure, so every invalid box is reset in
        ' the same postback. The method returns False when at least one box failed, and True when
        ' every box now holds a formatted number. strFirstError turns True at the first failure
        ' and is never set back, so it also serves as the overall error result tested at the end.
        Dim strFirstError As Boolean = False
        ' This is assigned only in the same step that turns strFirstError True, so it ends up
        ' holding the first failing box in the order of the blocks below. That order is all of
        ' category ① first, then ②, ③ and ④. Within each category the order is fixed and does not
        ' follow the numbers in the names: the 011 and 012 boxes come after 013 to 015, and the
        ' 041 box comes between 055 and 063. Moving a block changes which box gets the focus when
        ' several fail.
        Dim firstErrorFoucusTexbox As TextBox = Nothing

        ' 全角変換
        ' Format制御(3,353,234・・・)
        '① 入院
        H01301.Text = StrConv(H01301.Text, vbNarrow)
        ' Decimal.TryParse is False for an empty or all-blank string. A box left empty therefore counts
        ' as an error: it is reset to 0 and can receive the focus. To pass, the user must actually
        ' enter a number, even 0.
        If Not Decimal.TryParse(H01301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' The bad entry is overwritten with 0, which ends up as the text "0". That text passes
            ' Decimal.TryParse, so if the page is submitted again without retyping, this check returns
            ' True and the amount is taken as zero. This method does not keep the rejected text
            ' anywhere.
            H01301.Text = 0
            ' Only the first failure is recorded as the focus target. Later failures are still
            ' reset to 0, but they leave firstErrorFoucusTexbox where it is.
            If strFirstError = False Then
                strFirstError = True
                ' H01301 is the first of the 108 boxes checked, so when it fails it always becomes
                ' the focus target, whatever else fails later in the same pass.
                firstErrorFoucusTexbox = H01301
            End If
        Else
            ' Decimal.Parse accepts group separators, a sign and surrounding spaces, so text
            ' already formatted by an earlier pass parses back to the same value. For example,
            ' "1,234,567" stays "1,234,567", so running the check twice leaves valid boxes
            ' unchanged. The pattern has no decimal part, so any fraction is rounded to a whole
            ' number. The commas repeat every three digits however long the number is: 12345678901
            ' becomes "12,345,678,901", and -5000 becomes "-5,000". Parsing and formatting both
            ' use the current culture's separators.
            H01301.Text = String.Format("{0:#,###,###,##0}", CDec(H01301.Text))
        End If

        ' The narrowed text is always replaced by one of the two branches below. Its only use is
        ' as the input to Decimal.TryParse and CDec, so digits typed in full-width form are
        ' checked and parsed in their half-width form. Narrowing must stay before the TryParse
        ' test, or full-width input would be judged without it.
        H01401.Text = StrConv(H01401.Text, vbNarrow)
        ' For example, full-width "１２３４" is narrowed to "1234" on the line above, passes this test
        ' and is rewritten as "1,234". "12a" fails and the box becomes "0".
        If Not Decimal.TryParse(H01401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' The reset replaces the text in the control itself. After the postback the box shows
            ' "0", and the typed entry can't be recovered from the page.
            H01401.Text = 0
            ' As in the first block, only the first failure across all boxes sets the focus
            ' target. Every later block follows this same test.
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01401
            End If
        Else
            ' Same rewrite as the first box: the value is rounded to a whole number and grouped by
            ' thousands, so 2500000 becomes "2,500,000".
            H01401.Text = String.Format("{0:#,###,###,##0}", CDec(H01401.Text))
        End If

        ' The H013 to H019 boxes of category ① are later read by Sql_Update_Set_01 and written to
        ' 様式22HF1N. Its Decimal.Parse accepts the commas added here, so a box showing "1,234,568"
        ' becomes the SQL literal 1234568.
        H01501.Text = StrConv(H01501.Text, vbNarrow)
        ' The provider is Nothing, so TryParse uses the current culture. Its parsed value is
        ' discarded: only True or False picks the branch, and CDec parses the text again in the
        ' Else branch.
        If Not Decimal.TryParse(H01501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01501.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01501
            End If
        Else
            ' Halves round away from zero under this pattern. For example, "1234567.5" becomes
            ' "1,234,568" and "2.5" becomes "3".
            H01501.Text = String.Format("{0:#,###,###,##0}", CDec(H01501.Text))
        End If

        ' The 011 box is the fourth box checked in category ①. A failure in H01301, H01401 or
        ' H01501 therefore takes the focus before a failure here.
        H01101.Text = StrConv(H01101.Text, vbNarrow)
        If Not Decimal.TryParse(H01101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01101.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01101
            End If
        Else
            ' A value under 1,000 gets no separator, so 999 stays "999". Leading zeros are
            ' dropped, so "007" becomes "7".
            H01101.Text = String.Format("{0:#,###,###,##0}", CDec(H01101.Text))
        End If

        ' A blank typed as a full-width space is narrowed to a half-width space. That still counts
        ' as all blank, so it fails here and the box becomes "0".
        H01201.Text = StrConv(H01201.Text, vbNarrow)
        If Not Decimal.TryParse(H01201.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01201.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01201
            End If
        Else
            ' The final 0 placeholder keeps at least one digit. So 0.4 rounds to zero and is shown
            ' as "0", not as an empty string.
            H01201.Text = String.Format("{0:#,###,###,##0}", CDec(H01201.Text))
        End If

        H01701.Text = StrConv(H01701.Text, vbNarrow)
        If Not Decimal.TryParse(H01701.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01701.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01701
            End If
        Else
            ' 1000 is the smallest whole value that gets a separator, and it is written as
            ' "1,000".
            H01701.Text = String.Format("{0:#,###,###,##0}", CDec(H01701.Text))
        End If

        ' A number too large for Decimal, such as thirty nines, makes TryParse return False rather
        ' than throw. It is then handled like non-numeric text and reset to "0".
        H01801.Text = StrConv(H01801.Text, vbNarrow)
        If Not Decimal.TryParse(H01801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01801.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01801
            End If
        Else
            H01801.Text = String.Format("{0:#,###,###,##0}", CDec(H01801.Text))
        End If

        ' H01901 is the last box of category ① written to 様式22HF1N in this first run of boxes. The
        ' three that follow go to 様式22HF12N.
        H01901.Text = StrConv(H01901.Text, vbNarrow)
        If Not Decimal.TryParse(H01901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01901.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01901
            End If
        Else
            H01901.Text = String.Format("{0:#,###,###,##0}", CDec(H01901.Text))
        End If

        ' H02301, H02401 and H02501 are written to 様式22HF12N by Sql_Update_Set_02. That method
        ' also reads this text with Decimal.Parse, so the grouped form is read back as the plain
        ' number.
        H02301.Text = StrConv(H02301.Text, vbNarrow)
        If Not Decimal.TryParse(H02301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02301.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H02301
            End If
        Else
            ' "99.5" rounds up to 100 and is shown as "100", while "99.4" is shown as "99".
            H02301.Text = String.Format("{0:#,###,###,##0}", CDec(H02301.Text))
        End If

        ' H02401 is the tenth box of category ①. When it fails, it becomes the focus target only
        ' if none of the nine boxes before it failed.
        H02401.Text = StrConv(H02401.Text, vbNarrow)
        If Not Decimal.TryParse(H02401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02401.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H02401
            End If
        Else
            H02401.Text = String.Format("{0:#,###,###,##0}", CDec(H02401.Text))
        End If

        ' Each block narrows, tests and rewrites only its own box and reads no other box.
        ' Reordering blocks leaves every value the same and changes only which box gets the focus.
        H02501.Text = StrConv(H02501.Text, vbNarrow)
        If Not Decimal.TryParse(H02501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02501.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H02501
            End If
        Else
            H02501.Text = String.Format("{0:#,###,###,##0}", CDec(H02501.Text))
        End If

        ' H09301, H09401 and H09501 go to 様式22HF13N through Sql_Update_Set_03. They are checked
        ' before the 053 to 055 boxes, so a bad H09301 takes the focus ahead of a bad H05301.
        H09301.Text = StrConv(H09301.Text, vbNarrow)
        If Not Decimal.TryParse(H09301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09301.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H09301
            End If
        Else
            ' "999.5" rounds up to 1000 and so gains a separator: it is shown as "1,000".
            H09301.Text = String.Format("{0:#,###,###,##0}", CDec(H09301.Text))
        End If

        H09401.Text = StrConv(H09401.Text, vbNarrow)
        If Not Decimal.TryParse(H09401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09401.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H09401
            End If
        Else
            H09401.Text = String.Format("{0:#,###,###,##0}", CDec(H09401.Text))
        End If

        ' Full-width digits with a full-width comma, such as "１，５００", narrow to "1,500". They pass
        ' the test and are written back as "1,500".
        H09501.Text = StrConv(H09501.Text, vbNarrow)
        If Not Decimal.TryParse(H09501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09501.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H09501
            End If
        Else
            H09501.Text = String.Format("{0:#,###,###,##0}", CDec(H09501.Text))
        End If

        ' The 053 to 055 boxes go back to 様式22HF12N and are written by Sql_Update_Set_02 along
        ' with the 023 to 025 boxes. Here they are checked only after the three 09x boxes.
        H05301.Text = StrConv(H05301.Text, vbNarrow)
        If Not Decimal.TryParse(H05301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05301.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05301
            End If
        Else
            ' A leading minus is kept, so "-1234" becomes "-1,234".
            H05301.Text = String.Format("{0:#,###,###,##0}", CDec(H05301.Text))
        End If

        H05401.Text = StrConv(H05401.Text, vbNarrow)
        If Not Decimal.TryParse(H05401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05401.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05401
            End If
        Else
            H05401.Text = String.Format("{0:#,###,###,##0}", CDec(H05401.Text))
        End If

        ' H05501 is the 17th box of category ①. The box after it, H04101, is the only one in the
        ' category written without separators.
        H05501.Text = StrConv(H05501.Text, vbNarrow)
        If Not Decimal.TryParse(H05501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05501.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05501
            End If
        Else
            H05501.Text = String.Format("{0:#,###,###,##0}", CDec(H05501.Text))
        End If

        ' H04101 is written to 様式22HF1N by Sql_Update_Set_01, even though here it is checked in
        ' the middle of the 様式22HF12N boxes.
        H04101.Text = StrConv(H04101.Text, vbNarrow)
        ' The test uses the same NumberStyles.Any rule as the grouped boxes, so "1,234" passes
        ' here too. Only the output format differs.
        If Not Decimal.TryParse(H04101.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' The reset value "0" also fits the ungrouped format. Whichever branch runs, this box
            ' holds no separator once this method returns.
            H04101.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H04101
            End If
        Else
            ' This box uses "{0:0}" instead of the grouped pattern. The value is rounded to a
            ' whole number and written with no separators, so an entry of "1,234" becomes "1234".
            ' The matching boxes H04102, H04103 and H04104 in the other three categories are
            ' handled the same way.
            H04101.Text = String.Format("{0:0}", CDec(H04101.Text))
        End If

        ' H06301 to H06501 are written by Sql_Update_Set_02. They are checked before H05701 to
        ' H05901, so a bad H06301 takes the focus ahead of a bad H05701.
        H06301.Text = StrConv(H06301.Text, vbNarrow)
        If Not Decimal.TryParse(H06301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06301.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H06301
            End If
        Else
            ' For example, "12345" becomes "12,345", and "12,345" typed with its comma gives the
            ' same result.
            H06301.Text = String.Format("{0:#,###,###,##0}", CDec(H06301.Text))
        End If

        H06401.Text = StrConv(H06401.Text, vbNarrow)
        If Not Decimal.TryParse(H06401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06401.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H06401
            End If
        Else
            H06401.Text = String.Format("{0:#,###,###,##0}", CDec(H06401.Text))
        End If

        H06501.Text = StrConv(H06501.Text, vbNarrow)
        If Not Decimal.TryParse(H06501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06501.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H06501
            End If
        Else
            H06501.Text = String.Format("{0:#,###,###,##0}", CDec(H06501.Text))
        End If

        ' H05701, H05801 and H05901 also go to 様式22HF12N, and they are the 22nd to 24th boxes of
        ' category ①.
        H05701.Text = StrConv(H05701.Text, vbNarrow)
        If Not Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05701.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05701
            End If
        Else
            H05701.Text = String.Format("{0:#,###,###,##0}", CDec(H05701.Text))
        End If

        H05801.Text = StrConv(H05801.Text, vbNarrow)
        If Not Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05801.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05801
            End If
        Else
            H05801.Text = String.Format("{0:#,###,###,##0}", CDec(H05801.Text))
        End If

        ' H05901 is the last 様式22HF12N box of category ①. The three boxes after it belong to
        ' 様式22HF13N.
        H05901.Text = StrConv(H05901.Text, vbNarrow)
        If Not Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05901.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05901
            End If
        Else
            H05901.Text = String.Format("{0:#,###,###,##0}", CDec(H05901.Text))
        End If

        ' H11301 to H11501 are written to 様式22HF13N by Sql_Update_Set_03, the same statement that
        ' writes H09301 to H09501.
        H11301.Text = StrConv(H11301.Text, vbNarrow)
        If Not Decimal.TryParse(H11301.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11301.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H11301
            End If
        Else
            ' "1.5" rounds to "2". The fraction is gone from the box text, so Sql_Update_Set_03
            ' later writes only the whole number.
            H11301.Text = String.Format("{0:#,###,###,##0}", CDec(H11301.Text))
        End If

        H11401.Text = StrConv(H11401.Text, vbNarrow)
        If Not Decimal.TryParse(H11401.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11401.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H11401
            End If
        Else
            H11401.Text = String.Format("{0:#,###,###,##0}", CDec(H11401.Text))
        End If

        ' H11501 is the 27th and last box of category ①. A failure here takes the focus only when
        ' all 26 boxes before it passed.
        H11501.Text = StrConv(H11501.Text, vbNarrow)
        If Not Decimal.TryParse(H11501.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11501.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H11501
            End If
        Else
            H11501.Text = String.Format("{0:#,###,###,##0}", CDec(H11501.Text))
        End If

        '② 収容所生活
        H01302.Text = StrConv(H01302.Text, vbNarrow)
        ' Category ② repeats the same 27 boxes as ①, with the suffix 02, in the same order. Every
        ' box in ① is checked before any box here, so a failure in ① always takes the focus over a
        ' failure in ②, ③ or ④.
        If Not Decimal.TryParse(H01302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' H01302 is the 28th box overall. It is reset like any other, but it becomes the focus
            ' target only when every box of category ① passed.
            H01302.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01302
            End If
        Else
            H01302.Text = String.Format("{0:#,###,###,##0}", CDec(H01302.Text))
        End If

        ' The suffix-02 boxes go to the same tables as their suffix-01 counterparts. H01302 to
        ' H01902 go to 様式22HF1N through Sql_Update_Set_01.
        H01402.Text = StrConv(H01402.Text, vbNarrow)
        If Not Decimal.TryParse(H01402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01402.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01402
            End If
        Else
            ' For example, "250000.49" rounds down and is shown as "250,000".
            H01402.Text = String.Format("{0:#,###,###,##0}", CDec(H01402.Text))
        End If

        H01502.Text = StrConv(H01502.Text, vbNarrow)
        If Not Decimal.TryParse(H01502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01502.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01502
            End If
        Else
            H01502.Text = String.Format("{0:#,###,###,##0}", CDec(H01502.Text))
        End If

        ' H01102 is the 31st box overall and the fourth of category ②, after the three 013 to 015
        ' boxes of this category.
        H01102.Text = StrConv(H01102.Text, vbNarrow)
        If Not Decimal.TryParse(H01102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01102.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01102
            End If
        Else
            ' "1000000" becomes "1,000,000", with a separator after every third digit from the
            ' right.
            H01102.Text = String.Format("{0:#,###,###,##0}", CDec(H01102.Text))
        End If

        H01202.Text = StrConv(H01202.Text, vbNarrow)
        If Not Decimal.TryParse(H01202.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01202.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01202
            End If
        Else
            H01202.Text = String.Format("{0:#,###,###,##0}", CDec(H01202.Text))
        End If

        ' The narrowed text is only a working value. If the test fails, the box is overwritten
        ' with "0" on the next line, whatever the narrowing produced.
        H01702.Text = StrConv(H01702.Text, vbNarrow)
        If Not Decimal.TryParse(H01702.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01702.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01702
            End If
        Else
            H01702.Text = String.Format("{0:#,###,###,##0}", CDec(H01702.Text))
        End If

        ' For example, "+300" passes because a leading sign is allowed, and it is written back as
        ' "300" without the plus sign.
        H01802.Text = StrConv(H01802.Text, vbNarrow)
        If Not Decimal.TryParse(H01802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01802.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01802
            End If
        Else
            H01802.Text = String.Format("{0:#,###,###,##0}", CDec(H01802.Text))
        End If

        ' H01902 is the last box of category ② that goes to 様式22HF1N before the 023 group begins.
        H01902.Text = StrConv(H01902.Text, vbNarrow)
        If Not Decimal.TryParse(H01902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01902.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01902
            End If
        Else
            H01902.Text = String.Format("{0:#,###,###,##0}", CDec(H01902.Text))
        End If

        ' H02302 to H02502 are read by Sql_Update_Set_02 and written to 様式22HF12N, alongside the
        ' suffix-01 boxes of the same group.
        H02302.Text = StrConv(H02302.Text, vbNarrow)
        If Not Decimal.TryParse(H02302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02302.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H02302
            End If
        Else
            ' "3,000" typed with its comma already present passes and is written back unchanged as
            ' "3,000".
            H02302.Text = String.Format("{0:#,###,###,##0}", CDec(H02302.Text))
        End If

        H02402.Text = StrConv(H02402.Text, vbNarrow)
        If Not Decimal.TryParse(H02402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02402.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H02402
            End If
        Else
            H02402.Text = String.Format("{0:#,###,###,##0}", CDec(H02402.Text))
        End If

        ' H02502 is the 38th box overall. A failure here is the focus target only when the 37
        ' boxes before it passed.
        H02502.Text = StrConv(H02502.Text, vbNarrow)
        If Not Decimal.TryParse(H02502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02502.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H02502
            End If
        Else
            H02502.Text = String.Format("{0:#,###,###,##0}", CDec(H02502.Text))
        End If

        ' H09302 to H09502 are written to 様式22HF13N by Sql_Update_Set_03, and are checked ahead of
        ' H05302 to H05502.
        H09302.Text = StrConv(H09302.Text, vbNarrow)
        If Not Decimal.TryParse(H09302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09302.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H09302
            End If
        Else
            ' "0.5" rounds away from zero and is shown as "1".
            H09302.Text = String.Format("{0:#,###,###,##0}", CDec(H09302.Text))
        End If

        H09402.Text = StrConv(H09402.Text, vbNarrow)
        If Not Decimal.TryParse(H09402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09402.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H09402
            End If
        Else
            H09402.Text = String.Format("{0:#,###,###,##0}", CDec(H09402.Text))
        End If

        ' The control is changed in place, so a later reader of H09502.Text, such as
        ' Sql_Update_Set_03, sees "0" or the formatted digits, never the raw entry.
        H09502.Text = StrConv(H09502.Text, vbNarrow)
        If Not Decimal.TryParse(H09502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09502.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H09502
            End If
        Else
            H09502.Text = String.Format("{0:#,###,###,##0}", CDec(H09502.Text))
        End If

        ' H05302 to H05502 go to 様式22HF12N through Sql_Update_Set_02, though here they follow the
        ' 09x boxes.
        H05302.Text = StrConv(H05302.Text, vbNarrow)
        If Not Decimal.TryParse(H05302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05302.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05302
            End If
        Else
            ' For example, "45.55" rounds to 46 and is shown as "46".
            H05302.Text = String.Format("{0:#,###,###,##0}", CDec(H05302.Text))
        End If

        H05402.Text = StrConv(H05402.Text, vbNarrow)
        If Not Decimal.TryParse(H05402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05402.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05402
            End If
        Else
            H05402.Text = String.Format("{0:#,###,###,##0}", CDec(H05402.Text))
        End If

        ' H05502 is the 44th box overall. The box that follows, H04102, is the ungrouped box of
        ' category ②.
        H05502.Text = StrConv(H05502.Text, vbNarrow)
        If Not Decimal.TryParse(H05502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05502.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05502
            End If
        Else
            H05502.Text = String.Format("{0:#,###,###,##0}", CDec(H05502.Text))
        End If

        ' H04102 is the 45th box overall. Sql_Update_Set_01 writes it to 様式22HF1N, where its
        ' ungrouped text parses the same way as the grouped boxes.
        H04102.Text = StrConv(H04102.Text, vbNarrow)
        If Not Decimal.TryParse(H04102.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' A failed entry here becomes "0", the same reset every other box gets.
            H04102.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H04102
            End If
        Else
            ' This box uses the same ungrouped, whole-number format as H04101: for example, 1234.4
            ' is written as "1234".
            H04102.Text = String.Format("{0:0}", CDec(H04102.Text))
        End If

        ' H06302 to H06502 are written by Sql_Update_Set_02. They are checked before H05702 to
        ' H05902, which goes against the numbers in the names.
        H06302.Text = StrConv(H06302.Text, vbNarrow)
        If Not Decimal.TryParse(H06302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06302.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H06302
            End If
        Else
            ' For example, "100000" becomes "100,000".
            H06302.Text = String.Format("{0:#,###,###,##0}", CDec(H06302.Text))
        End If

        H06402.Text = StrConv(H06402.Text, vbNarrow)
        If Not Decimal.TryParse(H06402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06402.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H06402
            End If
        Else
            H06402.Text = String.Format("{0:#,###,###,##0}", CDec(H06402.Text))
        End If

        H06502.Text = StrConv(H06502.Text, vbNarrow)
        If Not Decimal.TryParse(H06502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06502.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H06502
            End If
        Else
            H06502.Text = String.Format("{0:#,###,###,##0}", CDec(H06502.Text))
        End If

        ' H05702 is the 49th box overall and the first of the 057 to 059 group of category ②, all
        ' written to 様式22HF12N.
        H05702.Text = StrConv(H05702.Text, vbNarrow)
        If Not Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05702.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05702
            End If
        Else
            H05702.Text = String.Format("{0:#,###,###,##0}", CDec(H05702.Text))
        End If

        H05802.Text = StrConv(H05802.Text, vbNarrow)
        If Not Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05802.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05802
            End If
        Else
            H05802.Text = String.Format("{0:#,###,###,##0}", CDec(H05802.Text))
        End If

        ' H05902 ends the 様式22HF12N boxes of category ②. Only the three 11x boxes of this category
        ' remain.
        H05902.Text = StrConv(H05902.Text, vbNarrow)
        If Not Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05902.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05902
            End If
        Else
            H05902.Text = String.Format("{0:#,###,###,##0}", CDec(H05902.Text))
        End If

        ' H11302 to H11502 go to 様式22HF13N through Sql_Update_Set_03, together with H09302 to
        ' H09502.
        H11302.Text = StrConv(H11302.Text, vbNarrow)
        If Not Decimal.TryParse(H11302.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11302.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H11302
            End If
        Else
            ' "2,500.4" keeps its comma and loses the fraction, and it is shown as "2,500".
            H11302.Text = String.Format("{0:#,###,###,##0}", CDec(H11302.Text))
        End If

        H11402.Text = StrConv(H11402.Text, vbNarrow)
        If Not Decimal.TryParse(H11402.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11402.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H11402
            End If
        Else
            H11402.Text = String.Format("{0:#,###,###,##0}", CDec(H11402.Text))
        End If

        ' H11502 is the 54th box, the last of category ②. It takes the focus only when all 53
        ' boxes before it passed.
        H11502.Text = StrConv(H11502.Text, vbNarrow)
        If Not Decimal.TryParse(H11502.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11502.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H11502
            End If
        Else
            H11502.Text = String.Format("{0:#,###,###,##0}", CDec(H11502.Text))
        End If

        '③
        H01303.Text = StrConv(H01303.Text, vbNarrow)
        ' Category ③ repeats the same 27 boxes with the suffix 03. A failure here receives the
        ' focus only if none of the 54 boxes in ① and ② failed.
        If Not Decimal.TryParse(H01303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' H01303 is the 55th box overall. A failure here resets the box to "0" even when an
            ' earlier box already holds the focus.
            H01303.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01303
            End If
        Else
            H01303.Text = String.Format("{0:#,###,###,##0}", CDec(H01303.Text))
        End If

        ' H01303 to H01903 go to 様式22HF1N through Sql_Update_Set_01, the same statement that
        ' writes the 01 and 02 columns.
        H01403.Text = StrConv(H01403.Text, vbNarrow)
        If Not Decimal.TryParse(H01403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01403.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01403
            End If
        Else
            ' For example, "7" becomes "7" and "7.6" becomes "8". No separator appears below
            ' 1,000.
            H01403.Text = String.Format("{0:#,###,###,##0}", CDec(H01403.Text))
        End If

        H01503.Text = StrConv(H01503.Text, vbNarrow)
        If Not Decimal.TryParse(H01503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01503.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01503
            End If
        Else
            H01503.Text = String.Format("{0:#,###,###,##0}", CDec(H01503.Text))
        End If

        ' H01103 is the fourth box of category ③ and the 58th overall, after the three 013 to 015
        ' boxes.
        H01103.Text = StrConv(H01103.Text, vbNarrow)
        If Not Decimal.TryParse(H01103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01103.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01103
            End If
        Else
            H01103.Text = String.Format("{0:#,###,###,##0}", CDec(H01103.Text))
        End If

        H01203.Text = StrConv(H01203.Text, vbNarrow)
        If Not Decimal.TryParse(H01203.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01203.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01203
            End If
        Else
            H01203.Text = String.Format("{0:#,###,###,##0}", CDec(H01203.Text))
        End If

        ' Narrowing runs before the test, so full-width "５，０００" passes as "5,000". Without that
        ' step it would be judged in full-width form.
        H01703.Text = StrConv(H01703.Text, vbNarrow)
        If Not Decimal.TryParse(H01703.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01703.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01703
            End If
        Else
            H01703.Text = String.Format("{0:#,###,###,##0}", CDec(H01703.Text))
        End If

        H01803.Text = StrConv(H01803.Text, vbNarrow)
        If Not Decimal.TryParse(H01803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01803.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01803
            End If
        Else
            ' "1234.5" rounds away from zero to 1235 and is shown as "1,235".
            H01803.Text = String.Format("{0:#,###,###,##0}", CDec(H01803.Text))
        End If

        H01903.Text = StrConv(H01903.Text, vbNarrow)
        If Not Decimal.TryParse(H01903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01903.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01903
            End If
        Else
            H01903.Text = String.Format("{0:#,###,###,##0}", CDec(H01903.Text))
        End If

        ' H02303 to H02503 are written to 様式22HF12N by Sql_Update_Set_02.
        H02303.Text = StrConv(H02303.Text, vbNarrow)
        If Not Decimal.TryParse(H02303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02303.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H02303
            End If
        Else
            ' "0000" parses as zero and is shown as "0".
            H02303.Text = String.Format("{0:#,###,###,##0}", CDec(H02303.Text))
        End If

        H02403.Text = StrConv(H02403.Text, vbNarrow)
        If Not Decimal.TryParse(H02403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02403.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H02403
            End If
        Else
            H02403.Text = String.Format("{0:#,###,###,##0}", CDec(H02403.Text))
        End If

        ' H02503 is the 65th box. Like the rest, it is processed even after an earlier failure, so
        ' every invalid box is reset in this one pass.
        H02503.Text = StrConv(H02503.Text, vbNarrow)
        If Not Decimal.TryParse(H02503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02503.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H02503
            End If
        Else
            H02503.Text = String.Format("{0:#,###,###,##0}", CDec(H02503.Text))
        End If

        ' H09303 to H09503 go to 様式22HF13N through Sql_Update_Set_03, and here they are checked
        ' before the 053 group.
        H09303.Text = StrConv(H09303.Text, vbNarrow)
        If Not Decimal.TryParse(H09303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09303.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H09303
            End If
        Else
            H09303.Text = String.Format("{0:#,###,###,##0}", CDec(H09303.Text))
        End If

        H09403.Text = StrConv(H09403.Text, vbNarrow)
        If Not Decimal.TryParse(H09403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09403.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H09403
            End If
        Else
            ' "88888.8" rounds up to 88889 and is shown as "88,889".
            H09403.Text = String.Format("{0:#,###,###,##0}", CDec(H09403.Text))
        End If

        H09503.Text = StrConv(H09503.Text, vbNarrow)
        If Not Decimal.TryParse(H09503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09503.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H09503
            End If
        Else
            H09503.Text = String.Format("{0:#,###,###,##0}", CDec(H09503.Text))
        End If

        ' H05303 to H05503 are written to 様式22HF12N by Sql_Update_Set_02.
        H05303.Text = StrConv(H05303.Text, vbNarrow)
        If Not Decimal.TryParse(H05303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05303.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05303
            End If
        Else
            H05303.Text = String.Format("{0:#,###,###,##0}", CDec(H05303.Text))
        End If

        H05403.Text = StrConv(H05403.Text, vbNarrow)
        If Not Decimal.TryParse(H05403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05403.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05403
            End If
        Else
            H05403.Text = String.Format("{0:#,###,###,##0}", CDec(H05403.Text))
        End If

        ' H05503 is the 71st box. The box after it, H04103, is the ungrouped box of category ③.
        H05503.Text = StrConv(H05503.Text, vbNarrow)
        If Not Decimal.TryParse(H05503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05503.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05503
            End If
        Else
            H05503.Text = String.Format("{0:#,###,###,##0}", CDec(H05503.Text))
        End If

        ' H04103 is the 72nd box overall. Sql_Update_Set_01 writes it to 様式22HF1N.
        H04103.Text = StrConv(H04103.Text, vbNarrow)
        ' "1,234.5" passes this test. The Else branch then writes "1235", with no comma and no
        ' fraction.
        If Not Decimal.TryParse(H04103.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H04103.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H04103
            End If
        Else
            ' This box uses the same ungrouped, whole-number format as H04101, with no thousands
            ' separators.
            H04103.Text = String.Format("{0:0}", CDec(H04103.Text))
        End If

        ' H06303 to H06503 go to 様式22HF12N through Sql_Update_Set_02 and are checked before the
        ' 057 group.
        H06303.Text = StrConv(H06303.Text, vbNarrow)
        If Not Decimal.TryParse(H06303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06303.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H06303
            End If
        Else
            ' For example, "65432" becomes "65,432".
            H06303.Text = String.Format("{0:#,###,###,##0}", CDec(H06303.Text))
        End If

        H06403.Text = StrConv(H06403.Text, vbNarrow)
        If Not Decimal.TryParse(H06403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06403.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H06403
            End If
        Else
            H06403.Text = String.Format("{0:#,###,###,##0}", CDec(H06403.Text))
        End If

        H06503.Text = StrConv(H06503.Text, vbNarrow)
        If Not Decimal.TryParse(H06503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06503.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H06503
            End If
        Else
            H06503.Text = String.Format("{0:#,###,###,##0}", CDec(H06503.Text))
        End If

        ' H05703 to H05903 are the last 様式22HF12N boxes of category ③.
        H05703.Text = StrConv(H05703.Text, vbNarrow)
        If Not Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05703.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05703
            End If
        Else
            H05703.Text = String.Format("{0:#,###,###,##0}", CDec(H05703.Text))
        End If

        H05803.Text = StrConv(H05803.Text, vbNarrow)
        If Not Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05803.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05803
            End If
        Else
            ' "-0.4"-style fractions are avoided in examples, but whole negatives keep their sign:
            ' "-2500" becomes "-2,500".
            H05803.Text = String.Format("{0:#,###,###,##0}", CDec(H05803.Text))
        End If

        H05903.Text = StrConv(H05903.Text, vbNarrow)
        If Not Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05903.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05903
            End If
        Else
            H05903.Text = String.Format("{0:#,###,###,##0}", CDec(H05903.Text))
        End If

        ' H11303 to H11503 are written to 様式22HF13N by Sql_Update_Set_03.
        H11303.Text = StrConv(H11303.Text, vbNarrow)
        If Not Decimal.TryParse(H11303.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11303.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H11303
            End If
        Else
            H11303.Text = String.Format("{0:#,###,###,##0}", CDec(H11303.Text))
        End If

        H11403.Text = StrConv(H11403.Text, vbNarrow)
        If Not Decimal.TryParse(H11403.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11403.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H11403
            End If
        Else
            ' "20000.5" rounds away from zero and is shown as "20,001".
            H11403.Text = String.Format("{0:#,###,###,##0}", CDec(H11403.Text))
        End If

        ' H11503 is the 81st box, the last of category ③. It is the focus target only when all 80
        ' boxes before it passed.
        H11503.Text = StrConv(H11503.Text, vbNarrow)
        If Not Decimal.TryParse(H11503.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11503.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H11503
            End If
        Else
            H11503.Text = String.Format("{0:#,###,###,##0}", CDec(H11503.Text))
        End If

        '④
        H01304.Text = StrConv(H01304.Text, vbNarrow)
        ' Category ④ repeats the same 27 boxes with the suffix 04, and is the last to be checked.
        ' A failure here receives the focus only if none of the 81 boxes before it failed.
        If Not Decimal.TryParse(H01304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' H01304 is the 82nd box overall. It is reset on failure as usual, but it takes the
            ' focus only when the first 81 boxes passed.
            H01304.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01304
            End If
        Else
            H01304.Text = String.Format("{0:#,###,###,##0}", CDec(H01304.Text))
        End If

        ' H01304 to H01904 go to 様式22HF1N through Sql_Update_Set_01, which writes the suffix 01 to
        ' 04 columns of that table in one statement.
        H01404.Text = StrConv(H01404.Text, vbNarrow)
        If Not Decimal.TryParse(H01404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01404.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01404
            End If
        Else
            ' For example, "3141592" becomes "3,141,592".
            H01404.Text = String.Format("{0:#,###,###,##0}", CDec(H01404.Text))
        End If

        H01504.Text = StrConv(H01504.Text, vbNarrow)
        If Not Decimal.TryParse(H01504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01504.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01504
            End If
        Else
            H01504.Text = String.Format("{0:#,###,###,##0}", CDec(H01504.Text))
        End If

        ' H01104 is the 85th box overall. It comes fourth in category ④, after the 013 to 015
        ' boxes, as in the other categories.
        H01104.Text = StrConv(H01104.Text, vbNarrow)
        If Not Decimal.TryParse(H01104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01104.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01104
            End If
        Else
            H01104.Text = String.Format("{0:#,###,###,##0}", CDec(H01104.Text))
        End If

        H01204.Text = StrConv(H01204.Text, vbNarrow)
        If Not Decimal.TryParse(H01204.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01204.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01204
            End If
        Else
            H01204.Text = String.Format("{0:#,###,###,##0}", CDec(H01204.Text))
        End If

        ' Text that narrows to something with two decimal points, such as "1.2.3", fails the test
        ' and the box is reset to "0".
        H01704.Text = StrConv(H01704.Text, vbNarrow)
        If Not Decimal.TryParse(H01704.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01704.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01704
            End If
        Else
            H01704.Text = String.Format("{0:#,###,###,##0}", CDec(H01704.Text))
        End If

        H01804.Text = StrConv(H01804.Text, vbNarrow)
        If Not Decimal.TryParse(H01804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01804.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01804
            End If
        Else
            ' "49.5" rounds away from zero and is shown as "50".
            H01804.Text = String.Format("{0:#,###,###,##0}", CDec(H01804.Text))
        End If

        H01904.Text = StrConv(H01904.Text, vbNarrow)
        If Not Decimal.TryParse(H01904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H01904.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H01904
            End If
        Else
            H01904.Text = String.Format("{0:#,###,###,##0}", CDec(H01904.Text))
        End If

        ' H02304 to H02504 are read by Sql_Update_Set_02 and written to 様式22HF12N.
        H02304.Text = StrConv(H02304.Text, vbNarrow)
        If Not Decimal.TryParse(H02304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02304.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H02304
            End If
        Else
            H02304.Text = String.Format("{0:#,###,###,##0}", CDec(H02304.Text))
        End If

        H02404.Text = StrConv(H02404.Text, vbNarrow)
        If Not Decimal.TryParse(H02404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02404.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H02404
            End If
        Else
            H02404.Text = String.Format("{0:#,###,###,##0}", CDec(H02404.Text))
        End If

        ' H02504 is the 92nd box. Even if it fails, the blocks after it still run and reformat
        ' their own boxes.
        H02504.Text = StrConv(H02504.Text, vbNarrow)
        If Not Decimal.TryParse(H02504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H02504.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H02504
            End If
        Else
            H02504.Text = String.Format("{0:#,###,###,##0}", CDec(H02504.Text))
        End If

        ' H09304 to H09504 go to 様式22HF13N through Sql_Update_Set_03, ahead of the 053 group in
        ' checking order.
        H09304.Text = StrConv(H09304.Text, vbNarrow)
        If Not Decimal.TryParse(H09304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09304.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H09304
            End If
        Else
            H09304.Text = String.Format("{0:#,###,###,##0}", CDec(H09304.Text))
        End If

        H09404.Text = StrConv(H09404.Text, vbNarrow)
        If Not Decimal.TryParse(H09404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09404.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H09404
            End If
        Else
            ' For example, "10" stays "10", with no separator and no fraction.
            H09404.Text = String.Format("{0:#,###,###,##0}", CDec(H09404.Text))
        End If

        H09504.Text = StrConv(H09504.Text, vbNarrow)
        If Not Decimal.TryParse(H09504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09504.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H09504
            End If
        Else
            H09504.Text = String.Format("{0:#,###,###,##0}", CDec(H09504.Text))
        End If

        ' H05304 to H05504 are written to 様式22HF12N by Sql_Update_Set_02.
        H05304.Text = StrConv(H05304.Text, vbNarrow)
        If Not Decimal.TryParse(H05304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05304.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05304
            End If
        Else
            H05304.Text = String.Format("{0:#,###,###,##0}", CDec(H05304.Text))
        End If

        H05404.Text = StrConv(H05404.Text, vbNarrow)
        If Not Decimal.TryParse(H05404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05404.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05404
            End If
        Else
            H05404.Text = String.Format("{0:#,###,###,##0}", CDec(H05404.Text))
        End If

        ' H05504 is the 98th box. The box after it, H04104, is the last ungrouped box checked.
        H05504.Text = StrConv(H05504.Text, vbNarrow)
        If Not Decimal.TryParse(H05504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05504.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05504
            End If
        Else
            H05504.Text = String.Format("{0:#,###,###,##0}", CDec(H05504.Text))
        End If

        ' H04104 is the 99th box overall. Sql_Update_Set_01 writes it to 様式22HF1N.
        H04104.Text = StrConv(H04104.Text, vbNarrow)
        ' "9,999" passes here. The Else branch then drops the comma and writes "9999".
        If Not Decimal.TryParse(H04104.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H04104.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H04104
            End If
        Else
            ' This box uses the same ungrouped, whole-number format as H04101, with no thousands
            ' separators.
            H04104.Text = String.Format("{0:0}", CDec(H04104.Text))
        End If

        ' H06304 to H06504 are written by Sql_Update_Set_02 and checked before H05704 to H05904.
        H06304.Text = StrConv(H06304.Text, vbNarrow)
        If Not Decimal.TryParse(H06304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06304.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H06304
            End If
        Else
            ' For example, "777777" becomes "777,777".
            H06304.Text = String.Format("{0:#,###,###,##0}", CDec(H06304.Text))
        End If

        H06404.Text = StrConv(H06404.Text, vbNarrow)
        If Not Decimal.TryParse(H06404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06404.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H06404
            End If
        Else
            H06404.Text = String.Format("{0:#,###,###,##0}", CDec(H06404.Text))
        End If

        H06504.Text = StrConv(H06504.Text, vbNarrow)
        If Not Decimal.TryParse(H06504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06504.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H06504
            End If
        Else
            H06504.Text = String.Format("{0:#,###,###,##0}", CDec(H06504.Text))
        End If

        ' H05704 to H05904 are the last 様式22HF12N boxes of category ④ and of the whole check.
        H05704.Text = StrConv(H05704.Text, vbNarrow)
        If Not Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05704.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05704
            End If
        Else
            H05704.Text = String.Format("{0:#,###,###,##0}", CDec(H05704.Text))
        End If

        H05804.Text = StrConv(H05804.Text, vbNarrow)
        If Not Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05804.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05804
            End If
        Else
            H05804.Text = String.Format("{0:#,###,###,##0}", CDec(H05804.Text))
        End If

        ' For example, "abc" fails here, the box becomes "0", and the blocks below still run.
        H05904.Text = StrConv(H05904.Text, vbNarrow)
        If Not Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05904.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H05904
            End If
        Else
            H05904.Text = String.Format("{0:#,###,###,##0}", CDec(H05904.Text))
        End If

        ' H11304 to H11504 go to 様式22HF13N through Sql_Update_Set_03. These are the last three
        ' boxes checked.
        H11304.Text = StrConv(H11304.Text, vbNarrow)
        If Not Decimal.TryParse(H11304.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11304.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H11304
            End If
        Else
            ' "1500.5" rounds away from zero and is shown as "1,501".
            H11304.Text = String.Format("{0:#,###,###,##0}", CDec(H11304.Text))
        End If

        H11404.Text = StrConv(H11404.Text, vbNarrow)
        If Not Decimal.TryParse(H11404.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11404.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H11404
            End If
        Else
            H11404.Text = String.Format("{0:#,###,###,##0}", CDec(H11404.Text))
        End If

        ' H11504 is the 108th and last box. A failure here is the focus target only when all 107
        ' boxes before it passed.
        H11504.Text = StrConv(H11504.Text, vbNarrow)
        If Not Decimal.TryParse(H11504.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H11504.Text = 0
            If strFirstError = False Then
                strFirstError = True
                firstErrorFoucusTexbox = H11504
            End If
        Else
            ' After this rewrite, the only thing left to decide the result is strFirstError. No
            ' box is changed again before the method returns.
            H11504.Text = String.Format("{0:#,###,###,##0}", CDec(H11504.Text))
        End If

        ' This is reached after all 108 boxes have been processed, whether or not any failed. By
        ' this point every box holds either formatted digits or "0".
        If strFirstError = True Then
            ''//入力未チェック メッセージ表示
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' This is never Nothing here, because every branch that sets strFirstError to True
            ' assigns this box in the same step. Only one box gets the focus, even when many
            ' failed; the others show 0 with nothing pointing at them.
            firstErrorFoucusTexbox.Focus()
            ' The boxes stay rewritten when False is returned. Valid entries are already
            ' reformatted and invalid ones read 0, so what the user sees after the message is the
            ' normalized text, not what was typed.
            Return False
        End If
        ' This is reached only when every box passed. Each box's text is output of the format
        ' calls above, so it parses back to the whole value shown. The 041 boxes have no
        ' separators; all the others use commas.
        Return True

    End Function

End Class
