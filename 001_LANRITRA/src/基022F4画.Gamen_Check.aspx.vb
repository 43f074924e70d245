' Checks input, builds one UPDATE statement for each of three tables (様式22HF4, 様式22HF42, 様式22HF43)
' from the page's text boxes, and registers the data inside a single ODBC transaction. Each row is
' keyed by 年度, 都道府県番号 and 保険者番号. The registration handler snapshots the shared gupdchk array and
' runs Data_Update, the ClsKousin step and Data_Set in that order before committing. On any
' exception it restores the array, stores it in Session and rolls back. Each UPDATE writes
' gupdchk(0) into UPDCHK and matches the row only while UPDCHK still equals that table's own
' element (1, 2 or 3). The back button reads 戻るボタン.OnClientClick, which a successful commit
' clears, to choose between a completion step and a cancel log before redirecting.
Imports System.Data.Odbc

Partial Public Class 基022F4画
    Inherits System.Web.UI.Page

    ' ***********************************************************************************
    '　処理概要：入力チェック（Gamen_Check）
    '　単体項目チェック
    '　複数項目チェック
    ' ***********************************************************************************
    Private Function Gamen_Check() As Boolean

        ' Error counter for the single-item and cross-item checks; any non-zero value rejects the
        ' input, and zero lets 登録ボタン_Click continue to the database work.
        Dim errCnt As Integer = 0

        ' Control that should receive focus when a check fails, so the user lands on the first bad
        ' field after the alert.
        Dim setFocus As WebControls.TextBox = Nothing

        ' On failure the alert is registered before focus is set, and False makes 登録ボタン_Click
        ' leave before it opens a connection or touches gupdchk.
        If errCnt <> 0 Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            setFocus.Focus()
            Gamen_Check = False
        Else
            Gamen_Check = True
        End If

    End Function

    ''' <summary>
    ''' Builds the full UPDATE for 様式22HF4 as one string, with numbers inlined and text quoted.
    ''' Every Decimal.Parse throws on an empty or non-numeric box, so no statement is returned
    ''' unless every numeric field holds a number.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String

        ' '---------------------------------------
        ' 更新SQL（UPDATE文のSET以降を作成）
        ' '---------------------------------------
        Dim sUpdate As String

        ' The statement is complete, including the WHERE clause and the closing semicolon, so
        ' callers run it as returned and add nothing.
        sUpdate = "UPDATE 様式22HF4 SET "

        '項目のセット
        sUpdate = sUpdate & " H09201 =  " & Decimal.Parse(H09201.Text).ToString
        ' Each later column starts with a comma because the first SET item has none. Decimal.Parse
        ' then ToString normalises the text: under a culture using comma grouping, "1,234" parses
        ' to 1234 and is written as 1234, and "0012.50" becomes 12.50 with its scale kept.
        sUpdate = sUpdate & ",H09501 =  " & Decimal.Parse(H09501.Text).ToString
        sUpdate = sUpdate & ",H09801 =  " & Decimal.Parse(H09801.Text).ToString
        sUpdate = sUpdate & ",H09101 =  " & Decimal.Parse(H09101.Text).ToString
        sUpdate = sUpdate & ",H09301 =  " & Decimal.Parse(H09301.Text).ToString
        sUpdate = sUpdate & ",H09401 =  " & Decimal.Parse(H09401.Text).ToString
        sUpdate = sUpdate & ",H09601 =  " & Decimal.Parse(H09601.Text).ToString
        sUpdate = sUpdate & ",H09701 =  " & Decimal.Parse(H09701.Text).ToString
        sUpdate = sUpdate & ",H09901 =  " & Decimal.Parse(H09901.Text).ToString
        sUpdate = sUpdate & ",H10001 =  " & Decimal.Parse(H10001.Text).ToString
        ' Text columns are wrapped in single quotes after passing through Cm.SanitizeSQL, unlike
        ' the numeric columns, which are written bare.
        sUpdate = sUpdate & ",H01001 = '" & Cm.SanitizeSQL(H01001.Text) & "'"
        sUpdate = sUpdate & ",H09202 =  " & Decimal.Parse(H09202.Text).ToString
        sUpdate = sUpdate & ",H09502 =  " & Decimal.Parse(H09502.Text).ToString
        sUpdate = sUpdate & ",H09802 =  " & Decimal.Parse(H09802.Text).ToString
        sUpdate = sUpdate & ",H09102 =  " & Decimal.Parse(H09102.Text).ToString
        sUpdate = sUpdate & ",H09302 =  " & Decimal.Parse(H09302.Text).ToString
        sUpdate = sUpdate & ",H09402 =  " & Decimal.Parse(H09402.Text).ToString
        sUpdate = sUpdate & ",H09602 =  " & Decimal.Parse(H09602.Text).ToString
        sUpdate = sUpdate & ",H09702 =  " & Decimal.Parse(H09702.Text).ToString
        sUpdate = sUpdate & ",H09902 =  " & Decimal.Parse(H09902.Text).ToString
        sUpdate = sUpdate & ",H10002 =  " & Decimal.Parse(H10002.Text).ToString
        sUpdate = sUpdate & ",H01002 = '" & Cm.SanitizeSQL(H01002.Text) & "'"
        sUpdate = sUpdate & ",H09203 =  " & Decimal.Parse(H09203.Text).ToString
        sUpdate = sUpdate & ",H09503 =  " & Decimal.Parse(H09503.Text).ToString
        sUpdate = sUpdate & ",H09803 =  " & Decimal.Parse(H09803.Text).ToString
        sUpdate = sUpdate & ",H09103 =  " & Decimal.Parse(H09103.Text).ToString
        sUpdate = sUpdate & ",H09303 =  " & Decimal.Parse(H09303.Text).ToString
        sUpdate = sUpdate & ",H09403 =  " & Decimal.Parse(H09403.Text).ToString
        sUpdate = sUpdate & ",H09603 =  " & Decimal.Parse(H09603.Text).ToString
        sUpdate = sUpdate & ",H09703 =  " & Decimal.Parse(H09703.Text).ToString
        sUpdate = sUpdate & ",H09903 =  " & Decimal.Parse(H09903.Text).ToString
        sUpdate = sUpdate & ",H10003 =  " & Decimal.Parse(H10003.Text).ToString
        sUpdate = sUpdate & ",H01003 = '" & Cm.SanitizeSQL(H01003.Text) & "'"
        sUpdate = sUpdate & ",H09204 =  " & Decimal.Parse(H09204.Text).ToString
        sUpdate = sUpdate & ",H09504 =  " & Decimal.Parse(H09504.Text).ToString
        sUpdate = sUpdate & ",H09804 =  " & Decimal.Parse(H09804.Text).ToString
        sUpdate = sUpdate & ",H09104 =  " & Decimal.Parse(H09104.Text).ToString
        sUpdate = sUpdate & ",H09304 =  " & Decimal.Parse(H09304.Text).ToString
        sUpdate = sUpdate & ",H09404 =  " & Decimal.Parse(H09404.Text).ToString
        sUpdate = sUpdate & ",H09604 =  " & Decimal.Parse(H09604.Text).ToString
        sUpdate = sUpdate & ",H09704 =  " & Decimal.Parse(H09704.Text).ToString
        sUpdate = sUpdate & ",H09904 =  " & Decimal.Parse(H09904.Text).ToString
        sUpdate = sUpdate & ",H10004 =  " & Decimal.Parse(H10004.Text).ToString
        sUpdate = sUpdate & ",H01004 = '" & Cm.SanitizeSQL(H01004.Text) & "'"
        sUpdate = sUpdate & ",H092I =  " & Decimal.Parse(H092I.Text).ToString
        sUpdate = sUpdate & ",H095I =  " & Decimal.Parse(H095I.Text).ToString
        sUpdate = sUpdate & ",H098I =  " & Decimal.Parse(H098I.Text).ToString
        sUpdate = sUpdate & ",H091I =  " & Decimal.Parse(H091I.Text).ToString
        sUpdate = sUpdate & ",H093I =  " & Decimal.Parse(H093I.Text).ToString
        sUpdate = sUpdate & ",H094I =  " & Decimal.Parse(H094I.Text).ToString
        sUpdate = sUpdate & ",H096I =  " & Decimal.Parse(H096I.Text).ToString
        sUpdate = sUpdate & ",H097I =  " & Decimal.Parse(H097I.Text).ToString
        sUpdate = sUpdate & ",H099I =  " & Decimal.Parse(H099I.Text).ToString
        sUpdate = sUpdate & ",H100I =  " & Decimal.Parse(H100I.Text).ToString

        ' The SET writes the on-screen TCD and HCD values, while the WHERE below matches the keys
        ' held in gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. A different screen value therefore rewrites the
        ' row's key columns.
        sUpdate = sUpdate & ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        sUpdate = sUpdate & ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        sUpdate = sUpdate & ",省令8条 = '" & Cm.SanitizeSQL(算定省令.Text) & "'"

        ' gupdchk(0) is the new UPDCHK value. All three builders write this same element, so the
        ' three tables end up with a matching stamp.
        sUpdate = sUpdate & ",UPDCHK = '" & gupdchk(0) & "'"

        ' 年度 is quoted as text, while the two numbers are inlined unquoted through ToString.
        sUpdate = sUpdate & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" _
            & "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
            & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        ' This guard makes the UPDATE match no row if UPDCHK no longer equals gupdchk(1), the
        ' value expected for this table. A changed row is then left untouched rather than
        ' overwritten.
        sUpdate = sUpdate & " AND UPDCHK = '" & gupdchk(1) & "';"

        '返り値
        Return sUpdate

    End Function

    ''' <summary>
    ''' Builds the complete UPDATE for 様式22HF42 from numeric boxes only, with the same
    ''' parse-or-throw rule and key WHERE clause as Sql_Update_Set_01.
    ''' </summary>
    Private Function Sql_Update_Set_02() As String

        ' '---------------------------------------
        ' 更新SQL（UPDATE文のSET以降を作成）
        ' '---------------------------------------
        Dim sUpdate As String

        ' This table's SET list has no text or key columns, so every value is inlined as a parsed
        ' decimal.
        sUpdate = "UPDATE 様式22HF42 SET "

        '項目のセット

        sUpdate = sUpdate & " H11201 =  " & Decimal.Parse(H11201.Text).ToString
        ' The list order only needs to keep the comma pattern: the first item has no leading comma
        ' and every later one has one.
        sUpdate = sUpdate & ",H11501 =  " & Decimal.Parse(H11501.Text).ToString
        sUpdate = sUpdate & ",H11801 =  " & Decimal.Parse(H11801.Text).ToString
        sUpdate = sUpdate & ",H13201 =  " & Decimal.Parse(H13201.Text).ToString
        sUpdate = sUpdate & ",H13501 =  " & Decimal.Parse(H13501.Text).ToString
        sUpdate = sUpdate & ",H13801 =  " & Decimal.Parse(H13801.Text).ToString
        sUpdate = sUpdate & ",H13101 =  " & Decimal.Parse(H13101.Text).ToString
        sUpdate = sUpdate & ",H13301 =  " & Decimal.Parse(H13301.Text).ToString
        sUpdate = sUpdate & ",H13401 =  " & Decimal.Parse(H13401.Text).ToString
        sUpdate = sUpdate & ",H13601 =  " & Decimal.Parse(H13601.Text).ToString
        sUpdate = sUpdate & ",H13701 =  " & Decimal.Parse(H13701.Text).ToString
        sUpdate = sUpdate & ",H13901 =  " & Decimal.Parse(H13901.Text).ToString
        sUpdate = sUpdate & ",H14001 =  " & Decimal.Parse(H14001.Text).ToString
        sUpdate = sUpdate & ",H15201 =  " & Decimal.Parse(H15201.Text).ToString
        sUpdate = sUpdate & ",H15501 =  " & Decimal.Parse(H15501.Text).ToString
        sUpdate = sUpdate & ",H15801 =  " & Decimal.Parse(H15801.Text).ToString
        sUpdate = sUpdate & ",H11202 =  " & Decimal.Parse(H11202.Text).ToString
        sUpdate = sUpdate & ",H11502 =  " & Decimal.Parse(H11502.Text).ToString
        sUpdate = sUpdate & ",H11802 =  " & Decimal.Parse(H11802.Text).ToString
        sUpdate = sUpdate & ",H13202 =  " & Decimal.Parse(H13202.Text).ToString
        sUpdate = sUpdate & ",H13502 =  " & Decimal.Parse(H13502.Text).ToString
        sUpdate = sUpdate & ",H13802 =  " & Decimal.Parse(H13802.Text).ToString
        sUpdate = sUpdate & ",H13102 =  " & Decimal.Parse(H13102.Text).ToString
        sUpdate = sUpdate & ",H13302 =  " & Decimal.Parse(H13302.Text).ToString
        sUpdate = sUpdate & ",H13402 =  " & Decimal.Parse(H13402.Text).ToString
        sUpdate = sUpdate & ",H13602 =  " & Decimal.Parse(H13602.Text).ToString
        sUpdate = sUpdate & ",H13702 =  " & Decimal.Parse(H13702.Text).ToString
        sUpdate = sUpdate & ",H13902 =  " & Decimal.Parse(H13902.Text).ToString
        sUpdate = sUpdate & ",H14002 =  " & Decimal.Parse(H14002.Text).ToString
        sUpdate = sUpdate & ",H15202 =  " & Decimal.Parse(H15202.Text).ToString
        sUpdate = sUpdate & ",H15502 =  " & Decimal.Parse(H15502.Text).ToString
        sUpdate = sUpdate & ",H15802 =  " & Decimal.Parse(H15802.Text).ToString
        sUpdate = sUpdate & ",H11203 =  " & Decimal.Parse(H11203.Text).ToString
        sUpdate = sUpdate & ",H11503 =  " & Decimal.Parse(H11503.Text).ToString
        sUpdate = sUpdate & ",H11803 =  " & Decimal.Parse(H11803.Text).ToString
        sUpdate = sUpdate & ",H13203 =  " & Decimal.Parse(H13203.Text).ToString
        sUpdate = sUpdate & ",H13503 =  " & Decimal.Parse(H13503.Text).ToString
        sUpdate = sUpdate & ",H13803 =  " & Decimal.Parse(H13803.Text).ToString
        sUpdate = sUpdate & ",H13103 =  " & Decimal.Parse(H13103.Text).ToString
        sUpdate = sUpdate & ",H13303 =  " & Decimal.Parse(H13303.Text).ToString
        sUpdate = sUpdate & ",H13403 =  " & Decimal.Parse(H13403.Text).ToString
        sUpdate = sUpdate & ",H13603 =  " & Decimal.Parse(H13603.Text).ToString
        sUpdate = sUpdate & ",H13703 =  " & Decimal.Parse(H13703.Text).ToString
        sUpdate = sUpdate & ",H13903 =  " & Decimal.Parse(H13903.Text).ToString
        sUpdate = sUpdate & ",H14003 =  " & Decimal.Parse(H14003.Text).ToString
        sUpdate = sUpdate & ",H15203 =  " & Decimal.Parse(H15203.Text).ToString
        sUpdate = sUpdate & ",H15503 =  " & Decimal.Parse(H15503.Text).ToString
        sUpdate = sUpdate & ",H15803 =  " & Decimal.Parse(H15803.Text).ToString
        sUpdate = sUpdate & ",H11204 =  " & Decimal.Parse(H11204.Text).ToString
        sUpdate = sUpdate & ",H11504 =  " & Decimal.Parse(H11504.Text).ToString
        sUpdate = sUpdate & ",H11804 =  " & Decimal.Parse(H11804.Text).ToString
        sUpdate = sUpdate & ",H13204 =  " & Decimal.Parse(H13204.Text).ToString
        sUpdate = sUpdate & ",H13504 =  " & Decimal.Parse(H13504.Text).ToString
        sUpdate = sUpdate & ",H13804 =  " & Decimal.Parse(H13804.Text).ToString
        sUpdate = sUpdate & ",H13104 =  " & Decimal.Parse(H13104.Text).ToString
        sUpdate = sUpdate & ",H13304 =  " & Decimal.Parse(H13304.Text).ToString
        sUpdate = sUpdate & ",H13404 =  " & Decimal.Parse(H13404.Text).ToString
        sUpdate = sUpdate & ",H13604 =  " & Decimal.Parse(H13604.Text).ToString
        sUpdate = sUpdate & ",H13704 =  " & Decimal.Parse(H13704.Text).ToString
        sUpdate = sUpdate & ",H13904 =  " & Decimal.Parse(H13904.Text).ToString
        sUpdate = sUpdate & ",H14004 =  " & Decimal.Parse(H14004.Text).ToString
        sUpdate = sUpdate & ",H15204 =  " & Decimal.Parse(H15204.Text).ToString
        sUpdate = sUpdate & ",H15504 =  " & Decimal.Parse(H15504.Text).ToString
        sUpdate = sUpdate & ",H15804 =  " & Decimal.Parse(H15804.Text).ToString
        sUpdate = sUpdate & ",H112I =  " & Decimal.Parse(H112I.Text).ToString
        sUpdate = sUpdate & ",H115I =  " & Decimal.Parse(H115I.Text).ToString
        sUpdate = sUpdate & ",H118I =  " & Decimal.Parse(H118I.Text).ToString
        sUpdate = sUpdate & ",H135I =  " & Decimal.Parse(H135I.Text).ToString
        sUpdate = sUpdate & ",H132I =  " & Decimal.Parse(H132I.Text).ToString
        sUpdate = sUpdate & ",H138I =  " & Decimal.Parse(H138I.Text).ToString
        sUpdate = sUpdate & ",H131I =  " & Decimal.Parse(H131I.Text).ToString
        sUpdate = sUpdate & ",H133I =  " & Decimal.Parse(H133I.Text).ToString
        sUpdate = sUpdate & ",H134I =  " & Decimal.Parse(H134I.Text).ToString
        sUpdate = sUpdate & ",H136I =  " & Decimal.Parse(H136I.Text).ToString
        sUpdate = sUpdate & ",H137I =  " & Decimal.Parse(H137I.Text).ToString
        sUpdate = sUpdate & ",H139I =  " & Decimal.Parse(H139I.Text).ToString
        sUpdate = sUpdate & ",H140I =  " & Decimal.Parse(H140I.Text).ToString
        sUpdate = sUpdate & ",H152I =  " & Decimal.Parse(H152I.Text).ToString
        sUpdate = sUpdate & ",H155I =  " & Decimal.Parse(H155I.Text).ToString
        sUpdate = sUpdate & ",H158I =  " & Decimal.Parse(H158I.Text).ToString

        ' The same new stamp, gupdchk(0), is written here as in the other two tables.
        sUpdate = sUpdate & ",UPDCHK = '" & gupdchk(0) & "'"

        ' The WHERE keys come from the g fields, not from the screen, so this statement targets
        ' the same row as the other two builders.
        sUpdate = sUpdate & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" _
            & "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
            & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        ' This table's expected stamp is gupdchk(2). A mismatch leaves 様式22HF42 unchanged while
        ' the statement itself still runs.
        sUpdate = sUpdate & " AND UPDCHK = '" & gupdchk(2) & "';"

        '返り値
        Return sUpdate

    End Function

    ''' <summary>
    ''' Builds the complete UPDATE for 様式22HF43. It follows the same pattern as the other two
    ''' builders, with its expected stamp held in gupdchk(3).
    ''' </summary>
    Private Function Sql_Update_Set_03() As String

        ' '---------------------------------------
        ' 更新SQL（UPDATE文のSET以降を作成）
        ' '---------------------------------------
        Dim sUpdate As String

        ' The statement string starts with the table name, and each field below is appended to it.
        sUpdate = "UPDATE 様式22HF43 SET "

        '項目のセット
        sUpdate = sUpdate & " H17201 =  " & Decimal.Parse(H17201.Text).ToString
        ' The column list is shorter, but the same comma rule applies: only the first SET item
        ' lacks a leading comma.
        sUpdate = sUpdate & ",H17501 =  " & Decimal.Parse(H17501.Text).ToString
        sUpdate = sUpdate & ",H17801 =  " & Decimal.Parse(H17801.Text).ToString
        sUpdate = sUpdate & ",H19201 =  " & Decimal.Parse(H19201.Text).ToString
        sUpdate = sUpdate & ",H19501 =  " & Decimal.Parse(H19501.Text).ToString
        sUpdate = sUpdate & ",H19801 =  " & Decimal.Parse(H19801.Text).ToString
        sUpdate = sUpdate & ",H17202 =  " & Decimal.Parse(H17202.Text).ToString
        sUpdate = sUpdate & ",H17502 =  " & Decimal.Parse(H17502.Text).ToString
        sUpdate = sUpdate & ",H17802 =  " & Decimal.Parse(H17802.Text).ToString
        sUpdate = sUpdate & ",H19202 =  " & Decimal.Parse(H19202.Text).ToString
        sUpdate = sUpdate & ",H19502 =  " & Decimal.Parse(H19502.Text).ToString
        sUpdate = sUpdate & ",H19802 =  " & Decimal.Parse(H19802.Text).ToString
        sUpdate = sUpdate & ",H17203 =  " & Decimal.Parse(H17203.Text).ToString
        sUpdate = sUpdate & ",H17503 =  " & Decimal.Parse(H17503.Text).ToString
        sUpdate = sUpdate & ",H17803 =  " & Decimal.Parse(H17803.Text).ToString
        sUpdate = sUpdate & ",H19203 =  " & Decimal.Parse(H19203.Text).ToString
        sUpdate = sUpdate & ",H19503 =  " & Decimal.Parse(H19503.Text).ToString
        sUpdate = sUpdate & ",H19803 =  " & Decimal.Parse(H19803.Text).ToString
        sUpdate = sUpdate & ",H17204 =  " & Decimal.Parse(H17204.Text).ToString
        sUpdate = sUpdate & ",H17504 =  " & Decimal.Parse(H17504.Text).ToString
        sUpdate = sUpdate & ",H17804 =  " & Decimal.Parse(H17804.Text).ToString
        sUpdate = sUpdate & ",H19204 =  " & Decimal.Parse(H19204.Text).ToString
        sUpdate = sUpdate & ",H19504 =  " & Decimal.Parse(H19504.Text).ToString
        sUpdate = sUpdate & ",H19804 =  " & Decimal.Parse(H19804.Text).ToString
        sUpdate = sUpdate & ",H172I =  " & Decimal.Parse(H172I.Text).ToString
        sUpdate = sUpdate & ",H175I =  " & Decimal.Parse(H175I.Text).ToString
        sUpdate = sUpdate & ",H178I =  " & Decimal.Parse(H178I.Text).ToString
        sUpdate = sUpdate & ",H192I =  " & Decimal.Parse(H192I.Text).ToString
        sUpdate = sUpdate & ",H195I =  " & Decimal.Parse(H195I.Text).ToString
        sUpdate = sUpdate & ",H198I =  " & Decimal.Parse(H198I.Text).ToString


        ' gupdchk(0) is the shared new stamp, as in the other two builders.
        sUpdate = sUpdate & ",UPDCHK = '" & gupdchk(0) & "'"

        sUpdate = sUpdate & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" _
            & "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
            & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        ' The UPDATE matches the row only when UPDCHK still holds gupdchk(3).
        sUpdate = sUpdate & " AND UPDCHK = '" & gupdchk(3) & "';"

        '返り値
        Return sUpdate

    End Function

    ''' <summary>
    ''' Passes straight to Data_Check. Unlike 登録ボタン_Click, it runs no Gamen_Check and opens no
    ''' transaction here.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        Data_Check()

    End Sub

    ''' <summary>
    ''' Registers the page's data within one transaction. After Gamen_Check passes, the steps run in
    ''' order: snapshot, connect, update, ClsKousin, Data_Set, then commit. Any exception in any
    ''' step undoes the whole unit.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        ' A new connection object is created for each click and released in Finally.
        Dim odbcDB As OdbcDbIf = New OdbcDbIf()
        ' Declared with upper bound 8, so it holds 9 elements, matching the 9 copied to and from
        ' gupdchk.
        Dim UpdChk2(8) As String
        ' The method's own name becomes the alert title and the method field of the error log.
        Dim sAppName = System.Reflection.MethodBase.GetCurrentMethod().Name

        '入力チェック
        If Gamen_Check() = False Then Exit Sub

        '******************
        'データ更新処理
        '******************
        Array.Copy(gupdchk, UpdChk2, 9)

        ' The snapshot is taken before Try, so the catch block can always return gupdchk to its
        ' state before this click.
        Try
            'データベース接続オープン
            odbcDB.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)
            'トランザクション開始
            odbcDB.BeginTransaction()

            'データ更新
            Data_Update(odbcDB)
            '更新処理
            Dim obj As New ClsKousin(odbcDB) With {
                    .gﾈﾝﾄﾞ = gﾈﾝﾄﾞ,
                    .gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                    .gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ}
            ' Runs within the same transaction, because ClsKousin receives odbcDB and the three
            ' key values copied from this page.
            obj.基022F4更(0)

            'データチェック処理
            Data_Set(odbcDB)
            'トランザクション終了
            odbcDB.CommitTransaction()
            戻るボタン.OnClientClick = ""

            ' Clearing OnClientClick just above is what 戻るボタン_Click later tests to recognise a
            ' committed registration. As a control property, it persists across the postback.
            JMsgBox("データ登録", "入力したデータを登録しました。")

            戻るボタン.Focus()

        Catch ex As Exception
            ' Restoring the snapshot first and then clearing element 0 leaves elements 1 to 8 as
            ' before the click, with the new-stamp slot emptied. The array is then written back to
            ' Session("UpdChk").
            Array.Copy(UpdChk2, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            'トランザクション失敗
            odbcDB.RollbackTransaction()

            'エラーログ出力
            Dim vrRemoteHostAddress As String
            ' The remote address and the browser name plus version are gathered so the log entry
            ' identifies the failing client.
            Dim vrUserAgent As String

            vrRemoteHostAddress = System.Web.HttpContext.Current.Request.UserHostAddress
            vrUserAgent = Request.Browser.Browser + Request.Browser.Version

            ' The log line is built from Cm.ErrorLogMessageFormat. Its arguments, in order, are
            ' address, browser, guserid, page name, method name, exception source and exception
            ' message.
            Cm.LogWrite(String.Format(Cm.ErrorLogMessageFormat, vrRemoteHostAddress, vrUserAgent, guserid, "基022F4画", sAppName, ex.Source, ex.Message))

            ' JMsgBox strips CR, LF and quote characters from ex.Message, so any exception text
            ' can be shown in the alert.
            JMsgBox(sAppName, ex.Message)
        Finally
            'データベース接続クローズ
            odbcDB.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the formula PDF for the current year. gﾈﾝﾄﾞ.ToString("yyyy") adds the four-digit year,
    ''' so each year has its own file named K020204F_ plus the year.
    ''' </summary>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        Window_Open("PDF/K020204F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        Exit Sub
    End Sub

    ''' <summary>
    ''' When pm.gLock is 1, the user is redirected at once. Response.Redirect(url) ends the
    ''' response, so neither the completion step nor the logging below runs.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick means 登録ボタン_Click committed in this page's lifetime. Otherwise
        ' the exit is logged with the （キャンセル） suffix.
        If 戻るボタン.OnClientClick = "" Then
            '戻るボタン押下後
            Dim kn As New ClsKan
            ' This call is reached only after a successful registration, and it passes the current
            ' year and both keys.
            kn.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)

            '重点ログ出力
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－２号附表（その４））", "")

        Else
            '重点ログ出力
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－２号附表（その４））（キャンセル）", "")

        End If

        ' An empty gmenu falls back to the fixed menu page; otherwise the user returns to the page
        ' stored in gmenu.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    ''' <summary>
    ''' Opens pName in a new browser window once the page loads. pTitle becomes the window.open
    ''' target name, and the size is fixed at 900 by 750 with scrollbars.
    ''' </summary>
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")

        ' A random script key keeps separate calls from being dropped. RegisterStartupScript
        ' ignores a second script registered with the same type and key.
        Dim ro As New Random
        ' Next(99999) yields 0 to 99998. Formatting with "00000" pads it, so 42 becomes the key
        ' Key00042.
        Dim rn As Integer = ro.Next(99999)

        ' pName and pTitle are placed inside single-quoted JavaScript literals as they are.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" + rn.ToString("00000"), "<script type='text/javascript'>window.open('" + pName + "','" + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")

    End Sub


    ''' <summary>
    ''' Shows pMsg1 and pMsg2 as two lines in a browser alert. The fixed key "Mess1" means only the
    ''' first message registered in a response is emitted.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' CR, LF and both quote characters are removed so the text cannot end the single-quoted
        ' JavaScript string or break it across lines. For example, "Can't connect" becomes "Cant
        ' connect".
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The VB literal holds a backslash followed by n, which JavaScript reads as a newline
        ' between title and message. pMsg1 is inserted without the stripping applied to pMsg2.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub

End Class
