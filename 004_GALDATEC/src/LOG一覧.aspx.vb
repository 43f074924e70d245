' Builds a PDF of the recent log table and sends it straight back as the whole response. Page_Load
' reads the Param_Struct from session, or redirects to the timeout login page when it is missing.
' It gets the query from Sql_Select_Set, loads the first result table into the local report
' LOG一覧.rdlc as DataSet1, renders it to PDF and ends the response. Any other failure is logged
' through ClsCommon.LogWrite and answered with a script that alerts and closes the window. BlnCn
' makes sure Finally disconnects only after Connect has succeeded.
Imports System.Text
Imports Microsoft.Reporting.WebForms

Public Class LOG一覧
    Inherits System.Web.UI.Page

    Dim guserid, gchkkey As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ, gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gikbn1, gikbn2, gikbn3 As Integer
    Dim gskbn1, gskbn2, gskbn3 As String

    Dim gupdchk(8) As String

    'クラス
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Holds the session parameters once Page_Load has copied them from Session("Param").
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load


        ' Response.Redirect(url) ends the response, so the copying below runs only when the
        ' session holds a Param_Struct.
        If Session("Param") Is Nothing Then
            'parameterクラス無しの場合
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

        ' Joins fixed-width parts: yyyy of gﾈﾝﾄﾞ, yyyyMM of gﾈﾝｹﾞﾂ, then zero-padded numbers. For
        ' example, 7, 12 and 1 add "07", "012" and "01".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        Dim rootPath As String
        ' Resolves the application root on disk, so the .rdlc file is found there whatever page
        ' path was requested.
        rootPath = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        Dim dbsql As String
        Dim cn As New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim RDS As New ReportDataSource
        ' Set only after Connect returns, so a failed Connect never reaches Disconnect in Finally.
        Dim BlnCn As Boolean = False

        Try
            dbsql = Sql_Select_Set()

            cn.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            BlnCn = True

            ds = cn.ExecuteSql3(dbsql, -1)

            ' Clears any earlier report definition and data sources before this report is set up.
            ReportViewer1.Reset()

            ReportViewer1.LocalReport.ReportPath = rootPath + "LOG一覧.rdlc"

            ' The name must match the dataset name inside the .rdlc, or the report finds no data.
            RDS.Name = "DataSet1"
            RDS.Value = ds.Tables(0)

            ReportViewer1.LocalReport.DataSources.Add(RDS)

            ' PDFデータの出力
            Dim bytes() As Byte = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            'クライアント側に転送する
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End raises ThreadAbortException. The empty handler below swallows it, so a
            ' normal finish is not logged as an error, and Finally still runs.
            Response.End()
            Exit Sub

        Catch ex As Threading.ThreadAbortException
            '特に処理はなし

        Catch ex As Exception

            Dim hostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version

            Dim strguserid As String = guserid
            ' Falls back to Session("USERID") when the parameters carried no user id, so the log
            ' line still names a user where possible.
            If strguserid = "" Then
                If Not Session("USERID") Is Nothing Then
                    strguserid = Session("USERID")
                End If
            End If

            cm.LogWrite("USERIP=" + hostAddress + " BROWSER=" + browser + " USER=" + strguserid + " " + "JMENU1_Page_Load  " & ex.Source & ":" & ex.Message)

            '印刷画面が起動時にエラーが発生した場合

            Dim sb As New StringBuilder

            sb.Append("function ExceptionClose() {")
            sb.Append(" alert('Page_Load \n印刷画面起動時にエラーが発生しました。');")
            sb.Append(" window.close();")
            sb.Append("}")

            ' Registers the function and, under the same key, a startup call to it, so the alert
            ' shows and the window closes once the page loads.
            System.Web.UI.ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "ExceptionClose", sb.ToString(), True)
            System.Web.UI.ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ExceptionClose", "ExceptionClose();", True)

        Finally
            If BlnCn = True Then
                cn.Disconnect()
            End If

            ds.Dispose()
            RDS = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Builds a query for every log情報 row dated within the last two months, newest first. Each row
    ''' also carries the total row count for that range.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim sb As New System.Text.StringBuilder
        Dim dbsql As String

        Dim LogGetDate As Integer
        LogGetDate = -2

        sb.Append("SELECT ")
        sb.Append("tb1.id as tb1_ID")
        sb.Append(", tb1.nendo as tb1_NENDO")
        sb.Append(", tb1.tuki as tb1_TUKI")
        sb.Append(", tb1.hnm as tb1_HNM")
        sb.Append(", tb1.業務 as tb1_業務")
        sb.Append(", tb1.動作内容 as tb1_動作内容")
        sb.Append(", tb1.日付 as tb1_日付")
        sb.Append(", tb1.時間 as tb1_時間")

        Dim dtToday As Date = DateTime.Now
        ' Formatting to "yyyy/MM/dd" and parsing back drops the time of day, so the range starts
        ' at midnight. On the 31st, DateAdd clamps to the last day of a shorter month.
        Dim LogGetStartDate As Date = CType(DateAdd(DateInterval.Month, LogGetDate, dtToday).ToString("yyyy/MM/dd"), Date)

        ' The subquery uses the same 日付 filter as the outer query, so tb1_NUMBER equals the number
        ' of rows returned and repeats on each row.
        sb.Append(String.Format(", (SELECT COUNT(*) FROM log情報 where 日付 >= '{0}') as tb1_NUMBER", LogGetStartDate))

        sb.Append(" FROM log情報 as tb1")
        sb.Append(String.Format(" where 日付 >= '{0}'", LogGetStartDate))
        sb.Append(" ORDER BY  tb1.日付 DESC, tb1.時間 DESC")

        sb.Append(";")

        dbsql = sb.ToString

        Return dbsql

    End Function

    'アラートの表示
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        'アラートの表示
        Dim MsgBuf As String = "<script language=javascript>"
        ' Both messages go into one single-quoted JavaScript alert, separated by a \n escape, and
        ' are written directly into the response.
        MsgBuf &= "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        MsgBuf &= "</script>"
        Response.Write(MsgBuf)
    End Sub
End Class
