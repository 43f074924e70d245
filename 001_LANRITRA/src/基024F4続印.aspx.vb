' Streams a PDF report to the browser, built from one joined query over three form tables and
' their lookup masters. Page_Load reads the login parameters from session into page fields,
' Sql_Select_Set turns those fields into the SQL text, and the result table feeds a local RDLC
' report rendered to PDF. Any failure except the thread abort from ending the response is shown to
' the user through JMsgBox as a script alert. The query text depends on the fields being filled
' first, so Sql_Select_Set must only run after Page_Load has copied the session values.
Imports System.Data.Odbc

Public Class 基024F4続印
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Page-level copies of the session parameter structure; they are assigned on every load before
    ''' the SQL is built, so they carry no state between requests.
    ''' </summary>
    Dim guserid As String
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
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' With no session parameters the user is sent to the login page in timeout mode.
        ' Response.Redirect with one argument ends the response, so the copies below only run when
        ' a parameter object exists.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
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
        ' Composite key of year, year-month, prefecture, insurer and division, zero-padded to
        ' fixed widths. For example year 2020, month 2021-03, prefecture 13, insurer 5 and
        ' division 1 give "20202021031300501", always 17 characters.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        Dim rptPath As String
        ' Physical path of the application root; the RDLC file is looked up there by name.
        rptPath = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        Dim odbc As New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim rptds As New Microsoft.Reporting.WebForms.ReportDataSource()
        ' The SQL is built before the connection is opened, so it reflects the field values copied
        ' above.
        Dim strsql As String = Sql_Select_Set()

        Try
            odbc.Connect("kokuho", "kokuho", "DB_PASSWORD", -1)
            ' The first table of the returned set is the only one passed to the report.
            ds = odbc.ExecuteSql3(strsql, -1)

            ' Reset clears any earlier report definition and data sources on the viewer before the
            ' path and data are set again.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = rptPath & "基024F4続印.rdlc"

            ' This name must match the dataset name declared in the RDLC, or the local report
            ' cannot bind its data.
            rptds.Name = "DataSet1"
            rptds.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rptds)

            ' Renders to PDF with default device info, so page size and layout come entirely from
            ' the RDLC definition.
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End stops the request by raising ThreadAbortException, which is why that
            ' exception has its own empty handler below and is not reported as an error.
            Response.End()

            ds.Dispose()
            rptds = Nothing
        Catch ex As System.Threading.ThreadAbortException
        Catch ex As Exception
            ' Other errors, from the query or from rendering, become a browser alert carrying the
            ' method name and the exception message.
            JMsgBox("Page_Load", ex.Message)
            Exit Sub
        Finally
            ' Runs on success, on the abort from Response.End and on error, so the ODBC connection
            ' is released on every path out of the Try.
            odbc.Disconnect()
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------
    'SELECT SQLの編集
    '------------------------------------------------------------------------------------------------
    Private Function Sql_Select_Set() As String
        Dim SQL As String = ""

        ' Every column is aliased with its source table prefix so that same-named columns from the
        ' three form tables and the masters stay distinct in the report dataset.
        SQL = "select "
        SQL &= " tb1.年度 as tb1_年度"
        SQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 as tb1_保険者番号"
        SQL &= ",tb1.省令8条 as tb1_省令8条"
        SQL &= ",tb1.H091I as tb1_H091I"
        SQL &= ",tb1.H092I as tb1_H092I"
        SQL &= ",tb1.H093I as tb1_H093I"
        SQL &= ",tb1.H094I as tb1_H094I"
        SQL &= ",tb1.H095I as tb1_H095I"
        SQL &= ",tb1.H096I as tb1_H096I"
        SQL &= ",tb1.H097I as tb1_H097I"
        SQL &= ",tb1.H098I as tb1_H098I"
        SQL &= ",tb1.H099I as tb1_H099I"
        SQL &= ",tb1.H100I as tb1_H100I"
        SQL &= ",tb1.H211I as tb1_H211I"
        SQL &= ",tb1.H212I as tb1_H212I"
        SQL &= ",tb1.H213I as tb1_H213I"
        SQL &= ",tb1.H09101 as tb1_H09101"
        SQL &= ",tb1.H09102 as tb1_H09102"
        SQL &= ",tb1.H09103 as tb1_H09103"
        SQL &= ",tb1.H09104 as tb1_H09104"
        SQL &= ",tb1.H09201 as tb1_H09201"
        SQL &= ",tb1.H09202 as tb1_H09202"
        SQL &= ",tb1.H09203 as tb1_H09203"
        SQL &= ",tb1.H09204 as tb1_H09204"
        SQL &= ",tb1.H09301 as tb1_H09301"
        SQL &= ",tb1.H09302 as tb1_H09302"
        SQL &= ",tb1.H09303 as tb1_H09303"
        SQL &= ",tb1.H09304 as tb1_H09304"
        SQL &= ",tb1.H09401 as tb1_H09401"
        SQL &= ",tb1.H09402 as tb1_H09402"
        SQL &= ",tb1.H09403 as tb1_H09403"
        SQL &= ",tb1.H09404 as tb1_H09404"
        SQL &= ",tb1.H09501 as tb1_H09501"
        SQL &= ",tb1.H09502 as tb1_H09502"
        SQL &= ",tb1.H09503 as tb1_H09503"
        SQL &= ",tb1.H09504 as tb1_H09504"
        SQL &= ",tb1.H09601 as tb1_H09601"
        SQL &= ",tb1.H09602 as tb1_H09602"
        SQL &= ",tb1.H09603 as tb1_H09603"
        SQL &= ",tb1.H09604 as tb1_H09604"
        SQL &= ",tb1.H09701 as tb1_H09701"
        SQL &= ",tb1.H09702 as tb1_H09702"
        SQL &= ",tb1.H09703 as tb1_H09703"
        SQL &= ",tb1.H09704 as tb1_H09704"
        SQL &= ",tb1.H09801 as tb1_H09801"
        SQL &= ",tb1.H09802 as tb1_H09802"
        SQL &= ",tb1.H09803 as tb1_H09803"
        SQL &= ",tb1.H09804 as tb1_H09804"
        SQL &= ",tb1.H09901 as tb1_H09901"
        SQL &= ",tb1.H09902 as tb1_H09902"
        SQL &= ",tb1.H09903 as tb1_H09903"
        SQL &= ",tb1.H09904 as tb1_H09904"
        SQL &= ",tb1.H10001 as tb1_H10001"
        SQL &= ",tb1.H10002 as tb1_H10002"
        SQL &= ",tb1.H10003 as tb1_H10003"
        SQL &= ",tb1.H10004 as tb1_H10004"
        SQL &= ",tb1.H01001 as tb1_H01001"
        SQL &= ",tb1.H01002 as tb1_H01002"
        SQL &= ",tb1.H01003 as tb1_H01003"
        SQL &= ",tb1.H01004 as tb1_H01004"
        SQL &= ",tb1.H21301 as tb1_H21301"
        SQL &= ",tb1.H21302 as tb1_H21302"
        SQL &= ",tb1.H21303 as tb1_H21303"
        SQL &= ",tb1.H21304 as tb1_H21304"
        SQL &= ",tb1.H21201 as tb1_H21201"
        SQL &= ",tb1.H21202 as tb1_H21202"
        SQL &= ",tb1.H21203 as tb1_H21203"
        SQL &= ",tb1.H21204 as tb1_H21204"
        SQL &= ",tb1.H21101 as tb1_H21101"
        SQL &= ",tb1.H21102 as tb1_H21102"
        SQL &= ",tb1.H21103 as tb1_H21103"
        SQL &= ",tb1.H21104 as tb1_H21104"
        SQL &= ",tb2.H112I as tb2_H112I"
        SQL &= ",tb2.H115I as tb2_H115I"
        SQL &= ",tb2.H118I as tb2_H118I"
        SQL &= ",tb2.H131I as tb2_H131I"
        SQL &= ",tb2.H132I as tb2_H132I"
        SQL &= ",tb2.H152I as tb2_H152I"
        SQL &= ",tb2.H133I as tb2_H133I"
        SQL &= ",tb2.H134I as tb2_H134I"
        SQL &= ",tb2.H136I as tb2_H136I"
        SQL &= ",tb2.H137I as tb2_H137I"
        SQL &= ",tb2.H139I as tb2_H139I"
        SQL &= ",tb2.H140I as tb2_H140I"
        SQL &= ",tb2.H158I as tb2_H158I"
        SQL &= ",tb2.H138I as tb2_H138I"
        SQL &= ",tb2.H135I as tb2_H135I"
        SQL &= ",tb2.H155I as tb2_H155I"
        SQL &= ",tb2.H221I as tb2_H221I"
        SQL &= ",tb2.H222I as tb2_H222I"
        SQL &= ",tb2.H223I as tb2_H223I"
        SQL &= ",tb2.H11201 as tb2_H11201"
        SQL &= ",tb2.H11202 as tb2_H11202"
        SQL &= ",tb2.H11203 as tb2_H11203"
        SQL &= ",tb2.H11204 as tb2_H11204"
        SQL &= ",tb2.H11501 as tb2_H11501"
        SQL &= ",tb2.H11502 as tb2_H11502"
        SQL &= ",tb2.H11503 as tb2_H11503"
        SQL &= ",tb2.H11504 as tb2_H11504"
        SQL &= ",tb2.H11801 as tb2_H11801"
        SQL &= ",tb2.H11802 as tb2_H11802"
        SQL &= ",tb2.H11803 as tb2_H11803"
        SQL &= ",tb2.H11804 as tb2_H11804"
        SQL &= ",tb2.H13201 as tb2_H13201"
        SQL &= ",tb2.H13202 as tb2_H13202"
        SQL &= ",tb2.H13203 as tb2_H13203"
        SQL &= ",tb2.H13204 as tb2_H13204"
        SQL &= ",tb2.H15201 as tb2_H15201"
        SQL &= ",tb2.H15202 as tb2_H15202"
        SQL &= ",tb2.H15203 as tb2_H15203"
        SQL &= ",tb2.H15204 as tb2_H15204"
        SQL &= ",tb2.H13501 as tb2_H13501"
        SQL &= ",tb2.H13502 as tb2_H13502"
        SQL &= ",tb2.H13503 as tb2_H13503"
        SQL &= ",tb2.H13504 as tb2_H13504"
        SQL &= ",tb2.H15501 as tb2_H15501"
        SQL &= ",tb2.H15502 as tb2_H15502"
        SQL &= ",tb2.H15503 as tb2_H15503"
        SQL &= ",tb2.H15504 as tb2_H15504"
        SQL &= ",tb2.H13801 as tb2_H13801"
        SQL &= ",tb2.H13802 as tb2_H13802"
        SQL &= ",tb2.H13803 as tb2_H13803"
        SQL &= ",tb2.H13804 as tb2_H13804"
        SQL &= ",tb2.H15801 as tb2_H15801"
        SQL &= ",tb2.H15802 as tb2_H15802"
        SQL &= ",tb2.H15803 as tb2_H15803"
        SQL &= ",tb2.H15804 as tb2_H15804"
        SQL &= ",tb2.H13101 as tb2_H13101"
        SQL &= ",tb2.H13102 as tb2_H13102"
        SQL &= ",tb2.H13103 as tb2_H13103"
        SQL &= ",tb2.H13104 as tb2_H13104"
        SQL &= ",tb2.H13301 as tb2_H13301"
        SQL &= ",tb2.H13302 as tb2_H13302"
        SQL &= ",tb2.H13303 as tb2_H13303"
        SQL &= ",tb2.H13304 as tb2_H13304"
        SQL &= ",tb2.H13401 as tb2_H13401"
        SQL &= ",tb2.H13402 as tb2_H13402"
        SQL &= ",tb2.H13403 as tb2_H13403"
        SQL &= ",tb2.H13404 as tb2_H13404"
        SQL &= ",tb2.H13601 as tb2_H13601"
        SQL &= ",tb2.H13602 as tb2_H13602"
        SQL &= ",tb2.H13603 as tb2_H13603"
        SQL &= ",tb2.H13604 as tb2_H13604"
        SQL &= ",tb2.H13701 as tb2_H13701"
        SQL &= ",tb2.H13702 as tb2_H13702"
        SQL &= ",tb2.H13703 as tb2_H13703"
        SQL &= ",tb2.H13704 as tb2_H13704"
        SQL &= ",tb2.H13901 as tb2_H13901"
        SQL &= ",tb2.H13902 as tb2_H13902"
        SQL &= ",tb2.H13903 as tb2_H13903"
        SQL &= ",tb2.H13904 as tb2_H13904"
        SQL &= ",tb2.H14001 as tb2_H14001"
        SQL &= ",tb2.H14002 as tb2_H14002"
        SQL &= ",tb2.H14003 as tb2_H14003"
        SQL &= ",tb2.H14004 as tb2_H14004"
        SQL &= ",tb2.H22101 as tb2_H22101"
        SQL &= ",tb2.H22102 as tb2_H22102"
        SQL &= ",tb2.H22103 as tb2_H22103"
        SQL &= ",tb2.H22104 as tb2_H22104"
        SQL &= ",tb2.H22201 as tb2_H22201"
        SQL &= ",tb2.H22202 as tb2_H22202"
        SQL &= ",tb2.H22203 as tb2_H22203"
        SQL &= ",tb2.H22204 as tb2_H22204"
        SQL &= ",tb2.H22301 as tb2_H22301"
        SQL &= ",tb2.H22302 as tb2_H22302"
        SQL &= ",tb2.H22303 as tb2_H22303"
        SQL &= ",tb2.H22304 as tb2_H22304"
        SQL &= ",tb3.H172I as tb3_H172I"
        SQL &= ",tb3.H192I as tb3_H192I"
        SQL &= ",tb3.H175I as tb3_H175I"
        SQL &= ",tb3.H178I as tb3_H178I"
        SQL &= ",tb3.H195I as tb3_H195I"
        SQL &= ",tb3.H198I as tb3_H198I"
        SQL &= ",tb3.H17201 as tb3_H17201"
        SQL &= ",tb3.H17202 as tb3_H17202"
        SQL &= ",tb3.H17203 as tb3_H17203"
        SQL &= ",tb3.H17204 as tb3_H17204"
        SQL &= ",tb3.H19201 as tb3_H19201"
        SQL &= ",tb3.H19202 as tb3_H19202"
        SQL &= ",tb3.H19203 as tb3_H19203"
        SQL &= ",tb3.H19204 as tb3_H19204"
        SQL &= ",tb3.H17501 as tb3_H17501"
        SQL &= ",tb3.H17502 as tb3_H17502"
        SQL &= ",tb3.H17503 as tb3_H17503"
        SQL &= ",tb3.H17504 as tb3_H17504"
        SQL &= ",tb3.H17801 as tb3_H17801"
        SQL &= ",tb3.H17802 as tb3_H17802"
        SQL &= ",tb3.H17803 as tb3_H17803"
        SQL &= ",tb3.H17804 as tb3_H17804"
        SQL &= ",tb3.H19501 as tb3_H19501"
        SQL &= ",tb3.H19502 as tb3_H19502"
        SQL &= ",tb3.H19503 as tb3_H19503"
        SQL &= ",tb3.H19504 as tb3_H19504"
        SQL &= ",tb3.H19801 as tb3_H19801"
        SQL &= ",tb3.H19802 as tb3_H19802"
        SQL &= ",tb3.H19803 as tb3_H19803"
        SQL &= ",tb3.H19804 as tb3_H19804"
        SQL &= ", hm1.TNM as hm1_TNM"
        SQL &= ", hm1.HNM as hm1_HNM"
        SQL &= ", tm1.TNM as tm1_TNM"
        ' Shows the old insurer code when it is positive, otherwise the current one, as three
        ' digits with leading zeros. For example 7 becomes "007".
        SQL &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        SQL &= ", jm1.印刷Ｆ as jm1_印刷F"
        SQL &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Check time is returned as 24-hour text, so the report receives a string rather than a
        ' time value.
        SQL &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' The era table is joined three times, matching the fiscal year date, the year-month date
        ' and the computed stuki date against each era's start and end range.
        SQL &= ", gm1.GENGO as gm1_GENGO"
        SQL &= ", gm1.SDATE as gm1_SDATE"
        SQL &= ", gm2.GENGO as gm2_GENGO"
        SQL &= ", gm2.SDATE as gm2_SDATE"
        SQL &= ", gm3.GENGO as gm3_GENGO"
        SQL &= ", gm3.SDATE as gm3_SDATE"

        ' VB And binds tighter than Or, so the test is (1 to 299) or 0 or 999. Those insurers go
        ' back three months from gﾈﾝｹﾞﾂ and all others go back two. For example, with gﾈﾝｹﾞﾂ
        ' 2020-06-01, insurer 150 gives 2020-03-01 and insurer 300 gives 2020-04-01.
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' Written into the select list through the default Date to String conversion, so its text
        ' follows the server culture. The era join below uses the fixed yyyyMMdd form instead.
        SQL &= ",'" & stuki & "' as stuki"

        SQL &= " from 様式24HF04N as tb1"
        ' The inner joins keep only insurers that have rows in all three form tables for the same
        ' year and prefecture.
        SQL &= " inner join 様式24HF042N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        SQL &= " inner join 様式24HF043N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        SQL &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        SQL &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The status table is grouped on all selected columns to remove exact duplicates, and only
        ' division 'K' is matched. An insurer can still get several rows if it has differing
        ' status entries.
        SQL &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' The dates are compared as yyyyMMdd strings, which sort the same way as the dates they
        ' represent.
        SQL &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        SQL &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        SQL &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"
        ' When gikbn1 is 0 only the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is chosen. When it is 1, every
        ' insurer in the prefecture whose master SEL is 1 is chosen. Any other value matches no
        ' rows. The form-selection subquery must also return 1 for the year and insurer. If it
        ' finds no row it yields NULL and the insurer is left out.
        SQL &= " " _
               & " where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
               & "  and " _
               & "  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " _
               & "  and " _
               & "  (( " & gikbn1.ToString & " = 0 " _
               & "  and " _
               & "  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" _
               & "  or " _
               & " ( " & gikbn1.ToString & " = 1 " _
               & "  and " _
               & "   " _
               & "(select SEL from 保険者マスタ where" _
               & "  TCD = tb1.都道府県番号 " _
               & "  and " _
               & "  HCD = tb1.保険者番号)" _
               & "  = 1))" _
               & "   and " _
               & "   " _
               & "(select Y024FN from 基様式選択表 where" _
               & "  NENDO =  '" & gﾈﾝﾄﾞ & "' " _
               & " and " _
               & "  TCD = tb1.都道府県番号 " _
               & "  and " _
               & "  HCD = tb1.保険者番号)" _
               & "  = 1 " _
               & "  and " _
               & "  tb1.年度 = tb3.年度 " _
               & "  and " _
               & "  tb1.都道府県番号 = tb3.都道府県番号 " _
               & "  and " _
               & "  tb1.保険者番号 = tb3.保険者番号"

        ' Ordering by insurer number makes the PDF list insurers in ascending code order.
        SQL &= " ORDER BY tb1.保険者番号 "
        SQL &= ";"
        Return SQL
    End Function

    ''' <summary>
    ''' Writes an inline script that shows the two messages on separate lines of one alert. Both
    ''' strings are escaped with JavaScriptStringEncode so that quotes or line breaks in an
    ''' exception message cannot end the JavaScript string literal.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim jscript As String = "<script language=javascript>"
        jscript &= "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        jscript &= "</script>"
        Response.Write(jscript)
    End Sub
End Class
