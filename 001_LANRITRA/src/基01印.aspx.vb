' Builds a PDF report for the current session's parameters and streams it back as the response.
' Page_Load copies the session's ClsCommon.Param_Struct into page fields, and Sql_Select_Set turns
' those fields into one SELECT statement. The rows are fetched over ODBC, and the first result
' table is bound to the local 基01印.rdlc report. The report is rendered to PDF bytes and written
' out, ending the response. Errors other than the thread abort from Response.End are shown through
' JMsgBox as a browser alert.
Imports System.IO.File
Imports System.Runtime.InteropServices
Imports System.Threading

Imports System.Data
Imports System.Data.Odbc

Partial Class 基01印
    Inherits System.Web.UI.Page

    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gikbn1, gikbn2, gikbn3 As Integer    '0:自所属のみ 1:自所属以下
    Dim gskbn1, gskbn2, gskbn3 As String

    Dim gchkkey As String
    Dim gupdchk(8) As String

    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct = Nothing

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session("Param") Is Nothing Then
            ' Response.Redirect with only a URL ends the response by aborting the thread, so the
            ' code below runs only when a session parameter set exists.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            'パラメータ再取得
            pm = Session("Param")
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

        ' The key is fixed-width pieces joined together. For example, 年度 2020, 年月 2020-06,
        ' prefecture 13, insurer 5 and div 1 give "2020"+"202006"+"13"+"005"+"01" =
        ' "20202020061300501". Values wider than the format, such as 100 with d2, add digits.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        Dim fpath As String = HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim CCS As New OdbcDbIf
        Dim ds1 As New DataSet("DataSet1")
        Dim ReportDS1 As New Microsoft.Reporting.WebForms.ReportDataSource
        Dim sql_1 As String = Sql_Select_Set()

        Try
            CCS.Connect("kokuho", "DB_PASSWORD", "kokuho", -1)
            ds1 = CCS.ExecuteSql3(sql_1, -1)

            ' Reset clears any earlier report definition before the path and data source are set.
            ' The data source name must match the dataset name used inside the .rdlc.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = fpath & "基01印.rdlc"
            ReportDS1.Name = "DataSet1"
            ReportDS1.Value = ds1.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(ReportDS1)

            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"

            Response.BinaryWrite(bytes)
            ' Response.End throws ThreadAbortException, so the two cleanup lines after it do not
            ' run. The exception lands in the empty handler, and Finally still disconnects.
            Response.End()

            ds1.Dispose()
            ReportDS1 = Nothing

        Catch ex As Threading.ThreadAbortException
            'Response.End を呼んだ時に発生する例外をキャッチ
        Catch ex As Exception
            JMsgBox("Page_Load", ex.Message)
        Finally
            CCS.Disconnect()
        End Try

    End Sub

    'SQL文
    Private Function Sql_Select_Set() As String
        Sql_Select_Set = ""

        ' gm10_WAREKI counts the era year as H013's year minus the first four characters of the
        ' matching era's SDATE, plus 1. For example, H013 2020-05-10 with SDATE starting "2019"
        ' gives "2年5月10日". hm1_hcd uses oldhcd when it is positive, otherwise hcd, padded to three
        ' digits.
        Sql_Select_Set = "select " & _
            " tb1.年度 as tb1_年度" & _
            ",tb1.都道府県番号 as tb1_都道府県番号" & _
            ",tb1.保険者番号 as tb1_保険者番号" & _
            ",tb1.H011 as tb1_H011" & _
            ",tb1.H012A as tb1_H012A" & _
            ",tb1.H013 as tb1_H013" & _
            ",tb1.H016 as tb1_H016" & _
            ",tb1.H017 as tb1_H017" & _
            ",tb1.H018 as tb1_H018" & _
            ",tb1.H019 as tb1_H019" & _
            ",tb1.H020 as tb1_H020" & _
            ",tb1.H021 as tb1_H021" & _
            ",tb1.H031 as tb1_H031" & _
            ",tb1.H032 as tb1_H032" & _
            ",tb1.省令8条 as tb1_省令8条" & _
            ",gm10.GENGO as gm10_GENGO" & _
            ",to_char(to_number(to_char(tb1.H013,'YYYY'),'9999') - to_number(substr(gm10.SDATE,1,4),'9999') + 1,'FM99年') || to_char(tb1.H013,'FMMM月FMDD日') as gm10_WAREKI" & _
            ", hm1.TNM as hm1_TNM" & _
            ", hm1.HNM as hm1_HNM" & _
            ", tm1.TNM as tm1_TNM" & _
            ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd" & _
            ", jm1.印刷Ｆ as jm1_印刷F" & _
            ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付" & _
            ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間" & _
            ", gm1.GENGO as gm1_GENGO" & _
            ", gm1.SDATE as gm1_SDATE" & _
            ", gm2.GENGO as gm2_GENGO" & _
            ", gm2.SDATE as gm2_SDATE" & _
            ", gm3.GENGO as gm3_GENGO" & _
            ", gm3.SDATE as gm3_SDATE"

        ' And binds tighter than Or here. Insurer numbers 1–299, 0 or 999 step back three months,
        ' and any other number steps back two. For example, 年月 2020-06-01 with insurer 150 gives
        ' 2020-03-01, and with 300 gives 2020-04-01.
        Dim wstuki As Date = CDate(IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, _
            DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ)))

        ' The Date is turned into text by the implicit conversion, so its format follows the
        ' current culture, unlike the yyyyMMdd strings below.
        Sql_Select_Set = Sql_Select_Set & ",'" & wstuki & "' as stuki"

        ' Grouping on every selected column collapses duplicate status rows. Only rows with DIV
        ' 'K' join.
        Sql_Select_Set = Sql_Select_Set & _
            " from 様式1H as tb1" & _
            " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号" & _
            " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号" & _
            " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' Each GENGO join picks the era whose SDATE–EDATE range contains the date. Both sides are
        ' yyyyMMdd strings, so string order matches date order.
        Sql_Select_Set = Sql_Select_Set & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql_Select_Set = Sql_Select_Set & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql_Select_Set = Sql_Select_Set & " left join GENGO as gm3 on gm3.SDATE <= '" & wstuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wstuki.ToString("yyyyMMdd") & "'"
        Sql_Select_Set = Sql_Select_Set & " left join GENGO As gm10 On gm10.SDATE <= to_char(tb1.H013, 'YYYYMMDD') AND gm10.EDATE >= to_char(tb1.H013, 'YYYYMMDD')"

        ' When gikbn1 is 0, only the session's own insurer matches. When it is 1, every insurer
        ' whose master SEL is 1 matches. A missing 基様式選択表 row yields NULL, which never equals 1,
        ' so that insurer is dropped.
        Sql_Select_Set = Sql_Select_Set & _
        "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & _
        " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & _
        " and  (( " & gikbn1.ToString & " = 0 " & _
        " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & _
        " or  ( " & gikbn1.ToString & " = 1  and  " & _
        " (select SEL from 保険者マスタ where " & _
        " TCD = tb1.都道府県番号 " & _
        " and  HCD = tb1.保険者番号)  = 1)) " & _
        "  and  " & _
        " (select Y01 from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and " & _
        " TCD = tb1.都道府県番号 " & _
        " and  HCD = tb1.保険者番号)  = 1"

        Sql_Select_Set = Sql_Select_Set & " ORDER BY " & " tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC;"

    End Function

    ''' <summary>
    ''' JavaScriptStringEncode escapes quotes and line breaks so the messages stay inside the alert
    ''' string. The VB text \n reaches the script as an escape that splits the alert into two lines.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim wMsg As String = "<script language=javascript>"
        wMsg = wMsg & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        wMsg = wMsg & "<" & "/script>"
        Response.Write(wMsg)
    End Sub

End Class
