' Turns the session's parameters into a PDF report: Page_Load copies the session parameter struct
' into the page fields, then Sql_Select_Set builds one SELECT from those fields, so that order
' must hold. The query runs over ODBC, and its first table feeds the local report 未02印.rdlc. The
' report is rendered to PDF bytes and written straight to the response. Errors other than the
' thread abort from ending the response come back as a script alert through JMsgBox. The ODBC
' connection is closed in every path.
Imports Microsoft.Reporting.WebForms
Imports System.Web

Public Class 未02印
    Inherits System.Web.UI.Page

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
    ''' <summary>
    ''' The existing comment gives the field order; the widths come from the format strings in
    ''' Page_Load.
    ''' </summary>
    Dim gchkkey As String '年度+年月+都道府県+保険者+div
    Dim gupdchk(8) As String
    '
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced in Page_Load by the struct held in Session("Param"), so the value made here is not
    ''' what the query uses.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    '
    ' ページロード
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'ページロード処理

        '2006/05/06 パラメータ化
        If Session("Param") Is Nothing Then
            '２重にログインしたため、元のログインがタイムアウトになった場合、エラーに成るので、
            'それを避ける為
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' A missing session takes the redirect branch instead, and Response.Redirect ends the
        ' request by default. Every field below is read later by Sql_Select_Set.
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
        ' Gives 4+6+2+3+2 = 17 characters. For example, ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ 5, ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ 12 and gdiv 3
        ' add "05", "012" and "03" after the year and year-month digits.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        Dim App As String = HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")
        Dim odbc As OdbcDbIf = New OdbcDbIf
        Dim ds As DataSet = New DataSet("DataSet1")
        Dim rptds As ReportDataSource = New ReportDataSource()
        Dim strSQL As String

        strSQL = Sql_Select_Set()

        Try
            odbc.Connect("kokuho", "kokuho", "kokuho", -1)
            ds = odbc.ExecuteSql3(strSQL, -1)

            ' Clears any earlier definition and data sources, so the Add below leaves only one
            ' DataSet1 source.
            ReportViewer1.Reset()

            ReportViewer1.LocalReport.ReportPath = App & "未02印.rdlc"
            ' The name must match the dataset name declared inside the rdlc, or the report finds
            ' no data.
            rptds.Name = "DataSet1"
            rptds.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rptds)

            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF")

            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)

            ' Response.End raises ThreadAbortException, which the empty Catch absorbs so that no
            ' alert is written after the PDF. Finally still runs.
            Response.End()

            ds.Dispose()
            rptds = Nothing
        Catch ex2 As System.Threading.ThreadAbortException

        Catch ex As Exception
            ' Any other failure, from the connection, the query or the rendering, is shown to the
            ' user as a browser alert.
            JMsgBox("Page_Load", ex.Message)
        Finally
            odbc.Disconnect()
        End Try

    End Sub
    Private Function Sql_Select_Set() As String

        Dim sm As String = ""
        Dim stu As Date
        '
        sm = "select "
        sm = sm & " tb1.都道府県番号 as tb1_都道府県番号"
        sm = sm & ",tb1.保険者番号 as tb1_保険者番号"
        sm = sm & ",tb1.M011 as tb1_M011"
        sm = sm & ",tb1.M012 as tb1_M012"
        sm = sm & ",tb1.M017 as tb1_M017"
        sm = sm & ",tb1.M018 as tb1_M018"
        sm = sm & ",tb1.M019 as tb1_M019"
        sm = sm & ",tb1.M020 as tb1_M020"
        sm = sm & ",tb1.M021 as tb1_M021"
        sm = sm & ",tb1.M031 as tb1_M031"
        sm = sm & ",tb1.M032 as tb1_M032"
        sm = sm & ",tb1.省令8条 as tb1_省令8条"
        sm = sm & ",tb1.年度 as tb1_年度"
        ' Builds the era label for the year outside SQL, with spaces stripped, and sends it as a
        ' constant column on every row.
        sm = sm & ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"
        ' The era year is the M013 year minus the matching GENGO start year plus one, so a date in
        ' the era's first calendar year gives 1. The year, month and day are each space-padded to
        ' width 2.
        sm = sm & ",(SELECT gengo || Right('  ' || to_char((to_number(to_char(tb1.M013,'YYYY'),'9999') - to_number(SUBSTR(SDATE,1,4),'9999') + 1),'FM99'),2) || '年' || Right('  ' || to_number(to_char(tb1.M013,'MM'),'FM99'),2) || '月' || Right('  ' || to_number(to_char(tb1.M013,'DD'),'FM99'),2) || '日' FROM GENGO Where SDATE <= to_char(tb1.M013,'YYYYMMDD') AND EDATE >= to_char(tb1.M013,'YYYYMMDD')) as tb1_M013"
        ' Same constant label for the years one to five after and before gﾈﾝﾄﾞ.
        sm = sm & ",'" & cm.GetWarekiR(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki1"
        sm = sm & ",'" & cm.GetWarekiR(DateAdd("yyyy", 2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki2"
        sm = sm & ",'" & cm.GetWarekiR(DateAdd("yyyy", 3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki3"
        sm = sm & ",'" & cm.GetWarekiR(DateAdd("yyyy", 4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki4"
        sm = sm & ",'" & cm.GetWarekiR(DateAdd("yyyy", 5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki5"
        sm = sm & ",'" & cm.GetWarekiR(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki01"
        sm = sm & ",'" & cm.GetWarekiR(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki02"
        sm = sm & ",'" & cm.GetWarekiR(DateAdd("yyyy", -3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki03"
        sm = sm & ",'" & cm.GetWarekiR(DateAdd("yyyy", -4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki04"
        sm = sm & ",'" & cm.GetWarekiR(DateAdd("yyyy", -5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki05"
        sm = sm & ", hm1.TNM as hm1_TNM"
        sm = sm & ", hm1.HNM as hm1_HNM"
        sm = sm & ", tm1.TNM as tm1_TNM"
        ' A positive oldhcd takes priority. Either value is zero-padded to three digits, so 7
        ' becomes "007".
        sm = sm & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        sm = sm & ", jm1.印刷Ｆ as jm1_印刷F"
        sm = sm & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        sm = sm & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        '
        sm = sm & ", gm1.GENGO as gm1_GENGO"
        sm = sm & ", gm1.SDATE as gm1_SDATE"
        sm = sm & ", gm2.GENGO as gm2_GENGO"
        sm = sm & ", gm2.SDATE as gm2_SDATE"
        sm = sm & ", gm3.GENGO as gm3_GENGO"
        sm = sm & ", gm3.SDATE as gm3_SDATE"

        ' VB's And binds tighter than Or, so insurer numbers 1–299, 0 or 999 step back three
        ' months and any other number steps back two. For example, month 6 gives month 3 for
        ' insurer 150 and month 4 for insurer 300.
        stu = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' Stu is turned into text by VB's default date conversion, not a fixed format.
        sm = sm & ",'" & stu & "' as stuki"

        sm = sm & " from 様式2M as tb1"
        sm = sm & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        sm = sm & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The GROUP BY over every selected column collapses identical status rows. Distinct rows
        ' for the same key still repeat the tb1 row.
        sm = sm & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='M'"
        ' The gm1–gm3 joins have no link to tb1, so the era row found for each date is attached to
        ' every row. Dates are compared as yyyyMMdd strings.
        sm = sm & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        sm = sm & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        sm = sm & " left join GENGO as gm3 on gm3.SDATE <= '" & stu.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stu.ToString("yyyyMMdd") & "'"

        sm = sm & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        sm = sm & "  and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' gikbn1 0 keeps only the given insurer, and 1 keeps the insurers whose master SEL is 1.
        ' Any other value satisfies neither branch and returns no rows.
        sm = sm & "  and   (( " & gikbn1 & " = 0  " & " and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") "
        sm = sm & " or  ( " & gikbn1 & " = 1  " & " and    "
        sm = sm & "(select SEL from 保険者マスタ "
        sm = sm & "where  TCD = tb1.都道府県番号  " & " and   HCD = tb1.保険者番号) "
        sm = sm & " = 1)) "
        sm = sm & "   and    "
        ' Every row must also have Y02 = 1 in 未様式選択表 for the same year.
        sm = sm & "(select Y02 from 未様式選択表 "
        sm = sm & "where  NENDO =  '" & gﾈﾝﾄﾞ & "' "
        sm = sm & " and   TCD = tb1.都道府県番号  "
        sm = sm & " and   HCD = tb1.保険者番号) "
        sm = sm & " = 1"
        sm = sm & " ORDER BY tb1.保険者番号 "
        sm = sm & ";"
        '
        Return sm
    End Function
    '
    ' エラー
    '
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String) 'エラーメッセージ

        Dim ECode As String
        ECode = "<script language=javascript>"
        ' The encoding keeps quotes in either message from ending the JavaScript string, and the
        ' \n puts the two messages on separate lines of the alert.
        ECode = ECode & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        ECode = ECode & "</script>"
        Response.Write(ECode)
    End Sub
End Class
