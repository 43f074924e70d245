' Shows a selection-log report as a PDF when the page loads. Page_Load copies the request
' parameters from session into the page fields, and Sql_Select_Set then builds its query from
' those fields, so they must be filled first. The query result is bound to an RDLC local report,
' rendered to PDF and written straight to the response. On error, LogWrite records the client, the
' user and the exception, and a script alerts the user and closes the window.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.Reporting.WebForms

Public Class 事LOG印刷
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' These fields are filled fresh on every request from the session structure in Page_Load; no
    ''' value carries over between requests.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer         '//道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer           '//保険者番号
    Dim gﾈﾝｹﾞﾂ As Date                '//年月
    Dim gﾈﾝﾄﾞ As Date              '//処理年度
    Dim gdiv As Integer                '//校正前後データ　0=校正前データ書込、1=校正後データ書込
    Dim gmenu As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String
    Dim gupdchk(8) As String

    Dim cm As New ClsCommon             '共通クラス
    Dim pm As New ClsCommon.Param_Struct     'パラメータ受渡し用構造体    

    '/*==========================================================================*/
    ' * 機能      : ページロード時の初期処理関数                            *
    ' *                                                                          *
    ' *--------------------------------------------------------------------------*/
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '//セッションの確認
        If Session("Param") Is Nothing Then
            'セッション情報が取得出来ない場合
            'タイムアウト画面へ遷移
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            '//セッション情報の取得
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' Response.Redirect without a second argument ends the request, so the copying below runs
        ' only when the session parameters exist.
        guserid = pm.guserid

        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ     '//道府県番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ        '//保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                  '//年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                    '//処理年度
        gdiv = pm.gdiv                      '//校正前後データ　0=校正前データ書込、1=校正後データ書込
        gmenu = pm.gmenu
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' Key of 17 characters, built from the year of 年度, yyyyMM of 年月, a 2-digit prefecture, a
        ' 3-digit insurer and a 2-digit gdiv; e.g. prefecture 5, insurer 12 and gdiv 1 contribute
        ' "05", "012" and "01".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical path of the application root, ending in a separator, so the .rdlc file name can
        ' be appended directly.
        Dim svPass As String = HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        ' Declared outside the Try so the Finally block can reach them whichever step fails.
        Dim db_handler As New OdbcDbIf         '//DB検索用
        Dim ds As New DataSet("DataSet1")
        Dim ReportDataSource1 As New ReportDataSource()

        Dim select1 As String
        select1 = Sql_Select_Set()

        Try
            db_handler.Connect("kokuho", "kokuho", "DB_PASSWORD", -1)

            ' The returned DataSet replaces the empty one created above; only its first table is
            ' bound to the report.
            ds = db_handler.ExecuteSql3(select1, -1)

            '//帳票用クエリー実行
            ReportViewer1.Reset()
            ' Reset on the line above discards any earlier report definition and data sources
            ' before this path and data source are set.
            ReportViewer1.LocalReport.ReportPath = svPass & "事LOG印刷.rdlc"


            ' ReportViewer matches data sources by name, so this must equal the dataset name
            ' declared inside the .rdlc.
            ReportDataSource1.Name = "DataSet1"
            ReportDataSource1.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
            'PDF変換          
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render(
            "PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            ' Only the PDF bytes are sent; no page markup is written for a successful run.
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End stops the request by raising ThreadAbortException, which the first
            ' Catch receives.
            Response.End()

            Return

        Catch ex As Threading.ThreadAbortException
            ' Handled separately so that ending the response after a successful PDF is not logged
            ' or reported as an error.
            Return

        Catch ex As Exception
            LogWrite("事LOG印刷", Reflection.MethodBase.GetCurrentMethod().Name, ex)
            'Exception発生時は、メッセージボックスを出し、自身をCloseする
            Dim msg As New Text.StringBuilder
            msg.Append("function ExceptionClose() {")
            msg.Append(" alert('Page_Load \n印刷画面起動時にエラーが発生しました。');")
            msg.Append(" window.close();")
            msg.Append("}")
            ' The block defines the close function, and the startup script calls it once the page
            ' has loaded.
            ScriptManager.RegisterClientScriptBlock(Page, Me.GetType, "ExceptionClose", msg.ToString, True)
            ScriptManager.RegisterStartupScript(Page, Me.GetType, "ExceptionClose", "ExceptionClose();", True)

        Finally
            ' Runs after success, after the Response.End abort and after a logged error alike.
            db_handler.Disconnect()
            ds.Dispose()
            ReportDataSource1 = Nothing           
        End Try

    End Sub


    '/*==========================================================================*/
    ' * 機能      : SQL文作成                                                    *
    ' *                                                                          *
    ' *                                                                          *
    ' * 機能説明  : 事LOG表データを醸造するSQL作成                               *
    ' * 返り値    : String   select1 検索用SQL文                                *
    ' * 機能詳細  : なし                                                         *
    ' * 備考      : なし                                                         *
    ' *--------------------------------------------------------------------------*/
    Private Function Sql_Select_Set() As String
        Dim select1 As String = ""
        ' With -1, the cut-off date computed near the end is one year before today.
        Dim dayWari As Integer = -1     '//暦年割り当て


        select1 = "select "
        select1 += " tb1.NENDO as tb1_NENDO"
        select1 += ",tb1.TCD as tb1_TCD"
        select1 += ",tb1.HCD as tb1_HCD"

        select1 += ",tb1.処理日付 as tb1_処理日付"
        select1 += ",tb1.処理時刻 as tb1_処理時刻"
        select1 += ",tb1.区分 as tb1_区分"

        select1 += ",tb1.Y0J as tb1_Y0J"
        select1 += ",tb1.Y0L as tb1_Y0L"
        select1 += ",tb1.Y3001 as tb1_Y3001"
        select1 += ",tb1.Y3002 as tb1_Y3002"
        select1 += ",tb1.Y3003 as tb1_Y3003"
        select1 += ",tb1.Y3004 as tb1_Y3004"
        select1 += ",tb1.Y3005 as tb1_Y3005"
        select1 += ",tb1.Y3006 as tb1_Y3006"
        select1 += ",tb1.Y3007 as tb1_Y3007"
        select1 += ",tb1.Y3008 as tb1_Y3008"
        select1 += ",tb1.Y3009 as tb1_Y3009"
        select1 += ",tb1.Y3010 as tb1_Y3010"

        select1 += ",tb1.Y0K01 as tb1_Y0K01"
        select1 += ",tb1.Y3013 as tb1_Y3013"
        select1 += ",tb1.Y3014 as tb1_Y3014"
        select1 += ",tb1.Y3015 as tb1_Y3015"
        select1 += ",tb1.Y3016 as tb1_Y3016"
        select1 += ",tb1.Y3017 as tb1_Y3017"
        select1 += ",tb1.Y3018 as tb1_Y3018"
        select1 += ",tb1.Y3019 as tb1_Y3019"
        select1 += ",tb1.Y3020 as tb1_Y3020"
        select1 += ",tb1.Y3021 as tb1_Y3021"
        select1 += ",tb1.Y3022 as tb1_Y3022"
        select1 += ",tb1.Y3011 as tb1_Y3011"
        select1 += ",tb1.Y3012 as tb1_Y3012"
        select1 += ",tb1.Y3023 as tb1_Y3023"
        select1 += ",tb1.Y3024 as tb1_Y3024"

        select1 += ",tb1.Y0K02 as tb1_Y0K02"
        select1 += ",tb1.Y0K03 as tb1_Y0K03"
        select1 += ",tb1.Y0K04 as tb1_Y0K04"
        select1 += ",tb1.Y0K05 as tb1_Y0K05"
        select1 += ",tb1.Y0K06 as tb1_Y0K06"
        select1 += ",tb1.Y0K07 as tb1_Y0K07"
        select1 += ",tb1.Y0K08 as tb1_Y0K08"
        select1 += ",tb1.Y0K09 as tb1_Y0K09"
        select1 += ",tb1.Y0K10 as tb1_Y0K10"

        select1 += ", hm1.TNM as hm1_TNM"
        select1 += ", hm1.HNM as hm1_HNM"

        select1 += ", tm1.TNM as tm1_TNM"

        ' Prefers oldhcd when it is positive, otherwise hcd; to_char with FM000 gives three
        ' zero-padded digits without a leading blank, e.g. 7 becomes "007".
        select1 += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        select1 += ", gm1.GENGO as gm1_GENGO"
        select1 += ", gm1.SDATE as gm1_SDATE"

        select1 += ", gm2.GENGO as gm2_GENGO"
        select1 += ", gm2.SDATE as gm2_SDATE"

        select1 += ", gm3.GENGO as gm3_GENGO"
        select1 += ", gm3.SDATE as gm3_SDATE"

        '(if文　* iifは条件で値が変わるタイプの書き方）
        Dim stuki = CDate(IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999), DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ)))
        ' stuki is three months before 年月 for insurer 0, 999 or 1 to 299, and two months before
        ' otherwise (And binds tighter than Or). For a 年月 in June, insurer 150 gives March and
        ' insurer 300 gives April. The value is embedded as constant text using the default date
        ' format.
        select1 += ",'" & stuki & "' as stuki"

        ' Left joins keep every log row even when a master or era row is missing; the joined
        ' columns are then null.
        select1 += " from 事選択表ログ as tb1"
        select1 += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        select1 += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"

        '適用年度（年度名） 1/5の時は翌年の年度名を取得する。
        If gﾈﾝﾄﾞ = "2019/01/01" Then

            ' For a 年度 equal to January 1st of that year, the era is looked up five months later,
            ' in June, instead of at the 年度 date itself.
            select1 += " left join GENGO as gm1 on gm1.SDATE <= '" _
                & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") _
                & "' AND gm1.EDATE >= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"

        Else

            ' Each GENGO join selects the era rows whose SDATE to EDATE span contains the date,
            ' compared as yyyyMMdd text.
            select1 += " left join GENGO as gm1 on gm1.SDATE <= '" _
                & gﾈﾝﾄﾞ.ToString("yyyyMMdd") _
                & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"

        End If

        '処理月
        select1 += " left join GENGO as gm2 on gm2.SDATE <= '" _
            & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") _
            & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"

        '被保証者生年月日用
        select1 += " left join GENGO as gm3 on gm3.SDATE <= '" _
            & stuki.ToString("yyyyMMdd") _
            & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"

        Dim dtToday As DateTime = Date.Now

        ' Today minus one year; the string round trip drops the time of day, so the cut-off is a
        ' whole date.
        Dim dtShoriDate1 As Date = DateAdd(DateInterval.Year, dayWari, dtToday).ToString("yyyy/MM/dd")

        ' NENDO is compared with 年度 converted to text by default date formatting, while TCD and
        ' HCD are inserted as bare numbers.
        select1 += " where tb1.NENDO = '" & gﾈﾝﾄﾞ & "' and tb1.TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " and tb1.HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' Keeps only log entries processed within the last year, counted from today.
        select1 += " and 処理日付 >= '" & dtShoriDate1 & "'"

        ' Sorting by key and then date and time lists each insurer's entries in the order they
        ' were processed.
        select1 += " ORDER BY "
        select1 += " tb1.NENDO ASC"
        select1 += ",tb1.TCD ASC"
        select1 += ",tb1.HCD ASC"
        select1 += ",tb1.処理日付 ASC"
        select1 += ",tb1.処理時刻 ASC"

        select1 += ";"

        Return select1

    End Function

    '//メッセージボックス処理
    Private Sub JMsgBox(ByVal pMsg1 As String,
                        ByVal pMsg2 As String)
        ' The \n in the script literal becomes a line break in the browser alert between the two
        ' messages.
        Dim msg As String
        msg = "<script language=javascript>"
        msg = msg & "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        msg = msg & "<" & "/script>"

        Response.Write(msg)
    End Sub

    ''' <summary>
    ''' Writes one log line with the client address, browser name and version, user, location and
    ''' exception details.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String,
                             ByVal FunctionName As String,
                             ByVal ex As Exception)

        Dim IpAddress As String = HttpContext.Current.Request.UserHostAddress
        Dim Browser As String = Request.Browser.Browser & Request.Browser.Version
        'ログインユーザー情報
        Dim userid As String = guserid
        ' In VB an empty or Nothing guserid both equal "", so either case falls back to the
        ' session user id.
        If userid = "" AndAlso Session("USERID") IsNot Nothing Then
            userid = CType(Session("USERID"), String)
        End If
        Dim Message As String = "USERIP={0} BROWSER={1} USER={2} {3}_{4}  {5}: {6}"
        ' ClassName and FunctionName are joined by an underscore, e.g. 事LOG印刷_Page_Load, followed
        ' by the exception source and message.
        cm.LogWrite(String.Format(Message, IpAddress, Browser, userid, ClassName, FunctionName, ex.Source, ex.Message))

    End Sub

End Class
