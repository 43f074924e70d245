' Code-behind for an ASP.NET entry page that saves its form fields into three tables, 様式21HF4N,
' 様式21HF42N and 様式21HF43N, for the year, prefecture number and insurer number held in page-wide
' values. Registration first runs a guard check, then runs Data_Update, a ClsKousin step and
' Data_Set inside one ODBC transaction, so all of them commit together or all roll back. Each
' UPDATE builder uses the gupdchk array as concurrency tokens: element 0 is the new token written
' to the row, and elements 1 to 3 are the tokens each table's row must still carry. The return
' button logs a normal or a cancelled entry depending on whether registration cleared its client
' click script, then redirects to a menu. Alerts and pop-up windows are sent to the browser as
' registered client scripts.
Imports System.Reflection
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基021F4続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Guard called at the start of 登録ボタン_Click. A False result makes the handler exit before any
    ''' connection, transaction or token copy happens.
    ''' </summary>
    Private Function Gamen_Check() As Boolean

        Dim iCopy As Integer = 0
        Dim oddTEXT As TextBox = Nothing

        ' On failure it alerts the user, moves focus to the offending text box and returns False.
        ' It returns True when iCopy is zero.
        If iCopy <> 0 Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            oddTEXT.Focus()
            Gamen_Check = False
            Exit Function
        End If

        Gamen_Check = True

    End Function

    Private Function Sql_Update_Set_01() As String
        Dim sSql As String = "UPDATE 様式21HF4N SET "

        ' Every numeric box goes through Decimal.Parse, so the box must hold a number. For
        ' example, " 007" becomes 7 and is written as 7, while an empty or non-numeric box throws
        ' FormatException before the SQL string is finished.
        sSql = sSql & " H09201 =  " _
                & Decimal.Parse(Me.H09201.Text).ToString()
        sSql = sSql & ",H09501 =  " _
                & Decimal.Parse(Me.H09501.Text).ToString()
        sSql = sSql & ",H09801 =  " _
                & Decimal.Parse(Me.H09801.Text).ToString()
        sSql = sSql & ",H09101 =  " _
                & Decimal.Parse(Me.H09101.Text).ToString()
        sSql = sSql & ",H09301 =  " _
                & Decimal.Parse(Me.H09301.Text).ToString()
        sSql = sSql & ",H09401 =  " _
                & Decimal.Parse(Me.H09401.Text).ToString()
        sSql = sSql & ",H09601 =  " _
                & Decimal.Parse(Me.H09601.Text).ToString()
        sSql = sSql & ",H09701 =  " _
                & Decimal.Parse(Me.H09701.Text).ToString()
        sSql = sSql & ",H09901 =  " _
                & Decimal.Parse(Me.H09901.Text).ToString()
        sSql = sSql & ",H10001 =  " _
                & Decimal.Parse(Me.H10001.Text).ToString()
        ' Text columns are the only values placed inside single quotes, and each one passes
        ' through cm.SanitizeSQL first. Numeric values are written without quotes.
        sSql = sSql & ",H01001 = '" & cm.SanitizeSQL(Me.H01001.Text) & "'"
        sSql = sSql & ",H09202 =  " _
                & Decimal.Parse(Me.H09202.Text).ToString()
        sSql = sSql & ",H09502 =  " _
                & Decimal.Parse(Me.H09502.Text).ToString()
        sSql = sSql & ",H09802 =  " _
                & Decimal.Parse(Me.H09802.Text).ToString()
        sSql = sSql & ",H09102 =  " _
                & Decimal.Parse(Me.H09102.Text).ToString()
        sSql = sSql & ",H09302 =  " _
                & Decimal.Parse(Me.H09302.Text).ToString()
        sSql = sSql & ",H09402 =  " _
                & Decimal.Parse(Me.H09402.Text).ToString()
        sSql = sSql & ",H09602 =  " _
                & Decimal.Parse(Me.H09602.Text).ToString()
        sSql = sSql & ",H09702 =  " _
                & Decimal.Parse(Me.H09702.Text).ToString()
        sSql = sSql & ",H09902 =  " _
                & Decimal.Parse(Me.H09902.Text).ToString()
        sSql = sSql & ",H10002 =  " _
                & Decimal.Parse(Me.H10002.Text).ToString()
        sSql = sSql & ",H01002 = '" & cm.SanitizeSQL(Me.H01002.Text) & "'"
        sSql = sSql & ",H09203 =  " _
                & Decimal.Parse(Me.H09203.Text).ToString()
        sSql = sSql & ",H09503 =  " _
                & Decimal.Parse(Me.H09503.Text).ToString()
        sSql = sSql & ",H09803 =  " _
                & Decimal.Parse(Me.H09803.Text).ToString()
        sSql = sSql & ",H09103 =  " _
                & Decimal.Parse(Me.H09103.Text).ToString()
        sSql = sSql & ",H09303 =  " _
                & Decimal.Parse(Me.H09303.Text).ToString()
        sSql = sSql & ",H09403 =  " _
                & Decimal.Parse(Me.H09403.Text).ToString()
        sSql = sSql & ",H09603 =  " _
                & Decimal.Parse(Me.H09603.Text).ToString()
        sSql = sSql & ",H09703 =  " _
                & Decimal.Parse(Me.H09703.Text).ToString()
        sSql = sSql & ",H09903 =  " _
                & Decimal.Parse(Me.H09903.Text).ToString()
        sSql = sSql & ",H10003 =  " _
                & Decimal.Parse(Me.H10003.Text).ToString()
        sSql = sSql & ",H01003 = '" & cm.SanitizeSQL(Me.H01003.Text) & "'"
        sSql = sSql & ",H09204 =  " _
                & Decimal.Parse(Me.H09204.Text).ToString()
        sSql = sSql & ",H09504 =  " _
                & Decimal.Parse(Me.H09504.Text).ToString()
        sSql = sSql & ",H09804 =  " _
                & Decimal.Parse(Me.H09804.Text).ToString()
        sSql = sSql & ",H09104 =  " _
                & Decimal.Parse(Me.H09104.Text).ToString()
        sSql = sSql & ",H09304 =  " _
                & Decimal.Parse(Me.H09304.Text).ToString()
        sSql = sSql & ",H09404 =  " _
                & Decimal.Parse(Me.H09404.Text).ToString()
        sSql = sSql & ",H09604 =  " _
                & Decimal.Parse(Me.H09604.Text).ToString()
        sSql = sSql & ",H09704 =  " _
                & Decimal.Parse(Me.H09704.Text).ToString()
        sSql = sSql & ",H09904 =  " _
                & Decimal.Parse(Me.H09904.Text).ToString()
        sSql = sSql & ",H10004 =  " _
                & Decimal.Parse(Me.H10004.Text).ToString()
        sSql = sSql & ",H01004 = '" & cm.SanitizeSQL(Me.H01004.Text) & "'"
        sSql = sSql & ",H092I =  " _
                & Decimal.Parse(Me.H092I.Text).ToString()
        sSql = sSql & ",H095I =  " _
                & Decimal.Parse(Me.H095I.Text).ToString()
        sSql = sSql & ",H098I =  " _
                & Decimal.Parse(Me.H098I.Text).ToString()
        sSql = sSql & ",H091I =  " _
                & Decimal.Parse(Me.H091I.Text).ToString()
        sSql = sSql & ",H093I =  " _
                & Decimal.Parse(Me.H093I.Text).ToString()
        sSql = sSql & ",H094I =  " _
                & Decimal.Parse(Me.H094I.Text).ToString()
        sSql = sSql & ",H096I =  " _
                & Decimal.Parse(Me.H096I.Text).ToString()
        sSql = sSql & ",H097I =  " _
                & Decimal.Parse(Me.H097I.Text).ToString()
        sSql = sSql & ",H099I =  " _
                & Decimal.Parse(Me.H099I.Text).ToString()
        sSql = sSql & ",H100I =  " _
                & Decimal.Parse(Me.H100I.Text).ToString()
        ' The SET list also rewrites 都道府県番号 and 保険者番号 from the TCD and HCD boxes, while the WHERE
        ' clause matches on the page values gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. If the boxes differ
        ' from those values, the row's key numbers change.
        sSql = sSql & ",都道府県番号 =  " _
                & Decimal.Parse(Me.TCD.Text).ToString()
        sSql = sSql & ",保険者番号 =  " _
                & Decimal.Parse(Me.HCD.Text).ToString()
        sSql = sSql & ",省令8条 = '" & cm.SanitizeSQL(Me.算定省令.Text) & "'"
        ' gupdchk(0) is the new token, and all three builders stamp it onto their rows. After a
        ' successful save, every table therefore carries the same token value.
        sSql = sSql & ",UPDCHK = '" _
                & gupdchk(0).ToString & "'"

        ' The year is compared as a quoted string, while the prefecture and insurer numbers are
        ' compared as bare numbers.
        sSql = sSql _
                    & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " _
                    & "  and   都道府県番号 =  " _
                    & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                    & "   and   保険者番号 =  " _
                    & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        ' This table's row must still carry the token gupdchk(1). If another save has stamped a
        ' different UPDCHK since it was read, the WHERE matches no row and the statement changes
        ' nothing.
        sSql = sSql & " AND UPDCHK = '" _
                    & gupdchk(1).ToString & "';"

        ' Returns the statement ending in a semicolon. The caller is responsible for executing it
        ' on the open connection.
        Sql_Update_Set_01 = sSql

    End Function

    ''' <summary>
    ''' Same pattern as Sql_Update_Set_01, applied to 様式21HF42N. This table has numeric columns
    ''' only, so every value is parsed by Decimal.Parse, and one bad box throws before the string is
    ''' complete.
    ''' </summary>
    Private Function Sql_Update_Set_02() As String
        Dim sSql As String = "UPDATE 様式21HF42N SET "

        sSql = sSql & " H11201 =  " _
                & Decimal.Parse(Me.H11201.Text).ToString()
        sSql = sSql & ",H11501 =  " _
                & Decimal.Parse(Me.H11501.Text).ToString()
        sSql = sSql & ",H11801 =  " _
                & Decimal.Parse(Me.H11801.Text).ToString()
        sSql = sSql & ",H13201 =  " _
                & Decimal.Parse(Me.H13201.Text).ToString()
        sSql = sSql & ",H13501 =  " _
                & Decimal.Parse(Me.H13501.Text).ToString()
        sSql = sSql & ",H13801 =  " _
                & Decimal.Parse(Me.H13801.Text).ToString()
        sSql = sSql & ",H13101 =  " _
                & Decimal.Parse(Me.H13101.Text).ToString()
        sSql = sSql & ",H13301 =  " _
                & Decimal.Parse(Me.H13301.Text).ToString()
        sSql = sSql & ",H13401 =  " _
                & Decimal.Parse(Me.H13401.Text).ToString()
        sSql = sSql & ",H13601 =  " _
                & Decimal.Parse(Me.H13601.Text).ToString()
        sSql = sSql & ",H13701 =  " _
                & Decimal.Parse(Me.H13701.Text).ToString()
        sSql = sSql & ",H13901 =  " _
                & Decimal.Parse(Me.H13901.Text).ToString()
        sSql = sSql & ",H14001 =  " _
                & Decimal.Parse(Me.H14001.Text).ToString()
        sSql = sSql & ",H15201 =  " _
                & Decimal.Parse(Me.H15201.Text).ToString()
        sSql = sSql & ",H15501 =  " _
                & Decimal.Parse(Me.H15501.Text).ToString()
        sSql = sSql & ",H15801 =  " _
                & Decimal.Parse(Me.H15801.Text).ToString()
        sSql = sSql & ",H11202 =  " _
                & Decimal.Parse(Me.H11202.Text).ToString()
        sSql = sSql & ",H11502 =  " _
                & Decimal.Parse(Me.H11502.Text).ToString()
        sSql = sSql & ",H11802 =  " _
                & Decimal.Parse(Me.H11802.Text).ToString()
        sSql = sSql & ",H13202 =  " _
                & Decimal.Parse(Me.H13202.Text).ToString()
        sSql = sSql & ",H13502 =  " _
                & Decimal.Parse(Me.H13502.Text).ToString()
        sSql = sSql & ",H13802 =  " _
                & Decimal.Parse(Me.H13802.Text).ToString()
        sSql = sSql & ",H13102 =  " _
                & Decimal.Parse(Me.H13102.Text).ToString()
        sSql = sSql & ",H13302 =  " _
                & Decimal.Parse(Me.H13302.Text).ToString()
        sSql = sSql & ",H13402 =  " _
                & Decimal.Parse(Me.H13402.Text).ToString()
        sSql = sSql & ",H13602 =  " _
                & Decimal.Parse(Me.H13602.Text).ToString()
        sSql = sSql & ",H13702 =  " _
                & Decimal.Parse(Me.H13702.Text).ToString()
        sSql = sSql & ",H13902 =  " _
                & Decimal.Parse(Me.H13902.Text).ToString()
        sSql = sSql & ",H14002 =  " _
                & Decimal.Parse(Me.H14002.Text).ToString()
        sSql = sSql & ",H15202 =  " _
                & Decimal.Parse(Me.H15202.Text).ToString()
        sSql = sSql & ",H15502 =  " _
                & Decimal.Parse(Me.H15502.Text).ToString()
        sSql = sSql & ",H15802 =  " _
                & Decimal.Parse(Me.H15802.Text).ToString()
        sSql = sSql & ",H11203 =  " _
                & Decimal.Parse(Me.H11203.Text).ToString()
        sSql = sSql & ",H11503 =  " _
                & Decimal.Parse(Me.H11503.Text).ToString()
        sSql = sSql & ",H11803 =  " _
                & Decimal.Parse(Me.H11803.Text).ToString()
        sSql = sSql & ",H13203 =  " _
                & Decimal.Parse(Me.H13203.Text).ToString()
        sSql = sSql & ",H13503 =  " _
                & Decimal.Parse(Me.H13503.Text).ToString()
        sSql = sSql & ",H13803 =  " _
                & Decimal.Parse(Me.H13803.Text).ToString()
        sSql = sSql & ",H13103 =  " _
                & Decimal.Parse(Me.H13103.Text).ToString()
        sSql = sSql & ",H13303 =  " _
                & Decimal.Parse(Me.H13303.Text).ToString()
        sSql = sSql & ",H13403 =  " _
                & Decimal.Parse(Me.H13403.Text).ToString()
        sSql = sSql & ",H13603 =  " _
                & Decimal.Parse(Me.H13603.Text).ToString()
        sSql = sSql & ",H13703 =  " _
                & Decimal.Parse(Me.H13703.Text).ToString()
        sSql = sSql & ",H13903 =  " _
                & Decimal.Parse(Me.H13903.Text).ToString()
        sSql = sSql & ",H14003 =  " _
                & Decimal.Parse(Me.H14003.Text).ToString()
        sSql = sSql & ",H15203 =  " _
                & Decimal.Parse(Me.H15203.Text).ToString()
        sSql = sSql & ",H15503 =  " _
                & Decimal.Parse(Me.H15503.Text).ToString()
        sSql = sSql & ",H15803 =  " _
                & Decimal.Parse(Me.H15803.Text).ToString()
        sSql = sSql & ",H11204 =  " _
                & Decimal.Parse(Me.H11204.Text).ToString()
        sSql = sSql & ",H11504 =  " _
                & Decimal.Parse(Me.H11504.Text).ToString()
        sSql = sSql & ",H11804 =  " _
                & Decimal.Parse(Me.H11804.Text).ToString()
        sSql = sSql & ",H13204 =  " _
                & Decimal.Parse(Me.H13204.Text).ToString()
        sSql = sSql & ",H13504 =  " _
                & Decimal.Parse(Me.H13504.Text).ToString()
        sSql = sSql & ",H13804 =  " _
                & Decimal.Parse(Me.H13804.Text).ToString()
        sSql = sSql & ",H13104 =  " _
                & Decimal.Parse(Me.H13104.Text).ToString()
        sSql = sSql & ",H13304 =  " _
                & Decimal.Parse(Me.H13304.Text).ToString()
        sSql = sSql & ",H13404 =  " _
                & Decimal.Parse(Me.H13404.Text).ToString()
        sSql = sSql & ",H13604 =  " _
                & Decimal.Parse(Me.H13604.Text).ToString()
        sSql = sSql & ",H13704 =  " _
                & Decimal.Parse(Me.H13704.Text).ToString()
        sSql = sSql & ",H13904 =  " _
                & Decimal.Parse(Me.H13904.Text).ToString()
        sSql = sSql & ",H14004 =  " _
                & Decimal.Parse(Me.H14004.Text).ToString()
        sSql = sSql & ",H15204 =  " _
                & Decimal.Parse(Me.H15204.Text).ToString()
        sSql = sSql & ",H15504 =  " _
                & Decimal.Parse(Me.H15504.Text).ToString()
        sSql = sSql & ",H15804 =  " _
                & Decimal.Parse(Me.H15804.Text).ToString()
        sSql = sSql & ",H112I =  " _
                & Decimal.Parse(Me.H112I.Text).ToString()
        sSql = sSql & ",H115I =  " _
                & Decimal.Parse(Me.H115I.Text).ToString()
        sSql = sSql & ",H118I =  " _
                & Decimal.Parse(Me.H118I.Text).ToString()
        sSql = sSql & ",H135I =  " _
                & Decimal.Parse(Me.H135I.Text).ToString()
        sSql = sSql & ",H132I =  " _
                & Decimal.Parse(Me.H132I.Text).ToString()
        sSql = sSql & ",H138I =  " _
                & Decimal.Parse(Me.H138I.Text).ToString()
        sSql = sSql & ",H131I =  " _
                & Decimal.Parse(Me.H131I.Text).ToString()
        sSql = sSql & ",H133I =  " _
                & Decimal.Parse(Me.H133I.Text).ToString()
        sSql = sSql & ",H134I =  " _
                & Decimal.Parse(Me.H134I.Text).ToString()
        sSql = sSql & ",H136I =  " _
                & Decimal.Parse(Me.H136I.Text).ToString()
        sSql = sSql & ",H137I =  " _
                & Decimal.Parse(Me.H137I.Text).ToString()
        sSql = sSql & ",H139I =  " _
                & Decimal.Parse(Me.H139I.Text).ToString()
        sSql = sSql & ",H140I =  " _
                & Decimal.Parse(Me.H140I.Text).ToString()
        sSql = sSql & ",H152I =  " _
                & Decimal.Parse(Me.H152I.Text).ToString()
        sSql = sSql & ",H155I =  " _
                & Decimal.Parse(Me.H155I.Text).ToString()
        sSql = sSql & ",H158I =  " _
                & Decimal.Parse(Me.H158I.Text).ToString()
        ' Stamps the shared new token, just as the other two builders do.
        sSql = sSql & ",UPDCHK = '" _
                    & gupdchk(0).ToString & "'"

        sSql = sSql _
                    & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " _
                    & "  and   都道府県番号 =  " _
                    & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                    & "   and   保険者番号 =  " _
                    & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        ' This table is checked against its own token, gupdchk(2), so each table can detect a
        ' change made by someone else independently of the other two.
        sSql = sSql & " AND UPDCHK = '" _
                    & gupdchk(2).ToString & "';"

        Sql_Update_Set_02 = sSql

    End Function

    ''' <summary>
    ''' Same pattern for 様式21HF43N, with fewer columns, and its row must still carry gupdchk(3).
    ''' </summary>
    Private Function Sql_Update_Set_03() As String
        Dim sSql As String = "UPDATE 様式21HF43N SET "

        sSql = sSql & " H17201 =  " _
                & Decimal.Parse(Me.H17201.Text).ToString()
        sSql = sSql & ",H17501 =  " _
                & Decimal.Parse(Me.H17501.Text).ToString()
        sSql = sSql & ",H17801 =  " _
                & Decimal.Parse(Me.H17801.Text).ToString()
        sSql = sSql & ",H19201 =  " _
                & Decimal.Parse(Me.H19201.Text).ToString()
        sSql = sSql & ",H19501 =  " _
                & Decimal.Parse(Me.H19501.Text).ToString()
        sSql = sSql & ",H19801 =  " _
                & Decimal.Parse(Me.H19801.Text).ToString()
        sSql = sSql & ",H17202 =  " _
                & Decimal.Parse(Me.H17202.Text).ToString()
        sSql = sSql & ",H17502 =  " _
                & Decimal.Parse(Me.H17502.Text).ToString()
        sSql = sSql & ",H17802 =  " _
                & Decimal.Parse(Me.H17802.Text).ToString()
        sSql = sSql & ",H19202 =  " _
                & Decimal.Parse(Me.H19202.Text).ToString()
        sSql = sSql & ",H19502 =  " _
                & Decimal.Parse(Me.H19502.Text).ToString()
        sSql = sSql & ",H19802 =  " _
                & Decimal.Parse(Me.H19802.Text).ToString()
        sSql = sSql & ",H17203 =  " _
                & Decimal.Parse(Me.H17203.Text).ToString()
        sSql = sSql & ",H17503 =  " _
                & Decimal.Parse(Me.H17503.Text).ToString()
        sSql = sSql & ",H17803 =  " _
                & Decimal.Parse(Me.H17803.Text).ToString()
        sSql = sSql & ",H19203 =  " _
                & Decimal.Parse(Me.H19203.Text).ToString()
        sSql = sSql & ",H19503 =  " _
                & Decimal.Parse(Me.H19503.Text).ToString()
        sSql = sSql & ",H19803 =  " _
                & Decimal.Parse(Me.H19803.Text).ToString()
        sSql = sSql & ",H17204 =  " _
                & Decimal.Parse(Me.H17204.Text).ToString()
        sSql = sSql & ",H17504 =  " _
                & Decimal.Parse(Me.H17504.Text).ToString()
        sSql = sSql & ",H17804 =  " _
                & Decimal.Parse(Me.H17804.Text).ToString()
        sSql = sSql & ",H19204 =  " _
                & Decimal.Parse(Me.H19204.Text).ToString()
        sSql = sSql & ",H19504 =  " _
                & Decimal.Parse(Me.H19504.Text).ToString()
        sSql = sSql & ",H19804 =  " _
                & Decimal.Parse(Me.H19804.Text).ToString()
        sSql = sSql & ",H172I =  " _
                & Decimal.Parse(Me.H172I.Text).ToString()
        sSql = sSql & ",H175I =  " _
                & Decimal.Parse(Me.H175I.Text).ToString()
        sSql = sSql & ",H178I =  " _
                & Decimal.Parse(Me.H178I.Text).ToString()
        sSql = sSql & ",H192I =  " _
                & Decimal.Parse(Me.H192I.Text).ToString()
        sSql = sSql & ",H195I =  " _
                & Decimal.Parse(Me.H195I.Text).ToString()
        sSql = sSql & ",H198I =  " _
                & Decimal.Parse(Me.H198I.Text).ToString()
        sSql = sSql & ",UPDCHK = '" _
                    & gupdchk(0).ToString & "'"

        sSql = sSql _
                    & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " _
                    & "  and   都道府県番号 =  " _
                    & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                    & "   and   保険者番号 =  " _
                    & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        ' If the row's UPDCHK no longer equals gupdchk(3), no row matches and nothing in this
        ' table is changed.
        sSql = sSql & " AND UPDCHK = '" _
                    & gupdchk(3).ToString & "';"

        Sql_Update_Set_03 = sSql

    End Function


    ''' <summary>
    ''' Only runs Data_Check; this handler opens no transaction and saves nothing itself.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click

        Data_Check()

    End Sub

    ''' <summary>
    ''' Saves the page data. The order of steps is guard check, token backup, connect, begin
    ''' transaction, Data_Update, ClsKousin, Data_Set, commit. Any exception in between rolls
    ''' everything back and restores the tokens.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        Dim odb As OdbcDbIf = New OdbcDbIf
        ' New String(8) allocates indices 0 through 8, which is nine slots and matches the nine
        ' elements copied below.
        Dim gupdchk_save As String() = New String(8) {}
        ' Holds the name of this handler, which is used as the error log entry and as the alert
        ' title.
        Dim nowMethodName As String = MethodBase.GetCurrentMethod.Name

        If Gamen_Check() = False Then
            Exit Sub
        End If

        ' The tokens are backed up before the Try block, so the catch block can put them back if a
        ' save fails part-way. gupdchk must hold at least nine elements, or Array.Copy throws here
        ' before any connection is opened.
        Array.Copy(gupdchk, gupdchk_save, 9)

        Try

            ' The connection is opened inside the Try, so the Finally block disconnects in every
            ' case once this line has been reached.
            odb.Connect("kokuho", "kokuho", "kokuho", -1)
            ' *** トランザクション開始 ***
            odb.BeginTransaction()

            ' Data_Update runs first so that the ClsKousin step and Data_Set work on the updated
            ' rows within the same transaction.
            Data_Update(odb)

            ' ClsKousin shares the open connection and is given the same year, prefecture and
            ' insurer values, which keeps its work inside this transaction.
            Dim ClsKousin As New ClsKousin(odb) With {
                .gﾈﾝﾄﾞ = gﾈﾝﾄﾞ,
                .gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                .gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            }
            ClsKousin.基021F4続更(0)

            ' Data_Set runs after the updates and before the commit, still on the same connection.
            Data_Set(odb)

            ' *** コミット ***
            odb.CommitTransaction()
            戻るボタン.OnClientClick = ""

            JMsgBox("データ登録", "入力したデータを登録しました。")

            戻るボタン.Focus()

        Catch ex As Exception

            ' ********** エラー処理 **********
            Array.Copy(gupdchk_save, gupdchk, 9)
            ' After restoring the backup, token 0 is blanked and the array is written to
            ' Session("UpdChk"). The failed attempt therefore does not keep the new token that was
            ' generated for it.
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            ' *** ロールバック ***
            odb.RollbackTransaction()
            ' The client IP, browser name and version, user id, page name, method name and
            ' exception details fill cm.ErrorLogMessageFormat for the error log.
            Dim ip As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browse As String = Me.Request.Browser.Browser & Me.Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ip, browse, guserid, "基021F4続画", nowMethodName, ex.Source, ex.Message))
            ' The exception message is shown in an alert. JMsgBox removes quotes and line breaks
            ' from it so it fits the script literal.
            JMsgBox(nowMethodName, ex.Message)

        Finally

            ' Disconnects on both the success path and the error path.
            odb.Disconnect()

        End Try

    End Sub

    ''' <summary>
    ''' Opens the formula PDF for the current year. For example, a year formatted by "yyyy" as four
    ''' digits gives the path "PDF/K020104FN_" followed by those four digits and ".pdf".
    ''' </summary>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click

        Window_Open("PDF/K020104FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub

    ''' <summary>
    ''' Leaves the page. It logs either a completed entry or a cancelled one before redirecting.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' When pm.gLock is 1, the user is redirected straight away. Response.Redirect(url) ends
        ' the response, so the logging below does not run.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick means 登録ボタン_Click committed a save on this page. Only in that
        ' case is ks.基S画 called for this year, prefecture and insurer.
        If 戻るボタン.OnClientClick = "" Then

            Dim ks As ClsKan = New ClsKan
            ks.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)

            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ) _
, Me.HNM.Text, "保険基盤", "入力処理（様式２－１号附表（その４）続き）", "")
        Else

            ' Any other value for OnClientClick is logged as a cancellation, and no follow-up call
            ' is made.
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ) _
, Me.HNM.Text, "保険基盤", "入力処理（様式２－１号附表（その４）続き）（キャンセル）", "")
        End If


        ' Goes back to the page stored in gmenu when it is set, and otherwise to the default menu.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    ''' <summary>
    ''' Emits a startup script that opens pName in a new window named pTitle, 900 by 750 pixels,
    ''' with scrollbars and resizing allowed.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")

        Dim sRan As New System.Random
        ' Next(99999) returns a value from 0 to 99998, and formatting it as "00000" gives keys
        ' such as "Key00042" for 42. Registrations whose random numbers differ get distinct keys,
        ' so each of them is emitted.
        Dim iKey As Integer = sRan.Next(99999)

        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & iKey.ToString("00000"), _
            "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")

    End Sub

    ''' <summary>
    ''' Shows a two-line browser alert. pMsg1 becomes the first line and pMsg2 the second.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        ' Only pMsg2 is stripped of CR, LF and both kinds of quote so it can sit inside the
        ' single-quoted script literal. For example, "can't" followed by a line break and "save"
        ' becomes "cantsave".
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")

        ' The key "Mess1" is fixed, so if several messages are raised in one request, only the
        ' first one registered is sent. The VB text "\n" reaches the script as a backslash and n,
        ' which the script reads as a line break.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", _
            "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")

    End Sub

End Class
