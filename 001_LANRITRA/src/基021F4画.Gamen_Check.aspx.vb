' Code-behind for a data-entry page that checks input, saves it to the database in one
' transaction, opens a specification PDF and returns to a menu. Registration runs Gamen_Check and
' keeps a copy of the gupdchk token array. It then calls Data_Update, ClsKousin.基021F4更(0) and
' Data_Set inside an ODBC transaction that is committed only if all of them succeed. Three
' Sql_Update_Set builders turn the page's text boxes into UPDATE statements for three tables; each
' statement is keyed by 年度, prefecture and insurer numbers and guarded by an UPDCHK token. A
' successful commit clears 戻るボタン.OnClientClick, which the back button reads to tell a completed
' entry from a cancelled one.
Imports System.Web
Imports System.Web.Optimization
Imports CHKIB.ComFunc
Imports CHKIB.Ctalken
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基021F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns True while ErrNo stays zero. A nonzero ErrNo jumps to Gamen_Check_Err, which alerts
    ''' the user, moves focus to ErrPrint and returns False, and 登録ボタン_Click then exits before
    ''' opening any connection.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        Dim ErrNo As Integer = 0
        Dim ErrPrint As TextBox = Nothing
        If ErrNo <> 0 Then GoTo Gamen_Check_Err
        Gamen_Check = True
        Exit Function
Gamen_Check_Err:
        JMsgBox("データチェック", "入力内容を確認して下さい。")
        ErrPrint.Focus()
        Gamen_Check = False
    End Function

    ''' <summary>
    ''' Builds one UPDATE for table 様式21HF4 from four row groups (suffixes 01 to 04), each of ten
    ''' numeric boxes plus one text box, followed by ten totals ending in I. Numeric values go in
    ''' unquoted after Decimal.Parse, which throws FormatException on empty or non-numeric text, so
    ''' a blank box aborts the build instead of returning partial SQL. Text boxes pass through
    ''' cm.SanitizeSQL and are wrapped in single quotes.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim SqlTxt As String = "UPDATE 様式21HF4 SET "

        SqlTxt += " H09201 =  " & Decimal.Parse(H09201.Text).ToString
        SqlTxt += ",H09501 =  " & Decimal.Parse(H09501.Text).ToString
        SqlTxt += ",H09801 =  " & Decimal.Parse(H09801.Text).ToString
        SqlTxt += ",H09101 =  " & Decimal.Parse(H09101.Text).ToString
        SqlTxt += ",H09301 =  " & Decimal.Parse(H09301.Text).ToString
        SqlTxt += ",H09401 =  " & Decimal.Parse(H09401.Text).ToString
        SqlTxt += ",H09601 =  " & Decimal.Parse(H09601.Text).ToString
        SqlTxt += ",H09701 =  " & Decimal.Parse(H09701.Text).ToString
        SqlTxt += ",H09901 =  " & Decimal.Parse(H09901.Text).ToString
        SqlTxt += ",H10001 =  " & Decimal.Parse(H10001.Text).ToString
        SqlTxt += ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"

        SqlTxt += ",H09202 =  " & Decimal.Parse(H09202.Text).ToString
        SqlTxt += ",H09502 =  " & Decimal.Parse(H09502.Text).ToString
        SqlTxt += ",H09802 =  " & Decimal.Parse(H09802.Text).ToString
        SqlTxt += ",H09102 =  " & Decimal.Parse(H09102.Text).ToString
        SqlTxt += ",H09302 =  " & Decimal.Parse(H09302.Text).ToString
        SqlTxt += ",H09402 =  " & Decimal.Parse(H09402.Text).ToString
        SqlTxt += ",H09602 =  " & Decimal.Parse(H09602.Text).ToString
        SqlTxt += ",H09702 =  " & Decimal.Parse(H09702.Text).ToString
        SqlTxt += ",H09902 =  " & Decimal.Parse(H09902.Text).ToString
        SqlTxt += ",H10002 =  " & Decimal.Parse(H10002.Text).ToString
        SqlTxt += ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"

        SqlTxt += ",H09203 =  " & Decimal.Parse(H09203.Text).ToString
        SqlTxt += ",H09503 =  " & Decimal.Parse(H09503.Text).ToString
        SqlTxt += ",H09803 =  " & Decimal.Parse(H09803.Text).ToString
        SqlTxt += ",H09103 =  " & Decimal.Parse(H09103.Text).ToString
        SqlTxt += ",H09303 =  " & Decimal.Parse(H09303.Text).ToString
        SqlTxt += ",H09403 =  " & Decimal.Parse(H09403.Text).ToString
        SqlTxt += ",H09603 =  " & Decimal.Parse(H09603.Text).ToString
        SqlTxt += ",H09703 =  " & Decimal.Parse(H09703.Text).ToString
        SqlTxt += ",H09903 =  " & Decimal.Parse(H09903.Text).ToString
        SqlTxt += ",H10003 =  " & Decimal.Parse(H10003.Text).ToString
        SqlTxt += ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"

        SqlTxt += ",H09204 =  " & Decimal.Parse(H09204.Text).ToString
        SqlTxt += ",H09504 =  " & Decimal.Parse(H09504.Text).ToString
        SqlTxt += ",H09804 =  " & Decimal.Parse(H09804.Text).ToString
        SqlTxt += ",H09104 =  " & Decimal.Parse(H09104.Text).ToString
        SqlTxt += ",H09304 =  " & Decimal.Parse(H09304.Text).ToString
        SqlTxt += ",H09404 =  " & Decimal.Parse(H09404.Text).ToString
        SqlTxt += ",H09604 =  " & Decimal.Parse(H09604.Text).ToString
        SqlTxt += ",H09704 =  " & Decimal.Parse(H09704.Text).ToString
        SqlTxt += ",H09904 =  " & Decimal.Parse(H09904.Text).ToString
        SqlTxt += ",H10004 =  " & Decimal.Parse(H10004.Text).ToString
        SqlTxt += ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"

        SqlTxt += ",H092I =  " & Decimal.Parse(H092I.Text).ToString
        SqlTxt += ",H095I =  " & Decimal.Parse(H095I.Text).ToString
        SqlTxt += ",H098I =  " & Decimal.Parse(H098I.Text).ToString
        SqlTxt += ",H091I =  " & Decimal.Parse(H091I.Text).ToString
        SqlTxt += ",H093I =  " & Decimal.Parse(H093I.Text).ToString
        SqlTxt += ",H094I =  " & Decimal.Parse(H094I.Text).ToString
        SqlTxt += ",H096I =  " & Decimal.Parse(H096I.Text).ToString
        SqlTxt += ",H097I =  " & Decimal.Parse(H097I.Text).ToString
        SqlTxt += ",H099I =  " & Decimal.Parse(H099I.Text).ToString
        SqlTxt += ",H100I =  " & Decimal.Parse(H100I.Text).ToString

        ' 都道府県番号 and 保険者番号 are rewritten from TCD and HCD, while the WHERE clause below finds the
        ' row by gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, so input that differs from those values re-keys
        ' the row.
        SqlTxt += ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        SqlTxt += ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        SqlTxt += ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' Writes the new token gupdchk(0), while the WHERE clause requires the row to still hold
        ' gupdchk(1). If another session has since stored a different token, the statement matches
        ' zero rows and this table is left unchanged.
        SqlTxt += ",UPDCHK = '" & gupdchk(0) & "'"


        ' 年度 is compared as a quoted literal and the prefecture and insurer numbers unquoted; the
        ' trailing semicolon terminates the statement.
        SqlTxt += "  where 年度 =  '" & gﾈﾝﾄﾞ & "'"
        SqlTxt += "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        SqlTxt += "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        SqlTxt += " AND UPDCHK = '" & gupdchk(1) & "';"

        Sql_Update_Set_01 = SqlTxt
    End Function

    Private Function Sql_Update_Set_02() As String
        Dim SqlTxt As String = "UPDATE 様式21HF42 SET "

        SqlTxt += " H11201 =  " & Decimal.Parse(H11201.Text).ToString
        SqlTxt += ",H11501 =  " & Decimal.Parse(H11501.Text).ToString
        SqlTxt += ",H11801 =  " & Decimal.Parse(H11801.Text).ToString
        SqlTxt += ",H13501 =  " & Decimal.Parse(H13501.Text).ToString
        SqlTxt += ",H13801 =  " & Decimal.Parse(H13801.Text).ToString
        SqlTxt += ",H13201 =  " & Decimal.Parse(H13201.Text).ToString
        SqlTxt += ",H13101 =  " & Decimal.Parse(H13101.Text).ToString
        SqlTxt += ",H13301 =  " & Decimal.Parse(H13301.Text).ToString
        SqlTxt += ",H13401 =  " & Decimal.Parse(H13401.Text).ToString
        SqlTxt += ",H13601 =  " & Decimal.Parse(H13601.Text).ToString
        SqlTxt += ",H13701 =  " & Decimal.Parse(H13701.Text).ToString
        SqlTxt += ",H13901 =  " & Decimal.Parse(H13901.Text).ToString
        SqlTxt += ",H14001 =  " & Decimal.Parse(H14001.Text).ToString
        SqlTxt += ",H15501 =  " & Decimal.Parse(H15501.Text).ToString
        SqlTxt += ",H15201 =  " & Decimal.Parse(H15201.Text).ToString
        SqlTxt += ",H15801 =  " & Decimal.Parse(H15801.Text).ToString

        SqlTxt += ",H11202 =  " & Decimal.Parse(H11202.Text).ToString
        SqlTxt += ",H11502 =  " & Decimal.Parse(H11502.Text).ToString
        SqlTxt += ",H11802 =  " & Decimal.Parse(H11802.Text).ToString
        SqlTxt += ",H13502 =  " & Decimal.Parse(H13502.Text).ToString
        SqlTxt += ",H13802 =  " & Decimal.Parse(H13802.Text).ToString
        SqlTxt += ",H13202 =  " & Decimal.Parse(H13202.Text).ToString
        SqlTxt += ",H13102 =  " & Decimal.Parse(H13102.Text).ToString
        SqlTxt += ",H13302 =  " & Decimal.Parse(H13302.Text).ToString
        SqlTxt += ",H13402 =  " & Decimal.Parse(H13402.Text).ToString
        SqlTxt += ",H13602 =  " & Decimal.Parse(H13602.Text).ToString
        SqlTxt += ",H13702 =  " & Decimal.Parse(H13702.Text).ToString
        SqlTxt += ",H13902 =  " & Decimal.Parse(H13902.Text).ToString
        SqlTxt += ",H14002 =  " & Decimal.Parse(H14002.Text).ToString
        SqlTxt += ",H15502 =  " & Decimal.Parse(H15502.Text).ToString
        SqlTxt += ",H15202 =  " & Decimal.Parse(H15202.Text).ToString
        SqlTxt += ",H15802 =  " & Decimal.Parse(H15802.Text).ToString

        SqlTxt += ",H11203 =  " & Decimal.Parse(H11203.Text).ToString
        SqlTxt += ",H11503 =  " & Decimal.Parse(H11503.Text).ToString
        SqlTxt += ",H11803 =  " & Decimal.Parse(H11803.Text).ToString
        SqlTxt += ",H13503 =  " & Decimal.Parse(H13503.Text).ToString
        SqlTxt += ",H13803 =  " & Decimal.Parse(H13803.Text).ToString
        SqlTxt += ",H13203 =  " & Decimal.Parse(H13203.Text).ToString
        SqlTxt += ",H13103 =  " & Decimal.Parse(H13103.Text).ToString
        SqlTxt += ",H13303 =  " & Decimal.Parse(H13303.Text).ToString
        SqlTxt += ",H13403 =  " & Decimal.Parse(H13403.Text).ToString
        SqlTxt += ",H13603 =  " & Decimal.Parse(H13603.Text).ToString
        SqlTxt += ",H13703 =  " & Decimal.Parse(H13703.Text).ToString
        SqlTxt += ",H13903 =  " & Decimal.Parse(H13903.Text).ToString
        SqlTxt += ",H14003 =  " & Decimal.Parse(H14003.Text).ToString
        SqlTxt += ",H15503 =  " & Decimal.Parse(H15503.Text).ToString
        SqlTxt += ",H15203 =  " & Decimal.Parse(H15203.Text).ToString
        SqlTxt += ",H15803 =  " & Decimal.Parse(H15803.Text).ToString

        SqlTxt += ",H11204 =  " & Decimal.Parse(H11204.Text).ToString
        SqlTxt += ",H11504 =  " & Decimal.Parse(H11504.Text).ToString
        SqlTxt += ",H11804 =  " & Decimal.Parse(H11804.Text).ToString
        SqlTxt += ",H13504 =  " & Decimal.Parse(H13504.Text).ToString
        SqlTxt += ",H13804 =  " & Decimal.Parse(H13804.Text).ToString
        SqlTxt += ",H13204 =  " & Decimal.Parse(H13204.Text).ToString
        SqlTxt += ",H13104 =  " & Decimal.Parse(H13104.Text).ToString
        SqlTxt += ",H13304 =  " & Decimal.Parse(H13304.Text).ToString
        SqlTxt += ",H13404 =  " & Decimal.Parse(H13404.Text).ToString
        SqlTxt += ",H13604 =  " & Decimal.Parse(H13604.Text).ToString
        SqlTxt += ",H13704 =  " & Decimal.Parse(H13704.Text).ToString
        SqlTxt += ",H13904 =  " & Decimal.Parse(H13904.Text).ToString
        SqlTxt += ",H14004 =  " & Decimal.Parse(H14004.Text).ToString
        SqlTxt += ",H15504 =  " & Decimal.Parse(H15504.Text).ToString
        SqlTxt += ",H15204 =  " & Decimal.Parse(H15204.Text).ToString
        SqlTxt += ",H15804 =  " & Decimal.Parse(H15804.Text).ToString
        SqlTxt += ",H112I =  " & Decimal.Parse(H112I.Text).ToString
        SqlTxt += ",H115I =  " & Decimal.Parse(H115I.Text).ToString
        SqlTxt += ",H118I =  " & Decimal.Parse(H118I.Text).ToString
        SqlTxt += ",H135I =  " & Decimal.Parse(H135I.Text).ToString
        SqlTxt += ",H132I =  " & Decimal.Parse(H132I.Text).ToString
        SqlTxt += ",H138I =  " & Decimal.Parse(H138I.Text).ToString
        SqlTxt += ",H131I =  " & Decimal.Parse(H131I.Text).ToString
        SqlTxt += ",H133I =  " & Decimal.Parse(H133I.Text).ToString
        SqlTxt += ",H134I =  " & Decimal.Parse(H134I.Text).ToString
        SqlTxt += ",H136I =  " & Decimal.Parse(H136I.Text).ToString
        SqlTxt += ",H137I =  " & Decimal.Parse(H137I.Text).ToString
        SqlTxt += ",H139I =  " & Decimal.Parse(H139I.Text).ToString
        SqlTxt += ",H140I =  " & Decimal.Parse(H140I.Text).ToString
        SqlTxt += ",H152I =  " & Decimal.Parse(H152I.Text).ToString
        SqlTxt += ",H155I =  " & Decimal.Parse(H155I.Text).ToString
        SqlTxt += ",H158I =  " & Decimal.Parse(H158I.Text).ToString
        SqlTxt += ",UPDCHK = '" & gupdchk(0) & "'"


        SqlTxt += "  where 年度 =  '" & gﾈﾝﾄﾞ & "'"
        SqlTxt += "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        SqlTxt += "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        SqlTxt += " AND UPDCHK = '" & gupdchk(2) & "';"

        Sql_Update_Set_02 = SqlTxt
    End Function

    Private Function Sql_Update_Set_03() As String
        Dim SqlTxt As String = "UPDATE 様式21HF43 SET "

        SqlTxt += " H17201 =  " & Decimal.Parse(H17201.Text).ToString
        SqlTxt += ",H17501 =  " & Decimal.Parse(H17501.Text).ToString
        SqlTxt += ",H17801 =  " & Decimal.Parse(H17801.Text).ToString
        SqlTxt += ",H19201 =  " & Decimal.Parse(H19201.Text).ToString
        SqlTxt += ",H19501 =  " & Decimal.Parse(H19501.Text).ToString
        SqlTxt += ",H19801 =  " & Decimal.Parse(H19801.Text).ToString


        SqlTxt += ",H17202 =  " & Decimal.Parse(H17202.Text).ToString
        SqlTxt += ",H17502 =  " & Decimal.Parse(H17502.Text).ToString
        SqlTxt += ",H17802 =  " & Decimal.Parse(H17802.Text).ToString
        SqlTxt += ",H19202 =  " & Decimal.Parse(H19202.Text).ToString
        SqlTxt += ",H19502 =  " & Decimal.Parse(H19502.Text).ToString
        SqlTxt += ",H19802 =  " & Decimal.Parse(H19802.Text).ToString

        SqlTxt += ",H17203 =  " & Decimal.Parse(H17203.Text).ToString
        SqlTxt += ",H17503 =  " & Decimal.Parse(H17503.Text).ToString
        SqlTxt += ",H17803 =  " & Decimal.Parse(H17803.Text).ToString
        SqlTxt += ",H19203 =  " & Decimal.Parse(H19203.Text).ToString
        SqlTxt += ",H19503 =  " & Decimal.Parse(H19503.Text).ToString
        SqlTxt += ",H19803 =  " & Decimal.Parse(H19803.Text).ToString

        SqlTxt += ",H17204 =  " & Decimal.Parse(H17204.Text).ToString
        SqlTxt += ",H17504 =  " & Decimal.Parse(H17504.Text).ToString
        SqlTxt += ",H17804 =  " & Decimal.Parse(H17804.Text).ToString
        SqlTxt += ",H19204 =  " & Decimal.Parse(H19204.Text).ToString
        SqlTxt += ",H19504 =  " & Decimal.Parse(H19504.Text).ToString
        SqlTxt += ",H19804 =  " & Decimal.Parse(H19804.Text).ToString
        SqlTxt += ",H172I =  " & Decimal.Parse(H172I.Text).ToString
        SqlTxt += ",H175I =  " & Decimal.Parse(H175I.Text).ToString
        SqlTxt += ",H178I =  " & Decimal.Parse(H178I.Text).ToString
        SqlTxt += ",H192I =  " & Decimal.Parse(H192I.Text).ToString
        SqlTxt += ",H195I =  " & Decimal.Parse(H195I.Text).ToString
        SqlTxt += ",H198I =  " & Decimal.Parse(H198I.Text).ToString
        SqlTxt += ",UPDCHK = '" & gupdchk(0) & "'"


        SqlTxt += "  where 年度 =  '" & gﾈﾝﾄﾞ & "'"
        SqlTxt += "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        SqlTxt += "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        SqlTxt += " AND UPDCHK = '" & gupdchk(3) & "';"

        Sql_Update_Set_03 = SqlTxt
    End Function

    ''' <summary>
    ''' Runs Data_Check only; this button opens no connection of its own.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ﾁｪｯｸボタン.Click
        Data_Check()
    End Sub

    ''' <summary>
    ''' Saves the page: the updates, the ClsKousin step and Data_Set succeed or fail together under
    ''' one transaction.
    ''' </summary>
    Protected Sub 登録ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 登録ボタン.Click
        Dim db1 As OdbcDbIf = New OdbcDbIf

        ' Nine slots, indices 0 to 8, matching the nine elements copied below; Array.Copy throws
        ' ArgumentException if gupdchk holds fewer than nine.
        Dim GetSessUpdChk(8) As String '元のセッション情報
        Dim W_Method_Name As String = System.Reflection.MethodBase.GetCurrentMethod.Name()

        If Gamen_Check() = False Then Exit Sub

        ' The copy is taken before the Try so the Catch can put gupdchk back exactly as it was,
        ' overwriting any token changes made by the steps that failed.
        Array.Copy(gupdchk, GetSessUpdChk, 9)        '元のセッション情報を保持

        Try
            db1.Connect("kokuho", "kokuho", "kokuho", -1)
            ' Everything after BeginTransaction is undone by RollbackTransaction in the Catch, so
            ' a failure in Data_Set also reverts Data_Update.
            db1.BeginTransaction()
            '非同期処理チェック
            Data_Update(db1)

            Dim inskouSQL As ClsKousin = New ClsKousin(db1) With {
                    .gﾈﾝﾄﾞ = gﾈﾝﾄﾞ,
                    .gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                    .gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                }
            ' ClsKousin is built on the same open db1 and the current year, prefecture and
            ' insurer, and runs before the commit.
            inskouSQL.基021F4更(0)
            Data_Set(db1)
            ' Commit comes only after every step. Clearing 戻るボタン.OnClientClick right after it
            ' marks the entry as registered, which 戻るボタン_Click checks to choose its path and log
            ' text.
            db1.CommitTransaction()
            戻るボタン.OnClientClick = ""

            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch msgerr As Exception
            ' Restores the pre-attempt tokens, then blanks slot 0 and stores the array in
            ' Session("UpdChk"), so later requests see the restored values with an empty new
            ' token.
            Array.Copy(GetSessUpdChk, gupdchk, 9)

            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk

            ' Rolled back after the token restore; the connection itself is closed in Finally
            ' whether or not an error occurred.
            db1.RollbackTransaction()

            Dim IPaddress As String = HttpContext.Current.Request.UserHostAddress
            Dim Browser As String = Request.Browser.Browser & Request.Browser.Version
            ' Logs the client IP, browser name and version, user id, screen id, method name and
            ' the exception's source and message through cm.ErrorLogMessageFormat.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, IPaddress, Browser, guserid, "基021F4画", W_Method_Name, msgerr.Source, msgerr.Message))

            ' Shows the exception message titled with the method name; there is no redirect, so
            ' the user stays on the page.
            JMsgBox(W_Method_Name, msgerr.Message)
        Finally
            db1.Disconnect()
        End Try
    End Sub

    Protected Sub 仕様ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 仕様ボタン.Click
        ' Opens the specification PDF whose name carries the four-digit year of gﾈﾝﾄﾞ, as in
        ' PDF/K020104F_YYYY.pdf, in a window titled 計算式表示.
        Window_Open("PDF/K020104F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub

    Protected Sub 戻るボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 戻るボタン.Click

        ' With pm.gLock = 1 the page redirects at once. Response.Redirect(url) ends the response,
        ' so neither 基S画 nor CyouLog_Put runs; gmenu, when set, overrides the default menu page.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If

        End If
        ' An empty OnClientClick, as 登録ボタン_Click leaves it after a commit, selects the branch that
        ' calls ClsKan.基S画 and logs a normal completion. Any other value logs the exit with the
        ' キャンセル suffix.
        If 戻るボタン.OnClientClick = "" Then
            Dim cn As ClsKan = New ClsKan()
            cn.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                      gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text,
            "保険基盤", "入力処理（様式２－１号附表（その４））", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text,
            "保険基盤", "入力処理（様式２－１号附表（その４））（キャンセル）", "")
        End If
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    ''' <summary>
    ''' Registers a startup script that opens pName in a scrollable, resizable 900x750 window at the
    ''' top-left corner, with pTitle as the window name.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim Key As Integer
        Dim Obj As Random = New Random()
        ' The script key gets a random suffix from 0 to 99998, zero-padded to five digits, so
        ' several calls in one request usually register separately; RegisterStartupScript ignores
        ' a repeated type and key.
        Key = Obj.Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & Key.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    ''' <summary>
    ''' Shows a browser alert with pMsg1 and pMsg2 on two lines.
    ''' </summary>
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        pMsg2 = pMsg2.Replace(ControlChars.Cr, "").Replace(ControlChars.Lf, "").Replace("'", "").Replace(ControlChars.Quote, "")
        ' With the fixed key Mess1, only the first JMsgBox call in a request is registered, and
        ' later calls are ignored. CR, LF and quote characters are stripped from pMsg2 beforehand
        ' so the text cannot end the JavaScript string early.
        ClientScript.RegisterClientScriptBlock(Page.GetType, "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub
End Class
