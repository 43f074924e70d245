' Renders a report as a PDF straight into the HTTP response when the page loads. Page_Load reads
' the session's parameter structure into page fields, then asks Sql_Select_Set to build a query
' from those fields. The query result fills the report's data source, and the rendered bytes are
' written out before the response is ended. If anything other than the thread abort from ending
' the response fails, JMsgBox writes a script alert with the error text, and the database
' connection is closed in every case.
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Microsoft.Reporting.WebForms

Public Class 基022印
    Inherits System.Web.UI.Page

    '
    '   基本情報受付入力・リストの印刷選択
    '
    Private guserid As String                   'LoginID
    ''' <summary>
    ''' These fields are filled from the session's Param_Struct on each load, so they hold nothing
    ''' until Page_Load has run.
    ''' </summary>
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As DateTime
    Private gﾈﾝﾄﾞ As DateTime
    Private gdiv As Integer                     '1:国保、2:後期
    Private gmenu As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    ''' <summary>
    ''' Joins the year of gﾈﾝﾄﾞ, the year and month of gﾈﾝｹﾞﾂ, a two-digit prefecture number, a
    ''' three-digit insurer number and a two-digit division. Prefecture 5, insurer 12 and division 1
    ''' end the key in "05", "012", "01". The "d" formats only pad, so an insurer number of 1234
    ''' stays four digits.
    ''' </summary>
    Private gchkkey As String
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced with the session copy in Page_Load, so this default instance matters only if the
    ''' redirect does not stop the request.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Session情報が取得できない場合は、タイムアウトとする
        If Session("Param") Is Nothing Then
            ' Redirect ends the request here by default, so the code below runs only with a
            ' session present.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        guserid = pm.guserid                    'LoginID
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv                          '1:国保、2:後期
        gmenu = pm.gmenu                        '請求明細書選択メニュー
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' Built from the session values just copied, so it must come after them.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        Dim strrpt As String
        ' Reports are looked up at the application root, so the rdlc file must sit there.
        strrpt = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")
        Dim obj As New OdbcDbIf
        Dim Ds As New DataSet("DataSet1")
        Dim RDS As New ReportDataSource

        Dim strsql As String

        strsql = Sql_Select_Set()

        Try

            ' Sql_Select_Set is called before the connection opens, because it only concatenates
            ' text from the page fields.
            obj.Connect("kokuho", "kokuho", "kokuho", -1)
            ' Only the first table of the returned DataSet is bound to the report below.
            Ds = obj.ExecuteSql3(strsql, -1)

            ' Reset clears any earlier report and data sources before the path and source are set.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = strrpt + "基022印.rdlc"

            ' This name must match the dataset name inside the rdlc file, or the report finds no
            ' data.
            RDS.Name = "DataSet1"
            RDS.Value = Ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(RDS)

            Dim mimeType As String = Nothing
            Dim encoding As String = Nothing
            Dim fileNameExtension As String = Nothing
            Dim streamIds As String() = Nothing
            Dim warnings As Warning() = Nothing

            ' Passing Nothing as device info uses the PDF renderer's defaults; the out parameters
            ' are filled but not read.
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, fileNameExtension, streamIds, warnings)

            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)

            ' End stops the request by raising ThreadAbortException, which the first Catch absorbs
            ' so it is not shown as an error; the Finally still disconnects.
            Response.End()

            '------------------------------------------------------------
            '変数破棄

            Ds.Dispose()
            RDS = Nothing
        Catch evThred As System.Threading.ThreadAbortException
            'スレッドの強制停止が発生しているとき
            'ログは出力しない

        Catch ex As Exception
            ' Any other failure is shown to the user as a browser alert instead of a PDF.
            JMsgBox("Page_Load", ex.Message)
        Finally
            '切断
            obj.Disconnect()
        End Try
    End Sub

    ' SQL select文 対象データレコード抽出
    Private Function Sql_Select_Set() As String
        ' The insurer number is copied locally so the range test for the cut-off month reads from
        ' one place.
        Dim wﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
        Dim retv As String
        retv = ""
        wﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        retv = "select "
        retv = retv & " tb1.年度 as tb1_年度"
        retv = retv & ",tb1.H056 as tb1_H056"
        retv = retv & ",tb1.H057 as tb1_H057"
        retv = retv & ",tb1.H058 as tb1_H058"
        retv = retv & ",tb1.H059 as tb1_H059"
        retv = retv & ",tb1.H022 as tb1_H022"
        retv = retv & ",tb1.H041 as tb1_H041"
        retv = retv & ",tb1.H011 as tb1_H011"
        retv = retv & ",tb1.H012 as tb1_H012"
        retv = retv & ",tb1.H013 as tb1_H013"
        retv = retv & ",tb1.H014 as tb1_H014"
        retv = retv & ",tb1.H015 as tb1_H015"
        retv = retv & ",tb1.H016 as tb1_H016"
        retv = retv & ",tb1.H017 as tb1_H017"
        retv = retv & ",tb1.H018 as tb1_H018"
        retv = retv & ",tb1.H019 as tb1_H019"
        retv = retv & ",tb1.H020 as tb1_H020"
        retv = retv & ",tb1.H071 as tb1_H071"
        retv = retv & ",tb1.H078 as tb1_H078"
        retv = retv & ",tb1.H079 as tb1_H079"
        retv = retv & ",tb1.H080 as tb1_H080"
        retv = retv & ",tb1.H081 as tb1_H081"
        retv = retv & ",tb1.H088 as tb1_H088"
        retv = retv & ",tb1.H089 as tb1_H089"
        retv = retv & ",tb1.H090 as tb1_H090"
        retv = retv & ",tb1.H091 as tb1_H091"
        retv = retv & ",tb1.H092 as tb1_H092"
        retv = retv & ",tb1.H093 as tb1_H093"
        retv = retv & ",tb1.H094 as tb1_H094"
        retv = retv & ",tb1.H095 as tb1_H095"
        retv = retv & ",tb1.H096 as tb1_H096"
        retv = retv & ",tb1.H097 as tb1_H097"
        retv = retv & ",tb1.H098 as tb1_H098"
        retv = retv & ",tb1.H099 as tb1_H099"
        retv = retv & ",tb1.H100 as tb1_H100"
        retv = retv & ",tb1.都道府県番号 as tb1_都道府県番号"
        retv = retv & ",tb1.保険者番号 as tb1_保険者番号"
        retv = retv & ",tb1.省令8条 as tb1_省令8条"
        retv = retv & ",tb1.H060 as tb1_H060"
        retv = retv & ",tb1.H014A as tb1_H014A"
        retv = retv & ",tb1.H013A as tb1_H013A"
        retv = retv & ",tb1.H015A as tb1_H015A"
        retv = retv & ",tb1.H016A as tb1_H016A"
        retv = retv & ",tb1.H081A as tb1_H081A"
        retv = retv & ",tb1.H088A as tb1_H088A"
        retv = retv & ",tb1.H089A as tb1_H089A"
        retv = retv & ",tb1.H090A as tb1_H090A"
        retv = retv & ",tb1.H092A as tb1_H092A"
        retv = retv & ",tb1.H095A as tb1_H095A"
        retv = retv & ",tb1.H098A as tb1_H098A"
        retv = retv & ",tb1.A111 as tb1_A111"
        retv = retv & ",tb1.A112 as tb1_A112"
        retv = retv & ",tb1.A113 as tb1_A113"
        retv = retv & ",tb1.A114 as tb1_A114"
        retv = retv & ",tb1.A115 as tb1_A115"
        retv = retv & ",tb1.A116 as tb1_A116"
        retv = retv & ",tb1.A117 as tb1_A117"
        retv = retv & ",tb1.A118 as tb1_A118"
        retv = retv & ",tb1.A119 as tb1_A119"
        retv = retv & ",tb1.A120 as tb1_A120"
        retv = retv & ",tb1.A112A as tb1_A112A"
        retv = retv & ",tb1.A115A as tb1_A115A"
        retv = retv & ",tb1.A118A as tb1_A118A"
        retv = retv & ",tb1.H023 as tb1_H023"
        retv = retv & ",tb1.H024 as tb1_H024"
        retv = retv & ",tb1.H025 as tb1_H025"
        retv = retv & ",tb1.H026 as tb1_H026"
        retv = retv & ",tb1.H027 as tb1_H027"
        retv = retv & ",tb1.H028 as tb1_H028"
        retv = retv & ",tb1.H029 as tb1_H029"
        retv = retv & ",tb1.H030 as tb1_H030"
        retv = retv & ",tb1.H024A as tb1_H024A"
        retv = retv & ",tb1.H023A as tb1_H023A"
        retv = retv & ",tb1.H025A as tb1_H025A"
        retv = retv & ",tb1.H026A as tb1_H026A"
        retv = retv & ",tb1.H092B as tb1_H092B"
        retv = retv & ",tb1.H013B as tb1_H013B"
        retv = retv & ",tb1.H014B as tb1_H014B"
        retv = retv & ",tb1.H015B as tb1_H015B"
        retv = retv & ",tb1.H016B as tb1_H016B"
        retv = retv & ",tb1.H023B as tb1_H023B"
        retv = retv & ",tb1.H024B as tb1_H024B"
        retv = retv & ",tb1.H025B as tb1_H025B"
        retv = retv & ",tb1.H026B as tb1_H026B"
        retv = retv & ",tb1.H081B as tb1_H081B"
        retv = retv & ",tb1.H088B as tb1_H088B"
        retv = retv & ",tb1.H089B as tb1_H089B"
        retv = retv & ",tb1.H090B as tb1_H090B"
        retv = retv & ",tb1.H095B as tb1_H095B"
        retv = retv & ",tb1.H098B as tb1_H098B"
        retv = retv & ",tb1.A112B as tb1_A112B"
        retv = retv & ",tb1.A115B as tb1_A115B"
        retv = retv & ",tb1.A118B as tb1_A118B"
        retv = retv & ", hm1.TNM as hm1_TNM"
        retv = retv & ", hm1.HNM as hm1_HNM"
        retv = retv & ", tm1.TNM as tm1_TNM"
        ' Uses the old insurer code when it is positive, otherwise the current one, zero-padded to
        ' three digits: oldhcd 0 and hcd 7 give "007".
        retv = retv & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        retv = retv & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Only the time part of the check time is formatted, as HH24:MI:SS.
        retv = retv & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        retv = retv & ", gm1.GENGO as gm1_GENGO"
        retv = retv & ", gm1.SDATE as gm1_SDATE"
        retv = retv & ", gm2.GENGO as gm2_GENGO"
        retv = retv & ", gm2.SDATE as gm2_SDATE"
        retv = retv & ", gm3.GENGO as gm3_GENGO"
        retv = retv & ", gm3.SDATE as gm3_SDATE"

        '国保の特定健診・保健指導年齢基準は、「健診年度内に40～75歳である人」。これが4月生まれの人が誕生日を迎えると76歳になる。その上で、既存システムでは翌月から資格消失
        '　とする。このため、国保の場合のみ、4月生まれの人に対しては年齢が76歳になる翌月の月初を出力する。
        Dim w4gatu As DateTime = DateAdd("m", -3, gﾈﾝｹﾞﾂ)
        Dim w1gatu As DateTime = DateAdd("m", -2, gﾈﾝｹﾞﾂ)
        ' Insurer numbers 1 to 299, 0 or 999 step back three months from gﾈﾝｹﾞﾂ, and all others
        ' step back two. When gﾈﾝｹﾞﾂ is in month 7, insurer 150 gets month 4 and insurer 300 gets
        ' month 5.
        Dim wwk1gatu As DateTime = CDate(IIf((wﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And wﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or wﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or wﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, w4gatu, w1gatu))
        ' The date goes into the select list as a quoted literal in its default string form, while
        ' the gm3 join below uses the same date as yyyyMMdd.
        retv = retv & ",'" & wwk1gatu & "' as stuki"

        retv = retv & " from 様式22H as tb1"
        retv = retv & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        retv = retv & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping by every selected column leaves one row per distinct combination, and only DIV
        ' 'K' rows are joined; being a left join, it leaves rows without a match with null check
        ' fields.
        retv = retv & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Each GENGO join picks the rows whose SDATE to EDATE range covers the given date,
        ' compared as yyyyMMdd text. If no row covers it, the fields are null, and if several do,
        ' each tb1 row repeats once per match.
        retv = retv & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        retv = retv & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        retv = retv & " left join GENGO as gm3 on gm3.SDATE <= '" & wwk1gatu.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wwk1gatu.ToString("yyyyMMdd") & "'"

        ' With gikbn1 = 0 only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is taken, and with 1 every insurer in the
        ' prefecture whose master SEL is 1. Any other value matches nothing. In every case, the
        ' insurer must also have Y022 = 1 in the selection table for that year, and a missing row
        ' there excludes it.
        retv = retv & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                    & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                    & "  and  " _
                    & " (" _
                    & "( " & gikbn1.ToString & " = 0" _
                    & "  and " _
                    & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString _
                    & ")" _
                    & "  or  " _
                    & "( " & gikbn1.ToString & " = 1" _
                    & "  and   " _
                    & "(select SEL from 保険者マスタ where " _
                    & " TCD = tb1.都道府県番号 " _
                    & " and " _
                    & " HCD = tb1.保険者番号) " _
                    & " = 1" _
                    & "))" _
                    & " and  " _
                    & " (select Y022 from 基様式選択表 where " _
                    & " NENDO =  '" & gﾈﾝﾄﾞ & "'" _
                    & " and " _
                    & " TCD = tb1.都道府県番号 " _
                    & " and " _
                    & " HCD = tb1.保険者番号) " _
                    & " = 1"
        ' The sort gives the report a stable order by year, prefecture and insurer.
        retv = retv + " ORDER BY " _
           & " tb1.年度 ASC" _
           & ",tb1.都道府県番号 ASC" _
           & ",tb1.保険者番号 ASC"

        retv = retv & ";"

        Return retv
    End Function

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim MsgStr As String

        MsgStr = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and line breaks so each message stays inside the
        ' alert's string literal. The "\n" between them reaches the browser as an escape and shows
        ' the two messages on separate lines.
        MsgStr = MsgStr & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        MsgStr = MsgStr & "</script>"
        ' The script is written into the response stream at whatever point the error happened,
        ' ahead of any later page output.
        Response.Write(MsgStr)

    End Sub

End Class
