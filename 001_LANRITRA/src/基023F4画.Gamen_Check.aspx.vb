' Implements the check, save, specification and back buttons of an ASP.NET entry form, plus SQL
' builders that write its text boxes into two tables. The fields gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and
' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ key the row in both UPDATE statements and are handed to the recalculation class.
' The array gupdchk carries update tokens: each UPDATE writes element 0 and only matches a row
' still holding element 1 or 2. Saving runs Gamen_Check, snapshots gupdchk, then calls
' Data_Update, ClsKousin and Data_Set in one transaction. Clearing 戻るボタン.OnClientClick after the
' commit is what the back button later reads to log completion rather than cancellation.
Imports LANRITRA.要素技術.DB
Imports LANRITRA.要素技術.Word_Excel

Partial Public Class 基023F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' User ID written to the error log and the usage log.
    ''' </summary>
    Dim guserid As String
    ''' <summary>
    ''' Stored prefecture number, used in the WHERE clauses and passed on to ClsKousin and ClsKan.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Year key; both UPDATE builders concatenate it into a quoted literal, so the current
    ''' culture's date format decides its text there.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As DateTime
    ''' <summary>
    ''' Redirect target for the back button; an empty value falls back to the menu page.
    ''' </summary>
    Dim gmenu As String

    ''' <summary>
    ''' 画面のチェック
    ''' </summary>
    ''' <returns>true-OK,false-NG</returns>
    Private Function Gamen_Check() As Boolean

        ' Error counter; any check that raises it must also set sFocusTarget, because the error
        ' branch calls Focus on it.
        Dim sErrCont As Integer = 0
        Dim sFocusTarget As System.Web.UI.WebControls.TextBox = Nothing

        If sErrCont <> 0 Then
            ' msgbox
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' フォーカスセット
            sFocusTarget.Focus()
            Gamen_Check = False
        Else
            Gamen_Check = True
        End If
    End Function

    Private Function Sql_Update_Set_01() As String
        Dim sSql As String

        sSql = "UPDATE 様式23HF04 SET "
        ' Decimal.Parse throws FormatException on empty or non-numeric text, so every numeric box
        ' must hold a number. Thousands separators are accepted, e.g. "1,234" becomes 1234 and is
        ' written unquoted as 1234.
        sSql += " H09101 =  " & Decimal.Parse(H09101.Text).ToString
        sSql += ",H09201 =  " & Decimal.Parse(H09201.Text).ToString
        sSql += ",H09301 =  " & Decimal.Parse(H09301.Text).ToString
        sSql += ",H09401 =  " & Decimal.Parse(H09401.Text).ToString
        sSql += ",H09501 =  " & Decimal.Parse(H09501.Text).ToString
        sSql += ",H09601 =  " & Decimal.Parse(H09601.Text).ToString
        sSql += ",H09701 =  " & Decimal.Parse(H09701.Text).ToString
        sSql += ",H09801 =  " & Decimal.Parse(H09801.Text).ToString
        sSql += ",H09901 =  " & Decimal.Parse(H09901.Text).ToString
        sSql += ",H10001 =  " & Decimal.Parse(H10001.Text).ToString
        ' Free-text columns are quoted and passed through cm.SanitizeSQL, unlike the numeric
        ' columns, which are written bare.
        sSql += ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        sSql += ",H09102 =  " & Decimal.Parse(H09102.Text).ToString
        sSql += ",H09202 =  " & Decimal.Parse(H09202.Text).ToString
        sSql += ",H09302 =  " & Decimal.Parse(H09302.Text).ToString
        sSql += ",H09402 =  " & Decimal.Parse(H09402.Text).ToString
        sSql += ",H09502 =  " & Decimal.Parse(H09502.Text).ToString
        sSql += ",H09602 =  " & Decimal.Parse(H09602.Text).ToString
        sSql += ",H09702 =  " & Decimal.Parse(H09702.Text).ToString
        sSql += ",H09802 =  " & Decimal.Parse(H09802.Text).ToString
        sSql += ",H09902 =  " & Decimal.Parse(H09902.Text).ToString
        sSql += ",H10002 =  " & Decimal.Parse(H10002.Text).ToString
        sSql += ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        sSql += ",H09103 =  " & Decimal.Parse(H09103.Text).ToString
        sSql += ",H09203 =  " & Decimal.Parse(H09203.Text).ToString
        sSql += ",H09303 =  " & Decimal.Parse(H09303.Text).ToString
        sSql += ",H09403 =  " & Decimal.Parse(H09403.Text).ToString
        sSql += ",H09503 =  " & Decimal.Parse(H09503.Text).ToString
        sSql += ",H09603 =  " & Decimal.Parse(H09603.Text).ToString
        sSql += ",H09703 =  " & Decimal.Parse(H09703.Text).ToString
        sSql += ",H09803 =  " & Decimal.Parse(H09803.Text).ToString
        sSql += ",H09903 =  " & Decimal.Parse(H09903.Text).ToString
        sSql += ",H10003 =  " & Decimal.Parse(H10003.Text).ToString
        sSql += ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        sSql += ",H09104 =  " & Decimal.Parse(H09104.Text).ToString
        sSql += ",H09204 =  " & Decimal.Parse(H09204.Text).ToString
        sSql += ",H09304 =  " & Decimal.Parse(H09304.Text).ToString
        sSql += ",H09404 =  " & Decimal.Parse(H09404.Text).ToString
        sSql += ",H09504 =  " & Decimal.Parse(H09504.Text).ToString
        sSql += ",H09604 =  " & Decimal.Parse(H09604.Text).ToString
        sSql += ",H09704 =  " & Decimal.Parse(H09704.Text).ToString
        sSql += ",H09804 =  " & Decimal.Parse(H09804.Text).ToString
        sSql += ",H09904 =  " & Decimal.Parse(H09904.Text).ToString
        sSql += ",H10004 =  " & Decimal.Parse(H10004.Text).ToString
        sSql += ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        sSql += ",H091I =  " & Decimal.Parse(H091I.Text).ToString
        sSql += ",H092I =  " & Decimal.Parse(H092I.Text).ToString
        sSql += ",H093I =  " & Decimal.Parse(H093I.Text).ToString
        sSql += ",H094I =  " & Decimal.Parse(H094I.Text).ToString
        sSql += ",H095I =  " & Decimal.Parse(H095I.Text).ToString
        sSql += ",H096I =  " & Decimal.Parse(H096I.Text).ToString
        sSql += ",H097I =  " & Decimal.Parse(H097I.Text).ToString
        sSql += ",H098I =  " & Decimal.Parse(H098I.Text).ToString
        sSql += ",H099I =  " & Decimal.Parse(H099I.Text).ToString
        sSql += ",H100I =  " & Decimal.Parse(H100I.Text).ToString
        ' TCD and HCD are written into the key columns while the WHERE uses the stored fields, so
        ' this statement can move the row to a new prefecture or insurer number.
        sSql += ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        sSql += ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        sSql += ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' UPDCHK receives the new token from gupdchk(0); the WHERE requires the old one from
        ' gupdchk(1), so if another save already changed UPDCHK, no row matches.
        sSql += ",UPDCHK = '" & gupdchk(0) & "'"
        sSql += "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " _
                & "  and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        sSql += " AND UPDCHK = '" & gupdchk(1) & "';"
        Sql_Update_Set_01 = sSql
    End Function

    Private Function Sql_Update_Set_02() As String
        Dim sSql As String

        ' Second table: only numeric columns; its key columns are not rewritten.
        sSql = "UPDATE 様式23HF042 SET "
        sSql += " H13101 =  " & Decimal.Parse(H13101.Text).ToString
        sSql += ",H13201 =  " & Decimal.Parse(H13201.Text).ToString
        sSql += ",H13301 =  " & Decimal.Parse(H13301.Text).ToString
        sSql += ",H13401 =  " & Decimal.Parse(H13401.Text).ToString
        sSql += ",H13501 =  " & Decimal.Parse(H13501.Text).ToString
        sSql += ",H13601 =  " & Decimal.Parse(H13601.Text).ToString
        sSql += ",H13701 =  " & Decimal.Parse(H13701.Text).ToString
        sSql += ",H13801 =  " & Decimal.Parse(H13801.Text).ToString
        sSql += ",H13901 =  " & Decimal.Parse(H13901.Text).ToString
        sSql += ",H14001 =  " & Decimal.Parse(H14001.Text).ToString
        sSql += ",H13102 =  " & Decimal.Parse(H13102.Text).ToString
        sSql += ",H13202 =  " & Decimal.Parse(H13202.Text).ToString
        sSql += ",H13302 =  " & Decimal.Parse(H13302.Text).ToString
        sSql += ",H13402 =  " & Decimal.Parse(H13402.Text).ToString
        sSql += ",H13502 =  " & Decimal.Parse(H13502.Text).ToString
        sSql += ",H13602 =  " & Decimal.Parse(H13602.Text).ToString
        sSql += ",H13702 =  " & Decimal.Parse(H13702.Text).ToString
        sSql += ",H13802 =  " & Decimal.Parse(H13802.Text).ToString
        sSql += ",H13902 =  " & Decimal.Parse(H13902.Text).ToString
        sSql += ",H14002 =  " & Decimal.Parse(H14002.Text).ToString
        sSql += ",H13103 =  " & Decimal.Parse(H13103.Text).ToString
        sSql += ",H13203 =  " & Decimal.Parse(H13203.Text).ToString
        sSql += ",H13303 =  " & Decimal.Parse(H13303.Text).ToString
        sSql += ",H13403 =  " & Decimal.Parse(H13403.Text).ToString
        sSql += ",H13503 =  " & Decimal.Parse(H13503.Text).ToString
        sSql += ",H13603 =  " & Decimal.Parse(H13603.Text).ToString
        sSql += ",H13703 =  " & Decimal.Parse(H13703.Text).ToString
        sSql += ",H13803 =  " & Decimal.Parse(H13803.Text).ToString
        sSql += ",H13903 =  " & Decimal.Parse(H13903.Text).ToString
        sSql += ",H14003 =  " & Decimal.Parse(H14003.Text).ToString
        sSql += ",H13104 =  " & Decimal.Parse(H13104.Text).ToString
        sSql += ",H13204 =  " & Decimal.Parse(H13204.Text).ToString
        sSql += ",H13304 =  " & Decimal.Parse(H13304.Text).ToString
        sSql += ",H13404 =  " & Decimal.Parse(H13404.Text).ToString
        sSql += ",H13504 =  " & Decimal.Parse(H13504.Text).ToString
        sSql += ",H13604 =  " & Decimal.Parse(H13604.Text).ToString
        sSql += ",H13704 =  " & Decimal.Parse(H13704.Text).ToString
        sSql += ",H13804 =  " & Decimal.Parse(H13804.Text).ToString
        sSql += ",H13904 =  " & Decimal.Parse(H13904.Text).ToString
        sSql += ",H14004 =  " & Decimal.Parse(H14004.Text).ToString
        sSql += ",H131I =  " & Decimal.Parse(H131I.Text).ToString
        sSql += ",H132I =  " & Decimal.Parse(H132I.Text).ToString
        sSql += ",H133I =  " & Decimal.Parse(H133I.Text).ToString
        sSql += ",H134I =  " & Decimal.Parse(H134I.Text).ToString
        sSql += ",H135I =  " & Decimal.Parse(H135I.Text).ToString
        sSql += ",H136I =  " & Decimal.Parse(H136I.Text).ToString
        sSql += ",H137I =  " & Decimal.Parse(H137I.Text).ToString
        sSql += ",H138I =  " & Decimal.Parse(H138I.Text).ToString
        sSql += ",H139I =  " & Decimal.Parse(H139I.Text).ToString
        sSql += ",H140I =  " & Decimal.Parse(H140I.Text).ToString
        sSql += ",UPDCHK = '" & gupdchk(0) & "'"
        sSql += "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " _
                & "  and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' This table is checked against its own token, gupdchk(2), while sharing the new token
        ' gupdchk(0) with the first table.
        sSql += " AND UPDCHK = '" & gupdchk(2) & "';"
        Sql_Update_Set_02 = sSql
    End Function


    ''' <summary>
    ''' チェックボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click

        ' The check button only validates through Data_Check; nothing is written.
        Call Data_Check()

    End Sub

    ''' <summary>
    ''' 保存ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        Dim cdbIf As New OdbcDbIf
        ' Upper bound 8 gives nine elements, matching the count of nine in both Array.Copy calls;
        ' gupdchk must hold at least nine elements or the copy throws.
        Dim sSaveGupdChk(8) As String    ' 更新チェック用データ
        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        ' 画面のチェック
        If (Gamen_Check()) = False Then
            Exit Sub
        End If

        ' Snapshot taken before the transaction so a failed save can restore every token as it
        ' was.
        Array.Copy(gupdchk, sSaveGupdChk, 9)

        Try
            ' DB接続
            Call cdbIf.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            ' トランザクション開始
            cdbIf.BeginTransaction()


            ' データの更新
            Call Data_Update(cdbIf)

            ' ClsKousin gets the same connection, so its work falls inside the open transaction
            ' and is rolled back with it.
            Dim cls As New ClsKousin(cdbIf)

            cls.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            cls.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            cls.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

            Call cls.基023F4更(0)

            ' Data_Set runs after the recalculation and before the commit. After the commit,
            ' OnClientClick is cleared to mark the save as finished for 戻るボタン_Click.
            Call Data_Set(cdbIf)

            ' コミット
            cdbIf.CommitTransaction()
            戻るボタン.OnClientClick = ""

            ' msgbox
            JMsgBox("データ登録", "入力したデータを登録しました。")

            ' フォーカスセット
            戻るボタン.Focus()
            Exit Sub

        Catch ex As Exception

            ' 更新チェックデータの復元
            Array.Copy(sSaveGupdChk, gupdchk, 9)
            ' After restoring the snapshot, element 0 is emptied and the whole array is stored in
            ' Session("UpdChk").
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            ' ロールバック(Exceptionが発生)
            cdbIf.RollbackTransaction()
            ' Client address, browser name plus version, user, page and method name go into the
            ' error log line with the exception's source and message.
            Dim IPAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim clientBrowser As String = Request.Browser.Browser + Request.Browser.Version
            Call cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, IPAddress, clientBrowser, guserid, "基023F4画", sMethodName, ex.Source, ex.Message))
            ' msgbox
            JMsgBox(sMethodName, ex.Message)
            Exit Sub

        Finally
            ' DB切断
            Call cdbIf.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' 計算式ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click

        ' The PDF name is built from the year, e.g. a gﾈﾝﾄﾞ in 2021 gives "PDF/K020304F_2021.pdf".
        Call Window_Open("PDF/K020304F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub


    ''' <summary>
    '''　印刷用の別ウィンドをオープン
    ''' </summary>
    ''' <param name="pName"></param>
    ''' <param name="pTitle"></param>
    Private Sub Window_Open(ByVal pName As String _
                            , Optional ByVal pTitle As String = "印刷画面")
        ' A random key from 0 to 99998, formatted to five digits (42 gives "Key00042"), lets
        ' several windows be opened from one response, since ClientScript registers a repeated key
        ' only once.
        Dim i As New Random
        ClientScript.RegisterStartupScript(Me.GetType, "Key" & i.Next(99999).ToString("00000"),
                        "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub


    ''' <summary>
    '''　メッセージボックス(関数)
    ''' </summary>
    ''' <param name="pMsg1"></param>
    ''' <param name="pMsg2"></param>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and both quote characters are removed from pMsg2 so it cannot end the
        ' single-quoted JavaScript string it is placed into.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The fixed key "Mess1" means only the first message registered in a response is shown;
        ' later calls in the same request are ignored.
        ClientScript.RegisterClientScriptBlock(Me.GetType, "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub

    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' With gLock equal to 1, the page redirects at once; Response.Redirect ends the response,
        ' so no usage log is written.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick, set only after a committed save, selects the completion path;
        ' otherwise the exit is logged as a cancellation.
        If 戻るボタン.OnClientClick = "" Then
            Dim cls As New ClsKan

            ' ClsKan receives the three key fields followed by the fixed arguments 0, 0, 1 and
            ' 299.
            Call cls.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－３号附表（その４））", "")
        Else
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－３号附表（その４））（キャンセル）", "")
        End If
        ' Without a stored menu target, the page returns to the main menu.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

End Class
