' Renders the log rows of one insurer for the selected fiscal year as a PDF and writes it to the
' response in place of the page. Page_Load copies the session parameter structure into page
' fields. Sql_Select_Set then reads those fields to build the query, so the copy must come first.
' The query result feeds the report data source DataSet1, and the report file in the application
' root renders it. On failure the error is logged, and the browser shows an alert and closes the
' window.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class 産LOG印刷
    Inherits System.Web.UI.Page

    '######### 変数 ########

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
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Session("Param") Is Nothing Then
            ' Redirect ends the request here, so the code below runs only when session parameters
            ' exist.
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
        ' Joins fixed-width parts: the four-digit year of gﾈﾝﾄﾞ, the yyyyMM of gﾈﾝｹﾞﾂ, the
        ' prefecture number padded to two digits (5 becomes 05), the insurer number padded to
        ' three and gdiv padded to two, giving seventeen characters.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        Dim apath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")
        Dim MyDB As New OdbcDbIf
        Dim objDS As DataSet = New DataSet("DataSet1")
        Dim objReportDS As New Microsoft.Reporting.WebForms.ReportDataSource()
        Dim sql As String

        sql = Sql_Select_Set()

        Try
            MyDB.Connect("kokuho", "kokuho", "kokuho", -1)
            objDS = MyDB.ExecuteSql3(sql, -1)

            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = apath & "産LOG印刷.rdlc"

            ' The name must match the dataset name the report file expects, or the report renders
            ' without data.
            objReportDS.Name = "DataSet1"
            objReportDS.Value = objDS.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(objReportDS)

            Dim bytesOut As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytesOut)
            ' Response.End raises ThreadAbortException, and the empty catch below swallows it, so
            ' a successful download is not logged as an error.
            Response.End()

        Catch ex As System.Threading.ThreadAbortException
        Catch ex As Exception
            Dim users As String = HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser & Request.Browser.Version
            Dim user As String = guserid
            ' Falls back to the session user id when the parameter structure gave none, so the log
            ' line still names a user where possible.
            If user = "" Then
                If Not Session("USERID") Is Nothing Then
                    user = CType(Session("USERID"), String)
                End If
            End If
            cm.LogWrite("USERIP=" & users & " BROWSER=" & browser & " USER=" & user & " 産LOG印刷_Page_Load  " & _
                                                                                            ex.Source & ":" & ex.Message)
            Dim strScript As New System.Text.StringBuilder()
            strScript.Append("function ExceptionClose() {")
            strScript.Append(" alert('Page_Load \n印刷画面起動時にエラーが発生しました。');")
            strScript.Append(" window.close();")
            strScript.Append("}")
            ' The function is registered first and then called at startup, so the browser shows
            ' the message and closes the print window once the page loads.
            ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "ExceptionClose", strScript.ToString(), True)
            ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ExceptionClose", "ExceptionClose();", True)

        Finally
            ' Runs on success, on failure and on the End abort, so the connection is released in
            ' every path.
            MyDB.Disconnect()
            objDS.Dispose()
            objReportDS = Nothing
        End Try

    End Sub

    '抽出条件は下記の通り
    '  対象：産選択表ログ
    '    1.年度
    '    2.都道府県コード
    '    3.保険者コード
    Private Function Sql_Select_Set() As String
        Dim rtn As String = ""
        Dim yyyy As Integer = -1
        Dim Syori_Date As Date
        Dim SqlWhere As String
        Dim sdate As Date

        rtn = "select "

        rtn = rtn & " tb1.NENDO as tb1_NENDO"
        rtn = rtn & ",tb1.TCD as tb1_TCD"
        rtn = rtn & ",tb1.HCD as tb1_HCD"
        rtn = rtn & ",tb1.処理日付 as tb1_処理日付"
        rtn = rtn & ",tb1.処理時刻 as tb1_処理時刻"
        rtn = rtn & ",tb1.区分 as tb1_区分"
        rtn = rtn & ",tb1.Y繰入金額 as tb1_Y繰入金額"
        rtn = rtn & ",tb1.Y02 as tb1_Y02"
        rtn = rtn & ",tb1.Y07 as tb1_Y07"

        rtn = rtn & ", hm1.TNM as hm1_TNM"
        rtn = rtn & ", hm1.HNM as hm1_HNM"
        rtn = rtn & ", tm1.TNM as tm1_TNM"
        ' Shows the insurer code as three digits, using oldhcd whenever it is positive.
        rtn = rtn & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        rtn = rtn & ", gm1.GENGO as gm1_GENGO"
        rtn = rtn & ", gm1.SDATE as gm1_SDATE"
        rtn = rtn & ", gm2.GENGO as gm2_GENGO"
        rtn = rtn & ", gm2.SDATE as gm2_SDATE"
        rtn = rtn & ", gm3.GENGO as gm3_GENGO"
        rtn = rtn & ", gm3.SDATE as gm3_SDATE"

        ' Insurer numbers 1 through 299, 0 and 999 take the date three months before gﾈﾝｹﾞﾂ, and
        ' all others take two months before. A June year-month therefore gives March for insurer
        ' 150 and April for insurer 300.
        sdate = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or _
                    gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or _
                    gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        rtn = rtn & ",'" & sdate & "' as stuki"

        rtn = rtn & " from 産選択表ログ as tb1"
        rtn = rtn & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        rtn = rtn & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"

        ' For this one fiscal-year value, the era is looked up for the date five months later
        ' instead of the fiscal-year date itself.
        If gﾈﾝﾄﾞ = "2019/01/01" Then
            rtn = rtn & " left join GENGO as gm1 on gm1.SDATE <= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"
        Else
            rtn = rtn & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        End If
        ' Each GENGO join picks the era whose SDATE to EDATE span contains the given yyyyMMdd
        ' date. So gm1, gm2 and gm3 give the eras of the fiscal year, the year-month and sdate.
        rtn = rtn & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        rtn = rtn & " left join GENGO as gm3 on gm3.SDATE <= '" & sdate.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & sdate.ToString("yyyyMMdd") & "'"

        Dim Sysdate As Date = Date.Now
        ' yyyy is -1, so the cutoff is one year before today, and only rows processed since then
        ' are selected.
        Syori_Date = DateAdd(DateInterval.Year, yyyy, Sysdate).ToString("yyyy/MM/dd")

        SqlWhere = " where tb1.NENDO = '" & gﾈﾝﾄﾞ & "' and tb1.TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and tb1.HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & " and 処理日付 >= '" & Syori_Date & "'"

        rtn = rtn + SqlWhere

        rtn = rtn & " ORDER BY " & " tb1.NENDO ASC,tb1.TCD ASC,tb1.HCD ASC,tb1.処理日付 ASC,tb1.処理時刻 ASC"
        rtn = rtn + ";"
        Return rtn
    End Function

    ''' <summary>
    ''' Writes the alert script straight into the response stream, ahead of the page markup, with a
    ''' line break between the two messages.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim pStr As String
        pStr = "<script language=javascript>"
        pStr = pStr & "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        pStr = pStr & "</script>"

        Response.Write(pStr)

    End Sub

End Class
