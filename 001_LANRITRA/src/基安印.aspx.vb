' Builds a PDF report from the RDLC template 基安印.rdlc and sends it straight to the browser instead
' of rendering a page. Page_Load copies the screen-to-screen parameters out of Session("Param")
' into page fields. It asks Sql_Select_Set for one SELECT that joins 基盤安定表 to its totals table and
' lookup masters. It runs that query over ODBC, binds the first result table to the report as
' "DataSet1", and writes the rendered bytes to the response. Errors are shown through JMsgBox as a
' browser alert.
Imports Microsoft.Reporting.WebForms
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.Odbc

Public Class 基安印
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are filled in Page_Load from the session parameter object on each request.
    ''' Sql_Select_Set reads them, so they must be set before it is called.
    ''' </summary>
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
    Dim gupdchk(8) As String    '更新チェック用

    Private cm As New ClsCommon

    Private pm As New ClsCommon.Param_Struct

    ''' <summary>
    ''' The whole response is produced here: there is no postback handling, and every load renders
    ''' and returns a fresh PDF.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Response.Redirect(url) ends the request, so the code below runs only when a parameter
        ' object exists in the session.
        If Session("Param") Is Nothing Then
            'セッション情報がない場合
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            '画面間パラメータクラスへセッション情報を格納
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        '単一画面専用項目
        guserid = pm.guserid
        ' The prefecture number, insurer number, year-month and fiscal year chosen on the calling
        ' screen drive the WHERE clause, the date joins and the stuki value in the SQL.
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ


        '单一はkeyは押されない
        gdiv = pm.gdiv
        gmenu = pm.gmenu
        '画面は押されてくる/リード時に一覧を作る条件
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3
        '更新時使用
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") _
           & gﾈﾝｹﾞﾂ.ToString("yyyyMM") _
           & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") _
           & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") _
           & gdiv.ToString("d2")

        Dim rdlName As String

        ' The template is looked up in the application root folder, which is what the MapPath
        ' result below points to.
        rdlName = "基安印.rdlc" 'rdcファイル名

        Dim strPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim aDbIf As New OdbcDbIf
        Dim dtSet1 As New System.Data.DataSet("DataSet1")
        Dim RDS As New ReportDataSource
        Dim strSql As String

        strSql = Sql_Select_Set()
        Try
            aDbIf.Connect("kokuho", "kokuho", "kokuho", -1)

            dtSet1 = aDbIf.ExecuteSql3(strSql, -1)

            ' Reset clears any earlier report definition and data sources, so the path and data
            ' source set next are the only ones used.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = strPath & rdlName    'RDCファイル指定

            ' This name has to match the dataset name the RDLC expects, or rendering fails. Only
            ' Tables(0) is bound, so the query must return a single result set.
            RDS.Name = "DataSet1"
            RDS.Value = dtSet1.Tables(0)

            ReportViewer1.LocalReport.DataSources.Add(RDS)

            'PDFにする場合
            Dim byteViewer As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            'PDFを表示する。
            Response.ContentType = "Application/pdf"

            ' The raw PDF bytes become the whole response body, with no page markup around them.
            Response.BinaryWrite(byteViewer)

            ' Response.End stops the request by raising ThreadAbortException, which the first
            ' Catch below swallows so that it is not reported as an error.
            Response.End()

            dtSet1.Dispose()

            RDS = Nothing

        Catch thx As System.Threading.ThreadAbortException
            'Response.End発行時
        Catch ex As Exception
            ' Any other failure, such as a connection, SQL or rendering error, is shown to the
            ' user as an alert carrying the exception message.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' The connection is closed on every path, including the abort raised by Response.End.
            aDbIf.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the report query. Every column gets a prefixed alias (tb1_, tb2_, hm1_ and so on)
    ''' because both tables share column names such as X10 and X0401, and the dataset needs unique
    ''' field names.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim strSql As String = ""

        strSql = "select "
        strSql &= " tb1.年度 as tb1_年度"
        strSql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSql &= ",tb1.保険者番号 as tb1_保険者番号"

        strSql &= ",tb1.X10 as tb1_X10"

        strSql &= ",tb1.X04_7 as tb1_X04_7"
        strSql &= ",tb1.X05_7 as tb1_X05_7"
        strSql &= ",tb1.X06_7 as tb1_X06_7"
        strSql &= ",tb1.X07_7 as tb1_X07_7"
        strSql &= ",tb1.X08_7 as tb1_X08_7"
        strSql &= ",tb1.X09_7 as tb1_X09_7"

        strSql &= ",tb1.X04_8 as tb1_X04_8"
        strSql &= ",tb1.X05_8 as tb1_X05_8"
        strSql &= ",tb1.X06_8 as tb1_X06_8"
        strSql &= ",tb1.X07_8 as tb1_X07_8"
        strSql &= ",tb1.X08_8 as tb1_X08_8"
        strSql &= ",tb1.X09_8 as tb1_X09_8"

        strSql &= ",tb1.X0201 as tb1_X0201"
        strSql &= ",tb1.X0401 as tb1_X0401"
        strSql &= ",tb1.X0501 as tb1_X0501"
        strSql &= ",tb1.X0601 as tb1_X0601"
        strSql &= ",tb1.X0701 as tb1_X0701"
        strSql &= ",tb1.X0801 as tb1_X0801"
        strSql &= ",tb1.X0901 as tb1_X0901"
        strSql &= ",tb1.X0301 as tb1_X0301"
        strSql &= ",tb1.X0402 as tb1_X0402"
        strSql &= ",tb1.X0502 as tb1_X0502"
        strSql &= ",tb1.X0602 as tb1_X0602"
        strSql &= ",tb1.X0702 as tb1_X0702"
        strSql &= ",tb1.X0802 as tb1_X0802"
        strSql &= ",tb1.X0902 as tb1_X0902"
        strSql &= ",tb1.X0403 as tb1_X0403"
        strSql &= ",tb1.X0503 as tb1_X0503"
        strSql &= ",tb1.X0603 as tb1_X0603"
        strSql &= ",tb1.X0703 as tb1_X0703"
        strSql &= ",tb1.X0803 as tb1_X0803"
        strSql &= ",tb1.X0903 as tb1_X0903"
        strSql &= ",tb1.X0404 as tb1_X0404"
        strSql &= ",tb1.X0504 as tb1_X0504"
        strSql &= ",tb1.X0604 as tb1_X0604"
        strSql &= ",tb1.X0704 as tb1_X0704"
        strSql &= ",tb1.X0804 as tb1_X0804"
        strSql &= ",tb1.X0904 as tb1_X0904"

        strSql &= ",tb1.X0905 as tb1_X0905"
        strSql &= ",tb1.X0805 as tb1_X0805"
        strSql &= ",tb1.X0705 as tb1_X0705"
        strSql &= ",tb1.X0605 as tb1_X0605"
        strSql &= ",tb1.X0505 as tb1_X0505"
        strSql &= ",tb1.X0405 as tb1_X0405"

        strSql &= ",tb1.X0406 as tb1_X0406"
        strSql &= ",tb1.X0506 as tb1_X0506"
        strSql &= ",tb1.X0606 as tb1_X0606"
        strSql &= ",tb1.X0706 as tb1_X0706"
        strSql &= ",tb1.X0806 as tb1_X0806"
        strSql &= ",tb1.X0906 as tb1_X0906"

        strSql &= ",tb1.X0202 as tb1_X0202"
        strSql &= ",tb1.X0203 as tb1_X0203"
        strSql &= ",tb1.X0204 as tb1_X0204"
        strSql &= ",tb1.X0302 as tb1_X0302"
        strSql &= ",tb1.X0303 as tb1_X0303"
        strSql &= ",tb1.X0304 as tb1_X0304"

        strSql &= ",tb2.X10 as tb2_X10"

        strSql &= ",tb2.X04_7 as tb2_X04_7"
        strSql &= ",tb2.X04_8 as tb2_X04_8"
        strSql &= ",tb2.X05_7 as tb2_X05_7"
        strSql &= ",tb2.X05_8 as tb2_X05_8"
        strSql &= ",tb2.X06_7 as tb2_X06_7"
        strSql &= ",tb2.X06_8 as tb2_X06_8"
        strSql &= ",tb2.X07_7 as tb2_X07_7"
        strSql &= ",tb2.X07_8 as tb2_X07_8"
        strSql &= ",tb2.X08_7 as tb2_X08_7"
        strSql &= ",tb2.X08_8 as tb2_X08_8"
        strSql &= ",tb2.X09_7 as tb2_X09_7"
        strSql &= ",tb2.X09_8 as tb2_X09_8"

        strSql &= ",tb2.件数0101 as tb2_件数0101"
        strSql &= ",tb2.X0501 as tb2_X0501"
        strSql &= ",tb2.X0601 as tb2_X0601"
        strSql &= ",tb2.X0701 as tb2_X0701"
        strSql &= ",tb2.X0801 as tb2_X0801"
        strSql &= ",tb2.X0901 as tb2_X0901"
        strSql &= ",tb2.X0401 as tb2_X0401"

        strSql &= ",tb2.件数0102 as tb2_件数0102"
        strSql &= ",tb2.件数0103 as tb2_件数0103"
        strSql &= ",tb2.件数0104 as tb2_件数0104"
        strSql &= ",tb2.件数0105 as tb2_件数0105"
        strSql &= ",tb2.件数0106 as tb2_件数0106"
        strSql &= ",tb2.件数0107 as tb2_件数0107"
        strSql &= ",tb2.件数0108 as tb2_件数0108"
        strSql &= ",tb2.件数0109 as tb2_件数0109"
        strSql &= ",tb2.件数0110 as tb2_件数0110"
        strSql &= ",tb2.件数0111 as tb2_件数0111"
        strSql &= ",tb2.件数0112 as tb2_件数0112"
        strSql &= ",tb2.X0402 as tb2_X0402"
        strSql &= ",tb2.X0403 as tb2_X0403"
        strSql &= ",tb2.X0404 as tb2_X0404"
        strSql &= ",tb2.X0405 as tb2_X0405"
        strSql &= ",tb2.X0406 as tb2_X0406"
        strSql &= ",tb2.X0502 as tb2_X0502"
        strSql &= ",tb2.X0503 as tb2_X0503"
        strSql &= ",tb2.X0504 as tb2_X0504"
        strSql &= ",tb2.X0505 as tb2_X0505"
        strSql &= ",tb2.X0506 as tb2_X0506"
        strSql &= ",tb2.X0602 as tb2_X0602"
        strSql &= ",tb2.X0603 as tb2_X0603"
        strSql &= ",tb2.X0604 as tb2_X0604"
        strSql &= ",tb2.X0605 as tb2_X0605"
        strSql &= ",tb2.X0606 as tb2_X0606"
        strSql &= ",tb2.X0702 as tb2_X0702"
        strSql &= ",tb2.X0703 as tb2_X0703"
        strSql &= ",tb2.X0704 as tb2_X0704"
        strSql &= ",tb2.X0705 as tb2_X0705"
        strSql &= ",tb2.X0706 as tb2_X0706"
        strSql &= ",tb2.X0802 as tb2_X0802"
        strSql &= ",tb2.X0803 as tb2_X0803"
        strSql &= ",tb2.X0804 as tb2_X0804"
        strSql &= ",tb2.X0805 as tb2_X0805"
        strSql &= ",tb2.X0806 as tb2_X0806"
        strSql &= ",tb2.X0902 as tb2_X0902"
        strSql &= ",tb2.X0903 as tb2_X0903"
        strSql &= ",tb2.X0904 as tb2_X0904"
        strSql &= ",tb2.X0905 as tb2_X0905"
        strSql &= ",tb2.X0906 as tb2_X0906"

        strSql &= ", hm1.TNM as hm1_TNM"
        strSql &= ", hm1.HNM as hm1_HNM"
        strSql &= ", tm1.TNM as tm1_TNM"

        ' Uses the old insurer code when one exists (greater than 0), otherwise the current one,
        ' formatted as three digits. For example, oldhcd 7 gives "007".
        strSql &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        strSql &= ", jm1.印刷Ｆ as jm1_印刷F"

        ' The three GENGO joins below match the rows whose SDATE–EDATE range covers the fiscal
        ' year, the year-month and the derived stuki date. That range check relies on the columns
        ' comparing correctly against yyyyMMdd strings.
        strSql &= ", gm1.GENGO as gm1_GENGO"
        strSql &= ", gm1.SDATE as gm1_SDATE"
        strSql &= ", gm2.GENGO as gm2_GENGO"
        strSql &= ", gm2.SDATE as gm2_SDATE"
        strSql &= ", gm3.GENGO as gm3_GENGO"
        strSql &= ", gm3.SDATE as gm3_SDATE"

        Dim s As Date
        ' And binds tighter than Or, so the condition means insurer 1–299, or 0, or 999. Those
        ' step back three months from the year-month, and all other insurers step back two. For a
        ' June year-month, insurer 150 gives March and insurer 300 gives April.
        s = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date is placed as a quoted literal using the current culture's default Date text
        ' format.
        strSql &= ",'" & s & "' as stuki"

        strSql &= " from 基盤安定表 as tb1"
        ' The totals table is joined only on year and prefecture, so each insurer row carries the
        ' same prefecture-wide totals.
        strSql &= " inner join 基盤安定表計 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号"
        strSql &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSql &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        ' The grouped subquery returns each distinct flag combination once. It is matched on year
        ' and prefecture with DIV 'K', not on insurer.
        strSql &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ from 調状県Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.DIV='K'"

        strSql &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSql &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSql &= " left join GENGO as gm3 on gm3.SDATE <= '" & s.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & s.ToString("yyyyMMdd") & "'"

        ' The year is compared as a literal in the default Date text format, while the prefecture
        ' number is inserted as a bare numeric literal.
        strSql &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString

        ' Rows come back ordered by insurer number, which sets the row order in the report.
        strSql &= " ORDER BY  tb1.保険者番号 ASC"

        strSql &= ";"

        Return strSql

    End Function
    ''' <summary>
    ''' ダイアログボックスを表示する
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim strScript As String
        strScript = "<script language=javascript>"
        ' pMsg1 is inserted as is, while pMsg2 is escaped by JavaScriptStringEncode so that quotes
        ' or line breaks in an exception message cannot end the script string. \n puts the two
        ' parts on separate lines of the alert.
        strScript = strScript & "alert('" & pMsg1 & "\n" & System.Web.HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        strScript = strScript & "</script>"
        Response.Write(strScript)

    End Sub

End Class
