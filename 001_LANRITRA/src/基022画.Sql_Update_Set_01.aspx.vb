' Part of the 基022画 page: it builds the UPDATE statement that writes the form's numeric fields to
' the 様式22H row, and it handles the check, register, back and specification buttons. Registration
' runs Gamen_Check first. It then calls Data_Update, records update history through ClsKousin and
' reloads the screen with Data_Set, all inside one ODBC transaction, and commits. Any exception
' rolls the transaction back, writes a log entry and shows an alert. The gupdchk array holds a
' lock pair: element 0 becomes the new UPDCHK value, and element 1 must equal the stored value for
' the statement built here to match a row.
Imports System.Math

Partial Public Class 基022画
    Inherits System.Web.UI.Page

    '
    ' 更新用SQL（データ部）
    '
    Private Function Sql_Update_Set_01() As String
        ' Returns the statement text and runs nothing itself. Each box goes through Decimal.Parse
        ' and is then written back with ToString, so only canonical numbers reach the SQL. For
        ' example, "1,234" parses under the default number style and is written as 1234. An empty
        ' or non-numeric box throws FormatException instead, and the caller has to handle it.
        Dim strSQL As String

        '前期高齢者(介護納付金課税額)に係る加入者割、きき所得割及び被保険者均等割の額の計算

        strSQL = "UPDATE 様式22H SET "
        ' The input flags are stored as numbers in the same statement, so they are saved together
        ' with the values they describe.
        strSQL = strSQL & " 入力フラグ =  " & Decimal.Parse(入力フラグ.Text).ToString()  '全項目の入力チェックOK：１ NEW
        strSQL = strSQL & ",入力フラグ２ =  " & Decimal.Parse(入力フラグ２.Text).ToString()  '前期高齢・後期高齢者支援金等（什器経負担分）の確定後の課税額の計算
        strSQL = strSQL & ",H013 =  " & Decimal.Parse(H013.Text).ToString()  '加入者数
        strSQL = strSQL & ",H014 =  " & Decimal.Parse(H014.Text).ToString()  '被保険者均等割額
        strSQL = strSQL & ",H015 =  " & Decimal.Parse(H015.Text).ToString()  '世帯数
        strSQL = strSQL & ",H016 =  " & Decimal.Parse(H016.Text).ToString()  '世帯均等割額
        strSQL = strSQL & ",入力フラグ３ =  " & Decimal.Parse(入力フラグ３.Text).ToString()  '前期高齢者(介護納付金課税額)に係る加入者割及びきき所得割の額の計算方法
        strSQL = strSQL & ",H022 =  " & Decimal.Parse(H022.Text).ToString()  '前年度の前期高齢者納付金等・後期高齢者支援金等・介護納付金の納付額(95%、99%、90%)
        strSQL = strSQL & ",H011 =  " & Decimal.Parse(H011.Text).ToString()  '医療分の賦課限度額
        strSQL = strSQL & ",H012 =  " & Decimal.Parse(H012.Text).ToString()  '全保険者の医療分の加入者数
        strSQL = strSQL & ",H013A =  " & Decimal.Parse(H013A.Text).ToString()  '前期高齢者交付金の概算交付に係る加入者数
        strSQL = strSQL & ",H014A =  " & Decimal.Parse(H014A.Text).ToString()  '前期高齢者交付金の概算交付に係る被保険者均等割額
        strSQL = strSQL & ",H015A =  " & Decimal.Parse(H015A.Text).ToString()  '前期高齢者交付金の概算交付に係る世帯数
        strSQL = strSQL & ",H016A =  " & Decimal.Parse(H016A.Text).ToString()  '前期高齢者交付金の概算交付に係る世帯均等割額
        strSQL = strSQL & ",H017 =  " & Decimal.Parse(H017.Text).ToString()  '前期高齢者給付費(95%)
        strSQL = strSQL & ",H018 =  " & Decimal.Parse(H018.Text).ToString()  '交付率10/1000の場合の加入者数
        strSQL = strSQL & ",H019 =  " & Decimal.Parse(H019.Text).ToString()  '交付率10/1000の場合の世帯数
        strSQL = strSQL & ",H020 =  " & Decimal.Parse(H020.Text).ToString()  '交付率10/1000の場合の前期高齢者給付費(99%・90%)
        strSQL = strSQL & ",H013B =  " & Decimal.Parse(H013B.Text).ToString()  '精算額
        strSQL = strSQL & ",H014B =  " & Decimal.Parse(H014B.Text).ToString()  '加入者数
        strSQL = strSQL & ",H015B =  " & Decimal.Parse(H015B.Text).ToString()  '被保険者均等割額
        strSQL = strSQL & ",H016B =  " & Decimal.Parse(H016B.Text).ToString()  '世帯数
        strSQL = strSQL & ",H041 =  " & Decimal.Parse(H041.Text).ToString()  '世帯均等割額
        strSQL = strSQL & ",H023 =  " & Decimal.Parse(H023.Text).ToString()  '納付金の納付額の総額(99%)
        strSQL = strSQL & ",H024 =  " & Decimal.Parse(H024.Text).ToString()  '納付金の納付額の総額(90%)
        strSQL = strSQL & ",H025 =  " & Decimal.Parse(H025.Text).ToString()  '納付金の納付額(99%)
        strSQL = strSQL & ",H026 =  " & Decimal.Parse(H026.Text).ToString()  '納付金の納付額(90%)
        strSQL = strSQL & ",H023A =  " & Decimal.Parse(H023A.Text).ToString()  '納付金の賦課総額(99%)
        strSQL = strSQL & ",H024A =  " & Decimal.Parse(H024A.Text).ToString()  '納付金の賦課総額(90%)
        strSQL = strSQL & ",H025A =  " & Decimal.Parse(H025A.Text).ToString()  '納付金の賦課額(99%)
        strSQL = strSQL & ",H026A =  " & Decimal.Parse(H026A.Text).ToString()  '納付金の賦課額(90%)
        strSQL = strSQL & ",H027 =  " & Decimal.Parse(H027.Text).ToString()  '確定額
        strSQL = strSQL & ",H028 =  " & Decimal.Parse(H028.Text).ToString()  '概算額
        strSQL = strSQL & ",H029 =  " & Decimal.Parse(H029.Text).ToString()  '調整額
        strSQL = strSQL & ",H030 =  " & Decimal.Parse(H030.Text).ToString()  'びき所得割の課税額の総額
        strSQL = strSQL & ",H023B =  " & Decimal.Parse(H023B.Text).ToString()  '確定額
        strSQL = strSQL & ",H024B =  " & Decimal.Parse(H024B.Text).ToString()  '概算額
        strSQL = strSQL & ",H025B =  " & Decimal.Parse(H025B.Text).ToString()  '調整額
        strSQL = strSQL & ",H026B =  " & Decimal.Parse(H026B.Text).ToString()  '総額
        strSQL = strSQL & ",H056 =  " & Decimal.Parse(H056.Text).ToString()  '被保険者均等割額(自　平成３０年９月３０日)
        strSQL = strSQL & ",H057 =  " & Decimal.Parse(H057.Text).ToString()  '被保険者均等割額(至　平成３０年１０月１日)
        strSQL = strSQL & ",H058 =  " & Decimal.Parse(H058.Text).ToString()  '世帯数
        strSQL = strSQL & ",H059 =  " & Decimal.Parse(H059.Text).ToString()  '世帯均等割額(自　平成３０年９月３０日)
        strSQL = strSQL & ",H060 =  " & Decimal.Parse(H060.Text).ToString()  '世帯均等割額(至　平成３０年１０月１日)
        strSQL = strSQL & ",H071 =  " & Decimal.Parse(H071.Text).ToString()  '介護分の賦課限度額
        strSQL = strSQL & ",H078 =  " & Decimal.Parse(H078.Text).ToString()  '加入者数
        strSQL = strSQL & ",H079 =  " & Decimal.Parse(H079.Text).ToString()  '被保険者均等割額
        strSQL = strSQL & ",H080 =  " & Decimal.Parse(H080.Text).ToString()  '世帯数
        strSQL = strSQL & ",H081 =  " & Decimal.Parse(H081.Text).ToString()  '世帯均等割額
        strSQL = strSQL & ",H088 =  " & Decimal.Parse(H088.Text).ToString()  'うち交付率50/100を適用する医療保険者の加入者数
        strSQL = strSQL & ",H089 =  " & Decimal.Parse(H089.Text).ToString()  'うち交付率50/100を適用する医療保険者の所得割額
        strSQL = strSQL & ",H090 =  " & Decimal.Parse(H090.Text).ToString()  'うち交付率50/100を適用する医療保険者の世帯数
        strSQL = strSQL & ",H081A =  " & Decimal.Parse(H081A.Text).ToString()  '加入者数
        strSQL = strSQL & ",H088A =  " & Decimal.Parse(H088A.Text).ToString()  'うち交付率50/100を適用する医療保険者の加入者数
        strSQL = strSQL & ",H089A =  " & Decimal.Parse(H089A.Text).ToString()  'うち交付率50/100を適用する医療保険者の所得割額
        strSQL = strSQL & ",H090A =  " & Decimal.Parse(H090A.Text).ToString()  'うち交付率50/100を適用する医療保険者の世帯数
        strSQL = strSQL & ",H081B =  " & Decimal.Parse(H081B.Text).ToString()  '加入者数
        strSQL = strSQL & ",H088B =  " & Decimal.Parse(H088B.Text).ToString()  'うち交付率50/100を適用する医療保険者の加入者数
        strSQL = strSQL & ",H089B =  " & Decimal.Parse(H089B.Text).ToString()  'うち交付率50/100を適用する医療保険者の所得割額
        strSQL = strSQL & ",H090B =  " & Decimal.Parse(H090B.Text).ToString()  'うち交付率50/100を適用する医療保険者の世帯数
        strSQL = strSQL & ",H091 =  " & Decimal.Parse(H091.Text).ToString()  '納付金の納付額(95%)
        strSQL = strSQL & ",H092 =  " & Decimal.Parse(H092.Text).ToString()  '納付金の賦課総額(99%)
        strSQL = strSQL & ",H092A =  " & Decimal.Parse(H092A.Text).ToString()  '納付金の賦課総額(95%)
        strSQL = strSQL & ",H092B =  " & Decimal.Parse(H092B.Text).ToString()  '納付金の賦課総額(90%)
        strSQL = strSQL & ",H094 =  " & Decimal.Parse(H094.Text).ToString()  '納付金の賦課額(99%)
        strSQL = strSQL & ",H095 =  " & Decimal.Parse(H095.Text).ToString()  '納付金の賦課額(95%)
        strSQL = strSQL & ",H095A =  " & Decimal.Parse(H095A.Text).ToString()  '均等割額
        strSQL = strSQL & ",H095B =  " & Decimal.Parse(H095B.Text).ToString()  '平等割額
        strSQL = strSQL & ",H097 =  " & Decimal.Parse(H097.Text).ToString()  '確定額
        strSQL = strSQL & ",H098 =  " & Decimal.Parse(H098.Text).ToString()  '概算額
        strSQL = strSQL & ",H098A =  " & Decimal.Parse(H098A.Text).ToString()  '交付率50/100を適用しない被保険者均等割額
        strSQL = strSQL & ",H098B =  " & Decimal.Parse(H098B.Text).ToString()  '被保険者均等割額及び世帯均等割額の額
        strSQL = strSQL & ",H100 =  " & Decimal.Parse(H100.Text).ToString()  '調整額
        strSQL = strSQL & ",H093 =  " & Decimal.Parse(H093.Text).ToString()  '総額
        strSQL = strSQL & ",H096 =  " & Decimal.Parse(H096.Text).ToString()  '総額
        strSQL = strSQL & ",H099 =  " & Decimal.Parse(H099.Text).ToString()  '総額
        ' From here on, the columns use the A prefix while the source text boxes keep the H prefix
        ' (A111 is filled from H111, and so on), so a rename must change both sides.
        strSQL = strSQL & ",A111 =  " & Decimal.Parse(H111.Text).ToString()  '確定額
        strSQL = strSQL & ",A112 =  " & Decimal.Parse(H112.Text).ToString()  '概算額
        strSQL = strSQL & ",A112A =  " & Decimal.Parse(H112A.Text).ToString()  '交付率50/100を適用しない被保険者均等割額
        strSQL = strSQL & ",A112B =  " & Decimal.Parse(H112B.Text).ToString()  '被保険者均等割額及び世帯均等割額の額
        strSQL = strSQL & ",A114 =  " & Decimal.Parse(H114.Text).ToString()  '確定額
        strSQL = strSQL & ",A115 =  " & Decimal.Parse(H115.Text).ToString()  '概算額
        strSQL = strSQL & ",A115A =  " & Decimal.Parse(H115A.Text).ToString()  '交付率50/100を適用しない被保険者均等割額
        strSQL = strSQL & ",A115B =  " & Decimal.Parse(H115B.Text).ToString()  '被保険者均等割額及び世帯均等割額の額
        strSQL = strSQL & ",A117 =  " & Decimal.Parse(H117.Text).ToString()  '確定額
        strSQL = strSQL & ",A118 =  " & Decimal.Parse(H118.Text).ToString()  '概算額
        strSQL = strSQL & ",A118A =  " & Decimal.Parse(H118A.Text).ToString()  '交付率50/100を適用しない被保険者均等割額
        strSQL = strSQL & ",A118B =  " & Decimal.Parse(H118B.Text).ToString()  '被保険者均等割額及び世帯均等割額の額
        strSQL = strSQL & ",A120 =  " & Decimal.Parse(H120.Text).ToString()  '調整額
        strSQL = strSQL & ",A113 =  " & Decimal.Parse(H113.Text).ToString()  '総額
        strSQL = strSQL & ",A116 =  " & Decimal.Parse(H116.Text).ToString()  '総額
        strSQL = strSQL & ",A119 =  " & Decimal.Parse(H119.Text).ToString()  '総額
        ' The key columns are set from the TCD and HCD boxes, but the WHERE clause matches on the
        ' session values gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. Different box contents therefore change
        ' the stored key of the matched row.
        strSQL = strSQL & ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString()
        strSQL = strSQL & ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString()
        ' This is the only text column. It is quoted and passed through cm.SanitizeSQL, whereas
        ' every other value is numeric and unquoted.
        strSQL = strSQL & ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' Stamps the row with the new lock code, so a later save that still holds the old code no
        ' longer matches.
        strSQL = strSQL & ",UPDCHK = '" & gupdchk(0) & "'"
        ' gﾈﾝﾄﾞ is concatenated in its default string form inside quotes, so the stored 年度 values
        ' must compare equal to that form.
        strSQL = strSQL & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'"
        strSQL = strSQL & "  and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() '(00:全て)
        strSQL = strSQL & "  and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() '(00:全て)
        ' The row is updated only while its UPDCHK still equals gupdchk(1). If another save has
        ' already replaced it, the statement matches zero rows.
        strSQL = strSQL & " AND UPDCHK = '" & gupdchk(1) & "';"

        ' Assigning to the function name sets the return value.
        Sql_Update_Set_01 = strSQL

    End Function
    'チェックボタン
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        'データチェック
        Data_Check()
    End Sub
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        '更新処理 
        Dim odbc As New OdbcDbIf
        ' Takes a snapshot of the three lock codes before the transaction, so the catch block can
        ' restore them if the save fails.
        Dim strupdchk As String() = {String.Empty, String.Empty, String.Empty}
        Dim strmethodname As String = Reflection.MethodBase.GetCurrentMethod.Name

        'データチェック
        If Gamen_Check() = False Then
            ' When validation fails, no connection is opened and nothing is written.
            Exit Sub
        End If

        strupdchk(0) = gupdchk(0)
        strupdchk(1) = gupdchk(1)
        strupdchk(2) = gupdchk(2)

        Try

            odbc.Connect("kokuho", "YOUR_PASSWORD", "kokuho", -1)
            ' Every write up to CommitTransaction belongs to this transaction, so a failure at any
            ' step undoes all of them.
            odbc.BeginTransaction()

            'データ更新処理
            Call Data_Update(odbc)

            ' ClsKousin receives the same open connection as the data update, so its history write
            ' goes through that connection.
            Dim Kk As New ClsKousin(odbc)

            Kk.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            Kk.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            Kk.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

            ' Runs after Data_Update so that the history entry follows the data change within the
            ' same unit of work.
            Call Kk.基022更(0) '更新履歴

            '表示
            Call Data_Set(odbc)

            'ｺﾐｯﾄ（SQLServer接続クローズ）
            odbc.CommitTransaction()

            戻るボタン.OnClientClick = ""

            ' By this point OnClientClick has been cleared. 戻るボタン_Click reads the empty value as a
            ' completed save and logs completion instead of cancellation.
            Call JMsgBox("データ登録", "入力したデータを登録しました。")

            戻るボタン.Focus()

        Catch ex As Exception
            ' On failure, element 0 is cleared and elements 1 and 2 are put back to their values
            ' before the attempt. The array is then saved to the session, so a retry compares
            ' against the same stored UPDCHK.
            gupdchk(0) = String.Empty           '排他制御用キーコードクリア
            gupdchk(1) = strupdchk(1)
            gupdchk(2) = strupdchk(2)
            Session("UpdChk") = gupdchk
            'ロールバック
            odbc.RollbackTransaction()
            'ログ出力
            Call cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, HttpContext.Current.Request.UserHostAddress,
                                           Request.Browser.Browser & Request.Browser.Version,
                                           guserid, "基022画", strmethodname, ex.Source, ex.Message))

            ' The method name is the alert title. JMsgBox strips line breaks and quotes from the
            ' exception message before embedding it.
            Call JMsgBox(strmethodname, ex.Message)

        Finally

            'データベース接続クローズ
            odbc.Disconnect()

        End Try

    End Sub
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' Response.Redirect(url) ends the response by default. When gLock is 1, the page therefore
        ' leaves before any logging or 基S画 call.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick, as set after a successful save, means completion. Otherwise the
        ' exit is logged as a cancellation.
        If 戻るボタン.OnClientClick = "" Then
            Dim cn As New ClsKan
            ' Calls ClsKan.基S画 with the current year, prefecture and insurer before the completion
            ' log entry is written.
            Call cn.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)

            'ログ出力
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式第２－２号）", "")

        Else

            'キャンセル・ログ出力
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式第２－２号）（キャンセル）", "")

        End If
        '基メニュー
        If gmenu = "" Then
            ' With no menu stored in the session, the page returns to the default basic menu.
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    ''' <summary>
    ''' Registers a startup script that opens pName in a new scrollable, resizable 900×750 window
    ''' named pTitle.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' ウィンドウオープン (別ウィンドウで指定されたページを表示する)
        '   pName  : 表示するURL（ASP）名
        '   pTitle : ウィンドウタイトル
        Dim rnd As New Random()
        ' Gives each registration its own script key, because the same type and key would be
        ' registered only once per request. For example, Next returning 42 gives the key
        ' "Key00042".
        Dim v As Integer = rnd.Next(99999)
        Dim myScript As String =
             "<script type='text/javascript'>" &
             "window.open('{0}','{1}','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')" &
             "</script>"
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & v.ToString("00000"), String.Format(myScript, pName, pTitle))
    End Sub

    ''' <summary>
    ''' Only pMsg2 is cleaned, so that it fits inside the single-quoted JavaScript literal. The
    ''' callers shown pass fixed text or a method name as pMsg1.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        pMsg2 = pMsg2.Replace(vbCr, "")     '改行は除去する
        pMsg2 = pMsg2.Replace(vbLf, "")
        pMsg2 = pMsg2.Replace("'", "")      '単一引用符を除去する
        pMsg2 = pMsg2.Replace("""", "")     '2つの引用符を除去する

        ' The key "Mess1" is fixed, so if this is called twice in one request, only the first
        ' alert is registered.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")

    End Sub

    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' The specification PDF name is "K020200_" followed by the four-digit year of gﾈﾝﾄﾞ, so
        ' each year needs its own file under PDF/.
        Call Window_Open("PDF/K020200_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub
End Class
