Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基024画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' チェック処理
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        'チェック用変数
        Dim sErrFlg As Boolean = False
        ' objErrObj stays Nothing until the first failing box. From then on it is set together
        ' with sErrFlg, so whenever sErrFlg is True it refers to a TextBox and the Focus call at
        ' the end has a target.
        Dim objErrObj As TextBox = Nothing

        ' ---------------------------
        '   入力チェック(数値チェック)
        ' ---------------------------

        '特定小規模法人（再々掲）（162）
        H013.Text = StrConv(H013.Text, vbNarrow)
        ' Every box follows the same pattern. The text is first narrowed with StrConv(vbNarrow)
        ' and written back, so full-width digits, signs and commas typed in Japanese input mode
        ' are both judged and stored as half-width characters. An empty box fails Decimal.TryParse, so a
        ' blank amount counts as an error and is reset to "0" rather than being skipped.
        If Decimal.TryParse(H013.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' The Integer 0 is converted to the string "0" on assignment. The rejected entry is
            ' discarded, so when the warning appears the box shows "0" instead of what was typed.
            H013.Text = 0
            ' Only the first failure is recorded. Later failures still reset their own box to "0"
            ' but leave objErrObj pointing at the earliest one. The check does not stop at the
            ' first error, so every box on the form is normalised in a single pass.
            If sErrFlg = False Then
                ' Nothing later in the method resets sErrFlg, so one failure anywhere makes the
                ' whole check return False.
                sErrFlg = True
                ' Keeping a reference to the TextBox itself, rather than its ID, lets the Focus
                ' call at the end act on it without a lookup. H013 is the first box checked, so
                ' whenever it fails it is the one focused, however many later boxes also fail.
                objErrObj = H013
            End If
        Else
            ' Text that passed Decimal.TryParse is parsed and rewritten with the current culture's group
            ' separators and no decimals. For example, "１２３４５６７" becomes "1234567" after StrConv
            ' and then "1,234,567". "0" stays "0" because the last placeholder is 0. A fraction is
            ' rounded to a whole number, so "1234.6" is shown as "1,235". "-500" stays "-500". The
            ' output still passes Decimal.TryParse and Decimal.Parse, so running the check again on an
            ' already formatted box gives the same text.
            H013.Text = String.Format("{0:#,###,###,##0}", CDec(H013.Text))
        End If

        '短期大学等の所得の金額の特別控除額の計算（163）
        H014.Text = StrConv(H014.Text, vbNarrow)
        ' The 0D passed as the last argument is a literal bound to TryParse's ByRef result
        ' parameter, so Visual Basic gives the call a hidden temporary. The parsed number is
        ' thrown away and only the Boolean is used, which is why the Else branch converts the text
        ' a second time with CDec.
        If Decimal.TryParse(H014.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' This file does not declare Option Strict On, unlike the page's .New file. Adding it
            ' here would make each Integer-to-Text assignment such as this one a compile error,
            ' and every reset line would then need the string "0" instead.
            H014.Text = 0
            If sErrFlg = False Then
                ' Setting the flag is what makes the method return False. A block that reset its
                ' box without setting it would let the register handler go on and save "0" for
                ' that box.
                sErrFlg = True
                ' Set only under the same guard as the flag, so objErrObj and sErrFlg never
                ' disagree. The Focus call runs only inside the error branch at the end, so a
                ' reference set without the flag would never be used.
                objErrObj = H014
            End If
        Else
            ' The text written here is what Sql_Update_Set_01 later turns into SQL with
            ' Decimal.Parse. That call's default number style accepts group separators and a
            ' leading minus, so "1,234,567" is read back as 1234567 and "-500" as -500. The value
            ' saved is therefore the rounded whole number shown on screen.
            H014.Text = String.Format("{0:#,###,###,##0}", CDec(H014.Text))
        End If

        '法人税額を課される場合の税額控除額の計算（164）
        H015.Text = StrConv(H015.Text, vbNarrow)
        ' NumberStyles.Any with no provider applies the current culture's symbols and also lets
        ' surrounding spaces, a currency symbol, parentheses and an exponent through. A box
        ' holding " 500 " is therefore accepted here and then rewritten as "500" by the format in
        ' the Else branch.
        If Decimal.TryParse(H015.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H015.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H015
            End If
        Else
            ' CDec parses the narrowed text again, separately from the TryParse above. Gamen_Check
            ' has no handler of its own, and the register handler calls it before entering its Try
            ' block, so an exception thrown here would not reach that handler's rollback and
            ' logging code.
            H015.Text = String.Format("{0:#,###,###,##0}", CDec(H015.Text))
        End If

        '差引所得に対する法人税額（165)
        H017.Text = StrConv(H017.Text, vbNarrow)
        ' H016 sits between H015 and H017 in Sql_Update_Set_01 but has no block in this check, so
        ' its text goes to Decimal.Parse there as typed. An empty or non-numeric H016 throws
        ' FormatException inside the register transaction, which is then rolled back, and the
        ' exception message is shown.
        If Decimal.TryParse(H017.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H017.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H017
            End If
        Else
            H017.Text = String.Format("{0:#,###,###,##0}", CDec(H017.Text))
        End If

        '控除税額(166)
        H018.Text = StrConv(H018.Text, vbNarrow)
        ' The order of these blocks differs from the SET order in Sql_Update_Set_01, where H011
        ' and H012 come after H022. The two lists are kept by hand, so a new amount box has to be
        ' added to both, and its place here decides its focus priority.
        If Decimal.TryParse(H018.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H018.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H018
            End If
        Else
            H018.Text = String.Format("{0:#,###,###,##0}", CDec(H018.Text))
        End If

        '中間申告分の法人税額(167)
        H019.Text = StrConv(H019.Text, vbNarrow)
        ' H020 and H022, which follow H019 in the update statement, are likewise neither checked
        ' nor narrowed here.
        If Decimal.TryParse(H019.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H019.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H019
            End If
        Else
            ' Only the displayed text changes; this method stores nothing. The rounding seen on
            ' screen is what later gets saved, because the update builder reads these boxes after
            ' Gamen_Check has rewritten them in the same request.
            H019.Text = String.Format("{0:#,###,###,##0}", CDec(H019.Text))
        End If

        '課税(雇用促進税制における雇用者給与等支給増加額)（168）
        H011.Text = StrConv(H011.Text, vbNarrow)
        ' The order of these blocks, not the item numbers in the headers, decides which box
        ' receives focus. H011 and H012 are checked after H013 through H019, so a bad H011 is
        ' focused only when those six boxes are all numeric.
        If Decimal.TryParse(H011.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' After a failed check every rejected box shows "0", which is a valid number. If the
            ' user presses the register button again without editing, this block passes, the check
            ' returns True and zero is saved for that box.
            H011.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H011
            End If
        Else
            H011.Text = String.Format("{0:#,###,###,##0}", CDec(H011.Text))
        End If

        '課税留保金額(170)
        H012.Text = StrConv(H012.Text, vbNarrow)
        If Decimal.TryParse(H012.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H012.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H012
            End If
        Else
            H012.Text = String.Format("{0:#,###,###,##0}", CDec(H012.Text))
        End If

        '彩票（176）(177)(178)
        H013A.Text = StrConv(H013A.Text, vbNarrow)
        ' H013A, H014A and H015A share the single header above. Each is still checked and
        ' formatted on its own, in this order, and the first bad one among them is the one
        ' focused.
        If Decimal.TryParse(H013A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H013A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H013A
            End If
        Else
            H013A.Text = String.Format("{0:#,###,###,##0}", CDec(H013A.Text))
        End If
        ' StrConv with vbNarrow converts full-width letters as well as digits, so mixed input such
        ' as "１２ａ" becomes "12a". That still fails TryParse and the box is reset, so narrowing
        ' never turns a non-numeric entry into an accepted one.
        H014A.Text = StrConv(H014A.Text, vbNarrow)
        If Decimal.TryParse(H014A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H014A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H014A
            End If
        Else
            H014A.Text = String.Format("{0:#,###,###,##0}", CDec(H014A.Text))
        End If
        H015A.Text = StrConv(H015A.Text, vbNarrow)
        If Decimal.TryParse(H015A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H015A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H015A
            End If
        Else
            H015A.Text = String.Format("{0:#,###,###,##0}", CDec(H015A.Text))
        End If

        '使途秘匿金の支出額(179)
        H037.Text = StrConv(H037.Text, vbNarrow)
        If Decimal.TryParse(H037.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H037.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H037
            End If
        Else
            H037.Text = String.Format("{0:#,###,###,##0}", CDec(H037.Text))
        End If
        '同上に対する税額((定率税率)
        H038.Text = StrConv(H038.Text, vbNarrow)
        ' H038 and H039 follow H037 in both this check and the update statement, so the three stay
        ' side by side in both lists.
        If Decimal.TryParse(H038.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H038.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H038
            End If
        Else
            H038.Text = String.Format("{0:#,###,###,##0}", CDec(H038.Text))
        End If
        '同上に対する税額((加算税率).1-1
        H039.Text = StrConv(H039.Text, vbNarrow)
        ' H040, which follows H039 in Sql_Update_Set_01, has no block here and reaches
        ' Decimal.Parse unnarrowed.
        If Decimal.TryParse(H039.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H039.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H039
            End If
        Else
            H039.Text = String.Format("{0:#,###,###,##0}", CDec(H039.Text))
        End If
        '彩票（180）(181)(182)
        H013B.Text = StrConv(H013B.Text, vbNarrow)
        ' The B boxes under this header are checked after the A boxes and after the H037 to H039
        ' group. A bad H013B is therefore focused only when all of those passed.
        If Decimal.TryParse(H013B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H013B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H013B
            End If
        Else
            H013B.Text = String.Format("{0:#,###,###,##0}", CDec(H013B.Text))
        End If
        H014B.Text = StrConv(H014B.Text, vbNarrow)
        If Decimal.TryParse(H014B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H014B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H014B
            End If
        Else
            H014B.Text = String.Format("{0:#,###,###,##0}", CDec(H014B.Text))
        End If
        H015B.Text = StrConv(H015B.Text, vbNarrow)
        If Decimal.TryParse(H015B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H015B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H015B
            End If
        Else
            H015B.Text = String.Format("{0:#,###,###,##0}", CDec(H015B.Text))
        End If


        '課税所得金額又は留保所得金額(183)
        H023.Text = StrConv(H023.Text, vbNarrow)
        ' H023 to H025 and H027 to H029 are checked, but H026 and H030, which sit among them in
        ' the update statement, are not. Those two reach Decimal.Parse in Sql_Update_Set_01
        ' without narrowing or formatting.
        If Decimal.TryParse(H023.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H023.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H023
            End If
        Else
            H023.Text = String.Format("{0:#,###,###,##0}", CDec(H023.Text))
        End If

        '納付税額又は還付所得金額(184)
        H024.Text = StrConv(H024.Text, vbNarrow)
        If Decimal.TryParse(H024.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H024.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H024
            End If
        Else
            H024.Text = String.Format("{0:#,###,###,##0}", CDec(H024.Text))
        End If

        '(外国子会社合算税額を含む)(185)
        H025.Text = StrConv(H025.Text, vbNarrow)
        If Decimal.TryParse(H025.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H025.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H025
            End If
        Else
            H025.Text = String.Format("{0:#,###,###,##0}", CDec(H025.Text))
        End If

        '欠損金又は災害損失金等を控除する前の所得金額或は清算所得金額(186)
        H027.Text = StrConv(H027.Text, vbNarrow)
        If Decimal.TryParse(H027.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H027.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H027
            End If
        Else
            H027.Text = String.Format("{0:#,###,###,##0}", CDec(H027.Text))
        End If

        '欠損金又は災害損失金等の当期控除額(187)
        H028.Text = StrConv(H028.Text, vbNarrow)
        If Decimal.TryParse(H028.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H028.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H028
            End If
        Else
            H028.Text = String.Format("{0:#,###,###,##0}", CDec(H028.Text))
        End If

        '所得金額又は欠損金額(188)
        H029.Text = StrConv(H029.Text, vbNarrow)
        If Decimal.TryParse(H029.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H029.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H029
            End If
        Else
            H029.Text = String.Format("{0:#,###,###,##0}", CDec(H029.Text))
        End If

        '仮装経理に基づく過大申告の場合の更正に伴う控除税額(189)
        H041.Text = StrConv(H041.Text, vbNarrow)
        ' For example, a typed "１２３４５６７" becomes "1234567" and is left as is by the "{0:0}" format
        ' below, whereas the same digits in H037 are shown as "1,234,567". Both forms parse back
        ' to the same number in the update builder.
        If Decimal.TryParse(H041.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H041.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H041
            End If
        Else
            ' Unlike the other boxes, H041 is formatted with "{0:0}". The value is rounded to a
            ' whole number but gets no group separators, so 1234567 is shown as "1234567", not
            ' "1,234,567", and a fraction such as "12.6" becomes "13".
            H041.Text = String.Format("{0:0}", CDec(H041.Text))
        End If

        '分配時調整外国税相当額又は収益事業に属する前5年内事業年度の… (189-1)(189-2)(189-3)
        H023A.Text = StrConv(H023A.Text, vbNarrow)
        If Decimal.TryParse(H023A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H023A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H023A
            End If
        Else
            ' The three boxes under the (189-1) to (189-3) header use the same thousands-separator
            ' format as the boxes before H041.
            H023A.Text = String.Format("{0:#,###,###,##0}", CDec(H023A.Text))
        End If
        H024A.Text = StrConv(H024A.Text, vbNarrow)
        If Decimal.TryParse(H024A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H024A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H024A
            End If
        Else
            H024A.Text = String.Format("{0:#,###,###,##0}", CDec(H024A.Text))
        End If
        ' H026A, set right after H025A in the update statement, is not among the boxes checked
        ' here.
        H025A.Text = StrConv(H025A.Text, vbNarrow)
        If Decimal.TryParse(H025A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H025A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H025A
            End If
        Else
            H025A.Text = String.Format("{0:#,###,###,##0}", CDec(H025A.Text))
        End If

        '欠損金額(190)
        H047.Text = StrConv(H047.Text, vbNarrow)
        ' H050 follows H049 in the update statement and is skipped here as well.
        If Decimal.TryParse(H047.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H047.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H047
            End If
        Else
            H047.Text = String.Format("{0:#,###,###,##0}", CDec(H047.Text))
        End If

        '当期控除不足額(191)
        H048.Text = StrConv(H048.Text, vbNarrow)
        If Decimal.TryParse(H048.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H048.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H048
            End If
        Else
            H048.Text = String.Format("{0:#,###,###,##0}", CDec(H048.Text))
        End If

        '災害損失(192)
        H049.Text = StrConv(H049.Text, vbNarrow)
        If Decimal.TryParse(H049.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H049.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H049
            End If
        Else
            H049.Text = String.Format("{0:#,###,###,##0}", CDec(H049.Text))
        End If

        '欠損金額(193)
        H023B.Text = StrConv(H023B.Text, vbNarrow)
        ' H026B is not checked either; it follows H025B in the update statement and is parsed
        ' there as typed.
        If Decimal.TryParse(H023B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H023B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H023B
            End If
        Else
            H023B.Text = String.Format("{0:#,###,###,##0}", CDec(H023B.Text))
        End If

        '当期控除不足額(194)
        H024B.Text = StrConv(H024B.Text, vbNarrow)
        If Decimal.TryParse(H024B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H024B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H024B
            End If
        Else
            H024B.Text = String.Format("{0:#,###,###,##0}", CDec(H024B.Text))
        End If

        '災害損失(195)
        H025B.Text = StrConv(H025B.Text, vbNarrow)
        If Decimal.TryParse(H025B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H025B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H025B
            End If
        Else
            H025B.Text = String.Format("{0:#,###,###,##0}", CDec(H025B.Text))
        End If


        '控除所得税額(196)
        H056.Text = StrConv(H056.Text, vbNarrow)
        If Decimal.TryParse(H056.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H056.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H056
            End If
        Else
            ' From here on the pattern has one more leading #, "###,###,###,##0". Extra #
            ' placeholders only allow more digits and add no padding, so the text is the same as
            ' with "#,###,###,##0". For example, 1234567 becomes "1,234,567" under either pattern.
            H056.Text = String.Format("{0:###,###,###,##0}", CDec(H056.Text))
        End If

        '所得税額等の計算明細（別表六（一））の額(196-1)(196-2)(196-3)
        H056A.Text = StrConv(H056A.Text, vbNarrow)
        ' Five boxes follow this header, H056A through H060, although it names three item numbers.
        ' Each is still checked on its own, in the order written here.
        If Decimal.TryParse(H056A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H056A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H056A
            End If
        Else
            H056A.Text = String.Format("{0:###,###,###,##0}", CDec(H056A.Text))
        End If
        H057.Text = StrConv(H057.Text, vbNarrow)
        If Decimal.TryParse(H057.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H057.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H057
            End If
        Else
            H057.Text = String.Format("{0:###,###,###,##0}", CDec(H057.Text))
        End If
        H058.Text = StrConv(H058.Text, vbNarrow)
        If Decimal.TryParse(H058.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H058.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H058
            End If
        Else
            H058.Text = String.Format("{0:###,###,###,##0}", CDec(H058.Text))
        End If
        H059.Text = StrConv(H059.Text, vbNarrow)
        If Decimal.TryParse(H059.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H059.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H059
            End If
        Else
            H059.Text = String.Format("{0:###,###,###,##0}", CDec(H059.Text))
        End If
        H060.Text = StrConv(H060.Text, vbNarrow)
        If Decimal.TryParse(H060.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H060.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H060
            End If
        Else
            H060.Text = String.Format("{0:###,###,###,##0}", CDec(H060.Text))
        End If

        '所得税額の控除額(197)
        H071.Text = StrConv(H071.Text, vbNarrow)
        ' H071 stands alone under its header and comes before H078 to H080, matching their order
        ' in the update statement.
        If Decimal.TryParse(H071.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H071.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H071
            End If
        Else
            H071.Text = String.Format("{0:###,###,###,##0}", CDec(H071.Text))
        End If

        '所得税額等の計算明細（別表六（一）付表）の額(198)(199)(200)
        H078.Text = StrConv(H078.Text, vbNarrow)
        If Decimal.TryParse(H078.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H078.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H078
            End If
        Else
            H078.Text = String.Format("{0:###,###,###,##0}", CDec(H078.Text))
        End If
        H079.Text = StrConv(H079.Text, vbNarrow)
        If Decimal.TryParse(H079.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H079.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H079
            End If
        Else
            H079.Text = String.Format("{0:###,###,###,##0}", CDec(H079.Text))
        End If
        H080.Text = StrConv(H080.Text, vbNarrow)
        If Decimal.TryParse(H080.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H080.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H080
            End If
        Else

            ' Digits beyond the placeholders in the pattern are not cut off. They are written in
            ' front and grouped the same way, so 12345678901234 becomes "12,345,678,901,234".
            H080.Text = String.Format("{0:###,###,###,##0}", CDec(H080.Text))
        End If


        '外国税額の控除額(201)(202)(203)
        H071A.Text = StrConv(H071A.Text, vbNarrow)
        ' H071A to H080A mirror H071 to H080 with the A suffix. Each is checked separately, and
        ' the first failing one in this order becomes the focus target only if no earlier box
        ' failed.
        If Decimal.TryParse(H071A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H071A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H071A
            End If
        Else
            H071A.Text = String.Format("{0:###,###,###,##0}", CDec(H071A.Text))
        End If
        H078A.Text = StrConv(H078A.Text, vbNarrow)
        If Decimal.TryParse(H078A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H078A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H078A
            End If
        Else
            H078A.Text = String.Format("{0:###,###,###,##0}", CDec(H078A.Text))
        End If
        H079A.Text = StrConv(H079A.Text, vbNarrow)
        If Decimal.TryParse(H079A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H079A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H079A
            End If
        Else
            H079A.Text = String.Format("{0:###,###,###,##0}", CDec(H079A.Text))
        End If
        H080A.Text = StrConv(H080A.Text, vbNarrow)
        If Decimal.TryParse(H080A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H080A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H080A
            End If
        Else

            H080A.Text = String.Format("{0:###,###,###,##0}", CDec(H080A.Text))
        End If


        '公益信託寄附金等特別控除額(204)
        H081.Text = StrConv(H081.Text, vbNarrow)
        If Decimal.TryParse(H081.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H081.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H081
            End If
        Else
            H081.Text = String.Format("{0:###,###,###,##0}", CDec(H081.Text))
        End If

        '所得税額等の計算明細（別表六（四））の額(205)(206)(207)
        H088.Text = StrConv(H088.Text, vbNarrow)
        ' H081 comes directly before H088, H089 and H090 in the update statement too, so for this
        ' run the check order and the SET order agree.
        If Decimal.TryParse(H088.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H088.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H088
            End If
        Else
            H088.Text = String.Format("{0:###,###,###,##0}", CDec(H088.Text))
        End If
        H089.Text = StrConv(H089.Text, vbNarrow)
        If Decimal.TryParse(H089.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H089.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H089
            End If
        Else
            H089.Text = String.Format("{0:###,###,###,##0}", CDec(H089.Text))
        End If
        H090.Text = StrConv(H090.Text, vbNarrow)
        If Decimal.TryParse(H090.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H090.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H090
            End If
        Else
            H090.Text = String.Format("{0:###,###,###,##0}", CDec(H090.Text))
        End If

        '当期控除未済額(208)(209)(210)
        H081A.Text = StrConv(H081A.Text, vbNarrow)
        If Decimal.TryParse(H081A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H081A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H081A
            End If
        Else
            H081A.Text = String.Format("{0:###,###,###,##0}", CDec(H081A.Text))
        End If
        H088A.Text = StrConv(H088A.Text, vbNarrow)
        If Decimal.TryParse(H088A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H088A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H088A
            End If
        Else
            H088A.Text = String.Format("{0:###,###,###,##0}", CDec(H088A.Text))
        End If
        H089A.Text = StrConv(H089A.Text, vbNarrow)
        If Decimal.TryParse(H089A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H089A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H089A
            End If
        Else
            H089A.Text = String.Format("{0:###,###,###,##0}", CDec(H089A.Text))
        End If
        H090A.Text = StrConv(H090A.Text, vbNarrow)
        If Decimal.TryParse(H090A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H090A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H090A
            End If
        Else

            H090A.Text = String.Format("{0:###,###,###,##0}", CDec(H090A.Text))
        End If

        '当期控除未済今年度分(204)(211)(212)(213)
        H081B.Text = StrConv(H081B.Text, vbNarrow)
        ' Four boxes follow this header, H081B, H088B, H089B and H090B, and each is handled in a
        ' block of its own.
        If Decimal.TryParse(H081B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H081B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H081B
            End If
        Else
            H081B.Text = String.Format("{0:###,###,###,##0}", CDec(H081B.Text))
        End If
        H088B.Text = StrConv(H088B.Text, vbNarrow)
        If Decimal.TryParse(H088B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H088B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H088B
            End If
        Else
            H088B.Text = String.Format("{0:###,###,###,##0}", CDec(H088B.Text))
        End If
        H089B.Text = StrConv(H089B.Text, vbNarrow)
        If Decimal.TryParse(H089B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H089B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H089B
            End If
        Else

            H089B.Text = String.Format("{0:###,###,###,##0}", CDec(H089B.Text))
        End If
        H090B.Text = StrConv(H090B.Text, vbNarrow)
        If Decimal.TryParse(H090B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H090B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H090B
            End If
        Else

            H090B.Text = String.Format("{0:###,###,###,##0}", CDec(H090B.Text))
        End If


        '（旧）認定特定非営利活動法人等寄附金特別控除額(214)
        H095.Text = StrConv(H095.Text, vbNarrow)
        ' For this stretch the check order, H095, H092, H098 and then H091, follows the update
        ' statement's SET order, so the two lists line up here.
        If Decimal.TryParse(H095.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H095.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H095
            End If
        Else
            H095.Text = String.Format("{0:###,###,###,##0}", CDec(H095.Text))
        End If

        '（旧）試験研究費とがある場合の法人税額の特別控除額(215)
        H092.Text = StrConv(H092.Text, vbNarrow)
        If Decimal.TryParse(H092.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H092.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H092
            End If
        Else
            H092.Text = String.Format("{0:###,###,###,##0}", CDec(H092.Text))
        End If

        '（旧）特定用途減価償却資産を取得等した場合の特別償却又は法定…(216)
        H098.Text = StrConv(H098.Text, vbNarrow)
        If Decimal.TryParse(H098.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H098.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H098
            End If
        Else
            H098.Text = String.Format("{0:###,###,###,##0}", CDec(H098.Text))
        End If

        '税額控除額計(217)(218)(219)
        H091.Text = StrConv(H091.Text, vbNarrow)
        ' Three boxes, H091, H091A and H092A, sit under this header, matching its three item
        ' numbers.
        If Decimal.TryParse(H091.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H091.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H091
            End If
        Else
            H091.Text = String.Format("{0:###,###,###,##0}", CDec(H091.Text))
        End If
        H091A.Text = StrConv(H091A.Text, vbNarrow)
        If Decimal.TryParse(H091A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H091A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H091A
            End If
        Else
            H091A.Text = String.Format("{0:###,###,###,##0}", CDec(H091A.Text))
        End If
        H092A.Text = StrConv(H092A.Text, vbNarrow)
        If Decimal.TryParse(H092A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H092A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H092A
            End If
        Else
            H092A.Text = String.Format("{0:###,###,###,##0}", CDec(H092A.Text))
        End If

        '当期控除額(220)(221)(222)
        H094.Text = StrConv(H094.Text, vbNarrow)
        If Decimal.TryParse(H094.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H094.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H094
            End If
        Else
            H094.Text = String.Format("{0:###,###,###,##0}", CDec(H094.Text))
        End If
        H094A.Text = StrConv(H094A.Text, vbNarrow)
        If Decimal.TryParse(H094A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H094A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H094A
            End If
        Else
            H094A.Text = String.Format("{0:###,###,###,##0}", CDec(H094A.Text))
        End If
        ' H097 closes the three-box group under the (220) to (222) header; H097A starts the next
        ' header's group.
        H097.Text = StrConv(H097.Text, vbNarrow)
        If Decimal.TryParse(H097.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H097.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H097
            End If
        Else
            H097.Text = String.Format("{0:###,###,###,##0}", CDec(H097.Text))
        End If

        '前期以前の控除不足額(223)(224)(225)
        H097A.Text = StrConv(H097A.Text, vbNarrow)
        ' H100, which follows H097A in the update statement, has no block here. An empty H100
        ' makes Decimal.Parse throw when the statement is built, inside the register transaction.
        If Decimal.TryParse(H097A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H097A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H097A
            End If
        Else
            H097A.Text = String.Format("{0:###,###,###,##0}", CDec(H097A.Text))
        End If
        H095A.Text = StrConv(H095A.Text, vbNarrow)
        If Decimal.TryParse(H095A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H095A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H095A
            End If
        Else
            H095A.Text = String.Format("{0:###,###,###,##0}", CDec(H095A.Text))
        End If
        H098A.Text = StrConv(H098A.Text, vbNarrow)
        If Decimal.TryParse(H098A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H098A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H098A
            End If
        Else
            H098A.Text = String.Format("{0:###,###,###,##0}", CDec(H098A.Text))
        End If

        '当期控除不足額(当期分)(226)(227)(228)
        H092B.Text = StrConv(H092B.Text, vbNarrow)
        ' The B boxes for H092, H095 and H098 come last in this run, after their A counterparts,
        ' in the same order as the update statement.
        If Decimal.TryParse(H092B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H092B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H092B
            End If
        Else
            H092B.Text = String.Format("{0:###,###,###,##0}", CDec(H092B.Text))
        End If
        H095B.Text = StrConv(H095B.Text, vbNarrow)
        If Decimal.TryParse(H095B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H095B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H095B
            End If
        Else
            H095B.Text = String.Format("{0:###,###,###,##0}", CDec(H095B.Text))
        End If
        ' After H098B the update statement sets H093, H096 and H099, none of which is checked
        ' here.
        H098B.Text = StrConv(H098B.Text, vbNarrow)
        If Decimal.TryParse(H098B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H098B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H098B
            End If
        Else
            H098B.Text = String.Format("{0:###,###,###,##0}", CDec(H098B.Text))
        End If

        '控除留保税額(229)
        H112.Text = StrConv(H112.Text, vbNarrow)
        ' From this block on, Sql_Update_Set_01 writes the boxes to A-prefixed columns, H112 into
        ' A112 and so on. The check deals only with the box names and does not depend on that
        ' mapping.
        If Decimal.TryParse(H112.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H112.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H112
            End If
        Else
            H112.Text = String.Format("{0:###,###,###,##0}", CDec(H112.Text))
        End If

        '仮装経理に基づく過大申告の場合の更正に伴って増加する意外の控除税額(230)
        H115.Text = StrConv(H115.Text, vbNarrow)
        If Decimal.TryParse(H115.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H115.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H115
            End If
        Else
            H115.Text = String.Format("{0:###,###,###,##0}", CDec(H115.Text))
        End If

        '仮装経理に基づく過大申告の場合の更正に伴って増加する意外の控除税額(231)
        H118.Text = StrConv(H118.Text, vbNarrow)
        ' This header repeats the one above H115 word for word with a different item number; the
        ' box checked here is H118.
        If Decimal.TryParse(H118.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H118.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H118
            End If
        Else
            H118.Text = String.Format("{0:###,###,###,##0}", CDec(H118.Text))
        End If

        '   外国税額の元，利子，配当等又は貸付金利子に係る控除対象所得税(232)(233)(234)
        H111.Text = StrConv(H111.Text, vbNarrow)
        ' Three boxes follow this header, H111, H111A and H114. H114A belongs to the next header's
        ' group, so a bad H114 is focused ahead of a bad H114A.
        If Decimal.TryParse(H111.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H111.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H111
            End If
        Else
            H111.Text = String.Format("{0:###,###,###,##0}", CDec(H111.Text))
        End If
        H111A.Text = StrConv(H111A.Text, vbNarrow)
        If Decimal.TryParse(H111A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H111A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H111A
            End If
        Else
            H111A.Text = String.Format("{0:###,###,###,##0}", CDec(H111A.Text))
        End If
        H114.Text = StrConv(H114.Text, vbNarrow)
        If Decimal.TryParse(H114.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H114.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H114
            End If
        Else
            H114.Text = String.Format("{0:###,###,###,##0}", CDec(H114.Text))
        End If

        '   外国法人税の規定による控除対象外国法人税額(235)(236)(237)
        H114A.Text = StrConv(H114A.Text, vbNarrow)
        If Decimal.TryParse(H114A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H114A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H114A
            End If
        Else
            H114A.Text = String.Format("{0:###,###,###,##0}", CDec(H114A.Text))
        End If
        H117.Text = StrConv(H117.Text, vbNarrow)
        If Decimal.TryParse(H117.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H117.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H117
            End If
        Else
            H117.Text = String.Format("{0:###,###,###,##0}", CDec(H117.Text))
        End If
        H117A.Text = StrConv(H117A.Text, vbNarrow)
        If Decimal.TryParse(H117A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H117A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H117A
            End If
        Else
            H117A.Text = String.Format("{0:###,###,###,##0}", CDec(H117A.Text))
        End If

        '   外国税額の元，確定申告書，修正申告書又は更正請求書の提出により納付すべきこととなった控除対象所得税額(238)(239)(240)(241)
        H112A.Text = StrConv(H112A.Text, vbNarrow)
        ' The header lists four item numbers but three boxes follow, H112A, H115A and H118A. H113,
        ' H116 and H119, which the update statement sets after the B boxes, have no block here,
        ' and neither does H120.
        If Decimal.TryParse(H112A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H112A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H112A
            End If
        Else
            H112A.Text = String.Format("{0:###,###,###,##0}", CDec(H112A.Text))
        End If
        H115A.Text = StrConv(H115A.Text, vbNarrow)
        If Decimal.TryParse(H115A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H115A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H115A
            End If
        Else
            H115A.Text = String.Format("{0:###,###,###,##0}", CDec(H115A.Text))
        End If
        H118A.Text = StrConv(H118A.Text, vbNarrow)
        If Decimal.TryParse(H118A.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H118A.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H118A
            End If
        Else

            H118A.Text = String.Format("{0:###,###,###,##0}", CDec(H118A.Text))
        End If

        '  翌期繰越控除対象外国法人税の額の計算に関する明細書の額(242)(243)(244)
        H112B.Text = StrConv(H112B.Text, vbNarrow)
        ' H112B to H118B form the last group. A box added below it would get the lowest focus
        ' priority and also has to be added to the update statement.
        If Decimal.TryParse(H112B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H112B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H112B
            End If
        Else
            H112B.Text = String.Format("{0:###,###,###,##0}", CDec(H112B.Text))
        End If
        H115B.Text = StrConv(H115B.Text, vbNarrow)
        If Decimal.TryParse(H115B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H115B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H115B
            End If
        Else

            H115B.Text = String.Format("{0:###,###,###,##0}", CDec(H115B.Text))
        End If
        H118B.Text = StrConv(H118B.Text, vbNarrow)
        If Decimal.TryParse(H118B.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H118B.Text = 0
            If sErrFlg = False Then
                sErrFlg = True
                objErrObj = H118B
            End If
        Else


            ' H118B is the last box checked. An error here receives focus only when every earlier
            ' box passed.
            H118B.Text = String.Format("{0:###,###,###,##0}", CDec(H118B.Text))
        End If
        ' This point is reached only after every box has been narrowed and either reformatted or
        ' reset to "0". The page therefore shows the normalised values whether or not the check
        ' passed.
        If sErrFlg = True Then
            ' One warning is raised for the whole form, however many boxes failed. The message
            ' does not name a box, so the failed ones are recognisable only by their "0" and by
            ' where the cursor lands.
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' Focus goes to the first failing box in check order, recorded at its first failure
            ' above. Focus on a Web Forms control takes effect in the browser once the page is
            ' rendered.
            objErrObj.Focus()
            ' False means at least one box was not numeric. Each such box already holds "0" rather
            ' than the entered text.
            Gamen_Check = False
        Else
            ' True only when every box passed Decimal.TryParse. All of them now hold whole-number text,
            ' with group separators everywhere except H041.
            Gamen_Check = True
        End If
    End Function

End Class
