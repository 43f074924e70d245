' Builds a PDF of the 基選択表ログ entries for the session's year, prefecture number and insurer number,
' processed within the last year, and streams it back. Page_Load copies the Param_Struct from
' session, builds the query with Sql_Select_Set before the Try, binds the first result table to
' 基LOG印刷.rdlc as DataSet1, renders to PDF and ends the response. The query adds names from the
' insurer and prefecture masters, and era rows from GENGO for three dates taken from the session
' year and month. Failures inside the Try are logged and answered with an alert-and-close script,
' and Finally always calls Disconnect.
Imports System.Text
Imports Microsoft.Reporting.WebForms

Public Class 基LOG印刷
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
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load


        If Session("Param") Is Nothing Then
            'parameterクラス無しの場合
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' This runs only when the session holds parameters, because the Redirect above ends
            ' the response.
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

        ' Same layout as the other report pages: year, year-month, a two-digit prefecture number,
        ' a three-digit insurer number and a two-digit gdiv.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        Dim rootPath As String
        rootPath = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        Dim dbsql As String
        Dim cn As New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim RDS As New ReportDataSource

        ' Built outside the Try, so an exception while building the query leaves Page_Load without
        ' the log entry or the alert script.
        dbsql = Sql_Select_Set()

        Try
            ' This is the first step inside the Try. Finally calls Disconnect even when Connect
            ' itself threw.
            cn.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)

            ds = cn.ExecuteSql3(dbsql, -1)

            ReportViewer1.Reset()

            ReportViewer1.LocalReport.ReportPath = rootPath + "基LOG印刷.rdlc"

            RDS.Name = "DataSet1"
            RDS.Value = ds.Tables(0)

            ReportViewer1.LocalReport.DataSources.Add(RDS)

            'PDFデータの出力
            Dim bytes() As Byte = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            'クライアント側に転送する
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' The ThreadAbortException from Response.End is swallowed by the empty handler, so a
            ' successful render is never logged.
            Response.End()
            Exit Sub

        Catch ex As Threading.ThreadAbortException
            '特に処理はなし

        Catch ex As Exception

            Dim hostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version

            Dim strguserid As String = guserid
            If strguserid = "" Then
                If Not Session("USERID") Is Nothing Then
                    strguserid = Session("USERID")
                End If
            End If

            ' The log label names this page, which lets its errors be told apart from other report
            ' pages in the log.
            cm.LogWrite("USERIP=" + hostAddress + " BROWSER=" + browser + " USER=" + strguserid + " " + "基LOG印刷_Page_Load  " & ex.Source & ":" & ex.Message)

            '印刷画面が起動時にエラーが発生した場合

            Dim sb As New StringBuilder

            sb.Append("function ExceptionClose() {")
            sb.Append(" alert('Page_Load \n印刷画面起動時にエラーが発生しました。');")
            sb.Append(" window.close();")
            sb.Append("}")

            System.Web.UI.ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "ExceptionClose", sb.ToString(), True)
            System.Web.UI.ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ExceptionClose", "ExceptionClose();", True)

        Finally
            cn.Disconnect()

            ds.Dispose()
            RDS = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns one SQL string. It filters by the session's year, prefecture and insurer, and keeps
    ''' only rows with 処理日付 within the last year.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim dbsql As String = ""
        Dim LogGetDate As Integer
        LogGetDate = -1

        dbsql = "select "
        dbsql += " tb1.NENDO as tb1_NENDO"                '年度 Y02
        dbsql += ",tb1.TCD as tb1_TCD"                    '都道府県コード Y021
        dbsql += ",tb1.HCD as tb1_HCD"                    '保険者コード Y022
        dbsql += ",tb1.処理日付 as tb1_処理日付"                '処理日時
        dbsql += ",tb1.処理時刻 as tb1_処理時刻"
        dbsql += ",tb1.区分 as tb1_区分"
        dbsql += ",tb1.Y021F as tb1_Y021F"
        dbsql += ",tb1.Y022F as tb1_Y022F"
        dbsql += ",tb1.Y023F as tb1_Y023F"
        dbsql += ",tb1.Y02 as tb1_Y02"
        dbsql += ",tb1.Y022 as tb1_Y022"
        dbsql += ",tb1.Y023 as tb1_Y023"
        dbsql += ",tb1.Y01 as tb1_Y01"
        dbsql += ",tb1.Y03 as tb1_Y03"
        dbsql += ",tb1.Y024F as tb1_Y024F"
        dbsql += ",tb1.Y024 as tb1_Y024"
        dbsql += ",tb1.Y021FN as tb1_Y021FN"
        dbsql += ",tb1.Y022FN as tb1_Y022FN"
        dbsql += ",tb1.Y023FN as tb1_Y023FN"
        dbsql += ",tb1.Y024FN as tb1_Y024FN"
        dbsql += ",tb1.Y025 as tb1_Y025"
        dbsql += ",tb1.Y025F as tb1_Y025F"
        dbsql += ",tb1.Y025FN as tb1_Y025FN"

        dbsql += ", hm1.TNM as hm1_TNM"            '都道府県名称
        dbsql += ", hm1.HNM as hm1_HNM"            '保険者名称
        dbsql += ", tm1.TNM as tm1_TNM"            '都道府県名称
        ' Prefers oldhcd when it is positive, else hcd, as a three-digit string. For example,
        ' oldhcd 0 with hcd 7 gives "007", and oldhcd 12 gives "012"; FM drops the sign padding.
        dbsql += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        dbsql += ", gm1.GENGO as gm1_GENGO"            '元号名
        dbsql += ", gm1.SDATE as gm1_SDATE"            '開始日
        dbsql += ", gm2.GENGO as gm2_GENGO"            '元号名
        dbsql += ", gm2.SDATE as gm2_SDATE"            '開始日
        dbsql += ", gm3.GENGO as gm3_GENGO"            '元号名
        dbsql += ", gm3.SDATE as gm3_SDATE"            '開始日

        Dim dtWk As Date
        ' And binds tighter than Or, so insurer numbers 1–299, 0 and 999 go back three months from
        ' gﾈﾝｹﾞﾂ. Any other number, such as 300, goes back two months.
        dtWk = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' dtWk is sent as its default Date text in the column stuki, so the report receives it as
        ' a string.
        dbsql += ",'" & dtWk & "' as stuki"

        dbsql += " from 基選択表ログ as tb1"
        ' Left joins keep log rows that have no master entry, leaving their name columns null.
        dbsql += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        dbsql += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"

        ' For that single fixed year value, the era is looked up five months later than gﾈﾝﾄﾞ.
        ' Otherwise gﾈﾝﾄﾞ itself is used, as a yyyyMMdd string within SDATE..EDATE.
        If gﾈﾝﾄﾞ = CDate("2019/01/01") Then
            dbsql += " left join GENGO as gm1 on gm1.SDATE <= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"
        Else
            dbsql += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        End If
        ' gm2 and gm3 find the era whose range contains gﾈﾝｹﾞﾂ and dtWk respectively, in the same
        ' yyyyMMdd text form.
        dbsql += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        dbsql += " left join GENGO as gm3 on gm3.SDATE <= '" & dtWk.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & dtWk.ToString("yyyyMMdd") & "'"

        Dim dtToday As Date
        dtToday = DateTime.Now
        ' One year before now, with the time of day cut off by the round trip through "yyyy/MM/dd"
        ' text.
        Dim StartDateAdd As Date = CType(DateAdd(DateInterval.Year, LogGetDate, dtToday).ToString("yyyy/MM/dd"), Date)
        ' NENDO is compared with gﾈﾝﾄﾞ's default Date text, while TCD and HCD are compared as
        ' plain numbers.
        dbsql += " where tb1.NENDO = '" & gﾈﾝﾄﾞ & "' and tb1.TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and tb1.HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & " and 処理日付 >= '" & StartDateAdd & "'"

        ' Ascending order, so entries print oldest first by processing date and time.
        dbsql += " ORDER BY  tb1.NENDO ASC,tb1.TCD ASC,tb1.HCD ASC,tb1.処理日付 ASC,tb1.処理時刻 ASC"
        dbsql += ";"

        Return dbsql

    End Function

    'アラートの表示
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        'アラートの表示
        Dim MsgBuf As String = "<script language=javascript>"
        ' The two messages become one alert call, written into the response ahead of the page
        ' output.
        MsgBuf &= "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        MsgBuf &= "</script>"
        Response.Write(MsgBuf)
    End Sub
End Class
