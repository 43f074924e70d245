' Produces a PDF report when the page loads, using query parameters taken from the session.
' Page_Load copies the session's Param_Struct into page fields. It then builds a query with
' Sql_Select_Set, runs it over ODBC, and binds the first result table to a local RDLC report as
' DataSet1. The rendered PDF bytes go straight into the response. Sql_Select_Set reads the fields
' that Page_Load sets, so it has to be called after those assignments. Any other error is shown as
' a browser alert through JMsgBox, and the connection is closed in every case.
Imports System.Web
Imports System.Web.Optimization
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.AspNet.Identity
Imports Microsoft.AspNet.Identity.EntityFramework
Imports Microsoft.AspNet.Identity.Owin
Imports Microsoft.Owin.Security
Imports Microsoft.Reporting.WebForms

Public Class 基023F1続印
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are refilled from the session struct on every request. The query builder reads
    ''' them, so they only hold meaningful values after the assignments in Page_Load.
    ''' </summary>
    Private guserid As String
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer
    Private gmenu As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    Private gchkkey As String
    Private gupdchk(8) As String

    Dim cm As New ClsCommon
    ''' <summary>
    ''' This empty struct is replaced by the session copy before any field is read.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Redirect with one argument ends the response by raising a thread abort, so the copying
        ' below never runs with an empty struct.
        If Session("Param") Is Nothing Then
            '有効なセッションが無効だった場合はログアウト処理を行う
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            'セッションデータの取得
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gmenu = pm.gmenu
        gikbn1 = pm.gikbn1          '出力対象
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3
        ' The key is made of fixed-width parts: the four-digit fiscal year, the yyyyMM of the
        ' target month, then the prefecture, insurer and division zero-padded to 2, 3 and 2
        ' digits. For example, prefecture 7 and insurer 5 become "07" and "005".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' A trailing slash is added to the application root so the report file name can be
        ' appended directly.
        Dim mappath As String = HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        ' The connection is created outside Try so that Finally can always reach it.
        Dim con As OdbcDbIf = New OdbcDbIf

        Dim ds As New DataSet("DataSet1")
        Dim RptDS As New ReportDataSource
        Dim cmd As String
        cmd = Sql_Select_Set()


        Try

            Call con.Connect("kokuho", "YOUR_DB_USER", "YOUR_DB_PASSWORD", -1)            'DBサーバー接続
            ' Only the first table of the returned DataSet feeds the report.
            ds = con.ExecuteSql3(cmd, -1)

            ' Reset clears any earlier definition and data sources before the path and the single
            ' source are set.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = mappath & "基023F1続印.rdlc"

            ' This name must match the dataset name that the RDLC file expects.
            RptDS.Name = "DataSet1"
            RptDS.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(RptDS)

            ' Only the format is given; the other arguments are device info and output values that
            ' are not needed here.
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' End raises a ThreadAbortException, so the two cleanup lines below are skipped and
            ' control passes to the matching Catch, then to Finally.
            Response.End()

            ds.Dispose()
            RptDS = Nothing

        Catch thex As System.Threading.ThreadAbortException
            '↑Response.Endした時の例外をCatchした場合、何も動作しません。

        Catch ex As Exception
            ' The alert script is written into the response that would otherwise carry the PDF.
            Call JMsgBox("Page_Load", ex.Message)
        Finally
            Call con.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Builds one SELECT that joins the two form tables on year, prefecture and insurer, and adds
    ''' master names, check status and era rows. Each alias carries its table prefix, and these
    ''' aliases are the column names the report's DataSet1 table sees.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim Sql As String = ""

        Sql = "select "
        Sql += " tb1.年度 as tb1_年度"
        Sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql += ",tb1.保険者番号 as tb1_保険者番号"
        Sql += ",tb1.省令8条 as tb1_省令8条"
        Sql += ",tb1.H011I as tb1_H011I"
        Sql += ",tb1.H012I as tb1_H012I"
        Sql += ",tb1.H013I as tb1_H013I"
        Sql += ",tb1.H014I as tb1_H014I"
        Sql += ",tb1.H015I as tb1_H015I"
        Sql += ",tb1.H016I as tb1_H016I"
        Sql += ",tb1.H017I as tb1_H017I"
        Sql += ",tb1.H018I as tb1_H018I"
        Sql += ",tb1.H019I as tb1_H019I"
        Sql += ",tb1.H020I as tb1_H020I"
        Sql += ",tb1.H022I as tb1_H022I"
        Sql += ",tb1.H02201 as tb1_H02201"
        Sql += ",tb1.H02202 as tb1_H02202"
        Sql += ",tb1.H02203 as tb1_H02203"
        Sql += ",tb1.H02204 as tb1_H02204"
        Sql += ",tb1.H04101 as tb1_H04101"
        Sql += ",tb1.H04102 as tb1_H04102"
        Sql += ",tb1.H04103 as tb1_H04103"
        Sql += ",tb1.H04104 as tb1_H04104"
        Sql += ",tb1.H01101 as tb1_H01101"
        Sql += ",tb1.H01102 as tb1_H01102"
        Sql += ",tb1.H01103 as tb1_H01103"
        Sql += ",tb1.H01104 as tb1_H01104"
        Sql += ",tb1.H01201 as tb1_H01201"
        Sql += ",tb1.H01202 as tb1_H01202"
        Sql += ",tb1.H01203 as tb1_H01203"
        Sql += ",tb1.H01204 as tb1_H01204"
        Sql += ",tb1.H01301 as tb1_H01301"
        Sql += ",tb1.H01302 as tb1_H01302"
        Sql += ",tb1.H01303 as tb1_H01303"
        Sql += ",tb1.H01304 as tb1_H01304"
        Sql += ",tb1.H01401 as tb1_H01401"
        Sql += ",tb1.H01402 as tb1_H01402"
        Sql += ",tb1.H01403 as tb1_H01403"
        Sql += ",tb1.H01404 as tb1_H01404"
        Sql += ",tb1.H01501 as tb1_H01501"
        Sql += ",tb1.H01502 as tb1_H01502"
        Sql += ",tb1.H01503 as tb1_H01503"
        Sql += ",tb1.H01504 as tb1_H01504"
        Sql += ",tb1.H01601 as tb1_H01601"
        Sql += ",tb1.H01602 as tb1_H01602"
        Sql += ",tb1.H01603 as tb1_H01603"
        Sql += ",tb1.H01604 as tb1_H01604"
        Sql += ",tb1.H01701 as tb1_H01701"
        Sql += ",tb1.H01702 as tb1_H01702"
        Sql += ",tb1.H01703 as tb1_H01703"
        Sql += ",tb1.H01704 as tb1_H01704"
        Sql += ",tb1.H01801 as tb1_H01801"
        Sql += ",tb1.H01802 as tb1_H01802"
        Sql += ",tb1.H01803 as tb1_H01803"
        Sql += ",tb1.H01804 as tb1_H01804"
        Sql += ",tb1.H01901 as tb1_H01901"
        Sql += ",tb1.H01902 as tb1_H01902"
        Sql += ",tb1.H01903 as tb1_H01903"
        Sql += ",tb1.H01904 as tb1_H01904"
        Sql += ",tb1.H02001 as tb1_H02001"
        Sql += ",tb1.H02002 as tb1_H02002"
        Sql += ",tb1.H02003 as tb1_H02003"
        Sql += ",tb1.H02004 as tb1_H02004"
        Sql += ",tb1.H01001 as tb1_H01001"
        Sql += ",tb1.H01002 as tb1_H01002"
        Sql += ",tb1.H01003 as tb1_H01003"
        Sql += ",tb1.H01004 as tb1_H01004"
        Sql += ",tb2.H053I as tb2_H053I"
        Sql += ",tb2.H054I as tb2_H054I"
        Sql += ",tb2.H055I as tb2_H055I"
        Sql += ",tb2.H056I as tb2_H056I"
        Sql += ",tb2.H057I as tb2_H057I"
        Sql += ",tb2.H058I as tb2_H058I"
        Sql += ",tb2.H059I as tb2_H059I"
        Sql += ",tb2.H060I as tb2_H060I"
        Sql += ",tb2.H05301 as tb2_H05301"
        Sql += ",tb2.H05302 as tb2_H05302"
        Sql += ",tb2.H05303 as tb2_H05303"
        Sql += ",tb2.H05304 as tb2_H05304"
        Sql += ",tb2.H05401 as tb2_H05401"
        Sql += ",tb2.H05402 as tb2_H05402"
        Sql += ",tb2.H05403 as tb2_H05403"
        Sql += ",tb2.H05404 as tb2_H05404"
        Sql += ",tb2.H05501 as tb2_H05501"
        Sql += ",tb2.H05502 as tb2_H05502"
        Sql += ",tb2.H05503 as tb2_H05503"
        Sql += ",tb2.H05504 as tb2_H05504"
        Sql += ",tb2.H05601 as tb2_H05601"
        Sql += ",tb2.H05602 as tb2_H05602"
        Sql += ",tb2.H05603 as tb2_H05603"
        Sql += ",tb2.H05604 as tb2_H05604"
        Sql += ",tb2.H05701 as tb2_H05701"
        Sql += ",tb2.H05702 as tb2_H05702"
        Sql += ",tb2.H05703 as tb2_H05703"
        Sql += ",tb2.H05704 as tb2_H05704"
        Sql += ",tb2.H05801 as tb2_H05801"
        Sql += ",tb2.H05802 as tb2_H05802"
        Sql += ",tb2.H05803 as tb2_H05803"
        Sql += ",tb2.H05804 as tb2_H05804"
        Sql += ",tb2.H05901 as tb2_H05901"
        Sql += ",tb2.H05902 as tb2_H05902"
        Sql += ",tb2.H05903 as tb2_H05903"
        Sql += ",tb2.H05904 as tb2_H05904"
        Sql += ",tb2.H06001 as tb2_H06001"
        Sql += ",tb2.H06002 as tb2_H06002"
        Sql += ",tb2.H06003 as tb2_H06003"
        Sql += ",tb2.H06004 as tb2_H06004"
        Sql += ", hm1.TNM as hm1_TNM"
        Sql += ", hm1.HNM as hm1_HNM"
        Sql += ", tm1.TNM as tm1_TNM"
        ' A positive old code wins over the current code, and both are padded to three digits. For
        ' example, oldhcd 0 and hcd 7 give "007".
        Sql += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        Sql += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        Sql += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        Sql += ", gm1.GENGO as gm1_GENGO"
        Sql += ", gm1.SDATE as gm1_SDATE"
        Sql += ", gm2.GENGO as gm2_GENGO"
        Sql += ", gm2.SDATE as gm2_SDATE"
        Sql += ", gm3.GENGO as gm3_GENGO"
        Sql += ", gm3.SDATE as gm3_SDATE"
        ' And binds tighter than Or, so insurers 1–299, 0 and 999 go back three months from the
        ' target month, and all others go back two. For example, insurer 150 gives three months
        ' back, and 300 gives two.
        Dim sDate As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date is turned into text by the default culture conversion, so the format of stuki
        ' follows the server's culture.
        Sql += ",'" & sDate & "' as stuki"

        Sql += " from 様式23HF01N as tb1"
        ' The inner join keeps only insurers that have rows in both form tables.
        Sql += " inner join 様式23HF012N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        Sql += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        Sql += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The grouped subquery removes identical status rows, and only DIV 'K' is matched.
        ' Differing status rows for one insurer would still multiply the report rows, while
        ' insurers with no status get nulls.
        Sql += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Each era row is the one whose yyyyMMdd range contains the given date; gm1 uses the
        ' fiscal date, gm2 the target month and gm3 the shifted date from above.
        Sql += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql += " left join GENGO as gm3 on gm3.SDATE <= '" & sDate.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & sDate.ToString("yyyyMMdd") & "'"

        ' gikbn1 is placed into the SQL as a literal. A value of 0 selects the single requested
        ' insurer, 1 selects every insurer whose master SEL is 1, and any other value matches
        ' nothing. In both cases the selection table must mark Y023FN as 1 for that year.
        Sql += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
            & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " _
            & " and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") " _
            & " or  ( " & gikbn1.ToString & " = 1  and " _
            & "  (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) " _
            & " and " _
            & "  (select Y023FN from 基様式選択表 where " _
            & " NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"

        ' The order by year, prefecture and insurer sets the page order in the PDF.
        Sql += " ORDER BY " & " tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        Sql += ";"

        Return Sql

    End Function

    ''' <summary>
    ''' Shows two lines in a browser alert. Both parts are JavaScript-escaped so quotes in an error
    ''' message cannot end the string literal early, and the literal \n becomes the line break
    ''' between them.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim strScript As String

        strScript = "<script language=javascript>"
        strScript = strScript & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        strScript = strScript & "<" & "/script>"

        Response.Write(strScript)

    End Sub

End Class
