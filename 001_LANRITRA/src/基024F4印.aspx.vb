' Renders a PDF report when the page loads. It copies the session parameter block into page fields
' and builds a SQL query from those fields in Sql_Select_Set. It runs the query over ODBC, binds
' the first result table to a local RDLC report, and streams the rendered PDF bytes as the
' response. The fields must be filled before Sql_Select_Set runs, because the query text is built
' entirely from them. Failures are reported to the browser as a JavaScript alert through JMsgBox.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Public Class 基024F4印
    Inherits System.Web.UI.Page

    '## 2020/01/21 Ⅱ18,19表に１行目追加 ST
    '様式24-HF04 帳票作成
    Private guserid As String
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' The insurer number filters the query when gikbn1 is 0. Its range also decides how many
    ''' months Sql_Select_Set steps back from gﾈﾝｹﾞﾂ for zk_ymd.
    ''' </summary>
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' The year-month date. It is the base for zk_ymd and the date looked up in the GENGO table as
    ''' gm2.
    ''' </summary>
    Private gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' The year date. It is compared with tb1.年度 in the WHERE clause and looked up in the GENGO
    ''' table as gm1.
    ''' </summary>
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer
    Private gmenu As String
    ''' <summary>
    ''' Chooses the insurer filter in the WHERE clause. With 0, only the row for gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
    ''' matches. With 1, every insurer whose 保険者マスタ SEL is 1 matches. Any other value makes both
    ''' branches false, so no rows are returned.
    ''' </summary>
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    ''' <summary>
    ''' Fixed-width key built in Page_Load from the year, year-month, prefecture, insurer and
    ''' division. Zero padding keeps each part at a constant width.
    ''' </summary>
    Private gchkkey As String
    Private gupdchk(8) As String

    Private cm As New ClsCommon
    Private pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    ''' <summary>
    ''' Runs the whole request: load parameters, query, render, then write the PDF. Output goes
    ''' straight to the response rather than to page controls.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '## 2017/12/05 タイムアウト対応 ST
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        '## 2017/12/05 タイムアウト対応 ED

        'パラメータ取得
        guserid = pm.guserid

        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ      '## 2018/05/17 本社対応 保険者番号対応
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
        ' Example: year 2019, year-month June 2019, prefecture 5, insurer 12, division 1 gives
        ' "2019" & "201906" & "05" & "012" & "01" = "20192019060501201", which is 17 characters.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical path of the application root. The RDLC file is expected directly in that
        ' folder.
        Dim svpath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim DB As New OdbcDbIf
        Dim DS As New DataSet("DataSet1")
        Dim SqlStr As String

        Dim DtS1 As New Microsoft.Reporting.WebForms.ReportDataSource()

        ' The SQL is built before connecting because it depends only on the fields set above.
        SqlStr = Sql_Select_Set()

        Try
            DB.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            ' Only Tables(0) of the returned DataSet is passed to the report. An empty table still
            ' renders, just with no detail rows.
            DS = DB.ExecuteSql3(SqlStr, -1)

            ' Reset clears any earlier report definition and data sources before the path is set
            ' and the single source is added.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = svpath & "基024F4印.rdlc"

            ' The data source name must match the dataset name referenced inside the RDLC, or
            ' rendering fails.
            DtS1.Name = "DataSet1"
            DtS1.Value = DS.Tables(0)

            ReportViewer1.LocalReport.DataSources.Add(DtS1)

            Dim warnings() As Microsoft.Reporting.WebForms.Warning = Nothing
            Dim mimeType As String = Nothing
            Dim extension As String = Nothing
            Dim encoding As String = Nothing
            Dim bytes As Byte()
            Dim streamIds() As String = Nothing

            'ファイル出力タイプ
            bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamIds, warnings)

            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End raises ThreadAbortException. The first Catch absorbs it, so a
            ' successful render is not reported as an error, and the Finally block still
            ' disconnects.
            Response.End()

            DS.Dispose()
            DtS1 = Nothing
        Catch ex As System.Threading.ThreadAbortException
        Catch ex As Exception
            ' Connection, query and rendering failures end up here and are shown as an alert
            ' prefixed with the method name.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs on success, on the abort raised by Response.End and on failure, so the ODBC
            ' connection is always released.
            DB.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Builds one SELECT that joins the three form tables on year, prefecture and insurer. It adds
    ''' names from the master tables, the status row from 調状況Ｆ and three era lookups. Each column is
    ''' aliased with its table alias prefix, for example tb2_H112I, so the report sees distinct
    ''' field names.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim buf As String = ""

        '*** ヘッダー部を付加する ***
        buf = "select "
        buf += " tb1.年度 as tb1_年度"
        buf += ",tb1.都道府県番号 as tb1_都道府県番号"
        buf += ",tb1.保険者番号 as tb1_保険者番号"
        buf += ",tb1.省令8条 as tb1_省令8条"
        buf += ",tb1.H091I as tb1_H091I"
        buf += ",tb1.H092I as tb1_H092I"
        buf += ",tb1.H093I as tb1_H093I"
        buf += ",tb1.H094I as tb1_H094I"
        buf += ",tb1.H095I as tb1_H095I"
        buf += ",tb1.H096I as tb1_H096I"
        buf += ",tb1.H097I as tb1_H097I"
        buf += ",tb1.H098I as tb1_H098I"
        buf += ",tb1.H099I as tb1_H099I"
        buf += ",tb1.H100I as tb1_H100I"
        buf += ",tb1.H211I as tb1_H211I"
        buf += ",tb1.H212I as tb1_H212I"
        buf += ",tb1.H213I as tb1_H213I"
        buf += ",tb1.H09101 as tb1_H09101"
        buf += ",tb1.H09102 as tb1_H09102"
        buf += ",tb1.H09103 as tb1_H09103"
        buf += ",tb1.H09104 as tb1_H09104"
        buf += ",tb1.H09201 as tb1_H09201"
        buf += ",tb1.H09202 as tb1_H09202"
        buf += ",tb1.H09203 as tb1_H09203"
        buf += ",tb1.H09204 as tb1_H09204"
        buf += ",tb1.H09301 as tb1_H09301"
        buf += ",tb1.H09302 as tb1_H09302"
        buf += ",tb1.H09303 as tb1_H09303"
        buf += ",tb1.H09304 as tb1_H09304"
        buf += ",tb1.H09401 as tb1_H09401"
        buf += ",tb1.H09402 as tb1_H09402"
        buf += ",tb1.H09403 as tb1_H09403"
        buf += ",tb1.H09404 as tb1_H09404"
        buf += ",tb1.H09501 as tb1_H09501"
        buf += ",tb1.H09502 as tb1_H09502"
        buf += ",tb1.H09503 as tb1_H09503"
        buf += ",tb1.H09504 as tb1_H09504"
        buf += ",tb1.H09601 as tb1_H09601"
        buf += ",tb1.H09602 as tb1_H09602"
        buf += ",tb1.H09603 as tb1_H09603"
        buf += ",tb1.H09604 as tb1_H09604"
        buf += ",tb1.H09701 as tb1_H09701"
        buf += ",tb1.H09702 as tb1_H09702"
        buf += ",tb1.H09703 as tb1_H09703"
        buf += ",tb1.H09704 as tb1_H09704"
        buf += ",tb1.H09801 as tb1_H09801"
        buf += ",tb1.H09802 as tb1_H09802"
        buf += ",tb1.H09803 as tb1_H09803"
        buf += ",tb1.H09804 as tb1_H09804"
        buf += ",tb1.H09901 as tb1_H09901"
        buf += ",tb1.H09902 as tb1_H09902"
        buf += ",tb1.H09903 as tb1_H09903"
        buf += ",tb1.H09904 as tb1_H09904"
        buf += ",tb1.H10001 as tb1_H10001"
        buf += ",tb1.H10002 as tb1_H10002"
        buf += ",tb1.H10003 as tb1_H10003"
        buf += ",tb1.H10004 as tb1_H10004"
        buf += ",tb1.H01001 as tb1_H01001"
        buf += ",tb1.H01002 as tb1_H01002"
        buf += ",tb1.H01003 as tb1_H01003"
        buf += ",tb1.H01004 as tb1_H01004"
        buf += ",tb1.H21301 as tb1_H21301"
        buf += ",tb1.H21302 as tb1_H21302"
        buf += ",tb1.H21303 as tb1_H21303"
        buf += ",tb1.H21304 as tb1_H21304"
        buf += ",tb1.H21201 as tb1_H21201"
        buf += ",tb1.H21202 as tb1_H21202"
        buf += ",tb1.H21203 as tb1_H21203"
        buf += ",tb1.H21204 as tb1_H21204"
        buf += ",tb1.H21101 as tb1_H21101"
        buf += ",tb1.H21102 as tb1_H21102"
        buf += ",tb1.H21103 as tb1_H21103"
        buf += ",tb1.H21104 as tb1_H21104"
        ' Columns from the second form table joined in as tb2.
        buf += ",tb2.H112I as tb2_H112I"
        buf += ",tb2.H115I as tb2_H115I"
        buf += ",tb2.H118I as tb2_H118I"
        buf += ",tb2.H131I as tb2_H131I"
        buf += ",tb2.H132I as tb2_H132I"
        buf += ",tb2.H152I as tb2_H152I"
        buf += ",tb2.H133I as tb2_H133I"
        buf += ",tb2.H134I as tb2_H134I"
        buf += ",tb2.H136I as tb2_H136I"
        buf += ",tb2.H137I as tb2_H137I"
        buf += ",tb2.H139I as tb2_H139I"
        buf += ",tb2.H140I as tb2_H140I"
        buf += ",tb2.H158I as tb2_H158I"
        buf += ",tb2.H138I as tb2_H138I"
        buf += ",tb2.H135I as tb2_H135I"
        buf += ",tb2.H155I as tb2_H155I"
        buf += ",tb2.H221I as tb2_H221I"
        buf += ",tb2.H222I as tb2_H222I"
        buf += ",tb2.H223I as tb2_H223I"
        buf += ",tb2.H11201 as tb2_H11201"
        buf += ",tb2.H11202 as tb2_H11202"
        buf += ",tb2.H11203 as tb2_H11203"
        buf += ",tb2.H11204 as tb2_H11204"
        buf += ",tb2.H11501 as tb2_H11501"
        buf += ",tb2.H11502 as tb2_H11502"
        buf += ",tb2.H11503 as tb2_H11503"
        buf += ",tb2.H11504 as tb2_H11504"
        buf += ",tb2.H11801 as tb2_H11801"
        buf += ",tb2.H11802 as tb2_H11802"
        buf += ",tb2.H11803 as tb2_H11803"
        buf += ",tb2.H11804 as tb2_H11804"
        buf += ",tb2.H13201 as tb2_H13201"
        buf += ",tb2.H13202 as tb2_H13202"
        buf += ",tb2.H13203 as tb2_H13203"
        buf += ",tb2.H13204 as tb2_H13204"
        buf += ",tb2.H15201 as tb2_H15201"
        buf += ",tb2.H15202 as tb2_H15202"
        buf += ",tb2.H15203 as tb2_H15203"
        buf += ",tb2.H15204 as tb2_H15204"
        buf += ",tb2.H13501 as tb2_H13501"
        buf += ",tb2.H13502 as tb2_H13502"
        buf += ",tb2.H13503 as tb2_H13503"
        buf += ",tb2.H13504 as tb2_H13504"
        buf += ",tb2.H15501 as tb2_H15501"
        buf += ",tb2.H15502 as tb2_H15502"
        buf += ",tb2.H15503 as tb2_H15503"
        buf += ",tb2.H15504 as tb2_H15504"
        buf += ",tb2.H13801 as tb2_H13801"
        buf += ",tb2.H13802 as tb2_H13802"
        buf += ",tb2.H13803 as tb2_H13803"
        buf += ",tb2.H13804 as tb2_H13804"
        buf += ",tb2.H15801 as tb2_H15801"
        buf += ",tb2.H15802 as tb2_H15802"
        buf += ",tb2.H15803 as tb2_H15803"
        buf += ",tb2.H15804 as tb2_H15804"
        buf += ",tb2.H13101 as tb2_H13101"
        buf += ",tb2.H13102 as tb2_H13102"
        buf += ",tb2.H13103 as tb2_H13103"
        buf += ",tb2.H13104 as tb2_H13104"
        buf += ",tb2.H13301 as tb2_H13301"
        buf += ",tb2.H13302 as tb2_H13302"
        buf += ",tb2.H13303 as tb2_H13303"
        buf += ",tb2.H13304 as tb2_H13304"
        buf += ",tb2.H13401 as tb2_H13401"
        buf += ",tb2.H13402 as tb2_H13402"
        buf += ",tb2.H13403 as tb2_H13403"
        buf += ",tb2.H13404 as tb2_H13404"
        buf += ",tb2.H13601 as tb2_H13601"
        buf += ",tb2.H13602 as tb2_H13602"
        buf += ",tb2.H13603 as tb2_H13603"
        buf += ",tb2.H13604 as tb2_H13604"
        buf += ",tb2.H13701 as tb2_H13701"
        buf += ",tb2.H13702 as tb2_H13702"
        buf += ",tb2.H13703 as tb2_H13703"
        buf += ",tb2.H13704 as tb2_H13704"
        buf += ",tb2.H13901 as tb2_H13901"
        buf += ",tb2.H13902 as tb2_H13902"
        buf += ",tb2.H13903 as tb2_H13903"
        buf += ",tb2.H13904 as tb2_H13904"
        buf += ",tb2.H14001 as tb2_H14001"
        buf += ",tb2.H14002 as tb2_H14002"
        buf += ",tb2.H14003 as tb2_H14003"
        buf += ",tb2.H14004 as tb2_H14004"
        buf += ",tb2.H22101 as tb2_H22101"
        buf += ",tb2.H22102 as tb2_H22102"
        buf += ",tb2.H22103 as tb2_H22103"
        buf += ",tb2.H22104 as tb2_H22104"
        buf += ",tb2.H22201 as tb2_H22201"
        buf += ",tb2.H22202 as tb2_H22202"
        buf += ",tb2.H22203 as tb2_H22203"
        buf += ",tb2.H22204 as tb2_H22204"
        buf += ",tb2.H22301 as tb2_H22301"
        buf += ",tb2.H22302 as tb2_H22302"
        buf += ",tb2.H22303 as tb2_H22303"
        buf += ",tb2.H22304 as tb2_H22304"
        ' Columns from the third form table joined in as tb3.
        buf += ",tb3.H172I as tb3_H172I"
        buf += ",tb3.H192I as tb3_H192I"
        buf += ",tb3.H175I as tb3_H175I"
        buf += ",tb3.H178I as tb3_H178I"
        buf += ",tb3.H195I as tb3_H195I"
        buf += ",tb3.H198I as tb3_H198I"
        buf += ",tb3.H17201 as tb3_H17201"
        buf += ",tb3.H17202 as tb3_H17202"
        buf += ",tb3.H17203 as tb3_H17203"
        buf += ",tb3.H17204 as tb3_H17204"
        buf += ",tb3.H19201 as tb3_H19201"
        buf += ",tb3.H19202 as tb3_H19202"
        buf += ",tb3.H19203 as tb3_H19203"
        buf += ",tb3.H19204 as tb3_H19204"
        buf += ",tb3.H17501 as tb3_H17501"
        buf += ",tb3.H17502 as tb3_H17502"
        buf += ",tb3.H17503 as tb3_H17503"
        buf += ",tb3.H17504 as tb3_H17504"
        buf += ",tb3.H17801 as tb3_H17801"
        buf += ",tb3.H17802 as tb3_H17802"
        buf += ",tb3.H17803 as tb3_H17803"
        buf += ",tb3.H17804 as tb3_H17804"
        buf += ",tb3.H19501 as tb3_H19501"
        buf += ",tb3.H19502 as tb3_H19502"
        buf += ",tb3.H19503 as tb3_H19503"
        buf += ",tb3.H19504 as tb3_H19504"
        buf += ",tb3.H19801 as tb3_H19801"
        buf += ",tb3.H19802 as tb3_H19802"
        buf += ",tb3.H19803 as tb3_H19803"
        buf += ",tb3.H19804 as tb3_H19804"
        buf += ", hm1.TNM as hm1_TNM"
        buf += ", hm1.HNM as hm1_HNM"
        buf += ", tm1.TNM as tm1_TNM"
        ' Prefers oldhcd when it is positive, otherwise hcd. FM000 pads to three digits with no
        ' leading space, for example 7 becomes "007".
        buf += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        buf += ", jm1.印刷Ｆ as jm1_印刷F"
        buf += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' The check time is formatted as 24-hour HH:MI:SS text so the report does not need to
        ' format a time value.
        buf += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' Era name and start date for three dates: gm1 for the year, gm2 for the year-month and
        ' gm3 for zk_ymd.
        buf += ", gm1.GENGO as gm1_GENGO"
        buf += ", gm1.SDATE as gm1_SDATE"
        buf += ", gm2.GENGO as gm2_GENGO"
        buf += ", gm2.SDATE as gm2_SDATE"
        buf += ", gm3.GENGO as gm3_GENGO"
        buf += ", gm3.SDATE as gm3_SDATE"

        ' VB evaluates And before Or, so the test is (1..299) or 0 or 999; those insurer numbers
        ' go back three months and all others go back two. Example: with gﾈﾝｹﾞﾂ at 2019-06-01,
        ' insurer 12 gives 2019-03-01 and insurer 300 gives 2019-04-01. IIf evaluates both DateAdd
        ' calls and returns Object, which is converted back to Date.
        Dim zk_ymd As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' Concatenating a Date with & uses the current culture's date text, unlike the yyyyMMdd
        ' strings used in the GENGO joins.
        buf += ",'" & zk_ymd & "' as stuki"
        buf += " from 様式24HF04 as tb1"
        ' The inner joins drop any insurer that lacks a matching row in either tb2 or tb3 for the
        ' same year and prefecture.
        buf += " inner join 様式24HF042 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        buf += " inner join 様式24HF043 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' The master tables are left joined, so a missing master row leaves its name columns null
        ' instead of removing the report row.
        buf += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        buf += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The GROUP BY collapses identical status rows. Rows that differ in any grouped column
        ' stay separate and each produces its own output row. Putting DIV='K' in the ON clause
        ' leaves the jm1 columns null when no match exists, instead of filtering the row out.
        buf += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Era rows are matched by comparing yyyyMMdd strings with SDATE and EDATE, so the year
        ' falls within each era row's range. If no range contains the date, the gm1 columns are
        ' null.
        buf += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        buf += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        buf += " left join GENGO as gm3 on gm3.SDATE <= '" & zk_ymd.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & zk_ymd.ToString("yyyyMMdd") & "'"
        ' 年度 is compared with gﾈﾝﾄﾞ in its culture-formatted text form. The report also requires
        ' the insurer's Y024F flag in 基様式選択表 to be 1 for the same year, and it repeats the
        ' tb1-to-tb3 key match already used in the join.
        buf += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  " & " and  " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  " & " and  " & " (( " & gikbn1.ToString & " = 0  " & " and  " & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") " & " or " & " ( " & gikbn1.ToString & " = 1  " & " and  " & "  (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  " & " and  " & " HCD = tb1.保険者番号)  = 1)) " & " and  " & "  (select Y024F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' " & " and  " & " TCD = tb1.都道府県番号  " & " and  " & " HCD = tb1.保険者番号)  = 1 " & " and  " & " tb1.年度 = tb3.年度 " & " and  " & " tb1.都道府県番号 = tb3.都道府県番号 " & " and  " & " tb1.保険者番号 = tb3.保険者番号"
        ' Rows are ordered by insurer number, so the PDF lists insurers in ascending order.
        buf += " ORDER BY tb1.保険者番号 "

        buf += ";"

        Return buf

    End Function

    '問合せ画面
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Writes an inline script that pops up an alert with the two messages on separate lines.
        Dim buf As String = "<script language=javascript>"

        ' JavaScriptStringEncode escapes quotes and line breaks, so the messages stay inside the
        ' single-quoted alert literal.
        buf += "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        buf += "</script>"
        ' The script is appended to the response output, ahead of the page's normal markup.
        Response.Write(buf)
    End Sub

End Class
