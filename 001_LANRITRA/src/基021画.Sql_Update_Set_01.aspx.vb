' Handles one entry page that saves a 様式2H row and offers check, specification PDF and back
' buttons. On register, 登録ボタン_Click validates with Gamen_Check and then opens an ODBC connection.
' It runs Data_Update, ClsKousin.基021更 and Data_Set inside one transaction and commits. On failure
' it rolls back, restores the gupdchk tokens, logs the error and shows an alert. Sql_Update_Set_01
' builds the UPDATE text, and its UPDCHK tokens give an optimistic concurrency check. The year,
' prefecture and insurer keys, gupdchk and gmenu are page state shared by these handlers.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基021画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds one UPDATE statement from the page's text boxes. Each numeric box goes through
    ''' Decimal.Parse and back to text under the current culture, so "1,200" is written as 1200. An
    ''' empty or non-numeric box throws FormatException before any SQL is returned.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim w_Sql As String = "UPDATE 様式2H SET "
        ' The flags and every H/A value are emitted unquoted, as numeric literals.
        w_Sql += " 入力フラグ =  " & Decimal.Parse(入力フラグ.Text).ToString
        w_Sql += ",入力フラグ２ =  " & Decimal.Parse(入力フラグ２.Text).ToString
        w_Sql += ",入力フラグ３ =  " & Decimal.Parse(入力フラグ３.Text).ToString

        w_Sql += ",H013 =  " & Decimal.Parse(H013.Text).ToString
        w_Sql += ",H014 =  " & Decimal.Parse(H014.Text).ToString
        w_Sql += ",H015 =  " & Decimal.Parse(H015.Text).ToString
        w_Sql += ",H016 =  " & Decimal.Parse(H016.Text).ToString
        w_Sql += ",H022 =  " & Decimal.Parse(H022.Text).ToString
        w_Sql += ",H011 =  " & Decimal.Parse(H011.Text).ToString
        w_Sql += ",H012 =  " & Decimal.Parse(H012.Text).ToString
        w_Sql += ",H013A =  " & Decimal.Parse(H013A.Text).ToString
        w_Sql += ",H014A =  " & Decimal.Parse(H014A.Text).ToString
        w_Sql += ",H015A =  " & Decimal.Parse(H015A.Text).ToString
        w_Sql += ",H016A =  " & Decimal.Parse(H016A.Text).ToString
        w_Sql += ",H017 =  " & Decimal.Parse(H017.Text).ToString
        w_Sql += ",H018 =  " & Decimal.Parse(H018.Text).ToString
        w_Sql += ",H019 =  " & Decimal.Parse(H019.Text).ToString
        w_Sql += ",H020 =  " & Decimal.Parse(H020.Text).ToString
        w_Sql += ",H013B =  " & Decimal.Parse(H013B.Text).ToString
        w_Sql += ",H014B =  " & Decimal.Parse(H014B.Text).ToString
        w_Sql += ",H015B =  " & Decimal.Parse(H015B.Text).ToString
        w_Sql += ",H016B =  " & Decimal.Parse(H016B.Text).ToString
        w_Sql += ",H041 =  " & Decimal.Parse(H041.Text).ToString
        w_Sql += ",H023 =  " & Decimal.Parse(H023.Text).ToString
        w_Sql += ",H024 =  " & Decimal.Parse(H024.Text).ToString
        w_Sql += ",H025 =  " & Decimal.Parse(H025.Text).ToString
        w_Sql += ",H026 =  " & Decimal.Parse(H026.Text).ToString
        w_Sql += ",H023A =  " & Decimal.Parse(H023A.Text).ToString
        w_Sql += ",H024A =  " & Decimal.Parse(H024A.Text).ToString
        w_Sql += ",H025A =  " & Decimal.Parse(H025A.Text).ToString
        w_Sql += ",H026A =  " & Decimal.Parse(H026A.Text).ToString
        w_Sql += ",H027 =  " & Decimal.Parse(H027.Text).ToString
        w_Sql += ",H028 =  " & Decimal.Parse(H028.Text).ToString
        w_Sql += ",H029 =  " & Decimal.Parse(H029.Text).ToString
        w_Sql += ",H030 =  " & Decimal.Parse(H030.Text).ToString
        w_Sql += ",H023B =  " & Decimal.Parse(H023B.Text).ToString
        w_Sql += ",H024B =  " & Decimal.Parse(H024B.Text).ToString
        w_Sql += ",H025B =  " & Decimal.Parse(H025B.Text).ToString
        w_Sql += ",H026B =  " & Decimal.Parse(H026B.Text).ToString
        w_Sql += ",H056 =  " & Decimal.Parse(H056.Text).ToString
        w_Sql += ",H057 =  " & Decimal.Parse(H057.Text).ToString
        w_Sql += ",H058 =  " & Decimal.Parse(H058.Text).ToString
        w_Sql += ",H059 =  " & Decimal.Parse(H059.Text).ToString
        w_Sql += ",H060 =  " & Decimal.Parse(H060.Text).ToString
        w_Sql += ",H071 =  " & Decimal.Parse(H071.Text).ToString
        w_Sql += ",H078 =  " & Decimal.Parse(H078.Text).ToString
        w_Sql += ",H079 =  " & Decimal.Parse(H079.Text).ToString
        w_Sql += ",H080 =  " & Decimal.Parse(H080.Text).ToString
        w_Sql += ",H081 =  " & Decimal.Parse(H081.Text).ToString
        w_Sql += ",H088 =  " & Decimal.Parse(H088.Text).ToString
        w_Sql += ",H089 =  " & Decimal.Parse(H089.Text).ToString
        w_Sql += ",H090 =  " & Decimal.Parse(H090.Text).ToString
        w_Sql += ",H081A =  " & Decimal.Parse(H081A.Text).ToString
        w_Sql += ",H088A =  " & Decimal.Parse(H088A.Text).ToString
        w_Sql += ",H089A =  " & Decimal.Parse(H089A.Text).ToString
        w_Sql += ",H090A =  " & Decimal.Parse(H090A.Text).ToString
        w_Sql += ",H081B =  " & Decimal.Parse(H081B.Text).ToString
        w_Sql += ",H088B =  " & Decimal.Parse(H088B.Text).ToString
        w_Sql += ",H089B =  " & Decimal.Parse(H089B.Text).ToString
        w_Sql += ",H090B =  " & Decimal.Parse(H090B.Text).ToString
        w_Sql += ",H091 =  " & Decimal.Parse(H091.Text).ToString
        w_Sql += ",H092 =  " & Decimal.Parse(H092.Text).ToString
        w_Sql += ",H092A =  " & Decimal.Parse(H092A.Text).ToString
        w_Sql += ",H092B =  " & Decimal.Parse(H092B.Text).ToString
        w_Sql += ",H094 =  " & Decimal.Parse(H094.Text).ToString
        w_Sql += ",H095 =  " & Decimal.Parse(H095.Text).ToString
        w_Sql += ",H095A =  " & Decimal.Parse(H095A.Text).ToString
        w_Sql += ",H095B =  " & Decimal.Parse(H095B.Text).ToString
        w_Sql += ",H097 =  " & Decimal.Parse(H097.Text).ToString
        w_Sql += ",H098 =  " & Decimal.Parse(H098.Text).ToString
        w_Sql += ",H098A =  " & Decimal.Parse(H098A.Text).ToString
        w_Sql += ",H098B =  " & Decimal.Parse(H098B.Text).ToString
        w_Sql += ",H100 =  " & Decimal.Parse(H100.Text).ToString
        w_Sql += ",H093 =  " & Decimal.Parse(H093.Text).ToString
        w_Sql += ",H096 =  " & Decimal.Parse(H096.Text).ToString
        w_Sql += ",H099 =  " & Decimal.Parse(H099.Text).ToString
        ' From here the A111 to A120 columns take their values from the H111 to H120 boxes, so the
        ' column and control names differ.
        w_Sql += ",A111 =  " & Decimal.Parse(H111.Text).ToString
        w_Sql += ",A112 =  " & Decimal.Parse(H112.Text).ToString
        w_Sql += ",A112A =  " & Decimal.Parse(H112A.Text).ToString
        w_Sql += ",A112B =  " & Decimal.Parse(H112B.Text).ToString
        w_Sql += ",A114 =  " & Decimal.Parse(H114.Text).ToString
        w_Sql += ",A115 =  " & Decimal.Parse(H115.Text).ToString
        w_Sql += ",A115A =  " & Decimal.Parse(H115A.Text).ToString
        w_Sql += ",A115B =  " & Decimal.Parse(H115B.Text).ToString
        w_Sql += ",A117 =  " & Decimal.Parse(H117.Text).ToString
        w_Sql += ",A118 =  " & Decimal.Parse(H118.Text).ToString
        w_Sql += ",A118A =  " & Decimal.Parse(H118A.Text).ToString
        w_Sql += ",A118B =  " & Decimal.Parse(H118B.Text).ToString
        w_Sql += ",A120 =  " & Decimal.Parse(H120.Text).ToString
        w_Sql += ",A113 =  " & Decimal.Parse(H113.Text).ToString
        w_Sql += ",A116 =  " & Decimal.Parse(H116.Text).ToString
        w_Sql += ",A119 =  " & Decimal.Parse(H119.Text).ToString
        ' The key columns are rewritten from the TCD and HCD boxes. The WHERE clause below matches
        ' on the stored page values, so this update can move the row to new keys.
        w_Sql += ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        w_Sql += ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        ' 省令8条 is the only quoted text column, and its value passes through cm.SanitizeSQL first.
        w_Sql += ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' Stamps the row with the new token gupdchk(0).
        w_Sql += ",UPDCHK = '" & gupdchk(0) & "'"
        ' The row is located by the quoted year string plus the prefecture and insurer numbers
        ' held in page state.
        w_Sql += "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' Only a row whose UPDCHK still equals gupdchk(1) is updated. If another save changed the
        ' token in between, zero rows match.
        w_Sql += " AND UPDCHK = '" & gupdchk(1) & "';"

        Return w_Sql
    End Function

    ''' <summary>
    ''' Runs validation only; nothing is written to the database.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ﾁｪｯｸボタン.Click
        Call Data_Check()                                                            '★データチェック
    End Sub

    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        Dim db As OdbcDbIf
        ' Holds copies of the three tokens so the catch block can put them back.
        Dim updchkbak() As String = {String.Empty, String.Empty, String.Empty}
        ' The method name ("登録ボタン_Click") serves as both the alert title and the log label.
        Dim msg As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        db = New OdbcDbIf

        ' When the required-field check fails, no connection is opened and nothing is saved.
        If Gamen_Check() = True Then                                                 '必須チェックＯＫ

            ' The tokens are copied before the transaction starts, because later steps may change
            ' gupdchk.
            updchkbak(0) = gupdchk(0)
            updchkbak(1) = gupdchk(1)
            updchkbak(2) = gupdchk(2)

            Try

                db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)                 'ODBCデータソースへ接続

                ' Data_Update, 基021更 and Data_Set share this transaction, so a failure in any of
                ' them leaves none of their writes committed.
                db.BeginTransaction()                                                    'トランザクション開始

                Call Data_Update(db)                                                     'データ更新処理

                ' ClsKousin works on the same open connection and transaction, and it receives the
                ' same three keys before 基021更(0) runs.
                Dim kousin As New ClsKousin(db)
                kousin.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kousin.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kousin.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kousin.基021更(0)

                Call Data_Set(db)

                db.CommitTransaction()                                                   'コミット①
                ' Clearing OnClientClick marks a successful commit. 戻るボタン_Click later tests for
                ' the empty string to choose between the completion log and the cancel log.
                Me.戻るボタン.OnClientClick = ""

                Call JMsgBox("データ登録", "入力したデータを登録しました。")

                Me.戻るボタン.Focus()


            Catch ex As Exception

                ' After a failure the new token is cleared, the old and spare tokens are restored,
                ' and the array is written back to Session("UpdChk") so the next attempt uses
                ' them.
                gupdchk(0) = String.Empty
                gupdchk(1) = updchkbak(1)
                gupdchk(2) = updchkbak(2)
                Session("UpdChk") = gupdchk

                db.RollbackTransaction()                                                'ロールバック

                Dim strHostAddress As String
                strHostAddress = System.Web.HttpContext.Current.Request.UserHostAddress  'アクセス元IPアドレス取得
                Dim strBrowserVersion As String
                strBrowserVersion = Request.Browser.Browser + Request.Browser.Version   'ブラウザのタイプ、バージョン取得

                ' Records client IP, browser, user, page, method, and the exception's source and
                ' message in the error log.
                cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strHostAddress, strBrowserVersion, guserid, "基021画", msg, ex.Source, ex.Message))

                Call JMsgBox(msg, ex.Message)                                            'ＤＢエラー表示

            Finally
                ' Runs on both the success and the failure path, so the connection is released
                ' either way.
                db.Disconnect()                                                          'ODBCデータソースへの接続開放

            End Try

        End If
    End Sub

    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' gﾈﾝﾄﾞ is formatted with "yyyy", so the file name carries a four-digit year, as in
        ' PDF/K020100_ followed by that year and .pdf.
        Dim Filename As String = "PDF/K020100_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf"
        Call Window_Open(Filename, "計算式表示")                     '操作説明書（仕様書）
    End Sub

    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' When pm.gLock is 1, the page redirects at once. Response.Redirect ends the response, so
        ' neither log entry below is written.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")                    'ページの最初に戻る
            Else
                Response.Redirect(gmenu)                             '前ページ
            End If
        End If

        ' The empty value is set after a commit in 登録ボタン_Click. In that case ClsKan.基S画 runs and a
        ' normal-completion log is written; otherwise only a cancel log is written.
        If 戻るボタン.OnClientClick = "" Then

            Dim kanOBJ As New ClsKan

            Call kanOBJ.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)

            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, Me.HNM.Text, "保険基盤", "入力処理（様式第２－１号）", "")
        Else
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, Me.HNM.Text, "保険基盤", "入力処理（様式第２－１号）（キャンセル）", "")

        End If

        ' With no stored return page, the user goes to the menu; otherwise to gmenu. Exit Sub
        ' keeps the second redirect from running.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")                    'ページの最初に戻る
            Exit Sub
        End If
        Response.Redirect(gmenu)                             '前ページ
    End Sub

    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")             '印刷画面ウィンドウオープン
        ' The key suffix is a random value from 0 to 99998 padded to five digits, so 42 gives
        ' "Key00042". Distinct keys let several popups register in one response, since a repeated
        ' key would be ignored.
        Dim rNo As New Random
        Dim rKey As Integer
        rKey = rNo.Next(99999)

        ' Registered as a startup script, so the window opens after the page reloads in the
        ' browser.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & rKey.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
        '右側からポンと出す場合はleftとtopを消す
    End Sub

    ''' <summary>
    ''' Shows a browser alert after the postback. CR, LF, single quotes and double quotes are
    ''' removed from pMsg2 so the message cannot end the JavaScript string. For example, "a'b"
    ''' followed by CRLF becomes "ab".
    ''' </summary>
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)                                          'メッセージ出力
        pMsg2 = pMsg2.Replace(vbCr, "")
        pMsg2 = pMsg2.Replace(vbLf, "")
        pMsg2 = pMsg2.Replace("'", "")
        pMsg2 = pMsg2.Replace("""", "")

        ' The "\n" reaches JavaScript as an escape and splits the title from the text. The fixed
        ' key "Mess1" means only the first alert registered in a request is sent.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub

End Class
