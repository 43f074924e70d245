' Handles the buttons of an entry page whose values are saved into the tables 様式23HF04N and
' 様式23HF042N. The register button first runs Gamen_Check. It then runs Data_Update, the ClsKousin
' step and Data_Set inside one ODBC transaction, and either commits or rolls back and logs on any
' exception. The two Sql_Update_Set builders turn the page's text boxes into UPDATE statements
' keyed on the session year, prefecture number and insurer number, guarded by the UPDCHK tokens
' held in gupdchk. After a commit, OnClientClick on 戻るボタン is cleared, and that empty value is what
' the back button reads to log a normal finish rather than a cancel.
Imports System.Web.UI.WebControls

Partial Public Class 基023F4続画
    Inherits System.Web.UI.Page

    '----------------------------------------------------------------------
    '    更新対象テーブル    :   様式23HF04N
    '                        :   様式23HF042N
    '----------------------------------------------------------------------

    '更新時チェック（更新の場合に作成）
    Private Function Gamen_Check() As Boolean

        ' Counts input errors. Any nonzero value makes the check alert, move focus to ctlobj and
        ' return False, which stops 登録ボタン_Click before it opens a connection.
        Dim jcnt As Integer = 0
        Dim ctlobj As TextBox = Nothing


        If jcnt <> 0 Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ctlobj.Focus()
            Gamen_Check = False
            Exit Function
        End If

        Gamen_Check = True
    End Function

    Private Function Sql_Update_Set_01() As String

        Dim sql_txu1 As String = "UPDATE 様式23HF04N SET "

        sql_txu1 += " H09101 =  " & Decimal.Parse(H09101.Text).ToString()
        sql_txu1 += ",H09201 =  " & Decimal.Parse(H09201.Text).ToString()
        sql_txu1 += ",H09301 =  " & Decimal.Parse(H09301.Text).ToString()
        sql_txu1 += ",H09401 =  " & Decimal.Parse(H09401.Text).ToString()
        sql_txu1 += ",H09501 =  " & Decimal.Parse(H09501.Text).ToString()
        sql_txu1 += ",H09601 =  " & Decimal.Parse(H09601.Text).ToString()
        sql_txu1 += ",H09701 =  " & Decimal.Parse(H09701.Text).ToString()
        sql_txu1 += ",H09801 =  " & Decimal.Parse(H09801.Text).ToString()
        sql_txu1 += ",H09901 =  " & Decimal.Parse(H09901.Text).ToString()
        sql_txu1 += ",H10001 =  " & Decimal.Parse(H10001.Text).ToString()
        ' Text columns pass through cm.SanitizeSQL and are wrapped in single quotes, while numeric
        ' columns are written unquoted.
        sql_txu1 += ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        sql_txu1 += ",H09102 =  " & Decimal.Parse(H09102.Text).ToString()
        sql_txu1 += ",H09202 =  " & Decimal.Parse(H09202.Text).ToString()
        sql_txu1 += ",H09302 =  " & Decimal.Parse(H09302.Text).ToString()
        sql_txu1 += ",H09402 =  " & Decimal.Parse(H09402.Text).ToString()
        sql_txu1 += ",H09502 =  " & Decimal.Parse(H09502.Text).ToString()
        sql_txu1 += ",H09602 =  " & Decimal.Parse(H09602.Text).ToString()
        sql_txu1 += ",H09702 =  " & Decimal.Parse(H09702.Text).ToString()
        sql_txu1 += ",H09802 =  " & Decimal.Parse(H09802.Text).ToString()
        sql_txu1 += ",H09902 =  " & Decimal.Parse(H09902.Text).ToString()
        sql_txu1 += ",H10002 =  " & Decimal.Parse(H10002.Text).ToString()
        sql_txu1 += ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        sql_txu1 += ",H09103 =  " & Decimal.Parse(H09103.Text).ToString()
        sql_txu1 += ",H09203 =  " & Decimal.Parse(H09203.Text).ToString()
        sql_txu1 += ",H09303 =  " & Decimal.Parse(H09303.Text).ToString()
        sql_txu1 += ",H09403 =  " & Decimal.Parse(H09403.Text).ToString()
        sql_txu1 += ",H09503 =  " & Decimal.Parse(H09503.Text).ToString()
        sql_txu1 += ",H09603 =  " & Decimal.Parse(H09603.Text).ToString()
        sql_txu1 += ",H09703 =  " & Decimal.Parse(H09703.Text).ToString()
        sql_txu1 += ",H09803 =  " & Decimal.Parse(H09803.Text).ToString()
        sql_txu1 += ",H09903 =  " & Decimal.Parse(H09903.Text).ToString()
        sql_txu1 += ",H10003 =  " & Decimal.Parse(H10003.Text).ToString()
        sql_txu1 += ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        sql_txu1 += ",H09104 =  " & Decimal.Parse(H09104.Text).ToString()
        sql_txu1 += ",H09204 =  " & Decimal.Parse(H09204.Text).ToString()
        sql_txu1 += ",H09304 =  " & Decimal.Parse(H09304.Text).ToString()
        sql_txu1 += ",H09404 =  " & Decimal.Parse(H09404.Text).ToString()
        sql_txu1 += ",H09504 =  " & Decimal.Parse(H09504.Text).ToString()
        sql_txu1 += ",H09604 =  " & Decimal.Parse(H09604.Text).ToString()
        sql_txu1 += ",H09704 =  " & Decimal.Parse(H09704.Text).ToString()
        sql_txu1 += ",H09804 =  " & Decimal.Parse(H09804.Text).ToString()
        sql_txu1 += ",H09904 =  " & Decimal.Parse(H09904.Text).ToString()
        sql_txu1 += ",H10004 =  " & Decimal.Parse(H10004.Text).ToString()
        sql_txu1 += ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        sql_txu1 += ",H091I =  " & Decimal.Parse(H091I.Text).ToString()
        sql_txu1 += ",H092I =  " & Decimal.Parse(H092I.Text).ToString()
        sql_txu1 += ",H093I =  " & Decimal.Parse(H093I.Text).ToString()
        sql_txu1 += ",H094I =  " & Decimal.Parse(H094I.Text).ToString()
        sql_txu1 += ",H095I =  " & Decimal.Parse(H095I.Text).ToString()
        sql_txu1 += ",H096I =  " & Decimal.Parse(H096I.Text).ToString()
        sql_txu1 += ",H097I =  " & Decimal.Parse(H097I.Text).ToString()
        sql_txu1 += ",H098I =  " & Decimal.Parse(H098I.Text).ToString()
        sql_txu1 += ",H099I =  " & Decimal.Parse(H099I.Text).ToString()
        sql_txu1 += ",H100I =  " & Decimal.Parse(H100I.Text).ToString()
        ' The key columns are set from the TCD and HCD boxes, but the WHERE clause matches on the
        ' session values, so box values that differ move the row to another key.
        sql_txu1 += ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString()
        sql_txu1 += ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString()
        sql_txu1 += ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' UPDCHK receives the new token gupdchk(0), but the row only matches while its stored
        ' UPDCHK still equals gupdchk(1). If another save has changed it, the statement updates no
        ' rows.
        sql_txu1 += ",UPDCHK = '" & gupdchk(0) & "'"
        sql_txu1 += "  where 年度 =  '" & (gﾈﾝﾄﾞ) & "'"
        sql_txu1 += "   and   都道府県番号 =  " & (gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString
        sql_txu1 += "   and   保険者番号 =  " & (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString
        sql_txu1 += " AND UPDCHK = '" & gupdchk(1) & "';"
        Return sql_txu1
    End Function
    ''' <summary>
    ''' Same pattern for 様式23HF042N, which has only numeric columns and leaves its key columns
    ''' alone. It writes the same new token gupdchk(0) but matches the stored value against
    ''' gupdchk(2) instead of gupdchk(1).
    ''' </summary>
    Private Function Sql_Update_Set_02() As String

        Dim sql_txu1 As String = "UPDATE 様式23HF042N SET "

        sql_txu1 += " H13101 =  " & Decimal.Parse(H13101.Text).ToString()
        sql_txu1 += ",H13201 =  " & Decimal.Parse(H13201.Text).ToString()
        sql_txu1 += ",H13301 =  " & Decimal.Parse(H13301.Text).ToString()
        sql_txu1 += ",H13401 =  " & Decimal.Parse(H13401.Text).ToString()
        sql_txu1 += ",H13501 =  " & Decimal.Parse(H13501.Text).ToString()
        sql_txu1 += ",H13601 =  " & Decimal.Parse(H13601.Text).ToString()
        sql_txu1 += ",H13701 =  " & Decimal.Parse(H13701.Text).ToString()
        sql_txu1 += ",H13801 =  " & Decimal.Parse(H13801.Text).ToString()
        sql_txu1 += ",H13901 =  " & Decimal.Parse(H13901.Text).ToString()
        sql_txu1 += ",H14001 =  " & Decimal.Parse(H14001.Text).ToString()
        sql_txu1 += ",H13102 =  " & Decimal.Parse(H13102.Text).ToString()
        sql_txu1 += ",H13202 =  " & Decimal.Parse(H13202.Text).ToString()
        sql_txu1 += ",H13302 =  " & Decimal.Parse(H13302.Text).ToString()
        sql_txu1 += ",H13402 =  " & Decimal.Parse(H13402.Text).ToString()
        sql_txu1 += ",H13502 =  " & Decimal.Parse(H13502.Text).ToString()
        sql_txu1 += ",H13602 =  " & Decimal.Parse(H13602.Text).ToString()
        sql_txu1 += ",H13702 =  " & Decimal.Parse(H13702.Text).ToString()
        sql_txu1 += ",H13802 =  " & Decimal.Parse(H13802.Text).ToString()
        sql_txu1 += ",H13902 =  " & Decimal.Parse(H13902.Text).ToString()
        sql_txu1 += ",H14002 =  " & Decimal.Parse(H14002.Text).ToString()
        sql_txu1 += ",H13103 =  " & Decimal.Parse(H13103.Text).ToString()
        sql_txu1 += ",H13203 =  " & Decimal.Parse(H13203.Text).ToString()
        sql_txu1 += ",H13303 =  " & Decimal.Parse(H13303.Text).ToString()
        sql_txu1 += ",H13403 =  " & Decimal.Parse(H13403.Text).ToString()
        sql_txu1 += ",H13503 =  " & Decimal.Parse(H13503.Text).ToString()
        sql_txu1 += ",H13603 =  " & Decimal.Parse(H13603.Text).ToString()
        sql_txu1 += ",H13703 =  " & Decimal.Parse(H13703.Text).ToString()
        sql_txu1 += ",H13803 =  " & Decimal.Parse(H13803.Text).ToString()
        sql_txu1 += ",H13903 =  " & Decimal.Parse(H13903.Text).ToString()
        sql_txu1 += ",H14003 =  " & Decimal.Parse(H14003.Text).ToString()
        sql_txu1 += ",H13104 =  " & Decimal.Parse(H13104.Text).ToString()
        sql_txu1 += ",H13204 =  " & Decimal.Parse(H13204.Text).ToString()
        sql_txu1 += ",H13304 =  " & Decimal.Parse(H13304.Text).ToString()
        sql_txu1 += ",H13404 =  " & Decimal.Parse(H13404.Text).ToString()
        sql_txu1 += ",H13504 =  " & Decimal.Parse(H13504.Text).ToString()
        sql_txu1 += ",H13604 =  " & Decimal.Parse(H13604.Text).ToString()
        sql_txu1 += ",H13704 =  " & Decimal.Parse(H13704.Text).ToString()
        sql_txu1 += ",H13804 =  " & Decimal.Parse(H13804.Text).ToString()
        sql_txu1 += ",H13904 =  " & Decimal.Parse(H13904.Text).ToString()
        sql_txu1 += ",H14004 =  " & Decimal.Parse(H14004.Text).ToString()
        sql_txu1 += ",H131I =  " & Decimal.Parse(H131I.Text).ToString()
        sql_txu1 += ",H132I =  " & Decimal.Parse(H132I.Text).ToString()
        sql_txu1 += ",H133I =  " & Decimal.Parse(H133I.Text).ToString()
        sql_txu1 += ",H134I =  " & Decimal.Parse(H134I.Text).ToString()
        sql_txu1 += ",H135I =  " & Decimal.Parse(H135I.Text).ToString()
        sql_txu1 += ",H136I =  " & Decimal.Parse(H136I.Text).ToString()
        sql_txu1 += ",H137I =  " & Decimal.Parse(H137I.Text).ToString()
        sql_txu1 += ",H138I =  " & Decimal.Parse(H138I.Text).ToString()
        sql_txu1 += ",H139I =  " & Decimal.Parse(H139I.Text).ToString()
        sql_txu1 += ",H140I =  " & Decimal.Parse(H140I.Text).ToString()
        sql_txu1 += ",UPDCHK = '" & gupdchk(0) & "'"
        sql_txu1 += "  where 年度 =  '" & (gﾈﾝﾄﾞ) & "'"
        sql_txu1 += "   and   都道府県番号 =  " & (gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString
        sql_txu1 += "   and   保険者番号 =  " & (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString
        sql_txu1 += " AND UPDCHK = '" & gupdchk(2) & "';"

        Return sql_txu1
    End Function

    '検索時チェック（更新の場合に作成）
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        ' Only delegates to Data_Check; nothing in this handler opens a connection.
        Data_Check()

    End Sub

    '更新時処理（更新の場合に作成）
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        ' Nine slots, indexes 0 to 8, matching the nine elements copied to and from gupdchk.
        Dim UpdChk_tmp(8) As String
        Dim dbobj As OdbcDbIf = New OdbcDbIf()

        Dim SubName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' A failed check leaves the database untouched, because no connection has been made yet.
        If Gamen_Check() = False Then Exit Sub

        ' Snapshots the tokens before anything in the transaction can change them. This copy runs
        ' outside the Try, so a gupdchk with fewer than nine elements throws here before any
        ' connection exists.
        Array.Copy(gupdchk, UpdChk_tmp, 9)

        Try
            dbobj.Connect("YOUR_DSN", "YOUR_USER", "YOUR_PASSWORD", -1)
            ' Everything up to CommitTransaction shares this transaction, so an exception in
            ' Data_Update, the ClsKousin call or Data_Set undoes the whole save.
            dbobj.BeginTransaction()

            Data_Update(dbobj)

            Dim jk1 As New ClsKousin(dbobj)
            ' The three key properties must be set before 基023F4続更 runs, and it uses the same
            ' dbobj and therefore the same transaction.
            jk1.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            jk1.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            jk1.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            jk1.基023F4続更(0)

            Data_Set(dbobj)     'データセット

            ' The commit comes before OnClientClick is cleared, so the back button only treats the
            ' page as saved once the data is committed.
            dbobj.CommitTransaction()
            戻るボタン.OnClientClick = ""       '確認メッセージのクリア(ブラウザバック防止)

            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch ex As Exception
            ' Puts the tokens back as they were before the attempt, then blanks slot 0 and stores
            ' the array in Session("UpdChk").
            Array.Copy(UpdChk_tmp, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            ' Rolling back discards whatever Data_Update, the ClsKousin step or Data_Set had
            ' already written.
            dbobj.RollbackTransaction()

            Dim ipaddr As String = System.Web.HttpContext.Current.Request.UserHostAddress  'IPアドレス
            Dim agent As String = Request.Browser.Browser & Request.Browser.Version()      'ブラウザの名前、バージョン
            ' The log line combines client address, browser, user, page name, handler name and the
            ' exception's source and message, laid out by cm.ErrorLogMessageFormat.
            Dim logmsg As String = String.Format(cm.ErrorLogMessageFormat, _
                                                 ipaddr, agent, guserid, _
                                                 "基023F4続画", SubName, _
                                                 ex.Source, _
                                                 ex.Message)
            cm.LogWrite(logmsg)
            JMsgBox(SubName, ex.Message)

        Finally
            ' Runs after either commit or rollback, so the connection is released on both paths.
            dbobj.Disconnect()
        End Try

    End Sub

    ' 仕様ボタン
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        'ページにPDFファイルを表示
        Dim fpath As String
        ' The four-digit year of gﾈﾝﾄﾞ picks the file, giving PDF/K020304FN_ followed by that year
        ' and .pdf. The path is relative, so the browser resolves it against this page's URL.
        fpath = "PDF/K020304FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf"
        Window_Open(fpath, "計算式表示")
    End Sub

    '戻るボタンクリック
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' Response.Redirect with its default arguments ends the request, so when gLock is 1 none
        ' of the logging below runs.
        If (pm.gLock = 1) Then
            If (gmenu = "") Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick, as left by a successful 登録ボタン_Click, leads to ClsKan.基S画 and a
        ' normal-finish log entry. Any other value logs the visit as cancelled.
        If 戻るボタン.OnClientClick = "" Then
            Dim jk1 As New ClsKan
            jk1.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)

            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－３号附表（その４）続き）", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－３号附表（その４）続き）（キャンセル）", "")
        End If

        ' Both branches end on the caller's menu page if gmenu is set, and on the fixed menu page
        ' otherwise.
        If (gmenu = "") Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    '別ウィンドウでページを表示し印刷指示(PDF):for FireFox
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")

        Dim r As New Random
        ' r.Next(99999) yields 0 to 99998, padded to five digits, so 42 becomes Key00042. A fresh
        ' key lets several windows be registered in one request, because a startup script with a
        ' repeated type and key is not added again.
        Dim s As String = "Key" & r.Next(99999).ToString("00000")   '乱数を求める

        ' Startup scripts are emitted at the end of the form, so window.open runs as the page
        ' finishes loading.
        ClientScript.RegisterStartupScript(Me.GetType(), s, _
            "<script type='text/javascript'>window.open('" + pName _
                                                           + "','" + pTitle _
                                                           + "','scrollbars=yes,left=0,top=0," _
                                                           + "resizable=yes,width=900,height=750')</script>")

        '「ポップアップウィンドウをブロックしました」と出る対策
        'ページの最後に記述する
        '「バーをクリックして、このサイトに表示されたポップアップを許可します」と出る
        '何度もログオフしなければこれで出現する。 

    End Sub

    'スタートアップスクリプト登録
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        '特殊コード処理(JavaScript)
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "")
        ' Removing CR, LF and both quote characters keeps pMsg2 from closing the single-quoted
        ' alert literal or splitting the script line.
        pMsg2 = pMsg2.Replace("'", "").Replace("""", "")

        ' The fixed key Mess1 means only the first message registered in a request is sent; later
        ' calls in the same request are dropped.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", _
                                               "<script type='text/javascript'>alert('" + pMsg1 _
                                                                                + "\n" + pMsg2 + "'); </script>")

    End Sub


End Class
