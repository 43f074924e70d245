Partial Public Class 基024F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Normalizes every amount box on the page in place and reports whether all of them held
    ''' numbers. Every field is processed even after a failure, so after one call each box holds
    ''' either its formatted number or "0". Returns False if any field failed and True otherwise.
    ''' The text boxes are changed whichever value is returned.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        ' Once set, this flag is never cleared in this method, so it means at least one field
        ' failed. It is set in the same step as objSrcObj, which keeps objSrcObj non-Nothing
        ' whenever the flag is True.
        Dim strTG As Boolean = False
        ' Holds a reference to the first text box that failed, so the same control object can be
        ' given focus after every field has been processed. It stays Nothing on a run where every
        ' box parses. It is read only inside the failure branch at the end, so this method never
        ' calls Focus on Nothing.
        Dim objSrcObj As System.Web.UI.WebControls.TextBox = Nothing 'データ入力不備コントロール（フォーカスセット用）

        '01301 事業活動収入合計 ************************
        H01301.Text = StrConv(H01301.Text, vbNarrow)
        ' Narrowing has to come before this test and before Decimal.Parse, which reads only ASCII
        ' digits; "１，２３４" is turned into "1,234" first. An empty box fails this test, so a blank
        ' field is treated as bad input rather than as zero.
        If Not (Decimal.TryParse(H01301.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            ' The Integer 0 is stored as the text "0" through implicit conversion. That is the
            ' same text the formatter produces for zero, so the field passes unchanged when it is
            ' checked again. The user's original entry is discarded here, not kept for correction.
            H01301.Text = 0
            ' Only the first failing control is recorded. Later failures are still reset to 0 but
            ' leave the focus target alone. The top-to-bottom order of these blocks therefore
            ' decides which field gets focus, not the layout of the page.
            If (strTG) = False Then
                ' For this first field the surrounding test always passes, because strTG is still
                ' False when the method starts. A bad H01301 therefore always becomes the focus
                ' target, whatever else fails later in the same call.
                strTG = True
                ' The control itself is kept, not its text, so the box that receives focus at the
                ' end is the same one that now shows 0.
                objSrcObj = H01301
            End If
        Else
            ' Rewrites the accepted text in place, using the current culture's group separator.
            ' For example, "1234567" becomes "1,234,567", "-5000" becomes "-5,000", and "0" stays
            ' "0" because the last placeholder is a required digit. The commas in the pattern only
            ' switch grouping on and do not cap the length, so "123456789012" still becomes
            ' "123,456,789,012". Any fraction is rounded off, so "1234.4" is shown as "1,234". The
            ' result has to stay acceptable to Decimal.TryParse and Decimal.Parse, because the same text
            ' is checked again on the next postback. Both accept the grouping commas as long as
            ' the culture is the same on both requests.
            H01301.Text = String.Format("{0:#,###,###,##0}", CDec(H01301.Text))
        End If

        '01401 事業活動支出合計 ************************
        H01401.Text = StrConv(H01401.Text, vbNarrow)
        ' The 0D passed as the result argument is a literal, so Visual Basic hands TryParse a
        ' temporary and the parsed Decimal is discarded. Only the Boolean is used, and the text is
        ' parsed a second time by CDec in the Else branch. Passing Nothing as the provider makes
        ' TryParse take signs, separators and currency symbols from the current culture.
        If Not (Decimal.TryParse(H01401.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            ' The box is reset before the flag is looked at, so every failing box shows 0 whether
            ' or not it becomes the focus target. For example, with H01301 = "abc" and H01401 =
            ' "xyz", both end up as "0" and focus goes to H01301.
            H01401.Text = 0
            ' From here on this test is False once any earlier field has failed. Later failures
            ' then cost only the reset to 0 and never move the focus target.
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01401
            End If
        Else
            ' CDec reads the same narrowed text that TryParse just accepted. Full-width input such
            ' as "４５，０００" therefore reaches both calls as "45,000" and is written back as
            ' "45,000".
            H01401.Text = String.Format("{0:#,###,###,##0}", CDec(H01401.Text))
        End If

        '01501 うち役員報酬 ************************
        H01501.Text = StrConv(H01501.Text, vbNarrow)
        ' NumberStyles.Any allows leading and trailing white space, so " 300 " is accepted and
        ' comes back as "300". A box that holds only a full-width space is narrowed to a single
        ' space, which has no digits, so it fails and is reset to 0 just like a blank box.
        If Not (Decimal.TryParse(H01501.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01501.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01501
            End If
        Else
            ' Leading zeros and a plus sign disappear because only the parsed value is written
            ' back. "+0070" is read as 70 and shown as "70".
            H01501.Text = String.Format("{0:#,###,###,##0}", CDec(H01501.Text))
        End If

        '01701 うち非常勤職員給与 ************************
        H01701.Text = StrConv(H01701.Text, vbNarrow)
        ' NumberStyles.Any includes AllowParentheses, so an entry written as "(1500)" is read as
        ' -1500 and rewritten as "-1,500". The full-width form "（１５００）" gives the same result,
        ' because narrowing turns its brackets and digits into ASCII first.
        If Not (Decimal.TryParse(H01701.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01701.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01701
            End If
        Else
            ' A trailing sign is accepted as well. "800-" parses as -800 and is shown as "-800",
            ' so after one pass the sign sits in front.
            H01701.Text = String.Format("{0:#,###,###,##0}", CDec(H01701.Text))
        End If

        '01801 うち短時間勤務職員給与 ************************
        H01801.Text = StrConv(H01801.Text, vbNarrow)
        ' Text whose size is outside the Decimal range, such as "1e30", makes TryParse return
        ' False. It is treated as bad input and reset to 0 and never reaches CDec, so the
        ' conversion in the Else branch only sees values that fit.
        If Not (Decimal.TryParse(H01801.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01801.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01801
            End If
        Else
            ' AllowExponent is part of NumberStyles.Any, so scientific notation passes. "2e3" is
            ' read as 2000 and stored as "2,000", and "1.5E4" becomes "15,000". The exponent form
            ' does not survive the rewrite.
            H01801.Text = String.Format("{0:#,###,###,##0}", CDec(H01801.Text))
        End If

        '01901 うち期間業務職員給与 ************************
        H01901.Text = StrConv(H01901.Text, vbNarrow)
        ' The current culture's currency symbol is allowed by NumberStyles.Any, so an amount typed
        ' with that symbol in front passes this test. The format writes back only the number, so
        ' the symbol is gone from the box afterwards.
        If Not (Decimal.TryParse(H01901.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01901.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01901
            End If
        Else
            ' Custom numeric formatting rounds a midpoint away from zero. "2.5" becomes "3",
            ' "-2.5" becomes "-3" and "2.49" becomes "2". The stored text is the rounded figure,
            ' so the fraction is lost for any later postback.
            H01901.Text = String.Format("{0:#,###,###,##0}", CDec(H01901.Text))
        End If

        '01101 人件費計（再計算） ************************
        H01101.Text = StrConv(H01101.Text, vbNarrow)
        ' H01101 is checked after H01901 even though its code is lower. If H01901 and H01101 are
        ' both left blank, both become 0 and focus lands on H01901, because it is checked first.
        If Not (Decimal.TryParse(H01101.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01101.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01101
            End If
        Else
            ' Checked like a typed amount. No recalculation happens in this method, so whatever
            ' number is in the box is kept and formatted.
            H01101.Text = String.Format("{0:#,###,###,##0}", CDec(H01101.Text))
        End If

        '01201 減価償却額 ************************
        H01201.Text = StrConv(H01201.Text, vbNarrow)
        ' A decimal point on its own, or a lone sign such as "-", has no digits. TryParse rejects
        ' it and H01201 is reset to 0.
        If Not (Decimal.TryParse(H01201.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01201.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01201
            End If
        Else
            ' Grouping commas do not have to be in the usual places for parsing to succeed once a
            ' digit has been read. "12,34" is read as 1234 and rewritten with proper grouping as
            ' "1,234".
            H01201.Text = String.Format("{0:#,###,###,##0}", CDec(H01201.Text))
        End If

        '02301 支払地代家賃 ************************
        H02301.Text = StrConv(H02301.Text, vbNarrow)
        ' An entry that mixes digits with letters, such as "12a", fails as a whole. The digits are
        ' not salvaged, so H02301 becomes 0 and the typed text is lost.
        If Not (Decimal.TryParse(H02301.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H02301.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H02301
            End If
        Else
            ' No range is enforced. A negative or very large figure in H02301 is kept as long as
            ' it parses, because only the text's numeric form decides pass or fail here.
            H02301.Text = String.Format("{0:#,###,###,##0}", CDec(H02301.Text))
        End If

        '02401 福利厚生費 ************************
        H02401.Text = StrConv(H02401.Text, vbNarrow)
        ' Narrowing turns a full-width minus "－" into "-", so "－２，０００" is read as -2000 and shown
        ' as "-2,000" instead of being rejected as non-numeric.
        If Not (Decimal.TryParse(H02401.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H02401.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H02401
            End If
        Else
            ' The text is rebuilt from the Decimal value, so trailing zeros in a fraction have no
            ' effect. "1200.00" and "1200" both come back as "1,200".
            H02401.Text = String.Format("{0:#,###,###,##0}", CDec(H02401.Text))
        End If

        '02501 通信運搬費 ************************
        H02501.Text = StrConv(H02501.Text, vbNarrow)
        If Not (Decimal.TryParse(H02501.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H02501.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H02501
            End If
        Else
            ' The rewritten Text is what the page sends back in its response, so after the
            ' postback that ran this check the user sees the normalized value, for example "3,000"
            ' for a typed "３０００".
            H02501.Text = String.Format("{0:#,###,###,##0}", CDec(H02501.Text))
        End If


        '03701 交際費 ************************
        H03701.Text = StrConv(H03701.Text, vbNarrow)
        ' Each box is handled on its own. A bad H03701 does not stop H03801 and the rest from
        ' being narrowed and formatted in the same call.
        If Not (Decimal.TryParse(H03701.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H03701.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H03701
            End If
        Else
            H03701.Text = String.Format("{0:#,###,###,##0}", CDec(H03701.Text))
        End If

        '03801 雑費 ************************
        H03801.Text = StrConv(H03801.Text, vbNarrow)
        ' Full-width letters are narrowed too, so "ｘｙｚ" reaches TryParse as "xyz", fails, and
        ' H03801 is reset to 0 like any other non-numeric entry.
        If Not (Decimal.TryParse(H03801.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H03801.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H03801
            End If
        Else
            H03801.Text = String.Format("{0:#,###,###,##0}", CDec(H03801.Text))
        End If

        '03901 特別支出 ************************
        H03901.Text = StrConv(H03901.Text, vbNarrow)
        ' Commas with no digits, such as ",,", fail because the parser accepts group separators
        ' only after a digit. H03901 then becomes 0.
        If Not (Decimal.TryParse(H03901.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H03901.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H03901
            End If
        Else
            H03901.Text = String.Format("{0:#,###,###,##0}", CDec(H03901.Text))
        End If

        '09301 事業費 ************************
        H09301.Text = StrConv(H09301.Text, vbNarrow)
        ' Only one decimal separator is allowed, so "1.2.3" is rejected and H09301 becomes 0.
        If Not (Decimal.TryParse(H09301.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H09301.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H09301
            End If
        Else
            H09301.Text = String.Format("{0:#,###,###,##0}", CDec(H09301.Text))
        End If

        '09401 管理費 ************************
        H09401.Text = StrConv(H09401.Text, vbNarrow)
        ' Whatever H09301 held, H09401 is still examined. A run with several bad boxes resets all
        ' of them in this one pass, so the user does not uncover errors one postback at a time.
        If Not (Decimal.TryParse(H09401.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H09401.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H09401
            End If
        Else
            H09401.Text = String.Format("{0:#,###,###,##0}", CDec(H09401.Text))
        End If

        '09501 事業費・管理費計（再計算） ************************
        H09501.Text = StrConv(H09501.Text, vbNarrow)
        ' H09501 is not compared with H09301 plus H09401. With H09301 = "100", H09401 = "100" and
        ' H09501 = "500", all three pass and keep their values.
        If Not (Decimal.TryParse(H09501.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H09501.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H09501
            End If
        Else
            H09501.Text = String.Format("{0:#,###,###,##0}", CDec(H09501.Text))
        End If

        '05301 就労支援事業収入合計（再計算） ************************
        H05301.Text = StrConv(H05301.Text, vbNarrow)
        ' H05301 keeps the figure that was typed, and the format alone decides its text. "１０００００"
        ' narrows to "100000" and is stored as "100,000".
        If Not (Decimal.TryParse(H05301.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05301.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05301
            End If
        Else
            H05301.Text = String.Format("{0:#,###,###,##0}", CDec(H05301.Text))
        End If

        '05401 就労支援事業支出合計 ************************
        H05401.Text = StrConv(H05401.Text, vbNarrow)
        ' A value that was already formatted on an earlier postback, such as "2,400", passes again
        ' and is rewritten to the same "2,400", so repeated checks leave an accepted box
        ' unchanged.
        If Not (Decimal.TryParse(H05401.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05401.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05401
            End If
        Else
            H05401.Text = String.Format("{0:#,###,###,##0}", CDec(H05401.Text))
        End If

        '05501 就労支援事業収支差額（再計算） ************************
        H05501.Text = StrConv(H05501.Text, vbNarrow)
        ' This balance can be negative. The minus sign survives formatting, so "-12000" becomes
        ' "-12,000" and still passes the next check.
        If Not (Decimal.TryParse(H05501.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            ' H05501 is not derived from H05301 and H05401 here. With those at "1,000" and "400",
            ' a typed "0" in H05501 stays "0" and passes.
            H05501.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05501
            End If
        Else
            H05501.Text = String.Format("{0:#,###,###,##0}", CDec(H05501.Text))
        End If

        '05701 平均工賃月額　＝　Ｃ÷Ｂ ************************
        H05701.Text = StrConv(H05701.Text, vbNarrow)
        ' The format rounds the shown average to whole units, so "15234.6" becomes "15,235". The
        ' field is only checked for numeric form here and is not recomputed from C and B.
        If Not (Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            ' A blank average is handled like any blank amount. It becomes 0 and, if nothing
            ' earlier failed, takes focus, even though its label describes it as a quotient.
            H05701.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05701
            End If
        Else
            H05701.Text = String.Format("{0:#,###,###,##0}", CDec(H05701.Text))
        End If

        '05801 加算額 ************************
        H05801.Text = StrConv(H05801.Text, vbNarrow)
        If Not (Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            ' Because blanks are rejected and then rewritten as "0", a form with only an empty
            ' H05801 fails on the first submit and shows 0 there. If the user submits again
            ' unchanged, that box now parses and, with nothing else wrong, the method returns
            ' True.
            H05801.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05801
            End If
        Else
            H05801.Text = String.Format("{0:#,###,###,##0}", CDec(H05801.Text))
        End If

        '05901 工賃変更加算額 ************************
        H05901.Text = StrConv(H05901.Text, vbNarrow)
        ' The reset value 0 is written with no formatting, but for zero that is the same text the
        ' amount format would give, so no box ever needs a second pass to reach its final form.
        If Not (Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05901.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05901
            End If
        Else
            H05901.Text = String.Format("{0:#,###,###,##0}", CDec(H05901.Text))
        End If

        '04101 開始月 ************************
        H04101.Text = StrConv(H04101.Text, vbNarrow)
        ' A month typed as "1,2" parses as 12 because grouping commas are accepted. The
        ' whole-number format then writes "12", so the comma does not reach the stored month.
        If Not (Decimal.TryParse(H04101.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H04101.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H04101
            End If
        Else
            ' The start month uses "{0:0}" instead of the grouped amount format. There are no
            ' separators, and the value is rounded to a whole number, so "０４" becomes "4" and
            ' "3.6" becomes "4". Only numeric form is tested here, so values such as 0 or 13 pass
            ' this check. A non-numeric month is reset to 0 like the amounts.
            H04101.Text = String.Format("{0:0}", CDec(H04101.Text))
        End If

        '06301 期間計 合計（再計算） ************************
        H06301.Text = StrConv(H06301.Text, vbNarrow)
        ' Fractions below one half vanish when formatted. "0.4" becomes "0", which then passes
        ' every later check unchanged.
        If Not (Decimal.TryParse(H06301.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06301.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H06301
            End If
        Else
            H06301.Text = String.Format("{0:#,###,###,##0}", CDec(H06301.Text))
        End If

        '06401 期間計 加算額から工賃変更加算額を除いた額 ************************
        H06401.Text = StrConv(H06401.Text, vbNarrow)
        ' H06401 gets the same narrowing, test and reset as the other amounts. A bad entry here
        ' takes focus only if every box checked before it in this method passed.
        If Not (Decimal.TryParse(H06401.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06401.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H06401
            End If
        Else
            H06401.Text = String.Format("{0:#,###,###,##0}", CDec(H06401.Text))
        End If

        '06501 期間計 工賃変更加算額 ************************
        H06501.Text = StrConv(H06501.Text, vbNarrow)
        ' A value like "１．５" narrows to "1.5" and then rounds to "2" in the stored text.
        If Not (Decimal.TryParse(H06501.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06501.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H06501
            End If
        Else
            H06501.Text = String.Format("{0:#,###,###,##0}", CDec(H06501.Text))
        End If

        '07701 借入金利息補助理念分（再計算） ************************
        H07701.Text = StrConv(H07701.Text, vbNarrow)
        ' H07701 accepts negative amounts and parenthesized negatives alike. "(300)" and "-300"
        ' both end up stored as "-300".
        If Not (Decimal.TryParse(H07701.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H07701.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H07701
            End If
        Else
            H07701.Text = String.Format("{0:#,###,###,##0}", CDec(H07701.Text))
        End If

        '07801 経常経費補助金額（再計算） ************************
        H07801.Text = StrConv(H07801.Text, vbNarrow)
        ' As with the other amounts, whitespace inside the number is not allowed. "12 000" fails
        ' and H07801 becomes 0 unless the culture's group separator is a space.
        If Not (Decimal.TryParse(H07801.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H07801.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H07801
            End If
        Else
            H07801.Text = String.Format("{0:#,###,###,##0}", CDec(H07801.Text))
        End If

        '07901 補助金額計（再計算） ************************
        H07901.Text = StrConv(H07901.Text, vbNarrow)
        ' H07901 is not checked against H07701 and H07801. Any numeric text is accepted and
        ' formatted as it stands.
        If Not (Decimal.TryParse(H07901.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H07901.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H07901
            End If
        Else
            H07901.Text = String.Format("{0:#,###,###,##0}", CDec(H07901.Text))
        End If

        '11301 合計(H01301+H05301)（再計算） ************************
        H11301.Text = StrConv(H11301.Text, vbNarrow)
        ' Only numeric form is checked. This method does not compare the value with the sum of
        ' H01301 and H05301.
        If Not (Decimal.TryParse(H11301.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H11301.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H11301
            End If
        Else
            H11301.Text = String.Format("{0:#,###,###,##0}", CDec(H11301.Text))
        End If

        '11401 合計(H01401+H05401) ************************
        H11401.Text = StrConv(H11401.Text, vbNarrow)
        If Not (Decimal.TryParse(H11401.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            ' H11401 is checked only for numeric form. With H01401 = "200" and H05401 = "300", a
            ' value of "0" here still passes.
            H11401.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H11401
            End If
        Else
            H11401.Text = String.Format("{0:#,###,###,##0}", CDec(H11401.Text))
        End If

        '11501 合計(H01501+H05501) ************************
        H11501.Text = StrConv(H11501.Text, vbNarrow)
        If Not (Decimal.TryParse(H11501.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            ' When H11501 is the first failure of the whole first column, it still takes focus
            ' ahead of any failure in the ...02, ...03 or ...04 fields that follow.
            H11501.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H11501
            End If
        Else
            H11501.Text = String.Format("{0:#,###,###,##0}", CDec(H11501.Text))
        End If

        '01302 人件費支出 ************************
        H01302.Text = StrConv(H01302.Text, vbNarrow)
        ' The ...02 fields repeat the first column's checks item for item. Because they run after
        ' every ...01 field, a bad ...01 entry takes focus ahead of any bad ...02 entry.
        If Not (Decimal.TryParse(H01302.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01302.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01302
            End If
        Else
            ' The second column uses the same amount format, so "２５００００" in H01302 is stored as
            ' "250,000".
            H01302.Text = String.Format("{0:#,###,###,##0}", CDec(H01302.Text))
        End If

        '01402 うち本部（事務局）繰入額 ************************
        H01402.Text = StrConv(H01402.Text, vbNarrow)
        If Not (Decimal.TryParse(H01402.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            ' The rows H01402 to H01902 share one label but are separate controls. Each is
            ' narrowed, tested and reset on its own, so a blank H01502 does not affect H01402.
            H01402.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01402
            End If
        Else
            H01402.Text = String.Format("{0:#,###,###,##0}", CDec(H01402.Text))
        End If

        '01502 うち本部（事務局）繰入額 ************************
        H01502.Text = StrConv(H01502.Text, vbNarrow)
        If Not (Decimal.TryParse(H01502.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01502.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01502
            End If
        Else
            H01502.Text = String.Format("{0:#,###,###,##0}", CDec(H01502.Text))
        End If

        '01702 うち本部（事務局）繰入額 ************************
        H01702.Text = StrConv(H01702.Text, vbNarrow)
        If Not (Decimal.TryParse(H01702.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01702.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01702
            End If
        Else
            H01702.Text = String.Format("{0:#,###,###,##0}", CDec(H01702.Text))
        End If

        '01802 うち本部（事務局）繰入額 ************************
        H01802.Text = StrConv(H01802.Text, vbNarrow)
        If Not (Decimal.TryParse(H01802.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01802.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01802
            End If
        Else
            H01802.Text = String.Format("{0:#,###,###,##0}", CDec(H01802.Text))
        End If

        '01902 うち本部（事務局）繰入額 ************************
        H01902.Text = StrConv(H01902.Text, vbNarrow)
        If Not (Decimal.TryParse(H01902.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01902.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01902
            End If
        Else
            H01902.Text = String.Format("{0:#,###,###,##0}", CDec(H01902.Text))
        End If

        '01102 人件費支出小計 ************************
        H01102.Text = StrConv(H01102.Text, vbNarrow)
        If Not (Decimal.TryParse(H01102.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            ' If H01102 is blank while H11501 from the first column is also bad, focus stays on
            ' H11501, because every first-column field is checked before this one.
            H01102.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01102
            End If
        Else
            H01102.Text = String.Format("{0:#,###,###,##0}", CDec(H01102.Text))
        End If

        '01202 減価償却額 ************************
        H01202.Text = StrConv(H01202.Text, vbNarrow)
        If Not (Decimal.TryParse(H01202.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01202.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01202
            End If
        Else
            H01202.Text = String.Format("{0:#,###,###,##0}", CDec(H01202.Text))
        End If

        '02302 支払地代家賃 ************************
        H02302.Text = StrConv(H02302.Text, vbNarrow)
        If Not (Decimal.TryParse(H02302.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            ' H02302 is written back from the parsed value, so "3000.0" and "3,000" both end up as
            ' "3,000".
            H02302.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H02302
            End If
        Else
            H02302.Text = String.Format("{0:#,###,###,##0}", CDec(H02302.Text))
        End If

        '02402 福利厚生費 ************************
        H02402.Text = StrConv(H02402.Text, vbNarrow)
        If Not (Decimal.TryParse(H02402.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H02402.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H02402
            End If
        Else
            H02402.Text = String.Format("{0:#,###,###,##0}", CDec(H02402.Text))
        End If

        '02502 通信運搬費 ************************
        H02502.Text = StrConv(H02502.Text, vbNarrow)
        If Not (Decimal.TryParse(H02502.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H02502.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H02502
            End If
        Else
            H02502.Text = String.Format("{0:#,###,###,##0}", CDec(H02502.Text))
        End If


        '03702 交際費 ************************
        H03702.Text = StrConv(H03702.Text, vbNarrow)
        ' A failure here resets only H03702. Boxes that were already checked keep their newly
        ' formatted text even though the method will return False.
        If Not (Decimal.TryParse(H03702.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H03702.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H03702
            End If
        Else
            H03702.Text = String.Format("{0:#,###,###,##0}", CDec(H03702.Text))
        End If

        '03802 雑費 ************************
        H03802.Text = StrConv(H03802.Text, vbNarrow)
        If Not (Decimal.TryParse(H03802.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H03802.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H03802
            End If
        Else
            H03802.Text = String.Format("{0:#,###,###,##0}", CDec(H03802.Text))
        End If

        '03902 特別支出 ************************
        H03902.Text = StrConv(H03902.Text, vbNarrow)
        If Not (Decimal.TryParse(H03902.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H03902.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H03902
            End If
        Else
            H03902.Text = String.Format("{0:#,###,###,##0}", CDec(H03902.Text))
        End If

        '09302 事業費 ************************
        H09302.Text = StrConv(H09302.Text, vbNarrow)
        ' "(0)" is a valid entry for H09302 because parentheses are allowed around zero as well.
        ' It is read as zero and stored as "0".
        If Not (Decimal.TryParse(H09302.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H09302.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H09302
            End If
        Else
            H09302.Text = String.Format("{0:#,###,###,##0}", CDec(H09302.Text))
        End If

        '09402 管理費 ************************
        H09402.Text = StrConv(H09402.Text, vbNarrow)
        If Not (Decimal.TryParse(H09402.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H09402.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H09402
            End If
        Else
            H09402.Text = String.Format("{0:#,###,###,##0}", CDec(H09402.Text))
        End If

        '09502 事業費・管理費計 ************************
        H09502.Text = StrConv(H09502.Text, vbNarrow)
        If Not (Decimal.TryParse(H09502.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H09502.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H09502
            End If
        Else
            H09502.Text = String.Format("{0:#,###,###,##0}", CDec(H09502.Text))
        End If

        '05302 就労支援事業収入合計 ************************
        H05302.Text = StrConv(H05302.Text, vbNarrow)
        ' Scientific notation is accepted in this column too, so "1e5" in H05302 becomes
        ' "100,000".
        If Not (Decimal.TryParse(H05302.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05302.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05302
            End If
        Else
            H05302.Text = String.Format("{0:#,###,###,##0}", CDec(H05302.Text))
        End If

        '05402 就労支援事業支出合計 ************************
        H05402.Text = StrConv(H05402.Text, vbNarrow)
        If Not (Decimal.TryParse(H05402.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05402.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05402
            End If
        Else
            H05402.Text = String.Format("{0:#,###,###,##0}", CDec(H05402.Text))
        End If

        '05502 就労支援事業収支差額 ************************
        H05502.Text = StrConv(H05502.Text, vbNarrow)
        If Not (Decimal.TryParse(H05502.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05502.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05502
            End If
        Else
            H05502.Text = String.Format("{0:#,###,###,##0}", CDec(H05502.Text))
        End If

        '05702 平均工賃月額　＝　Ｃ÷Ｂ ************************
        H05702.Text = StrConv(H05702.Text, vbNarrow)
        ' This column's average is rounded the same way: "8000.5" is a midpoint and rounds away
        ' from zero to "8,001".
        If Not (Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05702.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05702
            End If
        Else
            H05702.Text = String.Format("{0:#,###,###,##0}", CDec(H05702.Text))
        End If

        '05802 加算額 ************************
        H05802.Text = StrConv(H05802.Text, vbNarrow)
        If Not (Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05802.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05802
            End If
        Else
            H05802.Text = String.Format("{0:#,###,###,##0}", CDec(H05802.Text))
        End If

        '05902 工賃変更加算額 ************************
        H05902.Text = StrConv(H05902.Text, vbNarrow)
        If Not (Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05902.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05902
            End If
        Else
            H05902.Text = String.Format("{0:#,###,###,##0}", CDec(H05902.Text))
        End If

        '04102 開始月 ************************
        H04102.Text = StrConv(H04102.Text, vbNarrow)
        ' The start month is rounded like the amounts, so "12.5" becomes "13". Because no range is
        ' checked, that 13 is accepted as it stands.
        If Not (Decimal.TryParse(H04102.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H04102.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H04102
            End If
        Else
            ' Same whole-number format as H04101, for this column's start month; "０５" becomes "5".
            H04102.Text = String.Format("{0:0}", CDec(H04102.Text))
        End If

        '06302 期間計 合計 ************************
        H06302.Text = StrConv(H06302.Text, vbNarrow)
        ' A number with a trailing minus, "500-", is accepted in H06302 and stored as "-500".
        If Not (Decimal.TryParse(H06302.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06302.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H06302
            End If
        Else
            H06302.Text = String.Format("{0:#,###,###,##0}", CDec(H06302.Text))
        End If

        '06402 期間計 加算額から工賃変更加算額を除いた額 ************************
        H06402.Text = StrConv(H06402.Text, vbNarrow)
        If Not (Decimal.TryParse(H06402.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06402.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H06402
            End If
        Else
            H06402.Text = String.Format("{0:#,###,###,##0}", CDec(H06402.Text))
        End If

        '06502 期間計 工賃変更加算額 ************************
        H06502.Text = StrConv(H06502.Text, vbNarrow)
        If Not (Decimal.TryParse(H06502.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06502.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H06502
            End If
        Else
            H06502.Text = String.Format("{0:#,###,###,##0}", CDec(H06502.Text))
        End If

        '07702 借入金利息補助理念分 ************************
        H07702.Text = StrConv(H07702.Text, vbNarrow)
        ' H07702 follows the same rule as H07701: a value that fits Decimal but has many digits is
        ' kept in full with grouping added.
        If Not (Decimal.TryParse(H07702.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H07702.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H07702
            End If
        Else
            H07702.Text = String.Format("{0:#,###,###,##0}", CDec(H07702.Text))
        End If

        '07802 経常経費補助金額 ************************
        H07802.Text = StrConv(H07802.Text, vbNarrow)
        If Not (Decimal.TryParse(H07802.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H07802.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H07802
            End If
        Else
            H07802.Text = String.Format("{0:#,###,###,##0}", CDec(H07802.Text))
        End If

        '07902 補助金額計 ************************
        H07902.Text = StrConv(H07902.Text, vbNarrow)
        If Not (Decimal.TryParse(H07902.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H07902.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H07902
            End If
        Else
            H07902.Text = String.Format("{0:#,###,###,##0}", CDec(H07902.Text))
        End If

        '11302 合計(H01302+H05302) ************************
        H11302.Text = StrConv(H11302.Text, vbNarrow)
        ' H11302 is not compared with H01302 plus H05302. Any numeric text passes and is only
        ' reformatted.
        If Not (Decimal.TryParse(H11302.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H11302.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H11302
            End If
        Else
            H11302.Text = String.Format("{0:#,###,###,##0}", CDec(H11302.Text))
        End If


        '11402 合計(H01402+H05402) ************************
        H11402.Text = StrConv(H11402.Text, vbNarrow)
        ' When the first two columns are all valid and H11402 fails, it is the focus target unless
        ' something earlier in the second column failed first.
        If Not (Decimal.TryParse(H11402.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H11402.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H11402
            End If
        Else
            H11402.Text = String.Format("{0:#,###,###,##0}", CDec(H11402.Text))
        End If

        '11502 合計(H01502+H05502) ************************
        H11502.Text = StrConv(H11502.Text, vbNarrow)
        If Not (Decimal.TryParse(H11502.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H11502.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H11502
            End If
        Else
            H11502.Text = String.Format("{0:#,###,###,##0}", CDec(H11502.Text))
        End If

        '01303 人件費支出 ************************
        H01303.Text = StrConv(H01303.Text, vbNarrow)
        ' The ...03 fields repeat the same checks. Any failure in the ...01 or ...02 fields above
        ' already holds the focus target, so a bad ...03 entry gets focus only when those all
        ' passed.
        If Not (Decimal.TryParse(H01303.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01303.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01303
            End If
        Else
            ' The third column is normalized the same way. "７，５００" in H01303 narrows to "7,500",
            ' passes and is rewritten as "7,500".
            H01303.Text = String.Format("{0:#,###,###,##0}", CDec(H01303.Text))
        End If

        '01403 うち本部（事務局）繰入額 ************************
        H01403.Text = StrConv(H01403.Text, vbNarrow)
        If Not (Decimal.TryParse(H01403.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01403.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01403
            End If
        Else
            H01403.Text = String.Format("{0:#,###,###,##0}", CDec(H01403.Text))
        End If

        '01503 うち本部（事務局）繰入額 ************************
        H01503.Text = StrConv(H01503.Text, vbNarrow)
        If Not (Decimal.TryParse(H01503.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01503.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01503
            End If
        Else
            H01503.Text = String.Format("{0:#,###,###,##0}", CDec(H01503.Text))
        End If

        '01703 うち本部（事務局）繰入額 ************************
        H01703.Text = StrConv(H01703.Text, vbNarrow)
        ' A rejected H01703 shows 0 after the postback, so the user's original text cannot be
        ' recovered from the box.
        If Not (Decimal.TryParse(H01703.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01703.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01703
            End If
        Else
            H01703.Text = String.Format("{0:#,###,###,##0}", CDec(H01703.Text))
        End If

        '01803 うち本部（事務局）繰入額 ************************
        H01803.Text = StrConv(H01803.Text, vbNarrow)
        If Not (Decimal.TryParse(H01803.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01803.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01803
            End If
        Else
            H01803.Text = String.Format("{0:#,###,###,##0}", CDec(H01803.Text))
        End If

        '01903 うち本部（事務局）繰入額 ************************
        H01903.Text = StrConv(H01903.Text, vbNarrow)
        If Not (Decimal.TryParse(H01903.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01903.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01903
            End If
        Else
            H01903.Text = String.Format("{0:#,###,###,##0}", CDec(H01903.Text))
        End If

        '01103 人件費支出小計 ************************
        H01103.Text = StrConv(H01103.Text, vbNarrow)
        ' H01103 is checked after the detail rows H01303 to H01903, so a failure in any of those
        ' rows takes focus before a failure here.
        If Not (Decimal.TryParse(H01103.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01103.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01103
            End If
        Else
            H01103.Text = String.Format("{0:#,###,###,##0}", CDec(H01103.Text))
        End If

        '01203 減価償却額 ************************
        H01203.Text = StrConv(H01203.Text, vbNarrow)
        If Not (Decimal.TryParse(H01203.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01203.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01203
            End If
        Else
            H01203.Text = String.Format("{0:#,###,###,##0}", CDec(H01203.Text))
        End If

        '02303 支払地代家賃 ************************
        H02303.Text = StrConv(H02303.Text, vbNarrow)
        If Not (Decimal.TryParse(H02303.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H02303.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H02303
            End If
        Else
            H02303.Text = String.Format("{0:#,###,###,##0}", CDec(H02303.Text))
        End If

        '02403 福利厚生費 ************************
        H02403.Text = StrConv(H02403.Text, vbNarrow)
        ' Only the current culture's separators are recognized. Narrowed full-width commas and
        ' periods become the ASCII ones, which the parse then reads under that culture.
        If Not (Decimal.TryParse(H02403.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H02403.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H02403
            End If
        Else
            H02403.Text = String.Format("{0:#,###,###,##0}", CDec(H02403.Text))
        End If

        '02503 通信運搬費 ************************
        H02503.Text = StrConv(H02503.Text, vbNarrow)
        If Not (Decimal.TryParse(H02503.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H02503.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H02503
            End If
        Else
            H02503.Text = String.Format("{0:#,###,###,##0}", CDec(H02503.Text))
        End If

        '03703 交際費 ************************
        H03703.Text = StrConv(H03703.Text, vbNarrow)
        If Not (Decimal.TryParse(H03703.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H03703.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H03703
            End If
        Else
            H03703.Text = String.Format("{0:#,###,###,##0}", CDec(H03703.Text))
        End If

        '03803 雑費 ************************
        H03803.Text = StrConv(H03803.Text, vbNarrow)
        If Not (Decimal.TryParse(H03803.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H03803.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H03803
            End If
        Else
            H03803.Text = String.Format("{0:#,###,###,##0}", CDec(H03803.Text))
        End If

        '03903 特別支出 ************************
        H03903.Text = StrConv(H03903.Text, vbNarrow)
        If Not (Decimal.TryParse(H03903.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H03903.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H03903
            End If
        Else
            H03903.Text = String.Format("{0:#,###,###,##0}", CDec(H03903.Text))
        End If

        '09303 事業費 ************************
        H09303.Text = StrConv(H09303.Text, vbNarrow)
        ' A full-width entry like "－（１００）" mixes two negative markers. Such combinations are left
        ' entirely to TryParse, and the box becomes 0 whenever it rejects them.
        If Not (Decimal.TryParse(H09303.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H09303.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H09303
            End If
        Else
            H09303.Text = String.Format("{0:#,###,###,##0}", CDec(H09303.Text))
        End If

        '09403 管理費 ************************
        H09403.Text = StrConv(H09403.Text, vbNarrow)
        If Not (Decimal.TryParse(H09403.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H09403.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H09403
            End If
        Else
            H09403.Text = String.Format("{0:#,###,###,##0}", CDec(H09403.Text))
        End If

        '09503 事業費・管理費計 ************************
        H09503.Text = StrConv(H09503.Text, vbNarrow)
        If Not (Decimal.TryParse(H09503.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H09503.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H09503
            End If
        Else
            H09503.Text = String.Format("{0:#,###,###,##0}", CDec(H09503.Text))
        End If

        '05303 就労支援事業収入合計 ************************
        H05303.Text = StrConv(H05303.Text, vbNarrow)
        If Not (Decimal.TryParse(H05303.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05303.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05303
            End If
        Else
            H05303.Text = String.Format("{0:#,###,###,##0}", CDec(H05303.Text))
        End If

        '05403 就労支援事業支出合計 ************************
        H05403.Text = StrConv(H05403.Text, vbNarrow)
        If Not (Decimal.TryParse(H05403.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05403.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05403
            End If
        Else
            H05403.Text = String.Format("{0:#,###,###,##0}", CDec(H05403.Text))
        End If

        '05503 就労支援事業収支差額 ************************
        H05503.Text = StrConv(H05503.Text, vbNarrow)
        ' H05503 can hold a negative balance, and "(2,000)" is stored as "-2,000" like any other
        ' parenthesized negative.
        If Not (Decimal.TryParse(H05503.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05503.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05503
            End If
        Else
            H05503.Text = String.Format("{0:#,###,###,##0}", CDec(H05503.Text))
        End If

        '05703 平均工賃月額　＝　Ｃ÷Ｂ ************************
        H05703.Text = StrConv(H05703.Text, vbNarrow)
        If Not (Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05703.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05703
            End If
        Else
            H05703.Text = String.Format("{0:#,###,###,##0}", CDec(H05703.Text))
        End If

        '05803 加算額 ************************
        H05803.Text = StrConv(H05803.Text, vbNarrow)
        If Not (Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05803.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05803
            End If
        Else
            H05803.Text = String.Format("{0:#,###,###,##0}", CDec(H05803.Text))
        End If

        '05903 工賃変更加算額 ************************
        H05903.Text = StrConv(H05903.Text, vbNarrow)
        If Not (Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05903.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05903
            End If
        Else
            H05903.Text = String.Format("{0:#,###,###,##0}", CDec(H05903.Text))
        End If

        '04103 開始月 ************************
        H04103.Text = StrConv(H04103.Text, vbNarrow)
        ' The month for the third column follows the same whole-number rule, so "０３" narrows to
        ' "03" and is stored as "3".
        If Not (Decimal.TryParse(H04103.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H04103.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H04103
            End If
        Else
            ' Same whole-number format as H04101, for this column's start month.
            H04103.Text = String.Format("{0:0}", CDec(H04103.Text))
        End If

        '06303 期間計 合計 ************************
        H06303.Text = StrConv(H06303.Text, vbNarrow)
        If Not (Decimal.TryParse(H06303.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06303.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H06303
            End If
        Else
            H06303.Text = String.Format("{0:#,###,###,##0}", CDec(H06303.Text))
        End If

        '06403 期間計 加算額から工賃変更加算額を除いた額 ************************
        H06403.Text = StrConv(H06403.Text, vbNarrow)
        If Not (Decimal.TryParse(H06403.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06403.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H06403
            End If
        Else
            H06403.Text = String.Format("{0:#,###,###,##0}", CDec(H06403.Text))
        End If

        '06503 期間計 工賃変更加算額 ************************
        H06503.Text = StrConv(H06503.Text, vbNarrow)
        If Not (Decimal.TryParse(H06503.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06503.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H06503
            End If
        Else
            H06503.Text = String.Format("{0:#,###,###,##0}", CDec(H06503.Text))
        End If

        '07703 借入金利息補助理念分 ************************
        H07703.Text = StrConv(H07703.Text, vbNarrow)
        If Not (Decimal.TryParse(H07703.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H07703.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H07703
            End If
        Else
            H07703.Text = String.Format("{0:#,###,###,##0}", CDec(H07703.Text))
        End If

        '07803 経常経費補助金額 ************************
        H07803.Text = StrConv(H07803.Text, vbNarrow)
        ' H07803 is treated like every other amount: a valid entry is formatted in place, and an
        ' invalid one is reset to 0 and may become the focus target.
        If Not (Decimal.TryParse(H07803.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H07803.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H07803
            End If
        Else
            H07803.Text = String.Format("{0:#,###,###,##0}", CDec(H07803.Text))
        End If

        '07903 補助金額計 ************************
        H07903.Text = StrConv(H07903.Text, vbNarrow)
        If Not (Decimal.TryParse(H07903.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H07903.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H07903
            End If
        Else
            H07903.Text = String.Format("{0:#,###,###,##0}", CDec(H07903.Text))
        End If

        '11303 合計(H01303+H05303) ************************
        H11303.Text = StrConv(H11303.Text, vbNarrow)
        If Not (Decimal.TryParse(H11303.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H11303.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H11303
            End If
        Else
            H11303.Text = String.Format("{0:#,###,###,##0}", CDec(H11303.Text))
        End If

        '11403 合計(H01403+H05403) ************************
        H11403.Text = StrConv(H11403.Text, vbNarrow)
        If Not (Decimal.TryParse(H11403.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H11403.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H11403
            End If
        Else
            H11403.Text = String.Format("{0:#,###,###,##0}", CDec(H11403.Text))
        End If

        '11503 合計(H01503+H05503) ************************
        H11503.Text = StrConv(H11503.Text, vbNarrow)
        ' H11503 is the last field of the third column. A failure here takes focus only when every
        ' field of the first three columns checked before it has passed.
        If Not (Decimal.TryParse(H11503.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H11503.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H11503
            End If
        Else
            H11503.Text = String.Format("{0:#,###,###,##0}", CDec(H11503.Text))
        End If

        '01304 人件費支出 ************************
        H01304.Text = StrConv(H01304.Text, vbNarrow)
        ' The ...04 fields repeat the same checks and come last, so a bad ...04 entry gets focus
        ' only when every earlier field passed.
        If Not (Decimal.TryParse(H01304.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01304.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01304
            End If
        Else
            ' The fourth column starts with the same treatment: "１２３４５６" in H01304 narrows to
            ' "123456" and is written back as "123,456".
            H01304.Text = String.Format("{0:#,###,###,##0}", CDec(H01304.Text))
        End If


        '01404 うち本部（事務局）繰入額 ************************
        H01404.Text = StrConv(H01404.Text, vbNarrow)
        If Not (Decimal.TryParse(H01404.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01404.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01404
            End If
        Else
            H01404.Text = String.Format("{0:#,###,###,##0}", CDec(H01404.Text))
        End If

        '01504 うち本部（事務局）繰入額 ************************
        H01504.Text = StrConv(H01504.Text, vbNarrow)
        If Not (Decimal.TryParse(H01504.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01504.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01504
            End If
        Else
            H01504.Text = String.Format("{0:#,###,###,##0}", CDec(H01504.Text))
        End If

        '01704 うち本部（事務局）繰入額 ************************
        H01704.Text = StrConv(H01704.Text, vbNarrow)
        If Not (Decimal.TryParse(H01704.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01704.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01704
            End If
        Else
            H01704.Text = String.Format("{0:#,###,###,##0}", CDec(H01704.Text))
        End If

        '01804 うち本部（事務局）繰入額 ************************
        H01804.Text = StrConv(H01804.Text, vbNarrow)
        ' H01804 is handled independently of H01803 and H01802, even though they share a label, so
        ' a failure in one never changes another's text.
        If Not (Decimal.TryParse(H01804.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01804.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01804
            End If
        Else
            H01804.Text = String.Format("{0:#,###,###,##0}", CDec(H01804.Text))
        End If

        '01904 うち本部（事務局）繰入額 ************************
        H01904.Text = StrConv(H01904.Text, vbNarrow)
        If Not (Decimal.TryParse(H01904.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01904.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01904
            End If
        Else
            H01904.Text = String.Format("{0:#,###,###,##0}", CDec(H01904.Text))
        End If

        '01104 人件費支出小計 ************************
        H01104.Text = StrConv(H01104.Text, vbNarrow)
        If Not (Decimal.TryParse(H01104.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01104.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01104
            End If
        Else
            H01104.Text = String.Format("{0:#,###,###,##0}", CDec(H01104.Text))
        End If

        '01204 減価償却額 ************************
        H01204.Text = StrConv(H01204.Text, vbNarrow)
        If Not (Decimal.TryParse(H01204.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H01204.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H01204
            End If
        Else
            H01204.Text = String.Format("{0:#,###,###,##0}", CDec(H01204.Text))
        End If

        '02304 支払地代家賃 ************************
        H02304.Text = StrConv(H02304.Text, vbNarrow)
        If Not (Decimal.TryParse(H02304.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H02304.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H02304
            End If
        Else
            H02304.Text = String.Format("{0:#,###,###,##0}", CDec(H02304.Text))
        End If

        '02404 福利厚生費 ************************
        H02404.Text = StrConv(H02404.Text, vbNarrow)
        ' A half-finished entry such as "1,000." still parses because a trailing decimal point is
        ' allowed, and it is stored as "1,000".
        If Not (Decimal.TryParse(H02404.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H02404.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H02404
            End If
        Else
            H02404.Text = String.Format("{0:#,###,###,##0}", CDec(H02404.Text))
        End If

        '02504 通信運搬費 ************************
        H02504.Text = StrConv(H02504.Text, vbNarrow)
        If Not (Decimal.TryParse(H02504.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H02504.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H02504
            End If
        Else
            H02504.Text = String.Format("{0:#,###,###,##0}", CDec(H02504.Text))
        End If

        '03704 交際費 ************************
        H03704.Text = StrConv(H03704.Text, vbNarrow)
        If Not (Decimal.TryParse(H03704.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H03704.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H03704
            End If
        Else
            H03704.Text = String.Format("{0:#,###,###,##0}", CDec(H03704.Text))
        End If

        '03804 雑費 ************************
        H03804.Text = StrConv(H03804.Text, vbNarrow)
        If Not (Decimal.TryParse(H03804.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H03804.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H03804
            End If
        Else
            H03804.Text = String.Format("{0:#,###,###,##0}", CDec(H03804.Text))
        End If

        '03904 特別支出 ************************
        H03904.Text = StrConv(H03904.Text, vbNarrow)
        If Not (Decimal.TryParse(H03904.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H03904.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H03904
            End If
        Else
            H03904.Text = String.Format("{0:#,###,###,##0}", CDec(H03904.Text))
        End If

        '09304 事業費 ************************
        H09304.Text = StrConv(H09304.Text, vbNarrow)
        If Not (Decimal.TryParse(H09304.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H09304.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H09304
            End If
        Else
            H09304.Text = String.Format("{0:#,###,###,##0}", CDec(H09304.Text))
        End If

        '09404 管理費 ************************
        H09404.Text = StrConv(H09404.Text, vbNarrow)
        If Not (Decimal.TryParse(H09404.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H09404.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H09404
            End If
        Else
            H09404.Text = String.Format("{0:#,###,###,##0}", CDec(H09404.Text))
        End If

        '09504 事業費・管理費計 ************************
        H09504.Text = StrConv(H09504.Text, vbNarrow)
        ' H09504 is not compared with H09304 plus H09404. Its own numeric form alone decides
        ' whether it passes.
        If Not (Decimal.TryParse(H09504.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H09504.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H09504
            End If
        Else
            H09504.Text = String.Format("{0:#,###,###,##0}", CDec(H09504.Text))
        End If

        '05304 就労支援事業収入合計 ************************
        H05304.Text = StrConv(H05304.Text, vbNarrow)
        If Not (Decimal.TryParse(H05304.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05304.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05304
            End If
        Else
            H05304.Text = String.Format("{0:#,###,###,##0}", CDec(H05304.Text))
        End If

        '05404 就労支援事業支出合計 ************************
        H05404.Text = StrConv(H05404.Text, vbNarrow)
        If Not (Decimal.TryParse(H05404.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05404.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05404
            End If
        Else
            H05404.Text = String.Format("{0:#,###,###,##0}", CDec(H05404.Text))
        End If

        '05504 就労支援事業収支差額 ************************
        H05504.Text = StrConv(H05504.Text, vbNarrow)
        If Not (Decimal.TryParse(H05504.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05504.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05504
            End If
        Else
            H05504.Text = String.Format("{0:#,###,###,##0}", CDec(H05504.Text))
        End If

        '05704 平均工賃月額　＝　Ｃ÷Ｂ ************************
        H05704.Text = StrConv(H05704.Text, vbNarrow)
        ' The fourth average also uses the grouped whole-number format, so "21000.7" becomes
        ' "21,001".
        If Not (Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05704.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05704
            End If
        Else
            H05704.Text = String.Format("{0:#,###,###,##0}", CDec(H05704.Text))
        End If

        '05804 加算額 ************************
        H05804.Text = StrConv(H05804.Text, vbNarrow)
        If Not (Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05804.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05804
            End If
        Else
            H05804.Text = String.Format("{0:#,###,###,##0}", CDec(H05804.Text))
        End If

        '05904 工賃変更加算額 ************************
        H05904.Text = StrConv(H05904.Text, vbNarrow)
        If Not (Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05904.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H05904
            End If
        Else
            H05904.Text = String.Format("{0:#,###,###,##0}", CDec(H05904.Text))
        End If

        '04104 開始月 ************************
        H04104.Text = StrConv(H04104.Text, vbNarrow)
        ' The fourth start month is stored without grouping, so a value like "1000" stays "1000"
        ' rather than "1,000", and any number passes since no month range is checked.
        If Not (Decimal.TryParse(H04104.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H04104.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H04104
            End If
        Else
            ' Same whole-number format as H04101, for this column's start month.
            H04104.Text = String.Format("{0:0}", CDec(H04104.Text))
        End If

        '06304 期間計 合計 ************************
        H06304.Text = StrConv(H06304.Text, vbNarrow)
        If Not (Decimal.TryParse(H06304.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06304.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H06304
            End If
        Else
            H06304.Text = String.Format("{0:#,###,###,##0}", CDec(H06304.Text))
        End If

        '06404 期間計 加算額から工賃変更加算額を除いた額 ************************
        H06404.Text = StrConv(H06404.Text, vbNarrow)
        If Not (Decimal.TryParse(H06404.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06404.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H06404
            End If
        Else
            H06404.Text = String.Format("{0:#,###,###,##0}", CDec(H06404.Text))
        End If

        '06504 期間計 工賃変更加算額 ************************
        H06504.Text = StrConv(H06504.Text, vbNarrow)
        If Not (Decimal.TryParse(H06504.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06504.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H06504
            End If
        Else
            H06504.Text = String.Format("{0:#,###,###,##0}", CDec(H06504.Text))
        End If

        '07704 借入金利息補助理念分 ************************
        H07704.Text = StrConv(H07704.Text, vbNarrow)
        If Not (Decimal.TryParse(H07704.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H07704.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H07704
            End If
        Else
            H07704.Text = String.Format("{0:#,###,###,##0}", CDec(H07704.Text))
        End If

        '07804 経常経費補助金額 ************************
        H07804.Text = StrConv(H07804.Text, vbNarrow)
        If Not (Decimal.TryParse(H07804.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H07804.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H07804
            End If
        Else
            H07804.Text = String.Format("{0:#,###,###,##0}", CDec(H07804.Text))
        End If

        '07904 補助金額計 ************************
        H07904.Text = StrConv(H07904.Text, vbNarrow)
        ' H07904 is checked only for numeric form and is not recomputed from H07704 and H07804.
        If Not (Decimal.TryParse(H07904.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H07904.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H07904
            End If
        Else
            H07904.Text = String.Format("{0:#,###,###,##0}", CDec(H07904.Text))
        End If

        '11304 合計(H01304+H05304) ************************
        H11304.Text = StrConv(H11304.Text, vbNarrow)
        If Not (Decimal.TryParse(H11304.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H11304.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H11304
            End If
        Else
            H11304.Text = String.Format("{0:#,###,###,##0}", CDec(H11304.Text))
        End If

        '11404 合計(H01404+H05404) ************************
        H11404.Text = StrConv(H11404.Text, vbNarrow)
        If Not (Decimal.TryParse(H11404.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H11404.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H11404
            End If
        Else
            H11404.Text = String.Format("{0:#,###,###,##0}", CDec(H11404.Text))
        End If

        '11504 合計(H01504+H05504) ************************
        H11504.Text = StrConv(H11504.Text, vbNarrow)
        ' H11504 is the last field checked, so it takes focus only when it is the only failing box
        ' on the page.
        If Not (Decimal.TryParse(H11504.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H11504.Text = 0
            If (strTG) = False Then
                strTG = True
                objSrcObj = H11504
            End If
        Else
            ' After this rewrite every box handled by this method holds either formatted number
            ' text or "0", which is the state the result step below reports on.
            H11504.Text = String.Format("{0:#,###,###,##0}", CDec(H11504.Text))
        End If


        ' Reached only after every field has been rewritten, so the rejected boxes already show 0
        ' when the message appears.
        If strTG = True Then
            ' Called once per check, however many fields failed. The message names no field, so
            ' focus is the only pointer to the first bad one.
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' objSrcObj cannot be Nothing here, because it is assigned in the same branch that
            ' first sets strTG. Calling Focus on a server control asks the page to put focus on
            ' that control when the response is rendered.
            objSrcObj.Focus()
            ' Assigning to the function name sets the return value, and execution continues to End
            ' Function.
            Gamen_Check = False
        Else
            ' True means every box held a number and now holds its formatted text.
            Gamen_Check = True
        End If

    End Function

End Class
