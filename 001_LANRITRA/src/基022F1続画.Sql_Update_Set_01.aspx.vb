' Writes the second part of an input screen to three tables, 様式22HF1N, 様式22HF12N and 様式22HF13N,
' where each row is picked by the page's 年度, 都道府県番号 and 保険者番号 fields. Three builder functions turn
' the text boxes into UPDATE statements that also swap the UPDCHK marker: each one writes
' gupdchk(0) and matches a row only if it still holds gupdchk(1), (2) or (3). The register button
' runs Data_Update, ClsKousin and Data_Set in one ODBC transaction, and on failure it rolls back
' and restores gupdchk. Clearing 戻るボタン.OnClientClick after a commit is what later tells the back
' button which log entry to write. Messages and pop-ups reach the browser as script blocks
' registered on the page.
Partial Public Class 基022F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds and returns the UPDATE text for 様式22HF1N but does not run it. Each numeric box goes
    ''' through Decimal.Parse and back to a string, so blank or non-numeric text throws
    ''' FormatException to the caller before any SQL is produced.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim Sql As String

        Sql = "UPDATE 様式22HF1N SET "
        ' Round-tripping through Decimal normalises the text. Under a culture that uses comma as
        ' its group separator, "1,200" in H01301 becomes " H01301 =  1200".
        Sql = Sql & " H01301 =  " & (Decimal.Parse(H01301.Text)).ToString
        Sql = Sql & ",H01401 =  " & (Decimal.Parse(H01401.Text)).ToString
        Sql = Sql & ",H01501 =  " & (Decimal.Parse(H01501.Text)).ToString
        Sql = Sql & ",H01601 =  " & (Decimal.Parse(H01601.Text)).ToString
        Sql = Sql & ",H01101 =  " & (Decimal.Parse(H01101.Text)).ToString
        Sql = Sql & ",H01201 =  " & (Decimal.Parse(H01201.Text)).ToString
        Sql = Sql & ",H01701 =  " & (Decimal.Parse(H01701.Text)).ToString
        Sql = Sql & ",H01801 =  " & (Decimal.Parse(H01801.Text)).ToString
        Sql = Sql & ",H01901 =  " & (Decimal.Parse(H01901.Text)).ToString
        Sql = Sql & ",H02001 =  " & (Decimal.Parse(H02001.Text)).ToString
        Sql = Sql & ",H02201 =  " & (Decimal.Parse(H02201.Text)).ToString
        ' The H010xx columns are the only text values in this table. They pass through
        ' cm.SanitizeSQL and are wrapped in single quotes instead of being parsed as numbers.
        Sql = Sql & ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        Sql = Sql & ",H04101 =  " & (Decimal.Parse(H04101.Text)).ToString
        Sql = Sql & ",H01302 =  " & (Decimal.Parse(H01302.Text)).ToString
        Sql = Sql & ",H01402 =  " & (Decimal.Parse(H01402.Text)).ToString
        Sql = Sql & ",H01502 =  " & (Decimal.Parse(H01502.Text)).ToString
        Sql = Sql & ",H01602 =  " & (Decimal.Parse(H01602.Text)).ToString
        Sql = Sql & ",H01102 =  " & (Decimal.Parse(H01102.Text)).ToString
        Sql = Sql & ",H01202 =  " & (Decimal.Parse(H01202.Text)).ToString
        Sql = Sql & ",H01702 =  " & (Decimal.Parse(H01702.Text)).ToString
        Sql = Sql & ",H01802 =  " & (Decimal.Parse(H01802.Text)).ToString
        Sql = Sql & ",H01902 =  " & (Decimal.Parse(H01902.Text)).ToString
        Sql = Sql & ",H02002 =  " & (Decimal.Parse(H02002.Text)).ToString
        Sql = Sql & ",H02202 =  " & (Decimal.Parse(H02202.Text)).ToString
        Sql = Sql & ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        Sql = Sql & ",H04102 =  " & (Decimal.Parse(H04102.Text)).ToString
        Sql = Sql & ",H01303 =  " & (Decimal.Parse(H01303.Text)).ToString
        Sql = Sql & ",H01403 =  " & (Decimal.Parse(H01403.Text)).ToString
        Sql = Sql & ",H01503 =  " & (Decimal.Parse(H01503.Text)).ToString
        Sql = Sql & ",H01603 =  " & (Decimal.Parse(H01603.Text)).ToString
        Sql = Sql & ",H01103 =  " & (Decimal.Parse(H01103.Text)).ToString
        Sql = Sql & ",H01203 =  " & (Decimal.Parse(H01203.Text)).ToString
        Sql = Sql & ",H01703 =  " & (Decimal.Parse(H01703.Text)).ToString
        Sql = Sql & ",H01803 =  " & (Decimal.Parse(H01803.Text)).ToString
        Sql = Sql & ",H01903 =  " & (Decimal.Parse(H01903.Text)).ToString
        Sql = Sql & ",H02003 =  " & (Decimal.Parse(H02003.Text)).ToString
        Sql = Sql & ",H02203 =  " & (Decimal.Parse(H02203.Text)).ToString
        Sql = Sql & ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        Sql = Sql & ",H04103 =  " & (Decimal.Parse(H04103.Text)).ToString
        Sql = Sql & ",H01304 =  " & (Decimal.Parse(H01304.Text)).ToString
        Sql = Sql & ",H01404 =  " & (Decimal.Parse(H01404.Text)).ToString
        Sql = Sql & ",H01504 =  " & (Decimal.Parse(H01504.Text)).ToString
        Sql = Sql & ",H01604 =  " & (Decimal.Parse(H01604.Text)).ToString
        Sql = Sql & ",H01104 =  " & (Decimal.Parse(H01104.Text)).ToString
        Sql = Sql & ",H01204 =  " & (Decimal.Parse(H01204.Text)).ToString
        Sql = Sql & ",H01704 =  " & (Decimal.Parse(H01704.Text)).ToString
        Sql = Sql & ",H01804 =  " & (Decimal.Parse(H01804.Text)).ToString
        Sql = Sql & ",H01904 =  " & (Decimal.Parse(H01904.Text)).ToString
        Sql = Sql & ",H02004 =  " & (Decimal.Parse(H02004.Text)).ToString
        Sql = Sql & ",H02204 =  " & (Decimal.Parse(H02204.Text)).ToString
        Sql = Sql & ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        Sql = Sql & ",H04104 =  " & (Decimal.Parse(H04104.Text)).ToString
        Sql = Sql & ",H013I =  " & (Decimal.Parse(H013I.Text)).ToString
        Sql = Sql & ",H014I =  " & (Decimal.Parse(H014I.Text)).ToString
        Sql = Sql & ",H015I =  " & (Decimal.Parse(H015I.Text)).ToString
        Sql = Sql & ",H016I =  " & (Decimal.Parse(H016I.Text)).ToString
        Sql = Sql & ",H011I =  " & (Decimal.Parse(H011I.Text)).ToString
        Sql = Sql & ",H012I =  " & (Decimal.Parse(H012I.Text)).ToString
        Sql = Sql & ",H017I =  " & (Decimal.Parse(H017I.Text)).ToString
        Sql = Sql & ",H018I =  " & (Decimal.Parse(H018I.Text)).ToString
        Sql = Sql & ",H019I =  " & (Decimal.Parse(H019I.Text)).ToString
        Sql = Sql & ",H020I =  " & (Decimal.Parse(H020I.Text)).ToString
        Sql = Sql & ",H022I =  " & (Decimal.Parse(H022I.Text)).ToString
        ' The SET list writes 都道府県番号 and 保険者番号 from TCD and HCD, but the WHERE clause below
        ' matches on the g fields. The row is found by the values held before the edit and then
        ' gets the values typed now.
        Sql = Sql & ",都道府県番号 =  " & (Decimal.Parse(TCD.Text)).ToString
        Sql = Sql & ",保険者番号 =  " & (Decimal.Parse(HCD.Text)).ToString
        Sql = Sql & ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' New UPDCHK value. All three builders write the same gupdchk(0), so after a commit the
        ' three tables share one marker.
        Sql = Sql & ",UPDCHK = '" + gupdchk(0) + "'"
        ' 年度 is compared as a quoted literal built from gﾈﾝﾄﾞ's default string form, while the two
        ' numbers are compared unquoted.
        Sql = Sql & "  where 年度 =  '" & (gﾈﾝﾄﾞ) & "'   and   都道府県番号 =  " & (gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString) & "   and   保険者番号 =  " & (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString)
        ' Optimistic check: if UPDCHK in the row no longer equals gupdchk(1), the statement
        ' matches zero rows instead of overwriting another write. The trailing semicolon ends the
        ' statement.
        Sql = Sql & " AND UPDCHK = '" + gupdchk(1) + "';"

        ' Assigning to the function name sets the return value.
        Sql_Update_Set_01 = Sql

    End Function

    ''' <summary>
    ''' Same pattern for 様式22HF12N. Every column here is numeric, so any blank box fails in
    ''' Decimal.Parse, and the expected marker is gupdchk(2).
    ''' </summary>
    Private Function Sql_Update_Set_02() As String
        Dim Sql As String

        Sql = "UPDATE 様式22HF12N SET "
        Sql = Sql & " H02301 =  " & (Decimal.Parse(H02301.Text)).ToString
        Sql = Sql & ",H02401 =  " & (Decimal.Parse(H02401.Text)).ToString
        Sql = Sql & ",H02501 =  " & (Decimal.Parse(H02501.Text)).ToString
        Sql = Sql & ",H02601 =  " & (Decimal.Parse(H02601.Text)).ToString
        Sql = Sql & ",H05301 =  " & (Decimal.Parse(H05301.Text)).ToString
        Sql = Sql & ",H05401 =  " & (Decimal.Parse(H05401.Text)).ToString
        Sql = Sql & ",H05501 =  " & (Decimal.Parse(H05501.Text)).ToString
        Sql = Sql & ",H05601 =  " & (Decimal.Parse(H05601.Text)).ToString
        Sql = Sql & ",H06301 =  " & (Decimal.Parse(H06301.Text)).ToString
        Sql = Sql & ",H06401 =  " & (Decimal.Parse(H06401.Text)).ToString
        Sql = Sql & ",H06501 =  " & (Decimal.Parse(H06501.Text)).ToString
        Sql = Sql & ",H06601 =  " & (Decimal.Parse(H06601.Text)).ToString
        Sql = Sql & ",H05701 =  " & (Decimal.Parse(H05701.Text)).ToString
        Sql = Sql & ",H05801 =  " & (Decimal.Parse(H05801.Text)).ToString
        Sql = Sql & ",H05901 =  " & (Decimal.Parse(H05901.Text)).ToString
        Sql = Sql & ",H06001 =  " & (Decimal.Parse(H06001.Text)).ToString
        Sql = Sql & ",H02302 =  " & (Decimal.Parse(H02302.Text)).ToString
        Sql = Sql & ",H02402 =  " & (Decimal.Parse(H02402.Text)).ToString
        Sql = Sql & ",H02502 =  " & (Decimal.Parse(H02502.Text)).ToString
        Sql = Sql & ",H02602 =  " & (Decimal.Parse(H02602.Text)).ToString
        Sql = Sql & ",H05302 =  " & (Decimal.Parse(H05302.Text)).ToString
        Sql = Sql & ",H05402 =  " & (Decimal.Parse(H05402.Text)).ToString
        Sql = Sql & ",H05502 =  " & (Decimal.Parse(H05502.Text)).ToString
        Sql = Sql & ",H05602 =  " & (Decimal.Parse(H05602.Text)).ToString
        Sql = Sql & ",H06302 =  " & (Decimal.Parse(H06302.Text)).ToString
        Sql = Sql & ",H06402 =  " & (Decimal.Parse(H06402.Text)).ToString
        Sql = Sql & ",H06502 =  " & (Decimal.Parse(H06502.Text)).ToString
        Sql = Sql & ",H06602 =  " & (Decimal.Parse(H06602.Text)).ToString
        Sql = Sql & ",H05702 =  " & (Decimal.Parse(H05702.Text)).ToString
        Sql = Sql & ",H05802 =  " & (Decimal.Parse(H05802.Text)).ToString
        Sql = Sql & ",H05902 =  " & (Decimal.Parse(H05902.Text)).ToString
        Sql = Sql & ",H06002 =  " & (Decimal.Parse(H06002.Text)).ToString
        Sql = Sql & ",H02303 =  " & (Decimal.Parse(H02303.Text)).ToString
        Sql = Sql & ",H02403 =  " & (Decimal.Parse(H02403.Text)).ToString
        Sql = Sql & ",H02503 =  " & (Decimal.Parse(H02503.Text)).ToString
        Sql = Sql & ",H02603 =  " & (Decimal.Parse(H02603.Text)).ToString
        Sql = Sql & ",H05303 =  " & (Decimal.Parse(H05303.Text)).ToString
        Sql = Sql & ",H05403 =  " & (Decimal.Parse(H05403.Text)).ToString
        Sql = Sql & ",H05503 =  " & (Decimal.Parse(H05503.Text)).ToString
        Sql = Sql & ",H05603 =  " & (Decimal.Parse(H05603.Text)).ToString
        Sql = Sql & ",H06303 =  " & (Decimal.Parse(H06303.Text)).ToString
        Sql = Sql & ",H06403 =  " & (Decimal.Parse(H06403.Text)).ToString
        Sql = Sql & ",H06503 =  " & (Decimal.Parse(H06503.Text)).ToString
        Sql = Sql & ",H06603 =  " & (Decimal.Parse(H06603.Text)).ToString
        Sql = Sql & ",H05703 =  " & (Decimal.Parse(H05703.Text)).ToString
        Sql = Sql & ",H05803 =  " & (Decimal.Parse(H05803.Text)).ToString
        Sql = Sql & ",H05903 =  " & (Decimal.Parse(H05903.Text)).ToString
        Sql = Sql & ",H06003 =  " & (Decimal.Parse(H06003.Text)).ToString
        Sql = Sql & ",H02304 =  " & (Decimal.Parse(H02304.Text)).ToString
        Sql = Sql & ",H02404 =  " & (Decimal.Parse(H02404.Text)).ToString
        Sql = Sql & ",H02504 =  " & (Decimal.Parse(H02504.Text)).ToString
        Sql = Sql & ",H02604 =  " & (Decimal.Parse(H02604.Text)).ToString
        Sql = Sql & ",H05304 =  " & (Decimal.Parse(H05304.Text)).ToString
        Sql = Sql & ",H05404 =  " & (Decimal.Parse(H05404.Text)).ToString
        Sql = Sql & ",H05504 =  " & (Decimal.Parse(H05504.Text)).ToString
        Sql = Sql & ",H05604 =  " & (Decimal.Parse(H05604.Text)).ToString
        Sql = Sql & ",H06304 =  " & (Decimal.Parse(H06304.Text)).ToString
        Sql = Sql & ",H06404 =  " & (Decimal.Parse(H06404.Text)).ToString
        Sql = Sql & ",H06504 =  " & (Decimal.Parse(H06504.Text)).ToString
        Sql = Sql & ",H06604 =  " & (Decimal.Parse(H06604.Text)).ToString
        Sql = Sql & ",H05704 =  " & (Decimal.Parse(H05704.Text)).ToString
        Sql = Sql & ",H05804 =  " & (Decimal.Parse(H05804.Text)).ToString
        Sql = Sql & ",H05904 =  " & (Decimal.Parse(H05904.Text)).ToString
        Sql = Sql & ",H06004 =  " & (Decimal.Parse(H06004.Text)).ToString
        ' The I-suffixed columns come after the 01–04 groups; each is parsed the same way as the
        ' rest.
        Sql = Sql & ",H024I =  " & (Decimal.Parse(H024I.Text)).ToString
        Sql = Sql & ",H025I =  " & (Decimal.Parse(H025I.Text)).ToString
        Sql = Sql & ",H023I =  " & (Decimal.Parse(H023I.Text)).ToString
        Sql = Sql & ",H026I =  " & (Decimal.Parse(H026I.Text)).ToString
        Sql = Sql & ",H053I =  " & (Decimal.Parse(H053I.Text)).ToString
        Sql = Sql & ",H054I =  " & (Decimal.Parse(H054I.Text)).ToString
        Sql = Sql & ",H055I =  " & (Decimal.Parse(H055I.Text)).ToString
        Sql = Sql & ",H056I =  " & (Decimal.Parse(H056I.Text)).ToString
        Sql = Sql & ",H057I =  " & (Decimal.Parse(H057I.Text)).ToString
        Sql = Sql & ",H058I =  " & (Decimal.Parse(H058I.Text)).ToString
        Sql = Sql & ",H059I =  " & (Decimal.Parse(H059I.Text)).ToString
        Sql = Sql & ",H060I =  " & (Decimal.Parse(H060I.Text)).ToString
        Sql = Sql & ",H063I =  " & (Decimal.Parse(H063I.Text)).ToString
        Sql = Sql & ",H064I =  " & (Decimal.Parse(H064I.Text)).ToString
        Sql = Sql & ",H065I =  " & (Decimal.Parse(H065I.Text)).ToString
        Sql = Sql & ",H066I =  " & (Decimal.Parse(H066I.Text)).ToString
        Sql = Sql & ",UPDCHK = '" + gupdchk(0) + "'"
        Sql = Sql & "  where 年度 =  '" & (gﾈﾝﾄﾞ) & "'   and   都道府県番号 =  " & (gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString) & "   and   保険者番号 =  " & (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString)
        ' Expected marker for this table; the value written is still gupdchk(0).
        Sql = Sql & " AND UPDCHK = '" + gupdchk(2) + "';"

        Sql_Update_Set_02 = Sql

    End Function

    ''' <summary>
    ''' Same pattern for 様式22HF13N, with 40 numeric columns and gupdchk(3) as the expected marker.
    ''' </summary>
    Private Function Sql_Update_Set_03() As String
        Dim Sql As String

        Sql = "UPDATE 様式22HF13N SET "
        Sql = Sql & " H09301 =  " & (Decimal.Parse(H09301.Text)).ToString
        Sql = Sql & ",H09401 =  " & (Decimal.Parse(H09401.Text)).ToString
        Sql = Sql & ",H09501 =  " & (Decimal.Parse(H09501.Text)).ToString
        Sql = Sql & ",H09601 =  " & (Decimal.Parse(H09601.Text)).ToString
        Sql = Sql & ",H11301 =  " & (Decimal.Parse(H11301.Text)).ToString
        Sql = Sql & ",H11401 =  " & (Decimal.Parse(H11401.Text)).ToString
        Sql = Sql & ",H11501 =  " & (Decimal.Parse(H11501.Text)).ToString
        Sql = Sql & ",H11601 =  " & (Decimal.Parse(H11601.Text)).ToString
        Sql = Sql & ",H09302 =  " & (Decimal.Parse(H09302.Text)).ToString
        Sql = Sql & ",H09402 =  " & (Decimal.Parse(H09402.Text)).ToString
        Sql = Sql & ",H09502 =  " & (Decimal.Parse(H09502.Text)).ToString
        Sql = Sql & ",H09602 =  " & (Decimal.Parse(H09602.Text)).ToString
        Sql = Sql & ",H11302 =  " & (Decimal.Parse(H11302.Text)).ToString
        Sql = Sql & ",H11402 =  " & (Decimal.Parse(H11402.Text)).ToString
        Sql = Sql & ",H11502 =  " & (Decimal.Parse(H11502.Text)).ToString
        Sql = Sql & ",H11602 =  " & (Decimal.Parse(H11602.Text)).ToString
        Sql = Sql & ",H09303 =  " & (Decimal.Parse(H09303.Text)).ToString
        Sql = Sql & ",H09403 =  " & (Decimal.Parse(H09403.Text)).ToString
        Sql = Sql & ",H09503 =  " & (Decimal.Parse(H09503.Text)).ToString
        Sql = Sql & ",H09603 =  " & (Decimal.Parse(H09603.Text)).ToString
        Sql = Sql & ",H11303 =  " & (Decimal.Parse(H11303.Text)).ToString
        Sql = Sql & ",H11403 =  " & (Decimal.Parse(H11403.Text)).ToString
        Sql = Sql & ",H11503 =  " & (Decimal.Parse(H11503.Text)).ToString
        Sql = Sql & ",H11603 =  " & (Decimal.Parse(H11603.Text)).ToString
        Sql = Sql & ",H09304 =  " & (Decimal.Parse(H09304.Text)).ToString
        Sql = Sql & ",H09404 =  " & (Decimal.Parse(H09404.Text)).ToString
        Sql = Sql & ",H09504 =  " & (Decimal.Parse(H09504.Text)).ToString
        Sql = Sql & ",H09604 =  " & (Decimal.Parse(H09604.Text)).ToString
        Sql = Sql & ",H11304 =  " & (Decimal.Parse(H11304.Text)).ToString
        Sql = Sql & ",H11404 =  " & (Decimal.Parse(H11404.Text)).ToString
        Sql = Sql & ",H11504 =  " & (Decimal.Parse(H11504.Text)).ToString
        Sql = Sql & ",H11604 =  " & (Decimal.Parse(H11604.Text)).ToString
        Sql = Sql & ",H093I =  " & (Decimal.Parse(H093I.Text)).ToString
        Sql = Sql & ",H094I =  " & (Decimal.Parse(H094I.Text)).ToString
        Sql = Sql & ",H095I =  " & (Decimal.Parse(H095I.Text)).ToString
        Sql = Sql & ",H096I =  " & (Decimal.Parse(H096I.Text)).ToString
        Sql = Sql & ",H113I =  " & (Decimal.Parse(H113I.Text)).ToString
        Sql = Sql & ",H114I =  " & (Decimal.Parse(H114I.Text)).ToString
        Sql = Sql & ",H115I =  " & (Decimal.Parse(H115I.Text)).ToString
        Sql = Sql & ",H116I =  " & (Decimal.Parse(H116I.Text)).ToString
        Sql = Sql & ",UPDCHK = '" + gupdchk(0) + "'"
        Sql = Sql & "  where 年度 =  '" & (gﾈﾝﾄﾞ) & "'   and   都道府県番号 =  " & (gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString) & "   and   保険者番号 =  " & (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString)
        ' Each table checks its own gupdchk slot, so a change made elsewhere to any one of the
        ' three rows is caught independently.
        Sql = Sql & " AND UPDCHK = '" + gupdchk(3) + "';"

        Sql_Update_Set_03 = Sql

    End Function

    ''' <summary>
    ''' Runs only the validation in Data_Check; nothing is written to the database.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        Call Data_Check()

    End Sub

    ''' <summary>
    ''' Saves the screen. Validation runs first, then the update, ClsKousin and Data_Set run in one
    ''' transaction, so either all of them commit or all of them roll back.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        Dim cdb As New OdbcDbIf
        ' Bounds 0 to 8 give nine slots, the count that Array.Copy uses both ways below; a gupdchk
        ' shorter than nine throws ArgumentException outside the Try.
        Dim tmpupdchk(8) As String
        Dim ErrMsg As String
        Dim Clskoushin As ClsKousin

        ' The method name serves both as the message title and as the operation name in the error
        ' log.
        ErrMsg = Reflection.MethodBase.GetCurrentMethod.Name

        ' When Gamen_Check returns False, nothing else runs; no connection is opened and no
        ' message is shown from here.
        If Gamen_Check() = False Then

        Else

            ' Snapshot of the markers taken before any database work, so the Catch can undo any
            ' change made to gupdchk during the attempt.
            Array.Copy(gupdchk, tmpupdchk, 9)

            Try

                cdb.Connect("kokuho", "kokuho", "kokuho", -1)
                ' Everything up to CommitTransaction shares this transaction, so a failure in any
                ' later step undoes the earlier updates.
                cdb.BeginTransaction()

                Call Data_Update(cdb)

                ' ClsKousin runs on the same connection and therefore inside the same transaction,
                ' keyed by the page's 年度 and numbers.
                Clskoushin = New ClsKousin(cdb)
                Clskoushin.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                Clskoushin.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                Clskoushin.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                Clskoushin.基022F1続更(0)

                ' Data_Set runs after the update with the same connection, before the commit.
                Call Data_Set(cdb)

                ' Once committed, OnClientClick on the back button is cleared; 戻るボタン_Click reads
                ' that empty value as "saved" and picks its non-cancel branch.
                cdb.CommitTransaction()
                戻るボタン.OnClientClick = ""
                Call JMsgBox("データ登録", "入力したデータを登録しました。")
                戻るボタン.Focus()
            Catch ex As Exception

                ' Restores the snapshot and blanks slot 0, then writes the array back to
                ' Session("UpdChk") so the next request sees the restored markers.
                Array.Copy(tmpupdchk, gupdchk, 9)
                gupdchk(0) = String.Empty
                Session("UpdChk") = gupdchk

                ' Undoes whatever Data_Update, ClsKousin or Data_Set had already written.
                cdb.RollbackTransaction()

                ' The client address and browser name plus version go into the error log line
                ' together with the user, screen, method and exception details.
                Dim remoteIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
                Dim clientUA As String = Request.Browser.Browser & Request.Browser.Version
                cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, remoteIP, clientUA, guserid, "基022F1続画", ErrMsg, ex.Source, ex.Message))
                Call JMsgBox(ErrMsg, ex.Message)
            Finally
                ' Runs on both paths, so the connection is closed whether the commit or the
                ' rollback happened.
                cdb.Disconnect()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens a PDF whose name ends in gﾈﾝﾄﾞ's four-digit year, as "PDF/K020201FN_" + yyyy + ".pdf";
    ''' ToString("yyyy") needs gﾈﾝﾄﾞ to be a Date.
    ''' </summary>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click

        Dim 計算式 As String

        計算式 = "PDF/K020201FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf"
        Call Window_Open(計算式, "計算式表示")

    End Sub

    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        ' With pm.gLock equal to 1, the page redirects straight away; Response.Redirect ends the
        ' request, so neither log entry below is written.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick means 登録ボタン_Click committed in this flow. In that case ClsKan.基S画
        ' runs and the plain log entry is written; otherwise the entry gets the キャンセル suffix.
        If 戻るボタン.OnClientClick = "" Then
            Dim ClsKan As New ClsKan
            ClsKan.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－２号附表（その１）続き）", "")
        Else
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－２号附表（その１）続き）（キャンセル）", "")
        End If
        ' Both branches above end here, going to the stored gmenu page or to the default menu when
        ' gmenu is empty.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    ''' <summary>
    ''' Opens a pop-up in the browser by registering a startup script that calls window.open with
    ''' the given page and window name.
    ''' </summary>
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        Dim key As Integer
        Dim oRandom As New Random
        ' Next(99999) gives 0 to 99998. Formatted as "00000", 42 becomes "Key00042", so repeated
        ' calls in one request usually register under different keys and all run.
        key = oRandom.Next(99999)

        ' pName and pTitle are placed inside single-quoted JavaScript literals as they are.
        ClientScript.RegisterStartupScript(Me.GetType, "Key" & key.ToString("00000"),
                    "<script type='text/javascript'>window.open('" & pName & "','" & pTitle &
                    "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    ''' <summary>
    ''' Shows pMsg1 and pMsg2 on two lines of a browser alert; the "\n" is a literal backslash-n
    ''' that JavaScript reads as a newline.
    ''' </summary>
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        ' Strips CR, LF and both quote characters so an exception message cannot end the alert's
        ' single-quoted string early; pMsg1 is not stripped.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The fixed key "Mess1" means only the first JMsgBox call in a request registers; later
        ' calls with the same type and key are ignored.
        ClientScript.RegisterClientScriptBlock(Me.GetType, "Mess1",
                    "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub

End Class
