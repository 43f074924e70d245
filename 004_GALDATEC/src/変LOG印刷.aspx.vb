' Builds a PDF report of log rows for one fiscal year, prefecture number and insurer number, and
' sends it to the browser. Page_Load copies the session parameter structure into the page fields.
' Sql_Select_Set then builds its select statement from those fields, so they must be set before it
' is called. Page_Load runs that SQL over an ODBC connection, binds the first result table to a
' local report as "DataSet1", renders it as PDF and writes the bytes straight to the response. On
' any other failure it logs through LogWrite and emits script that alerts the user and closes the
' window.
Imports System.Threading
Imports Microsoft.Reporting.WebForms

Public Class 変LOG印刷
    Inherits System.Web.UI.Page

    '共通
    Private guserid As String           'ﾕｰｻﾞｰID
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer
    Private gmenu As String            'ｼｽﾃﾑ名

    Private gikbn1 As Integer          ' 1:開始　9:終了
    Private gikbn2 As Integer          ' 1:開始　9:終了
    Private gikbn3 As Integer          ' 1:開始　9:終了
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    Private gchkkey As String          'キー情報

    Private gupdchk(8) As String       '第三者行為更新チェック用

    Private cm As New ClsCommon

    Private pm As ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without the session structure the user is sent to the login page. Response.Redirect with
        ' one argument ends the request, so the field copies below are not reached in that case.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = DirectCast(Session("Param"), ClsCommon.Param_Struct)
        End If

        guserid = pm.guserid                    'ﾕｰｻﾞｰID
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gmenu = pm.gmenu                        'ｼｽﾃﾑ名

        gikbn1 = pm.gikbn1                               ' 1:開始　9:終了
        gikbn2 = pm.gikbn2                               ' 1:開始　9:終了
        gikbn3 = pm.gikbn3                                   ' 1:開始　9:終了
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3
        ' Worked example: fiscal year 2020, billing month 2021-03, prefecture 7, insurer 12 and
        ' division 1 give "2020"+"202103"+"07"+"012"+"01" = "20202021030701201", 17 characters.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") _
                & gﾈﾝｹﾞﾂ.ToString("yyyyMM") _
                & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") _
                & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") _
                & gdiv.ToString("d2")                   'キー情報

        ' Physical path of the application root; the rdlc file is looked up directly under it.
        Dim s As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        Dim con As New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim rd As New ReportDataSource

        Dim sql As String
        sql = Sql_Select_Set()
        ' Set only after Connect returns, so the Finally block disconnects and disposes only when
        ' a connection was actually opened.
        Dim fConnect As Boolean = False
        Try
            con.Connect("kokuho", "kokuho", "kokuho", -1)
            fConnect = True

            ds = con.ExecuteSql3(sql, -1)

            ' Reset clears any earlier report definition and data sources before the path and the
            ' single data source are set.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = s & "変LOG印刷.rdlc"
            ' This name must match the dataset name inside the rdlc, or the report finds no data.
            rd.Name = "DataSet1"
            rd.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rd)
            Dim mimeType As String = Nothing
            Dim encoding As String = Nothing
            Dim extension As String = Nothing
            Dim streamids As String() = Nothing
            ' These are out parameters that Render fills; the page does not read them afterwards.
            Dim warnings As Warning() = Nothing
            'ReportViewerでFormat：レンダリングする形式
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamids, warnings)
            '出力のコンテンツタイプ
            Response.ContentType = "Application/pdf"

            'バイトデータをHTTP応答ストリームに記述する
            Response.BinaryWrite(bytes)
            'HTTP応答を終了する
            Response.[End]()

        Catch ex As ThreadAbortException ' Response.End()の際に発生するException
            ' Response.End() で処理を中断した場合に例外が発生しないように、ThreadAbortExceptionを補足しています。
            ' System.Threading.Threadスレッドが異常終了したときに発生するエラー
            ' 「キャッチされた例外はありません。」とメッセージを表示してしまいます
            Exit Try
        Catch ex As Exception

            ' The method name recorded here is "Page_Load", taken by reflection.
            LogWrite("変LOG印刷", System.Reflection.MethodBase.GetCurrentMethod.Name, ex)

            Dim sb As New System.Text.StringBuilder()
            sb.Append("function ExceptionClose() {")
            sb.Append(" alert('Page_Load \n印刷画面起動時にエラーが発生しました。');")
            sb.Append(" window.close();")
            sb.Append("}")
            ' The client script block defines the function near the top of the form. The startup
            ' script below calls it once the page loads. They go into separate registries, so the
            ' shared key does not collide.
            ClientScript.RegisterClientScriptBlock(Me.GetType(), "ExceptionClose", sb.ToString(), True)
            ClientScript.RegisterStartupScript(Me.GetType(), "ExceptionClose", "ExceptionClose();", True)

        Finally
            If (fConnect = True) Then
                con.Disconnect()
                ds.Dispose()
            End If

            rd = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns one select over 変選択表ログ (tb1), left-joined to the insurer master, the prefecture
    ''' master and three GENGO era rows, filtered to the current year, prefecture and insurer.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        '**************************************************************************************************
        '*    機能：SQL文生成関数
        '**************************************************************************************************
        Dim sql As String = ""

        sql = "select "
        '変選択表ログ
        sql += " tb1.NENDO as tb1_NENDO"
        sql += ",tb1.TCD as tb1_TCD"
        sql += ",tb1.HCD as tb1_HCD"
        sql += ",tb1.処理日付 as tb1_処理日付"
        sql += ",tb1.処理時刻 as tb1_処理時刻"
        sql += ",tb1.区分 as tb1_区分"
        sql += ",tb1.YX1 as tb1_YX1"
        sql += ",tb1.YX2 as tb1_YX2"
        sql += ",tb1.YX3 as tb1_YX3"
        sql += ",tb1.Y04 as tb1_Y04"
        sql += ",tb1.YX4 as tb1_YX4"
        sql += ",tb1.YY3 as tb1_YY3"
        sql += ",tb1.YOF as tb1_YOF"
        sql += ",tb1.Y24 as tb1_Y24"
        sql += ",tb1.Y26 as tb1_Y26"
        sql += ",tb1.Y31 as tb1_Y31"
        sql += ",tb1.Y27 as tb1_Y27"
        sql += ",tb1.Y03 as tb1_Y03"
        sql += ",tb1.Y05 as tb1_Y05"
        sql += ",tb1.Y02 as tb1_Y02"
        sql += ",tb1.Y21 as tb1_Y21"
        sql += ",tb1.Y22 as tb1_Y22"
        sql += ",tb1.YDE as tb1_YDE"
        sql += ",tb1.Y0Z as tb1_Y0Z"
        sql += ",tb1.Y01 as tb1_Y01"
        sql += ",tb1.Y0Q as tb1_Y0Q"
        sql += ",tb1.Y0T as tb1_Y0T"
        sql += ",tb1.Y0U as tb1_Y0U"
        sql += ",tb1.Y042 as tb1_Y042"
        sql += ",tb1.Y032 as tb1_Y032"
        sql += ",tb1.YAE as tb1_YAE"
        sql += ",tb1.YAN as tb1_YAN"
        sql += ",tb1.YAC as tb1_YAC"
        sql += ",tb1.YAD as tb1_YAD"
        sql += ",tb1.Y32 as tb1_Y32"
        sql += ",tb1.YAM as tb1_YAM"
        sql += ",tb1.YAF as tb1_YAF"
        sql += ",tb1.YAG as tb1_YAG"
        sql += ",tb1.YAI as tb1_YAI"
        sql += ",tb1.YAJ as tb1_YAJ"
        sql += ",tb1.YAL as tb1_YAL"
        sql += ",tb1.Y33 as tb1_Y33"
        sql += ",tb1.YAP as tb1_YAP"
        sql += ",tb1.YAR as tb1_YAR"
        sql += ",tb1.YAS as tb1_YAS"
        sql += ",tb1.YAT as tb1_YAT"
        sql += ",tb1.YAU as tb1_YAU"
        sql += ",tb1.YAV as tb1_YAV"
        sql += ",tb1.YAP2 as tb1_YAP2"
        sql += ",tb1.YAP3 as tb1_YAP3"
        sql += ",tb1.YBC as tb1_YBC"
        sql += ",tb1.YAW as tb1_YAW"
        sql += ",tb1.YBB as tb1_YBB"
        sql += ",tb1.YAR2 as tb1_YAR2"
        sql += ",tb1.YAY as tb1_YAY"
        sql += ",tb1.YAZ as tb1_YAZ"
        sql += ",tb1.YBA as tb1_YBA"
        sql += ",tb1.YBD as tb1_YBD"
        sql += ",tb1.YBE as tb1_YBE"
        sql += ",tb1.YBF as tb1_YBF"
        sql += ",tb1.YY101 as tb1_YY101"
        sql += ",tb1.YY102 as tb1_YY102"
        sql += ",tb1.YY103 as tb1_YY103"
        sql += ",tb1.YY104 as tb1_YY104"
        sql += ",tb1.YY105 as tb1_YY105"
        sql += ",tb1.YY106 as tb1_YY106"
        sql += ",tb1.YY107 as tb1_YY107"
        sql += ",tb1.YY201 as tb1_YY201"
        sql += ",tb1.YY202 as tb1_YY202"
        sql += ",tb1.YY203 as tb1_YY203"
        sql += ",tb1.YY204 as tb1_YY204"
        sql += ",tb1.YY205 as tb1_YY205"
        sql += ",tb1.YY206 as tb1_YY206"
        sql += ",tb1.YY207 as tb1_YY207"
        sql += ",tb1.YAM2 as tb1_YAM2"
        sql += ",tb1.YBG as tb1_YBG"
        sql += ",tb1.YBH as tb1_YBH"
        sql += ",tb1.YBI as tb1_YBI"
        sql += ",tb1.YBJ as tb1_YBJ"
        sql += ",tb1.YBK as tb1_YBK"
        sql += ",tb1.YBL as tb1_YBL"
        sql += ",tb1.YAR3 as tb1_YAR3"
        sql += ",tb1.YBM as tb1_YBM"
        sql += ",tb1.YBN as tb1_YBN"
        sql += ",tb1.YBO as tb1_YBO"
        sql += ",tb1.YBP as tb1_YBP"
        sql += ",tb1.YBQ as tb1_YBQ"
        sql += ",tb1.YBR as tb1_YBR"
        ' 選択情報（保険者マスタ）
        sql += ", hm1.TNM as hm1_TNM"
        sql += ", hm1.HNM as hm1_HNM"
        ' 選択情報（府県マスタ）
        sql += ", tm1.TNM as tm1_TNM"
        ' 旧保険者番号があればそれを、なければ保険者番号を3桁の文字列で取得する
        sql += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        ' 和暦テーブル（年度）
        sql += ", gm1.GENGO as gm1_GENGO"
        sql += ", gm1.SDATE as gm1_SDATE"
        ' 和暦テーブル（請求年月）
        sql += ", gm2.GENGO as gm2_GENGO"
        sql += ", gm2.SDATE as gm2_SDATE"
        ' 和暦テーブル（作成年月日）
        sql += ", gm3.GENGO as gm3_GENGO"
        sql += ", gm3.SDATE as gm3_SDATE"

        ' 対象月取得
        Dim ﾀｲｼｮｳｹﾞﾂ As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date is concatenated with the default Date-to-String conversion and returned as the
        ' literal column stuki on every row.
        sql += ",'" & ﾀｲｼｮｳｹﾞﾂ & "' as stuki"

        ' Left joins keep every log row even when no master or era row matches; the joined columns
        ' are then null.
        sql += " from 変選択表ログ as tb1"

        '保険者マスタから名称を取得するための結合
        sql += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        '都道府県マスタから名称を取得するための結合
        sql += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"

        ' 和暦テーブルとの結合処理
        sql += " left join GENGO as gm1 on gm1.SDATE <= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "' AND gm1.EDATE >= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "'"
        sql += " left join GENGO as gm2 on gm2.SDATE <= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "' AND gm2.EDATE >= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "'"
        sql += " left join GENGO as gm3 on gm3.SDATE <= '" + ﾀｲｼｮｳｹﾞﾂ.ToString("yyyyMMdd") + "' AND gm3.EDATE >= '" + ﾀｲｼｮｳｹﾞﾂ.ToString("yyyyMMdd") + "'"

        ' キー情報
        sql += "  where tb1.NENDO =  '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and " & " tb1.HCD =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString


        ' ソート
        sql += " ORDER BY "
        ' The WHERE clause fixes year, prefecture and insurer, so the rows effectively come out in
        ' processing date and time order.
        sql += " tb1.NENDO ASC"
        sql += ",tb1.TCD ASC"
        sql += ",tb1.HCD ASC"
        sql += ",tb1.処理日付 ASC"
        sql += ",tb1.処理時刻 ASC"

        sql += ";"
        Return (sql)
    End Function

    ''' <summary>
    ''' Writes an alert script straight into the response output at the point of the call. The two
    ''' messages are separated by a JavaScript newline.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim sMsg As String
        sMsg = "<script language=javascript>"
        sMsg = sMsg & "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        sMsg = sMsg & "</script>"
        Response.Write(sMsg)
    End Sub

    ''' <summary>
    ''' Builds one line for the common logger: client IP, browser name plus version, session ID,
    ''' user, class_method, exception source and message.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        Dim userip As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim browserinfo As String = Request.Browser.Browser + Request.Browser.Version
        Dim sessionid As String = String.Empty
        Dim userid As String = guserid
        Dim logformat As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"
        ' The session USERID is used only when the page's user ID is exactly the empty string.
        If String.Empty.Equals(userid) AndAlso Session("USERID") IsNot Nothing Then
            userid = CStr(Session("USERID"))
        End If
        If Session IsNot Nothing Then
            sessionid = Session.SessionID
        End If
        cm.LogWrite(String.Format(logformat, userip, browserinfo, sessionid, userid, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub
End Class
