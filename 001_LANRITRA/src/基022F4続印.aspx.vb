' Renders a PDF report for the current session's selection and sends it as the whole HTTP
' response. Page_Load copies the selection values from the "Param" session object into the page
' fields. It then builds one SELECT with Sql_Select_Set, runs it through OdbcDbIf, binds the first
' returned table to the local RDLC report as "DataSet1" and writes the rendered bytes.
' Sql_Select_Set reads the fields directly, so it must run only after they are filled. Errors
' other than the thread abort raised by Response.End reach the browser through JMsgBox as a script
' alert.
Imports System.Runtime.ExceptionServices

Public Class 基022F4続印
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are refilled from the session Param_Struct on every request in Page_Load;
    ''' nothing carries over between requests in the page instance itself.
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
    ''' <summary>
    ''' Starts as an empty struct and is replaced by the session copy when one exists.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        ' The single-argument Response.Redirect ends the response by throwing
        ' ThreadAbortException, so the field copying below only runs when a session parameter
        ' exists.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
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
        ' Concatenates fixed-width parts: the four-digit year of gﾈﾝﾄﾞ, the yyyyMM of gﾈﾝｹﾞﾂ, the
        ' prefecture padded to two digits, the insurer to three and gdiv to two. For example,
        ' prefecture 7, insurer 12 and gdiv 3 add "07012" and "03", for 17 characters in all.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' Maps the application root to a disk path; the .rdlc file is expected directly in that
        ' folder.
        Dim rootPath = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim [MyBase] As OdbcDbIf = New OdbcDbIf

        Dim Ds As System.Data.DataSet = New System.Data.DataSet("DataSet1")
        Dim Rd_DataSource = New Microsoft.Reporting.WebForms.ReportDataSource

        Dim strSql As String

        strSql = Sql_Select_Set()

        Try

            [MyBase].Connect("kokuho", "kokuho", "<password>", -1)
            ' Only Tables(0) of the returned DataSet is used below. If it holds no table, the
            ' index error falls into the general Catch and is shown as an alert.
            Ds = [MyBase].ExecuteSql3(strSql, -1)

            ' Reset drops any earlier report definition and data sources, so the single Add below
            ' leaves exactly one source.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = rootPath & "基022F4続印.rdlc"
            ' The name must equal the dataset name the RDLC file declares, or rendering fails for
            ' lack of data.
            Rd_DataSource.Name = "DataSet1"

            Rd_DataSource.Value = Ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(Rd_DataSource)

            ' Renders the entire report into one in-memory PDF byte array before anything is
            ' written to the response.
            Dim streams() As Byte = ReportViewer1.LocalReport.Render("PDF")
            Response.ContentType = "Application/pdf"

            Response.BinaryWrite(streams)
            ' Response.End stops the request by raising ThreadAbortException, which the first
            ' Catch absorbs. That Catch must stay ahead of the general Exception handler so that
            ' no alert script is appended after the PDF.
            Response.End()

            Ds.Dispose()
            Rd_DataSource = Nothing

        Catch ex As Threading.ThreadAbortException

            'なにもしない


        Catch ex As Exception

            JMsgBox("Page_Load", ex.Message)

        Finally
            ' Runs on success, on error and on the thread abort from Response.End, so the
            ' connection is released in every path through the Try.
            [MyBase].Disconnect()
        End Try

    End Sub


    '********************************************************************************
    'SQL作成（選択）
    '********************************************************************************
    Private Function Sql_Select_Set() As String

        ' Builds the complete SQL text from the page fields. Each column alias carries its table
        ' prefix (tb1_, tb2_, hm1_ and so on), so same-named columns from different tables stay
        ' distinct in the DataTable. Any field the report reads must keep its alias.
        Dim strSQL As String
        Dim DATE2 As Date

        strSQL = ""

        strSQL = "select "
        strSQL += " tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        strSQL += ",tb1.H091I as tb1_H091I"
        strSQL += ",tb1.H092I as tb1_H092I"
        strSQL += ",tb1.H093I as tb1_H093I"
        strSQL += ",tb1.H094I as tb1_H094I"
        strSQL += ",tb1.H095I as tb1_H095I"
        strSQL += ",tb1.H096I as tb1_H096I"
        strSQL += ",tb1.H097I as tb1_H097I"
        strSQL += ",tb1.H098I as tb1_H098I"
        strSQL += ",tb1.H099I as tb1_H099I"
        strSQL += ",tb1.H100I as tb1_H100I"
        strSQL += ",tb1.H09101 as tb1_H09101"
        strSQL += ",tb1.H09102 as tb1_H09102"
        strSQL += ",tb1.H09103 as tb1_H09103"
        strSQL += ",tb1.H09104 as tb1_H09104"
        strSQL += ",tb1.H09201 as tb1_H09201"
        strSQL += ",tb1.H09202 as tb1_H09202"
        strSQL += ",tb1.H09203 as tb1_H09203"
        strSQL += ",tb1.H09204 as tb1_H09204"
        strSQL += ",tb1.H09301 as tb1_H09301"
        strSQL += ",tb1.H09302 as tb1_H09302"
        strSQL += ",tb1.H09303 as tb1_H09303"
        strSQL += ",tb1.H09304 as tb1_H09304"
        strSQL += ",tb1.H09401 as tb1_H09401"
        strSQL += ",tb1.H09402 as tb1_H09402"
        strSQL += ",tb1.H09403 as tb1_H09403"
        strSQL += ",tb1.H09404 as tb1_H09404"
        strSQL += ",tb1.H09501 as tb1_H09501"
        strSQL += ",tb1.H09502 as tb1_H09502"
        strSQL += ",tb1.H09503 as tb1_H09503"
        strSQL += ",tb1.H09504 as tb1_H09504"
        strSQL += ",tb1.H09601 as tb1_H09601"
        strSQL += ",tb1.H09602 as tb1_H09602"
        strSQL += ",tb1.H09603 as tb1_H09603"
        strSQL += ",tb1.H09604 as tb1_H09604"
        strSQL += ",tb1.H09701 as tb1_H09701"
        strSQL += ",tb1.H09702 as tb1_H09702"
        strSQL += ",tb1.H09703 as tb1_H09703"
        strSQL += ",tb1.H09704 as tb1_H09704"
        strSQL += ",tb1.H09801 as tb1_H09801"
        strSQL += ",tb1.H09802 as tb1_H09802"
        strSQL += ",tb1.H09803 as tb1_H09803"
        strSQL += ",tb1.H09804 as tb1_H09804"
        strSQL += ",tb1.H09901 as tb1_H09901"
        strSQL += ",tb1.H09902 as tb1_H09902"
        strSQL += ",tb1.H09903 as tb1_H09903"
        strSQL += ",tb1.H09904 as tb1_H09904"
        strSQL += ",tb1.H10001 as tb1_H10001"
        strSQL += ",tb1.H10002 as tb1_H10002"
        strSQL += ",tb1.H10003 as tb1_H10003"
        strSQL += ",tb1.H10004 as tb1_H10004"
        strSQL += ",tb1.H01001 as tb1_H01001"
        strSQL += ",tb1.H01002 as tb1_H01002"
        strSQL += ",tb1.H01003 as tb1_H01003"
        strSQL += ",tb1.H01004 as tb1_H01004"

        strSQL += ",tb2.H112I as tb2_H112I"
        strSQL += ",tb2.H115I as tb2_H115I"
        strSQL += ",tb2.H118I as tb2_H118I"
        strSQL += ",tb2.H131I as tb2_H131I"
        strSQL += ",tb2.H132I as tb2_H132I"
        strSQL += ",tb2.H152I as tb2_H152I"
        strSQL += ",tb2.H133I as tb2_H133I"
        strSQL += ",tb2.H134I as tb2_H134I"
        strSQL += ",tb2.H136I as tb2_H136I"
        strSQL += ",tb2.H137I as tb2_H137I"
        strSQL += ",tb2.H139I as tb2_H139I"
        strSQL += ",tb2.H140I as tb2_H140I"
        strSQL += ",tb2.H158I as tb2_H158I"
        strSQL += ",tb2.H138I as tb2_H138I"
        strSQL += ",tb2.H135I as tb2_H135I"
        strSQL += ",tb2.H155I as tb2_H155I"
        strSQL += ",tb2.H11201 as tb2_H11201"
        strSQL += ",tb2.H11202 as tb2_H11202"
        strSQL += ",tb2.H11203 as tb2_H11203"
        strSQL += ",tb2.H11204 as tb2_H11204"
        strSQL += ",tb2.H11501 as tb2_H11501"
        strSQL += ",tb2.H11502 as tb2_H11502"
        strSQL += ",tb2.H11503 as tb2_H11503"
        strSQL += ",tb2.H11504 as tb2_H11504"
        strSQL += ",tb2.H11801 as tb2_H11801"
        strSQL += ",tb2.H11802 as tb2_H11802"
        strSQL += ",tb2.H11803 as tb2_H11803"
        strSQL += ",tb2.H11804 as tb2_H11804"
        strSQL += ",tb2.H13201 as tb2_H13201"
        strSQL += ",tb2.H13202 as tb2_H13202"
        strSQL += ",tb2.H13203 as tb2_H13203"
        strSQL += ",tb2.H13204 as tb2_H13204"
        strSQL += ",tb2.H15201 as tb2_H15201"
        strSQL += ",tb2.H15202 as tb2_H15202"
        strSQL += ",tb2.H15203 as tb2_H15203"
        strSQL += ",tb2.H15204 as tb2_H15204"
        strSQL += ",tb2.H13501 as tb2_H13501"
        strSQL += ",tb2.H13502 as tb2_H13502"
        strSQL += ",tb2.H13503 as tb2_H13503"
        strSQL += ",tb2.H13504 as tb2_H13504"
        strSQL += ",tb2.H15501 as tb2_H15501"
        strSQL += ",tb2.H15502 as tb2_H15502"
        strSQL += ",tb2.H15503 as tb2_H15503"
        strSQL += ",tb2.H15504 as tb2_H15504"
        strSQL += ",tb2.H13801 as tb2_H13801"
        strSQL += ",tb2.H13802 as tb2_H13802"
        strSQL += ",tb2.H13803 as tb2_H13803"
        strSQL += ",tb2.H13804 as tb2_H13804"
        strSQL += ",tb2.H15801 as tb2_H15801"
        strSQL += ",tb2.H15802 as tb2_H15802"
        strSQL += ",tb2.H15803 as tb2_H15803"
        strSQL += ",tb2.H15804 as tb2_H15804"
        strSQL += ",tb2.H13101 as tb2_H13101"
        strSQL += ",tb2.H13102 as tb2_H13102"
        strSQL += ",tb2.H13103 as tb2_H13103"
        strSQL += ",tb2.H13104 as tb2_H13104"
        strSQL += ",tb2.H13301 as tb2_H13301"
        strSQL += ",tb2.H13302 as tb2_H13302"
        strSQL += ",tb2.H13303 as tb2_H13303"
        strSQL += ",tb2.H13304 as tb2_H13304"
        strSQL += ",tb2.H13401 as tb2_H13401"
        strSQL += ",tb2.H13402 as tb2_H13402"
        strSQL += ",tb2.H13403 as tb2_H13403"
        strSQL += ",tb2.H13404 as tb2_H13404"
        strSQL += ",tb2.H13601 as tb2_H13601"
        strSQL += ",tb2.H13602 as tb2_H13602"
        strSQL += ",tb2.H13603 as tb2_H13603"
        strSQL += ",tb2.H13604 as tb2_H13604"
        strSQL += ",tb2.H13701 as tb2_H13701"
        strSQL += ",tb2.H13702 as tb2_H13702"
        strSQL += ",tb2.H13703 as tb2_H13703"
        strSQL += ",tb2.H13704 as tb2_H13704"
        strSQL += ",tb2.H13901 as tb2_H13901"
        strSQL += ",tb2.H13902 as tb2_H13902"
        strSQL += ",tb2.H13903 as tb2_H13903"
        strSQL += ",tb2.H13904 as tb2_H13904"
        strSQL += ",tb2.H14001 as tb2_H14001"
        strSQL += ",tb2.H14002 as tb2_H14002"
        strSQL += ",tb2.H14003 as tb2_H14003"
        strSQL += ",tb2.H14004 as tb2_H14004"

        strSQL += ",tb3.H172I as tb3_H172I"
        strSQL += ",tb3.H192I as tb3_H192I"
        strSQL += ",tb3.H175I as tb3_H175I"
        strSQL += ",tb3.H178I as tb3_H178I"
        strSQL += ",tb3.H195I as tb3_H195I"
        strSQL += ",tb3.H198I as tb3_H198I"
        strSQL += ",tb3.H17201 as tb3_H17201"
        strSQL += ",tb3.H17202 as tb3_H17202"
        strSQL += ",tb3.H17203 as tb3_H17203"
        strSQL += ",tb3.H17204 as tb3_H17204"
        strSQL += ",tb3.H19201 as tb3_H19201"
        strSQL += ",tb3.H19202 as tb3_H19202"
        strSQL += ",tb3.H19203 as tb3_H19203"
        strSQL += ",tb3.H19204 as tb3_H19204"
        strSQL += ",tb3.H17501 as tb3_H17501"
        strSQL += ",tb3.H17502 as tb3_H17502"
        strSQL += ",tb3.H17503 as tb3_H17503"
        strSQL += ",tb3.H17504 as tb3_H17504"
        strSQL += ",tb3.H17801 as tb3_H17801"
        strSQL += ",tb3.H17802 as tb3_H17802"
        strSQL += ",tb3.H17803 as tb3_H17803"
        strSQL += ",tb3.H17804 as tb3_H17804"
        strSQL += ",tb3.H19501 as tb3_H19501"
        strSQL += ",tb3.H19502 as tb3_H19502"
        strSQL += ",tb3.H19503 as tb3_H19503"
        strSQL += ",tb3.H19504 as tb3_H19504"
        strSQL += ",tb3.H19801 as tb3_H19801"
        strSQL += ",tb3.H19802 as tb3_H19802"
        strSQL += ",tb3.H19803 as tb3_H19803"
        strSQL += ",tb3.H19804 as tb3_H19804"

        strSQL += ", hm1.TNM as hm1_TNM"
        strSQL += ", hm1.HNM as hm1_HNM"
        strSQL += ", tm1.TNM as tm1_TNM"
        ' Uses oldhcd when it is positive and hcd otherwise, zero-padded to three digits. For
        ' example, oldhcd 5 gives "005", while oldhcd 0 with hcd 42 gives "042".
        strSQL += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' The time is formatted in the query as HH24:MI:SS text rather than returned as a time
        ' value.
        strSQL += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        strSQL += ", gm1.GENGO as gm1_GENGO"
        strSQL += ", gm1.SDATE as gm1_SDATE"
        strSQL += ", gm2.GENGO as gm2_GENGO"
        strSQL += ", gm2.SDATE as gm2_SDATE"
        strSQL += ", gm3.GENGO as gm3_GENGO"
        strSQL += ", gm3.SDATE as gm3_SDATE"

        ' Insurer numbers 1 to 299, 0 and 999 step back three months from gﾈﾝｹﾞﾂ, and all others
        ' step back two. For example, insurer 150 with gﾈﾝｹﾞﾂ in June gives March, and insurer 300
        ' gives April. IIf evaluates both DateAdd calls and returns Object, which is converted
        ' back to Date on assignment.
        DATE2 = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) _
            Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0) _
            Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999), _
            DateAdd("m", -(3), gﾈﾝｹﾞﾂ), DateAdd("m", -(2), gﾈﾝｹﾞﾂ))
        ' DATE2 is embedded as a constant column using Visual Basic's default Date-to-String
        ' conversion, so its text follows the server's current culture.
        strSQL += ",'" & DATE2 & "' as stuki"

        strSQL += " from 様式22HF4N as tb1"
        ' Inner joins on year, prefecture and insurer drop any tb1 row that lacks a matching row
        ' in both 様式22HF42N and 様式22HF43N.
        strSQL += " inner join 様式22HF42N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        strSQL += " inner join 様式22HF43N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        ' The master tables are left-joined, so rows without a master entry still appear with null
        ' names.
        strSQL += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping on every selected column collapses exact duplicates. Because DIV='K' sits in
        ' the join condition, rows with no such check record keep null check fields. Several
        ' distinct 'K' records for one insurer would repeat that report row.
        strSQL += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間)"
        strSQL += " as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' Each GENGO join picks the row whose SDATE to EDATE range contains the given date,
        ' compared as yyyyMMdd strings. gm1 uses gﾈﾝﾄﾞ, gm2 uses gﾈﾝｹﾞﾂ and gm3 uses DATE2.
        strSQL += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL += " left join GENGO as gm3 on gm3.SDATE <= '" & DATE2.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & DATE2.ToString("yyyyMMdd") & "'"

        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"

        strSQL += "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString

        ' When gikbn1 is 0, only the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is selected. When it is 1, every
        ' insurer in the prefecture whose 保険者マスタ.SEL is 1 is selected. Any other value matches no
        ' rows.
        strSQL += "  and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))"

        ' An insurer is printed only if its 基様式選択表 row for the year has Y022FN = 1. A missing row
        ' yields null, which also excludes it.
        strSQL += "  and   (select Y022FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"

        ' The sort order fixes the page order of insurers in the PDF.
        strSQL += " ORDER BY "
        strSQL += " tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"

        strSQL += ";"

        Return strSQL

    End Function


    '*********************************************************************************
    'ﾒｯｾｰｼﾞBOXセット＆表示
    '*********************************************************************************
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim msgtxt As String

        msgtxt = "<script language=javascript>"
        ' Each message is escaped with JavaScriptStringEncode, so quotes or line breaks in it
        ' cannot end the string literal early. The literal \n puts the two parts on separate lines
        ' of the alert.
        msgtxt += "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        msgtxt += "</script>"
        ' The script is written straight into the response, so it only takes effect when no PDF
        ' bytes have been sent before it.
        Response.Write(msgtxt)

    End Sub


End Class
