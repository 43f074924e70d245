' Builds the UPDATE statements for the three tables 様式21HF1, 様式21HF12 and 様式21HF13 from the page's
' text boxes, and handles the page's check, register, specification, return and message buttons.
' Each statement writes gupdchk(0) into UPDCHK and only matches the row whose year, prefecture
' number and insurer number equal the page's g values and whose UPDCHK equals its own slot: 1, 2
' or 3. The register handler saves a copy of gupdchk, then runs Data_Update, ClsKousin.基021F1更 and
' Data_Set inside one transaction on a single connection. On failure it restores gupdchk, blanks
' slot 0, stores the array in Session and rolls back. Clearing the return button's OnClientClick
' after a successful commit is what 戻るボタン_Click later reads to log the input as completed rather
' than cancelled.
Partial Public Class 基021F1画
    Inherits System.Web.UI.Page


#Region "Sql文"
    '-- 様式21HF1
    Private Function Sql_Update_Set_01() As String
        ' Each numeric box goes through Decimal.Parse, so empty or non-numeric text throws
        ' FormatException and no statement is returned to the caller. Parse and ToString both use
        ' the current culture, so in ja-JP "1,234.50" becomes 1234.50 in the SQL, keeping the
        ' scale of the input.
        Dim L_Sql As String = "UPDATE 様式21HF1 SET "
        L_Sql += " H01301 =  " & Decimal.Parse(H01301.Text).ToString()
        L_Sql += ",H01401 =  " & Decimal.Parse(H01401.Text).ToString()
        L_Sql += ",H01501 =  " & Decimal.Parse(H01501.Text).ToString()
        L_Sql += ",H01601 =  " & Decimal.Parse(H01601.Text).ToString()
        L_Sql += ",H01101 =  " & Decimal.Parse(H01101.Text).ToString()
        L_Sql += ",H01201 =  " & Decimal.Parse(H01201.Text).ToString()
        L_Sql += ",H01701 =  " & Decimal.Parse(H01701.Text).ToString()
        L_Sql += ",H01801 =  " & Decimal.Parse(H01801.Text).ToString()
        L_Sql += ",H01901 =  " & Decimal.Parse(H01901.Text).ToString()
        L_Sql += ",H02001 =  " & Decimal.Parse(H02001.Text).ToString()
        L_Sql += ",H02201 =  " & Decimal.Parse(H02201.Text).ToString()
        ' The H010 columns are the only text columns in this table; their values pass through
        ' cm.SanitizeSQL and are wrapped in single quotes, unlike the unquoted numbers.
        L_Sql += ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        L_Sql += ",H04101 =  " & Decimal.Parse(H04101.Text).ToString()
        L_Sql += ",H01302 =  " & Decimal.Parse(H01302.Text).ToString()
        L_Sql += ",H01402 =  " & Decimal.Parse(H01402.Text).ToString()
        L_Sql += ",H01502 =  " & Decimal.Parse(H01502.Text).ToString()
        L_Sql += ",H01602 =  " & Decimal.Parse(H01602.Text).ToString()
        L_Sql += ",H01102 =  " & Decimal.Parse(H01102.Text).ToString()
        L_Sql += ",H01202 =  " & Decimal.Parse(H01202.Text).ToString()
        L_Sql += ",H01702 =  " & Decimal.Parse(H01702.Text).ToString()
        L_Sql += ",H01802 =  " & Decimal.Parse(H01802.Text).ToString()
        L_Sql += ",H01902 =  " & Decimal.Parse(H01902.Text).ToString()
        L_Sql += ",H02002 =  " & Decimal.Parse(H02002.Text).ToString()
        L_Sql += ",H02202 =  " & Decimal.Parse(H02202.Text).ToString()
        L_Sql += ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        L_Sql += ",H04102 =  " & Decimal.Parse(H04102.Text).ToString()
        L_Sql += ",H01303 =  " & Decimal.Parse(H01303.Text).ToString()
        L_Sql += ",H01403 =  " & Decimal.Parse(H01403.Text).ToString()
        L_Sql += ",H01503 =  " & Decimal.Parse(H01503.Text).ToString()
        L_Sql += ",H01603 =  " & Decimal.Parse(H01603.Text).ToString()
        L_Sql += ",H01103 =  " & Decimal.Parse(H01103.Text).ToString()
        L_Sql += ",H01203 =  " & Decimal.Parse(H01203.Text).ToString()
        L_Sql += ",H01703 =  " & Decimal.Parse(H01703.Text).ToString()
        L_Sql += ",H01803 =  " & Decimal.Parse(H01803.Text).ToString()
        L_Sql += ",H01903 =  " & Decimal.Parse(H01903.Text).ToString()
        L_Sql += ",H02003 =  " & Decimal.Parse(H02003.Text).ToString()
        L_Sql += ",H02203 =  " & Decimal.Parse(H02203.Text).ToString()
        L_Sql += ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        L_Sql += ",H04103 =  " & Decimal.Parse(H04103.Text).ToString()
        L_Sql += ",H01304 =  " & Decimal.Parse(H01304.Text).ToString()
        L_Sql += ",H01404 =  " & Decimal.Parse(H01404.Text).ToString()
        L_Sql += ",H01504 =  " & Decimal.Parse(H01504.Text).ToString()
        L_Sql += ",H01604 =  " & Decimal.Parse(H01604.Text).ToString()
        L_Sql += ",H01104 =  " & Decimal.Parse(H01104.Text).ToString()
        L_Sql += ",H01204 =  " & Decimal.Parse(H01204.Text).ToString()
        L_Sql += ",H01704 =  " & Decimal.Parse(H01704.Text).ToString()
        L_Sql += ",H01804 =  " & Decimal.Parse(H01804.Text).ToString()
        L_Sql += ",H01904 =  " & Decimal.Parse(H01904.Text).ToString()
        L_Sql += ",H02004 =  " & Decimal.Parse(H02004.Text).ToString()
        L_Sql += ",H02204 =  " & Decimal.Parse(H02204.Text).ToString()
        L_Sql += ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        L_Sql += ",H04104 =  " & Decimal.Parse(H04104.Text).ToString()
        L_Sql += ",H013I =  " & Decimal.Parse(H013I.Text).ToString()
        L_Sql += ",H014I =  " & Decimal.Parse(H014I.Text).ToString()
        L_Sql += ",H015I =  " & Decimal.Parse(H015I.Text).ToString()
        L_Sql += ",H016I =  " & Decimal.Parse(H016I.Text).ToString()
        L_Sql += ",H011I =  " & Decimal.Parse(H011I.Text).ToString()
        L_Sql += ",H012I =  " & Decimal.Parse(H012I.Text).ToString()
        L_Sql += ",H017I =  " & Decimal.Parse(H017I.Text).ToString()
        L_Sql += ",H018I =  " & Decimal.Parse(H018I.Text).ToString()
        L_Sql += ",H019I =  " & Decimal.Parse(H019I.Text).ToString()
        L_Sql += ",H020I =  " & Decimal.Parse(H020I.Text).ToString()
        L_Sql += ",H022I =  " & Decimal.Parse(H022I.Text).ToString()
        ' The key columns are set from the TCD and HCD boxes, while the WHERE clause below matches
        ' on the g values. Typing different numbers therefore moves the matched row to the new
        ' key.
        L_Sql += ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString()
        L_Sql += ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString()
        L_Sql += ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' The new stamp gupdchk(0) is written in the same statement that requires the old stamp.
        ' If another writer has already replaced UPDCHK, no row matches and the UPDATE changes
        ' nothing.
        L_Sql += ",UPDCHK = '" & gupdchk(0) & "'"
        ' gﾈﾝﾄﾞ is concatenated with VB's default conversion and compared as quoted text, so the
        ' stored 年度 must be in that same text form.
        L_Sql += "  where 年度 =  '" & gﾈﾝﾄﾞ & "' "
        L_Sql += "  and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        L_Sql += "  and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' This table is guarded by slot 1 of gupdchk. The other two builders use slots 2 and 3, so
        ' each table keeps its own expected stamp.
        L_Sql += " AND UPDCHK = '" & gupdchk(1) & "';"
        Return L_Sql
    End Function

    '-- 様式21HF12
    Private Function Sql_Update_Set_02() As String
        Dim L_Sql As String = "UPDATE 様式21HF12 SET "
        L_Sql += " H02301 =  " & Decimal.Parse(H02301.Text).ToString()
        L_Sql += ",H02401 =  " & Decimal.Parse(H02401.Text).ToString()
        L_Sql += ",H02501 =  " & Decimal.Parse(H02501.Text).ToString()
        L_Sql += ",H02601 =  " & Decimal.Parse(H02601.Text).ToString()
        L_Sql += ",H05301 =  " & Decimal.Parse(H05301.Text).ToString()
        L_Sql += ",H05401 =  " & Decimal.Parse(H05401.Text).ToString()
        L_Sql += ",H05501 =  " & Decimal.Parse(H05501.Text).ToString()
        L_Sql += ",H05601 =  " & Decimal.Parse(H05601.Text).ToString()
        L_Sql += ",H06301 =  " & Decimal.Parse(H06301.Text).ToString()
        L_Sql += ",H06401 =  " & Decimal.Parse(H06401.Text).ToString()
        L_Sql += ",H06501 =  " & Decimal.Parse(H06501.Text).ToString()
        L_Sql += ",H06601 =  " & Decimal.Parse(H06601.Text).ToString()
        L_Sql += ",H05701 =  " & Decimal.Parse(H05701.Text).ToString()
        L_Sql += ",H05801 =  " & Decimal.Parse(H05801.Text).ToString()
        L_Sql += ",H05901 =  " & Decimal.Parse(H05901.Text).ToString()
        L_Sql += ",H06001 =  " & Decimal.Parse(H06001.Text).ToString()
        L_Sql += ",H02302 =  " & Decimal.Parse(H02302.Text).ToString()
        L_Sql += ",H02402 =  " & Decimal.Parse(H02402.Text).ToString()
        L_Sql += ",H02502 =  " & Decimal.Parse(H02502.Text).ToString()
        L_Sql += ",H02602 =  " & Decimal.Parse(H02602.Text).ToString()
        L_Sql += ",H05302 =  " & Decimal.Parse(H05302.Text).ToString()
        L_Sql += ",H05402 =  " & Decimal.Parse(H05402.Text).ToString()
        L_Sql += ",H05502 =  " & Decimal.Parse(H05502.Text).ToString()
        L_Sql += ",H05602 =  " & Decimal.Parse(H05602.Text).ToString()
        L_Sql += ",H06302 =  " & Decimal.Parse(H06302.Text).ToString()
        L_Sql += ",H06402 =  " & Decimal.Parse(H06402.Text).ToString()
        L_Sql += ",H06502 =  " & Decimal.Parse(H06502.Text).ToString()
        L_Sql += ",H06602 =  " & Decimal.Parse(H06602.Text).ToString()
        L_Sql += ",H05702 =  " & Decimal.Parse(H05702.Text).ToString()
        L_Sql += ",H05802 =  " & Decimal.Parse(H05802.Text).ToString()
        L_Sql += ",H05902 =  " & Decimal.Parse(H05902.Text).ToString()
        L_Sql += ",H06002 =  " & Decimal.Parse(H06002.Text).ToString()
        L_Sql += ",H02303 =  " & Decimal.Parse(H02303.Text).ToString()
        L_Sql += ",H02403 =  " & Decimal.Parse(H02403.Text).ToString()
        L_Sql += ",H02503 =  " & Decimal.Parse(H02503.Text).ToString()
        L_Sql += ",H02603 =  " & Decimal.Parse(H02603.Text).ToString()
        L_Sql += ",H05303 =  " & Decimal.Parse(H05303.Text).ToString()
        L_Sql += ",H05403 =  " & Decimal.Parse(H05403.Text).ToString()
        L_Sql += ",H05503 =  " & Decimal.Parse(H05503.Text).ToString()
        L_Sql += ",H05603 =  " & Decimal.Parse(H05603.Text).ToString()
        L_Sql += ",H06303 =  " & Decimal.Parse(H06303.Text).ToString()
        L_Sql += ",H06403 =  " & Decimal.Parse(H06403.Text).ToString()
        L_Sql += ",H06503 =  " & Decimal.Parse(H06503.Text).ToString()
        L_Sql += ",H06603 =  " & Decimal.Parse(H06603.Text).ToString()
        L_Sql += ",H05703 =  " & Decimal.Parse(H05703.Text).ToString()
        L_Sql += ",H05803 =  " & Decimal.Parse(H05803.Text).ToString()
        L_Sql += ",H05903 =  " & Decimal.Parse(H05903.Text).ToString()
        L_Sql += ",H06003 =  " & Decimal.Parse(H06003.Text).ToString()
        L_Sql += ",H02304 =  " & Decimal.Parse(H02304.Text).ToString()
        L_Sql += ",H02404 =  " & Decimal.Parse(H02404.Text).ToString()
        L_Sql += ",H02504 =  " & Decimal.Parse(H02504.Text).ToString()
        L_Sql += ",H02604 =  " & Decimal.Parse(H02604.Text).ToString()
        L_Sql += ",H05304 =  " & Decimal.Parse(H05304.Text).ToString()
        L_Sql += ",H05404 =  " & Decimal.Parse(H05404.Text).ToString()
        L_Sql += ",H05504 =  " & Decimal.Parse(H05504.Text).ToString()
        L_Sql += ",H05604 =  " & Decimal.Parse(H05604.Text).ToString()
        L_Sql += ",H06304 =  " & Decimal.Parse(H06304.Text).ToString()
        L_Sql += ",H06404 =  " & Decimal.Parse(H06404.Text).ToString()
        L_Sql += ",H06504 =  " & Decimal.Parse(H06504.Text).ToString()
        L_Sql += ",H06604 =  " & Decimal.Parse(H06604.Text).ToString()
        L_Sql += ",H05704 =  " & Decimal.Parse(H05704.Text).ToString()
        L_Sql += ",H05804 =  " & Decimal.Parse(H05804.Text).ToString()
        L_Sql += ",H05904 =  " & Decimal.Parse(H05904.Text).ToString()
        L_Sql += ",H06004 =  " & Decimal.Parse(H06004.Text).ToString()
        L_Sql += ",H024I =  " & Decimal.Parse(H024I.Text).ToString()
        L_Sql += ",H025I =  " & Decimal.Parse(H025I.Text).ToString()
        L_Sql += ",H023I =  " & Decimal.Parse(H023I.Text).ToString()
        L_Sql += ",H026I =  " & Decimal.Parse(H026I.Text).ToString()
        L_Sql += ",H053I =  " & Decimal.Parse(H053I.Text).ToString()
        L_Sql += ",H054I =  " & Decimal.Parse(H054I.Text).ToString()
        L_Sql += ",H055I =  " & Decimal.Parse(H055I.Text).ToString()
        L_Sql += ",H056I =  " & Decimal.Parse(H056I.Text).ToString()
        L_Sql += ",H057I =  " & Decimal.Parse(H057I.Text).ToString()
        L_Sql += ",H058I =  " & Decimal.Parse(H058I.Text).ToString()
        L_Sql += ",H059I =  " & Decimal.Parse(H059I.Text).ToString()
        L_Sql += ",H060I =  " & Decimal.Parse(H060I.Text).ToString()
        L_Sql += ",H063I =  " & Decimal.Parse(H063I.Text).ToString()
        L_Sql += ",H064I =  " & Decimal.Parse(H064I.Text).ToString()
        L_Sql += ",H065I =  " & Decimal.Parse(H065I.Text).ToString()
        L_Sql += ",H066I =  " & Decimal.Parse(H066I.Text).ToString()
        L_Sql += ",UPDCHK = '" & gupdchk(0) & "'"
        L_Sql += "  where 年度 =  '" & gﾈﾝﾄﾞ & "' "
        L_Sql += "  and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        L_Sql += "  and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' Slot 2 is the expected UPDCHK for 様式21HF12. A mismatch leaves this table unchanged,
        ' independently of the other two.
        L_Sql += " AND UPDCHK = '" & gupdchk(2) & "';"
        Return L_Sql
    End Function

    '-- 様式21HF13
    Private Function Sql_Update_Set_03() As String
        ' Uses the same pattern again for 様式21HF13 with the H09x and H11x amounts. As in the other
        ' builders, one unparsable box aborts the whole statement.
        Dim L_Sql As String = "UPDATE 様式21HF13 SET "
        L_Sql += " H09301 =  " & Decimal.Parse(H09301.Text).ToString()
        L_Sql += ",H09401 =  " & Decimal.Parse(H09401.Text).ToString()
        L_Sql += ",H09501 =  " & Decimal.Parse(H09501.Text).ToString()
        L_Sql += ",H09601 =  " & Decimal.Parse(H09601.Text).ToString()
        L_Sql += ",H11301 =  " & Decimal.Parse(H11301.Text).ToString()
        L_Sql += ",H11401 =  " & Decimal.Parse(H11401.Text).ToString()
        L_Sql += ",H11501 =  " & Decimal.Parse(H11501.Text).ToString()
        L_Sql += ",H11601 =  " & Decimal.Parse(H11601.Text).ToString()
        L_Sql += ",H09302 =  " & Decimal.Parse(H09302.Text).ToString()
        L_Sql += ",H09402 =  " & Decimal.Parse(H09402.Text).ToString()
        L_Sql += ",H09502 =  " & Decimal.Parse(H09502.Text).ToString()
        L_Sql += ",H09602 =  " & Decimal.Parse(H09602.Text).ToString()
        L_Sql += ",H11302 =  " & Decimal.Parse(H11302.Text).ToString()
        L_Sql += ",H11402 =  " & Decimal.Parse(H11402.Text).ToString()
        L_Sql += ",H11502 =  " & Decimal.Parse(H11502.Text).ToString()
        L_Sql += ",H11602 =  " & Decimal.Parse(H11602.Text).ToString()
        L_Sql += ",H09303 =  " & Decimal.Parse(H09303.Text).ToString()
        L_Sql += ",H09403 =  " & Decimal.Parse(H09403.Text).ToString()
        L_Sql += ",H09503 =  " & Decimal.Parse(H09503.Text).ToString()
        L_Sql += ",H09603 =  " & Decimal.Parse(H09603.Text).ToString()
        L_Sql += ",H11303 =  " & Decimal.Parse(H11303.Text).ToString()
        L_Sql += ",H11403 =  " & Decimal.Parse(H11403.Text).ToString()
        L_Sql += ",H11503 =  " & Decimal.Parse(H11503.Text).ToString()
        L_Sql += ",H11603 =  " & Decimal.Parse(H11603.Text).ToString()
        L_Sql += ",H09304 =  " & Decimal.Parse(H09304.Text).ToString()
        L_Sql += ",H09404 =  " & Decimal.Parse(H09404.Text).ToString()
        L_Sql += ",H09504 =  " & Decimal.Parse(H09504.Text).ToString()
        L_Sql += ",H09604 =  " & Decimal.Parse(H09604.Text).ToString()
        L_Sql += ",H11304 =  " & Decimal.Parse(H11304.Text).ToString()
        L_Sql += ",H11404 =  " & Decimal.Parse(H11404.Text).ToString()
        L_Sql += ",H11504 =  " & Decimal.Parse(H11504.Text).ToString()
        L_Sql += ",H11604 =  " & Decimal.Parse(H11604.Text).ToString()
        L_Sql += ",H093I =  " & Decimal.Parse(H093I.Text).ToString()
        L_Sql += ",H094I =  " & Decimal.Parse(H094I.Text).ToString()
        L_Sql += ",H095I =  " & Decimal.Parse(H095I.Text).ToString()
        L_Sql += ",H096I =  " & Decimal.Parse(H096I.Text).ToString()
        L_Sql += ",H113I =  " & Decimal.Parse(H113I.Text).ToString()
        L_Sql += ",H114I =  " & Decimal.Parse(H114I.Text).ToString()
        L_Sql += ",H115I =  " & Decimal.Parse(H115I.Text).ToString()
        L_Sql += ",H116I =  " & Decimal.Parse(H116I.Text).ToString()
        L_Sql += ",UPDCHK = '" & gupdchk(0) & "'"
        L_Sql += "  where 年度 =  '" & gﾈﾝﾄﾞ & "' "
        L_Sql += "  and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        L_Sql += "  and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' Slot 3 is the expected UPDCHK for 様式21HF13.
        L_Sql += " AND UPDCHK = '" & gupdchk(3) & "';"
        Return L_Sql
    End Function
#End Region


#Region "ﾁｪｯｸボタン_Click"
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        ' Only runs Data_Check and writes nothing to the database.
        Data_Check()
    End Sub
#End Region

#Region "登録ボタン_Click"
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        Dim LC As New OdbcDbIf
        ' A VB array declared with upper bound 8 has nine elements, 0 to 8, matching the nine
        ' entries copied below.
        Dim LupdChk(8) As String
        Dim L_methodname As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        ' When Gamen_Check returns False, the handler does nothing more: no connection is opened
        ' and gupdchk is left untouched.
        If Gamen_Check() = True Then
            ' Snapshot taken before any database work, so the Catch block can put gupdchk back
            ' exactly as it was before this attempt.
            Array.Copy(gupdchk, LupdChk, 9)
            Try
                LC.Connect("kokuho", "kokuho", "<password>", -1)
                ' Data_Update, the ClsKousin update and Data_Set all receive this same LC, so one
                ' commit or rollback covers every write of the registration.
                LC.BeginTransaction()
                Data_Update(LC)

                '// クラスライブラリ ClsKousin を使用（様式21号集計情報テーブルへの書き込み）
                Dim cls As New ClsKousin(LC)
                ' ClsKousin gets the same year, prefecture and insurer values that key this page's
                ' UPDATE statements.
                cls.gﾈﾝﾄﾞ = Me.gﾈﾝﾄﾞ
                cls.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                cls.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                cls.基021F1更(0)
                Data_Set(LC)
                ' The commit only runs if every call above finished without throwing. The next
                ' line then clears 戻るボタン.OnClientClick, which marks the input as registered for
                ' 戻るボタン_Click.
                LC.CommitTransaction()
                戻るボタン.OnClientClick = ""
                JMsgBox("データ登録", "入力したデータを登録しました。")
                戻るボタン.Focus()

            Catch ex As Exception

                '// 書込に失敗した時は、排他チェック用の値を元に戻す
                Array.Copy(LupdChk, gupdchk, 9)
                ' Restoring the snapshot undoes any change made to gupdchk during the failed
                ' attempt. Slot 0, the value that would have been written as the new stamp, is
                ' then blanked.
                gupdchk(0) = String.Empty

                ' The restored array is stored in Session("UpdChk") before the rollback, so it is
                ' saved even if the rollback itself throws.
                Session("UpdChk") = gupdchk
                LC.RollbackTransaction()

                '// DBエラーログ用
                Dim addr As String = System.Web.HttpContext.Current.Request.UserHostAddress
                Dim brow As String = Request.Browser.Browser & Request.Browser.Version

                ' The log entry joins the client address, browser name and version, user id,
                ' screen name, method name, exception source and message using
                ' cm.ErrorLogMessageFormat.
                cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, addr, brow, guserid, "基021F1画", L_methodname, ex.Source, ex.Message))
                ' The exception text is shown to the user through JMsgBox, which strips line
                ' breaks and quotes from it.
                JMsgBox(L_methodname, ex.Message)

            Finally
                ' Runs on success and on failure alike, including when Connect itself threw.
                LC.Disconnect()
            End Try
        End If
    End Sub
#End Region

#Region "仕様ボタン_Click"
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' The file name is built from the year of gﾈﾝﾄﾞ. For example, a 2021 date opens
        ' "PDF/K020101F_2021.pdf" in a window titled 計算式表示.
        Window_Open("PDF/K020101F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub
#End Region

#Region "戻るボタン_Click"
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' When pm.gLock is 1, the handler redirects to the menu at once. Response.Redirect with a
        ' single argument ends the response, so the completion flag and the operation log below
        ' are skipped.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick means the register handler committed on this page, because the
        ' property is kept across postbacks. Only then is ClsKan.基S画 called before the normal log
        ' entry.
        If 戻るボタン.OnClientClick = "" Then

            '// クラスライブラリ ClsKan を使用（完了フラグ設定）
            Dim oKansya As New ClsKan
            oKansya.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－１号附表（その１））", "")
        Else
            ' Leaving without a successful registration writes the operation log with the キャンセル
            ' suffix and no ClsKan call.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－１号附表（その１））（キャンセル）", "")
        End If

        ' An empty gmenu falls back to the fixed menu page; otherwise control returns to the page
        ' stored in gmenu.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub
#End Region

#Region "Window_Open"
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        ' スクリプトの作成
        Dim WkRandom As New Random()
        ' Random.Next(99999) yields 0 to 99998, padded to five digits; for example, 42 becomes
        ' "Key00042". The key differs per call, so several windows can be opened in one request
        ' unless two keys happen to coincide.
        Dim WkKey As String = WkRandom.Next(99999).ToString("00000")
        ' The opened window has scroll bars and is resizable, positioned at the top left and sized
        ' 900 by 750.
        ClientScript.RegisterStartupScript(Me.GetType(), _
                                            "Key" & WkKey, _
                                            "<script type='text/javascript'>" & _
                                            "window.open('" & pName & "','" & _
                                             pTitle & "','" & _
                                            "scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub
#End Region

#Region "JMsgBox"
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        ' Removing CR, LF and both quote characters keeps pMsg2 inside the single-quoted
        ' JavaScript string. For example, "Can't open" becomes "Cant open". pMsg1 is inserted as
        ' given.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The key is always "Mess1", and RegisterClientScriptBlock ignores a second block with the
        ' same type and key. So only the first message registered in a request is shown.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" + pMsg1 + "\n" + pMsg2 + "'); </script>")
    End Sub
#End Region

End Class
