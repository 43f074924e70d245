' Renders a prefecture's report from two joined form tables as a PDF and streams it straight to
' the browser. Page_Load copies the session parameters into page fields. Sql_Select_Set turns
' those fields into one SQL text. The first table of the result is bound as DataSet1 to the local
' .rdlc report and rendered as PDF. A missing session redirects to the login page with
' mode=timeout, and other errors are written back as a browser alert through JMsgBox.
Option Explicit On

Imports Microsoft.Reporting.WebForms
Imports System.Data.Odbc
Imports System.IO.Compression

Public Class 基023F4続印
    Inherits System.Web.UI.Page

    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer  '都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer     '保険者番号
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer         'データ区分(1:健診,2:後健,3:国保)
    Dim gmenu As String
    ''' <summary>
    ''' Selection mode read by the query: 0 keeps only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 keeps
    ''' every insurer of the prefecture whose master row has SEL = 1. Any other value matches no
    ''' rows.
    ''' </summary>
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String        'チェックキー 年度+対象年月(締め年月)+都道府県番号+保険者番号+データ区分

    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Filled from Session("Param") in Page_Load. Every g field is copied from it before
    ''' Sql_Select_Set runs, so the query always sees the values of the current session.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = Nothing

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'セッションタイムアウト判定
        If Session("Param") Is Nothing Then
            ' Response.Redirect ends the response by throwing ThreadAbortException, so the copying
            ' below runs only when the session holds Param.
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

        ' Built as year(4) + year-month(6) + prefecture(2) + insurer(3) + division(2). For
        ' example, fiscal year 2023, month 2023-06, prefecture 13, insurer 5 and division 3 give
        ' "2023" "202306" "13" "005" "03".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        Dim localpath As String
        ' Physical folder of the application root, where the .rdlc file is looked up.
        localpath = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim odbc1 As New OdbcDbIf
        Dim ods1 As New DataSet("DataSet1")
        Dim rptds1 As New Microsoft.Reporting.WebForms.ReportDataSource
        Dim sql As String

        sql = Sql_Select_Set()

        Try
            'データベース接続
            odbc1.Connect("kokuho", "kokuho", "<password>", -1)

            ' Only the first table of the returned DataSet is bound to the report.
            ods1 = odbc1.ExecuteSql3(sql, -1)       'クエリ実行

            ' Reset clears the report path and data sources of any earlier render, so the DataSet1
            ' source added below is the only one.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = localpath & "基023F4続印.rdlc"

            '　データセット○○を設定。rdlcファイルのデータセット名と同じにしておく
            rptds1.Name = "DataSet1"
            rptds1.Value = ods1.Tables(0)

            'データソースを追加
            ReportViewer1.LocalReport.DataSources.Add(rptds1)

            '　レポート作成
            Dim mimeType As String = Nothing
            Dim encoding As String = Nothing
            Dim extension As String = Nothing
            Dim streamids As String() = Nothing
            Dim warnings As Warning() = Nothing
            Dim bytes As Byte()

            ' With no device info, Render returns the whole report as one PDF byte array.
            bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamids, warnings)

            'PDFの出力
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End throws ThreadAbortException. The first Catch swallows it so a normal
            ' finish is not reported as an error, and the Finally still disconnects.
            Response.End()

            ods1.Dispose()
            rptds1 = Nothing

        Catch ex As System.Threading.ThreadAbortException
            'Do Nothing
        Catch ex As Exception
            ' Failures in connecting, querying or rendering arrive here. The message becomes a
            ' script alert, and the Finally still closes the connection.
            JMsgBox("Page_Load", ex.Message)
            Exit Sub
        Finally
            'データベース接続の切断
            odbc1.Disconnect()
        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' Builds the whole SELECT as literal text from the page fields. The query joins the two form
    ''' tables, adds names from the masters, the check date and time, and era rows for three dates.
    ''' It then filters by selection mode and by the per-insurer form selection flag.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Sql_Select_Set = ""

        Sql_Select_Set = "select "
        ' The tb1_ and tb2_ aliases give each column a unique name in the single result table that
        ' the report reads as DataSet1.
        Sql_Select_Set &= " tb1.年度 as tb1_年度"
        Sql_Select_Set &= ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set &= ",tb1.保険者番号 as tb1_保険者番号"
        Sql_Select_Set &= ",tb1.省令8条 as tb1_省令8条"
        Sql_Select_Set &= ",tb1.H091I as tb1_H091I"
        Sql_Select_Set &= ",tb1.H092I as tb1_H092I"
        Sql_Select_Set &= ",tb1.H093I as tb1_H093I"
        Sql_Select_Set &= ",tb1.H094I as tb1_H094I"
        Sql_Select_Set &= ",tb1.H095I as tb1_H095I"
        Sql_Select_Set &= ",tb1.H096I as tb1_H096I"
        Sql_Select_Set &= ",tb1.H097I as tb1_H097I"
        Sql_Select_Set &= ",tb1.H098I as tb1_H098I"
        Sql_Select_Set &= ",tb1.H099I as tb1_H099I"
        Sql_Select_Set &= ",tb1.H100I as tb1_H100I"

        Sql_Select_Set &= ",tb1.H09101 as tb1_H09101"
        Sql_Select_Set &= ",tb1.H09102 as tb1_H09102"
        Sql_Select_Set &= ",tb1.H09103 as tb1_H09103"
        Sql_Select_Set &= ",tb1.H09104 as tb1_H09104"

        Sql_Select_Set &= ",tb1.H09201 as tb1_H09201"
        Sql_Select_Set &= ",tb1.H09202 as tb1_H09202"
        Sql_Select_Set &= ",tb1.H09203 as tb1_H09203"
        Sql_Select_Set &= ",tb1.H09204 as tb1_H09204"

        Sql_Select_Set &= ",tb1.H09301 as tb1_H09301"
        Sql_Select_Set &= ",tb1.H09302 as tb1_H09302"
        Sql_Select_Set &= ",tb1.H09303 as tb1_H09303"
        Sql_Select_Set &= ",tb1.H09304 as tb1_H09304"

        Sql_Select_Set &= ",tb1.H09401 as tb1_H09401"
        Sql_Select_Set &= ",tb1.H09402 as tb1_H09402"
        Sql_Select_Set &= ",tb1.H09403 as tb1_H09403"
        Sql_Select_Set &= ",tb1.H09404 as tb1_H09404"

        Sql_Select_Set &= ",tb1.H09501 as tb1_H09501"
        Sql_Select_Set &= ",tb1.H09502 as tb1_H09502"
        Sql_Select_Set &= ",tb1.H09503 as tb1_H09503"
        Sql_Select_Set &= ",tb1.H09504 as tb1_H09504"

        Sql_Select_Set &= ",tb1.H09601 as tb1_H09601"
        Sql_Select_Set &= ",tb1.H09602 as tb1_H09602"
        Sql_Select_Set &= ",tb1.H09603 as tb1_H09603"
        Sql_Select_Set &= ",tb1.H09604 as tb1_H09604"

        Sql_Select_Set &= ",tb1.H09701 as tb1_H09701"
        Sql_Select_Set &= ",tb1.H09702 as tb1_H09702"
        Sql_Select_Set &= ",tb1.H09703 as tb1_H09703"
        Sql_Select_Set &= ",tb1.H09704 as tb1_H09704"

        Sql_Select_Set &= ",tb1.H09801 as tb1_H09801"
        Sql_Select_Set &= ",tb1.H09802 as tb1_H09802"
        Sql_Select_Set &= ",tb1.H09803 as tb1_H09803"
        Sql_Select_Set &= ",tb1.H09804 as tb1_H09804"

        Sql_Select_Set &= ",tb1.H09901 as tb1_H09901"
        Sql_Select_Set &= ",tb1.H09902 as tb1_H09902"
        Sql_Select_Set &= ",tb1.H09903 as tb1_H09903"
        Sql_Select_Set &= ",tb1.H09904 as tb1_H09904"

        Sql_Select_Set &= ",tb1.H10001 as tb1_H10001"
        Sql_Select_Set &= ",tb1.H10002 as tb1_H10002"
        Sql_Select_Set &= ",tb1.H10003 as tb1_H10003"
        Sql_Select_Set &= ",tb1.H10004 as tb1_H10004"

        Sql_Select_Set &= ",tb1.H01001 as tb1_H01001"
        Sql_Select_Set &= ",tb1.H01002 as tb1_H01002"
        Sql_Select_Set &= ",tb1.H01003 as tb1_H01003"
        Sql_Select_Set &= ",tb1.H01004 as tb1_H01004"


        Sql_Select_Set &= ",tb2.H131I as tb2_H131I"
        Sql_Select_Set &= ",tb2.H132I as tb2_H132I"
        Sql_Select_Set &= ",tb2.H133I as tb2_H133I"
        Sql_Select_Set &= ",tb2.H134I as tb2_H134I"
        Sql_Select_Set &= ",tb2.H136I as tb2_H136I"
        Sql_Select_Set &= ",tb2.H137I as tb2_H137I"
        Sql_Select_Set &= ",tb2.H139I as tb2_H139I"
        Sql_Select_Set &= ",tb2.H140I as tb2_H140I"
        Sql_Select_Set &= ",tb2.H138I as tb2_H138I"
        Sql_Select_Set &= ",tb2.H135I as tb2_H135I"

        Sql_Select_Set &= ",tb2.H13201 as tb2_H13201"
        Sql_Select_Set &= ",tb2.H13202 as tb2_H13202"
        Sql_Select_Set &= ",tb2.H13203 as tb2_H13203"
        Sql_Select_Set &= ",tb2.H13204 as tb2_H13204"

        Sql_Select_Set &= ",tb2.H13501 as tb2_H13501"
        Sql_Select_Set &= ",tb2.H13502 as tb2_H13502"
        Sql_Select_Set &= ",tb2.H13503 as tb2_H13503"
        Sql_Select_Set &= ",tb2.H13504 as tb2_H13504"

        Sql_Select_Set &= ",tb2.H13801 as tb2_H13801"
        Sql_Select_Set &= ",tb2.H13802 as tb2_H13802"
        Sql_Select_Set &= ",tb2.H13803 as tb2_H13803"
        Sql_Select_Set &= ",tb2.H13804 as tb2_H13804"

        Sql_Select_Set &= ",tb2.H13101 as tb2_H13101"
        Sql_Select_Set &= ",tb2.H13102 as tb2_H13102"
        Sql_Select_Set &= ",tb2.H13103 as tb2_H13103"
        Sql_Select_Set &= ",tb2.H13104 as tb2_H13104"

        Sql_Select_Set &= ",tb2.H13301 as tb2_H13301"
        Sql_Select_Set &= ",tb2.H13302 as tb2_H13302"
        Sql_Select_Set &= ",tb2.H13303 as tb2_H13303"
        Sql_Select_Set &= ",tb2.H13304 as tb2_H13304"

        Sql_Select_Set &= ",tb2.H13401 as tb2_H13401"
        Sql_Select_Set &= ",tb2.H13402 as tb2_H13402"
        Sql_Select_Set &= ",tb2.H13403 as tb2_H13403"
        Sql_Select_Set &= ",tb2.H13404 as tb2_H13404"

        Sql_Select_Set &= ",tb2.H13601 as tb2_H13601"
        Sql_Select_Set &= ",tb2.H13602 as tb2_H13602"
        Sql_Select_Set &= ",tb2.H13603 as tb2_H13603"
        Sql_Select_Set &= ",tb2.H13604 as tb2_H13604"

        Sql_Select_Set &= ",tb2.H13701 as tb2_H13701"
        Sql_Select_Set &= ",tb2.H13702 as tb2_H13702"
        Sql_Select_Set &= ",tb2.H13703 as tb2_H13703"
        Sql_Select_Set &= ",tb2.H13704 as tb2_H13704"

        Sql_Select_Set &= ",tb2.H13901 as tb2_H13901"
        Sql_Select_Set &= ",tb2.H13902 as tb2_H13902"
        Sql_Select_Set &= ",tb2.H13903 as tb2_H13903"
        Sql_Select_Set &= ",tb2.H13904 as tb2_H13904"

        Sql_Select_Set &= ",tb2.H14001 as tb2_H14001"
        Sql_Select_Set &= ",tb2.H14002 as tb2_H14002"
        Sql_Select_Set &= ",tb2.H14003 as tb2_H14003"
        Sql_Select_Set &= ",tb2.H14004 as tb2_H14004"

        Sql_Select_Set &= ", hm1.TNM as hm1_TNM"
        Sql_Select_Set &= ", hm1.HNM as hm1_HNM"
        Sql_Select_Set &= ", tm1.TNM as tm1_TNM"
        ' Prefers the old insurer code when it is above zero and pads it to three digits. For
        ' example, oldhcd 0 and hcd 7 give "007", while oldhcd 12 gives "012".
        Sql_Select_Set &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        Sql_Select_Set &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Only the time part is kept, in 24-hour form.
        Sql_Select_Set &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' gm1, gm2 and gm3 give the era name and start date for the fiscal-year date, the target
        ' month and the shifted month w月, in that order.
        Sql_Select_Set &= ", gm1.GENGO as gm1_GENGO"
        Sql_Select_Set &= ", gm1.SDATE as gm1_SDATE"
        Sql_Select_Set &= ", gm2.GENGO as gm2_GENGO"
        Sql_Select_Set &= ", gm2.SDATE as gm2_SDATE"
        Sql_Select_Set &= ", gm3.GENGO as gm3_GENGO"
        Sql_Select_Set &= ", gm3.SDATE as gm3_SDATE"

        '後健データは２か月遅れ
        Dim w月 As Date
        ' And binds tighter than Or, so the test reads (1..299) or 0 or 999. With gﾈﾝｹﾞﾂ
        ' 2023-06-01, insurer 150 gives 2023-03-01 and insurer 300 gives 2023-04-01.
        w月 = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' The date is concatenated through its default string conversion, so the text of stuki
        ' follows the server's culture settings.
        Sql_Select_Set &= ",'" & w月 & "' as stuki"

        Sql_Select_Set &= " from 様式23HF04N as tb1"
        ' The inner join drops tb1 rows that have no tb2 row for the same year, prefecture and
        ' insurer.
        Sql_Select_Set &= " inner join 様式23HF042N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        Sql_Select_Set &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        Sql_Select_Set &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The GROUP BY over every selected column removes exact duplicate status rows. Each
        ' distinct combination of print flag, check date and check time still yields its own
        ' joined row, so one insurer can appear more than once.
        Sql_Select_Set &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' The comparisons are between strings, so they order correctly only if SDATE and EDATE
        ' hold eight-digit yyyyMMdd text. When no era covers the date, the left join leaves the gm
        ' columns null.
        Sql_Select_Set &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql_Select_Set &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql_Select_Set &= " left join GENGO as gm3 on gm3.SDATE <= '" & w月.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & w月.ToString("yyyyMMdd") & "'"

        ' The year is compared with gﾈﾝﾄﾞ's default string conversion, so stored 年度 values must
        ' use the same text form.
        Sql_Select_Set &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        Sql_Select_Set &= " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' Both branches are sent to the database with gikbn1 inlined as a number, and the database
        ' picks the branch: 0 compares the insurer number, and 1 checks SEL in the insurer master.
        ' The SEL subquery must return at most one row.
        Sql_Select_Set &= " and  (( " & gikbn1.ToString & " = 0 "
        Sql_Select_Set &= " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") "
        Sql_Select_Set &= " or  ( " & gikbn1.ToString & " = 1 "
        Sql_Select_Set &= " and   (select SEL from 保険者マスタ"
        Sql_Select_Set &= " where  TCD = tb1.都道府県番号 "
        Sql_Select_Set &= " and  HCD = tb1.保険者番号)  = 1)) "
        ' Only insurers flagged 1 for this form and year in 基様式選択表 are printed. A missing row
        ' gives NULL, which excludes the insurer.
        Sql_Select_Set &= " and   (select Y023FN from 基様式選択表"
        Sql_Select_Set &= " where  NENDO =  '" & (gﾈﾝﾄﾞ) & "'"
        Sql_Select_Set &= " and  TCD = tb1.都道府県番号 "
        Sql_Select_Set &= " and  HCD = tb1.保険者番号)  = 1"

        ' Sorting by year, prefecture and insurer gives the report its page order.
        Sql_Select_Set &= " ORDER BY "
        Sql_Select_Set &= " tb1.年度 ASC"
        Sql_Select_Set &= ",tb1.都道府県番号 ASC"
        Sql_Select_Set &= ",tb1.保険者番号 ASC"

        Sql_Select_Set &= ";"
        Return Sql_Select_Set
    End Function


    ''' <summary>
    ''' Writes a script into the response body so the browser shows pMsg1 and pMsg2 on two lines of
    ''' one alert.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim wMsg As String = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes, backslashes and line breaks, so each message
        ' stays inside the single-quoted alert string. The literal \n becomes the line break
        ' inside the alert.
        wMsg &= "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        wMsg &= "</script>"
        Response.Write(wMsg)

        Exit Sub
    End Sub

End Class
