' Renders a PDF listing the rows of tables 別表06 and 別表07 for the session's fiscal year and DIV
' value. Page_Load copies the session Param_Struct into page fields, Sql_Select_Set merges the two
' tables into one labelled list from those fields, and the rows are bound as "DataSet1" to a local
' RDLC report streamed to the browser. Once the Try block has been entered, the session's gdiv is
' reset to 0 whether or not rendering succeeds. Errors are logged and answered with a script that
' alerts and closes the window.
Imports Microsoft.Reporting.WebForms
Imports System.Text
Imports System.Web

Public Class 補正係数設定印刷
    Inherits System.Web.UI.Page

    '-----------------------------------------------------------------------
    '   グローバル変数宣言
    '-----------------------------------------------------------------------
    Private guserid As String                                               'ﾕｰｻﾞID

    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date                                                   '年月
    Private gﾈﾝﾄﾞ As Date                                                   '年度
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


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim dir_path As String
        Dim odbc As OdbcDbIf
        Dim ds As DataSet
        Dim reportDb As ReportDataSource
        Dim sql As String
        Dim isConnected As Boolean

        'セッションがタイムアウトしていたら、再ログインへ移動
        If Session("Param") Is Nothing Then
            ' Redirect ends the response by throwing before Try is entered, so the Finally that
            ' resets gdiv does not run on timeout.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        'グローバル変数にセッション情報を設定する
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

        ' Same key layout as the other print pages: year, year-month, two-digit prefecture,
        ' three-digit insurer and two-digit div.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + _
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        'レイアウトファイル物理パスの取得
        dir_path = HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")
        odbc = New OdbcDbIf
        ds = New DataSet("DataSet1")
        reportDb = New ReportDataSource
        sql = Sql_Select_Set()
        isConnected = False

        Try
            '帳票作成の作成
            'DB接続
            Call odbc.Connect("kokuho", "kokuho", "kokuho", -1)
            ' Marks the connection open so Finally disconnects only when Connect has succeeded.
            isConnected = True
            'データ取得
            ds = odbc.ExecuteSql3(sql, -1)

            'データレポートの作成
            ReportViewer1.Reset()
            ' The layout file sits in the application root resolved into dir_path above.
            ReportViewer1.LocalReport.ReportPath = dir_path + "補正係数設定印刷.rdlc"
            ' Must match the dataset name defined in the RDLC file.
            reportDb.Name = "DataSet1"
            reportDb.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(reportDb)

            'ブラウザ出力
            Dim bytes() As Byte = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Ends the response with ThreadAbortException, which the empty catch below absorbs, so
            ' the Finally still runs.
            Response.End()
        Catch ex As Threading.ThreadAbortException
        Catch ex As Exception
            Call LogWrite("特LOG印刷", System.Reflection.MethodBase.GetCurrentMethod.Name, ex)

            Dim script As New StringBuilder
            script.Append("function ExceptionClose() {")
            script.Append(" alert('Page_Load \n印刷画面起動時にエラーが発生しました。');")
            script.Append(" window.close();")
            script.Append("}")
            ClientScript.RegisterClientScriptBlock(Me.GetType(), "ExceptionClose", script.ToString, True)
            ' The client block defines the function and the startup script calls it on load; the
            ' two registration kinds do not clash despite the shared key.
            ClientScript.RegisterStartupScript(Me.GetType(), "ExceptionClose", "ExceptionClose();", True)
        Finally
            If isConnected Then
                odbc.Disconnect()
                ' Disposed only when connected; otherwise ds is still the empty DataSet built
                ' before Try.
                ds.Dispose()
            End If
            reportDb = Nothing

            ' Runs after success and after failure alike, so later pages read a gdiv of 0 from the
            ' session.
            pm.gdiv = 0
            ' Storing pm back makes the gdiv change visible to the next request.
            Session("Param") = pm
        End Try
    End Sub


    Private Function Sql_Select_Set() As String
        Dim sql As String = ""

        ' The CTE stacks both tables under one column set, tagged 別表第６ or 別表第７. "Select *" with
        ' Union All requires both tables to have matching column counts and order, and duplicate
        ' rows are kept.
        sql = "With LIST as ("

        ' gdiv fills a quoted placeholder, so DIV is compared as text, e.g. '1'.
        sql += String.Format("Select '別表第６' as Format, * From 別表06 Where NENDO = '{0}' And DIV = '{1}'", gﾈﾝﾄﾞ, gdiv)
        sql += " Union All"
        sql += String.Format(" Select '別表第７' as Format, * From 別表07 Where NENDO = '{0}' And DIV = '{1}'", gﾈﾝﾄﾞ, gdiv)
        sql += " )"

        '------------------------------------------------------
        '　SQL文
        '------------------------------------------------------
        sql += " Select FORMAT, NENDO, DIV, SH, EH, 区分, 金額, 増加被保険者, 加算金額"
        sql += ", gm1.GENGO as gm1_GENGO, gm1.SDATE as gm1_SDATE"
        sql += " From LIST"
        ' For fiscal year 2019/01/01 the era lookup uses 2019/06/01; other years use the year's
        ' own date.
        If gﾈﾝﾄﾞ = "2019/01/01" Then
            sql += String.Format(" Left Join GENGO as gm1 On gm1.SDATE <= '{0}' AND gm1.EDATE >= '{1}'", DateAdd("M", +5, gﾈﾝﾄﾞ).ToString("yyyyMMdd"), DateAdd("M", +5, gﾈﾝﾄﾞ).ToString("yyyyMMdd"))
        Else
            sql += String.Format(" Left Join GENGO as gm1 On gm1.SDATE <= '{0}' AND gm1.EDATE >= '{1}'", gﾈﾝﾄﾞ.ToString("yyyyMMdd"), gﾈﾝﾄﾞ.ToString("yyyyMMdd"))
        End If

        ' Groups the rows by source table first, then by DIV, SH and 区分 within each table.
        sql += " Order By FORMAT, DIV, SH, 区分"
        sql += ";"

        Return sql
    End Function


    ''' <summary>
    ''' Emits an alert script straight into the response, with the two messages on separate lines.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim buf As String                                   ' ﾒｯｾｰｼﾞ組立て用

        buf = "<script language=javascript>"
        buf = buf & "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        buf = buf & "<" & "/script>"

        Response.Write(buf)
    End Sub

    ''' <summary>
    ''' Logs the client address, browser, session id and user with the exception's source and
    ''' message through cm.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)

        Dim ipAddress As String = HttpContext.Current.Request.UserHostAddress
        Dim browser As String = Request.Browser.Browser + Request.Browser.Version
        Dim sid As String = String.Empty
        Dim userid As String = guserid
        Dim logFmt As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"
        '未ログイン時にnullが設定されないように対応
        If String.Empty.Equals(userid) AndAlso Not (Session("USERID") Is Nothing) Then
            userid = Session("USERID")
        End If
        If Not (Session Is Nothing) Then
            sid = Session.SessionID
        End If
        cm.LogWrite(String.Format(logFmt, ipAddress, browser, sid, userid, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub
End Class
