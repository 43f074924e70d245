' Builds and runs the saves for one data-entry page across three tables, 様式21HF1N, 様式21HF12N and
' 様式21HF13N. Each row is picked by year, prefecture number and insurer number, and each table gets
' its own UPDATE built from the page's text boxes. Every UPDATE also has a check value, UPDCHK: it
' writes gupdchk(0) and matches only rows whose stored UPDCHK still equals gupdchk(1), (2) or (3).
' The registration handler validates the page, copies gupdchk and then, in one transaction, calls
' Data_Update, ClsKousin.基021F1続更 and Data_Set. On failure it rolls back, restores gupdchk, logs
' the error and shows an alert. The back handler writes an operation log and then redirects; which
' log it writes depends on whether a save succeeded.
Imports Microsoft.Reporting.WebForms
Partial Public Class 基021F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns the UPDATE text for 様式21HF1N. Each numeric box goes through Decimal.Parse, which
    ''' throws on empty or non-numeric text, so the page must hold valid numbers before this is
    ''' called. Decimal.Parse accepts group separators, so " 1,000 " is written unquoted as 1000.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim sOut As String

        sOut = "UPDATE 様式21HF1N SET "

        sOut = sOut & " H01301 =  " & Decimal.Parse(H01301.Text).ToString
        sOut = sOut & ",H01401 =  " & Decimal.Parse(H01401.Text).ToString
        sOut = sOut & ",H01501 =  " & Decimal.Parse(H01501.Text).ToString
        sOut = sOut & ",H01601 =  " & Decimal.Parse(H01601.Text).ToString
        sOut = sOut & ",H01101 =  " & Decimal.Parse(H01101.Text).ToString
        sOut = sOut & ",H01201 =  " & Decimal.Parse(H01201.Text).ToString
        sOut = sOut & ",H01701 =  " & Decimal.Parse(H01701.Text).ToString
        sOut = sOut & ",H01801 =  " & Decimal.Parse(H01801.Text).ToString
        sOut = sOut & ",H01901 =  " & Decimal.Parse(H01901.Text).ToString
        sOut = sOut & ",H02001 =  " & Decimal.Parse(H02001.Text).ToString
        sOut = sOut & ",H02201 =  " & Decimal.Parse(H02201.Text).ToString
        ' Text columns are passed through cm.SanitizeSQL and then wrapped in single quotes.
        ' Numeric columns are written unquoted.
        sOut = sOut & ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        sOut = sOut & ",H04101 =  " & Decimal.Parse(H04101.Text).ToString
        sOut = sOut & ",H01302 =  " & Decimal.Parse(H01302.Text).ToString
        sOut = sOut & ",H01402 =  " & Decimal.Parse(H01402.Text).ToString
        sOut = sOut & ",H01502 =  " & Decimal.Parse(H01502.Text).ToString
        sOut = sOut & ",H01602 =  " & Decimal.Parse(H01602.Text).ToString
        sOut = sOut & ",H01102 =  " & Decimal.Parse(H01102.Text).ToString
        sOut = sOut & ",H01202 =  " & Decimal.Parse(H01202.Text).ToString
        sOut = sOut & ",H01702 =  " & Decimal.Parse(H01702.Text).ToString
        sOut = sOut & ",H01802 =  " & Decimal.Parse(H01802.Text).ToString
        sOut = sOut & ",H01902 =  " & Decimal.Parse(H01902.Text).ToString
        sOut = sOut & ",H02002 =  " & Decimal.Parse(H02002.Text).ToString
        sOut = sOut & ",H02202 =  " & Decimal.Parse(H02202.Text).ToString
        sOut = sOut & ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        sOut = sOut & ",H04102 =  " & Decimal.Parse(H04102.Text).ToString
        sOut = sOut & ",H01303 =  " & Decimal.Parse(H01303.Text).ToString
        sOut = sOut & ",H01403 =  " & Decimal.Parse(H01403.Text).ToString
        sOut = sOut & ",H01503 =  " & Decimal.Parse(H01503.Text).ToString
        sOut = sOut & ",H01603 =  " & Decimal.Parse(H01603.Text).ToString
        sOut = sOut & ",H01103 =  " & Decimal.Parse(H01103.Text).ToString
        sOut = sOut & ",H01203 =  " & Decimal.Parse(H01203.Text).ToString
        sOut = sOut & ",H01703 =  " & Decimal.Parse(H01703.Text).ToString
        sOut = sOut & ",H01803 =  " & Decimal.Parse(H01803.Text).ToString
        sOut = sOut & ",H01903 =  " & Decimal.Parse(H01903.Text).ToString
        sOut = sOut & ",H02003 =  " & Decimal.Parse(H02003.Text).ToString
        sOut = sOut & ",H02203 =  " & Decimal.Parse(H02203.Text).ToString
        sOut = sOut & ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        sOut = sOut & ",H04103 =  " & Decimal.Parse(H04103.Text).ToString
        sOut = sOut & ",H01304 =  " & Decimal.Parse(H01304.Text).ToString
        sOut = sOut & ",H01404 =  " & Decimal.Parse(H01404.Text).ToString
        sOut = sOut & ",H01504 =  " & Decimal.Parse(H01504.Text).ToString
        sOut = sOut & ",H01604 =  " & Decimal.Parse(H01604.Text).ToString
        sOut = sOut & ",H01104 =  " & Decimal.Parse(H01104.Text).ToString
        sOut = sOut & ",H01204 =  " & Decimal.Parse(H01204.Text).ToString
        sOut = sOut & ",H01704 =  " & Decimal.Parse(H01704.Text).ToString
        sOut = sOut & ",H01804 =  " & Decimal.Parse(H01804.Text).ToString
        sOut = sOut & ",H01904 =  " & Decimal.Parse(H01904.Text).ToString
        sOut = sOut & ",H02004 =  " & Decimal.Parse(H02004.Text).ToString
        sOut = sOut & ",H02204 =  " & Decimal.Parse(H02204.Text).ToString
        sOut = sOut & ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        sOut = sOut & ",H04104 =  " & Decimal.Parse(H04104.Text).ToString
        sOut = sOut & ",H013I =  " & Decimal.Parse(H013I.Text).ToString
        sOut = sOut & ",H014I =  " & Decimal.Parse(H014I.Text).ToString
        sOut = sOut & ",H015I =  " & Decimal.Parse(H015I.Text).ToString
        sOut = sOut & ",H016I =  " & Decimal.Parse(H016I.Text).ToString
        sOut = sOut & ",H011I =  " & Decimal.Parse(H011I.Text).ToString
        sOut = sOut & ",H012I =  " & Decimal.Parse(H012I.Text).ToString
        sOut = sOut & ",H017I =  " & Decimal.Parse(H017I.Text).ToString
        sOut = sOut & ",H018I =  " & Decimal.Parse(H018I.Text).ToString
        sOut = sOut & ",H019I =  " & Decimal.Parse(H019I.Text).ToString
        sOut = sOut & ",H020I =  " & Decimal.Parse(H020I.Text).ToString
        sOut = sOut & ",H022I =  " & Decimal.Parse(H022I.Text).ToString
        ' The SET list writes 都道府県番号 and 保険者番号 from the TCD and HCD boxes, while the WHERE clause
        ' below picks the row by the page-wide values. The key columns can therefore be rewritten
        ' from the form.
        sOut = sOut & ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        sOut = sOut & ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        sOut = sOut & ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' UPDCHK gets the new value gupdchk(0). The WHERE clause requires the stored UPDCHK to
        ' equal gupdchk(1), so the statement changes no row once that stored value has changed.
        sOut = sOut & ",UPDCHK = '" & gupdchk(0) & "'"
        sOut = sOut & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'"
        sOut = sOut & "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        sOut = sOut & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The statement text ends with a semicolon.
        sOut = sOut & " AND UPDCHK = '" & gupdchk(1) & "';"

        Return sOut
    End Function
    ''' <summary>
    ''' Same pattern as the first builder, for 様式21HF12N. This one has only numeric columns, and its
    ''' UPDCHK guard compares against gupdchk(2).
    ''' </summary>
    Private Function Sql_Update_Set_02() As String
        Dim sOut As String

        sOut = "UPDATE 様式21HF12N SET "

        sOut = sOut & " H02301 =  " & Decimal.Parse(H02301.Text).ToString
        sOut = sOut & ",H02401 =  " & Decimal.Parse(H02401.Text).ToString
        sOut = sOut & ",H02501 =  " & Decimal.Parse(H02501.Text).ToString
        sOut = sOut & ",H02601 =  " & Decimal.Parse(H02601.Text).ToString
        sOut = sOut & ",H05301 =  " & Decimal.Parse(H05301.Text).ToString
        sOut = sOut & ",H05401 =  " & Decimal.Parse(H05401.Text).ToString
        sOut = sOut & ",H05501 =  " & Decimal.Parse(H05501.Text).ToString
        sOut = sOut & ",H05601 =  " & Decimal.Parse(H05601.Text).ToString
        sOut = sOut & ",H06301 =  " & Decimal.Parse(H06301.Text).ToString
        sOut = sOut & ",H06401 =  " & Decimal.Parse(H06401.Text).ToString
        sOut = sOut & ",H06501 =  " & Decimal.Parse(H06501.Text).ToString
        sOut = sOut & ",H06601 =  " & Decimal.Parse(H06601.Text).ToString
        sOut = sOut & ",H05701 =  " & Decimal.Parse(H05701.Text).ToString
        sOut = sOut & ",H05801 =  " & Decimal.Parse(H05801.Text).ToString
        sOut = sOut & ",H05901 =  " & Decimal.Parse(H05901.Text).ToString
        sOut = sOut & ",H06001 =  " & Decimal.Parse(H06001.Text).ToString
        sOut = sOut & ",H02302 =  " & Decimal.Parse(H02302.Text).ToString
        sOut = sOut & ",H02402 =  " & Decimal.Parse(H02402.Text).ToString
        sOut = sOut & ",H02502 =  " & Decimal.Parse(H02502.Text).ToString
        sOut = sOut & ",H02602 =  " & Decimal.Parse(H02602.Text).ToString
        sOut = sOut & ",H05302 =  " & Decimal.Parse(H05302.Text).ToString
        sOut = sOut & ",H05402 =  " & Decimal.Parse(H05402.Text).ToString
        sOut = sOut & ",H05502 =  " & Decimal.Parse(H05502.Text).ToString
        sOut = sOut & ",H05602 =  " & Decimal.Parse(H05602.Text).ToString
        sOut = sOut & ",H06302 =  " & Decimal.Parse(H06302.Text).ToString
        sOut = sOut & ",H06402 =  " & Decimal.Parse(H06402.Text).ToString
        sOut = sOut & ",H06502 =  " & Decimal.Parse(H06502.Text).ToString
        sOut = sOut & ",H06602 =  " & Decimal.Parse(H06602.Text).ToString
        sOut = sOut & ",H05702 =  " & Decimal.Parse(H05702.Text).ToString
        sOut = sOut & ",H05802 =  " & Decimal.Parse(H05802.Text).ToString
        sOut = sOut & ",H05902 =  " & Decimal.Parse(H05902.Text).ToString
        sOut = sOut & ",H06002 =  " & Decimal.Parse(H06002.Text).ToString
        sOut = sOut & ",H02303 =  " & Decimal.Parse(H02303.Text).ToString
        sOut = sOut & ",H02403 =  " & Decimal.Parse(H02403.Text).ToString
        sOut = sOut & ",H02503 =  " & Decimal.Parse(H02503.Text).ToString
        sOut = sOut & ",H02603 =  " & Decimal.Parse(H02603.Text).ToString
        sOut = sOut & ",H05303 =  " & Decimal.Parse(H05303.Text).ToString
        sOut = sOut & ",H05403 =  " & Decimal.Parse(H05403.Text).ToString
        sOut = sOut & ",H05503 =  " & Decimal.Parse(H05503.Text).ToString
        sOut = sOut & ",H05603 =  " & Decimal.Parse(H05603.Text).ToString
        sOut = sOut & ",H06303 =  " & Decimal.Parse(H06303.Text).ToString
        sOut = sOut & ",H06403 =  " & Decimal.Parse(H06403.Text).ToString
        sOut = sOut & ",H06503 =  " & Decimal.Parse(H06503.Text).ToString
        sOut = sOut & ",H06603 =  " & Decimal.Parse(H06603.Text).ToString
        sOut = sOut & ",H05703 =  " & Decimal.Parse(H05703.Text).ToString
        sOut = sOut & ",H05803 =  " & Decimal.Parse(H05803.Text).ToString
        sOut = sOut & ",H05903 =  " & Decimal.Parse(H05903.Text).ToString
        sOut = sOut & ",H06003 =  " & Decimal.Parse(H06003.Text).ToString
        sOut = sOut & ",H02304 =  " & Decimal.Parse(H02304.Text).ToString
        sOut = sOut & ",H02404 =  " & Decimal.Parse(H02404.Text).ToString
        sOut = sOut & ",H02504 =  " & Decimal.Parse(H02504.Text).ToString
        sOut = sOut & ",H02604 =  " & Decimal.Parse(H02604.Text).ToString
        sOut = sOut & ",H05304 =  " & Decimal.Parse(H05304.Text).ToString
        sOut = sOut & ",H05404 =  " & Decimal.Parse(H05404.Text).ToString
        sOut = sOut & ",H05504 =  " & Decimal.Parse(H05504.Text).ToString
        sOut = sOut & ",H05604 =  " & Decimal.Parse(H05604.Text).ToString
        sOut = sOut & ",H06304 =  " & Decimal.Parse(H06304.Text).ToString
        sOut = sOut & ",H06404 =  " & Decimal.Parse(H06404.Text).ToString
        sOut = sOut & ",H06504 =  " & Decimal.Parse(H06504.Text).ToString
        sOut = sOut & ",H06604 =  " & Decimal.Parse(H06604.Text).ToString
        sOut = sOut & ",H05704 =  " & Decimal.Parse(H05704.Text).ToString
        sOut = sOut & ",H05804 =  " & Decimal.Parse(H05804.Text).ToString
        sOut = sOut & ",H05904 =  " & Decimal.Parse(H05904.Text).ToString
        sOut = sOut & ",H06004 =  " & Decimal.Parse(H06004.Text).ToString
        sOut = sOut & ",H024I =  " & Decimal.Parse(H024I.Text).ToString
        sOut = sOut & ",H025I =  " & Decimal.Parse(H025I.Text).ToString
        sOut = sOut & ",H023I =  " & Decimal.Parse(H023I.Text).ToString
        sOut = sOut & ",H026I =  " & Decimal.Parse(H026I.Text).ToString
        sOut = sOut & ",H053I =  " & Decimal.Parse(H053I.Text).ToString
        sOut = sOut & ",H054I =  " & Decimal.Parse(H054I.Text).ToString
        sOut = sOut & ",H055I =  " & Decimal.Parse(H055I.Text).ToString
        sOut = sOut & ",H056I =  " & Decimal.Parse(H056I.Text).ToString
        sOut = sOut & ",H057I =  " & Decimal.Parse(H057I.Text).ToString
        sOut = sOut & ",H058I =  " & Decimal.Parse(H058I.Text).ToString
        sOut = sOut & ",H059I =  " & Decimal.Parse(H059I.Text).ToString
        sOut = sOut & ",H060I =  " & Decimal.Parse(H060I.Text).ToString
        sOut = sOut & ",H063I =  " & Decimal.Parse(H063I.Text).ToString
        sOut = sOut & ",H064I =  " & Decimal.Parse(H064I.Text).ToString
        sOut = sOut & ",H065I =  " & Decimal.Parse(H065I.Text).ToString
        sOut = sOut & ",H066I =  " & Decimal.Parse(H066I.Text).ToString
        ' The new check value is the same gupdchk(0) that the other two builders write.
        sOut = sOut & ",UPDCHK = '" & gupdchk(0) & "'"
        sOut = sOut & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'"
        sOut = sOut & "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        sOut = sOut & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' This table is guarded by its own slot in the array, index 2.
        sOut = sOut & " AND UPDCHK = '" & gupdchk(2) & "';"

        Return sOut
    End Function
    ''' <summary>
    ''' Same pattern for 様式21HF13N, with 40 numeric columns and its UPDCHK guard compared against
    ''' gupdchk(3).
    ''' </summary>
    Private Function Sql_Update_Set_03() As String
        Dim sOut As String

        sOut = "UPDATE 様式21HF13N SET "

        sOut = sOut & " H09301 =  " & Decimal.Parse(H09301.Text).ToString
        sOut = sOut & ",H09401 =  " & Decimal.Parse(H09401.Text).ToString
        sOut = sOut & ",H09501 =  " & Decimal.Parse(H09501.Text).ToString
        sOut = sOut & ",H09601 =  " & Decimal.Parse(H09601.Text).ToString
        sOut = sOut & ",H11301 =  " & Decimal.Parse(H11301.Text).ToString
        sOut = sOut & ",H11401 =  " & Decimal.Parse(H11401.Text).ToString
        sOut = sOut & ",H11501 =  " & Decimal.Parse(H11501.Text).ToString
        sOut = sOut & ",H11601 =  " & Decimal.Parse(H11601.Text).ToString
        sOut = sOut & ",H09302 =  " & Decimal.Parse(H09302.Text).ToString
        sOut = sOut & ",H09402 =  " & Decimal.Parse(H09402.Text).ToString
        sOut = sOut & ",H09502 =  " & Decimal.Parse(H09502.Text).ToString
        sOut = sOut & ",H09602 =  " & Decimal.Parse(H09602.Text).ToString
        sOut = sOut & ",H11302 =  " & Decimal.Parse(H11302.Text).ToString
        sOut = sOut & ",H11402 =  " & Decimal.Parse(H11402.Text).ToString
        sOut = sOut & ",H11502 =  " & Decimal.Parse(H11502.Text).ToString
        sOut = sOut & ",H11602 =  " & Decimal.Parse(H11602.Text).ToString
        sOut = sOut & ",H09303 =  " & Decimal.Parse(H09303.Text).ToString
        sOut = sOut & ",H09403 =  " & Decimal.Parse(H09403.Text).ToString
        sOut = sOut & ",H09503 =  " & Decimal.Parse(H09503.Text).ToString
        sOut = sOut & ",H09603 =  " & Decimal.Parse(H09603.Text).ToString
        sOut = sOut & ",H11303 =  " & Decimal.Parse(H11303.Text).ToString
        sOut = sOut & ",H11403 =  " & Decimal.Parse(H11403.Text).ToString
        sOut = sOut & ",H11503 =  " & Decimal.Parse(H11503.Text).ToString
        sOut = sOut & ",H11603 =  " & Decimal.Parse(H11603.Text).ToString
        sOut = sOut & ",H09304 =  " & Decimal.Parse(H09304.Text).ToString
        sOut = sOut & ",H09404 =  " & Decimal.Parse(H09404.Text).ToString
        sOut = sOut & ",H09504 =  " & Decimal.Parse(H09504.Text).ToString
        sOut = sOut & ",H09604 =  " & Decimal.Parse(H09604.Text).ToString
        sOut = sOut & ",H11304 =  " & Decimal.Parse(H11304.Text).ToString
        sOut = sOut & ",H11404 =  " & Decimal.Parse(H11404.Text).ToString
        sOut = sOut & ",H11504 =  " & Decimal.Parse(H11504.Text).ToString
        sOut = sOut & ",H11604 =  " & Decimal.Parse(H11604.Text).ToString
        sOut = sOut & ",H093I =  " & Decimal.Parse(H093I.Text).ToString
        sOut = sOut & ",H094I =  " & Decimal.Parse(H094I.Text).ToString
        sOut = sOut & ",H095I =  " & Decimal.Parse(H095I.Text).ToString
        sOut = sOut & ",H096I =  " & Decimal.Parse(H096I.Text).ToString
        sOut = sOut & ",H113I =  " & Decimal.Parse(H113I.Text).ToString
        sOut = sOut & ",H114I =  " & Decimal.Parse(H114I.Text).ToString
        sOut = sOut & ",H115I =  " & Decimal.Parse(H115I.Text).ToString
        sOut = sOut & ",H116I =  " & Decimal.Parse(H116I.Text).ToString
        sOut = sOut & ",UPDCHK = '" & gupdchk(0) & "'"
        sOut = sOut & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'"
        sOut = sOut & "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        sOut = sOut & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        sOut = sOut & " AND UPDCHK = '" & gupdchk(3) & "';"

        Return sOut
    End Function
    ''' <summary>
    ''' Runs Data_Check only. Nothing is connected to or written here.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        Data_Check()
    End Sub

    ''' <summary>
    ''' Saves the page in one transaction. Data_Update, ClsKousin.基021F1続更(0) and Data_Set all run
    ''' on the same connection cn, between BeginTransaction and CommitTransaction, so a throw from
    ''' any of them leads to RollbackTransaction.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        Dim cn As New OdbcDbIf
        ' An upper bound of 8 gives nine elements, matching the copy count of 9. gupdchk needs at
        ' least nine elements, or Array.Copy throws.
        Dim sGUpdChk(8) As String
        Dim sFUNCTION_NAME As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        ' A failed Gamen_Check returns before the Try block, so no connection is opened and the
        ' Finally block does not run.
        If (Gamen_Check() = False) Then Exit Sub

        ' Snapshot of the check values taken before the attempt, so the catch block can put them
        ' back as they were.
        Array.Copy(gupdchk, sGUpdChk, 9)
        Try
            cn.Connect("kokuho", "kokuho", "kokuho", -1)
            cn.BeginTransaction()
            Data_Update(cn)
            ' ClsKousin gets the same open connection plus the year, prefecture and insurer keys
            ' through its properties before 基021F1続更 is called.
            Dim ck As New ClsKousin(cn) With {
                .gﾈﾝﾄﾞ = gﾈﾝﾄﾞ,
                .gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                .gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ}
            ck.基021F1続更(0)

            ' Data_Set runs after the updates and before the commit, still inside the transaction.
            Data_Set(cn)
            cn.CommitTransaction()
            戻るボタン.OnClientClick = ""
            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()
        Catch ex As Exception
            ' Restores all nine check values from the snapshot, then empties element 0, the value
            ' the UPDATE builders write as the new UPDCHK. The result is stored in
            ' Session("UpdChk").
            Array.Copy(sGUpdChk, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            ' Rollback happens after the session state is reset and before the error is logged.
            cn.RollbackTransaction()

            ' The log line holds the client address, browser name plus version, user id, page
            ' name, method name, and the exception's source and message, formatted by
            ' cm.ErrorLogMessageFormat.
            Dim sUsrHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim sUsrHostBrowser As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, {sUsrHostAddress, sUsrHostBrowser, guserid, "基021F1続画", sFUNCTION_NAME, ex.Source, ex.Message}))
            ' The exception message is shown through JMsgBox, which strips line breaks and quotes
            ' from it first.
            JMsgBox(sFUNCTION_NAME, ex.Message)
        Finally
            ' Runs on both the success and failure paths, so the connection opened at the start of
            ' the Try block is always released.
            cn.Disconnect()
        End Try

    End Sub

    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' Opens a PDF whose name holds the four-digit year of gﾈﾝﾄﾞ, for example
        ' PDF/K020101FN_2024.pdf for a 2024 year. The window is named 計算式表示.
        Window_Open("PDF/K020101FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub

    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        ' When pm.gLock is 1 the user is redirected at once. Response.Redirect(url) ends the
        ' response by default, so none of the logging below runs on this path.
        If (pm.gLock = 1) Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If
        ' An empty OnClientClick means the registration handler completed a save. In that case
        ' cKan.基S画 is called with the page keys and the normal log entry is written; otherwise a
        ' cancellation entry is logged.
        If (戻るボタン.OnClientClick = "") Then
            Dim cKan As New ClsKan
            cKan.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－１号附表（その１）続き）", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－１号附表（その１）続き）（キャンセル）", "")
        End If
        ' With no stored menu address, the default menu page is used; otherwise control returns to
        ' gmenu.
        If (gmenu = "") Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 印刷画面を別ウインドウで表示
    ''' </summary>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        ' Random.Next(99999) yields 0 to 99998, formatted to five digits; for example 42 gives the
        ' key Key00042. Distinct keys let several windows be opened in one response, because
        ' ClientScriptManager skips a second script registered under the same type and key.
        Dim Ran As New Random
        Dim Key As Integer = Ran.Next(99999)

        ' pName is the URL and pTitle the window name passed to window.open. The 900 by 750 window
        ' has scrollbars, is resizable and sits at the top-left corner.
        ClientScript.RegisterStartupScript(Me.GetType, "Key" & Key.ToString("00000"),
                                           "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub
    ''' <summary>
    ''' Shows a browser alert with pMsg1 on the first line and pMsg2 on the second. The fixed key
    ''' Mess1 means only the first call in a response is registered; later calls in the same
    ''' response are skipped.
    ''' </summary>
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        ' CR, LF, single and double quotes are removed from pMsg2 so it fits inside the
        ' single-quoted script string; for example "can't save" becomes "cant save". pMsg1 is
        ' inserted as given.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The \n stays inside the JavaScript string, so the alert breaks the line between the
        ' title and the message.
        ClientScript.RegisterClientScriptBlock(Me.GetType, "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub
End Class
