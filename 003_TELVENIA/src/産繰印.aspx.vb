' Renders a PDF report of the rows for one prefecture and fiscal year, using parameters that an
' earlier page stored in the session. Page_Load copies the session parameters into fields. It then
' calls Sql_Select_Set, which reads those fields, so the copy must happen first. The SQL runs
' through OdbcDbIf, and the first result table is bound to a local RDLC report under the data
' source name DataSet1. The rendered PDF bytes are written straight to the response. Failures are
' shown to the user as a browser alert through JMsgBox.
Imports Microsoft.Reporting.WebForms
Imports System.Net.Mail
Imports System.Web.Mail

Public Class 産繰印
    Inherits System.Web.UI.Page

    Private guserid As String
    ''' <summary>
    ''' Stays an Integer here: it is zero-padded to two digits in gchkkey and placed unquoted in the
    ''' SQL prefecture filter.
    ''' </summary>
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
    Private cm As New ClsCommon
    Private pm As New ClsCommon.Param_Struct

    ''' <summary>
    ''' Pageロードイベント
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without the session parameters the user is sent to the login page. Response.Redirect
        ' with one argument ends the response, so the rest of the method does not run.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If

        guserid = pm.guserid                            '操作者ID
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

        ' Builds a key from the parameters. Example: year 2020-04-01, month 2020-06-01, prefecture
        ' 5, insurer 12, div 1 gives "2020" & "202006" & "05" & "012" & "01" =
        ' "20202020060501201".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical path of the application root; the .rdlc report file is expected directly in
        ' this folder.
        Dim p_report As String = HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/") '帳票出力フォルダ（HDD）

        'ローカル変数宣言
        Dim venderkey As String
        Dim dbCustomer As OdbcDbIf = New OdbcDbIf()
        Dim DtSet As New DataSet("DataSet1")
        Dim rds As New ReportDataSource

        '-------------------------------------------------------------------------------
        '　データーセット作成
        '-------------------------------------------------------------------------------
        venderkey = Sql_Select_Set()
        '-------------------------------------------------------------------------------
        'ローカル変数宣言
        Dim pdfdata As Byte()
        '-------------------------------------------------------------------------------
        '　データーセット作成
        '-------------------------------------------------------------------------------
        Try
            '帳票作成
            dbCustomer.Connect("kokuho", "kokuho", "kokuho", -1)
            DtSet = dbCustomer.ExecuteSql3(venderkey, -1)

            ' Clears any earlier report state before the path and data source are set. The source
            ' name "DataSet1" must match the dataset name defined inside the .rdlc file.
            ReportViewer1.Reset()                                                       'Report Viewerをリセット
            ReportViewer1.LocalReport.ReportPath = p_report & "産繰印.rdlc"           'Set Report
            rds.Name = "DataSet1"                                                       'Name DataSet
            rds.Value = DtSet.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rds)                              'Fill Data into Report Viewer

            ' The null arguments use the default device info; the result is the whole PDF as a
            ' byte array.
            pdfdata = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            '出力開始
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(pdfdata)
            ' Response.End stops the request with a ThreadAbortException, so the two cleanup lines
            ' below are skipped. The empty catch swallows that exception, and Finally still
            ' disconnects the database.
            Response.End()

            DtSet.Dispose()
            rds = Nothing
        Catch ex3 As System.Threading.ThreadAbortException
        Catch ex As Exception
            ' Any other error is reported to the browser as an alert naming this method and the
            ' exception message.
            Call JMsgBox("Page_Load", ex.Message)
        Finally
            dbCustomer.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' Returns one SELECT statement, ending in a semicolon, with every parameter written into the
    ''' text as a literal. The Wareki and stuki columns are constants, so every row carries the same
    ''' labels.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim sqlwork As String = ""

        sqlwork = "select "
        sqlwork = sqlwork & " tb1.年度 as tb1_年度"
        sqlwork = sqlwork & ",tb1.都道府県番号 as tb1_都道府県番号"
        sqlwork = sqlwork & ",tb1.保険者番号 as tb1_保険者番号"
        sqlwork = sqlwork & ",tb1.S023 as tb1_S023"
        sqlwork = sqlwork & ",tb1.S024 as tb1_S024"
        sqlwork = sqlwork & ",tb1.S025 as tb1_S025"
        sqlwork = sqlwork & ",tb1.S026 as tb1_S026"
        sqlwork = sqlwork & ",tb1.S027 as tb1_S027"
        sqlwork = sqlwork & ",tb1.S028 as tb1_S028"
        sqlwork = sqlwork & ",tb1.S044 as tb1_S044"
        sqlwork = sqlwork & ",tb1.S045 as tb1_S045"
        sqlwork = sqlwork & ",tb1.S030 as tb1_S030"
        sqlwork = sqlwork & ",tb1.S031 as tb1_S031"
        sqlwork = sqlwork & ",tb1.S032 as tb1_S032"
        sqlwork = sqlwork & ",tb1.S033 as tb1_S033"
        sqlwork = sqlwork & ",tb1.S034 as tb1_S034"
        sqlwork = sqlwork & ",tb1.S035 as tb1_S035"
        sqlwork = sqlwork & ",tb1.S029 as tb1_S029"
        sqlwork = sqlwork & ",tb1.S036 as tb1_S036"
        sqlwork = sqlwork & ",tb1.S037 as tb1_S037"
        sqlwork = sqlwork & ",tb1.S038 as tb1_S038"
        sqlwork = sqlwork & ",tb1.S039 as tb1_S039"
        sqlwork = sqlwork & ",tb1.S040 as tb1_S040"
        sqlwork = sqlwork & ",tb1.S041 as tb1_S041"
        sqlwork = sqlwork & ",tb1.S042 as tb1_S042"
        sqlwork = sqlwork & ",tb1.S043 as tb1_S043"
        sqlwork = sqlwork & ",tb2.S124 as tb2_S124"
        sqlwork = sqlwork & ",tb2.S125 as tb2_S125"
        sqlwork = sqlwork & ",tb2.S126 as tb2_S126"
        sqlwork = sqlwork & ",tb2.S127 as tb2_S127"
        sqlwork = sqlwork & ",tb2.S144 as tb2_S144"
        sqlwork = sqlwork & ",tb2.S145 as tb2_S145"
        sqlwork = sqlwork & ",tb2.S123 as tb2_S123"
        sqlwork = sqlwork & ",tb2.S128 as tb2_S128"
        sqlwork = sqlwork & ",tb2.S130 as tb2_S130"
        sqlwork = sqlwork & ",tb2.S131 as tb2_S131"
        sqlwork = sqlwork & ",tb2.S132 as tb2_S132"
        sqlwork = sqlwork & ",tb2.S133 as tb2_S133"
        sqlwork = sqlwork & ",tb2.S134 as tb2_S134"
        sqlwork = sqlwork & ",tb2.S135 as tb2_S135"
        sqlwork = sqlwork & ",tb2.S129 as tb2_S129"
        sqlwork = sqlwork & ",tb2.S136 as tb2_S136"
        sqlwork = sqlwork & ",tb2.S137 as tb2_S137"
        sqlwork = sqlwork & ",tb2.S138 as tb2_S138"
        sqlwork = sqlwork & ",tb2.S139 as tb2_S139"
        sqlwork = sqlwork & ",tb2.S140 as tb2_S140"
        sqlwork = sqlwork & ",tb2.S141 as tb2_S141"
        sqlwork = sqlwork & ",tb2.S142 as tb2_S142"
        sqlwork = sqlwork & ",tb2.S143 as tb2_S143"
        ' Era-style year labels for the fiscal year and for up to five years after and before it,
        ' with spaces removed. They let the report caption its year columns without computing
        ' dates itself.
        sqlwork = sqlwork & ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"
        sqlwork = sqlwork & ",'" & cm.GetWarekiR(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki1"
        sqlwork = sqlwork & ",'" & cm.GetWarekiR(DateAdd("yyyy", 2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki2"
        sqlwork = sqlwork & ",'" & cm.GetWarekiR(DateAdd("yyyy", 3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki3"
        sqlwork = sqlwork & ",'" & cm.GetWarekiR(DateAdd("yyyy", 4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki4"
        sqlwork = sqlwork & ",'" & cm.GetWarekiR(DateAdd("yyyy", 5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki5"
        sqlwork = sqlwork & ",'" & cm.GetWarekiR(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki01"
        sqlwork = sqlwork & ",'" & cm.GetWarekiR(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki02"
        sqlwork = sqlwork & ",'" & cm.GetWarekiR(DateAdd("yyyy", -3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki03"
        sqlwork = sqlwork & ",'" & cm.GetWarekiR(DateAdd("yyyy", -4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki04"
        sqlwork = sqlwork & ",'" & cm.GetWarekiR(DateAdd("yyyy", -5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki05"
        sqlwork = sqlwork & ", hm1.TNM as hm1_TNM"
        sqlwork = sqlwork & ", hm1.HNM as hm1_HNM"
        sqlwork = sqlwork & ", tm1.TNM as tm1_TNM"
        ' Insurer code as three zero-padded digits, taking oldhcd when it is positive. Example:
        ' oldhcd 7 gives '007'; oldhcd 0 with hcd 45 gives '045'.
        sqlwork = sqlwork & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        sqlwork = sqlwork & ", jm1.印刷Ｆ as jm1_印刷F"
        sqlwork = sqlwork & ", gm1.GENGO as gm1_GENGO"
        sqlwork = sqlwork & ", gm1.SDATE as gm1_SDATE"
        sqlwork = sqlwork & ", gm2.GENGO as gm2_GENGO"
        sqlwork = sqlwork & ", gm2.SDATE as gm2_SDATE"
        sqlwork = sqlwork & ", gm3.GENGO as gm3_GENGO"
        sqlwork = sqlwork & ", gm3.SDATE as gm3_SDATE"
        ' Start month: insurer number 0, 999 or 1–299 gives three months before the target month;
        ' any other number gives two. Example: month 2020-06-01 with insurer 150 gives 2020-03-01,
        ' and with insurer 300 gives 2020-04-01.
        Dim w_sdate As Date = IIf(((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999), DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The Date is turned into text by implicit conversion, so its format follows the current
        ' culture.
        sqlwork = sqlwork & ",'" & w_sdate & "' as stuki"
        sqlwork = sqlwork & " from 繰入金額表S as tb1"
        ' The join matches on year and prefecture but not insurer, so each tb1 row pairs with
        ' every tb2 row of that year and prefecture.
        sqlwork = sqlwork & " inner join 繰入金額計S as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号"
        sqlwork = sqlwork & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        sqlwork = sqlwork & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The grouped subquery yields distinct combinations with DIV 'S' and joins without HCD. If
        ' several combinations exist for the year and prefecture, each tb1 row repeats once per
        ' combination.
        sqlwork = sqlwork & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ from 調状県Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.DIV='S'"
        ' Picks the GENGO row whose SDATE–EDATE range contains the date, compared as yyyyMMdd
        ' text. gm2 and gm3 do the same for the target month and the start month.
        sqlwork = sqlwork & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        sqlwork = sqlwork & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        sqlwork = sqlwork & " left join GENGO as gm3 on gm3.SDATE <= '" & w_sdate.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & w_sdate.ToString("yyyyMMdd") & "'"
        ' The year literal comes from implicit Date-to-string conversion. Rows with insurer number
        ' 0 are excluded, and output is sorted by insurer number.
        sqlwork = sqlwork & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" & _
                            "  and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
                            "  and   tb1.保険者番号<>0"
        sqlwork = sqlwork & " ORDER BY " & _
                            "  tb1.保険者番号 ASC"
        sqlwork = sqlwork & ";"

        Return sqlwork

    End Function

    ''' <summary>
    ''' Writes an inline script into the response that shows both messages in one alert.
    ''' JavaScriptStringEncode escapes quotes so the text stays inside the string literal, and the
    ''' literal \n puts the two messages on separate lines.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim sTarget As String
        sTarget = "<script language=javascript>"
        sTarget = sTarget & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        sTarget = sTarget & "</script>"
        Response.Write(sTarget)
    End Sub

End Class
