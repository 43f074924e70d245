' Lets the user edit a record spread across two tables and save it, with checks against concurrent
' edits. Sql_Update_Set_01 and Sql_Update_Set_02 each build one UPDATE statement as text from the
' page's input controls and the shared key fields gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. The 登録
' button runs Data_Update, ClsKousin and Data_Set on one connection inside one transaction, and
' rolls everything back on any exception. The gupdchk array holds the update-check tokens that
' these statements both write and match on, and the save path restores it after a failure. The 戻る
' button writes a log entry and redirects, and the last two helpers send popup and alert scripts
' to the browser.
Partial Public Class 基024F3続画
    Inherits System.Web.UI.Page

    ' 変数宣言

    '*----------------------------------------------------------------------------*
    '* テーブルを更新する処理                                                     *
    '*----------------------------------------------------------------------------*
    Private Function Sql_Update_Set_01() As String
        ' The statement is built by assigning to the function name. Each numeric field goes
        ' through Decimal.Parse and back to text, so empty or non-numeric input throws a
        ' FormatException before any SQL is returned. Parse uses the current culture with
        ' NumberStyles.Number, so an input of "1,234" becomes 1234 in the SQL.
        Sql_Update_Set_01 = "UPDATE 様式24HF03N SET "
        Sql_Update_Set_01 = Sql_Update_Set_01 & " H07101 =  " & Decimal.Parse(H07101.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07801 =  " & Decimal.Parse(H07801.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07901 =  " & Decimal.Parse(H07901.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08001 =  " & Decimal.Parse(H08001.Text).ToString
        ' Text columns are the only values placed inside single quotes, and each one passes
        ' through cm.SanitizeSQL first. Numeric values need no quoting because they were
        ' re-formatted by Decimal.Parse.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08101 =  " & Decimal.Parse(H08101.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08801 =  " & Decimal.Parse(H08801.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08901 =  " & Decimal.Parse(H08901.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H09001 =  " & Decimal.Parse(H09001.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07102 =  " & Decimal.Parse(H07102.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07802 =  " & Decimal.Parse(H07802.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07902 =  " & Decimal.Parse(H07902.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08002 =  " & Decimal.Parse(H08002.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08102 =  " & Decimal.Parse(H08102.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08802 =  " & Decimal.Parse(H08802.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08902 =  " & Decimal.Parse(H08902.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H09002 =  " & Decimal.Parse(H09002.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07103 =  " & Decimal.Parse(H07103.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07803 =  " & Decimal.Parse(H07803.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07903 =  " & Decimal.Parse(H07903.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08003 =  " & Decimal.Parse(H08003.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08103 =  " & Decimal.Parse(H08103.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08803 =  " & Decimal.Parse(H08803.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08903 =  " & Decimal.Parse(H08903.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H09003 =  " & Decimal.Parse(H09003.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07104 =  " & Decimal.Parse(H07104.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07804 =  " & Decimal.Parse(H07804.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07904 =  " & Decimal.Parse(H07904.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08004 =  " & Decimal.Parse(H08004.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08104 =  " & Decimal.Parse(H08104.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08804 =  " & Decimal.Parse(H08804.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08904 =  " & Decimal.Parse(H08904.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H09004 =  " & Decimal.Parse(H09004.Text).ToString
        ' The key columns are set from the TCD and HCD fields, while the WHERE clause matches the
        ' stored g values. A row can therefore be moved to new prefecture or insurer numbers if
        ' those fields were changed.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' UPDCHK is set to the new token in gupdchk(0).
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",UPDCHK = '" & gupdchk(0) & "'"

        'キー 
        Sql_Update_Set_01 = Sql_Update_Set_01 & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" & _
                                                "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
                                                "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        ' The row matches only if its UPDCHK still equals gupdchk(1). If another session has
        ' changed the row since it was read, the statement updates zero rows instead of
        ' overwriting that change.
        Sql_Update_Set_01 = Sql_Update_Set_01 & " AND UPDCHK = '" & gupdchk(1) & "';"
    End Function

    '*----------------------------------------------------------------------------*
    '* テーブルを更新する処理                                                     *
    '*----------------------------------------------------------------------------*
    Private Function Sql_Update_Set_02() As String
        ' Same pattern as Sql_Update_Set_01, but for the second table, with 入力フラグ added. It writes
        ' the same new token gupdchk(0) but matches against gupdchk(2), so each table keeps its
        ' own prior-token slot.
        Sql_Update_Set_02 = "UPDATE 様式24HF032N SET "
        Sql_Update_Set_02 = Sql_Update_Set_02 & " 入力フラグ =  " & Decimal.Parse(入力フラグ.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11101 =  " & Decimal.Parse(H11101.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11801 =  " & Decimal.Parse(H11801.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11901 =  " & Decimal.Parse(H11901.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H12001 =  " & Decimal.Parse(H12001.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H09101 =  " & Decimal.Parse(H09101.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H09801 =  " & Decimal.Parse(H09801.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H09901 =  " & Decimal.Parse(H09901.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10001 =  " & Decimal.Parse(H10001.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10101 =  " & Decimal.Parse(H10101.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10801 =  " & Decimal.Parse(H10801.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10901 =  " & Decimal.Parse(H10901.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11001 =  " & Decimal.Parse(H11001.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11102 =  " & Decimal.Parse(H11102.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11802 =  " & Decimal.Parse(H11802.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11902 =  " & Decimal.Parse(H11902.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H12002 =  " & Decimal.Parse(H12002.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H09102 =  " & Decimal.Parse(H09102.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H09802 =  " & Decimal.Parse(H09802.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H09902 =  " & Decimal.Parse(H09902.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10002 =  " & Decimal.Parse(H10002.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10102 =  " & Decimal.Parse(H10102.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10802 =  " & Decimal.Parse(H10802.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10902 =  " & Decimal.Parse(H10902.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11002 =  " & Decimal.Parse(H11002.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11103 =  " & Decimal.Parse(H11103.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11803 =  " & Decimal.Parse(H11803.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11903 =  " & Decimal.Parse(H11903.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H12003 =  " & Decimal.Parse(H12003.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H09103 =  " & Decimal.Parse(H09103.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H09803 =  " & Decimal.Parse(H09803.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H09903 =  " & Decimal.Parse(H09903.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10003 =  " & Decimal.Parse(H10003.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10103 =  " & Decimal.Parse(H10103.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10803 =  " & Decimal.Parse(H10803.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10903 =  " & Decimal.Parse(H10903.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11003 =  " & Decimal.Parse(H11003.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11104 =  " & Decimal.Parse(H11104.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11804 =  " & Decimal.Parse(H11804.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11904 =  " & Decimal.Parse(H11904.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H12004 =  " & Decimal.Parse(H12004.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H09104 =  " & Decimal.Parse(H09104.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H09804 =  " & Decimal.Parse(H09804.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H09904 =  " & Decimal.Parse(H09904.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10004 =  " & Decimal.Parse(H10004.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10104 =  " & Decimal.Parse(H10104.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10804 =  " & Decimal.Parse(H10804.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H10904 =  " & Decimal.Parse(H10904.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H11004 =  " & Decimal.Parse(H11004.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",UPDCHK = '" & gupdchk(0) & "'"

        'キー 
        Sql_Update_Set_02 = Sql_Update_Set_02 & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" & _
                                                "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
                                                "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        Sql_Update_Set_02 = Sql_Update_Set_02 & " AND UPDCHK = '" & gupdchk(2) & "';"
    End Function

    '****************************************************************
    '***** 「登録」ボタンクリック時処理
    '****************************************************************
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        ' One connection object is shared by every step below, so they all run in the same
        ' transaction.
        Dim oCn As OdbcDbIf = New OdbcDbIf
        ' New String(8) has nine elements, at indexes 0 to 8, which matches the nine-element
        ' copies below.
        Dim w_gupdchk As String() = New String(8) {}
        Dim PNAME As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' When Gamen_Check returns False, nothing is saved and no message is shown here.
        If Me.Gamen_Check() Then
            ' Snapshot of the tokens taken before any update, so the catch block can restore them
            ' if a step fails partway.
            Array.Copy(Me.gupdchk, w_gupdchk, 9)

            Try
                oCn.Connect("kokuho", "kokuho", "<password>", -1)
                ' Everything up to CommitTransaction, including the ClsKousin work and the reload,
                ' commits or rolls back as one unit.
                oCn.BeginTransaction()

                Me.Data_Update(oCn)

                ' ClsKousin receives the same connection, and the three keys are copied in before
                ' 基024F3続更(0) runs, so its changes belong to this transaction.
                Dim w_clsKokushinIB As New ClsKousin(oCn)
                w_clsKokushinIB.gﾈﾝﾄﾞ = Me.gﾈﾝﾄﾞ
                w_clsKokushinIB.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                w_clsKokushinIB.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                w_clsKokushinIB.基024F3続更(0)

                '更新後データの読み
                Me.Data_Set(oCn)

                ' The commit comes after Data_Set, so the reload reads the uncommitted rows inside
                ' the same transaction. The commit is reached only if every earlier step
                ' succeeded.
                oCn.CommitTransaction()
                戻るボタン.OnClientClick = ""
                ' OnClientClick was just cleared on the line above; 戻るボタン_Click treats an empty
                ' value as a completed registration.
                Me.JMsgBox("データ登録", "入力したデータを登録しました。")
                戻るボタン.Focus()

            Catch ex As Exception
                ' The tokens go back to their values from before the attempt, and slot 0 is then
                ' blanked. The session copy stored afterwards holds these restored values.
                Array.Copy(w_gupdchk, Me.gupdchk, 9)
                Me.gupdchk(0) = String.Empty
                Session("UpdChk") = Me.gupdchk

                ' Undoes any rows already changed by Data_Update or ClsKousin in this attempt.
                oCn.RollbackTransaction()
                ' The log line records the client IP, browser name and version, user id, screen
                ' name and method name along with the exception.
                Dim str_ip As String = System.Web.HttpContext.Current.Request.UserHostAddress    'ユーザーのIPアドレスを取得
                Dim USERLOG As String = Request.Browser.Browser & Request.Browser.Version
                cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, str_ip, USERLOG, Me.guserid, "基024F3続画", PNAME, ex.Source, ex.Message))
                ' The exception message reaches the user through JMsgBox, which strips quotes and
                ' line breaks from it.
                Me.JMsgBox(PNAME, ex.Message)
            Finally
                ' Runs whether the save succeeded or failed, so the connection is released in both
                ' cases.
                oCn.Disconnect()
            End Try
        End If
    End Sub

    '****************************************************************
    '***** 「計算式表示」ボタンクリック時処理
    '***** 備考.ＰＤＦファイルを別ウィンドウで開く
    '****************************************************************
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        'PDF起動
        Window_Open("PDF/K020403FN_" & Me.gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub

    '****************************************************************
    '***** 「戻る」ボタンクリック時処理
    '****************************************************************
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        ' When pm.gLock is 1 the user is sent straight back to a menu. Response.Redirect(url) ends
        ' the response, so the logging below is not reached.
        If pm.gLock = 1 Then
            ' An empty gmenu means no return menu was recorded, so the default menu page is used.
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If
        ' An empty OnClientClick means the save succeeded, so ClsKan.基S画 is called with the three
        ' keys and fixed arguments, and a normal log entry is written. Otherwise the same log
        ' entry is written with a cancellation marker.
        If Me.戻るボタン.OnClientClick = "" Then
            Dim w_clsKanDB = New ClsKan
            w_clsKanDB.基S画(Me.gﾈﾝﾄﾞ, Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            cm.CyouLog_Put(Me.guserid, CStr(Me.gﾈﾝﾄﾞ), CStr(Me.gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "入力処理（様式２－４号附表（その３）続き）", "")
        Else
            cm.CyouLog_Put(Me.guserid, CStr(Me.gﾈﾝﾄﾞ), CStr(Me.gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "入力処理（様式２－４号附表（その３）続き）（キャンセル）", "")
        End If
        ' Both logging branches end here and redirect to gmenu, or to the default menu when gmenu
        ' is empty.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    '***************************************************
    '***** 別ウィンドウ表示
    '***************************************************
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' Random.Next(99999) returns a value from 0 to 99998, and it is padded to five digits; for
        ' example, 42 gives the key "Key00042". A startup script with a repeated type and key is
        ' registered only once, so the random key lets several windows be opened in one request.
        Dim wKey As Integer = New Random().Next(99999)
        ' The startup script runs when the page loads and opens pName in a scrollable, resizable
        ' 900 by 750 window at the top left. pTitle is passed as the window name.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & wKey.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    '***************************************************
    '***** JavaScript　Alart表示
    '***************************************************
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Carriage returns, line feeds and both kinds of quote are removed so the text cannot end
        ' the JavaScript string literal early. For example, "Can't connect" followed by CR LF
        ' becomes "Cant connect". pMsg1 is not filtered.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")

        ' The key "Mess1" is fixed, so only the first alert registered in a request is sent to the
        ' browser. The VB text "\n" reaches JavaScript as an escape sequence and puts the title
        ' and the message on separate lines.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub

End Class
