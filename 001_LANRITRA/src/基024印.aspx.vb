' Renders a PDF report of one year's 様式24H0 rows for the prefecture and insurer held in the
' session, joined to insurer, prefecture, status and era master data. Page_Load copies the session
' parameter struct into page fields, then Sql_Select_Set builds the query text from those fields,
' so the fields must be filled before the query is built. The first result table is bound to an
' RDLC local report, rendered to PDF bytes and written straight to the response. Any failure other
' than the thread abort raised by ending the response is shown in the browser as a script alert
' through JMsgBox.
Imports Microsoft.Reporting.WebForms

Imports System.Web
Public Class 基024印
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Page-level copies of the session parameters, refilled on every load; Sql_Select_Set reads
    ''' them rather than the struct.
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
    Dim gupdchk(8) As String

    Dim cm As New ClsCommon
    ''' <summary>
    ''' Holds the session parameter struct; it stays Nothing until Page_Load reads it from
    ''' Session("Param").
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = Nothing

    ''' <summary>
    ''' Handles the whole request: it checks the session, builds the query, runs it, renders the
    ''' report and ends the response, so the page sends PDF bytes instead of HTML markup.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        '認証チェック
        If Session("Param") Is Nothing Then
            ' Response.Redirect with only a URL ends the response, so the field copies below run
            ' only when the session struct is present.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            '共通パラメータ取得
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' Each value is copied once per request; later steps use only these fields.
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

        ' Key built from fixed-width parts; for example a year in 2023, month 2023-05, prefecture
        ' 13, insurer 5 and div 1 give "2023" & "202305" & "13" & "005" & "01" =
        ' "20232023051300501".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical folder of the application root with a trailing slash; the RDLC file is expected
        ' there.
        Dim RPTPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        'ODBC
        Dim dbif As New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim rds As New ReportDataSource
        Dim stsql As String

        ' The query text is built before the Try, from the fields set above.
        stsql = Sql_Select_Set()

        Try
            dbif.Connect("kokuho", "kokuho", "<password>", -1)
            ' The returned DataSet replaces the empty one created above; only its first table is
            ' used.
            ds = dbif.ExecuteSql3(stsql, -1)

            ' Reset clears any earlier report definition and data sources before the path and new
            ' data are set.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = RPTPath + "基024印.rdlc"

            ' This name has to match the dataset name declared in the RDLC file, or the report
            ' cannot find its data.
            rds.Name = "DataSet1"
            rds.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rds)

            '' バイナリ出力
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render(
            "PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            ' The PDF bytes go out as the whole response body.
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End stops the request by raising ThreadAbortException, which the first
            ' Catch absorbs so it is not reported as an error.
            Response.End()

            ds.Dispose()
            rds = Nothing
        Catch ex As System.Threading.ThreadAbortException
        Catch ex As Exception
            ' Any other exception, including connection and SQL errors, is shown as an alert with
            ' the method name and message.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs on success, on the abort from Response.End and on errors, so the connection is
            ' always closed.
            dbif.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Builds one SELECT statement as text: every column is aliased with its table alias as a
    ''' prefix, for example tb1.H056 becomes tb1_H056, and all filter values come from the page
    ''' fields filled in Page_Load.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim stsql As String

        stsql = ""

        ' Columns from 様式24H0 (alias tb1); the whole statement returns one row per matching 様式24H0
        ' row, multiplied only if a joined table has several matching rows.
        stsql = "select "
        stsql = stsql & " tb1.年度 as tb1_年度"
        stsql = stsql & ",tb1.H056 as tb1_H056"
        stsql = stsql & ",tb1.H057 as tb1_H057"
        stsql = stsql & ",tb1.H058 as tb1_H058"
        stsql = stsql & ",tb1.H059 as tb1_H059"
        stsql = stsql & ",tb1.H022 as tb1_H022"
        stsql = stsql & ",tb1.H041 as tb1_H041"
        stsql = stsql & ",tb1.H011 as tb1_H011"
        stsql = stsql & ",tb1.H012 as tb1_H012"
        stsql = stsql & ",tb1.H013 as tb1_H013"
        stsql = stsql & ",tb1.H014 as tb1_H014"
        stsql = stsql & ",tb1.H015 as tb1_H015"
        stsql = stsql & ",tb1.H016 as tb1_H016"
        stsql = stsql & ",tb1.H017 as tb1_H017"
        stsql = stsql & ",tb1.H018 as tb1_H018"
        stsql = stsql & ",tb1.H019 as tb1_H019"
        stsql = stsql & ",tb1.H020 as tb1_H020"
        stsql = stsql & ",tb1.H071 as tb1_H071"
        stsql = stsql & ",tb1.H078 as tb1_H078"
        stsql = stsql & ",tb1.H079 as tb1_H079"
        stsql = stsql & ",tb1.H080 as tb1_H080"
        stsql = stsql & ",tb1.H081 as tb1_H081"
        stsql = stsql & ",tb1.H088 as tb1_H088"
        stsql = stsql & ",tb1.H089 as tb1_H089"
        stsql = stsql & ",tb1.H090 as tb1_H090"
        stsql = stsql & ",tb1.H091 as tb1_H091"
        stsql = stsql & ",tb1.H092 as tb1_H092"
        stsql = stsql & ",tb1.H093 as tb1_H093"
        stsql = stsql & ",tb1.H094 as tb1_H094"
        stsql = stsql & ",tb1.H095 as tb1_H095"
        stsql = stsql & ",tb1.H096 as tb1_H096"
        stsql = stsql & ",tb1.H097 as tb1_H097"
        stsql = stsql & ",tb1.H098 as tb1_H098"
        stsql = stsql & ",tb1.H099 as tb1_H099"
        stsql = stsql & ",tb1.H100 as tb1_H100"

        stsql = stsql & ",tb1.都道府県番号 as tb1_都道府県番号"
        stsql = stsql & ",tb1.保険者番号 as tb1_保険者番号"
        stsql = stsql & ",tb1.省令8条 as tb1_省令8条"

        stsql = stsql & ",tb1.H060 as tb1_H060"
        ' Suffixed columns such as H014A and H014B are selected as separate fields next to their
        ' unsuffixed counterparts.
        stsql = stsql & ",tb1.H014A as tb1_H014A"
        stsql = stsql & ",tb1.H013A as tb1_H013A"
        stsql = stsql & ",tb1.H015A as tb1_H015A"
        stsql = stsql & ",tb1.H016A as tb1_H016A"
        stsql = stsql & ",tb1.H081A as tb1_H081A"
        stsql = stsql & ",tb1.H088A as tb1_H088A"
        stsql = stsql & ",tb1.H089A as tb1_H089A"
        stsql = stsql & ",tb1.H090A as tb1_H090A"
        stsql = stsql & ",tb1.H092A as tb1_H092A"
        stsql = stsql & ",tb1.H095A as tb1_H095A"
        stsql = stsql & ",tb1.H098A as tb1_H098A"

        ''↓↓2023/06/26-----------
        stsql = stsql & ",tb1.A111 as tb1_A111"
        stsql = stsql & ",tb1.A112 as tb1_A112"
        stsql = stsql & ",tb1.A113 as tb1_A113"
        stsql = stsql & ",tb1.A114 as tb1_A114"
        stsql = stsql & ",tb1.A115 as tb1_A115"
        stsql = stsql & ",tb1.A116 as tb1_A116"
        stsql = stsql & ",tb1.A117 as tb1_A117"
        stsql = stsql & ",tb1.A118 as tb1_A118"
        stsql = stsql & ",tb1.A119 as tb1_A119"
        stsql = stsql & ",tb1.A120 as tb1_A120"
        stsql = stsql & ",tb1.A112A as tb1_A112A"
        stsql = stsql & ",tb1.A115A as tb1_A115A"
        stsql = stsql & ",tb1.A118A as tb1_A118A"
        ''↑↑2023/06/26-----------

        '************************************************************************************************
        '   table : 様式24H0
        '************************************************************************************************

        stsql = stsql & ",tb1.H023 as tb1_H023"
        stsql = stsql & ",tb1.H024 as tb1_H024"
        stsql = stsql & ",tb1.H025 as tb1_H025"
        stsql = stsql & ",tb1.H026 as tb1_H026"
        stsql = stsql & ",tb1.H027 as tb1_H027"
        stsql = stsql & ",tb1.H028 as tb1_H028"
        stsql = stsql & ",tb1.H029 as tb1_H029"
        stsql = stsql & ",tb1.H030 as tb1_H030"
        stsql = stsql & ",tb1.H024A as tb1_H024A"
        stsql = stsql & ",tb1.H023A as tb1_H023A"
        stsql = stsql & ",tb1.H025A as tb1_H025A"
        stsql = stsql & ",tb1.H026A as tb1_H026A"

        ''↓↓2023/06/20-----------
        stsql = stsql & ",tb1.H092B as tb1_H092B"
        stsql = stsql & ",tb1.H013B as tb1_H013B"
        stsql = stsql & ",tb1.H014B as tb1_H014B"
        stsql = stsql & ",tb1.H015B as tb1_H015B"
        stsql = stsql & ",tb1.H016B as tb1_H016B"
        stsql = stsql & ",tb1.H023B as tb1_H023B"
        stsql = stsql & ",tb1.H024B as tb1_H024B"
        stsql = stsql & ",tb1.H025B as tb1_H025B"
        stsql = stsql & ",tb1.H026B as tb1_H026B"
        stsql = stsql & ",tb1.H081B as tb1_H081B"
        stsql = stsql & ",tb1.H088B as tb1_H088B"
        stsql = stsql & ",tb1.H089B as tb1_H089B"
        stsql = stsql & ",tb1.H090B as tb1_H090B"
        stsql = stsql & ",tb1.H095B as tb1_H095B"
        stsql = stsql & ",tb1.H098B as tb1_H098B"
        stsql = stsql & ",tb1.A112B as tb1_A112B"
        stsql = stsql & ",tb1.A115B as tb1_A115B"
        stsql = stsql & ",tb1.A118B as tb1_A118B"
        stsql = stsql & ",tb1.H091A as tb1_H091A"
        stsql = stsql & ",tb1.H094A as tb1_H094A"
        stsql = stsql & ",tb1.H097A as tb1_H097A"
        stsql = stsql & ",tb1.A111A as tb1_A111A"
        stsql = stsql & ",tb1.A114A as tb1_A114A"
        stsql = stsql & ",tb1.A117A as tb1_A117A"
        stsql = stsql & ",tb1.H071A as tb1_H071A"
        stsql = stsql & ",tb1.H078A as tb1_H078A"
        stsql = stsql & ",tb1.H079A as tb1_H079A"
        stsql = stsql & ",tb1.H080A as tb1_H080A"
        ''↑↑2023/06/20-----------

        stsql = stsql & ",tb1.H037 as tb1_H037"
        stsql = stsql & ",tb1.H038 as tb1_H038"
        stsql = stsql & ",tb1.H039 as tb1_H039"
        stsql = stsql & ",tb1.H040 as tb1_H040"
        stsql = stsql & ",tb1.H047 as tb1_H047"
        stsql = stsql & ",tb1.H048 as tb1_H048"
        stsql = stsql & ",tb1.H049 as tb1_H049"
        stsql = stsql & ",tb1.H050 as tb1_H050"
        stsql = stsql & ",tb1.H056A as tb1_H056A"

        ''*******************************************************************************************
        '    table : 保険者マスタ
        ''*******************************************************************************************

        stsql = stsql & ", hm1.TNM as hm1_TNM"
        stsql = stsql & ", hm1.HNM as hm1_HNM"

        ''*******************************************************************************************
        '    table : 都道府県マスタ
        ''*******************************************************************************************

        stsql = stsql & ", tm1.TNM as tm1_TNM"
        ' Uses oldhcd when it is positive, otherwise hcd, as three zero-padded digits: oldhcd 0
        ' with hcd 7 gives "007", oldhcd 12 gives "012".
        stsql = stsql & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        ''*******************************************************************************************
        '    table : 状況マスタ
        ''*******************************************************************************************

        stsql = stsql & ", jm1.印刷Ｆ as jm1_印刷F"
        ' jm1 is a grouped subquery over every column it selects, so identical status rows
        ' collapse into one; differing rows for the same year, prefecture and insurer with DIV 'K'
        ' still each produce a row.
        stsql = stsql & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' The check time is formatted as 24-hour text, such as "14:05:09".
        stsql = stsql & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        ''*******************************************************************************************
        '    table : GENGOマスタ
        ''*******************************************************************************************

        stsql = stsql & ", gm1.GENGO as gm1_GENGO"
        ' Three era lookups: gm1 for the fiscal year date, gm2 for the month date and gm3 for the
        ' derived start month gﾈﾝｹﾞﾂ2.
        stsql = stsql & ", gm1.SDATE as gm1_SDATE"
        stsql = stsql & ", gm2.GENGO as gm2_GENGO"
        stsql = stsql & ", gm2.SDATE as gm2_SDATE"
        stsql = stsql & ", gm3.GENGO as gm3_GENGO"
        stsql = stsql & ", gm3.SDATE as gm3_SDATE"

        Dim gﾈﾝｹﾞﾂ2 As Date
        ' And binds tighter than Or, so the test is (1 to 299) or 0 or 999; those insurers go back
        ' three months, others two. With gﾈﾝｹﾞﾂ of 2023-06-01, insurer 150 gives 2023-03-01 and
        ' insurer 300 gives 2023-04-01. IIf evaluates both DateAdd calls and returns Object,
        ' converted back to Date.
        gﾈﾝｹﾞﾂ2 = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999,
                                                             DateAdd("m", -3, gﾈﾝｹﾞﾂ),
                                                             DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' The date is embedded as a string literal using the default Date-to-String conversion, so
        ' the stuki text follows the server's current culture format.
        stsql = stsql & ",'" & gﾈﾝｹﾞﾂ2 & "' as stuki"

        '************************************************************************************************
        '   table : 様式24H0
        '************************************************************************************************

        stsql = stsql & " from 様式24H0 as tb1"

        '************************************************************************************************
        '   table : 保険者マスタ
        '************************************************************************************************


        stsql = stsql & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"

        '************************************************************************************************
        '   table : 都道府県マスタ
        '************************************************************************************************

        stsql = stsql & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        '************************************************************************************************
        '   table : 状況ファイル
        '************************************************************************************************

        stsql = stsql & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   table : GENGOマスタ
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        stsql = stsql & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        ' Each era row is found by checking that its SDATE to EDATE range contains the date,
        ' compared as yyyyMMdd text; with a left join, a date outside every range leaves that
        ' era's columns null.
        stsql = stsql & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        stsql = stsql & " left join GENGO as gm3 on gm3.SDATE <= '" & gﾈﾝｹﾞﾂ2.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & gﾈﾝｹﾞﾂ2.ToString("yyyyMMdd") & "'"

        '************************************************************************************************
        '   where句
        '************************************************************************************************

        stsql = stsql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "   and " & _
                            "  ((" & " " & gikbn1.ToString() & " = 0   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")  " & _
                            "or  (" & " " & gikbn1.ToString() & " = 1   and  " & "  (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1))   and  " & "  " & _
                              "(select Y024 from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1"


        ' The filter just built keeps rows of the given year and prefecture; when gikbn1 is 0 only
        ' the session insurer is kept, when it is 1 every insurer whose master row has SEL = 1 is
        ' kept, and in both cases 基様式選択表 must have Y024 = 1 for that year and insurer. Rows come
        ' out in insurer-number order.
        stsql = stsql & " ORDER BY tb1.保険者番号 "

        stsql = stsql & ";"

        ' Returns the full statement text, ending with a semicolon, ready for ExecuteSql3.
        Return stsql
    End Function

    '************************************************************
    '   ＭＳｇＢｏｘ表示
    '   引数    : ｐＭｓｇ１　：　処理名
    '           : ｐＭｓｇ２　：　エラーメッセージ
    '************************************************************
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        ' Both messages are JavaScript-encoded, so quotes or line breaks in an exception message
        ' cannot break the alert string; the "\n" shows them on two lines.
        Dim stb As String = "<script language=javascript>"
        stb = stb & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        stb = stb & "<" & "/script>"
        ' Written into the response at the point of the call; coming from Page_Load, the script
        ' appears ahead of the page's own markup.
        Response.Write(stb)

    End Sub

End Class
