Option Explicit On

Imports System.Math
Imports System.Data.Odbc
Imports System.Web.UI.WebControls
Partial Class 基024F4続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' 画面チェック
    ''' </summary>
    ''' <returns></returns>
    Private Function Gamen_Check() As Boolean
        Dim errCnt As Integer
        Dim errControl As TextBox = Nothing

        If errCnt <> 0 Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            errControl.Focus()
            Gamen_Check = False
        Else
            Gamen_Check = True
        End If

    End Function

    ''' <summary>
    ''' データ更新用Set句作成（様式24HF04N）
    ''' </summary>
    ''' <returns></returns>
    Private Function Sql_Update_Set_01() As String
        ' Builds one UPDATE for table 様式24HF04N from the page's cells. Each numeric cell goes
        ' through Decimal.Parse, so empty or non-numeric text throws here. Called inside
        ' Data_Update's Try, that error is logged and passed up to 登録ボタン_Click, which rolls back
        ' the transaction.
        Dim WkSQL As String
        WkSQL = "UPDATE 様式24HF04N SET "
        ' Decimal.Parse takes the number style with thousands separators and surrounding spaces,
        ' so a cell showing " 1,234 " is written into the SQL as 1234.
        WkSQL += " H09201 =  " & Decimal.Parse(H09201.Text).ToString()
        WkSQL += ",H09501 =  " & Decimal.Parse(H09501.Text).ToString()
        WkSQL += ",H09801 =  " & Decimal.Parse(H09801.Text).ToString()
        WkSQL += ",H09101 =  " & Decimal.Parse(H09101.Text).ToString()
        WkSQL += ",H21101 =  " & Decimal.Parse(H21101.Text).ToString()
        WkSQL += ",H09301 =  " & Decimal.Parse(H09301.Text).ToString()
        WkSQL += ",H09401 =  " & Decimal.Parse(H09401.Text).ToString()
        WkSQL += ",H21201 =  " & Decimal.Parse(H21201.Text).ToString()
        WkSQL += ",H09601 =  " & Decimal.Parse(H09601.Text).ToString()
        WkSQL += ",H09701 =  " & Decimal.Parse(H09701.Text).ToString()
        WkSQL += ",H21301 =  " & Decimal.Parse(H21301.Text).ToString()
        WkSQL += ",H09901 =  " & Decimal.Parse(H09901.Text).ToString()
        WkSQL += ",H10001 =  " & Decimal.Parse(H10001.Text).ToString()
        ' The text column of each numbered group goes through cm.SanitizeSQL and is written inside
        ' single quotes. The numeric columns are written bare.
        WkSQL += ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        WkSQL += ",H09202 =  " & Decimal.Parse(H09202.Text).ToString()
        WkSQL += ",H09502 =  " & Decimal.Parse(H09502.Text).ToString()
        WkSQL += ",H09802 =  " & Decimal.Parse(H09802.Text).ToString()
        WkSQL += ",H09102 =  " & Decimal.Parse(H09102.Text).ToString()
        WkSQL += ",H21102 =  " & Decimal.Parse(H21102.Text).ToString()
        WkSQL += ",H09302 =  " & Decimal.Parse(H09302.Text).ToString()
        WkSQL += ",H09402 =  " & Decimal.Parse(H09402.Text).ToString()
        WkSQL += ",H21202 =  " & Decimal.Parse(H21202.Text).ToString()
        WkSQL += ",H09602 =  " & Decimal.Parse(H09602.Text).ToString()
        WkSQL += ",H09702 =  " & Decimal.Parse(H09702.Text).ToString()
        WkSQL += ",H21302 =  " & Decimal.Parse(H21302.Text).ToString()
        WkSQL += ",H09902 =  " & Decimal.Parse(H09902.Text).ToString()
        WkSQL += ",H10002 =  " & Decimal.Parse(H10002.Text).ToString()
        WkSQL += ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        WkSQL += ",H09203 =  " & Decimal.Parse(H09203.Text).ToString()
        WkSQL += ",H09503 =  " & Decimal.Parse(H09503.Text).ToString()
        WkSQL += ",H09803 =  " & Decimal.Parse(H09803.Text).ToString()
        WkSQL += ",H09103 =  " & Decimal.Parse(H09103.Text).ToString()
        WkSQL += ",H21103 =  " & Decimal.Parse(H21103.Text).ToString()
        WkSQL += ",H09303 =  " & Decimal.Parse(H09303.Text).ToString()
        WkSQL += ",H09403 =  " & Decimal.Parse(H09403.Text).ToString()
        WkSQL += ",H21203 =  " & Decimal.Parse(H21203.Text).ToString()
        WkSQL += ",H09603 =  " & Decimal.Parse(H09603.Text).ToString()
        WkSQL += ",H09703 =  " & Decimal.Parse(H09703.Text).ToString()
        WkSQL += ",H21303 =  " & Decimal.Parse(H21303.Text).ToString()
        WkSQL += ",H09903 =  " & Decimal.Parse(H09903.Text).ToString()
        WkSQL += ",H10003 =  " & Decimal.Parse(H10003.Text).ToString()
        WkSQL += ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        WkSQL += ",H09204 =  " & Decimal.Parse(H09204.Text).ToString()
        WkSQL += ",H09504 =  " & Decimal.Parse(H09504.Text).ToString()
        WkSQL += ",H09804 =  " & Decimal.Parse(H09804.Text).ToString()
        WkSQL += ",H09104 =  " & Decimal.Parse(H09104.Text).ToString()
        WkSQL += ",H21104 =  " & Decimal.Parse(H21104.Text).ToString()
        WkSQL += ",H09304 =  " & Decimal.Parse(H09304.Text).ToString()
        WkSQL += ",H09404 =  " & Decimal.Parse(H09404.Text).ToString()
        WkSQL += ",H21204 =  " & Decimal.Parse(H21204.Text).ToString()
        WkSQL += ",H09604 =  " & Decimal.Parse(H09604.Text).ToString()
        WkSQL += ",H09704 =  " & Decimal.Parse(H09704.Text).ToString()
        WkSQL += ",H21304 =  " & Decimal.Parse(H21304.Text).ToString()
        WkSQL += ",H09904 =  " & Decimal.Parse(H09904.Text).ToString()
        WkSQL += ",H10004 =  " & Decimal.Parse(H10004.Text).ToString()
        WkSQL += ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        WkSQL += ",H092I =  " & Decimal.Parse(H092I.Text).ToString()
        WkSQL += ",H095I =  " & Decimal.Parse(H095I.Text).ToString()
        WkSQL += ",H098I =  " & Decimal.Parse(H098I.Text).ToString()
        WkSQL += ",H091I =  " & Decimal.Parse(H091I.Text).ToString()
        WkSQL += ",H211I =  " & Decimal.Parse(H211I.Text).ToString()
        WkSQL += ",H093I =  " & Decimal.Parse(H093I.Text).ToString()
        WkSQL += ",H094I =  " & Decimal.Parse(H094I.Text).ToString()
        WkSQL += ",H212I =  " & Decimal.Parse(H212I.Text).ToString()
        WkSQL += ",H096I =  " & Decimal.Parse(H096I.Text).ToString()
        WkSQL += ",H097I =  " & Decimal.Parse(H097I.Text).ToString()
        WkSQL += ",H213I =  " & Decimal.Parse(H213I.Text).ToString()
        WkSQL += ",H099I =  " & Decimal.Parse(H099I.Text).ToString()
        WkSQL += ",H100I =  " & Decimal.Parse(H100I.Text).ToString()
        ' TCD and HCD hold zero-padded text set on first load, and parsing turns it back into the
        ' number. For example, "07" is written as 7.
        WkSQL += ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString()
        WkSQL += ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString()
        WkSQL += ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' UPDCHK receives the new stamp that Data_Update puts in gupdchk(0) before it calls this
        ' builder. Calling the builder before that stamp is set would write a stale or missing
        ' value.
        WkSQL += ",UPDCHK = '" & gupdchk(0) & "'"
        ' The row is chosen by the year, prefecture and insurer fields that Page_Load copied from
        ' the session parameters, not by the TCD and HCD cells used in the SET list above.
        WkSQL += "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" &
                         "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() &
                         "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' The row matches only if its UPDCHK still equals gupdchk(1), the stamp this table had for
        ' the session. After another save has changed it, no row is updated, and Data_Update
        ' reports this as another user's change.
        WkSQL += " AND UPDCHK = '" & gupdchk(1) & "';"
        Return WkSQL
    End Function

    ''' <summary>
    ''' データ更新用Set句作成（様式24HF042N）
    ''' </summary>
    ''' <returns></returns>
    Private Function Sql_Update_Set_02() As String
        ' Follows the same pattern for 様式24HF042N, but this table has no text columns and no key
        ' columns in its SET list.
        Dim WkSQL As String
        WkSQL = "UPDATE 様式24HF042N SET "
        WkSQL += " H11201 =  " & Decimal.Parse(H11201.Text).ToString()
        WkSQL += ",H11501 =  " & Decimal.Parse(H11501.Text).ToString()
        WkSQL += ",H11801 =  " & Decimal.Parse(H11801.Text).ToString()
        WkSQL += ",H13201 =  " & Decimal.Parse(H13201.Text).ToString()
        WkSQL += ",H13501 =  " & Decimal.Parse(H13501.Text).ToString()
        WkSQL += ",H13801 =  " & Decimal.Parse(H13801.Text).ToString()
        WkSQL += ",H13101 =  " & Decimal.Parse(H13101.Text).ToString()
        WkSQL += ",H22101 =  " & Decimal.Parse(H22101.Text).ToString()
        WkSQL += ",H13301 =  " & Decimal.Parse(H13301.Text).ToString()
        WkSQL += ",H13401 =  " & Decimal.Parse(H13401.Text).ToString()
        WkSQL += ",H22201 =  " & Decimal.Parse(H22201.Text).ToString()
        WkSQL += ",H13601 =  " & Decimal.Parse(H13601.Text).ToString()
        WkSQL += ",H13701 =  " & Decimal.Parse(H13701.Text).ToString()
        WkSQL += ",H22301 =  " & Decimal.Parse(H22301.Text).ToString()
        WkSQL += ",H13901 =  " & Decimal.Parse(H13901.Text).ToString()
        WkSQL += ",H14001 =  " & Decimal.Parse(H14001.Text).ToString()
        WkSQL += ",H15201 =  " & Decimal.Parse(H15201.Text).ToString()
        WkSQL += ",H15501 =  " & Decimal.Parse(H15501.Text).ToString()
        WkSQL += ",H15801 =  " & Decimal.Parse(H15801.Text).ToString()
        WkSQL += ",H11202 =  " & Decimal.Parse(H11202.Text).ToString()
        WkSQL += ",H11502 =  " & Decimal.Parse(H11502.Text).ToString()
        WkSQL += ",H11802 =  " & Decimal.Parse(H11802.Text).ToString()
        WkSQL += ",H13202 =  " & Decimal.Parse(H13202.Text).ToString()
        WkSQL += ",H13502 =  " & Decimal.Parse(H13502.Text).ToString()
        WkSQL += ",H13802 =  " & Decimal.Parse(H13802.Text).ToString()
        WkSQL += ",H13102 =  " & Decimal.Parse(H13102.Text).ToString()
        WkSQL += ",H22102 =  " & Decimal.Parse(H22102.Text).ToString()
        WkSQL += ",H13302 =  " & Decimal.Parse(H13302.Text).ToString()
        WkSQL += ",H13402 =  " & Decimal.Parse(H13402.Text).ToString()
        WkSQL += ",H22202 =  " & Decimal.Parse(H22202.Text).ToString()
        WkSQL += ",H13602 =  " & Decimal.Parse(H13602.Text).ToString()
        WkSQL += ",H13702 =  " & Decimal.Parse(H13702.Text).ToString()
        WkSQL += ",H22302 =  " & Decimal.Parse(H22302.Text).ToString()
        WkSQL += ",H13902 =  " & Decimal.Parse(H13902.Text).ToString()
        WkSQL += ",H14002 =  " & Decimal.Parse(H14002.Text).ToString()
        WkSQL += ",H15202 =  " & Decimal.Parse(H15202.Text).ToString()
        WkSQL += ",H15502 =  " & Decimal.Parse(H15502.Text).ToString()
        WkSQL += ",H15802 =  " & Decimal.Parse(H15802.Text).ToString()
        WkSQL += ",H11203 =  " & Decimal.Parse(H11203.Text).ToString()
        WkSQL += ",H11503 =  " & Decimal.Parse(H11503.Text).ToString()
        WkSQL += ",H11803 =  " & Decimal.Parse(H11803.Text).ToString()
        WkSQL += ",H13203 =  " & Decimal.Parse(H13203.Text).ToString()
        WkSQL += ",H13503 =  " & Decimal.Parse(H13503.Text).ToString()
        WkSQL += ",H13803 =  " & Decimal.Parse(H13803.Text).ToString()
        WkSQL += ",H13103 =  " & Decimal.Parse(H13103.Text).ToString()
        WkSQL += ",H22103 =  " & Decimal.Parse(H22103.Text).ToString()
        WkSQL += ",H13303 =  " & Decimal.Parse(H13303.Text).ToString()
        WkSQL += ",H13403 =  " & Decimal.Parse(H13403.Text).ToString()
        WkSQL += ",H22203 =  " & Decimal.Parse(H22203.Text).ToString()
        WkSQL += ",H13603 =  " & Decimal.Parse(H13603.Text).ToString()
        WkSQL += ",H13703 =  " & Decimal.Parse(H13703.Text).ToString()
        WkSQL += ",H22303 =  " & Decimal.Parse(H22303.Text).ToString()
        WkSQL += ",H13903 =  " & Decimal.Parse(H13903.Text).ToString()
        WkSQL += ",H14003 =  " & Decimal.Parse(H14003.Text).ToString()
        WkSQL += ",H15203 =  " & Decimal.Parse(H15203.Text).ToString()
        WkSQL += ",H15503 =  " & Decimal.Parse(H15503.Text).ToString()
        WkSQL += ",H15803 =  " & Decimal.Parse(H15803.Text).ToString()
        WkSQL += ",H11204 =  " & Decimal.Parse(H11204.Text).ToString()
        WkSQL += ",H11504 =  " & Decimal.Parse(H11504.Text).ToString()
        WkSQL += ",H11804 =  " & Decimal.Parse(H11804.Text).ToString()
        WkSQL += ",H13204 =  " & Decimal.Parse(H13204.Text).ToString()
        WkSQL += ",H13504 =  " & Decimal.Parse(H13504.Text).ToString()
        WkSQL += ",H13804 =  " & Decimal.Parse(H13804.Text).ToString()
        WkSQL += ",H13104 =  " & Decimal.Parse(H13104.Text).ToString()
        WkSQL += ",H22104 =  " & Decimal.Parse(H22104.Text).ToString()
        WkSQL += ",H13304 =  " & Decimal.Parse(H13304.Text).ToString()
        WkSQL += ",H13404 =  " & Decimal.Parse(H13404.Text).ToString()
        WkSQL += ",H22204 =  " & Decimal.Parse(H22204.Text).ToString()
        WkSQL += ",H13604 =  " & Decimal.Parse(H13604.Text).ToString()
        WkSQL += ",H13704 =  " & Decimal.Parse(H13704.Text).ToString()
        WkSQL += ",H22304 =  " & Decimal.Parse(H22304.Text).ToString()
        WkSQL += ",H13904 =  " & Decimal.Parse(H13904.Text).ToString()
        WkSQL += ",H14004 =  " & Decimal.Parse(H14004.Text).ToString()
        WkSQL += ",H15204 =  " & Decimal.Parse(H15204.Text).ToString()
        WkSQL += ",H15504 =  " & Decimal.Parse(H15504.Text).ToString()
        WkSQL += ",H15804 =  " & Decimal.Parse(H15804.Text).ToString()
        WkSQL += ",H112I =  " & Decimal.Parse(H112I.Text).ToString()
        WkSQL += ",H115I =  " & Decimal.Parse(H115I.Text).ToString()
        WkSQL += ",H118I =  " & Decimal.Parse(H118I.Text).ToString()
        WkSQL += ",H135I =  " & Decimal.Parse(H135I.Text).ToString()
        WkSQL += ",H132I =  " & Decimal.Parse(H132I.Text).ToString()
        WkSQL += ",H138I =  " & Decimal.Parse(H138I.Text).ToString()
        WkSQL += ",H131I =  " & Decimal.Parse(H131I.Text).ToString()
        WkSQL += ",H221I =  " & Decimal.Parse(H221I.Text).ToString()
        WkSQL += ",H133I =  " & Decimal.Parse(H133I.Text).ToString()
        WkSQL += ",H134I =  " & Decimal.Parse(H134I.Text).ToString()
        WkSQL += ",H222I =  " & Decimal.Parse(H222I.Text).ToString()
        WkSQL += ",H136I =  " & Decimal.Parse(H136I.Text).ToString()
        WkSQL += ",H137I =  " & Decimal.Parse(H137I.Text).ToString()
        WkSQL += ",H223I =  " & Decimal.Parse(H223I.Text).ToString()
        WkSQL += ",H139I =  " & Decimal.Parse(H139I.Text).ToString()
        WkSQL += ",H140I =  " & Decimal.Parse(H140I.Text).ToString()
        WkSQL += ",H152I =  " & Decimal.Parse(H152I.Text).ToString()
        WkSQL += ",H155I =  " & Decimal.Parse(H155I.Text).ToString()
        WkSQL += ",H158I =  " & Decimal.Parse(H158I.Text).ToString()
        WkSQL += ",UPDCHK = '" & gupdchk(0) & "'"
        WkSQL += "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" &
                         "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() &
                         "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' This table's own loaded stamp is kept in slot 2, so each of the three tables is checked
        ' separately.
        WkSQL += " AND UPDCHK = '" & gupdchk(2) & "';"
        Return WkSQL
    End Function

    ''' <summary>
    ''' データ更新用Set句作成（様式24HF043N）
    ''' </summary>
    ''' <returns></returns>
    Private Function Sql_Update_Set_03() As String
        ' Builds the third and smallest update, for 様式24HF043N, in the same way.
        Dim WkSQL As String
        WkSQL = "UPDATE 様式24HF043N SET "
        WkSQL += " H17201 =  " & Decimal.Parse(H17201.Text).ToString()
        WkSQL += ",H17501 =  " & Decimal.Parse(H17501.Text).ToString()
        WkSQL += ",H17801 =  " & Decimal.Parse(H17801.Text).ToString()
        WkSQL += ",H19201 =  " & Decimal.Parse(H19201.Text).ToString()
        WkSQL += ",H19501 =  " & Decimal.Parse(H19501.Text).ToString()
        WkSQL += ",H19801 =  " & Decimal.Parse(H19801.Text).ToString()
        WkSQL += ",H17202 =  " & Decimal.Parse(H17202.Text).ToString()
        WkSQL += ",H17502 =  " & Decimal.Parse(H17502.Text).ToString()
        WkSQL += ",H17802 =  " & Decimal.Parse(H17802.Text).ToString()
        WkSQL += ",H19202 =  " & Decimal.Parse(H19202.Text).ToString()
        WkSQL += ",H19502 =  " & Decimal.Parse(H19502.Text).ToString()
        WkSQL += ",H19802 =  " & Decimal.Parse(H19802.Text).ToString()
        WkSQL += ",H17203 =  " & Decimal.Parse(H17203.Text).ToString()
        WkSQL += ",H17503 =  " & Decimal.Parse(H17503.Text).ToString()
        WkSQL += ",H17803 =  " & Decimal.Parse(H17803.Text).ToString()
        WkSQL += ",H19203 =  " & Decimal.Parse(H19203.Text).ToString()
        WkSQL += ",H19503 =  " & Decimal.Parse(H19503.Text).ToString()
        WkSQL += ",H19803 =  " & Decimal.Parse(H19803.Text).ToString()
        WkSQL += ",H17204 =  " & Decimal.Parse(H17204.Text).ToString()
        WkSQL += ",H17504 =  " & Decimal.Parse(H17504.Text).ToString()
        WkSQL += ",H17804 =  " & Decimal.Parse(H17804.Text).ToString()
        WkSQL += ",H19204 =  " & Decimal.Parse(H19204.Text).ToString()
        WkSQL += ",H19504 =  " & Decimal.Parse(H19504.Text).ToString()
        WkSQL += ",H19804 =  " & Decimal.Parse(H19804.Text).ToString()
        WkSQL += ",H172I =  " & Decimal.Parse(H172I.Text).ToString()
        WkSQL += ",H175I =  " & Decimal.Parse(H175I.Text).ToString()
        WkSQL += ",H178I =  " & Decimal.Parse(H178I.Text).ToString()
        WkSQL += ",H192I =  " & Decimal.Parse(H192I.Text).ToString()
        WkSQL += ",H195I =  " & Decimal.Parse(H195I.Text).ToString()
        WkSQL += ",H198I =  " & Decimal.Parse(H198I.Text).ToString()
        WkSQL += ",UPDCHK = '" & gupdchk(0) & "'"
        WkSQL += "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" &
                         "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() &
                         "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' Slot 3 holds the stamp for this table. It pairs with the slot 1 and slot 2 checks in the
        ' two builders above.
        WkSQL += " AND UPDCHK = '" & gupdchk(3) & "';"
        Return WkSQL
    End Function

    ''' <summary>
    ''' チェックボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        Data_Check()
    End Sub
    ''' <summary>
    ''' 登録ボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        Dim cn As New OdbcDbIf
        ' An upper bound of 8 gives nine elements, which matches the count of 9 used in both
        ' Array.Copy calls.
        Dim WkUpdChk(8) As String
        Dim ProcName As String 'プロシージャ名取得用
        ' The method name becomes both the error-log method field and the title of the error
        ' alert.
        ProcName = System.Reflection.MethodBase.GetCurrentMethod().Name

        'データチェック
        If Gamen_Check() = False Then Exit Sub

        ' Runs before the Try block. It keeps all nine slots because Data_Update overwrites slot 0
        ' at once and, on success, slots 1 to 3 and the session as well. A gupdchk array shorter
        ' than nine elements throws here, before any connection is opened.
        Array.Copy(gupdchk, WkUpdChk, 9) 'UPDCHK配列替待避

        Try
            ' The three updates, the ClsKousin step and the reload all share this one connection
            ' and transaction, so a failure in any of them undoes the updates together.
            cn.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            cn.BeginTransaction()
            ' Throws if any of the three updates matches no row. Control then skips straight to
            ' the Catch block.
            Call Data_Update(cn)

            ' Receives the same open connection and the page's three key fields, and runs after
            ' the updates and before the reload.
            Dim biKousin As New ClsKousin(cn)
            biKousin.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            biKousin.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            biKousin.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            biKousin.基024F4続更(0)
            ' Reloads the cells on the same connection before commit, so the page shows what is
            ' stored after the steps above rather than what was typed.
            Call Data_Set(cn)
            ' Only after the commit does the back button lose its unsaved-data prompt. 戻るボタン_Click
            ' uses that empty prompt to tell a saved visit from a cancelled one.
            cn.CommitTransaction()
            戻るボタン.OnClientClick = ""
            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch ex As Exception
            ' Data_Update may already have put the new stamps into the session. If a later step
            ' fails, this puts back the copies taken before the save, so they match the rows the
            ' rollback restores.
            Array.Copy(WkUpdChk, gupdchk, 9) 'UPDCHK復旧
            ' Slot 0 is cleared, and the restored array is stored back in the session for the next
            ' attempt.
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            ' Undoes any of the three updates that ran before the failure.
            cn.RollbackTransaction()

            '標準版修正(エラーログ) ---------------------------------->
            Dim ipaddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            ' The log line carries the client address, the browser name and version, the user, the
            ' page name and this method's name.
            Dim strBrowser As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipaddress, strBrowser, guserid, "基024F4続画", ProcName, ex.Source, ex.Message))
            '標準版修正(エラーログ) <----------------------------------

            JMsgBox(ProcName, ex.Message)
        Finally
            ' Runs on success and on failure, so the connection opened above is always released.
            cn.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' 仕様ボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' The four-digit year of gﾈﾝﾄﾞ becomes part of the file name, so each fiscal year opens
        ' its own PDF in a new window.
        Window_Open("PDF/K020404FN_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
    End Sub
    ''' <summary>
    ''' 戻るボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        ' On a locked period, this redirects at once. Response.Redirect with only a URL ends the
        ' request, so no log entry is written and ClsKan is not called.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Call Response.Redirect("基menu1.aspx")
            Else
                Call Response.Redirect(gmenu)
            End If
        End If


        ' OnClientClick is kept in view state. It is empty here only when a save committed during
        ' this visit, because Page_Load sets the prompt on first load and the locked case has
        ' already left. That path calls ClsKan and logs a normal entry, while the other path logs
        ' the cancel entry.
        If 戻るボタン.OnClientClick = "" Then
            Dim biKan As New ClsKan
            biKan.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "入力処理（様式２－４号附表（その４）続き）", "")
        Else
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "入力処理（様式２－４号附表（その４）続き）（キャンセル）", "")
        End If

        ' An empty gmenu falls back to the default menu page. Otherwise the caller's menu page
        ' from the session parameters is used.
        If gmenu = "" Then
            Call Response.Redirect("基MENU1.aspx")
        Else
            Call Response.Redirect(gmenu)
        End If
    End Sub

    ''' <summary>
    ''' 新しいブラウザで表示
    ''' </summary>
    ''' <param name="pName">表示するファイル</param>
    ''' <param name="pTitle">ブラウザのタイトル</param>
    ''' <remarks></remarks>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' A random key between 00000 and 99998 lets several windows open in one response.
        ' ClientScript drops a second registration with the same type and key, so a repeated
        ' number would open only one window.
        Dim nRand As Integer = New Random().Next(99999)
        ' The window always opens at the top left with scrollbars and resizing allowed, sized 900
        ' by 750.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & nRand.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle _
            & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Carriage returns, line feeds, single quotes and double quotes are removed from the
        ' second text so it cannot end the JavaScript string early. For example, "it's" becomes
        ' "its".
        pMsg2 = pMsg2.Replace(Chr(13), "").Replace(Chr(10), "").Replace("'", "").Replace(Chr(34), "")
        ' The fixed key "Mess1" means that only the first alert registered in a response is shown.
        ' Later calls in the same request are dropped by ClientScript.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub
End Class
