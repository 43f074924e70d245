' Backs an ASP.NET entry page whose figures live in three tables (様式24HF04, 様式24HF042, 様式24HF043),
' each row keyed by 年度, 都道府県番号 and 保険者番号. Three builders turn the page's text boxes into UPDATE
' statements that write the stamp gupdchk(0) into UPDCHK and match a row only while it still
' carries the stamp held in gupdchk(1), (2) or (3). The register button checks the screen, then
' runs Data_Update, a ClsKousin step and Data_Set inside one transaction, rolling back and
' restoring gupdchk if anything throws. The back button logs the visit as finished or cancelled,
' depending on whether a registration cleared its client script, and then redirects to a menu.
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基024F4画
    Inherits System.Web.UI.Page

#Region "画面チェック"
    ''' <summary>
    ''' Gate run by 登録ボタン_Click before any connection is opened; returning False makes that handler
    ''' exit with no database work, after an alert has been queued.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        Dim msg As String = ""
        Dim tc As TextBox = Nothing
        If msg <> "" Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            tc.Focus()
            Return False
        End If

        Return True
    End Function

#End Region

#Region "データベース更新用SQL"
    ''' <summary>
    ''' データベース更新用SQL生成（KEY=年度,都道府県番号、保険者番号;SET=set文)
    ''' </summary>
    ''' <returns>SQL文</returns>
    Private Function Sql_Update_Set_01() As String
        Dim sql_ As String = ""
        sql_ = "UPDATE 様式24HF04 SET "
        ' Decimal.Parse throws on blank or non-numeric text, so one empty box stops the whole
        ' statement from being built. Under a culture whose group separator is a comma, "1,234"
        ' parses to 1234 and is written back as the bare literal 1234.
        sql_ += " H09201 =  " & Decimal.Parse(Me.H09201.Text).ToString()
        sql_ += ",H09501 =  " & Decimal.Parse(Me.H09501.Text).ToString()
        sql_ += ",H09801 =  " & Decimal.Parse(Me.H09801.Text).ToString()
        sql_ += ",H09101 =  " & Decimal.Parse(Me.H09101.Text).ToString()
        sql_ += ",H21101 =  " & Decimal.Parse(Me.H21101.Text).ToString()
        sql_ += ",H09301 =  " & Decimal.Parse(Me.H09301.Text).ToString()
        sql_ += ",H09401 =  " & Decimal.Parse(Me.H09401.Text).ToString()
        sql_ += ",H21201 =  " & Decimal.Parse(Me.H21201.Text).ToString()
        sql_ += ",H09601 =  " & Decimal.Parse(Me.H09601.Text).ToString()
        sql_ += ",H09701 =  " & Decimal.Parse(Me.H09701.Text).ToString()
        sql_ += ",H21301 =  " & Decimal.Parse(Me.H21301.Text).ToString()
        sql_ += ",H09901 =  " & Decimal.Parse(Me.H09901.Text).ToString()
        sql_ += ",H10001 =  " & Decimal.Parse(Me.H10001.Text).ToString()
        ' Besides UPDCHK, the H010nn columns and 省令8条 are the only values written quoted in this
        ' statement. Their text passes through cm.SanitizeSQL first; every other value is an
        ' unquoted numeric literal.
        sql_ += ",H01001 = '" & cm.SanitizeSQL(Me.H01001.Text) & "'"
        sql_ += ",H09202 =  " & Decimal.Parse(Me.H09202.Text).ToString()
        sql_ += ",H09502 =  " & Decimal.Parse(Me.H09502.Text).ToString()
        sql_ += ",H09802 =  " & Decimal.Parse(Me.H09802.Text).ToString()
        sql_ += ",H09102 =  " & Decimal.Parse(Me.H09102.Text).ToString()
        sql_ += ",H21102 =  " & Decimal.Parse(Me.H21102.Text).ToString()
        sql_ += ",H09302 =  " & Decimal.Parse(Me.H09302.Text).ToString()
        sql_ += ",H09402 =  " & Decimal.Parse(Me.H09402.Text).ToString()
        sql_ += ",H21202 =  " & Decimal.Parse(Me.H21202.Text).ToString()
        sql_ += ",H09602 =  " & Decimal.Parse(Me.H09602.Text).ToString()
        sql_ += ",H09702 =  " & Decimal.Parse(Me.H09702.Text).ToString()
        sql_ += ",H21302 =  " & Decimal.Parse(Me.H21302.Text).ToString()
        sql_ += ",H09902 =  " & Decimal.Parse(Me.H09902.Text).ToString()
        sql_ += ",H10002 =  " & Decimal.Parse(Me.H10002.Text).ToString()
        sql_ += ",H01002 = '" & cm.SanitizeSQL(Me.H01002.Text) & "'"
        sql_ += ",H09203 =  " & Decimal.Parse(Me.H09203.Text).ToString()
        sql_ += ",H09503 =  " & Decimal.Parse(Me.H09503.Text).ToString()
        sql_ += ",H09803 =  " & Decimal.Parse(Me.H09803.Text).ToString()
        sql_ += ",H09103 =  " & Decimal.Parse(Me.H09103.Text).ToString()
        sql_ += ",H21103 =  " & Decimal.Parse(Me.H21103.Text).ToString()
        sql_ += ",H09303 =  " & Decimal.Parse(Me.H09303.Text).ToString()
        sql_ += ",H09403 =  " & Decimal.Parse(Me.H09403.Text).ToString()
        sql_ += ",H21203 =  " & Decimal.Parse(Me.H21203.Text).ToString()
        sql_ += ",H09603 =  " & Decimal.Parse(Me.H09603.Text).ToString()
        sql_ += ",H09703 =  " & Decimal.Parse(Me.H09703.Text).ToString()
        sql_ += ",H21303 =  " & Decimal.Parse(Me.H21303.Text).ToString()
        sql_ += ",H09903 =  " & Decimal.Parse(Me.H09903.Text).ToString()
        sql_ += ",H10003 =  " & Decimal.Parse(Me.H10003.Text).ToString()
        sql_ += ",H01003 = '" & cm.SanitizeSQL(Me.H01003.Text) & "'"
        sql_ += ",H09204 =  " & Decimal.Parse(Me.H09204.Text).ToString()
        sql_ += ",H09504 =  " & Decimal.Parse(Me.H09504.Text).ToString()
        sql_ += ",H09804 =  " & Decimal.Parse(Me.H09804.Text).ToString()
        sql_ += ",H09104 =  " & Decimal.Parse(Me.H09104.Text).ToString()
        sql_ += ",H21104 =  " & Decimal.Parse(Me.H21104.Text).ToString()
        sql_ += ",H09304 =  " & Decimal.Parse(Me.H09304.Text).ToString()
        sql_ += ",H09404 =  " & Decimal.Parse(Me.H09404.Text).ToString()
        sql_ += ",H21204 =  " & Decimal.Parse(Me.H21204.Text).ToString()
        sql_ += ",H09604 =  " & Decimal.Parse(Me.H09604.Text).ToString()
        sql_ += ",H09704 =  " & Decimal.Parse(Me.H09704.Text).ToString()
        sql_ += ",H21304 =  " & Decimal.Parse(Me.H21304.Text).ToString()
        sql_ += ",H09904 =  " & Decimal.Parse(Me.H09904.Text).ToString()
        sql_ += ",H10004 =  " & Decimal.Parse(Me.H10004.Text).ToString()
        sql_ += ",H01004 = '" & cm.SanitizeSQL(Me.H01004.Text) & "'"
        sql_ += ",H092I =  " & Decimal.Parse(Me.H092I.Text).ToString()
        sql_ += ",H095I =  " & Decimal.Parse(Me.H095I.Text).ToString()
        sql_ += ",H098I =  " & Decimal.Parse(Me.H098I.Text).ToString()
        sql_ += ",H091I =  " & Decimal.Parse(Me.H091I.Text).ToString()
        sql_ += ",H211I =  " & Decimal.Parse(Me.H211I.Text).ToString()
        sql_ += ",H093I =  " & Decimal.Parse(Me.H093I.Text).ToString()
        sql_ += ",H094I =  " & Decimal.Parse(Me.H094I.Text).ToString()
        sql_ += ",H212I =  " & Decimal.Parse(Me.H212I.Text).ToString()
        sql_ += ",H096I =  " & Decimal.Parse(Me.H096I.Text).ToString()
        sql_ += ",H097I =  " & Decimal.Parse(Me.H097I.Text).ToString()
        sql_ += ",H213I =  " & Decimal.Parse(Me.H213I.Text).ToString()
        sql_ += ",H099I =  " & Decimal.Parse(Me.H099I.Text).ToString()
        sql_ += ",H100I =  " & Decimal.Parse(Me.H100I.Text).ToString()
        ' The SET list also rewrites the key columns from the TCD and HCD boxes, while the WHERE
        ' clause matches on the g-prefixed values. If TCD holds 13 while gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ is 12, the
        ' row found under 12 is re-keyed to 13.
        sql_ += ",都道府県番号 =  " & Decimal.Parse(Me.TCD.Text).ToString()
        sql_ += ",保険者番号 =  " & Decimal.Parse(Me.HCD.Text).ToString()
        sql_ += ",省令8条 = '" & cm.SanitizeSQL(Me.算定省令.Text) & "'"
        ' gupdchk(0) is the new stamp. All three builders write this same value, so after a
        ' successful save the three tables share one UPDCHK.
        sql_ += ",UPDCHK = '" & gupdchk(0) & "'"
        ' The row is addressed by year, prefecture number and insurer number. Only the year is
        ' written as a quoted string; the two numbers go in unquoted.
        sql_ += "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " & "  and " & "  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "  and " & "  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' Adds the stamp to the match: if another session has rewritten the row since gupdchk(1)
        ' was taken, no row satisfies the WHERE clause and this statement changes nothing.
        sql_ += " AND UPDCHK = '" & gupdchk(1) & "';"
        Return sql_
    End Function
    Private Function Sql_Update_Set_02() As String
        Dim sql_ As String = ""
        ' Same pattern for 様式24HF042, with more columns per row and no quoted text columns apart
        ' from UPDCHK.
        sql_ = "UPDATE 様式24HF042 SET "
        sql_ += " H11201 =  " & Decimal.Parse(Me.H11201.Text).ToString()
        sql_ += ",H11501 =  " & Decimal.Parse(Me.H11501.Text).ToString()
        sql_ += ",H11801 =  " & Decimal.Parse(Me.H11801.Text).ToString()
        sql_ += ",H13201 =  " & Decimal.Parse(Me.H13201.Text).ToString()
        sql_ += ",H13501 =  " & Decimal.Parse(Me.H13501.Text).ToString()
        sql_ += ",H13801 =  " & Decimal.Parse(Me.H13801.Text).ToString()
        sql_ += ",H13101 =  " & Decimal.Parse(Me.H13101.Text).ToString()
        sql_ += ",H22101 =  " & Decimal.Parse(Me.H22101.Text).ToString()
        sql_ += ",H13301 =  " & Decimal.Parse(Me.H13301.Text).ToString()
        sql_ += ",H13401 =  " & Decimal.Parse(Me.H13401.Text).ToString()
        sql_ += ",H22201 =  " & Decimal.Parse(Me.H22201.Text).ToString()
        sql_ += ",H13601 =  " & Decimal.Parse(Me.H13601.Text).ToString()
        sql_ += ",H13701 =  " & Decimal.Parse(Me.H13701.Text).ToString()
        sql_ += ",H22301 =  " & Decimal.Parse(Me.H22301.Text).ToString()
        sql_ += ",H13901 =  " & Decimal.Parse(Me.H13901.Text).ToString()
        sql_ += ",H14001 =  " & Decimal.Parse(Me.H14001.Text).ToString()
        sql_ += ",H15201 =  " & Decimal.Parse(Me.H15201.Text).ToString()
        sql_ += ",H15501 =  " & Decimal.Parse(Me.H15501.Text).ToString()
        sql_ += ",H15801 =  " & Decimal.Parse(Me.H15801.Text).ToString()
        sql_ += ",H11202 =  " & Decimal.Parse(Me.H11202.Text).ToString()
        sql_ += ",H11502 =  " & Decimal.Parse(Me.H11502.Text).ToString()
        sql_ += ",H11802 =  " & Decimal.Parse(Me.H11802.Text).ToString()
        sql_ += ",H13202 =  " & Decimal.Parse(Me.H13202.Text).ToString()
        sql_ += ",H13502 =  " & Decimal.Parse(Me.H13502.Text).ToString()
        sql_ += ",H13802 =  " & Decimal.Parse(Me.H13802.Text).ToString()
        sql_ += ",H13102 =  " & Decimal.Parse(Me.H13102.Text).ToString()
        sql_ += ",H22102 =  " & Decimal.Parse(Me.H22102.Text).ToString()
        sql_ += ",H13302 =  " & Decimal.Parse(Me.H13302.Text).ToString()
        sql_ += ",H13402 =  " & Decimal.Parse(Me.H13402.Text).ToString()
        sql_ += ",H22202 =  " & Decimal.Parse(Me.H22202.Text).ToString()
        sql_ += ",H13602 =  " & Decimal.Parse(Me.H13602.Text).ToString()
        sql_ += ",H13702 =  " & Decimal.Parse(Me.H13702.Text).ToString()
        sql_ += ",H22302 =  " & Decimal.Parse(Me.H22302.Text).ToString()
        sql_ += ",H13902 =  " & Decimal.Parse(Me.H13902.Text).ToString()
        sql_ += ",H14002 =  " & Decimal.Parse(Me.H14002.Text).ToString()
        sql_ += ",H15202 =  " & Decimal.Parse(Me.H15202.Text).ToString()
        sql_ += ",H15502 =  " & Decimal.Parse(Me.H15502.Text).ToString()
        sql_ += ",H15802 =  " & Decimal.Parse(Me.H15802.Text).ToString()
        sql_ += ",H11203 =  " & Decimal.Parse(Me.H11203.Text).ToString()
        sql_ += ",H11503 =  " & Decimal.Parse(Me.H11503.Text).ToString()
        sql_ += ",H11803 =  " & Decimal.Parse(Me.H11803.Text).ToString()
        sql_ += ",H13203 =  " & Decimal.Parse(Me.H13203.Text).ToString()
        sql_ += ",H13503 =  " & Decimal.Parse(Me.H13503.Text).ToString()
        sql_ += ",H13803 =  " & Decimal.Parse(Me.H13803.Text).ToString()
        sql_ += ",H13103 =  " & Decimal.Parse(Me.H13103.Text).ToString()
        sql_ += ",H22103 =  " & Decimal.Parse(Me.H22103.Text).ToString()
        sql_ += ",H13303 =  " & Decimal.Parse(Me.H13303.Text).ToString()
        sql_ += ",H13403 =  " & Decimal.Parse(Me.H13403.Text).ToString()
        sql_ += ",H22203 =  " & Decimal.Parse(Me.H22203.Text).ToString()
        sql_ += ",H13603 =  " & Decimal.Parse(Me.H13603.Text).ToString()
        sql_ += ",H13703 =  " & Decimal.Parse(Me.H13703.Text).ToString()
        sql_ += ",H22303 =  " & Decimal.Parse(Me.H22303.Text).ToString()
        sql_ += ",H13903 =  " & Decimal.Parse(Me.H13903.Text).ToString()
        sql_ += ",H14003 =  " & Decimal.Parse(Me.H14003.Text).ToString()
        sql_ += ",H15203 =  " & Decimal.Parse(Me.H15203.Text).ToString()
        sql_ += ",H15503 =  " & Decimal.Parse(Me.H15503.Text).ToString()
        sql_ += ",H15803 =  " & Decimal.Parse(Me.H15803.Text).ToString()
        sql_ += ",H11204 =  " & Decimal.Parse(Me.H11204.Text).ToString()
        sql_ += ",H11504 =  " & Decimal.Parse(Me.H11504.Text).ToString()
        sql_ += ",H11804 =  " & Decimal.Parse(Me.H11804.Text).ToString()
        sql_ += ",H13204 =  " & Decimal.Parse(Me.H13204.Text).ToString()
        sql_ += ",H13504 =  " & Decimal.Parse(Me.H13504.Text).ToString()
        sql_ += ",H13804 =  " & Decimal.Parse(Me.H13804.Text).ToString()
        sql_ += ",H13104 =  " & Decimal.Parse(Me.H13104.Text).ToString()
        sql_ += ",H22104 =  " & Decimal.Parse(Me.H22104.Text).ToString()
        sql_ += ",H13304 =  " & Decimal.Parse(Me.H13304.Text).ToString()
        sql_ += ",H13404 =  " & Decimal.Parse(Me.H13404.Text).ToString()
        sql_ += ",H22204 =  " & Decimal.Parse(Me.H22204.Text).ToString()
        sql_ += ",H13604 =  " & Decimal.Parse(Me.H13604.Text).ToString()
        sql_ += ",H13704 =  " & Decimal.Parse(Me.H13704.Text).ToString()
        sql_ += ",H22304 =  " & Decimal.Parse(Me.H22304.Text).ToString()
        sql_ += ",H13904 =  " & Decimal.Parse(Me.H13904.Text).ToString()
        sql_ += ",H14004 =  " & Decimal.Parse(Me.H14004.Text).ToString()
        sql_ += ",H15204 =  " & Decimal.Parse(Me.H15204.Text).ToString()
        sql_ += ",H15504 =  " & Decimal.Parse(Me.H15504.Text).ToString()
        sql_ += ",H15804 =  " & Decimal.Parse(Me.H15804.Text).ToString()
        sql_ += ",H112I =  " & Decimal.Parse(Me.H112I.Text).ToString()
        sql_ += ",H115I =  " & Decimal.Parse(Me.H115I.Text).ToString()
        sql_ += ",H118I =  " & Decimal.Parse(Me.H118I.Text).ToString()
        sql_ += ",H135I =  " & Decimal.Parse(Me.H135I.Text).ToString()
        sql_ += ",H132I =  " & Decimal.Parse(Me.H132I.Text).ToString()
        sql_ += ",H138I =  " & Decimal.Parse(Me.H138I.Text).ToString()
        sql_ += ",H131I =  " & Decimal.Parse(Me.H131I.Text).ToString()
        sql_ += ",H221I =  " & Decimal.Parse(Me.H221I.Text).ToString()
        sql_ += ",H133I =  " & Decimal.Parse(Me.H133I.Text).ToString()
        sql_ += ",H134I =  " & Decimal.Parse(Me.H134I.Text).ToString()
        sql_ += ",H222I =  " & Decimal.Parse(Me.H222I.Text).ToString()
        sql_ += ",H136I =  " & Decimal.Parse(Me.H136I.Text).ToString()
        sql_ += ",H137I =  " & Decimal.Parse(Me.H137I.Text).ToString()
        sql_ += ",H223I =  " & Decimal.Parse(Me.H223I.Text).ToString()
        sql_ += ",H139I =  " & Decimal.Parse(Me.H139I.Text).ToString()
        sql_ += ",H140I =  " & Decimal.Parse(Me.H140I.Text).ToString()
        sql_ += ",H152I =  " & Decimal.Parse(Me.H152I.Text).ToString()
        sql_ += ",H155I =  " & Decimal.Parse(Me.H155I.Text).ToString()
        sql_ += ",H158I =  " & Decimal.Parse(Me.H158I.Text).ToString()
        ' The new stamp again comes from gupdchk(0), the value shared with the other two tables.
        sql_ += ",UPDCHK = '" & gupdchk(0) & "'"
        sql_ += "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " & "  and " & "  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "  and " & "  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' This table's expected stamp is held at index 2.
        sql_ += " AND UPDCHK = '" & gupdchk(2) & "';"
        Return sql_
    End Function
    Private Function Sql_Update_Set_03() As String
        Dim sql_ As String = ""
        ' Same pattern for 様式24HF043, the smallest of the three column sets, again with no quoted
        ' text columns apart from UPDCHK.
        sql_ = "UPDATE 様式24HF043 SET "
        sql_ += " H17201 =  " & Decimal.Parse(Me.H17201.Text).ToString()
        sql_ += ",H17501 =  " & Decimal.Parse(Me.H17501.Text).ToString()
        sql_ += ",H17801 =  " & Decimal.Parse(Me.H17801.Text).ToString()
        sql_ += ",H19201 =  " & Decimal.Parse(Me.H19201.Text).ToString()
        sql_ += ",H19501 =  " & Decimal.Parse(Me.H19501.Text).ToString()
        sql_ += ",H19801 =  " & Decimal.Parse(Me.H19801.Text).ToString()
        sql_ += ",H17202 =  " & Decimal.Parse(Me.H17202.Text).ToString()
        sql_ += ",H17502 =  " & Decimal.Parse(Me.H17502.Text).ToString()
        sql_ += ",H17802 =  " & Decimal.Parse(Me.H17802.Text).ToString()
        sql_ += ",H19202 =  " & Decimal.Parse(Me.H19202.Text).ToString()
        sql_ += ",H19502 =  " & Decimal.Parse(Me.H19502.Text).ToString()
        sql_ += ",H19802 =  " & Decimal.Parse(Me.H19802.Text).ToString()
        sql_ += ",H17203 =  " & Decimal.Parse(Me.H17203.Text).ToString()
        sql_ += ",H17503 =  " & Decimal.Parse(Me.H17503.Text).ToString()
        sql_ += ",H17803 =  " & Decimal.Parse(Me.H17803.Text).ToString()
        sql_ += ",H19203 =  " & Decimal.Parse(Me.H19203.Text).ToString()
        sql_ += ",H19503 =  " & Decimal.Parse(Me.H19503.Text).ToString()
        sql_ += ",H19803 =  " & Decimal.Parse(Me.H19803.Text).ToString()
        sql_ += ",H17204 =  " & Decimal.Parse(Me.H17204.Text).ToString()
        sql_ += ",H17504 =  " & Decimal.Parse(Me.H17504.Text).ToString()
        sql_ += ",H17804 =  " & Decimal.Parse(Me.H17804.Text).ToString()
        sql_ += ",H19204 =  " & Decimal.Parse(Me.H19204.Text).ToString()
        sql_ += ",H19504 =  " & Decimal.Parse(Me.H19504.Text).ToString()
        sql_ += ",H19804 =  " & Decimal.Parse(Me.H19804.Text).ToString()
        sql_ += ",H172I =  " & Decimal.Parse(Me.H172I.Text).ToString()
        sql_ += ",H175I =  " & Decimal.Parse(Me.H175I.Text).ToString()
        sql_ += ",H178I =  " & Decimal.Parse(Me.H178I.Text).ToString()
        sql_ += ",H192I =  " & Decimal.Parse(Me.H192I.Text).ToString()
        sql_ += ",H195I =  " & Decimal.Parse(Me.H195I.Text).ToString()
        sql_ += ",H198I =  " & Decimal.Parse(Me.H198I.Text).ToString()
        sql_ += ",UPDCHK = '" & gupdchk(0) & "'"
        sql_ += "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " & "  and " & "  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "  and " & "  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' This table's expected stamp is held at index 3. Indexes 0 to 3 are the only ones these
        ' builders read; the array itself is copied as nine elements.
        sql_ += " AND UPDCHK = '" & gupdchk(3) & "';"
        Return sql_
    End Function

#End Region

#Region "ボタン"

    ''' <summary>
    ''' チェックボタン処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        Call Data_Check()

    End Sub

    ''' <summary>
    ''' 登録ボタン処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        ' Save handler: screen check, then a single transaction covering every write, with the
        ' state restored on failure.
        Dim db_ As New OdbcDbIf ' DB込みのMethod
        ' Declared with upper bound 8, so it holds nine elements (indexes 0 to 8), matching the
        ' count passed to both Array.Copy calls.
        Dim bakupdchk(8) As String
        ' Evaluates to the handler's own name, which is used both in the error log entry and as
        ' the alert title.
        Dim procname As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' Runs before Connect, so a failed check leaves no connection or transaction to clean up.
        If Gamen_Check() = False Then
            Exit Sub
        End If

        ' Snapshot of every stamp taken before any write, so a failure can put the array back to
        ' its pre-click values.
        Array.Copy(gupdchk, bakupdchk, 9)
        Try
            db_.Connect("kokuho", "kokuho", "kokuho", -1)      ' デフォルトはPostgreSQLに接続する
            ' Everything through CommitTransaction runs in this transaction; an exception at any
            ' step, including the Decimal.Parse calls, lands in the Catch block and is rolled
            ' back.
            db_.BeginTransaction()
            Data_Update(db_)

            ' ClsKousin receives the same connection object, and its call sits between begin and
            ' commit, so a throw from 基024F4更 also undoes Data_Update.
            Dim CommData = New ClsKousin(db_)
            CommData.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            CommData.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            CommData.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            CommData.基024F4更(0)

            ' Runs after the ClsKousin step and is still inside the transaction; CommitTransaction
            ' comes only after all three steps succeed.
            Data_Set(db_)
            db_.CommitTransaction()
            戻るボタン.OnClientClick = ""
            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()
        Catch ex As Exception
            ' Puts back the stamps saved before the attempt, then blanks index 0 and stores the
            ' whole array in Session("UpdChk").
            Array.Copy(bakupdchk, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk

            ' Rollback comes after the in-memory restore; Disconnect in Finally runs on both the
            ' success path and the failure path.
            db_.RollbackTransaction()
            Dim strUserHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim strUserAgent As String = Request.Browser.Browser + Request.Browser.Version

            ' The log line carries client address, browser name plus version, user id, screen
            ' name, handler name and the exception's source and message, in that order.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strUserHostAddress, strUserAgent, guserid, "基024F4画", procname, ex.Source, ex.Message))
            ' The exception text is shown to the user; JMsgBox strips quotes and line breaks from
            ' it so it fits inside the script literal.
            JMsgBox(procname, ex.Message)
        Finally
            db_.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' 仕様ボタン処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' Opens the specification PDF for the year in gﾈﾝﾄﾞ, formatted as four digits, e.g.
        ' PDF/K020404F_ followed by that year and .pdf, in a window named 計算式表示.
        Window_Open("PDF/K020404F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub

    ''' <summary>
    ''' 戻るボタン処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        ' When pm.gLock is 1 the handler leaves at once; Response.Redirect with one argument ends
        ' the response, so neither the ClsKan call nor the log write below runs.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick means 登録ボタン_Click succeeded during this page's life, so
        ' ClsKan.基S画 runs and the visit is logged as finished; otherwise it is logged with the
        ' (キャンセル) suffix.
        If 戻るボタン.OnClientClick = "" Then
            Dim cls As New ClsKan
            cls.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－４号附表（その４））", "")
        Else
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－４号附表（その４））（キャンセル）", "")
        End If
        ' An empty gmenu falls back to the default menu page; otherwise the user goes back to the
        ' page stored in gmenu.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

#End Region

#Region "メソッド"
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        Dim oRnd As New Random
        ' Random.Next(99999) yields 0 to 99998; 42 becomes the key Key00042. A fresh key per call
        ' lets several windows be opened in one response, since a repeated type/key pair is
        ' registered only once.
        Dim Key As Integer = oRnd.Next(99999)
        ' pTitle becomes the window name, so a second open that uses the same title reuses the
        ' window already open instead of creating a new one.
        Me.ClientScript.RegisterStartupScript(Me.GetType, "Key" & Key.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        ' Removes CR, LF, single and double quotes from the second message so it cannot end the
        ' single-quoted JavaScript string early. The first message is inserted unchanged.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace(Chr(&H22), "")
        ' The fixed key Mess1 means only the first alert registered in a request is emitted; later
        ' calls with the same key are ignored by ClientScriptManager.
        ClientScript.RegisterClientScriptBlock(Me.GetType, "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub
#End Region

End Class
