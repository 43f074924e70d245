' Produces a PDF of the 未様式選択表 rows for one fiscal year and prefecture, rendered through the local
' report 未様印刷.rdlc and streamed straight back as the response. Page_Load copies the session's
' Param_Struct into page fields. Sql_Select_Set then reads those fields to build one SELECT that
' adds insurer and prefecture names and three era lookups. The first table of the query result
' feeds the report viewer, whose PDF bytes are written before the response is ended. A missing
' session sends the user to login; any other failure is logged through LogWrite and answered with
' a script that alerts and closes the window.
Imports ELNORIX.ClsComFnc
Imports ELNORIX.ClsProperty
Imports Microsoft
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Reflection
Imports System.Text

Partial Public Class 未様印刷
    Inherits System.Web.UI.Page
    Dim guserid As String               'ユーザーＩＤ
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer   '導入時に入力した都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer       '導入時に入力した保険者番号
    ''' <summary>
    ''' Year-month of processing; it drives gm2's era lookup and is the base of the stuki month
    ''' offset.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date                  '''↓インハウスする
    ''' <summary>
    ''' Fiscal year held as a date; it filters tb1.NENDO and chooses the era for gm1.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date                   '''↓インハウスする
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
    ''' Nine slots, indexes 0 to 8.
    ''' </summary>
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Starts as an empty structure and is replaced by the session copy on each load.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim lcsvpath As String
        Dim cn As OdbcDbIf
        Dim ds1 As DataSet
        Dim rd1 As Microsoft.Reporting.WebForms.ReportDataSource
        Dim Sql_str As String
        ' Without Param the query cannot be built, so the page redirects; Response.Redirect ends
        ' the response, so the lines below do not run.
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

        ' Worked example: fiscal year 2019, month 2019/06, prefecture 3, insurer 5 and division 1
        ' give "2019", "201906", "03", "005" and "01", joined as "20192019060300501".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & _
                  gﾈﾝｹﾞﾂ.ToString("yyyyMM") & _
                  gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & _
                  gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & _
                  gdiv.ToString("d2")

        ' Physical folder of the application root; the report definition is loaded from here.
        lcsvpath = HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        'DBオープン
        cn = New OdbcDbIf
        '帳票作成用データセット受け物　新規作成
        ds1 = New DataSet("DataSet1")
        '帳票作成用データ新規作成
        rd1 = New Microsoft.Reporting.WebForms.ReportDataSource

        'SELECT文の編集
        Sql_str = Sql_Select_Set()

        Try
            'DB接続オープン
            cn.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)       'Data Sourceを指定してオープン
            'SELECT文の実行
            ds1 = cn.ExecuteSql3(Sql_str, -1)

            ' Reset clears any earlier report definition and data sources before the path and data
            ' are set.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = lcsvpath + "未様印刷.rdlc"

            'ReportViewerに設定
            rd1.Name = "DataSet1"
            ' Only the first table of the result is bound; the name must match the dataset name
            ' inside the .rdlc, or the report gets no data.
            rd1.Value = ds1.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rd1)

            'pdf
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF")

            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End aborts the thread with ThreadAbortException; the empty Catch below
            ' swallows it, so a normal finish is not logged as an error.
            Response.End()
        Catch taex As System.Threading.ThreadAbortException
        Catch ex As Exception
            'Log出力
            LogWrite("未様選画", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)

            Dim sb As StringBuilder = New StringBuilder()
            sb.Append("function ExceptionClose() {")
            sb.Append(" alert('Page_Load \n印刷画面起動時にエラーが発生しました。');")
            sb.Append(" window.close();")
            sb.Append("}")

            ' The block defines the function near the top of the form and the startup script calls
            ' it at the end, so the function exists when the call runs; the two registries are
            ' separate, so the shared key does not clash.
            ClientScript.RegisterClientScriptBlock(Me.GetType(), "ExceptionClose", sb.ToString(), True)
            ClientScript.RegisterStartupScript(Me.GetType(), "ExceptionClose", "ExceptionClose();", True)
        Finally
            cn.Disconnect()
            ds1.Dispose()
            rd1 = Nothing
        End Try
    End Sub

    ''--------------------------------------------------------------------
    '''''' <summary>
    '''''' SELECT SQL文編集
    '''''' </summary>
    '''''' <returns></returns>
    ''--------------------------------------------------------------------
    Private Function Sql_Select_Set() As String
        Dim rtn As String = ""

        ''SQL文作成
        rtn = "select "
        rtn = rtn & " tb1.NENDO as tb1_NENDO"
        rtn = rtn & ",tb1.TCD as tb1_TCD"
        rtn = rtn & ",tb1.HCD as tb1_HCD"
        rtn = rtn & ",tb1.Y繰入金額 as tb1_Y繰入金額"
        rtn = rtn & ",tb1.Y02 as tb1_Y02"
        rtn = rtn & ",tb1.Y07 as tb1_Y07"

        rtn = rtn & ", hm1.TNM as hm1_TNM"
        rtn = rtn & ", hm1.HNM as hm1_HNM"
        rtn = rtn & ", tm1.TNM as tm1_TNM"
        ' Prints oldhcd when it is positive, else hcd, as three digits with leading zeros, so 7
        ' becomes "007".
        rtn = rtn & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        rtn = rtn & ", gm1.GENGO as gm1_GENGO"
        rtn = rtn & ", gm1.SDATE as gm1_SDATE"
        rtn = rtn & ", gm2.GENGO as gm2_GENGO"
        rtn = rtn & ", gm2.SDATE as gm2_SDATE"
        rtn = rtn & ", gm3.GENGO as gm3_GENGO"
        rtn = rtn & ", gm3.SDATE as gm3_SDATE"

        ' And binds tighter than Or, so insurers 1–299, 0 or 999 step back three months and all
        ' others step back two; with gﾈﾝｹﾞﾂ 2019/06/01, insurer 150 gives 2019/03/01 and insurer
        ' 300 gives 2019/04/01.
        Dim Month As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The shifted month is returned as a constant column, stuki, written in the Date's default
        ' string form.
        rtn = rtn & ",'" & Month & "' as stuki"

        rtn = rtn & " from 未様式選択表 as tb1"
        rtn = rtn & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        rtn = rtn & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"

        ' The Date is compared with the string after conversion; only a fiscal year of 2019/01/01
        ' looks up its era five months later, on 2019/06/01.
        If gﾈﾝﾄﾞ = "2019/01/01" Then
            rtn = rtn & " left join GENGO as gm1 on gm1.SDATE <= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"
        Else
            rtn = rtn & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        End If
        ' Each GENGO join matches the era whose SDATE to EDATE range includes the date, compared
        ' as yyyyMMdd text with both ends inclusive; because these are left joins, a date outside
        ' every range yields null era columns.
        rtn = rtn & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        rtn = rtn & " left join GENGO as gm3 on gm3.SDATE <= '" & Month.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & Month.ToString("yyyyMMdd") & "'"

        ' Limits rows to the session's fiscal year and prefecture, and returns them in
        ' insurer-code order.
        rtn = rtn & "  where tb1.NENDO =  '" & gﾈﾝﾄﾞ & "'  and  tb1.TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        rtn = rtn & " ORDER BY  tb1.HCD ASC"

        rtn = rtn & ";"

        Return rtn

    End Function
    ''--------------------------------------------------------------------
    '''''' <summary>
    '''''' JAVA　MSGBOXの出力 START
    '''''' </summary>
    '''''' <param name="pMsg1"></param>
    '''''' <param name="pMsg2"></param>
    ''--------------------------------------------------------------------
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)

        Dim msg As String
        msg = "<script language=javascript>"

        ' \n is JavaScript's newline escape, so the two messages appear on separate lines of the
        ' alert.
        msg = msg + "alert('" + pMsg1 + "\n" + pMsg2 + "');"

        msg = msg + "<" & "/script>"
        ' Writes straight into the response stream rather than registering with ClientScript, so
        ' the script lands wherever the output stands at the time of the call.
        Response.Write(msg)

    End Sub

    ''------------------------------------------------------------------------------
    '''''' <summary>
    ''''''  LOG出力
    '''''' </summary>
    '''''' <param name="FunctionName"></param>
    '''''' <param name="ex"></param>
    ''------------------------------------------------------------------------------
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        Dim USERIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
        ' Browser name and version are joined with no separator.
        Dim BROWSER As String = Request.Browser.Browser + Request.Browser.Version
        Dim SSID As String = String.Empty
        Dim USER As String = guserid
        Dim WK As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"
        ' Falls back to Session("USERID") only when guserid is exactly the empty string.
        If String.Empty.Equals(USER) Then
            If Session("USERID") IsNot Nothing Then
                USER = Session("USERID")
            End If
        End If
        If Session IsNot Nothing Then
            SSID = Session.SessionID
        End If
        ' Fields in order: IP, browser, session ID, user, class, method, exception source and
        ' message.
        cm.LogWrite(System.String.Format(WK, USERIP, BROWSER, SSID, USER, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub
End Class
