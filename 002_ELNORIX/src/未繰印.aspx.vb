' Builds a PDF report of transfer amounts for one fiscal year and prefecture and streams it to the
' browser as soon as the page loads. Page_Load copies the session parameters into the page fields
' first, because Sql_Select_Set reads the year, month, prefecture and insurer number from them
' when it builds the query text. The query runs over ODBC, and its first result table is bound to
' the local report 未繰印.rdlc. The report is then rendered to PDF and written directly to the
' response. Errors are shown to the user as a JavaScript alert.
Imports Microsoft.Reporting.WebForms
Public Class 未繰印
    Inherits System.Web.UI.Page

    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    '202108 メニューコードをパラメータで引き継ぐ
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
        ' Without session parameters the page goes to the login screen. Response.Redirect ends the
        ' response there, so the code below does not run.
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
        '202108 メニューコードをパラメータで引き継ぐ
        gmenu = pm.gmenu
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3
        ' The key joins the year, the year and month, a two-digit prefecture, a three-digit
        ' insurer and a two-digit division. For example, 2021, 202104, 13, 5 and 1 give
        ' "20212021041300501".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' This is the physical folder of the application root, and the .rdlc file is looked up
        ' directly inside it.
        Dim rpt = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim odc As OdbcDbIf = New OdbcDbIf
        Dim ds As DataSet = New DataSet("DataSet1")
        Dim rds As ReportDataSource = New ReportDataSource

        Dim sql = Sql_Select_Set()
        Try
            odc.Connect("kokuho", "kokuho", "kokuho", -1)

            'SQL実行
            ds = odc.ExecuteSql3(sql, -1)

            ' Reset clears any earlier report definition and data sources before the new path and
            ' data are set.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = rpt & "未繰印.rdlc"

            ' This name must match the dataset name used inside the RDLC definition, or the report
            ' will find no data.
            rds.Name = "DataSet1"
            rds.Value = ds.Tables(0)

            ReportViewer1.LocalReport.DataSources.Add(rds)

            'ユーザー定義出力
            Dim file = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(file)
            ' Response.End raises ThreadAbortException. The empty catch below takes that
            ' exception, so a normal finish does not show the error alert.
            Response.End()

            ds.Dispose()
            rds = Nothing

        Catch ex As System.Threading.ThreadAbortException
            '何もしない
        Catch ex As Exception
            ' Any other failure, such as a connection, SQL or rendering error, is reported as an
            ' alert naming this method.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Disconnect runs on every path, including after Response.End.
            odc.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Returns one SELECT statement. All filter values and computed labels are put straight into
    ''' the text as literals.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Sql_Select_Set = ""

        Sql_Select_Set = "select "
        Sql_Select_Set += " tb1.年度 as tb1_年度"
        Sql_Select_Set += ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set += ",tb1.保険者番号 as tb1_保険者番号"
        Sql_Select_Set += ",tb1.M023 as tb1_M023"
        Sql_Select_Set += ",tb1.M024 as tb1_M024"
        Sql_Select_Set += ",tb1.M025 as tb1_M025"
        Sql_Select_Set += ",tb1.M026 as tb1_M026"
        Sql_Select_Set += ",tb1.M027 as tb1_M027"
        Sql_Select_Set += ",tb1.M028 as tb1_M028"
        Sql_Select_Set += ",tb1.M035 as tb1_M035"
        Sql_Select_Set += ",tb1.M036 as tb1_M036"
        Sql_Select_Set += ",tb1.M029 as tb1_M029"
        Sql_Select_Set += ",tb1.M030 as tb1_M030"
        Sql_Select_Set += ",tb1.M031 as tb1_M031"
        Sql_Select_Set += ",tb1.M032 as tb1_M032"
        Sql_Select_Set += ",tb1.M033 as tb1_M033"
        Sql_Select_Set += ",tb1.M034 as tb1_M034"

        Sql_Select_Set += ",tb2.M124 as tb2_M124"
        Sql_Select_Set += ",tb2.M125 as tb2_M125"
        Sql_Select_Set += ",tb2.M126 as tb2_M126"
        Sql_Select_Set += ",tb2.M127 as tb2_M127"
        Sql_Select_Set += ",tb2.M135 as tb2_M135"
        Sql_Select_Set += ",tb2.M136 as tb2_M136"
        Sql_Select_Set += ",tb2.M123 as tb2_M123"
        Sql_Select_Set += ",tb2.M128 as tb2_M128"
        Sql_Select_Set += ",tb2.M129 as tb2_M129"
        Sql_Select_Set += ",tb2.M130 as tb2_M130"
        Sql_Select_Set += ",tb2.M131 as tb2_M131"
        Sql_Select_Set += ",tb2.M132 as tb2_M132"
        Sql_Select_Set += ",tb2.M133 as tb2_M133"
        Sql_Select_Set += ",tb2.M134 as tb2_M134"

        ' These era-style year labels cover the fiscal year itself and five years either side, so
        ' eleven labels in all. Spaces are removed from each label before it is added as a
        ' constant column.
        Sql_Select_Set += ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"
        Sql_Select_Set += ",'" & cm.GetWarekiR(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki1"
        Sql_Select_Set += ",'" & cm.GetWarekiR(DateAdd("yyyy", 2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki2"
        Sql_Select_Set += ",'" & cm.GetWarekiR(DateAdd("yyyy", 3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki3"
        Sql_Select_Set += ",'" & cm.GetWarekiR(DateAdd("yyyy", 4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki4"
        Sql_Select_Set += ",'" & cm.GetWarekiR(DateAdd("yyyy", 5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki5"
        Sql_Select_Set += ",'" & cm.GetWarekiR(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki01"
        Sql_Select_Set += ",'" & cm.GetWarekiR(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki02"
        Sql_Select_Set += ",'" & cm.GetWarekiR(DateAdd("yyyy", -3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki03"
        Sql_Select_Set += ",'" & cm.GetWarekiR(DateAdd("yyyy", -4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki04"
        Sql_Select_Set += ",'" & cm.GetWarekiR(DateAdd("yyyy", -5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki05"

        Sql_Select_Set += ", hm1.TNM as hm1_TNM"
        Sql_Select_Set += ", hm1.HNM as hm1_HNM"
        Sql_Select_Set += ", tm1.TNM as tm1_TNM"
        ' When an old insurer code is greater than zero, that code is shown instead of the current
        ' one. Either code is padded to three digits, so 7 becomes "007".
        Sql_Select_Set += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        Sql_Select_Set += ", jm1.印刷Ｆ as jm1_印刷F"
        Sql_Select_Set += ", gm1.GENGO as gm1_GENGO"
        Sql_Select_Set += ", gm1.SDATE as gm1_SDATE"
        Sql_Select_Set += ", gm2.GENGO as gm2_GENGO"
        Sql_Select_Set += ", gm2.SDATE as gm2_SDATE"
        Sql_Select_Set += ", gm3.GENGO as gm3_GENGO"
        Sql_Select_Set += ", gm3.SDATE as gm3_SDATE"

        ' And binds tighter than Or, so insurers 1–299, 0 and 999 go back three months and all
        ' others go back two. For example, with a month of 2021-06-01, insurer 150 gives
        ' 2021-03-01 and insurer 300 gives 2021-04-01.
        Dim d As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' The date is turned into text by the default Date-to-String conversion, so its format
        ' follows the server culture.
        Sql_Select_Set += ",'" & d & "' as stuki"

        Sql_Select_Set += " from 繰入金額表 as tb1"
        ' This join matches only on year and prefecture, so each tb1 row is paired with every
        ' matching tb2 row.
        Sql_Select_Set += " inner join 繰入金額計 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号"

        Sql_Select_Set += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        Sql_Select_Set += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The grouping removes duplicate flag rows. The flag is matched only by year, prefecture
        ' and DIV 'M', not by insurer.
        Sql_Select_Set += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ from 調状県Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.DIV='M'"
        ' Each GENGO join picks the era whose SDATE–EDATE range contains the date. The dates are
        ' compared as yyyyMMdd strings.
        Sql_Select_Set += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql_Select_Set += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql_Select_Set += " left join GENGO as gm3 on gm3.SDATE <= '" & d.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & d.ToString("yyyyMMdd") & "'"
        ' The year value uses the default Date string form. Insurer number 0 is excluded, and the
        ' rows are ordered by insurer.
        Sql_Select_Set += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and   tb1.保険者番号<>0"
        Sql_Select_Set += " ORDER BY  tb1.保険者番号 ASC"
        Sql_Select_Set += ";"

    End Function
    'メッセージボックス表示 
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim msg As String
        msg = "<script language=javascript>"
        ' Both parts are encoded for JavaScript, so quotes or line breaks in an exception message
        ' do not break the alert string. A literal \n separates the two parts.
        msg += "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        msg += "<" & "/script>"
        Response.Write(msg)
    End Sub

End Class
