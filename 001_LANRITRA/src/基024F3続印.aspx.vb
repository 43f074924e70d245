' Renders the 基024F3続印 report as a PDF straight into the response when the page loads. Page_Load
' copies the session parameters into fields. Sql_Select_Set turns them into one SELECT joining
' 様式24HF03N with 様式24HF032N and several lookup tables. The resulting table feeds 基024F3続印.rdlc
' through a data source named DataSet1, whose field names are the column aliases built in the
' query.
Imports Microsoft.Reporting.WebForms
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text.RegularExpressions
Imports System.Web.Configuration
Imports GALDATEC.ClsCommon
Partial Public Class 基024F3続印
    Inherits System.Web.UI.Page

    '共通
    Dim guserid As String

    'センター送信メニュー用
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


    ''' <summary>
    ''' Loads parameters, queries the data and writes the PDF bytes; on success Response.End stops
    ''' the request, so the page's own markup is never rendered.
    ''' </summary>
    Protected Sub Page_Load(sender As Object,
    e As System.EventArgs) Handles Me.Load

        If Session("Param") Is Nothing Then
            ' Response.Redirect ends the request here, so nothing below runs without session
            ' parameters.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            Me.pm = CType(Session("Param"), Param_Struct)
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

        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' ビューに設定
        Dim strReportPath As String = HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        '---------------------------
        'データテーブル取得
        '---------------------------

        Dim db1 As New OdbcDbIf
        ' Replaced by the DataSet returned from ExecuteSql3; only its Tables(0) is handed to the
        ' report.
        Dim dataSet As DataSet = New DataSet("DataSet1")
        Dim myReportDataSource As ReportDataSource = New ReportDataSource()
        Dim sql As String = Sql_Select_Set()

        Try

            db1.Connect("kokuho", "kokuho", "kokuho", -1)
            dataSet = db1.ExecuteSql3(sql, -1)

            ' Reset clears any earlier report definition and data sources before the path and the
            ' DataSet1 source are set.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = strReportPath & "基024F3続印.rdlc"
            '帳票の中の表の名前をいれる(rdlcファイルの中を見る)
            myReportDataSource.Name = "DataSet1"
            'DataSetに作った元テーブルを設定
            myReportDataSource.Value = dataSet.Tables(0)
            'ReportViewerにreportDataSourceを追加する
            ReportViewer1.LocalReport.DataSources.Add(myReportDataSource)

            ' PDFに変換
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF")
            ' PDFを出力
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End raises ThreadAbortException, which the empty handler below absorbs so a
            ' normal finish is not reported as an error; the Finally block still disconnects.
            Response.End()

            dataSet.Dispose()
            myReportDataSource = Nothing

        Catch ex1 As Threading.ThreadAbortException

        Catch ex As Exception
            ' Any other failure, such as a query or rendering error, is written to the response as
            ' an alert.
            JMsgBox("Page_Load", ex.Message)

        Finally
            db1.Disconnect()
        End Try

    End Sub
    ''' <summary>
    ''' Builds the report query. Every column gets an alias prefixed with its table alias, such as
    ''' tb1_H07101 or hm1_TNM, and the rdlc fields bind to these aliases.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim buf As String = ""
        buf = "select "
        '様式24HF03N と 様式24HF032N
        buf &= " tb1.年度 as tb1_年度"
        buf &= ",tb1.都道府県番号 as tb1_都道府県番号"
        buf &= ",tb1.保険者番号 as tb1_保険者番号"
        buf &= ",tb1.省令8条 as tb1_省令8条"

        buf = buf & ",tb1.H07101 as tb1_H07101"
        buf = buf & ",tb1.H07102 as tb1_H07102"
        buf = buf & ",tb1.H07103 as tb1_H07103"
        buf = buf & ",tb1.H07104 as tb1_H07104"

        buf = buf & ",tb1.H07801 as tb1_H07801"
        buf = buf & ",tb1.H07802 as tb1_H07802"
        buf = buf & ",tb1.H07803 as tb1_H07803"
        buf = buf & ",tb1.H07804 as tb1_H07804"

        buf = buf & ",tb1.H07901 as tb1_H07901"
        buf = buf & ",tb1.H07902 as tb1_H07902"
        buf = buf & ",tb1.H07903 as tb1_H07903"
        buf = buf & ",tb1.H07904 as tb1_H07904"

        buf = buf & ",tb1.H08001 as tb1_H08001"
        buf = buf & ",tb1.H08002 as tb1_H08002"
        buf = buf & ",tb1.H08003 as tb1_H08003"
        buf = buf & ",tb1.H08004 as tb1_H08004"

        buf = buf & ",tb1.H08101 as tb1_H08101"
        buf = buf & ",tb1.H08102 as tb1_H08102"
        buf = buf & ",tb1.H08103 as tb1_H08103"
        buf = buf & ",tb1.H08104 as tb1_H08104"

        buf = buf & ",tb1.H08801 as tb1_H08801"
        buf = buf & ",tb1.H08802 as tb1_H08802"
        buf = buf & ",tb1.H08803 as tb1_H08803"
        buf = buf & ",tb1.H08804 as tb1_H08804"

        buf = buf & ",tb1.H08901 as tb1_H08901"
        buf = buf & ",tb1.H08902 as tb1_H08902"
        buf = buf & ",tb1.H08903 as tb1_H08903"
        buf = buf & ",tb1.H08904 as tb1_H08904"

        buf = buf & ",tb1.H09001 as tb1_H09001"
        buf = buf & ",tb1.H09002 as tb1_H09002"
        buf = buf & ",tb1.H09003 as tb1_H09003"
        buf = buf & ",tb1.H09004 as tb1_H09004"

        buf = buf & ",tb1.H01001 as tb1_H01001"
        buf = buf & ",tb1.H01002 as tb1_H01002"
        buf = buf & ",tb1.H01003 as tb1_H01003"
        buf = buf & ",tb1.H01004 as tb1_H01004"

        buf = buf & ",tb2.H09101 as tb2_H09101"
        buf = buf & ",tb2.H09102 as tb2_H09102"
        buf = buf & ",tb2.H09103 as tb2_H09103"
        buf = buf & ",tb2.H09104 as tb2_H09104"

        buf = buf & ",tb2.H09801 as tb2_H09801"
        buf = buf & ",tb2.H09802 as tb2_H09802"
        buf = buf & ",tb2.H09803 as tb2_H09803"
        buf = buf & ",tb2.H09804 as tb2_H09804"

        buf = buf & ",tb2.H09901 as tb2_H09901"
        buf = buf & ",tb2.H09902 as tb2_H09902"
        buf = buf & ",tb2.H09903 as tb2_H09903"
        buf = buf & ",tb2.H09904 as tb2_H09904"

        buf = buf & ",tb2.H10001 as tb2_H10001"
        buf = buf & ",tb2.H10002 as tb2_H10002"
        buf = buf & ",tb2.H10003 as tb2_H10003"
        buf = buf & ",tb2.H10004 as tb2_H10004"

        buf = buf & ",tb2.H10101 as tb2_H10101"
        buf = buf & ",tb2.H10102 as tb2_H10102"
        buf = buf & ",tb2.H10103 as tb2_H10103"
        buf = buf & ",tb2.H10104 as tb2_H10104"

        buf = buf & ",tb2.H10801 as tb2_H10801"
        buf = buf & ",tb2.H10802 as tb2_H10802"
        buf = buf & ",tb2.H10803 as tb2_H10803"
        buf = buf & ",tb2.H10804 as tb2_H10804"

        buf = buf & ",tb2.H10901 as tb2_H10901"
        buf = buf & ",tb2.H10902 as tb2_H10902"
        buf = buf & ",tb2.H10903 as tb2_H10903"
        buf = buf & ",tb2.H10904 as tb2_H10904"

        buf = buf & ",tb2.H11001 as tb2_H11001"
        buf = buf & ",tb2.H11002 as tb2_H11002"
        buf = buf & ",tb2.H11003 as tb2_H11003"
        buf = buf & ",tb2.H11004 as tb2_H11004"


        buf = buf & ",tb2.H11101 as tb2_H11101"
        buf = buf & ",tb2.H11102 as tb2_H11102"
        buf = buf & ",tb2.H11103 as tb2_H11103"
        buf = buf & ",tb2.H11104 as tb2_H11104"

        buf = buf & ",tb2.H11801 as tb2_H11801"
        buf = buf & ",tb2.H11802 as tb2_H11802"
        buf = buf & ",tb2.H11803 as tb2_H11803"
        buf = buf & ",tb2.H11804 as tb2_H11804"

        buf = buf & ",tb2.H11901 as tb2_H11901"
        buf = buf & ",tb2.H11902 as tb2_H11902"
        buf = buf & ",tb2.H11903 as tb2_H11903"
        buf = buf & ",tb2.H11904 as tb2_H11904"

        buf = buf & ",tb2.H12001 as tb2_H12001"
        buf = buf & ",tb2.H12002 as tb2_H12002"
        buf = buf & ",tb2.H12003 as tb2_H12003"
        buf = buf & ",tb2.H12004 as tb2_H12004"

        buf += ", hm1.TNM as hm1_TNM"
        buf += ", hm1.HNM as hm1_HNM"
        buf += ", tm1.TNM as tm1_TNM"
        ' Uses the old insurer code when it is above zero, else the current one, as a three-digit
        ' string without a leading space: oldhcd 0 and hcd 7 give 007.
        buf += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        buf += ", jm1.印刷Ｆ as jm1_印刷F"
        buf += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        buf += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        buf += ", gm1.GENGO as gm1_GENGO"
        buf += ", gm1.SDATE as gm1_SDATE"

        buf += ", gm2.GENGO as gm2_GENGO"
        buf += ", gm2.SDATE as gm2_SDATE"

        buf += ", gm3.GENGO as gm3_GENGO"
        buf += ", gm3.SDATE as gm3_SDATE"

        ' VB evaluates And before Or, so the test is (1 to 299) or 0 or 999. Those insurers go
        ' three months back from gﾈﾝｹﾞﾂ and all others two. With gﾈﾝｹﾞﾂ = 2024-06-01, insurer 150
        ' gives 2024-03-01 and insurer 300 gives 2024-04-01.
        Dim wkstuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' The computed date is returned as the constant column stuki, using VB's default
        ' Date-to-string conversion.
        buf += ",'" & wkstuki & "' as stuki"

        buf += " from 様式24HF03N as tb1"
        ' Inner join: an insurer appears only when both tables hold a row for the same year,
        ' prefecture and insurer.
        buf += " inner join 様式24HF032N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        ' Lookup tables are left-joined, so a missing master row leaves its columns null instead
        ' of dropping the insurer.
        buf += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"

        buf += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        ' Grouping on every column collapses identical status rows, and only rows with DIV = 'K'
        ' attach.
        buf += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' Each GENGO join picks the row whose SDATE to EDATE range contains a date as yyyyMMdd
        ' text: gm1 for gﾈﾝﾄﾞ, gm2 for gﾈﾝｹﾞﾂ and gm3 for wkstuki.
        buf += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        buf += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        buf += " left join GENGO as gm3 on gm3.SDATE <= '" & wkstuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wkstuki.ToString("yyyyMMdd") & "'" '24年4月ｼｽﾃﾑ改善

        buf += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        buf += "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        buf += "   and   ("
        ' gikbn1 is inlined as a literal, so the database sees a constant test that picks a
        ' branch. 0 keeps only insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. 1 keeps every insurer in the prefecture whose
        ' 保険者マスタ.SEL is 1. Any other value matches no row.
        buf += "( " & gikbn1.ToString & " = 0   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        buf += "  or  ( " & gikbn1.ToString & " = 1   and    (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1)"
        buf += ")"

        ' An insurer is included only when 基様式選択表 has Y024FN = 1 for the year; with no matching
        ' row the subquery yields null and the row is excluded.
        buf += "   and    (select Y024FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1"
        buf += " ORDER BY tb1.保険者番号 "
        buf += ";"


        Return buf

    End Function

    ''' <summary>
    ''' Writes the alert script directly into the response. JavaScriptStringEncode escapes quotes
    ''' and line breaks in both texts so they stay inside the single-quoted literal.
    ''' </summary>
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        Dim buf As String
        buf = "<script language=javascript>"
        buf = buf & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        buf = buf & "</script>"
        Response.Write(buf)

    End Sub
End Class
