' Takes the figures typed into this page's text boxes, normalizes and checks them, writes them to
' table 様式24H in one transaction, and handles leaving the page, opening a specification PDF and
' showing browser alerts. On a register click, Gamen_Check first narrows, validates and reformats
' a subset of the boxes; only if all of them parse does 登録ボタン_Click connect, run Data_Update,
' ClsKousin.基025更 and Data_Set on a single connection, and commit. The gupdchk array carries the
' values for the UPDCHK column that Sql_Update_Set_01 writes and matches on, and it is written
' back to the session under UpdChk when the save fails. After a successful save the back button's
' OnClientClick is emptied, and 戻るボタン_Click reads that as the sign that input was completed.
Imports CHKIB.pm
Imports CHKIB.ClsKousin
Imports System.Reflection
Partial Public Class 基025画
    Inherits System.Web.UI.Page

    '-----------------------------------------------------------------------------------------
    '   チェック処理
    '-----------------------------------------------------------------------------------------
    Private Function Gamen_Check() As Boolean

        ' bln turns True at the first field that fails to parse and then stays True; at the end it
        ' decides the return value and whether the alert and focus happen.
        Dim bln As Boolean = False
        ' txt holds only the first failing text box in the order the blocks below run, so focus
        ' lands there; it stays Nothing when every field parses.
        Dim txt As TextBox = Nothing

        '項目チェック
        '１．サーバー等利用料
        H016.Text = StrConv(H016.Text, VbStrConv.Narrow)
        ' Each block follows the same steps: narrow full-width characters to half-width, test the
        ' text with TryParse (any number style, current culture, result discarded into the 0D
        ' literal), then either reset it or reformat it. For example, "１２３４５" narrows to "12345",
        ' parses, and is shown as "12,345"; "abc" fails and becomes "0".
        If Not Decimal.TryParse(H016.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' A failing field is reset to 0 instead of being kept as typed, so after the alert
            ' every field that did not parse shows 0, not only the one that gets focus.
            H016.Text = 0
            ' In a one-line If, every statement after the colon belongs to Then, so txt is
            ' assigned only while bln is still False, which keeps the first failure.
            If bln = False Then bln = True : txt = H016
        Else
            ' Reformats with thousands separators and no decimal places; since TryParse with
            ' NumberStyles.Any accepts group separators, a value already shown as "1,234" passes
            ' again on the next check.
            H016.Text = String.Format("{0:###,###,###,##0}", CDec(H016.Text))
        End If

        '項目チェック
        '（１）保健医療経費総額
        H026.Text = StrConv(H026.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H026.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H026.Text = 0
            If bln = False Then bln = True : txt = H026
        Else
            H026.Text = String.Format("{0:###,###,###,##0}", CDec(H026.Text))
        End If
        '項目チェック
        '（２）反映額(総額)
        H176.Text = StrConv(H176.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H176.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H176.Text = 0
            If bln = False Then bln = True : txt = H176
        Else
            H176.Text = String.Format("{0:###,###,###,##0}", CDec(H176.Text))
        End If
        '項目チェック
        '（１）サーバー等利用料
        H116.Text = StrConv(H116.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H116.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H116.Text = 0
            If bln = False Then bln = True : txt = H116
        Else
            H116.Text = String.Format("{0:###,###,###,##0}", CDec(H116.Text))
        End If
        '項目チェック
        '（２）委託料
        H126.Text = StrConv(H126.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H126.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H126.Text = 0
            If bln = False Then bln = True : txt = H126
        Else
            H126.Text = String.Format("{0:###,###,###,##0}", CDec(H126.Text))
        End If
        '項目チェック
        '（３）賃借料
        H186.Text = StrConv(H186.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H186.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H186.Text = 0
            If bln = False Then bln = True : txt = H186
        Else
            H186.Text = String.Format("{0:###,###,###,##0}", CDec(H186.Text))
        End If
        '項目チェック
        '（３）計
        H086.Text = StrConv(H086.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H086.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H086.Text = 0
            If bln = False Then bln = True : txt = H086
        Else
            H086.Text = String.Format("{0:###,###,###,##0}", CDec(H086.Text))
        End If
        '項目チェック
        '（１）サーバー等利用料
        H096.Text = StrConv(H096.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H096.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H096.Text = 0
            If bln = False Then bln = True : txt = H096
        Else
            H096.Text = String.Format("{0:###,###,###,##0}", CDec(H096.Text))
        End If
        '項目チェック
        '（２）委託料
        H196.Text = StrConv(H196.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H196.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H196.Text = 0
            If bln = False Then bln = True : txt = H196
        Else
            H196.Text = String.Format("{0:###,###,###,##0}", CDec(H196.Text))
        End If
        '項目チェック
        '（３）賃借料
        H136.Text = StrConv(H136.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H136.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H136.Text = 0
            If bln = False Then bln = True : txt = H136
        Else
            H136.Text = String.Format("{0:###,###,###,##0}", CDec(H136.Text))
        End If
        '項目チェック
        '（３）計
        H146.Text = StrConv(H146.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H146.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H146.Text = 0
            If bln = False Then bln = True : txt = H146
        Else
            H146.Text = String.Format("{0:###,###,###,##0}", CDec(H146.Text))
        End If
        '項目チェック
        '（１）サーバー等利用料
        H206.Text = StrConv(H206.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H206.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H206.Text = 0
            If bln = False Then bln = True : txt = H206
        Else
            H206.Text = String.Format("{0:###,###,###,##0}", CDec(H206.Text))
        End If

        '項目チェック
        '（ｂ）保険者努力支援制度による特別給付
        H046.Text = StrConv(H046.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H046.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H046.Text = 0
            If bln = False Then bln = True : txt = H046
        Else
            H046.Text = String.Format("{0:###,###,###,##0}", CDec(H046.Text))
        End If
        ' The blocks from here on have no heading comments but use the same narrow, parse,
        ' reset-or-format steps; only their order decides which failing field receives focus.
        H056.Text = StrConv(H056.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H056.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H056.Text = 0
            If bln = False Then bln = True : txt = H056
        Else
            H056.Text = String.Format("{0:###,###,###,##0}", CDec(H056.Text))
        End If
        H216.Text = StrConv(H216.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H216.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H216.Text = 0
            If bln = False Then bln = True : txt = H216
        Else
            H216.Text = String.Format("{0:###,###,###,##0}", CDec(H216.Text))
        End If
        H156.Text = StrConv(H156.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H156.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H156.Text = 0
            If bln = False Then bln = True : txt = H156
        Else
            H156.Text = String.Format("{0:###,###,###,##0}", CDec(H156.Text))
        End If
        H166.Text = StrConv(H166.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H166.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H166.Text = 0
            If bln = False Then bln = True : txt = H166
        Else
            H166.Text = String.Format("{0:###,###,###,##0}", CDec(H166.Text))
        End If
        H226.Text = StrConv(H226.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H226.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H226.Text = 0
            If bln = False Then bln = True : txt = H226
        Else
            H226.Text = String.Format("{0:###,###,###,##0}", CDec(H226.Text))
        End If
        H236.Text = StrConv(H236.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H236.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H236.Text = 0
            If bln = False Then bln = True : txt = H236
        Else
            H236.Text = String.Format("{0:###,###,###,##0}", CDec(H236.Text))
        End If
        H246.Text = StrConv(H246.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H246.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H246.Text = 0
            If bln = False Then bln = True : txt = H246
        Else
            H246.Text = String.Format("{0:###,###,###,##0}", CDec(H246.Text))
        End If
        H256.Text = StrConv(H256.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H256.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H256.Text = 0
            If bln = False Then bln = True : txt = H256
        Else
            H256.Text = String.Format("{0:###,###,###,##0}", CDec(H256.Text))
        End If
        H266.Text = StrConv(H266.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H266.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H266.Text = 0
            If bln = False Then bln = True : txt = H266
        Else
            H266.Text = String.Format("{0:###,###,###,##0}", CDec(H266.Text))
        End If
        H276.Text = StrConv(H276.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H276.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H276.Text = 0
            If bln = False Then bln = True : txt = H276
        Else
            H276.Text = String.Format("{0:###,###,###,##0}", CDec(H276.Text))
        End If
        H286.Text = StrConv(H286.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H286.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H286.Text = 0
            If bln = False Then bln = True : txt = H286
        Else
            H286.Text = String.Format("{0:###,###,###,##0}", CDec(H286.Text))
        End If


        '---フォーカスの設定------------
        If bln = True Then
            ' One alert is shown however many fields failed, and by this point every failing field
            ' has already been set to 0.
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            txt.Focus()
            ' Returning False makes 登録ボタン_Click stop before any connection is opened.
            Gamen_Check = False
        Else
            Gamen_Check = True
        End If
    End Function


    '-----------------------------------------------------------------------------------------
    '   登録ボタン処理（Update）
    '-----------------------------------------------------------------------------------------
    Private Function Sql_Update_Set_01() As String
        'SQL生成  ※デフォルトはテキストボックスのデータで更新

        Dim Sql As String = ""

        ' Builds a single UPDATE statement from the current text box values. Each numeric column
        ' is written as an unquoted literal made by Decimal.Parse and ToString, so a display value
        ' such as "12,345" left by Gamen_Check goes into the SQL as 12345.
        Sql = "UPDATE 様式24H SET "

        ' Decimal.Parse uses the current culture and throws when the text does not parse; the
        ' exception leaves this method with no SQL returned. Only some of these boxes are checked
        ' by Gamen_Check (H014 is not one of them), so the rest must already hold numbers.
        Sql = Sql & " H014 =  " & Decimal.Parse(H014.Text).ToString()                       '単位数第１号
        Sql = Sql & ",H015 =  " & Decimal.Parse(H015.Text).ToString()                       '単価第１号
        Sql = Sql & ",H016 =  " & Decimal.Parse(H016.Text).ToString()                       '費用額第１号
        Sql = Sql & ",H017 =  " & Decimal.Parse(H017.Text).ToString()                       '一部負担金相当額第１号
        Sql = Sql & ",H018 =  " & Decimal.Parse(H018.Text).ToString()                       '一部負担金負担割合第１号
        Sql = Sql & ",H019 =  " & Decimal.Parse(H019.Text).ToString()                       '算定要件充足状況第１号
        Sql = Sql & ",H024 =  " & Decimal.Parse(H024.Text).ToString()                       '再掲１
        Sql = Sql & ",H025 =  " & Decimal.Parse(H025.Text).ToString()                       '再掲２
        Sql = Sql & ",H026 =  " & Decimal.Parse(H026.Text).ToString()                       '費用額第１号
        Sql = Sql & ",H174 =  " & Decimal.Parse(H174.Text).ToString()                       '反映額（総額）
        Sql = Sql & ",H175 =  " & Decimal.Parse(H175.Text).ToString()                       '反映額（国庫負担金）
        Sql = Sql & ",H176 =  " & Decimal.Parse(H176.Text).ToString()                       '反映額（総額）
        ' 入力フラグ is read from a text box like the amounts, so it too must hold a parseable number.
        Sql = Sql & ",入力フラグ =  " & Decimal.Parse(入力フラグ.Text).ToString()  '入力フラグ
        Sql = Sql & ",H114 =  " & Decimal.Parse(H114.Text).ToString()                       '項目名
        Sql = Sql & ",H115 =  " & Decimal.Parse(H115.Text).ToString()                       '項目名
        Sql = Sql & ",H116 =  " & Decimal.Parse(H116.Text).ToString()                       '項目名
        Sql = Sql & ",H125 =  " & Decimal.Parse(H125.Text).ToString()                       '項目名
        Sql = Sql & ",H124 =  " & Decimal.Parse(H124.Text).ToString()                       '項目名
        Sql = Sql & ",H126 =  " & Decimal.Parse(H126.Text).ToString()                       '項目名
        Sql = Sql & ",H185 =  " & Decimal.Parse(H185.Text).ToString()                       '項目名
        Sql = Sql & ",H184 =  " & Decimal.Parse(H184.Text).ToString()                       '項目名
        Sql = Sql & ",H186 =  " & Decimal.Parse(H186.Text).ToString()                       '項目名
        Sql = Sql & ",H034 =  " & Decimal.Parse(H034.Text).ToString()                       '項目名
        Sql = Sql & ",H036 =  " & Decimal.Parse(H036.Text).ToString()                       '項目名
        Sql = Sql & ",H084 =  " & Decimal.Parse(H084.Text).ToString()                       '項目名
        Sql = Sql & ",H085 =  " & Decimal.Parse(H085.Text).ToString()                       '項目名
        Sql = Sql & ",H086 =  " & Decimal.Parse(H086.Text).ToString()                       '項目名
        Sql = Sql & ",H087 =  " & Decimal.Parse(H087.Text).ToString()                       '項目名
        Sql = Sql & ",H088 =  " & Decimal.Parse(H088.Text).ToString()                       '項目名
        Sql = Sql & ",H089 =  " & Decimal.Parse(H089.Text).ToString()                       '項目名
        Sql = Sql & ",H094 =  " & Decimal.Parse(H094.Text).ToString()                       '項目名
        Sql = Sql & ",H095 =  " & Decimal.Parse(H095.Text).ToString()                       '項目名
        Sql = Sql & ",H096 =  " & Decimal.Parse(H096.Text).ToString()                       '項目名
        Sql = Sql & ",H194 =  " & Decimal.Parse(H194.Text).ToString()                       '項目名
        Sql = Sql & ",H195 =  " & Decimal.Parse(H195.Text).ToString()                       '項目名
        Sql = Sql & ",H196 =  " & Decimal.Parse(H196.Text).ToString()                       '項目名
        Sql = Sql & ",H134 =  " & Decimal.Parse(H134.Text).ToString()                       '項目名
        Sql = Sql & ",H135 =  " & Decimal.Parse(H135.Text).ToString()                       '項目名
        Sql = Sql & ",H136 =  " & Decimal.Parse(H136.Text).ToString()                       '項目名
        Sql = Sql & ",H144 =  " & Decimal.Parse(H144.Text).ToString()                       '項目名
        Sql = Sql & ",H145 =  " & Decimal.Parse(H145.Text).ToString()                       '項目名
        Sql = Sql & ",H146 =  " & Decimal.Parse(H146.Text).ToString()                       '項目名
        Sql = Sql & ",H204 =  " & Decimal.Parse(H204.Text).ToString()                       '項目名
        Sql = Sql & ",H205 =  " & Decimal.Parse(H205.Text).ToString()                       '項目名
        Sql = Sql & ",H206 =  " & Decimal.Parse(H206.Text).ToString()                       '項目名
        Sql = Sql & ",H104 =  " & Decimal.Parse(H104.Text).ToString()                       '項目名
        Sql = Sql & ",H106 =  " & Decimal.Parse(H106.Text).ToString()                       '項目名
        Sql = Sql & ",H044 =  " & Decimal.Parse(H044.Text).ToString()                       '項目名
        Sql = Sql & ",H045 =  " & Decimal.Parse(H045.Text).ToString()                       '項目名
        Sql = Sql & ",H046 =  " & Decimal.Parse(H046.Text).ToString()                       '項目名
        Sql = Sql & ",H047 =  " & Decimal.Parse(H047.Text).ToString()                       '項目名
        Sql = Sql & ",H048 =  " & Decimal.Parse(H048.Text).ToString()                       '項目名
        Sql = Sql & ",H049 =  " & Decimal.Parse(H049.Text).ToString()                       '項目名
        Sql = Sql & ",H054 =  " & Decimal.Parse(H054.Text).ToString()                       '項目名
        Sql = Sql & ",H055 =  " & Decimal.Parse(H055.Text).ToString()                       '項目名
        Sql = Sql & ",H056 =  " & Decimal.Parse(H056.Text).ToString()                       '項目名
        Sql = Sql & ",H214 =  " & Decimal.Parse(H214.Text).ToString()                       '項目名
        Sql = Sql & ",H215 =  " & Decimal.Parse(H215.Text).ToString()                       '項目名
        Sql = Sql & ",H216 =  " & Decimal.Parse(H216.Text).ToString()                       '項目名
        Sql = Sql & ",H154 =  " & Decimal.Parse(H154.Text).ToString()                       '項目名
        Sql = Sql & ",H155 =  " & Decimal.Parse(H155.Text).ToString()                       '項目名
        Sql = Sql & ",H156 =  " & Decimal.Parse(H156.Text).ToString()                       '項目名
        Sql = Sql & ",H164 =  " & Decimal.Parse(H164.Text).ToString()                       '項目名
        Sql = Sql & ",H165 =  " & Decimal.Parse(H165.Text).ToString()                       '項目名
        Sql = Sql & ",H166 =  " & Decimal.Parse(H166.Text).ToString()                       '項目名
        Sql = Sql & ",H224 =  " & Decimal.Parse(H224.Text).ToString()                       '項目名
        Sql = Sql & ",H225 =  " & Decimal.Parse(H225.Text).ToString()                       '項目名
        Sql = Sql & ",H226 =  " & Decimal.Parse(H226.Text).ToString()                       '項目名
        Sql = Sql & ",H064 =  " & Decimal.Parse(H064.Text).ToString()                       '項目名
        Sql = Sql & ",H066 =  " & Decimal.Parse(H066.Text).ToString()                       '項目名
        Sql = Sql & ",H234 =  " & Decimal.Parse(H234.Text).ToString()                       '項目名
        Sql = Sql & ",H235 =  " & Decimal.Parse(H235.Text).ToString()                       '項目名
        Sql = Sql & ",H236 =  " & Decimal.Parse(H236.Text).ToString()                       '項目名
        Sql = Sql & ",H237 =  " & Decimal.Parse(H237.Text).ToString()                       '項目名
        Sql = Sql & ",H238 =  " & Decimal.Parse(H238.Text).ToString()                       '項目名
        Sql = Sql & ",H239 =  " & Decimal.Parse(H239.Text).ToString()                       '項目名
        Sql = Sql & ",H244 =  " & Decimal.Parse(H244.Text).ToString()                       '項目名
        Sql = Sql & ",H245 =  " & Decimal.Parse(H245.Text).ToString()                       '項目名
        Sql = Sql & ",H246 =  " & Decimal.Parse(H246.Text).ToString()                       '項目名
        Sql = Sql & ",H254 =  " & Decimal.Parse(H254.Text).ToString()                       '項目名
        Sql = Sql & ",H255 =  " & Decimal.Parse(H255.Text).ToString()                       '項目名
        Sql = Sql & ",H256 =  " & Decimal.Parse(H256.Text).ToString()                       '項目名
        Sql = Sql & ",H264 =  " & Decimal.Parse(H264.Text).ToString()                       '項目名
        Sql = Sql & ",H265 =  " & Decimal.Parse(H265.Text).ToString()                       '項目名
        Sql = Sql & ",H266 =  " & Decimal.Parse(H266.Text).ToString()                       '項目名
        Sql = Sql & ",H274 =  " & Decimal.Parse(H274.Text).ToString()                       '項目名
        Sql = Sql & ",H275 =  " & Decimal.Parse(H275.Text).ToString()                       '項目名
        Sql = Sql & ",H276 =  " & Decimal.Parse(H276.Text).ToString()                       '項目名
        Sql = Sql & ",H284 =  " & Decimal.Parse(H284.Text).ToString()                       '項目名
        Sql = Sql & ",H285 =  " & Decimal.Parse(H285.Text).ToString()                       '項目名
        Sql = Sql & ",H286 =  " & Decimal.Parse(H286.Text).ToString()                       '項目名
        ' From here to H173 the columns come in the same way; each listed box must exist on the
        ' page and parse, or the whole statement fails.
        Sql = Sql & ",H294 =  " & Decimal.Parse(H294.Text).ToString()                       '項目
        Sql = Sql & ",H296 =  " & Decimal.Parse(H296.Text).ToString()                       '項目名
        Sql = Sql & ",H071 =  " & Decimal.Parse(H071.Text).ToString()                       '項目名
        Sql = Sql & ",H072 =  " & Decimal.Parse(H072.Text).ToString()                       '項目名
        Sql = Sql & ",H073 =  " & Decimal.Parse(H073.Text).ToString()                       '項目名
        Sql = Sql & ",H074 =  " & Decimal.Parse(H074.Text).ToString()                       '項目名
        Sql = Sql & ",H171 =  " & Decimal.Parse(H171.Text).ToString()                       '項目
        Sql = Sql & ",H172 =  " & Decimal.Parse(H172.Text).ToString()                       '項目
        Sql = Sql & ",H173 =  " & Decimal.Parse(H173.Text).ToString()                       '項目
        ' The key columns are set from the TCD and HCD boxes, while the WHERE clause below matches
        ' on gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, so the row is found by those values and its keys
        ' rewritten with what the boxes hold.
        Sql = Sql & ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString()
        Sql = Sql & ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString()

        ' 省令8条 is the only text column; its value passes through cm.SanitizeSQL and is placed
        ' inside single quotes.
        Sql = Sql & ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"     '見出し付き帳票出力情報
        ' UPDCHK receives gupdchk(0), the value the row will carry after this update.
        Sql = Sql & ",UPDCHK = '" & gupdchk(0) & "'"                      '改定チェックビット

        ' 年度 is compared as a quoted string, while the two number keys are compared as bare
        ' numbers.
        Sql = Sql & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The row is updated only if its stored UPDCHK still equals gupdchk(1); if the row has
        ' been changed since that value was read, no row matches and nothing is written. The
        ' trailing semicolon ends the statement.
        Sql = Sql & " AND UPDCHK = '" & gupdchk(1) & "';"

        ' Only returns the text; executing it is left to the caller.
        Return Sql
    End Function
    '-----------------------------------------------------------------------------------------
    '   登録ボタン処理（Update）
    '-----------------------------------------------------------------------------------------
    Protected Sub 登録ボタン_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 登録ボタン.Click

        '顧客名と改定チェックビットを退避するワーク作成
        Dim Cls As New OdbcDbIf
        ' Three-slot work copy (indices 0 to 2) of gupdchk, filled before the transaction starts
        ' so the catch block can put the values back.
        Dim cControl_UPDCHK(2) As String
        cControl_UPDCHK(0) = String.Empty
        cControl_UPDCHK(1) = String.Empty
        cControl_UPDCHK(2) = String.Empty
        ' The running method's name, 登録ボタン_Click, is used as the module name in the error log and
        ' as the alert title on failure.
        Dim SysErrModel As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        ' Validation comes before any database work; when it fails, Gamen_Check has already shown
        ' its alert and set focus.
        If Gamen_Check() = False Then Exit Sub

        '顧客名と改定チェックビットを退避
        cControl_UPDCHK(0) = gupdchk(0)
        ' The copy is taken after validation, so it reflects gupdchk exactly as it was when the
        ' save began.
        cControl_UPDCHK(1) = gupdchk(1)
        cControl_UPDCHK(2) = gupdchk(2)

        'データベースへの接続
        Try
            ' One connection object carries the whole transaction; every later step is handed Cls
            ' so that its work commits or rolls back together.
            Cls.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)

            'トランザクション開始()
            Cls.BeginTransaction()

            ' Order matters: Data_Update, ClsKousin.基025更 and Data_Set all run inside the same
            ' transaction, and an exception from any of them skips the commit, the completion flag
            ' and the success message and goes straight to the catch.
            Data_Update(Cls)

            '画面共通処理クラス
            Dim CyouCls As New ClsKousin(Cls)

            'パラメータセット
            CyouCls.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            ' The three key values are copied onto the ClsKousin instance before 基025更 is called,
            ' since that call receives only the argument 0.
            CyouCls.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            CyouCls.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

            ' Runs after Data_Update on the same connection, so it works on the uncommitted
            ' update.
            CyouCls.基025更(0)

            Data_Set(Cls)

            'トランザクション終了()
            Cls.CommitTransaction()
            '戻るボタンの「OnClientClick」が空の場合(入力完了)、処理済（用処理移動）
            戻るボタン.OnClientClick = ""

            '完了メッセージ
            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch ex As Exception

            '排他制御時の排他情報クリア
            gupdchk(0) = String.Empty
            ' On failure gupdchk(0) is cleared, while gupdchk(1) and gupdchk(2) return to the
            ' values saved before the transaction, whatever the failed steps did to them.
            gupdchk(1) = cControl_UPDCHK(1)
            gupdchk(2) = cControl_UPDCHK(2)

            ' The restored array is written back to the session under the key UpdChk.
            Session("UpdChk") = gupdchk

            'トランザクション中断()
            Cls.RollbackTransaction()

            'エラー情報をログファイルに格納
            Dim ipAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            ' Browser name and version are joined with no separator, giving the name followed
            ' directly by its version digits.
            Dim browserInfo As String = Request.Browser.Browser & Request.Browser.Version
            ' The log line is built from cm.ErrorLogMessageFormat with seven values in this order:
            ' address, browser, guserid, page name, method name, exception source and message.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipAddress, browserInfo, guserid, "基025画", SysErrModel, ex.Source, ex.Message))

            ' The exception message itself becomes the alert text; JMsgBox removes line breaks and
            ' quotes from it first.
            JMsgBox(SysErrModel, ex.Message)

        Finally
            ' Runs on both paths, after the commit or after the rollback.
            Cls.DisConnect()
        End Try

    End Sub

    Protected Sub 仕様ボタン_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 仕様ボタン.Click
        ' Opens the specification PDF for the fiscal year: the year of gﾈﾝﾄﾞ, formatted with the
        ' four-digit "yyyy" pattern, is placed between "PDF/K020500_" and ".pdf".
        Window_Open("PDF/K020500_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub

    Protected Sub 戻るボタン_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 戻るボタン.Click
        'ログイン無しの場合、遷移元に戻る

        If pm.gLock = 1 Then
            ' When pm.gLock is 1 the page leaves at once; Response.Redirect with a single argument
            ' ends the response, so the logging below is not reached on this path.
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick is the sign set by 登録ボタン_Click after a successful commit, so the
        ' screen data is cleared and a completion log is written; any other value means the user
        ' is leaving without saving, and only the cancel log is written.
        If 戻るボタン.OnClientClick = "" Then
            Dim Cls As New ClsKan

            '画面ｸﾘｱー処理（キー項目残し）
            'ｸﾘｱー処理（ﾌｪｲｽﾞ情報）
            Cls.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)

            '耐震用LOG
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式第２－５号）", "")
        Else
            '耐震用LOG
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式第２－５号）（キャンセル）", "")
        End If

        ' An empty gmenu falls back to the menu page; otherwise the user returns to the page
        ' stored in gmenu.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    '*************************************************************************************************
    '機能：印刷ウィンドウのオープン
    '
    '引数：pName         (INP)ファイル名
    '      pTitle        (INP)タイトル
    '
    '戻値：なし
    '*************************************************************************************************
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' A random number gives each call its own script key, because RegisterStartupScript keeps
        ' only the first script registered for a given type and key; Next(99999) returns 0 to
        ' 99998, padded to five digits, so 42 becomes Key00042.
        Dim key As New Random

        ' pName and pTitle go inside single-quoted JavaScript strings; the popup opens at the top
        ' left, 900 by 750 pixels, resizable and with scrollbars.
        ClientScript.RegisterStartupScript(Me.GetType(),
                                           "Key" & key.Next(99999).ToString("00000"),
                                           "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub
    '*************************************************************************************************
    '機能：メッセージボックスの表示
    '
    '引数：pMsg1           (INP)メッセージ１
    '      pMsg2           (INP)メッセージ２
    '
    '戻値：なし
    '
    '注意：アラートウィンドウ内の改行は、\n
    '*************************************************************************************************
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        ' Removes CR, LF, single quotes and double quotes from the second message so it cannot end
        ' the single-quoted alert string early; for example "it's done" becomes "its done". The
        ' first message is used as given.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")

        ' With the fixed key Mess1, only the first JMsgBox call in a request is registered and
        ' later ones are dropped. The VB text \n reaches the browser as a JavaScript escape, so
        ' the alert shows the two messages on separate lines.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub

End Class
