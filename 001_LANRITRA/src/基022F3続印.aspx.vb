' Produces a PDF report for the selected fiscal year, prefecture and insurer(s) and streams it
' straight to the browser. Page_Load copies the session's page parameters into class fields.
' Sql_Select_Set reads those fields to build a single SELECT statement, so the copy has to happen
' first. The statement runs over ODBC, and its first result table feeds a local RDLC report that
' is rendered to PDF bytes. Database errors and report errors appear as a browser alert, and the
' connection is closed in every case.
Imports System.Data
Imports System.Data.Odbc
Imports System.Web

Imports Microsoft.Reporting.WebForms


Public Class 基022F3続印
    Inherits System.Web.UI.Page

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
    Dim gchkkey As String                                        '検索キー
    Dim gupdchk(8) As String                                     '更新チェック日付
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced by the session's Param object on each load; when the session has none, the Redirect
    ''' ends the request before this default is read.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'ｾｯｼｮﾝ情報確認
        If Session("Param") Is Nothing Then
            ' Redirect sits outside the Try, so the request ends here, and no SQL is built from
            ' empty parameters.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            'ｾｯｼｮﾝ情報でクラス(ページ間制御ﾊﾟﾗﾒｰﾀ)を更新
            pm = Session("Param")
        End If

        'ページ間の制御ﾊﾟﾗﾒｰﾀを引き継ぐ（クラス変数）
        guserid = pm.guserid
        ' These fields are the only input Sql_Select_Set reads, so they must be set before it is
        ' called.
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


        '検索キー設定
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")


        ' ﾚﾎﾟｰﾄ出力

        Dim sPage As String
        ' Physical folder of the application root, used to locate the .rdlc file.
        sPage = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")
        Dim iDb As New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim rds As New Microsoft.Reporting.WebForms.ReportDataSource()

        '総括表PDFデータ取得
        Dim WW_SQL As String
        ' Returns one complete SELECT with every filter value already embedded as a literal.
        WW_SQL = Sql_Select_Set()

        Try
            iDb.Connect("kokuho", "kokuho", "PASSWORD_PLACEHOLDER", -1)
            ' Only the first table of the returned DataSet is given to the report.
            ds = iDb.ExecuteSql3(WW_SQL, -1)

            'データソース設定
            ReportViewer1.Reset()
            ' Reset clears any data sources and report left from an earlier render, so the Add
            ' below does not stack a second source.
            ReportViewer1.LocalReport.ReportPath = sPage & "基022F3続印.rdlc"

            ' This name has to match the dataset name the .rdlc expects, or rendering fails.
            rds.Name = "DataSet1"
            rds.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rds)
            ' Renders the whole report to PDF with default device info; the output parameters are
            ' not used.
            Dim bytes() As Byte = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            ds.Dispose()
            rds = Nothing

            Response.ContentType = ("Application/pdf")
            Response.BinaryWrite(bytes)
            ' Response.End raises ThreadAbortException, which the first Catch absorbs so a
            ' successful download is not reported as an error.
            Response.End()

        Catch iex As System.Threading.ThreadAbortException
            'スルー

        Catch ex As Exception
            ' Any other failure is shown as an alert with the method name and the exception text.
            JMsgBox("Page_Load", ex.Message)

        Finally
            ' Runs on success, on error and after Response.End's abort, so the connection is never
            ' left open.
            iDb.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the report query; the columns of both data tables carry a tb1_ or tb2_ prefix so the
    ''' report can address each source separately.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim WW_SQL As String = ""

        '印刷選択業務

        'メイン
        WW_SQL = "select "
        WW_SQL &= " tb1.年度 as tb1_年度"
        WW_SQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        WW_SQL &= ",tb1.保険者番号 as tb1_保険者番号"
        WW_SQL &= ",tb1.省令8条 as tb1_省令8条"
        WW_SQL &= ",tb1.H07101 as tb1_H07101"
        WW_SQL &= ",tb1.H07102 as tb1_H07102"
        WW_SQL &= ",tb1.H07103 as tb1_H07103"
        WW_SQL &= ",tb1.H07104 as tb1_H07104"
        WW_SQL &= ",tb1.H07801 as tb1_H07801"
        WW_SQL &= ",tb1.H07802 as tb1_H07802"
        WW_SQL &= ",tb1.H07803 as tb1_H07803"
        WW_SQL &= ",tb1.H07804 as tb1_H07804"
        WW_SQL &= ",tb1.H07901 as tb1_H07901"
        WW_SQL &= ",tb1.H07902 as tb1_H07902"
        WW_SQL &= ",tb1.H07903 as tb1_H07903"
        WW_SQL &= ",tb1.H07904 as tb1_H07904"
        WW_SQL &= ",tb1.H08001 as tb1_H08001"
        WW_SQL &= ",tb1.H08002 as tb1_H08002"
        WW_SQL &= ",tb1.H08003 as tb1_H08003"
        WW_SQL &= ",tb1.H08004 as tb1_H08004"
        WW_SQL &= ",tb1.H08101 as tb1_H08101"
        WW_SQL &= ",tb1.H08102 as tb1_H08102"
        WW_SQL &= ",tb1.H08103 as tb1_H08103"
        WW_SQL &= ",tb1.H08104 as tb1_H08104"
        WW_SQL &= ",tb1.H08801 as tb1_H08801"
        WW_SQL &= ",tb1.H08802 as tb1_H08802"
        WW_SQL &= ",tb1.H08803 as tb1_H08803"
        WW_SQL &= ",tb1.H08804 as tb1_H08804"
        WW_SQL &= ",tb1.H08901 as tb1_H08901"
        WW_SQL &= ",tb1.H08902 as tb1_H08902"
        WW_SQL &= ",tb1.H08903 as tb1_H08903"
        WW_SQL &= ",tb1.H08904 as tb1_H08904"
        WW_SQL &= ",tb1.H09001 as tb1_H09001"
        WW_SQL &= ",tb1.H09002 as tb1_H09002"
        WW_SQL &= ",tb1.H09003 as tb1_H09003"
        WW_SQL &= ",tb1.H09004 as tb1_H09004"
        WW_SQL &= ",tb1.H01001 as tb1_H01001"
        WW_SQL &= ",tb1.H01002 as tb1_H01002"
        WW_SQL &= ",tb1.H01003 as tb1_H01003"
        WW_SQL &= ",tb1.H01004 as tb1_H01004"
        WW_SQL &= ",tb2.H09101 as tb2_H09101"
        WW_SQL &= ",tb2.H09102 as tb2_H09102"
        WW_SQL &= ",tb2.H09103 as tb2_H09103"
        WW_SQL &= ",tb2.H09104 as tb2_H09104"
        WW_SQL &= ",tb2.H09801 as tb2_H09801"
        WW_SQL &= ",tb2.H09802 as tb2_H09802"
        WW_SQL &= ",tb2.H09803 as tb2_H09803"
        WW_SQL &= ",tb2.H09804 as tb2_H09804"
        WW_SQL &= ",tb2.H09901 as tb2_H09901"
        WW_SQL &= ",tb2.H09902 as tb2_H09902"
        WW_SQL &= ",tb2.H09903 as tb2_H09903"
        WW_SQL &= ",tb2.H09904 as tb2_H09904"
        WW_SQL &= ",tb2.H10001 as tb2_H10001"
        WW_SQL &= ",tb2.H10002 as tb2_H10002"
        WW_SQL &= ",tb2.H10003 as tb2_H10003"
        WW_SQL &= ",tb2.H10004 as tb2_H10004"
        WW_SQL &= ",tb2.H10101 as tb2_H10101"
        WW_SQL &= ",tb2.H10102 as tb2_H10102"
        WW_SQL &= ",tb2.H10103 as tb2_H10103"
        WW_SQL &= ",tb2.H10104 as tb2_H10104"
        WW_SQL &= ",tb2.H10801 as tb2_H10801"
        WW_SQL &= ",tb2.H10802 as tb2_H10802"
        WW_SQL &= ",tb2.H10803 as tb2_H10803"
        WW_SQL &= ",tb2.H10804 as tb2_H10804"
        WW_SQL &= ",tb2.H10901 as tb2_H10901"
        WW_SQL &= ",tb2.H10902 as tb2_H10902"
        WW_SQL &= ",tb2.H10903 as tb2_H10903"
        WW_SQL &= ",tb2.H10904 as tb2_H10904"
        WW_SQL &= ",tb2.H11001 as tb2_H11001"
        WW_SQL &= ",tb2.H11002 as tb2_H11002"
        WW_SQL &= ",tb2.H11003 as tb2_H11003"
        WW_SQL &= ",tb2.H11004 as tb2_H11004"
        WW_SQL &= ", hm1.TNM as hm1_TNM"
        WW_SQL &= ", hm1.HNM as hm1_HNM"
        WW_SQL &= ", tm1.TNM as tm1_TNM"
        ' Prints the old insurer code when one is set (greater than zero) and otherwise the
        ' current code, padded to three digits; for example, oldhcd 0 and hcd 7 give "007".
        WW_SQL &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        WW_SQL &= ", jm1.印刷Ｆ as jm1_印刷F"
        WW_SQL &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Keeps only the time of day as HH:MM:SS text.
        WW_SQL &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' gm1, gm2 and gm3 are the era rows covering the fiscal year, the target month and s_date
        ' respectively.
        WW_SQL &= ", gm1.GENGO as gm1_GENGO"
        WW_SQL &= ", gm1.SDATE as gm1_SDATE"
        WW_SQL &= ", gm2.GENGO as gm2_GENGO"
        WW_SQL &= ", gm2.SDATE as gm2_SDATE"
        WW_SQL &= ", gm3.GENGO as gm3_GENGO"
        WW_SQL &= ", gm3.SDATE as gm3_SDATE"

        '前々月15日
        Dim s_date As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' s_date is three months before gﾈﾝｹﾞﾂ for insurer numbers 0, 1 to 299 and 999, and two
        ' months before for any other number. For example, 2020-06-01 with insurer 150 gives
        ' 2020-03-01. It is written as a literal with the default Date-to-String conversion.
        WW_SQL &= ",'" & s_date & "' as stuki"


        ' The inner join keeps only insurers that have rows in both data tables for the same year
        ' and prefecture.
        WW_SQL &= " from 様式22HF3N as tb1"
        WW_SQL &= " inner join 様式22HF32N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        WW_SQL &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        WW_SQL &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The subquery's GROUP BY removes duplicate status rows, and DIV='K' is placed in the ON
        ' clause so that insurers without a 'K' row still appear, with null status columns.
        WW_SQL &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' Era ranges are matched by comparing yyyyMMdd strings, so the year 2020-04-01 becomes
        ' '20200401' and must fall between SDATE and EDATE inclusive.
        WW_SQL &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        WW_SQL &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        WW_SQL &= " left join GENGO as gm3 on gm3.SDATE <= '" & s_date.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & s_date.ToString("yyyyMMdd") & "'"

        ' When gikbn1 = 0, only the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is selected; when it is 1, every
        ' insurer whose master SEL is 1 is selected; any other value matches no row. Each row also
        ' needs Y022FN = 1 in the form-selection table for that year.
        WW_SQL &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "  and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")  or  ( " & gikbn1.ToString & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))  and   (select Y022FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        ' Sorting by year, prefecture and insurer fixes the page order when several insurers are
        ' printed.
        WW_SQL &= " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        WW_SQL &= ";"

        Return WW_SQL

    End Function


    '　Double用メッセージボックス
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim sScript As String
        sScript = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and line breaks in both parts; the literal \n
        ' becomes a line break inside the JavaScript string, putting the two messages on separate
        ' lines.
        sScript &= "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        sScript &= "<" & "/script>"
        ' The script is written into the response body, so it only shows when the page output is
        ' HTML rather than the PDF.
        Response.Write(sScript)
    End Sub

End Class
