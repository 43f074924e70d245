' Builds the two UPDATE statements that save this page's text boxes into 様式23HF01N and 様式23HF012N,
' and handles the page's buttons. Both statements write the new token gupdchk(0) into UPDCHK, but
' each matches its row only while the stored UPDCHK still equals that table's earlier token,
' gupdchk(1) or gupdchk(2). Registering validates the screen, snapshots gupdchk, and runs
' Data_Update, a ClsKousin step and Data_Set in one ODBC transaction. On any exception it restores
' the snapshot, blanks the new token, stores the array in Session("UpdChk") and rolls back.
' Clearing 戻るボタン.OnClientClick after a commit is what the back handler reads to choose its
' completion or cancel path.
Imports System.Data.Odbc

Partial Public Class 基023F1続画
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' UPDATE文：様式23HF01Nテーブルの更新
    ''' </summary>
    ''' <returns></returns>
    Private Function Sql_Update_Set_01() As String

        ' Each numeric box goes through Decimal.Parse and back to text, so "1,234" becomes 1234,
        ' while empty or non-numeric text throws FormatException before any SQL is returned.
        Dim strSQL As String = "UPDATE 様式23HF01N SET "

        strSQL &= " H01101 =  " & Decimal.Parse(H01101.Text).ToString
        strSQL &= ",H01201 =  " & Decimal.Parse(H01201.Text).ToString
        strSQL &= ",H01301 =  " & Decimal.Parse(H01301.Text).ToString
        strSQL &= ",H01401 =  " & Decimal.Parse(H01401.Text).ToString
        strSQL &= ",H01501 =  " & Decimal.Parse(H01501.Text).ToString
        strSQL &= ",H01601 =  " & Decimal.Parse(H01601.Text).ToString
        strSQL &= ",H01701 =  " & Decimal.Parse(H01701.Text).ToString
        strSQL &= ",H01801 =  " & Decimal.Parse(H01801.Text).ToString
        strSQL &= ",H01901 =  " & Decimal.Parse(H01901.Text).ToString
        strSQL &= ",H02001 =  " & Decimal.Parse(H02001.Text).ToString
        strSQL &= ",H02201 =  " & Decimal.Parse(H02201.Text).ToString
        ' The H010xx columns are text: their value passes through cm.SanitizeSQL and is wrapped in
        ' single quotes, unlike the numeric columns around them.
        strSQL &= ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        strSQL &= ",H04101 =  " & Decimal.Parse(H04101.Text).ToString
        strSQL &= ",H01102 =  " & Decimal.Parse(H01102.Text).ToString
        strSQL &= ",H01202 =  " & Decimal.Parse(H01202.Text).ToString
        strSQL &= ",H01302 =  " & Decimal.Parse(H01302.Text).ToString
        strSQL &= ",H01402 =  " & Decimal.Parse(H01402.Text).ToString
        strSQL &= ",H01502 =  " & Decimal.Parse(H01502.Text).ToString
        strSQL &= ",H01602 =  " & Decimal.Parse(H01602.Text).ToString
        strSQL &= ",H01702 =  " & Decimal.Parse(H01702.Text).ToString
        strSQL &= ",H01802 =  " & Decimal.Parse(H01802.Text).ToString
        strSQL &= ",H01902 =  " & Decimal.Parse(H01902.Text).ToString
        strSQL &= ",H02002 =  " & Decimal.Parse(H02002.Text).ToString
        strSQL &= ",H02202 =  " & Decimal.Parse(H02202.Text).ToString
        strSQL &= ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        strSQL &= ",H04102 =  " & Decimal.Parse(H04102.Text).ToString
        strSQL &= ",H01103 =  " & Decimal.Parse(H01103.Text).ToString
        strSQL &= ",H01203 =  " & Decimal.Parse(H01203.Text).ToString
        strSQL &= ",H01303 =  " & Decimal.Parse(H01303.Text).ToString
        strSQL &= ",H01403 =  " & Decimal.Parse(H01403.Text).ToString
        strSQL &= ",H01503 =  " & Decimal.Parse(H01503.Text).ToString
        strSQL &= ",H01603 =  " & Decimal.Parse(H01603.Text).ToString
        strSQL &= ",H01703 =  " & Decimal.Parse(H01703.Text).ToString
        strSQL &= ",H01803 =  " & Decimal.Parse(H01803.Text).ToString
        strSQL &= ",H01903 =  " & Decimal.Parse(H01903.Text).ToString
        strSQL &= ",H02003 =  " & Decimal.Parse(H02003.Text).ToString
        strSQL &= ",H02203 =  " & Decimal.Parse(H02203.Text).ToString
        strSQL &= ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        strSQL &= ",H04103 =  " & Decimal.Parse(H04103.Text).ToString
        strSQL &= ",H01104 =  " & Decimal.Parse(H01104.Text).ToString
        strSQL &= ",H01204 =  " & Decimal.Parse(H01204.Text).ToString
        strSQL &= ",H01304 =  " & Decimal.Parse(H01304.Text).ToString
        strSQL &= ",H01404 =  " & Decimal.Parse(H01404.Text).ToString
        strSQL &= ",H01504 =  " & Decimal.Parse(H01504.Text).ToString
        strSQL &= ",H01604 =  " & Decimal.Parse(H01604.Text).ToString
        strSQL &= ",H01704 =  " & Decimal.Parse(H01704.Text).ToString
        strSQL &= ",H01804 =  " & Decimal.Parse(H01804.Text).ToString
        strSQL &= ",H01904 =  " & Decimal.Parse(H01904.Text).ToString
        strSQL &= ",H02004 =  " & Decimal.Parse(H02004.Text).ToString
        strSQL &= ",H02204 =  " & Decimal.Parse(H02204.Text).ToString
        strSQL &= ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        strSQL &= ",H04104 =  " & Decimal.Parse(H04104.Text).ToString
        strSQL &= ",H011I =  " & Decimal.Parse(H011I.Text).ToString
        strSQL &= ",H012I =  " & Decimal.Parse(H012I.Text).ToString
        strSQL &= ",H013I =  " & Decimal.Parse(H013I.Text).ToString
        strSQL &= ",H014I =  " & Decimal.Parse(H014I.Text).ToString
        strSQL &= ",H015I =  " & Decimal.Parse(H015I.Text).ToString
        strSQL &= ",H016I =  " & Decimal.Parse(H016I.Text).ToString
        strSQL &= ",H017I =  " & Decimal.Parse(H017I.Text).ToString
        strSQL &= ",H018I =  " & Decimal.Parse(H018I.Text).ToString
        strSQL &= ",H019I =  " & Decimal.Parse(H019I.Text).ToString
        strSQL &= ",H020I =  " & Decimal.Parse(H020I.Text).ToString
        strSQL &= ",H022I =  " & Decimal.Parse(H022I.Text).ToString
        ' The key columns are rewritten from the TCD and HCD boxes, but the WHERE clause locates
        ' the row by gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, so the row found is the one keyed by those
        ' values, whatever the boxes hold.
        strSQL &= ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        strSQL &= ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        strSQL &= ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' The new token is written here, and the row only matches if its stored token still equals
        ' gupdchk(1); if another session has changed UPDCHK, the statement updates no row.
        strSQL &= ",UPDCHK = '" & gupdchk(0) & "'"
        strSQL &= "  where 年度 =  '" & gﾈﾝﾄﾞ & "'   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        strSQL &= " AND UPDCHK = '" & gupdchk(1) & "';"

        Return strSQL

    End Function

    ''' <summary>
    ''' UPDATE文：様式23HF012Nテーブルの更新
    ''' </summary>
    ''' <returns></returns>
    Private Function Sql_Update_Set_02() As String

        ' Same pattern for the second table, but its guard uses gupdchk(2), so each table keeps
        ' its own prior token while both receive the same new gupdchk(0).
        Dim strSQL As String = "UPDATE 様式23HF012N SET "
        strSQL &= " H05301 =  " & Decimal.Parse(H05301.Text).ToString
        strSQL &= ",H05401 =  " & Decimal.Parse(H05401.Text).ToString
        strSQL &= ",H05501 =  " & Decimal.Parse(H05501.Text).ToString
        strSQL &= ",H05601 =  " & Decimal.Parse(H05601.Text).ToString
        strSQL &= ",H05701 =  " & Decimal.Parse(H05701.Text).ToString
        strSQL &= ",H05801 =  " & Decimal.Parse(H05801.Text).ToString
        strSQL &= ",H05901 =  " & Decimal.Parse(H05901.Text).ToString
        strSQL &= ",H06001 =  " & Decimal.Parse(H06001.Text).ToString
        strSQL &= ",H05302 =  " & Decimal.Parse(H05302.Text).ToString
        strSQL &= ",H05402 =  " & Decimal.Parse(H05402.Text).ToString
        strSQL &= ",H05502 =  " & Decimal.Parse(H05502.Text).ToString
        strSQL &= ",H05602 =  " & Decimal.Parse(H05602.Text).ToString
        strSQL &= ",H05702 =  " & Decimal.Parse(H05702.Text).ToString
        strSQL &= ",H05802 =  " & Decimal.Parse(H05802.Text).ToString
        strSQL &= ",H05902 =  " & Decimal.Parse(H05902.Text).ToString
        strSQL &= ",H06002 =  " & Decimal.Parse(H06002.Text).ToString
        strSQL &= ",H05303 =  " & Decimal.Parse(H05303.Text).ToString
        strSQL &= ",H05403 =  " & Decimal.Parse(H05403.Text).ToString
        strSQL &= ",H05503 =  " & Decimal.Parse(H05503.Text).ToString
        strSQL &= ",H05603 =  " & Decimal.Parse(H05603.Text).ToString
        strSQL &= ",H05703 =  " & Decimal.Parse(H05703.Text).ToString
        strSQL &= ",H05803 =  " & Decimal.Parse(H05803.Text).ToString
        strSQL &= ",H05903 =  " & Decimal.Parse(H05903.Text).ToString
        strSQL &= ",H06003 =  " & Decimal.Parse(H06003.Text).ToString
        strSQL &= ",H05304 =  " & Decimal.Parse(H05304.Text).ToString
        strSQL &= ",H05404 =  " & Decimal.Parse(H05404.Text).ToString
        strSQL &= ",H05504 =  " & Decimal.Parse(H05504.Text).ToString
        strSQL &= ",H05604 =  " & Decimal.Parse(H05604.Text).ToString
        strSQL &= ",H05704 =  " & Decimal.Parse(H05704.Text).ToString
        strSQL &= ",H05804 =  " & Decimal.Parse(H05804.Text).ToString
        strSQL &= ",H05904 =  " & Decimal.Parse(H05904.Text).ToString
        strSQL &= ",H06004 =  " & Decimal.Parse(H06004.Text).ToString
        strSQL &= ",H053I =  " & Decimal.Parse(H053I.Text).ToString
        strSQL &= ",H054I =  " & Decimal.Parse(H054I.Text).ToString
        strSQL &= ",H055I =  " & Decimal.Parse(H055I.Text).ToString
        strSQL &= ",H056I =  " & Decimal.Parse(H056I.Text).ToString
        strSQL &= ",H057I =  " & Decimal.Parse(H057I.Text).ToString
        strSQL &= ",H058I =  " & Decimal.Parse(H058I.Text).ToString
        strSQL &= ",H059I =  " & Decimal.Parse(H059I.Text).ToString
        strSQL &= ",H060I =  " & Decimal.Parse(H060I.Text).ToString
        strSQL &= ",UPDCHK = '" & gupdchk(0) & "'"
        strSQL &= "  where 年度 =  '" & gﾈﾝﾄﾞ & "'   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        strSQL &= " AND UPDCHK = '" & gupdchk(2) & "';"

        Return strSQL


    End Function

#Region "ボタン定義"
    ''' <summary>
    ''' チェックボタン定義
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click

        'データチェック
        Data_Check()

    End Sub

    ''' <summary>
    ''' 登録ボタンが押されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        ' gsav(8) holds nine elements, matching the nine copied to and from gupdchk below.
        Dim dbICHK As New OdbcDbIf
        Dim gsav(8) As String
        Dim attmp As String

        attmp = System.Reflection.MethodBase.GetCurrentMethod.Name

        ' A failed screen check leaves before Try, so no connection is opened and Finally's
        ' Disconnect is not reached.
        If Gamen_Check() = False Then
            Exit Sub
        End If

        ' The snapshot is taken before any database work so the catch block can put back tokens
        ' changed during a failed attempt.
        Array.Copy(gupdchk, gsav, 9)

        Try
            ' All three steps below share dbICHK inside this one transaction, so the commit or
            ' rollback covers them together.
            dbICHK.Connect("kokuho", "kokuho", "DB_PASSWORD_PLACEHOLDER", -1)
            dbICHK.BeginTransaction()

            Data_Update(dbICHK)

            ' ClsKousin receives the same connection and the page's key values before 基023F1続更
            ' runs, keeping its work in the open transaction.
            Dim cls As New ClsKousin(dbICHK)
            cls.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            cls.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            cls.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            cls.基023F1続更(0)

            Data_Set(dbICHK)
            ''★★★　コミット　★★★
            dbICHK.CommitTransaction()
            戻るボタン.OnClientClick = ""

            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch ex As Exception

            'Exceptionが発生した時の処理
            Array.Copy(gsav, gupdchk, 9)
            ' After restoring the snapshot, element 0 (the new token) is blanked and the whole
            ' array is placed in Session("UpdChk").
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            dbICHK.RollbackTransaction()

            Dim usaddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim usbrowsa As String = Request.Browser.Browser & Request.Browser.Version
            ' The error log records client address, browser name and version, user id, page name,
            ' the method name taken by reflection, and the exception's source and message.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, usaddress, usbrowsa, guserid, "基023F1続画", attmp, ex.Source, ex.Message))

            ' attmp holds "登録ボタン_Click", taken by reflection, and becomes the alert heading.
            JMsgBox(attmp, ex.Message)

        Finally
            dbICHK.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' 仕様ボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' The spec PDF is chosen by the four-digit year of gﾈﾝﾄﾞ, e.g. a 2023 year opens
        ' "PDF/K020301FN_2023.pdf" in a new window.
        Window_Open("PDF/K020301FN_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
    End Sub

    ''' <summary>
    ''' 戻るボタンが押されたときの処理
    ''' メニュー画面に遷移する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' Response.Redirect with one argument ends the response, so when gLock is 1 neither the
        ' ClsKan call nor the logging below runs.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' Only after a successful commit has cleared OnClientClick does the page call ClsKan.基S画
        ' and log normal completion; otherwise it logs a cancel.
        If 戻るボタン.OnClientClick = "" Then

            Dim cls As New ClsKan


            cls.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)

            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－３号附表（その１）続き）", "")

        Else
            'ログ出力
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－３号附表（その１）続き）（キャンセル）", "")

        End If


        ' Both branches above fall through to this redirect, back to gmenu when it is set or to
        ' the default menu page.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If


    End Sub

#End Region

#Region "共通関数"
    ''' <summary>
    ''' The random key, 0 to 99998 padded to five digits (42 gives "Key00042"), lets several calls
    ''' in one request register separate scripts, since a repeated type and key pair is ignored.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")

        Dim n As New Random()
        Dim pan As Integer = n.Next(99999)

        Page.ClientScript.RegisterStartupScript(Me.GetType(), "Key" & pan.ToString("00000"), _
                "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")

    End Sub

    ''' <summary>
    ''' メッセージボックス「OK」表示
    ''' </summary>
    ''' <param name="pMsg1">[in]見出し文.</param>
    ''' <param name="pMsg2">[in]メッセージ文.</param>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        ' Line breaks and both quote characters are removed from the message so it fits inside the
        ' single-quoted alert literal.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The fixed key "Mess1" means only the first alert registered in a request is emitted;
        ' later calls in the same request are ignored.
        Page.ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", _
                                                    "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")

    End Sub
#End Region

End Class
