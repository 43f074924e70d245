' Builds a PDF report for one prefecture and year. Page_Load copies the session parameter struct
' into page fields, and Sql_Select_Set reads those fields to build one SQL query. The query covers
' the progress table joined with the aggregation, insurer, prefecture and three era lookups. The
' result goes through ODBC into a local RDLC report, which is rendered to PDF and written as the
' whole response. Failures are logged through LogWrite, and the browser gets a script that alerts
' and closes the window.
Imports System.Data.Odbc
Imports System.Text
Imports System.Web
Public Class 進行状況保未
    Inherits System.Web.UI.Page
    '**************ログインユーザＩＤ**************
    Dim guserid As String
    '***県コード
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer

    '***保険者
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer

    ''' <summary>
    ''' Year-month condition: it supplies the yyyyMM part of gchkkey, the date for the gm2 era join,
    ''' and the base for the stuki offset in Sql_Select_Set.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As DateTime
    ''' <summary>
    ''' Target year: it is matched against tb1.NENDO and picks the gm1 era row.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As DateTime

    '***処理区分
    Dim gdiv As Integer
    '***情報区分
    Dim gmenu As String

    'Wareki年号
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer

    'Wareki
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String

    Dim gchkkey As String
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct = Nothing

    ''' <summary>
    ''' Every field must be filled from the session before Sql_Select_Set runs, because the query
    ''' text is built from them.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'sessionを取得してる間に、別データが混じっている可能性があるので
        'この時点でデータチェック
        If (Session("Param")) Is Nothing Then
            ' Redirect ends the response by default, so nothing below runs when the session struct
            ' is missing.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType((Session("Param")), ClsCommon.Param_Struct)

        End If

        '*******************Session取得****************************************
        guserid = pm.guserid
        '***県コード
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ

        '***保険者
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        '****************対象条件********************************************
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ

        '***処理区分
        gdiv = pm.gdiv
        '***情報区分
        gmenu = pm.gmenu

        'Wareki年号
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3

        'Wareki
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3
        '*******************************************************************

        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")
        ' Physical application root with a trailing slash, so the report file name can be appended
        ' directly.
        Dim rptPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")        'アプリケーションの物理パス

        Dim getData As New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim rds As New Microsoft.Reporting.WebForms.ReportDataSource()    'ReportViewerにわたすデータソース
        Dim SqlStr As String
        SqlStr = Sql_Select_Set()


        Try

            getData.Connect("kokuho", "kokuho", "YOUR_PASSWORD", -1)
            ds = getData.ExecuteSql3(SqlStr, -1)

            '保存した時点で再表示する（Scriptのバグか？）
            ReportViewer1.Reset()
            'ReportViewerコントロールにレポートのパスを設定する。
            ReportViewer1.LocalReport.ReportPath = rptPath + "進行状況保未.rdlc"
            'データソースに表示用のData Tableを設定する。
            rds.Name = "DataSet1"
            ' Only the first returned table is bound, under the name the RDLC dataset is expected
            ' to use.
            rds.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rds)
            'ページをPDF表示する
            Dim bytes() As Byte = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End raises ThreadAbortException, which the next Catch swallows as normal
            ' completion.
            Response.End()

        Catch exabort As System.Threading.ThreadAbortException
            'このカットを通るのは上流でResponse.Endしたとき（処理は最後まで流れているのでエラーとみない）
        Catch ex As Exception
            LogWrite("進行状況保未", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Dim clsScript As New StringBuilder
            clsScript.Append("function ExceptionClose() {")
            clsScript.Append(" alert('Page_Load \n印刷画面起動時にエラーが発生しました。');")
            clsScript.Append(" window.close();")
            clsScript.Append("}")
            ' One call registers the function and the other registers the startup call; they share
            ' a key but are different registration kinds, so both are emitted.
            ClientScript.RegisterClientScriptBlock(Me.GetType(), "ExceptionClose", clsScript.ToString(), True)
            ClientScript.RegisterStartupScript(Me.GetType(), "ExceptionClose", "ExceptionClose();", True)
        Finally
            ' Runs after both success and the Response.End abort, so the connection is released
            ' either way.
            getData.Disconnect()
            ds.Dispose()
            rds = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Values are written straight into the SQL text rather than passed as parameters, so the
    ''' result is one complete statement ending in a semicolon.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim StrSQL As String = ""

        StrSQL = "select "
        '調状況Ｆ(tb1)
        StrSQL += " tb1.NENDO as tb1_NENDO"
        StrSQL += ",tb1.TCD as tb1_TCD"
        StrSQL += ",tb1.完了Ｆ as tb1_完了Ｆ"
        StrSQL += ",tb1.HCD as tb1_HCD"
        StrSQL += ",tb1.選択Ｆ as tb1_選択Ｆ"
        StrSQL += ",tb1.画面Ｆ as tb1_画面Ｆ"
        StrSQL += ",tb1.ﾁｪｯｸＦ as tb1_ﾁｪｯｸＦ"
        StrSQL += ",tb1.ﾁｪｯｸ日付 as tb1_ﾁｪｯｸ日付"
        StrSQL += ",to_char(tb1.ﾁｪｯｸ時間,'HH24:MI:SS') as tb1_ﾁｪｯｸ時間"
        StrSQL += ",tb1.印刷日付 as tb1_印刷日付"
        StrSQL += ",to_char(tb1.印刷時間,'HH24:MI:SS') as tb1_印刷時間"
        StrSQL += ",tb1.DIV as tb1_DIV"

        '県集計保険者(tb2)
        StrSQL += ",tb2.DIV as tb2_DIV"
        StrSQL += ",tb2.集計SEL01 as tb2_集計SEL01"

        '保険者マスタ(hm1)
        StrSQL += ", hm1.TNM as hm1_TNM"
        StrSQL += ", hm1.HNM as hm1_HNM"
        '都道府県マスタ(tm1)
        StrSQL += ", tm1.TNM as tm1_TNM"

        ' Prefers the old insurer code when it is positive. For example, oldhcd 0 and hcd 7 give
        ' "007".
        StrSQL += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        '元号(gm1)
        StrSQL += ", gm1.GENGO as gm1_GENGO"
        StrSQL += ", gm1.SDATE as gm1_SDATE"

        StrSQL += ", gm2.GENGO as gm2_GENGO"
        StrSQL += ", gm2.SDATE as gm2_SDATE"

        StrSQL += ", gm3.GENGO as gm3_GENGO"
        StrSQL += ", gm3.SDATE as gm3_SDATE"

        '*事前準備*
        'その他処理に使用する各種データを取得
        Dim lsStuki As Date
        ' And binds tighter than Or, so insurers 1–299, 0 and 999 go back three months and all
        ' others go back two. For example, year-month 2020/04/01 gives 2020/01/01 for insurer 150
        ' and 2020/02/01 for insurer 300.
        lsStuki = CDate(IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ)))
        ' CStr formats the date with the server's current culture.
        StrSQL = StrSQL + ",'" + CStr(lsStuki) + "' as stuki"


        '件数子
        StrSQL += ", (Select Count(*) As Cnt From 調状況Ｆ As jo" _
                & " Left Join 県集計保険者 As ho On jo.NENDO = ho.NENDO And jo.TCD = ho.TCD And jo.HCD = ho.HCD  And jo.DIV = ho.DIV" _
                & " Where jo.NENDO = tb1.NENDO And jo.TCD = tb1.TCD And jo.HCD Between 1 And 887 And jo.DIV = 'M' And jo.完了Ｆ = 1 And ho.集計SEL01 = 1 Group By jo.NENDO , jo.TCD) as 件子"
        '件数母
        StrSQL += ", (Select Count(*) As Cnt From 県集計保険者" _
                & " Where NENDO = tb1.NENDO And TCD = tb1.TCD And HCD Between 1 And 887 And DIV = 'M' And 集計SEL01 = 1 Group By TCD) as 件母"


        '保険者番号
        StrSQL = StrSQL + ",'" + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString.PadLeft(3, "0"c) + "' as HokensyaNo"

        'FROM
        '調状況Ｆ　as tb1
        StrSQL += " from 調状況Ｆ as tb1"
        '県集計保険者　as tb2
        StrSQL += " left join 県集計保険者 as tb2 on tb1.NENDO = tb2.NENDO and tb1.TCD =  tb2.TCD and tb1.HCD =  tb2.HCD and tb1.DIV =  tb2.DIV"
        '保険者マスタ　as hm1
        StrSQL += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        '都道府県マスタ　as tm1
        StrSQL += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"

        '元号マスタ　as gm1,gm2,gm3
        ' 2019年度の場合だけ 6/1満年度で判定

        If gﾈﾝﾄﾞ = CDate("2019/01/01") Then
            ' For year 2019/01/01 the era is looked up at five months later, '20190601'; other
            ' years use the year date itself. SDATE and EDATE are compared as yyyyMMdd strings.
            StrSQL += " left join GENGO as gm1 on gm1.SDATE <= '" + DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") + "' AND gm1.EDATE >= '" + DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") + "'"
        Else
            StrSQL += " left join GENGO as gm1 on gm1.SDATE <= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "' AND gm1.EDATE >= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "'"
        End If

        ' gm2 and gm3 use the same range pattern for the year-month and the stuki date.
        StrSQL += " left join GENGO as gm2 on gm2.SDATE <= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "' AND gm2.EDATE >= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "'"
        StrSQL += " left join GENGO as gm3 on gm3.SDATE <= '" + lsStuki.ToString("yyyyMMdd") + "' AND gm3.EDATE >= '" + lsStuki.ToString("yyyyMMdd") + "'"

        '抽出条件
        StrSQL = StrSQL + "  where tb1.NENDO =  '" + CStr(gﾈﾝﾄﾞ) + "'  and  tb1.TCD =  " + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString + " and  tb1.DIV = 'M'"


        'ソート順設定
        '保険者コード ASC
        StrSQL += " ORDER BY  tb1.HCD ASC"
        StrSQL += ";"

        Return StrSQL

    End Function
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim strScript As String

        ' The two messages are placed inside a single-quoted alert, separated by a newline escape,
        ' and written directly into the response output.
        strScript = "<script language=javascript>"
        strScript += "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        strScript += "</script>"

        Response.Write(strScript)
    End Sub

    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        Dim UserHostAddress As String = HttpContext.Current.Request.UserHostAddress
        Dim Browser As String = Request.Browser.Browser + Request.Browser.Version
        Dim strSSID As String = String.Empty
        Dim strID As String = guserid
        Dim FORMAT As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"
        ' Falls back to the session's USERID only when the page's user ID is empty.
        If String.Empty.Equals(strID) AndAlso Session("USERID") IsNot Nothing Then
            strID = CStr(Session("USERID"))
        End If
        If Session IsNot Nothing Then
            strSSID = Session.SessionID
        End If
        ' Arguments follow FORMAT's placeholders in order: address, browser, session ID, user,
        ' class_function, then the exception source and message.
        cm.LogWrite(String.Format(FORMAT, UserHostAddress, Browser, strSSID, strID, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub


End Class
