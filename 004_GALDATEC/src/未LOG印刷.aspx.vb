' Renders a PDF report from rows of 未選択表ログ for the insurer and period held in the session, and
' streams it straight to the browser. Page_Load copies the session's Param_Struct into page
' fields. Sql_Select_Set builds a SELECT text from those fields, so it must run after they are
' filled. The first result table feeds the local report 未LOG印刷.rdlc as DataSet1, and the rendered
' bytes end the response. Failures are logged and answered with a script that shows an alert and
' closes the window.
Imports System

Imports System.Text
Imports Microsoft.Reporting.WebForms
Imports System.Data
Imports System.Web

Public Class 未LOG印刷
    Inherits System.Web.UI.Page

    Dim guserid As String

    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date      'YYYYDD/1
    Dim gﾈﾝﾄﾞ As Date       'YYYY/1
    Dim gdiv As Integer     '1=連合会  2=国保広域 3=国保
    Dim gmenu As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String
    Dim gupdchk(8) As String

    Dim cm As ClsCommon = New ClsCommon()
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct()

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Without a session Param the user goes to the login page in timeout mode. Redirect ends
        ' the response, so the lines below run only with a Param.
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
        ' The key is 17 characters. With gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ 5, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ 7 and gdiv 1, the tail
        ' after the year and year-month parts is "05" & "007" & "01".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") &
                  gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' The application root on disk, where the .rdlc file is expected.
        Dim rpth As String = System.Web.HttpContext.Current.Server.MapPath(Me.Request.ApplicationPath & "/")  'レポートフルパス

        Dim odbc As OdbcDbIf = New OdbcDbIf()
        Dim dset As DataSet = New DataSet("DataSet1")
        Dim datasource As Microsoft.Reporting.WebForms.ReportDataSource =
                                                                    New Microsoft.Reporting.WebForms.ReportDataSource()
        Dim strsSql As String

        strsSql = Sql_Select_Set()

        Try
            odbc.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)

            dset = odbc.ExecuteSql3(strsSql, -1)

            Me.ReportViewer1.Reset()
            Me.ReportViewer1.LocalReport.ReportPath = rpth & "未LOG印刷.rdlc"
            datasource.Name = "DataSet1"
            ' Only the first table of the result reaches the report, under the same name the
            ' report's dataset uses.
            datasource.Value = dset.Tables(0)
            Me.ReportViewer1.LocalReport.DataSources.Add(datasource)

            Dim mimeType As String = Nothing
            Dim encoding As String = Nothing
            Dim extension As String = Nothing
            Dim streamids As String() = Nothing
            Dim warnings As Warning() = Nothing
            Dim bytes As Byte()

            bytes = Me.ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamids,
                                                    warnings)

            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End aborts the thread. The empty ThreadAbortException handler below keeps
            ' that normal exit from being logged as an error.
            Response.End()

        Catch threadEx As System.Threading.ThreadAbortException
            'Nothing

        Catch ex As Exception

            Dim realhostip As String
            realhostip = HttpContext.Current.Request.UserHostAddress
            Dim browser = Request.Browser.Browser + Request.Browser.Version
            Dim user As String = guserid
            ' The session USERID is used for the log only when the Param held no user id.
            If user = "" AndAlso Session("USERID") IsNot Nothing Then
                user = CStr(Session("USERID"))
            End If

            cm.LogWrite("USERIP=" & realhostip & " BROWSER=" & browser & " USER=" & user & " 未LOG印刷_Page_Load  " &
                        ex.Source & ":" & ex.Message)

            Dim strs As StringBuilder = New StringBuilder()
            strs.Append("function ExceptionClose() {")
            strs.Append(" alert('Page_Load \n" & "印刷画面起動時にエラーが発生しました。" & "');")
            strs.Append(" window.close();")
            strs.Append("}")

            ' The first call defines ExceptionClose and the second calls it at page start. They
            ' are separate registration kinds, so the shared key does not clash.
            ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "ExceptionClose", strs.ToString(), True)
            ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ExceptionClose", "ExceptionClose();", True)

        Finally
            ' This runs after a failed Connect too, and also after the abort from Response.End.
            odbc.Disconnect()
            dset.Dispose()
            datasource = Nothing

        End Try
    End Sub

    Private Function Sql_Select_Set() As String

        Dim stb As String = ""
        Dim gﾈﾝﾄﾞ1 As Integer = -1

        stb = "select "

        stb = stb & " tb1.NENDO as tb1_NENDO"
        stb = stb & ",tb1.TCD as tb1_TCD"
        stb = stb & ",tb1.HCD as tb1_HCD"
        stb = stb & ",tb1.処理日付 as tb1_処理日付"
        stb = stb & ",tb1.処理時刻 as tb1_処理時刻"
        stb = stb & ",tb1.区分 as tb1_区分"
        stb = stb & ",tb1.Y繰入金額 as tb1_Y繰入金額"
        stb = stb & ",tb1.Y02 as tb1_Y02"
        stb = stb & ",tb1.Y07 as tb1_Y07"

        stb = stb & ", hm1.TNM as hm1_TNM"
        stb = stb & ", hm1.HNM as hm1_HNM"
        stb = stb & ", tm1.TNM as tm1_TNM"
        ' Zero-pads to three digits, taking oldhcd when it is positive and hcd otherwise.
        stb = stb & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        stb = stb & ", gm1.GENGO as gm1_GENGO"
        stb = stb & ", gm1.SDATE as gm1_SDATE"

        stb = stb & ", gm2.GENGO as gm2_GENGO"
        stb = stb & ", gm2.SDATE as gm2_SDATE"

        stb = stb & ", gm3.GENGO as gm3_GENGO"
        stb = stb & ", gm3.SDATE as gm3_SDATE"

        ' For an insurer number of 0, of 1 to 299, or of 999, the month goes back three months;
        ' otherwise it goes back two. With gﾈﾝｹﾞﾂ in month 4, insurer 100 gets month 1 and insurer
        ' 300 gets month 2.
        Dim gﾈﾝｹﾞﾂ1 As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        stb = stb & ",'" & gﾈﾝｹﾞﾂ1 & "'" & " as stuki"

        stb = stb & " from 未選択表ログ as tb1"
        stb = stb & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        stb = stb & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"

        ' The Date is compared with the string literal after conversion. Only that one gﾈﾝﾄﾞ looks
        ' up its GENGO row at the date five months later.
        If gﾈﾝﾄﾞ = "2019/01/01" Then
            stb = stb &
                  " left join GENGO as gm1 on gm1.SDATE <= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") &
                  "' AND gm1.EDATE >= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"
        Else
            stb = stb & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") &
                  "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        End If

        stb = stb & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") &
              "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        stb = stb & " left join GENGO as gm3 on gm3.SDATE <= '" & gﾈﾝｹﾞﾂ1.ToString("yyyyMMdd") &
              "' AND gm3.EDATE >= '" & gﾈﾝｹﾞﾂ1.ToString("yyyyMMdd") & "'"

        Dim dtToday As Date = DateTime.Now
        ' gﾈﾝﾄﾞ1 is -1, so this is one year before the current date. It is formatted to text and
        ' converted back to a Date, which drops the time of day.
        Dim d280228 As Date = DateAdd(DateInterval.Year, gﾈﾝﾄﾞ1, dtToday).ToString("yyyy/MM/dd")

        ' Restricts the rows to the session's gﾈﾝﾄﾞ, prefecture and insurer, and to 処理日付 within
        ' the last year. The ORDER BY keeps entries in processing date and time order.
        stb = stb & " where tb1.NENDO = '" & gﾈﾝﾄﾞ & "' and tb1.TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and tb1.HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & " and 処理日付 >= '" & d280228 & "'"
        stb = stb & " ORDER BY  " &
              "tb1.NENDO ASC,tb1.TCD ASC,tb1.HCD ASC,tb1.処理日付 ASC,tb1.処理時刻 ASC"

        stb = stb & ";"

        Sql_Select_Set = stb

    End Function

    ''' <summary>
    ''' Writes an inline script straight into the response that alerts the two texts on separate
    ''' lines.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim strMsg As String
        strMsg = "<script language=javascript>"
        strMsg = strMsg & "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        strMsg = strMsg & "</script>"
        Response.Write(strMsg)
    End Sub
End Class
