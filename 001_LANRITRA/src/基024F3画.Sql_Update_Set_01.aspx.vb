' Saves and navigates the 基024F3画 entry page. Two builder functions turn the page's text boxes
' into UPDATE statements for 様式24HF03 and 様式24HF032, and each statement is guarded by an UPDCHK
' token. The save handler runs Data_Update, ClsKousin.基024F3更 and Data_Set inside one ODBC
' transaction. On failure it restores the gupdchk token array and rolls back. The back handler
' logs the visit as saved or cancelled, depending on whether a save cleared 戻るボタン.OnClientClick,
' and then redirects to the menu.
Imports Microsoft.Reporting.WebForms
Imports CHKIB.ClsCommon
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Configuration
Partial Public Class 基024F3画
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Builds one UPDATE for 様式24HF03 covering the column groups suffixed 01 to 04. Numeric boxes
    ''' go through Decimal.Parse, so an empty or non-numeric box throws FormatException and no
    ''' statement is returned. With a comma group separator in the current culture, " 1,200 "
    ''' becomes 1200. The H010xx text values and 省令8条 are quoted and passed through cm.SanitizeSQL.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Sql_Update_Set_01 = "UPDATE 様式24HF03 SET "
        Sql_Update_Set_01 += " H07101 =  " & Decimal.Parse(H07101.Text).ToString
        Sql_Update_Set_01 += ",H07801 =  " & Decimal.Parse(H07801.Text).ToString
        Sql_Update_Set_01 += ",H07901 =  " & Decimal.Parse(H07901.Text).ToString
        Sql_Update_Set_01 += ",H08001 =  " & Decimal.Parse(H08001.Text).ToString
        Sql_Update_Set_01 += ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        Sql_Update_Set_01 += ",H08101 =  " & Decimal.Parse(H08101.Text).ToString
        Sql_Update_Set_01 += ",H08801 =  " & Decimal.Parse(H08801.Text).ToString
        Sql_Update_Set_01 += ",H08901 =  " & Decimal.Parse(H08901.Text).ToString
        Sql_Update_Set_01 += ",H09001 =  " & Decimal.Parse(H09001.Text).ToString
        Sql_Update_Set_01 += ",H07102 =  " & Decimal.Parse(H07102.Text).ToString
        Sql_Update_Set_01 += ",H07802 =  " & Decimal.Parse(H07802.Text).ToString
        Sql_Update_Set_01 += ",H07902 =  " & Decimal.Parse(H07902.Text).ToString
        Sql_Update_Set_01 += ",H08002 =  " & Decimal.Parse(H08002.Text).ToString
        Sql_Update_Set_01 += ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        Sql_Update_Set_01 += ",H08102 =  " & Decimal.Parse(H08102.Text).ToString
        Sql_Update_Set_01 += ",H08802 =  " & Decimal.Parse(H08802.Text).ToString
        Sql_Update_Set_01 += ",H08902 =  " & Decimal.Parse(H08902.Text).ToString
        Sql_Update_Set_01 += ",H09002 =  " & Decimal.Parse(H09002.Text).ToString
        Sql_Update_Set_01 += ",H07103 =  " & Decimal.Parse(H07103.Text).ToString
        Sql_Update_Set_01 += ",H07803 =  " & Decimal.Parse(H07803.Text).ToString
        Sql_Update_Set_01 += ",H07903 =  " & Decimal.Parse(H07903.Text).ToString
        Sql_Update_Set_01 += ",H08003 =  " & Decimal.Parse(H08003.Text).ToString
        Sql_Update_Set_01 += ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        Sql_Update_Set_01 += ",H08103 =  " & Decimal.Parse(H08103.Text).ToString
        Sql_Update_Set_01 += ",H08803 =  " & Decimal.Parse(H08803.Text).ToString
        Sql_Update_Set_01 += ",H08903 =  " & Decimal.Parse(H08903.Text).ToString
        Sql_Update_Set_01 += ",H09003 =  " & Decimal.Parse(H09003.Text).ToString
        Sql_Update_Set_01 += ",H07104 =  " & Decimal.Parse(H07104.Text).ToString
        Sql_Update_Set_01 += ",H07804 =  " & Decimal.Parse(H07804.Text).ToString
        Sql_Update_Set_01 += ",H07904 =  " & Decimal.Parse(H07904.Text).ToString
        Sql_Update_Set_01 += ",H08004 =  " & Decimal.Parse(H08004.Text).ToString
        Sql_Update_Set_01 += ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        Sql_Update_Set_01 += ",H08104 =  " & Decimal.Parse(H08104.Text).ToString
        Sql_Update_Set_01 += ",H08804 =  " & Decimal.Parse(H08804.Text).ToString
        Sql_Update_Set_01 += ",H08904 =  " & Decimal.Parse(H08904.Text).ToString
        Sql_Update_Set_01 += ",H09004 =  " & Decimal.Parse(H09004.Text).ToString
        ' Prefecture and insurer numbers are written from the TCD and HCD boxes, while the WHERE
        ' clause below matches gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, so the key columns can change in
        ' the same statement.
        Sql_Update_Set_01 += ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        Sql_Update_Set_01 += ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        Sql_Update_Set_01 += ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' Slot 0 of gupdchk is the new token written to the row, and both builders write slot 0,
        ' so the two tables end with the same UPDCHK.
        Sql_Update_Set_01 += ",UPDCHK = '" & gupdchk(0) & "'"

        Sql_Update_Set_01 += "  where 年度 =  '" & gﾈﾝﾄﾞ & "'"
        Sql_Update_Set_01 += "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        Sql_Update_Set_01 += "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        ' The row is updated only while its UPDCHK still equals gupdchk(1); if it holds anything
        ' else, no row matches and the statement changes nothing.
        Sql_Update_Set_01 += " AND UPDCHK = '" & gupdchk(1) & "'"

        Sql_Update_Set_01 += ";"

    End Function
    ''' <summary>
    ''' Same pattern for 様式24HF032, also writing 入力フラグ. There are no text columns, so every box here
    ''' must parse as a decimal.
    ''' </summary>
    Private Function Sql_Update_Set_02() As String
        Sql_Update_Set_02 = "UPDATE 様式24HF032 SET "
        Sql_Update_Set_02 += " 入力フラグ =  " & Decimal.Parse(入力フラグ.Text).ToString
        Sql_Update_Set_02 += ",H11101 =  " & Decimal.Parse(H11101.Text).ToString
        Sql_Update_Set_02 += ",H11801 =  " & Decimal.Parse(H11801.Text).ToString
        Sql_Update_Set_02 += ",H11901 =  " & Decimal.Parse(H11901.Text).ToString
        Sql_Update_Set_02 += ",H12001 =  " & Decimal.Parse(H12001.Text).ToString
        Sql_Update_Set_02 += ",H09101 =  " & Decimal.Parse(H09101.Text).ToString
        Sql_Update_Set_02 += ",H09801 =  " & Decimal.Parse(H09801.Text).ToString
        Sql_Update_Set_02 += ",H09901 =  " & Decimal.Parse(H09901.Text).ToString
        Sql_Update_Set_02 += ",H10001 =  " & Decimal.Parse(H10001.Text).ToString
        Sql_Update_Set_02 += ",H10101 =  " & Decimal.Parse(H10101.Text).ToString
        Sql_Update_Set_02 += ",H10801 =  " & Decimal.Parse(H10801.Text).ToString
        Sql_Update_Set_02 += ",H10901 =  " & Decimal.Parse(H10901.Text).ToString
        Sql_Update_Set_02 += ",H11001 =  " & Decimal.Parse(H11001.Text).ToString
        Sql_Update_Set_02 += ",H11102 =  " & Decimal.Parse(H11102.Text).ToString
        Sql_Update_Set_02 += ",H11802 =  " & Decimal.Parse(H11802.Text).ToString
        Sql_Update_Set_02 += ",H11902 =  " & Decimal.Parse(H11902.Text).ToString
        Sql_Update_Set_02 += ",H12002 =  " & Decimal.Parse(H12002.Text).ToString
        Sql_Update_Set_02 += ",H09102 =  " & Decimal.Parse(H09102.Text).ToString
        Sql_Update_Set_02 += ",H09802 =  " & Decimal.Parse(H09802.Text).ToString
        Sql_Update_Set_02 += ",H09902 =  " & Decimal.Parse(H09902.Text).ToString
        Sql_Update_Set_02 += ",H10002 =  " & Decimal.Parse(H10002.Text).ToString
        Sql_Update_Set_02 += ",H10102 =  " & Decimal.Parse(H10102.Text).ToString
        Sql_Update_Set_02 += ",H10802 =  " & Decimal.Parse(H10802.Text).ToString
        Sql_Update_Set_02 += ",H10902 =  " & Decimal.Parse(H10902.Text).ToString
        Sql_Update_Set_02 += ",H11002 =  " & Decimal.Parse(H11002.Text).ToString
        Sql_Update_Set_02 += ",H11103 =  " & Decimal.Parse(H11103.Text).ToString
        Sql_Update_Set_02 += ",H11803 =  " & Decimal.Parse(H11803.Text).ToString
        Sql_Update_Set_02 += ",H11903 =  " & Decimal.Parse(H11903.Text).ToString
        Sql_Update_Set_02 += ",H12003 =  " & Decimal.Parse(H12003.Text).ToString
        Sql_Update_Set_02 += ",H09103 =  " & Decimal.Parse(H09103.Text).ToString
        Sql_Update_Set_02 += ",H09803 =  " & Decimal.Parse(H09803.Text).ToString
        Sql_Update_Set_02 += ",H09903 =  " & Decimal.Parse(H09903.Text).ToString
        Sql_Update_Set_02 += ",H10003 =  " & Decimal.Parse(H10003.Text).ToString
        Sql_Update_Set_02 += ",H10103 =  " & Decimal.Parse(H10103.Text).ToString
        Sql_Update_Set_02 += ",H10803 =  " & Decimal.Parse(H10803.Text).ToString
        Sql_Update_Set_02 += ",H10903 =  " & Decimal.Parse(H10903.Text).ToString
        Sql_Update_Set_02 += ",H11003 =  " & Decimal.Parse(H11003.Text).ToString
        Sql_Update_Set_02 += ",H11104 =  " & Decimal.Parse(H11104.Text).ToString
        Sql_Update_Set_02 += ",H11804 =  " & Decimal.Parse(H11804.Text).ToString
        Sql_Update_Set_02 += ",H11904 =  " & Decimal.Parse(H11904.Text).ToString
        Sql_Update_Set_02 += ",H12004 =  " & Decimal.Parse(H12004.Text).ToString
        Sql_Update_Set_02 += ",H09104 =  " & Decimal.Parse(H09104.Text).ToString
        Sql_Update_Set_02 += ",H09804 =  " & Decimal.Parse(H09804.Text).ToString
        Sql_Update_Set_02 += ",H09904 =  " & Decimal.Parse(H09904.Text).ToString
        Sql_Update_Set_02 += ",H10004 =  " & Decimal.Parse(H10004.Text).ToString
        Sql_Update_Set_02 += ",H10104 =  " & Decimal.Parse(H10104.Text).ToString
        Sql_Update_Set_02 += ",H10804 =  " & Decimal.Parse(H10804.Text).ToString
        Sql_Update_Set_02 += ",H10904 =  " & Decimal.Parse(H10904.Text).ToString
        Sql_Update_Set_02 += ",H11004 =  " & Decimal.Parse(H11004.Text).ToString
        Sql_Update_Set_02 += ",UPDCHK = '" & gupdchk(0) & "'"

        Sql_Update_Set_02 += "  where 年度 =  '" & gﾈﾝﾄﾞ & "'"
        Sql_Update_Set_02 += "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        Sql_Update_Set_02 += "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        ' Slot 2 is the expected token for this table, whereas Sql_Update_Set_01 checks slot 1.
        Sql_Update_Set_02 += " AND UPDCHK = '" & gupdchk(2) & "'"

        Sql_Update_Set_02 += ";"

    End Function
    ''' <summary>
    ''' Saves the page only after Gamen_Check passes. Data_Update, ClsKousin.基024F3更(0) and Data_Set
    ''' share db1 and its transaction, so they commit or roll back together.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        Dim db1 As New OdbcDbIf
        ' Nine-slot backup (indices 0 to 8) of gupdchk, taken before any database work so a failed
        ' save can put the tokens back.
        Dim wupdchk(8) As String
        ' Name of this method, used as the method field of the error log and as the alert title on
        ' failure.
        Dim wstr As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        If Gamen_Check() = False Then
            Exit Sub
        End If

        Array.Copy(gupdchk, wupdchk, 9)
        Try
            db1.Connect("kokuho", "kokuho", "kokuho", -1)
            db1.BeginTransaction()


            Data_Update(db1)

            '今回
            Dim ClsKousinWk As New ClsKousin(db1)
            ' ClsKousin receives the year, prefecture and insurer keys through fields, so they
            ' must be set before 基024F3更 is called.
            ClsKousinWk.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            ClsKousinWk.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ClsKousinWk.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            ClsKousinWk.基024F3更(0)
            ClsKousinWk = Nothing

            Data_Set(db1)
            ' Commit happens only after all three steps succeed. The empty OnClientClick set next
            ' is what 戻るボタン_Click reads to log a completed entry rather than a cancellation.
            db1.CommitTransaction()
            戻るボタン.OnClientClick = ""


            JMsgBox("データ登録", "入力したデータを登録しました。")

            戻るボタン.Focus()

        Catch ex As Exception

            ' Puts the token array back as it was before the attempt, blanks slot 0 and stores the
            ' array in Session("UpdChk"), so token changes made during the failed save are
            ' discarded.
            Array.Copy(wupdchk, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk

            db1.RollbackTransaction()

            Dim userHostAddress As String
            userHostAddress = HttpContext.Current.Request.UserHostAddress
            Dim Browser As String = Request.Browser.Browser & Request.Browser.Version

            ' The error log line carries client address, browser name plus version, user id, page
            ' name, method name, and the exception's source and message.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, userHostAddress, Browser, guserid, "基024F3画", wstr, ex.Source, ex.Message))
            JMsgBox(wstr, ex.Message)

        Finally

            db1.Disconnect()
        End Try

    End Sub

    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click

        ' The PDF is chosen by year: a gﾈﾝﾄﾞ in 2024 opens PDF/K020403F_2024.pdf in a window
        ' titled 計算式表示.
        Window_Open("PDF/K020403F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub

    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' With pm.gLock = 1 the page leaves at once; Response.Redirect(url) ends the request, so
        ' neither ClsKan.基S画 nor the usage log below runs.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick means a save succeeded in 登録ボタン_Click. In that case ClsKan.基S画 is
        ' called with the current keys and the log text has no キャンセル suffix.
        If 戻るボタン.OnClientClick = "" Then
            Dim ClsKanWk As New ClsKan()
            ClsKanWk.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)

            ClsKanWk = Nothing

            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤",
               "入力処理（様式２－４号附表（その３））", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤",
               "入力処理（様式２－４号附表（その３））（キャンセル）", "")
        End If

        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")

        Dim rand As New Random()
        ' rand.Next(99999) yields 0 to 99998, padded to five digits (42 gives Key00042). A varying
        ' key keeps a second window script in the same request from being dropped as a duplicate
        ' registration.
        Dim iKey As Integer = rand.Next(99999) 'キーを作成
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" + iKey.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)

        ' Only pMsg2 is stripped of CR, LF and both quote characters so it fits inside the
        ' single-quoted script literal; "can't open" becomes "cant open". The \n in the script
        ' text is the line break between title and message.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The fixed key Mess1 means only the first alert registered in a request is emitted.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" + pMsg2 & "'); </script>")

    End Sub

End Class
