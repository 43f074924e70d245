' Builds a PDF progress report of 状況F rows and writes it straight to the client. Page_Load copies
' the session's Param_Struct into the page fields, and Sql_Select_Set then reads those fields to
' build one SELECT, so the copying must happen first. The query runs over ODBC, and its first
' table is bound to the RDLC report, rendered as PDF and sent with the response ended. On any
' other exception LogWrite records the error and client script shows an alert and closes the
' window, while Finally disconnects only a connection that was actually opened.
Imports Microsoft.Reporting.WebForms
Imports System.Data
Imports System.Data.Odbc
Imports System.Text

Public Class 進行状況JIT
    Inherits System.Web.UI.Page
    Private guserid As String
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Int32
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Int32
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Int32
    Private gmenu As String
    Private gikbn1 As Int32
    Private gikbn2 As Int32
    Private gikbn3 As Int32
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    Private gchkkey As String
    Private gupdchk(8) As String
    Private cm As New ClsCommon

    Private pm As ClsCommon.Param_Struct
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '' セッションが無ければタイムアウト
        If Session("Param") Is Nothing Then
            ' Redirect ends the response here, so the field copying below never runs when the
            ' session is missing.
            Call Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gmenu = pm.gmenu
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' Key is year of gﾈﾝﾄﾞ, year-month of gﾈﾝｹﾞﾂ, two-digit TCD, three-digit HCD and two-digit
        ' div, e.g. 2019/04/01, 2019/06/01, 13, 5, 1 give "20192019061300501".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        Dim rootpath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim odbc1 As OdbcDbIf = New OdbcDbIf
        Dim ds1 As DataSet = New DataSet("DataSet1")
        Dim rds As ReportDataSource = New ReportDataSource
        ' Set only after Connect returns, so Finally never calls Disconnect on a connection that
        ' failed to open.
        Dim ConnectF As Boolean = False

        Dim strSQL As String

        'SQL文取得
        strSQL = Sql_Select_Set()

        Try
            'ODBC接続文字列
            odbc1.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            ConnectF = True

            'SQL実行
            ds1 = odbc1.ExecuteSql3(strSQL, -1)

            ReportViewer1.Reset()
            'Report1 RDLCファイル指定
            ReportViewer1.LocalReport.ReportPath = rootpath & "進行状況JIT.rdlc"

            'ReportDataSourceのDataTableを設定
            rds.Name = "DataSet1"
            ' Only the first result table is used, and it is bound under the name "DataSet1".
            rds.Value = ds1.Tables(0)

            'データソース設定
            ReportViewer1.LocalReport.DataSources.Add(rds)

            '-------------------------------
            'クライアントへ応答を直接書き込み
            '-------------------------------
            Dim pdfBytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            ' Response.End below raises ThreadAbortException, which the empty Catch swallows so a
            ' normal finish is not logged as an error.
            Response.BinaryWrite(pdfBytes)
            'クライアントへ応答終了（メモリストリーム以降、処理を行わない）
            Response.End()

        Catch tEx As System.Threading.ThreadAbortException

        Catch ex As Exception
            ''ログ出力
            LogWrite("進行状況JIT", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)

            '印刷画面起動時に例外発生

            'JScript整形
            Dim sb As New StringBuilder
            ' The client function alerts the failure and closes the print window; the startup
            ' script registered below calls it on load.
            sb.Append("function ExceptionClose() {")
            sb.Append(" alert('Page_Load \n印刷画面起動時にエラーが発生しました。');")
            sb.Append(" window.close();")
            sb.Append("}")

            'JScriptの登録
            ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "ExceptionClose", sb.ToString(), True)

            'JScriptの実行 
            ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ExceptionClose", "ExceptionClose();", True)

        Finally

            If ConnectF = True Then
                odbc1.Disconnect()
            End If

            ' ds1 was created before the Try, so it can be disposed even when ExecuteSql3 failed.
            ds1.Dispose()
            rds = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' SQL文取得処理
    ''' </summary>
    ''' <returns>SQL文を返す</returns>
    ''' <remarks>SQL文を宣言及び設定し、最後にSQL文を返す</remarks>
    Private Function Sql_Select_Set() As String

        Dim strSQL As String

        Sql_Select_Set = ""

        'SELECT文生成
        strSQL = "select "
        strSQL += " tb1.NENDO as tb1_NENDO"
        strSQL += ",tb1.TCD as tb1_TCD"
        strSQL += ",tb1.HCD as tb1_HCD"
        strSQL += ",tb1.完了F as tb1_完了F"
        strSQL += ",tb1.印刷日付 as tb1_印刷日付"
        strSQL += ",to_char(tb1.印刷時間,'HH24:MI:SS') as tb1_印刷時間"
        ' Era labels for two years before, one year before, the current year and the next year of
        ' gﾈﾝﾄﾞ, with spaces removed, are sent as constant columns for the report header.
        strSQL += ",'" & cm.GetWareki(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki02"
        strSQL += ",'" & cm.GetWareki(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki01"

        strSQL += ",'" & cm.GetWareki(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"

        strSQL += ",'" & cm.GetWareki(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki1"

        strSQL += ", hm1.TNM as hm1_TNM"
        strSQL += ", hm1.HNM as hm1_HNM"
        strSQL += ", tm1.TNM as tm1_TNM"
        ' Shows oldhcd when it is positive, otherwise hcd, zero-padded to three digits, e.g. 7
        ' becomes "007".
        strSQL += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL += ", gm1.GENGO as gm1_GENGO"
        strSQL += ", gm1.SDATE as gm1_SDATE"
        strSQL += ", gm2.GENGO as gm2_GENGO"
        strSQL += ", gm2.SDATE as gm2_SDATE"

        strSQL += ", gm3.GENGO as gm3_GENGO"
        strSQL += ", gm3.SDATE as gm3_SDATE"

        ' 件子 counts completed rows (完了F = 1) and 件母 counts all rows for the same year, prefecture
        ' and DIV 'T', so every output row carries the prefecture-wide totals rather than per-row
        ' values.
        strSQL += $", (Select Count(*) As Cnt From 状況F As jo Where jo.NENDO = '{gﾈﾝﾄﾞ}' And jo.TCD = {gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ} And jo.DIV = 'T' And jo.完了F = 1) as 件子"
        strSQL += $", (Select Count(*) As Cnt From 状況F As jo Where jo.NENDO = '{gﾈﾝﾄﾞ}' And jo.TCD = {gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ} And jo.DIV = 'T') as 件母"

        ' HCD 1–299, 0 or 999 go back three months from gﾈﾝｹﾞﾂ, all others two; e.g. gﾈﾝｹﾞﾂ
        ' 2019/06/01 gives 2019/03/01 for HCD 150 and 2019/04/01 for HCD 300.
        Dim dtmWK As DateTime = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' The date is embedded through its default string conversion, so the column format follows
        ' the server culture.
        strSQL += ",'" & dtmWK & "' as stuki"

        strSQL += " from 状況F as tb1"
        strSQL += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        strSQL += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"

        'R1.5変更 2018/10/16
        If gﾈﾝﾄﾞ = "2019/01/01" Then
            ' When gﾈﾝﾄﾞ is 2019/01/01, the gm1 era is the one covering five months later
            ' (2019/06/01) instead of the year start.
            strSQL += " left join GENGO as gm1 on gm1.SDATE <= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"
            'R2.2
        Else
            ' gm1 is the era whose SDATE–EDATE range contains gﾈﾝﾄﾞ, compared as yyyyMMdd strings;
            ' gm2 and gm3 below do the same for gﾈﾝｹﾞﾂ and dtmWK.
            strSQL += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        End If
        'R2.3
        strSQL += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        'R2.3
        strSQL += " left join GENGO as gm3 on gm3.SDATE <= '" & dtmWK.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & dtmWK.ToString("yyyyMMdd") & "'"

        ' Rows are limited to the session's year, prefecture and DIV 'T', the same scope as the
        ' two count subqueries.
        strSQL += "  where tb1.NENDO =  '" & gﾈﾝﾄﾞ & "' "
        strSQL += " and  tb1.TCD =  " + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        strSQL += " and  tb1.DIV = 'T'"

        strSQL += " ORDER BY  tb1.HCD ASC"

        strSQL += ";"

        Sql_Select_Set = strSQL

    End Function

    ''' <summary>
    ''' 処理終了メッセージ 表示処理
    ''' </summary>
    ''' <param name="pMsg1">1行目表示文字列</param>
    ''' <param name="pMsg2">2行目表示文字列</param>
    ''' <remarks>処理終了メッセージの表示処理</remarks>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim strMsg As String

        Dim strScript As String = "<script language=javascript>"

        ' The VB literal "\n" reaches JavaScript unchanged, so the alert shows pMsg1 and pMsg2 on
        ' two lines.
        strMsg = "alert('" + pMsg1 + "\n" + pMsg2 + "');"

        Dim strEnd As String = "</script>"

        ' The script is written directly into the response body rather than registered through
        ' ScriptManager.
        Response.Write(strScript + strMsg + strEnd)

    End Sub

    ''' <summary>
    ''' ログ出力
    ''' </summary>
    Private Sub LogWrite(ClassName As String, FunctionName As String, ex As System.Exception)

        Dim UserHost As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim UserBrowser As String = Request.Browser.Browser & Request.Browser.Version
        Dim SessionID As String = String.Empty
        Dim userid As String = guserid

        ' Placeholders take client IP, browser, session ID, user, class, method, exception source
        ' and message in that order.
        Const LOG_LABEL As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"

        'ユーザID取得
        If String.Empty.Equals(userid) = True AndAlso Not (Session("USERID") Is Nothing) Then
            ' The session USERID is used only when guserid is exactly the empty string; a Nothing
            ' guserid does not match String.Empty.Equals and is logged as is.
            userid = CType(Session("USERID"), String)
        End If
        '(デバッグ用）セッションID取得
        If Not (Session Is Nothing) Then
            SessionID = Session.SessionID
        End If

        cm.LogWrite(String.Format(LOG_LABEL, UserHost, UserBrowser, SessionID, userid, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub

End Class
