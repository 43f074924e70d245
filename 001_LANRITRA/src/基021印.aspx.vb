' Renders the 基021印 report as a PDF written straight into the HTTP response. Page_Load copies the
' selection parameters from the session's Param_Struct into page fields. Sql_Select_Set then turns
' those fields into one SELECT over 様式2H joined to its master tables. The first DataTable of the
' result is bound as "DataSet1" to a local RDLC report and rendered. Errors other than the thread
' abort from ending the response reach the user as a JavaScript alert through JMsgBox.
Imports System.Data.SqlClient
Imports System.Web.UI

Public Class 基021印
    Inherits System.Web.UI.Page
    Dim guserid As String

    ''' <summary>
    ''' These fields are filled from the session on every load, and Sql_Select_Set reads them, so it
    ''' must run after Page_Load has copied them.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String
    ''' <summary>
    ''' Declared with upper bound 8, so it holds nine entries, indexes 0 to 8.
    ''' </summary>
    Dim gupdchk(8) As String    '作成改変ﾃﾞｰﾀ


    Dim cm As New ClsCommon     'ClsCommonクラスのインスタンスを作成

    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '別ウィンドウで再表示
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = DirectCast(Session("Param"), ClsCommon.Param_Struct)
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

        ' Key layout is year (4) + year-month (6) + prefecture (2) + insurer (3) + div (2).
        ' Example: year 2020, May 2020, prefecture 7, insurer 12 and div 3 give
        ' "20202020050701203". d2 and d3 zero-pad but do not cut longer numbers.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        Dim strPath As String
        Dim strSql As String

        ' Physical path of the application root, where the RDLC file is expected to sit.
        strPath = HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim objCon As OdbcDbIf = New OdbcDbIf

        Dim ds As New DataSet("DataSet1")
        Dim rptDataSource1 As New Microsoft.Reporting.WebForms.ReportDataSource()

        strSql = Sql_Select_Set()

        Try
            objCon.Connect("kokuho", "kokuho", "kokuho", -1)
            ds = objCon.ExecuteSql3(strSql, -1)

            ' Reset clears any earlier report definition and data sources, so the single Add below
            ' leaves exactly one source.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = strPath & "基021印.rdlc"

            ' This name must match the dataset name inside the RDLC, or the report cannot find its
            ' rows. Only the first table of the result is bound.
            rptDataSource1.Name = "DataSet1"
            rptDataSource1.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rptDataSource1)

            Dim reportType As String = "PDF"

            Dim mimeType As String = Nothing, encoding As String = Nothing, extension As String = Nothing
            Dim streams() As String = Nothing, warnings() As Microsoft.Reporting.WebForms.Warning = Nothing

            ' Renders to PDF bytes with no device info. Render fills the out parameters, but
            ' nothing here reads them.
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render(reportType, Nothing, mimeType, encoding, extension, streams, warnings)

            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End aborts the thread with ThreadAbortException. The first Catch swallows
            ' it so that no alert is written after the PDF bytes.
            Response.End()

            ds.Dispose()
            rptDataSource1 = Nothing
        Catch ex1 As System.Threading.ThreadAbortException
            '強制遷移でメッセージが表示されるエラー発生の場合
        Catch ex As Exception
            ' Any other failure, whether connection, query or rendering, goes to the browser as an
            ' alert titled with this method's name.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs on every path, including the abort raised by Response.End.
            objCon.Disconnect()
        End Try
    End Sub

    '**********************************************************************
    '　機能：SQL作成
    '　引数；NONE
    '　戻値：String - Sql - 作成したSql
    '**********************************************************************
    Private Function Sql_Select_Set() As String
        ' Every tb1 column is aliased with a tb1_ prefix, and joined columns get their own
        ' prefixes, so no two result names collide and the RDLC fields can refer to these aliases.
        Dim Sql As String = ""

        Sql = "select "
        Sql = Sql & " tb1.年度 as tb1_年度"
        Sql = Sql & ",tb1.H056 as tb1_H056"
        Sql = Sql & ",tb1.H057 as tb1_H057"
        Sql = Sql & ",tb1.H058 as tb1_H058"
        Sql = Sql & ",tb1.H059 as tb1_H059"
        Sql = Sql & ",tb1.H022 as tb1_H022"
        Sql = Sql & ",tb1.H041 as tb1_H041"
        Sql = Sql & ",tb1.H011 as tb1_H011"
        Sql = Sql & ",tb1.H012 as tb1_H012"
        Sql = Sql & ",tb1.H013 as tb1_H013"
        Sql = Sql & ",tb1.H014 as tb1_H014"
        Sql = Sql & ",tb1.H015 as tb1_H015"
        Sql = Sql & ",tb1.H016 as tb1_H016"
        Sql = Sql & ",tb1.H017 as tb1_H017"
        Sql = Sql & ",tb1.H018 as tb1_H018"
        Sql = Sql & ",tb1.H019 as tb1_H019"
        Sql = Sql & ",tb1.H020 as tb1_H020"
        Sql = Sql & ",tb1.H071 as tb1_H071"
        Sql = Sql & ",tb1.H078 as tb1_H078"
        Sql = Sql & ",tb1.H079 as tb1_H079"
        Sql = Sql & ",tb1.H080 as tb1_H080"
        Sql = Sql & ",tb1.H081 as tb1_H081"
        Sql = Sql & ",tb1.H088 as tb1_H088"
        Sql = Sql & ",tb1.H089 as tb1_H089"
        Sql = Sql & ",tb1.H090 as tb1_H090"
        Sql = Sql & ",tb1.H091 as tb1_H091"
        Sql = Sql & ",tb1.H092 as tb1_H092"
        Sql = Sql & ",tb1.H093 as tb1_H093"
        Sql = Sql & ",tb1.H094 as tb1_H094"
        Sql = Sql & ",tb1.H095 as tb1_H095"
        Sql = Sql & ",tb1.H096 as tb1_H096"
        Sql = Sql & ",tb1.H097 as tb1_H097"
        Sql = Sql & ",tb1.H098 as tb1_H098"
        Sql = Sql & ",tb1.H099 as tb1_H099"
        Sql = Sql & ",tb1.H100 as tb1_H100"
        Sql = Sql & ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql = Sql & ",tb1.保険者番号 as tb1_保険者番号"
        Sql = Sql & ",tb1.省令8条 as tb1_省令8条"
        Sql = Sql & ",tb1.H060 as tb1_H060"
        Sql = Sql & ",tb1.H014A as tb1_H014A"
        Sql = Sql & ",tb1.H013A as tb1_H013A"
        Sql = Sql & ",tb1.H015A as tb1_H015A"
        Sql = Sql & ",tb1.H016A as tb1_H016A"
        Sql = Sql & ",tb1.H081A as tb1_H081A"
        Sql = Sql & ",tb1.H088A as tb1_H088A"
        Sql = Sql & ",tb1.H089A as tb1_H089A"
        Sql = Sql & ",tb1.H090A as tb1_H090A"
        Sql = Sql & ",tb1.H092A as tb1_H092A"
        Sql = Sql & ",tb1.H095A as tb1_H095A"
        Sql = Sql & ",tb1.H098A as tb1_H098A"
        Sql = Sql & ",tb1.A111 as tb1_A111"
        Sql = Sql & ",tb1.A112 as tb1_A112"
        Sql = Sql & ",tb1.A113 as tb1_A113"
        Sql = Sql & ",tb1.A114 as tb1_A114"
        Sql = Sql & ",tb1.A115 as tb1_A115"
        Sql = Sql & ",tb1.A116 as tb1_A116"
        Sql = Sql & ",tb1.A117 as tb1_A117"
        Sql = Sql & ",tb1.A118 as tb1_A118"
        Sql = Sql & ",tb1.A119 as tb1_A119"
        Sql = Sql & ",tb1.A120 as tb1_A120"
        Sql = Sql & ",tb1.A112A as tb1_A112A"
        Sql = Sql & ",tb1.A115A as tb1_A115A"
        Sql = Sql & ",tb1.A118A as tb1_A118A"
        Sql = Sql & ",tb1.H023 as tb1_H023"
        Sql = Sql & ",tb1.H024 as tb1_H024"
        Sql = Sql & ",tb1.H025 as tb1_H025"
        Sql = Sql & ",tb1.H026 as tb1_H026"
        Sql = Sql & ",tb1.H027 as tb1_H027"
        Sql = Sql & ",tb1.H028 as tb1_H028"
        Sql = Sql & ",tb1.H029 as tb1_H029"
        Sql = Sql & ",tb1.H030 as tb1_H030"
        Sql = Sql & ",tb1.H024A as tb1_H024A"
        Sql = Sql & ",tb1.H023A as tb1_H023A"
        Sql = Sql & ",tb1.H025A as tb1_H025A"
        Sql = Sql & ",tb1.H026A as tb1_H026A"
        Sql = Sql & ",tb1.H092B as tb1_H092B"
        Sql = Sql & ",tb1.H013B as tb1_H013B"
        Sql = Sql & ",tb1.H014B as tb1_H014B"
        Sql = Sql & ",tb1.H015B as tb1_H015B"
        Sql = Sql & ",tb1.H016B as tb1_H016B"
        Sql = Sql & ",tb1.H023B as tb1_H023B"
        Sql = Sql & ",tb1.H024B as tb1_H024B"
        Sql = Sql & ",tb1.H025B as tb1_H025B"
        Sql = Sql & ",tb1.H026B as tb1_H026B"
        Sql = Sql & ",tb1.H081B as tb1_H081B"
        Sql = Sql & ",tb1.H088B as tb1_H088B"
        Sql = Sql & ",tb1.H089B as tb1_H089B"
        Sql = Sql & ",tb1.H090B as tb1_H090B"
        Sql = Sql & ",tb1.H095B as tb1_H095B"
        Sql = Sql & ",tb1.H098B as tb1_H098B"
        Sql = Sql & ",tb1.A112B as tb1_A112B"
        Sql = Sql & ",tb1.A115B as tb1_A115B"
        Sql = Sql & ",tb1.A118B as tb1_A118B"
        Sql = Sql & ", hm1.TNM as hm1_TNM"
        Sql = Sql & ", hm1.HNM as hm1_HNM"
        Sql = Sql & ", tm1.TNM as tm1_TNM"
        ' Uses the old insurer code when it is positive, otherwise the current one. to_char with
        ' FM000 zero-pads to three digits, so 7 becomes 007.
        Sql = Sql & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        Sql = Sql & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        Sql = Sql & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        Sql = Sql & ", gm1.GENGO as gm1_GENGO"
        Sql = Sql & ", gm1.SDATE as gm1_SDATE"
        Sql = Sql & ", gm2.GENGO as gm2_GENGO"
        Sql = Sql & ", gm2.SDATE as gm2_SDATE"
        Sql = Sql & ", gm3.GENGO as gm3_GENGO"
        Sql = Sql & ", gm3.SDATE as gm3_SDATE"

        ' VB And binds tighter than Or, so the test reads as (1 to 299) or 0 or 999. Those insurer
        ' numbers step back three months from the year-month and all others step back two. With a
        ' year-month of 2020-05-01, insurer 12 gives 2020-02-01 and insurer 300 gives 2020-03-01.
        ' IIf evaluates both DateAdd calls and returns Object, hence the CDate.
        Dim s_date As Date = CDate(IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, (DateAdd("m", -3, gﾈﾝｹﾞﾂ)), (DateAdd("m", -2, gﾈﾝｹﾞﾂ))))

        ' The date is embedded as a string literal through VB's default Date-to-String conversion,
        ' so its text follows the server's current culture. The same value appears in every row as
        ' stuki.
        Sql = Sql & ",'" & s_date & "' as stuki"

        Sql = Sql & " from 様式2H as tb1"
        ' Left joins keep every 様式2H row even when a master row is missing, and the columns from
        ' that missing row come back null.
        Sql = Sql & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        Sql = Sql & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping on every selected column collapses duplicate status rows before the join. Only
        ' rows with DIV 'K' attach.
        Sql = Sql & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Picks the GENGO row whose SDATE to EDATE range contains the year date, comparing
        ' yyyyMMdd strings. gm2 and gm3 do the same for the year-month and for s_date. When no
        ' range matches, that alias's columns are null.
        Sql = Sql & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql = Sql & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql = Sql & " left join GENGO as gm3 on gm3.SDATE <= '" & s_date.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & s_date.ToString("yyyyMMdd") & "'"
        ' gikbn1 = 0 restricts the result to the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. gikbn1 = 1 takes
        ' every insurer in the prefecture whose master SEL is 1, and any other value matches no
        ' rows. In every case the insurer's Y02 flag in 基様式選択表 for the year must be 1. The year
        ' literal uses the default Date-to-String conversion, as stuki does.
        Sql = Sql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" & _
         "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "  and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" & _
         "  or  ( " & gikbn1.ToString() & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))" & _
         "  and   (select Y02 from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        ' Sorting by year, prefecture and insurer makes multi-insurer output print in
        ' insurer-number order.
        Sql = Sql & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        Sql = Sql & ";"


        Return Sql
    End Function

    '**************************************
    '　ﾒｯｾｰｼﾞﾎﾞｯｸｽ表示関数
    '　引数；PMsg1    - ﾀｲﾄﾙ
    '      ：PMsg2    - ﾒｯｾｰｼﾞ
    '**************************************
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        'コード
        Dim sJavaScript As String

        sJavaScript = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and backslashes so both messages stay inside the
        ' single-quoted literal. "\n" is a literal backslash-n, which JavaScript turns into a line
        ' break between title and message.
        sJavaScript = sJavaScript & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        sJavaScript = sJavaScript & "</script>"

        ' Written into the response body, so the alert fires when the browser parses this output.
        Response.Write(sJavaScript)
    End Sub

End Class
