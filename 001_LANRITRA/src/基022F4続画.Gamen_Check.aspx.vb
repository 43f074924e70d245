Imports System.Data.Odbc
Imports System.Web.UI.WebControls
Imports CHKIB.cund

Partial Class 基022F4続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Gate that 登録ボタン_Click runs before any database work. A False result makes the handler exit
    ''' before it connects, takes a snapshot or opens a transaction, so nothing is written or
    ''' logged.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        Dim iRtn As Integer = 0
        Dim txtbox As TextBox = Nothing

        ' The failure branch raises its alert through JMsgBox and returns False so the caller
        ' stops. JMsgBox only queues a client script, so the alert appears after the response is
        ' rendered, not at this point.
        If (iRtn <> 0) Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            Call txtbox.Focus()
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Builds, but does not run, one UPDATE statement for 様式22HF4N from the page's textboxes. Each
    ''' numeric box goes through Decimal.Parse with the current culture, so an empty or non-numeric
    ''' box throws FormatException, which reaches the Try in 登録ボタン_Click. Leading and trailing
    ''' spaces and group separators are accepted, so " 1,234 " is written as 1234.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim strSql As String
        '*-------------------------------------------------------------------------------
        '*　ＳＱＬ文の作成
        '*-------------------------------------------------------------------------------
        'データ更新（様式22HF4N）
        strSql = "UPDATE 様式22HF4N SET "

        strSql &= " H09201 =  " & Decimal.Parse(H09201.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09501 =  " & Decimal.Parse(H09501.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09801 =  " & Decimal.Parse(H09801.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09101 =  " & Decimal.Parse(H09101.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09301 =  " & Decimal.Parse(H09301.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09401 =  " & Decimal.Parse(H09401.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09601 =  " & Decimal.Parse(H09601.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09701 =  " & Decimal.Parse(H09701.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09901 =  " & Decimal.Parse(H09901.Text).ToString   '療養費等給付決定件数
        strSql &= ",H10001 =  " & Decimal.Parse(H10001.Text).ToString   '療養費等給付決定件数
        ' Text columns are passed through cm.SanitizeSQL and wrapped in single quotes. The numeric
        ' columns around them are written bare, with no quotes.
        strSql &= ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        strSql &= ",H09202 =  " & Decimal.Parse(H09202.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09502 =  " & Decimal.Parse(H09502.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09802 =  " & Decimal.Parse(H09802.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09102 =  " & Decimal.Parse(H09102.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09302 =  " & Decimal.Parse(H09302.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09402 =  " & Decimal.Parse(H09402.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09602 =  " & Decimal.Parse(H09602.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09702 =  " & Decimal.Parse(H09702.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09902 =  " & Decimal.Parse(H09902.Text).ToString   '療養費等給付決定件数
        strSql &= ",H10002 =  " & Decimal.Parse(H10002.Text).ToString   '療養費等給付決定件数
        strSql &= ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        strSql &= ",H09203 =  " & Decimal.Parse(H09203.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09503 =  " & Decimal.Parse(H09503.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09803 =  " & Decimal.Parse(H09803.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09103 =  " & Decimal.Parse(H09103.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09303 =  " & Decimal.Parse(H09303.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09403 =  " & Decimal.Parse(H09403.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09603 =  " & Decimal.Parse(H09603.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09703 =  " & Decimal.Parse(H09703.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09903 =  " & Decimal.Parse(H09903.Text).ToString   '療養費等給付決定件数
        strSql &= ",H10003 =  " & Decimal.Parse(H10003.Text).ToString   '療養費等給付決定件数
        strSql &= ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        strSql &= ",H09204 =  " & Decimal.Parse(H09204.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09504 =  " & Decimal.Parse(H09504.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09804 =  " & Decimal.Parse(H09804.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09104 =  " & Decimal.Parse(H09104.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09304 =  " & Decimal.Parse(H09304.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09404 =  " & Decimal.Parse(H09404.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09604 =  " & Decimal.Parse(H09604.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09704 =  " & Decimal.Parse(H09704.Text).ToString   '療養費等給付決定件数
        strSql &= ",H09904 =  " & Decimal.Parse(H09904.Text).ToString   '療養費等給付決定件数
        strSql &= ",H10004 =  " & Decimal.Parse(H10004.Text).ToString   '療養費等給付決定件数
        strSql &= ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        strSql &= ",H092I =  " & Decimal.Parse(H092I.Text).ToString     '内）重度
        strSql &= ",H095I =  " & Decimal.Parse(H095I.Text).ToString     '内）重度
        strSql &= ",H098I =  " & Decimal.Parse(H098I.Text).ToString     '内）重度
        strSql &= ",H091I =  " & Decimal.Parse(H091I.Text).ToString     '内）重度
        strSql &= ",H093I =  " & Decimal.Parse(H093I.Text).ToString     '内）重度
        strSql &= ",H094I =  " & Decimal.Parse(H094I.Text).ToString     '内）重度
        strSql &= ",H096I =  " & Decimal.Parse(H096I.Text).ToString     '内）重度
        strSql &= ",H097I =  " & Decimal.Parse(H097I.Text).ToString     '内）重度
        strSql &= ",H099I =  " & Decimal.Parse(H099I.Text).ToString     '内）重度
        strSql &= ",H100I =  " & Decimal.Parse(H100I.Text).ToString     '内）重度
        ' The key columns in SET come from the TCD and HCD boxes, but the WHERE clause finds the
        ' row by the session-held keys, so the stored keys take whatever the boxes hold. Parsing
        ' drops leading zeros, so a box showing "01" is written as 1.
        strSql &= ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        strSql &= ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        strSql &= ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' Writes the new stamp gupdchk(0) while the WHERE clause below requires the stamp this
        ' table had when it was read, gupdchk(1). If another save has changed UPDCHK since then,
        ' no row matches and the statement updates zero rows.
        strSql &= ",UPDCHK = '" & gupdchk(0) & "'"

        ' The row is chosen by 年度 as a quoted literal and by the prefecture and insurer numbers as
        ' bare numbers, all taken from the page-level keys rather than the textboxes.
        strSql &= "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" _
                & "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The statement ends with a semicolon and is returned to the caller, which decides when it
        ' is run.
        strSql &= " AND UPDCHK = '" & gupdchk(1) & "';"

        Return (strSql)
    End Function

    ''' <summary>
    ''' Same pattern as Sql_Update_Set_01, for 様式22HF42N. Only numeric columns are set, and neither
    ''' text nor key columns are touched. A failed Decimal.Parse on any box throws before a string
    ''' is returned.
    ''' </summary>
    Private Function Sql_Update_Set_02() As String
        Dim strSql As String
        '*-------------------------------------------------------------------------------
        '*　ＳＱＬ文の作成
        '*-------------------------------------------------------------------------------
        'データ更新（様式22HF42N）
        strSql = "UPDATE 様式22HF42N SET "
        strSql &= " H11201 =  " & Decimal.Parse(H11201.Text).ToString   '療養費等給付決定件数
        strSql &= ",H11501 =  " & Decimal.Parse(H11501.Text).ToString   '療養費等給付決定件数
        strSql &= ",H11801 =  " & Decimal.Parse(H11801.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13501 =  " & Decimal.Parse(H13501.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13801 =  " & Decimal.Parse(H13801.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13201 =  " & Decimal.Parse(H13201.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13101 =  " & Decimal.Parse(H13101.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13301 =  " & Decimal.Parse(H13301.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13401 =  " & Decimal.Parse(H13401.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13601 =  " & Decimal.Parse(H13601.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13701 =  " & Decimal.Parse(H13701.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13901 =  " & Decimal.Parse(H13901.Text).ToString   '療養費等給付決定件数
        strSql &= ",H14001 =  " & Decimal.Parse(H14001.Text).ToString   '療養費等給付決定件数
        strSql &= ",H15201 =  " & Decimal.Parse(H15201.Text).ToString   '療養費等給付決定件数
        strSql &= ",H15501 =  " & Decimal.Parse(H15501.Text).ToString   '療養費等給付決定件数
        strSql &= ",H15801 =  " & Decimal.Parse(H15801.Text).ToString   '療養費等給付決定件数
        strSql &= ",H11202 =  " & Decimal.Parse(H11202.Text).ToString   '療養費等給付決定件数
        strSql &= ",H11502 =  " & Decimal.Parse(H11502.Text).ToString   '療養費等給付決定件数
        strSql &= ",H11802 =  " & Decimal.Parse(H11802.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13502 =  " & Decimal.Parse(H13502.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13802 =  " & Decimal.Parse(H13802.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13202 =  " & Decimal.Parse(H13202.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13102 =  " & Decimal.Parse(H13102.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13302 =  " & Decimal.Parse(H13302.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13402 =  " & Decimal.Parse(H13402.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13602 =  " & Decimal.Parse(H13602.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13702 =  " & Decimal.Parse(H13702.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13902 =  " & Decimal.Parse(H13902.Text).ToString   '療養費等給付決定件数
        strSql &= ",H14002 =  " & Decimal.Parse(H14002.Text).ToString   '療養費等給付決定件数
        strSql &= ",H15202 =  " & Decimal.Parse(H15202.Text).ToString   '療養費等給付決定件数
        strSql &= ",H15502 =  " & Decimal.Parse(H15502.Text).ToString   '療養費等給付決定件数
        strSql &= ",H15802 =  " & Decimal.Parse(H15802.Text).ToString   '療養費等給付決定件数
        strSql &= ",H11203 =  " & Decimal.Parse(H11203.Text).ToString   '療養費等給付決定件数
        strSql &= ",H11503 =  " & Decimal.Parse(H11503.Text).ToString   '療養費等給付決定件数
        strSql &= ",H11803 =  " & Decimal.Parse(H11803.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13503 =  " & Decimal.Parse(H13503.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13803 =  " & Decimal.Parse(H13803.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13203 =  " & Decimal.Parse(H13203.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13103 =  " & Decimal.Parse(H13103.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13303 =  " & Decimal.Parse(H13303.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13403 =  " & Decimal.Parse(H13403.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13603 =  " & Decimal.Parse(H13603.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13703 =  " & Decimal.Parse(H13703.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13903 =  " & Decimal.Parse(H13903.Text).ToString   '療養費等給付決定件数
        strSql &= ",H14003 =  " & Decimal.Parse(H14003.Text).ToString   '療養費等給付決定件数
        strSql &= ",H15203 =  " & Decimal.Parse(H15203.Text).ToString   '療養費等給付決定件数
        strSql &= ",H15503 =  " & Decimal.Parse(H15503.Text).ToString   '療養費等給付決定件数
        strSql &= ",H15803 =  " & Decimal.Parse(H15803.Text).ToString   '療養費等給付決定件数
        strSql &= ",H11204 =  " & Decimal.Parse(H11204.Text).ToString   '療養費等給付決定件数
        strSql &= ",H11504 =  " & Decimal.Parse(H11504.Text).ToString   '療養費等給付決定件数
        strSql &= ",H11804 =  " & Decimal.Parse(H11804.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13504 =  " & Decimal.Parse(H13504.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13804 =  " & Decimal.Parse(H13804.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13204 =  " & Decimal.Parse(H13204.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13104 =  " & Decimal.Parse(H13104.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13304 =  " & Decimal.Parse(H13304.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13404 =  " & Decimal.Parse(H13404.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13604 =  " & Decimal.Parse(H13604.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13704 =  " & Decimal.Parse(H13704.Text).ToString   '療養費等給付決定件数
        strSql &= ",H13904 =  " & Decimal.Parse(H13904.Text).ToString   '療養費等給付決定件数
        strSql &= ",H14004 =  " & Decimal.Parse(H14004.Text).ToString   '療養費等給付決定件数
        strSql &= ",H15204 =  " & Decimal.Parse(H15204.Text).ToString   '療養費等給付決定件数
        strSql &= ",H15504 =  " & Decimal.Parse(H15504.Text).ToString   '療養費等給付決定件数
        strSql &= ",H15804 =  " & Decimal.Parse(H15804.Text).ToString   '療養費等給付決定件数
        strSql &= ",H112I =  " & Decimal.Parse(H112I.Text).ToString     '内）重度
        strSql &= ",H115I =  " & Decimal.Parse(H115I.Text).ToString     '内）重度
        strSql &= ",H118I =  " & Decimal.Parse(H118I.Text).ToString     '内）重度
        strSql &= ",H135I =  " & Decimal.Parse(H135I.Text).ToString     '内）重度
        strSql &= ",H132I =  " & Decimal.Parse(H132I.Text).ToString     '内）重度
        strSql &= ",H138I =  " & Decimal.Parse(H138I.Text).ToString     '内）重度
        strSql &= ",H131I =  " & Decimal.Parse(H131I.Text).ToString     '内）重度
        strSql &= ",H133I =  " & Decimal.Parse(H133I.Text).ToString     '内）重度
        strSql &= ",H134I =  " & Decimal.Parse(H134I.Text).ToString     '内）重度
        strSql &= ",H136I =  " & Decimal.Parse(H136I.Text).ToString     '内）重度
        strSql &= ",H137I =  " & Decimal.Parse(H137I.Text).ToString     '内）重度
        strSql &= ",H139I =  " & Decimal.Parse(H139I.Text).ToString     '内）重度
        strSql &= ",H140I =  " & Decimal.Parse(H140I.Text).ToString     '内）重度
        strSql &= ",H152I =  " & Decimal.Parse(H152I.Text).ToString     '内）重度
        strSql &= ",H155I =  " & Decimal.Parse(H155I.Text).ToString     '内）重度
        strSql &= ",H158I =  " & Decimal.Parse(H158I.Text).ToString     '内）重度
        ' The new stamp is the shared gupdchk(0). The WHERE clause below checks this table's own
        ' earlier stamp, gupdchk(2), so each table is guarded separately.
        strSql &= ",UPDCHK = '" & gupdchk(0) & "'"

        strSql &= "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" _
                & "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        strSql &= " AND UPDCHK = '" & gupdchk(2) & "';"

        Return (strSql)
    End Function

    ''' <summary>
    ''' Same pattern again, for 様式22HF43N, with fewer columns. Its concurrency check compares UPDCHK
    ''' against gupdchk(3).
    ''' </summary>
    Private Function Sql_Update_Set_03() As String
        Dim strSql As String
        '*-------------------------------------------------------------------------------
        '*　ＳＱＬ文の作成
        '*-------------------------------------------------------------------------------
        'データ更新（様式22HF43N）
        strSql = "UPDATE 様式22HF43N SET "
        strSql &= " H17201 =  " & Decimal.Parse(H17201.Text).ToString   '療養費等給付決定件数
        strSql &= ",H17501 =  " & Decimal.Parse(H17501.Text).ToString   '療養費等給付決定件数
        strSql &= ",H17801 =  " & Decimal.Parse(H17801.Text).ToString   '療養費等給付決定件数
        strSql &= ",H19201 =  " & Decimal.Parse(H19201.Text).ToString   '療養費等給付決定件数
        strSql &= ",H19501 =  " & Decimal.Parse(H19501.Text).ToString   '療養費等給付決定件数
        strSql &= ",H19801 =  " & Decimal.Parse(H19801.Text).ToString   '療養費等給付決定件数
        strSql &= ",H17202 =  " & Decimal.Parse(H17202.Text).ToString   '療養費等給付決定件数
        strSql &= ",H17502 =  " & Decimal.Parse(H17502.Text).ToString   '療養費等給付決定件数
        strSql &= ",H17802 =  " & Decimal.Parse(H17802.Text).ToString   '療養費等給付決定件数
        strSql &= ",H19202 =  " & Decimal.Parse(H19202.Text).ToString   '療養費等給付決定件数
        strSql &= ",H19502 =  " & Decimal.Parse(H19502.Text).ToString   '療養費等給付決定件数
        strSql &= ",H19802 =  " & Decimal.Parse(H19802.Text).ToString   '療養費等給付決定件数
        strSql &= ",H17203 =  " & Decimal.Parse(H17203.Text).ToString   '療養費等給付決定件数
        strSql &= ",H17503 =  " & Decimal.Parse(H17503.Text).ToString   '療養費等給付決定件数
        strSql &= ",H17803 =  " & Decimal.Parse(H17803.Text).ToString   '療養費等給付決定件数
        strSql &= ",H19203 =  " & Decimal.Parse(H19203.Text).ToString   '療養費等給付決定件数
        strSql &= ",H19503 =  " & Decimal.Parse(H19503.Text).ToString   '療養費等給付決定件数
        strSql &= ",H19803 =  " & Decimal.Parse(H19803.Text).ToString   '療養費等給付決定件数
        strSql &= ",H17204 =  " & Decimal.Parse(H17204.Text).ToString   '療養費等給付決定件数
        strSql &= ",H17504 =  " & Decimal.Parse(H17504.Text).ToString   '療養費等給付決定件数
        strSql &= ",H17804 =  " & Decimal.Parse(H17804.Text).ToString   '療養費等給付決定件数
        strSql &= ",H19204 =  " & Decimal.Parse(H19204.Text).ToString   '療養費等給付決定件数
        strSql &= ",H19504 =  " & Decimal.Parse(H19504.Text).ToString   '療養費等給付決定件数
        strSql &= ",H19804 =  " & Decimal.Parse(H19804.Text).ToString   '療養費等給付決定件数
        strSql &= ",H172I =  " & Decimal.Parse(H172I.Text).ToString     '内）重度
        strSql &= ",H175I =  " & Decimal.Parse(H175I.Text).ToString     '内）重度
        strSql &= ",H178I =  " & Decimal.Parse(H178I.Text).ToString     '内）重度
        strSql &= ",H192I =  " & Decimal.Parse(H192I.Text).ToString     '内）重度
        strSql &= ",H195I =  " & Decimal.Parse(H195I.Text).ToString     '内）重度
        strSql &= ",H198I =  " & Decimal.Parse(H198I.Text).ToString     '内）重度
        ' The same new stamp gupdchk(0) is written to all three tables, so after a save their
        ' UPDCHK values match.
        strSql &= ",UPDCHK = '" & gupdchk(0) & "'"

        strSql &= "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" _
                & "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        strSql &= " AND UPDCHK = '" & gupdchk(3) & "';"

        Return (strSql)
    End Function

    ''' <summary>
    ''' Runs Data_Check directly, without Gamen_Check and without opening the connection or
    ''' transaction that 登録ボタン_Click uses.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        Call Data_Check()
    End Sub

    ''' <summary>
    ''' 登録ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        ' Saves the screen. Every step from Data_Update through Data_Set runs on one connection
        ' inside one transaction, so a failure in any step rolls back all of them. The page state
        ' in gupdchk is restored from a snapshot when that happens.
        Dim OdbcDb As New OdbcDbIf
        ' Nine slots, indices 0 to 8, to hold the nine elements copied from gupdchk. The copy
        ' needs gupdchk to have at least nine elements, and it runs before the Try, so a shorter
        ' array would throw outside this handler's error handling.
        Dim saveupdchk(8) As String
        ' The running method's name, 登録ボタン_Click, is used as the log entry's function field and as
        ' the alert title on failure.
        Dim cFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        'データチェック
        If Gamen_Check() = False Then
            Exit Sub
        End If

        'ワーク変数をセーブ
        Array.Copy(gupdchk, saveupdchk, 9)
        ' The snapshot above is taken before the Try so the Catch can put gupdchk back exactly as
        ' it was before this attempt.
        Try
            OdbcDb.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            ' The transaction has to start before Data_Update, because that step and the later
            ' writes must commit or roll back together.
            OdbcDb.BeginTransaction()
            '最新更新日時チェック
            Call Data_Update(OdbcDb)
            '*------------------------------------------------*
            '*　処理確認ＯＫの場合は、データベースを更新する。*
            '*------------------------------------------------*

            Dim kousin As New ClsKousin(OdbcDb)
            ' The three keys are copied onto ClsKousin before 基022F4続更 is called, so that call
            ' works on the same year, prefecture and insurer as this page.
            kousin.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            kousin.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            kousin.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            kousin.基022F4続更(0)

            ' Data_Set runs on the same OdbcDb after the ClsKousin step. Commit is reached only if
            ' every preceding call returned without throwing.
            Data_Set(OdbcDb)

            OdbcDb.CommitTransaction()
            ' An empty OnClientClick is the flag 戻るボタン_Click reads to choose the normal-exit path,
            ' which releases the lock and logs a plain end instead of a cancel. This line runs
            ' only after a successful commit.
            Me.戻るボタン.OnClientClick = ""
            JMsgBox("データ登録", "入力したデータを登録しました。")
            ' Focus moves to the back button because the save is finished.
            Me.戻るボタン.Focus()
        Catch ex As Exception
            ' Restores every gupdchk element from the snapshot, then empties element 0 and stores
            ' the array in Session("UpdChk"). The next attempt therefore starts from the restored
            ' stamps rather than values changed during the failed run.
            Array.Copy(saveupdchk, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            ' Rollback runs after the session update, so the database and the restored stamps both
            ' return to their state before the click.
            OdbcDb.RollbackTransaction()
            ' The log line records the client address, the browser name with its version, the user
            ' id, the screen name, the method name, and the exception's source and message, in the
            ' order set by cm.ErrorLogMessageFormat.
            Dim IP As String = Web.HttpContext.Current.Request.UserHostAddress
            Dim Browser As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, IP, Browser, guserid, "基022F4続画", cFunctionName, ex.Source, ex.Message))
            ' The exception message is shown through JMsgBox, which strips line breaks and quotes
            ' from it before it is placed in the script.
            Call JMsgBox(cFunctionName, ex.Message)
        Finally
            ' Disconnect runs on both the success and failure paths. The early Exit Sub after
            ' Gamen_Check happens before Connect, so there is nothing to close in that case.
            OdbcDb.Disconnect()
        End Try
    End Sub

    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' The specification PDF is chosen by the year part of gﾈﾝﾄﾞ: a year Y opens
        ' PDF/K020204FN_Y.pdf in a window titled 計算式表示.
        Call Window_Open("PDF/K020204FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub

    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        ' When pm.gLock is 1, the handler leaves at once for gmenu, or for the default menu if
        ' gmenu is empty. Response.Redirect with one argument ends the response, so the lock
        ' release and logging below do not run.
        If pm.gLock = 1 Then
            If gmenu = "" Then Response.Redirect("基menu1.aspx") Else Response.Redirect(gmenu)
        End If
        ' An empty OnClientClick here means 登録ボタン_Click committed in this page's life. That path
        ' releases the lock through 漢.基S画 and logs a normal end; any other value logs the exit as
        ' a cancel.
        If 戻るボタン.OnClientClick = "" Then
            '*--------------------------------------------*
            '*　立ち上がった画面が入力で無ければ、排他を落とす(帳票を抜く)*
            '*--------------------------------------------*
            Dim 漢 As New ClsKan
            Call 漢.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            '*--------------------------------------------*
            '*　ログファイル書き込み（終了）*
            '*--------------------------------------------*
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－２号附表（その４）続き）", "")
        Else
            '*--------------------------------------------*
            '*　ログファイル書き込み（終了）*
            '*--------------------------------------------*
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－２号附表（その４）続き）（キャンセル）", "")
        End If
        ' Both paths end with a redirect to gmenu, or to the default menu when gmenu is empty.
        ' Anything placed after this line would not run, because the redirect ends the response.
        If gmenu = "" Then Response.Redirect("基MENU1.aspx") Else Response.Redirect(gmenu)
    End Sub

    ''' <summary>
    ''' Opens pName in a new browser window named pTitle, through a startup script that runs when
    ''' the page loads in the browser.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim rnd As New Random
        ' The script key needs to differ between calls, because a second registration with the
        ' same type and key is ignored. rnd.Next(99999) gives 0 to 99998, padded to five digits,
        ' so 42 becomes Key00042.
        Dim key As String = "Key" + rnd.Next(99999).ToString("00000")
        Const scriptFormat As String = "<script type='text/javascript'>window.open('{0}','{1}','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>"
        Dim script As String = String.Format(scriptFormat, pName, pTitle)
        Call ClientScript.RegisterStartupScript(Me.GetType(), key, script)
    End Sub

    ''' <summary>
    ''' Shows a browser alert with pMsg1 on the first line and pMsg2 on the second.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        '別窓を表示する為、改行コードを取る。
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The \n is passed to JavaScript unchanged, and JavaScript reads it as the line break
        ' between title and message.
        Const m_MsgBoxFormat As String = "<script type='text/javascript'>alert('{0}\n{1}'); </script>"
        Dim m_MsgBox As String = String.Format(m_MsgBoxFormat, pMsg1, pMsg2)
        ' The key is always "Mess1", and a repeated key for the same type is ignored. Only the
        ' first JMsgBox in a request reaches the browser, and later ones in that request are
        ' dropped.
        Call ClientScript.RegisterClientScriptBlock(Page.GetType, "Mess1", m_MsgBox)
    End Sub

End Class
