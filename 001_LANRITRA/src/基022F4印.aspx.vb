''' <summary>
''' Renders a PDF report as the response to a page request. On load it takes the parameter structure
''' from the session and copies its values into page fields. It then builds one SELECT statement
''' from those fields, runs it through an ODBC wrapper, binds the first result table to a local RDLC
''' report and writes the rendered bytes. Sql_Select_Set reads the year, month, prefecture number,
''' insurer number and selection flag from these fields, so it works only after Page_Load has set
''' them. An error other than the abort raised by Response.End goes to JMsgBox as a script alert,
''' and once the Try block is entered the Finally block closes the connection.
''' </summary>
Public Class 基022F4印
    Inherits System.Web.UI.Page

    Dim guserid As String
    ''' <summary>
    ''' Prefecture and insurer numbers from the session, inserted unquoted into the SQL as integers
    ''' and zero-padded to two and three digits in gchkkey.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Report month: it sets the era lookup for gm2 and is the base for the stuki date derived in
    ''' Sql_Select_Set.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' Report year: formatted as yyyy or yyyyMMdd in some places, but compared in the WHERE clause
    ''' through its default string conversion.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    ''' <summary>
    ''' 0 restricts the query to the session's insurer, and 1 takes every insurer whose master row
    ''' has SEL = 1. Any other value matches no rows.
    ''' </summary>
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String
    Dim gupdchk(8) As String
    Private cm As New ClsCommon
    Private pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Response.Redirect(url) ends the response by raising ThreadAbortException, so the field
        ' copies below do not run after a timeout.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' The cast sits outside the Try block, so a session value of another type raises
            ' InvalidCastException unhandled.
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

        ' Year, year-month, prefecture, insurer and division are concatenated. For example 2019,
        ' 2019-10, 13, 5 and 1 give "2019" + "201910" + "13" + "005" + "01" = "20192019101300501".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' Physical path of the application root, where the .rdlc report definition is expected to
        ' be found.
        Dim filePath = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        Dim ifUtl As OdbcDbIf = New OdbcDbIf()
        Dim ds As DataSet = New DataSet("DataSet1")
        Dim rds As Microsoft.Reporting.WebForms.ReportDataSource = New Microsoft.Reporting.WebForms.ReportDataSource()
        Dim strSql As String
        strSql = Sql_Select_Set()
        Try
            ' The connection must be open before ExecuteSql3, and the Finally block closes it.
            ifUtl.Connect("kokuho", "kokuho", "kokuho", -1)
            ' Only Tables(0) of the returned DataSet is used; a query with no rows still renders
            ' the report, just without data rows.
            ds = ifUtl.ExecuteSql3(strSql, -1)
            ' Reset clears any earlier report definition and data sources, so the one source added
            ' below is the only one bound.
            ReportViewer1.Reset()

            ReportViewer1.LocalReport.ReportPath = filePath & "基022F4印.rdlc"
            ' The name must match the dataset name inside the RDLC definition; a mismatch makes
            ' Render throw, and the general Catch reports it.
            rds.Name = "DataSet1"
            rds.Value = ds.Tables(0) 'DataTable 
            ReportViewer1.LocalReport.DataSources.Add(rds)

            Dim reportType As String = "PDF"
            Dim mimeType As String = Nothing
            Dim encoding As String = Nothing
            Dim fileNameExtension As String = Nothing
            Dim streams As String() = Nothing
            Dim warnings As Microsoft.Reporting.WebForms.Warning() = Nothing
            ' Renders to PDF with no device info; the out parameters (mime type, encoding,
            ' streams, warnings) are filled but not read afterwards.
            Dim byteReportContents As Byte() = ReportViewer1.LocalReport.Render(reportType, Nothing, mimeType, encoding, fileNameExtension, streams, warnings)

            'PDF出力
            Response.ContentType = "Application/pdf"
            ' The raw PDF bytes become the body of the response.
            Response.BinaryWrite(byteReportContents)

            ds.Dispose()
            rds = Nothing

            ' Ends the response after the bytes are sent. The ThreadAbortException this raises
            ' must be caught before the general Exception handler, or every successful run would
            ' also produce an alert.
            Response.End()
        Catch ex As System.Threading.ThreadAbortException
            'Response.End()をするとThreadAbortExceptionが発生するため何もしない
        Catch ex As Exception
            ' The procedure name and the exception text are shown together in a browser alert.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs after success, after the abort from Response.End and after any error.
            ifUtl.Disconnect()
        End Try

    End Sub
    '***************************************************
    'param1     :   なし
    'retu      :   string      [O]  取得SQL文
    '処理説明   :   表示用SQL文作成
    '***************************************************
    Private Function Sql_Select_Set() As String
        ' Each column is aliased with its table prefix, so same-named columns from different
        ' tables stay distinct in the result DataTable.
        Dim wstr As String = ""
        wstr = "select "
        wstr = wstr & " tb1.年度 as tb1_年度"
        wstr = wstr & ",tb1.都道府県番号 as tb1_都道府県番号"
        wstr = wstr & ",tb1.保険者番号 as tb1_保険者番号"
        wstr = wstr & ",tb1.省令8条 as tb1_省令8条"
        wstr = wstr & ",tb1.H091I as tb1_H091I"
        wstr = wstr & ",tb1.H092I as tb1_H092I"
        wstr = wstr & ",tb1.H093I as tb1_H093I"
        wstr = wstr & ",tb1.H094I as tb1_H094I"
        wstr = wstr & ",tb1.H095I as tb1_H095I"
        wstr = wstr & ",tb1.H096I as tb1_H096I"
        wstr = wstr & ",tb1.H097I as tb1_H097I"
        wstr = wstr & ",tb1.H098I as tb1_H098I"
        wstr = wstr & ",tb1.H099I as tb1_H099I"
        wstr = wstr & ",tb1.H100I as tb1_H100I"
        wstr = wstr & ",tb1.H09101 as tb1_H09101"
        wstr = wstr & ",tb1.H09102 as tb1_H09102"
        wstr = wstr & ",tb1.H09103 as tb1_H09103"
        wstr = wstr & ",tb1.H09104 as tb1_H09104"
        wstr = wstr & ",tb1.H09201 as tb1_H09201"
        wstr = wstr & ",tb1.H09202 as tb1_H09202"
        wstr = wstr & ",tb1.H09203 as tb1_H09203"
        wstr = wstr & ",tb1.H09204 as tb1_H09204"
        wstr = wstr & ",tb1.H09301 as tb1_H09301"
        wstr = wstr & ",tb1.H09302 as tb1_H09302"
        wstr = wstr & ",tb1.H09303 as tb1_H09303"
        wstr = wstr & ",tb1.H09304 as tb1_H09304"
        wstr = wstr & ",tb1.H09401 as tb1_H09401"
        wstr = wstr & ",tb1.H09402 as tb1_H09402"
        wstr = wstr & ",tb1.H09403 as tb1_H09403"
        wstr = wstr & ",tb1.H09404 as tb1_H09404"
        wstr = wstr & ",tb1.H09501 as tb1_H09501"
        wstr = wstr & ",tb1.H09502 as tb1_H09502"
        wstr = wstr & ",tb1.H09503 as tb1_H09503"
        wstr = wstr & ",tb1.H09504 as tb1_H09504"
        wstr = wstr & ",tb1.H09601 as tb1_H09601"
        wstr = wstr & ",tb1.H09602 as tb1_H09602"
        wstr = wstr & ",tb1.H09603 as tb1_H09603"
        wstr = wstr & ",tb1.H09604 as tb1_H09604"
        wstr = wstr & ",tb1.H09701 as tb1_H09701"
        wstr = wstr & ",tb1.H09702 as tb1_H09702"
        wstr = wstr & ",tb1.H09703 as tb1_H09703"
        wstr = wstr & ",tb1.H09704 as tb1_H09704"
        wstr = wstr & ",tb1.H09801 as tb1_H09801"
        wstr = wstr & ",tb1.H09802 as tb1_H09802"
        wstr = wstr & ",tb1.H09803 as tb1_H09803"
        wstr = wstr & ",tb1.H09804 as tb1_H09804"
        wstr = wstr & ",tb1.H09901 as tb1_H09901"
        wstr = wstr & ",tb1.H09902 as tb1_H09902"
        wstr = wstr & ",tb1.H09903 as tb1_H09903"
        wstr = wstr & ",tb1.H09904 as tb1_H09904"
        wstr = wstr & ",tb1.H10001 as tb1_H10001"
        wstr = wstr & ",tb1.H10002 as tb1_H10002"
        wstr = wstr & ",tb1.H10003 as tb1_H10003"
        wstr = wstr & ",tb1.H10004 as tb1_H10004"
        wstr = wstr & ",tb1.H01001 as tb1_H01001"
        wstr = wstr & ",tb1.H01002 as tb1_H01002"
        wstr = wstr & ",tb1.H01003 as tb1_H01003"
        wstr = wstr & ",tb1.H01004 as tb1_H01004"
        ' Second joined table, matched to tb1 on year, prefecture and insurer.
        wstr = wstr & ",tb2.H112I as tb2_H112I"
        wstr = wstr & ",tb2.H115I as tb2_H115I"
        wstr = wstr & ",tb2.H118I as tb2_H118I"
        wstr = wstr & ",tb2.H131I as tb2_H131I"
        wstr = wstr & ",tb2.H132I as tb2_H132I"
        wstr = wstr & ",tb2.H152I as tb2_H152I"
        wstr = wstr & ",tb2.H133I as tb2_H133I"
        wstr = wstr & ",tb2.H134I as tb2_H134I"
        wstr = wstr & ",tb2.H136I as tb2_H136I"
        wstr = wstr & ",tb2.H137I as tb2_H137I"
        wstr = wstr & ",tb2.H139I as tb2_H139I"
        wstr = wstr & ",tb2.H140I as tb2_H140I"
        wstr = wstr & ",tb2.H158I as tb2_H158I"
        wstr = wstr & ",tb2.H138I as tb2_H138I"
        wstr = wstr & ",tb2.H135I as tb2_H135I"
        wstr = wstr & ",tb2.H155I as tb2_H155I"
        wstr = wstr & ",tb2.H11201 as tb2_H11201"
        wstr = wstr & ",tb2.H11202 as tb2_H11202"
        wstr = wstr & ",tb2.H11203 as tb2_H11203"
        wstr = wstr & ",tb2.H11204 as tb2_H11204"
        wstr = wstr & ",tb2.H11501 as tb2_H11501"
        wstr = wstr & ",tb2.H11502 as tb2_H11502"
        wstr = wstr & ",tb2.H11503 as tb2_H11503"
        wstr = wstr & ",tb2.H11504 as tb2_H11504"
        wstr = wstr & ",tb2.H11801 as tb2_H11801"
        wstr = wstr & ",tb2.H11802 as tb2_H11802"
        wstr = wstr & ",tb2.H11803 as tb2_H11803"
        wstr = wstr & ",tb2.H11804 as tb2_H11804"
        wstr = wstr & ",tb2.H13201 as tb2_H13201"
        wstr = wstr & ",tb2.H13202 as tb2_H13202"
        wstr = wstr & ",tb2.H13203 as tb2_H13203"
        wstr = wstr & ",tb2.H13204 as tb2_H13204"
        wstr = wstr & ",tb2.H15201 as tb2_H15201"
        wstr = wstr & ",tb2.H15202 as tb2_H15202"
        wstr = wstr & ",tb2.H15203 as tb2_H15203"
        wstr = wstr & ",tb2.H15204 as tb2_H15204"
        wstr = wstr & ",tb2.H13501 as tb2_H13501"
        wstr = wstr & ",tb2.H13502 as tb2_H13502"
        wstr = wstr & ",tb2.H13503 as tb2_H13503"
        wstr = wstr & ",tb2.H13504 as tb2_H13504"
        wstr = wstr & ",tb2.H15501 as tb2_H15501"
        wstr = wstr & ",tb2.H15502 as tb2_H15502"
        wstr = wstr & ",tb2.H15503 as tb2_H15503"
        wstr = wstr & ",tb2.H15504 as tb2_H15504"
        wstr = wstr & ",tb2.H13801 as tb2_H13801"
        wstr = wstr & ",tb2.H13802 as tb2_H13802"
        wstr = wstr & ",tb2.H13803 as tb2_H13803"
        wstr = wstr & ",tb2.H13804 as tb2_H13804"
        wstr = wstr & ",tb2.H15801 as tb2_H15801"
        wstr = wstr & ",tb2.H15802 as tb2_H15802"
        wstr = wstr & ",tb2.H15803 as tb2_H15803"
        wstr = wstr & ",tb2.H15804 as tb2_H15804"
        wstr = wstr & ",tb2.H13101 as tb2_H13101"
        wstr = wstr & ",tb2.H13102 as tb2_H13102"
        wstr = wstr & ",tb2.H13103 as tb2_H13103"
        wstr = wstr & ",tb2.H13104 as tb2_H13104"
        wstr = wstr & ",tb2.H13301 as tb2_H13301"
        wstr = wstr & ",tb2.H13302 as tb2_H13302"
        wstr = wstr & ",tb2.H13303 as tb2_H13303"
        wstr = wstr & ",tb2.H13304 as tb2_H13304"
        wstr = wstr & ",tb2.H13401 as tb2_H13401"
        wstr = wstr & ",tb2.H13402 as tb2_H13402"
        wstr = wstr & ",tb2.H13403 as tb2_H13403"
        wstr = wstr & ",tb2.H13404 as tb2_H13404"
        wstr = wstr & ",tb2.H13601 as tb2_H13601"
        wstr = wstr & ",tb2.H13602 as tb2_H13602"
        wstr = wstr & ",tb2.H13603 as tb2_H13603"
        wstr = wstr & ",tb2.H13604 as tb2_H13604"
        wstr = wstr & ",tb2.H13701 as tb2_H13701"
        wstr = wstr & ",tb2.H13702 as tb2_H13702"
        wstr = wstr & ",tb2.H13703 as tb2_H13703"
        wstr = wstr & ",tb2.H13704 as tb2_H13704"
        wstr = wstr & ",tb2.H13901 as tb2_H13901"
        wstr = wstr & ",tb2.H13902 as tb2_H13902"
        wstr = wstr & ",tb2.H13903 as tb2_H13903"
        wstr = wstr & ",tb2.H13904 as tb2_H13904"
        wstr = wstr & ",tb2.H14001 as tb2_H14001"
        wstr = wstr & ",tb2.H14002 as tb2_H14002"
        wstr = wstr & ",tb2.H14003 as tb2_H14003"
        wstr = wstr & ",tb2.H14004 as tb2_H14004"
        ' Third joined table, matched the same way as tb2.
        wstr = wstr & ",tb3.H172I as tb3_H172I"
        wstr = wstr & ",tb3.H192I as tb3_H192I"
        wstr = wstr & ",tb3.H175I as tb3_H175I"
        wstr = wstr & ",tb3.H178I as tb3_H178I"
        wstr = wstr & ",tb3.H195I as tb3_H195I"
        wstr = wstr & ",tb3.H198I as tb3_H198I"
        wstr = wstr & ",tb3.H17201 as tb3_H17201"
        wstr = wstr & ",tb3.H17202 as tb3_H17202"
        wstr = wstr & ",tb3.H17203 as tb3_H17203"
        wstr = wstr & ",tb3.H17204 as tb3_H17204"
        wstr = wstr & ",tb3.H19201 as tb3_H19201"
        wstr = wstr & ",tb3.H19202 as tb3_H19202"
        wstr = wstr & ",tb3.H19203 as tb3_H19203"
        wstr = wstr & ",tb3.H19204 as tb3_H19204"
        wstr = wstr & ",tb3.H17501 as tb3_H17501"
        wstr = wstr & ",tb3.H17502 as tb3_H17502"
        wstr = wstr & ",tb3.H17503 as tb3_H17503"
        wstr = wstr & ",tb3.H17504 as tb3_H17504"
        wstr = wstr & ",tb3.H17801 as tb3_H17801"
        wstr = wstr & ",tb3.H17802 as tb3_H17802"
        wstr = wstr & ",tb3.H17803 as tb3_H17803"
        wstr = wstr & ",tb3.H17804 as tb3_H17804"
        wstr = wstr & ",tb3.H19501 as tb3_H19501"
        wstr = wstr & ",tb3.H19502 as tb3_H19502"
        wstr = wstr & ",tb3.H19503 as tb3_H19503"
        wstr = wstr & ",tb3.H19504 as tb3_H19504"
        wstr = wstr & ",tb3.H19801 as tb3_H19801"
        wstr = wstr & ",tb3.H19802 as tb3_H19802"
        wstr = wstr & ",tb3.H19803 as tb3_H19803"
        wstr = wstr & ",tb3.H19804 as tb3_H19804"
        wstr = wstr & ", hm1.TNM as hm1_TNM"
        wstr = wstr & ", hm1.HNM as hm1_HNM"
        wstr = wstr & ", tm1.TNM as tm1_TNM"
        ' A positive old insurer code takes precedence over the current one, and FM000 pads it to
        ' three digits. For example, oldhcd 0 and hcd 7 give '007', while oldhcd 12 gives '012'.
        wstr = wstr & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        wstr = wstr & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Check time formatted as a 24-hour clock string.
        wstr = wstr & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' Era name and start date for three dates: the year (gm1), the month (gm2) and stuki
        ' (gm3).
        wstr = wstr & ", gm1.GENGO as gm1_GENGO"
        wstr = wstr & ", gm1.SDATE as gm1_SDATE"
        wstr = wstr & ", gm2.GENGO as gm2_GENGO"
        wstr = wstr & ", gm2.SDATE as gm2_SDATE"
        wstr = wstr & ", gm3.GENGO as gm3_GENGO"
        wstr = wstr & ", gm3.SDATE as gm3_SDATE"

        '2019/10/21 追加
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And
                            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or
                            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or
                            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999,
                            DateAdd("m", -3, gﾈﾝｹﾞﾂ),
                            DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' stuki is three months before the report month when the insurer number is 0, 999 or in
        ' 1–299, and two months before otherwise. And binds tighter than Or. For example, month
        ' 2019-10-01 gives 2019-07-01 for insurer 150 and 2019-08-01 for insurer 300. Here it is
        ' embedded through Date's default string conversion, but in the gm3 join it is formatted
        ' as yyyyMMdd.
        wstr = wstr & ",'" & stuki & "' as stuki"
        ' The inner joins keep an insurer only if all three tables have a row for the same year,
        ' prefecture and insurer.
        wstr = wstr & " from 様式22HF4 as tb1"
        wstr = wstr & " inner join 様式22HF42 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        wstr = wstr & " inner join 様式22HF43 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' The left joins leave master names null rather than dropping the row when no master entry
        ' exists.
        wstr = wstr & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        wstr = wstr & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping by every selected column removes identical status rows, and only DIV 'K' rows
        ' join. Distinct check dates or times for one key still repeat the tb1 row.
        wstr = wstr & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間" &
                      " from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1" &
                      " on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' GENGO date ranges are compared as yyyyMMdd strings. If no range covers the date the era
        ' columns are null, and overlapping ranges would duplicate rows.
        wstr = wstr & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        wstr = wstr & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        wstr = wstr & " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"

        ' gikbn1 is written in as a literal, so the database picks the branch: 0 means the session
        ' insurer only, and 1 means insurers marked SEL = 1. Both branches also require Y022F = 1
        ' for the year, and each scalar subquery must return at most one row.
        wstr = wstr & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() &
                      "  and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") " &
                      " or  ( " & gikbn1.ToString() & " = 1  and   (select SEL from 保険者マスタ where " &
                      " TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))" &
                      "  and   (select Y022F from 基様式選択表 where  NENDO =  " & "'" & gﾈﾝﾄﾞ & "'" & " and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        ' Sorted by year, prefecture and insurer, which sets the order of rows in the report.
        wstr = wstr & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        wstr = wstr & ";"
        ' The function returns its value by assigning to its own name.
        Sql_Select_Set = wstr

    End Function
    ''' <summary>
    ''' Writes a script block that shows an alert. JavaScriptStringEncode escapes quotes and line
    ''' breaks so neither message can end the string literal, and \n puts the two messages on
    ''' separate lines.
    ''' </summary>
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        Dim ss As String = "<script language=javascript>"
        ss = ss & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        ss = ss & "</script>"
        Response.Write(ss)

    End Sub

End Class
