' Saves the 様式24H0 entry screen and handles its check, specification and back buttons. The
' register button runs Gamen_Check first. It then calls Data_Update, ClsKousin.基024更 and Data_Set
' in that order inside one ODBC transaction, and any exception rolls all of them back.
' Sql_Update_Set_01 builds the UPDATE text from the page's text boxes and guards it with the
' UPDCHK token pair in gupdchk, which the register handler snapshots and restores on failure.
' Emptying 戻るボタン.OnClientClick after a successful save is what makes the back handler run
' ClsKan.基S画 instead of logging a cancel.
Option Explicit On

Imports System
Imports System.Web
Imports System.Web.UI
Partial Public Class 基024画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns the statement as text and runs nothing itself. Every numeric value goes through
    ''' Decimal.Parse and then ToString, so an empty or non-numeric box throws FormatException
    ''' before any SQL is returned. The text written is the parsed number, not the raw input: under
    ''' comma grouping "1,234" becomes 1234, while "1.50" stays 1.50 because Decimal keeps its
    ''' scale.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String

        Sql_Update_Set_01 = "UPDATE 様式24H0 SET "
        '更新するフィールド
        Sql_Update_Set_01 = Sql_Update_Set_01 + " 入力フラグ =  " & Decimal.Parse(入力フラグ.Text).ToString
        ' Only the first SET item lacks a leading comma, so each column added later must start
        ' with its own comma.
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",入力フラグ２ =  " & Decimal.Parse(入力フラグ２.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",入力フラグ３ =  " & Decimal.Parse(入力フラグ３.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H013 =  " & Decimal.Parse(H013.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H014 =  " & Decimal.Parse(H014.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H015 =  " & Decimal.Parse(H015.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H016 =  " & Decimal.Parse(H016.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H017 =  " & Decimal.Parse(H017.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H018 =  " & Decimal.Parse(H018.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H019 =  " & Decimal.Parse(H019.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H020 =  " & Decimal.Parse(H020.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H022 =  " & Decimal.Parse(H022.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H011 =  " & Decimal.Parse(H011.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H012 =  " & Decimal.Parse(H012.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H013A =  " & Decimal.Parse(H013A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H014A =  " & Decimal.Parse(H014A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H015A =  " & Decimal.Parse(H015A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H016A =  " & Decimal.Parse(H016A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H037 =  " & Decimal.Parse(H037.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H038 =  " & Decimal.Parse(H038.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H039 =  " & Decimal.Parse(H039.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H040 =  " & Decimal.Parse(H040.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H013B =  " & Decimal.Parse(H013B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H014B =  " & Decimal.Parse(H014B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H015B =  " & Decimal.Parse(H015B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H016B =  " & Decimal.Parse(H016B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H023 =  " & Decimal.Parse(H023.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H024 =  " & Decimal.Parse(H024.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H025 =  " & Decimal.Parse(H025.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H026 =  " & Decimal.Parse(H026.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H027 =  " & Decimal.Parse(H027.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H028 =  " & Decimal.Parse(H028.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H029 =  " & Decimal.Parse(H029.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H030 =  " & Decimal.Parse(H030.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H041 =  " & Decimal.Parse(H041.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H023A =  " & Decimal.Parse(H023A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H024A =  " & Decimal.Parse(H024A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H025A =  " & Decimal.Parse(H025A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H026A =  " & Decimal.Parse(H026A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H047 =  " & Decimal.Parse(H047.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H048 =  " & Decimal.Parse(H048.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H049 =  " & Decimal.Parse(H049.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H050 =  " & Decimal.Parse(H050.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H023B =  " & Decimal.Parse(H023B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H024B =  " & Decimal.Parse(H024B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H025B =  " & Decimal.Parse(H025B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H026B =  " & Decimal.Parse(H026B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H056 =  " & Decimal.Parse(H056.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H056A =  " & Decimal.Parse(H056A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H057 =  " & Decimal.Parse(H057.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H058 =  " & Decimal.Parse(H058.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H059 =  " & Decimal.Parse(H059.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H060 =  " & Decimal.Parse(H060.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H071 =  " & Decimal.Parse(H071.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H078 =  " & Decimal.Parse(H078.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H079 =  " & Decimal.Parse(H079.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H080 =  " & Decimal.Parse(H080.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H071A =  " & Decimal.Parse(H071A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H078A =  " & Decimal.Parse(H078A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H079A =  " & Decimal.Parse(H079A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H080A =  " & Decimal.Parse(H080A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H081 =  " & Decimal.Parse(H081.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H088 =  " & Decimal.Parse(H088.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H089 =  " & Decimal.Parse(H089.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H090 =  " & Decimal.Parse(H090.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H081A =  " & Decimal.Parse(H081A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H088A =  " & Decimal.Parse(H088A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H089A =  " & Decimal.Parse(H089A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H090A =  " & Decimal.Parse(H090A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H081B =  " & Decimal.Parse(H081B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H088B =  " & Decimal.Parse(H088B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H089B =  " & Decimal.Parse(H089B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H090B =  " & Decimal.Parse(H090B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H095 =  " & Decimal.Parse(H095.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H092 =  " & Decimal.Parse(H092.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H098 =  " & Decimal.Parse(H098.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H091 =  " & Decimal.Parse(H091.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H091A =  " & Decimal.Parse(H091A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H092A =  " & Decimal.Parse(H092A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H094 =  " & Decimal.Parse(H094.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H094A =  " & Decimal.Parse(H094A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H097 =  " & Decimal.Parse(H097.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H097A =  " & Decimal.Parse(H097A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H100 =  " & Decimal.Parse(H100.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H095A =  " & Decimal.Parse(H095A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H098A =  " & Decimal.Parse(H098A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H092B =  " & Decimal.Parse(H092B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H095B =  " & Decimal.Parse(H095B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H098B =  " & Decimal.Parse(H098B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H093 =  " & Decimal.Parse(H093.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H096 =  " & Decimal.Parse(H096.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",H099 =  " & Decimal.Parse(H099.Text).ToString()
        ' From here the column names start with A while the values still come from controls named
        ' H, for example column A112 takes H112.Text, so renaming either side must keep each pair
        ' matched.
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A112 =  " & Decimal.Parse(H112.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A115 =  " & Decimal.Parse(H115.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A118 =  " & Decimal.Parse(H118.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A111 =  " & Decimal.Parse(H111.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A111A =  " & Decimal.Parse(H111A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A114 =  " & Decimal.Parse(H114.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A114A =  " & Decimal.Parse(H114A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A117 =  " & Decimal.Parse(H117.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A117A =  " & Decimal.Parse(H117A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A120 =  " & Decimal.Parse(H120.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A112A =  " & Decimal.Parse(H112A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A115A =  " & Decimal.Parse(H115A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A118A =  " & Decimal.Parse(H118A.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A112B =  " & Decimal.Parse(H112B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A115B =  " & Decimal.Parse(H115B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A118B =  " & Decimal.Parse(H118B.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A113 =  " & Decimal.Parse(H113.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A116 =  " & Decimal.Parse(H116.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",A119 =  " & Decimal.Parse(H119.Text).ToString()
        ' The key columns are rewritten from the TCD and HCD boxes, while the WHERE clause finds
        ' the row by gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. If the boxes hold other numbers, the row's
        ' key changes.
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString()
        ' 省令8条 is the only text column: it goes through cm.SanitizeSQL and is wrapped in single
        ' quotes, whereas the numbers above are written unquoted.
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' UPDCHK receives the new token gupdchk(0), but the WHERE clause below matches only a row
        ' whose UPDCHK still equals gupdchk(1). If another session saved the row after it was
        ' read, the tokens differ and zero rows are updated rather than that save being
        ' overwritten.
        Sql_Update_Set_01 = Sql_Update_Set_01 + ",UPDCHK = '" & gupdchk(0) & "'"

        'キー
        Sql_Update_Set_01 = Sql_Update_Set_01 + "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " _
          & " and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
          & "  and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        Sql_Update_Set_01 = Sql_Update_Set_01 + " AND UPDCHK = '" & gupdchk(1) & "';"
        Return Sql_Update_Set_01
    End Function

    ''' <summary>
    ''' Runs only Data_Check; no connection is opened and nothing is saved.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click

        Data_Check()

    End Sub

    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        Dim odbc As New OdbcDbIf
        ' Copy of the three token slots taken before any database work, so the catch block can put
        ' back the values that the failed attempt may have changed.
        Dim chk_Upd As String() = {String.Empty, String.Empty, String.Empty}
        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If Not Gamen_Check() Then Exit Sub

        '排他チェック用更新チェックフィールド更新Y
        chk_Upd(0) = gupdchk(0)
        chk_Upd(1) = gupdchk(1)
        chk_Upd(2) = gupdchk(2)

        Try

            ' Connecting inside the Try means the Finally block disconnects on every path once the
            ' Try is entered.
            odbc.Connect("kokuho", "kokuho", "<db-password>", -1)
            odbc.BeginTransaction()

            'データ更新
            Data_Update(odbc)
            '処理後更新処理実行
            Dim ClsKousin As New ClsKousin(odbc) With {
                .gﾈﾝﾄﾞ = gﾈﾝﾄﾞ,
                .gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                .gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            }
            ' Runs on the same connection object as Data_Update, with this page's year, prefecture
            ' and insurer keys copied in.
            ClsKousin.基024更(0)
            'データセット
            Data_Set(odbc)

            ' Commit comes only after Data_Set returns; an exception from any earlier step goes to
            ' the catch block and is rolled back.
            odbc.CommitTransaction()
            '戻るボタンクリック時クッリア
            戻るボタン.OnClientClick = ""
            ' With OnClientClick now empty, a later back click takes the post-save branch of
            ' 戻るボタン_Click instead of logging a cancel.
            JMsgBox("データ登録", "入力したデータを登録しました。")
            '戻るボタンActive化
            戻るボタン.Focus()

        Catch ex As Exception

            ' Slot 0 (the new token) is emptied and slots 1 and 2 are reset to their pre-attempt
            ' values. The array is then stored in Session("UpdChk") so the next try compares
            ' against the token the row had before this attempt.
            gupdchk(0) = String.Empty
            gupdchk(1) = chk_Upd(1)
            gupdchk(2) = chk_Upd(2)
            Session("UpdChk") = gupdchk
            'ロールバック
            odbc.RollbackTransaction()

            'ログ出力
            Dim hostaddress As String = HttpContext.Current.Request.UserHostAddress
            Dim browserinfo As String = Request.Browser.Browser & Request.Browser.Version
            ' The log entry combines client address, browser name and version (joined without a
            ' separator), user id, the fixed screen name, this method's name, and the exception's
            ' Source and Message.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, hostaddress, browserinfo, guserid, "基024画", MethodName, ex.Source, ex.Message))

            'エラーメッセージ
            JMsgBox(MethodName, ex.Message)

        Finally
            'DB切断
            odbc.Disconnect()
        End Try

    End Sub


    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click

        ' The file name carries the four-digit year of gﾈﾝﾄﾞ, so a gﾈﾝﾄﾞ in year N opens
        ' PDF/K020400_N.pdf; a PDF must exist for each year that can be shown.
        Call Window_Open("PDF/K020400_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub

    ''' <summary>
    ''' When pm.gLock is 1 the page leaves at once for gmenu, or 基menu1.aspx if gmenu is empty. The
    ''' one-argument Response.Redirect ends the response, so neither log entry below is written in
    ''' that case.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        '一覧・個人選択画面からの遷移の場合、一覧・個人選択画面に戻る
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' The register handler empties OnClientClick after a successful save. In that case
        ' ClsKan.基S画 runs for this year, prefecture and insurer and the exit is logged normally;
        ' otherwise it is logged with the cancel label.
        If 戻るボタン.OnClientClick = "" Then
            Dim ClsKn As New ClsKan
            ClsKn.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式第２－４号）", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式第２－４号）（キャンセル）", "")
        End If

        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    ''' <summary>
    ''' RegisterStartupScript ignores a second script with the same type and key. The key therefore
    ''' gets a random number from 0 to 99998 padded to five digits (42 gives Key00042), so several
    ''' windows can usually be queued in one response.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim rnd As Random = New Random
        Dim i As Integer = rnd.Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & i.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
        Return

    End Sub

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        ' Removes CR, LF and both quote characters so the text cannot close the single-quoted
        ' JavaScript string or break the line. For example, can't followed by CR LF and then save
        ' becomes cantsave.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The \n is a JavaScript escape that puts the two messages on separate lines. Because the
        ' key Mess1 is fixed, only the first alert registered in a response is sent.
        ClientScript.RegisterClientScriptBlock(Me.GetType, "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
        Return

    End Sub

End Class
