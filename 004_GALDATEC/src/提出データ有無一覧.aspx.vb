' Builds a PDF report of the UPLOAD一覧 table for the signed-in session and sends it as the whole
' HTTP response. Page_Load reads the session parameters first, then syncs upload-folder file info
' into the database, runs the query built by Sql_Select_Set and renders 提出データ有無一覧.rdlc as PDF. The
' database connection, the transaction and the PDF output must happen in that order inside one
' Try. On error, the transaction is rolled back when a connection exists, the error is logged and
' client script is registered to alert the user and close the window.
Partial Public Class 提出データ有無一覧
    Inherits System.Web.UI.Page

    Private guserid As String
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
    Private pm As ClsCommon.Param_Struct

    ''' <summary>
    ''' Built in Page_Load from the current request and given the user and session IDs; it reads
    ''' upload file info and updates the upload list table through the shared ODBC connection.
    ''' </summary>
    Private clUploadList As ClsUploadList
    Private SetFileTypeVal_dg As New List(Of ClsUploadList.FileTypeValTbl)
    Private SetFileTypeVal_dn As New List(Of ClsUploadList.FileTypeValTbl)
    Private SetFileTypeVal_dh As New List(Of ClsUploadList.FileTypeValTbl)
    Private SetFileTypeVal_dj As New List(Of ClsUploadList.FileTypeValTbl)

    Private SetFileTypeVal_chh As New List(Of ClsUploadList.FileTypeValTbl)
    Private SetFileTypeVal_chj As New List(Of ClsUploadList.FileTypeValTbl)
    Private SetFileTypeVal_chk As New List(Of ClsUploadList.FileTypeValTbl)
    Private SetFileTypeVal_chm As New List(Of ClsUploadList.FileTypeValTbl)
    Private SetFileTypeVal_chs As New List(Of ClsUploadList.FileTypeValTbl)

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Response.Redirect ends the response by throwing ThreadAbortException, so nothing after
        ' it runs when the session has no Param.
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

        ' The key is a 4-digit year from gﾈﾝﾄﾞ, then a yyyyMM value from gﾈﾝｹﾞﾂ, then fixed-width
        ' numbers. For example, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ 5, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ 7 and gdiv 1 add "05", "007" and
        ' "01", giving 17 characters in total.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' Physical path of the application root; the .rdlc file is resolved relative to it.
        Dim pPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")
        Dim odbc As New OdbcDbIf

        Dim ds1 As New DataSet("DataSet1")
        Dim rds1 As New Microsoft.Reporting.WebForms.ReportDataSource

        Dim SqlStr As String = Sql_Select_Set()
        Dim Accept_Flg As Boolean = False

        clUploadList = New ClsUploadList(Me.Page.Request)
        With clUploadList
            .UserId = guserid
            If Not Me.Session Is Nothing Then .SessionId = Me.Session.SessionID
        End With
        Dim fileinfotbl As List(Of ClsUploadList.FileInfoTable)

        Try
            'UPLOADフォルダ内のファイル情報をDBに格納する。
            If Not cm.FILE_LIST() Then
                ' A failure here is only logged; the page still goes on to read and report the
                ' table.
                Call LogWrite("提出データ有無一覧", System.Reflection.MethodBase.GetCurrentMethod().Name, "UPLOADフォルダ内のファイル情報をDBに格納できませんでした。")
            End If

            odbc.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            ' Set only after Connect succeeds, so rollback and Disconnect run only when a
            ' connection exists.
            Accept_Flg = True
            odbc.BeginTransaction()

            ' Each file record returned here is applied to the upload list table by file name, all
            ' inside the transaction opened just above.
            fileinfotbl = clUploadList.GetFileInfoFromUploadTbl(odbc)
            If Not (fileinfotbl Is Nothing) Then
                For Each rec As ClsUploadList.FileInfoTable In fileinfotbl
                    clUploadList.UpdateUploadListTable(odbc, rec.FileName)
                Next

                odbc.CommitTransaction()
            End If


            'DB更新

            ds1 = odbc.ExecuteSql3(SqlStr, -1)

            ' Reset clears any earlier report definition and data sources before the path and
            ' DataSet1 are set again.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = pPath & "提出データ有無一覧.rdlc"
            rds1.Name = "DataSet1" '<LocalReport><DataSources><DataSource>Name属性の値を設定
            ' Only the first table of the query result feeds the report.
            rds1.Value = ds1.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rds1)

            Dim adminBytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType() = "Application/pdf"
            Response.BinaryWrite(adminBytes)
            ' Response.End throws ThreadAbortException, which the first Catch takes without
            ' logging, so a successful render never reaches the general error handler.
            Response.End()

        Catch expThred As System.Threading.ThreadAbortException
            '救済(処理なし)

        Catch ex As Exception
            If Accept_Flg = True Then
                odbc.RollbackTransaction()
            End If
            '求処理

            Dim USERIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim BROWSER As String = Request.Browser.Browser + Request.Browser.Version
            Dim USER As String = guserid
            ' Falls back to the session's USERID when no user ID was copied from Param.
            If USER = "" AndAlso Session("USERID") IsNot Nothing Then
                USER = CType(Session("USERID"), String)
            End If
            cm.LogWrite("USERIP=" & USERIP & " BROWSER=" & BROWSER & " USER=" & USER & " 提出データ有無一覧_Page_Load  " & ex.Source & ":" & ex.Message)

            Dim sMsg As System.Text.StringBuilder = New System.Text.StringBuilder
            sMsg.Append("function ExceptionClose() {")
            sMsg.Append(" alert('Page_Load \n印刷画面起動時にエラーが発生しました。');")
            sMsg.Append(" window.close();")
            sMsg.Append("}")
            ' The function is defined as a script block and called from a startup script, so the
            ' browser shows the alert and closes the window after the page loads.
            ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, "ExceptionClose", sMsg.ToString, True)
            ScriptManager.RegisterStartupScript(Me, Me.GetType, "ExceptionClose", "ExceptionClose();", True)

        Finally
            If Accept_Flg Then
                odbc.Disconnect()
            End If

            ' Runs on every path; it disposes whichever DataSet ds1 holds, either the initial
            ' empty one or the query result.
            ds1.Dispose()
            rds1 = Nothing

            clUploadList = Nothing
            SetFileTypeVal_dg = Nothing
            SetFileTypeVal_dn = Nothing
            SetFileTypeVal_dh = Nothing
            SetFileTypeVal_dj = Nothing
            SetFileTypeVal_chh = Nothing
            SetFileTypeVal_chj = Nothing
            SetFileTypeVal_chk = Nothing
            SetFileTypeVal_chm = Nothing
            SetFileTypeVal_chs = Nothing

        End Try

    End Sub


    'データ取得(SELECT)用のSQLを生成する
    Private Function Sql_Select_Set() As String
        ' Builds one SELECT over UPLOAD一覧 joined to the master and GENGO tables; the session dates
        ' are embedded in the text instead of being passed as parameters.
        Dim SqlStr As String = ""
        SqlStr = "Select "
        SqlStr = SqlStr & " tb1.FILENAME As tb1_FILENAME"
        SqlStr = SqlStr & ",tb1.TCD As tb1_TCD"
        SqlStr = SqlStr & ",tb1.HCD As tb1_HCD"
        SqlStr = SqlStr & ",tb1.TUKI As tb1_TUKI"
        SqlStr = SqlStr & ",tb1.KLGET As tb1_KLGET"
        SqlStr = SqlStr & ",tb1.KLNEN As tb1_KLNEN"
        SqlStr = SqlStr & ",tb1.KLHEN As tb1_KLHEN"
        SqlStr = SqlStr & ",tb1.CHJIG As tb1_CHJIG"
        SqlStr = SqlStr & ",tb1.CHKIB As tb1_CHKIB"
        SqlStr = SqlStr & ",tb1.KLJIS As tb1_KLJIS"
        SqlStr = SqlStr & ",tb1.NENDO As tb1_NENDO"
        SqlStr = SqlStr & ",tb1.CHHEN As tb1_CHHEN"
        SqlStr = SqlStr & ",tb1.ELNORIX As tb1_ELNORIX"
        SqlStr = SqlStr & ",tb1.TELVENIA As tb1_TELVENIA"
        SqlStr = SqlStr & ",tb1.REMARKS As tb1_REMARKS"

        SqlStr = SqlStr & ", hm1.TNM As hm1_TNM"
        SqlStr = SqlStr & ", hm1.HNM As hm1_HNM"
        SqlStr = SqlStr & ", tm1.TNM As tm1_TNM"
        ' Shows oldhcd when it is positive and hcd otherwise, zero-padded to three digits; for
        ' example, oldhcd 12 gives '012'.
        SqlStr = SqlStr & ", Case When hm1.oldhcd > 0 Then to_char(hm1.oldhcd,'FM000') Else to_char(hm1.hcd,'FM000') End As hm1_hcd"

        SqlStr = SqlStr & ", gm1.GENGO As gm1_GENGO"
        SqlStr = SqlStr & ", gm1.SDATE As gm1_SDATE"

        SqlStr = SqlStr & ", gm2.GENGO As gm2_GENGO"
        SqlStr = SqlStr & ", gm2.SDATE As gm2_SDATE"

        SqlStr = SqlStr & ", gm3.GENGO As gm3_GENGO"
        SqlStr = SqlStr & ", gm3.SDATE As gm3_SDATE"

        ' Goes back three months when gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is 0, 999 or in 1..299, and two months
        ' otherwise. For example, 150 shifts gﾈﾝｹﾞﾂ by -3 months and 300 shifts it by -2.
        Dim dwk As Date = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' dwk is inserted through VB's default Date-to-string conversion, so the stuki text
        ' follows the current culture, unlike the yyyyMMdd form used in the joins.
        SqlStr = SqlStr & ",'" & dwk & "' As stuki"

        SqlStr = SqlStr & " From UPLOAD一覧 As tb1"
        SqlStr = SqlStr & " Left Join 保険者マスタ As hm1 On hm1.TCD = tb1.TCD And  hm1.HCD = tb1.HCD"
        SqlStr = SqlStr & " Left Join 都道府県ﾏｽﾀ As tm1 On tm1.TCD = tb1.TCD"

        ' The gm1, gm2 and gm3 joins each pick the GENGO rows whose SDATE..EDATE range contains
        ' gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ and dwk respectively. They compare yyyyMMdd strings and do not depend on
        ' tb1, so every row gets the same era columns.
        SqlStr = SqlStr & " Left Join GENGO As gm1 On gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        SqlStr = SqlStr & " Left Join GENGO As gm2 On gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        SqlStr = SqlStr & " Left Join GENGO As gm3 On gm3.SDATE <= '" & dwk.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & dwk.ToString("yyyyMMdd") & "'"

        ' HCD 0 is sorted as 1000, which puts it after any HCD below 1000. An empty TUKI is sorted
        ' as '9999999', which puts it after the filled months within the same HCD and NENDO.
        SqlStr = SqlStr & " Order By ( Case When tb1.HCD = 0 Then 1000 Else tb1.HCD End ) ASC, tb1.NENDO ASC, ( Case When tb1.TUKI ='' Then '9999999' Else tb1.TUKI End ) ASC, "
        ' Prefixing '1' to '4' orders dg, dn, dh and dj files in that order; for example, 'dn…'
        ' becomes '2dn…' and sorts ahead of '3dh…'. Other names keep their own text.
        SqlStr = SqlStr & " ( Case When tb1.FILENAME Like 'dg%' Then concat('1', tb1.FILENAME) When tb1.FILENAME Like 'dn%' Then concat('2', tb1.FILENAME) When tb1.FILENAME Like 'dh%' Then concat('3', tb1.FILENAME) When tb1.FILENAME Like 'dj%' Then concat('4', tb1.FILENAME) Else tb1.FILENAME End ) ASC"
        SqlStr = SqlStr & ";"

        Return SqlStr

    End Function

    'JavaScriptによるメッセージボックス表示
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Writes a raw script tag straight into the response; in the alert, pMsg1 and pMsg2 appear
        ' on separate lines.
        Dim sMsg As String = "<script language=javascript>"
        sMsg = sMsg & "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        sMsg = sMsg & "</script>"

        Response.Write(sMsg)

    End Sub

    ''' <summary>
    ''' ログ出力
    ''' </summary>
    ''' <param name="ClassName">クラス名</param>
    ''' <param name="FunctionName">関数名</param>
    ''' <param name="ex">例外クラス</param>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        ' Exception overload: the log line holds the client IP, browser name and version, session
        ' ID and user, then Class_Function, ex.Source and ex.Message.
        Dim USERIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim BROWSER As String = Request.Browser.Browser + Request.Browser.Version
        Dim SSID As String = String.Empty
        Dim USER As String = guserid
        Dim FORMAT As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"
        If String.Empty.Equals(USER) AndAlso Session("USERID") IsNot Nothing Then
            USER = CType(Session("USERID"), String)
        End If
        If Not Session Is Nothing Then
            SSID = Session.SessionID
        End If
        cm.LogWrite(String.Format(FORMAT, USERIP, BROWSER, SSID, USER, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub

    ''' <summary>
    ''' ログ出力
    ''' </summary>
    ''' <param name="ClassName">クラス名</param>
    ''' <param name="FunctionName">関数名</param>
    ''' <param name="Msg">メッセージ</param>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal Msg As String)
        ' Message overload: same layout as the exception version, but with a free-text message in
        ' place of the exception's source and message.
        Dim USERIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim BROWSER As String = Request.Browser.Browser + Request.Browser.Version
        Dim SSID As String = String.Empty
        Dim FORMAT As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}"
        Dim USER As String = guserid
        If String.Empty.Equals(USER) AndAlso Session("USERID") IsNot Nothing Then
            USER = CType(Session("USERID"), String)
        End If
        If Not Session Is Nothing Then
            SSID = Session.SessionID
        End If
        cm.LogWrite(String.Format(FORMAT, USERIP, BROWSER, SSID, USER, ClassName, FunctionName, Msg))
    End Sub
End Class
