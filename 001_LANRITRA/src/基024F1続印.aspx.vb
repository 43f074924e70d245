' Renders a PDF report for the fiscal year, prefecture and insurer chosen in the session and
' streams it straight back as the response. Page_Load copies the session "Param" structure into
' page fields first, because Sql_Select_Set builds its query text from those fields and not from
' the structure. The query result goes through OdbcDbIf, its first table is bound to the local
' .rdlc report as data source "DataSet1", and the report is rendered to PDF in memory and written
' out. Response.End ends the request with a thread abort, which is caught and ignored. Any other
' error shows as a browser alert through JMsgBox, and the connection is closed in Finally on every
' path.
Option Strict On

Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports Microsoft.Reporting.WebForms

Public Class 基024F1続印
    Inherits System.Web.UI.Page

    Dim guserid As String                               'ユーザＩＤ
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                     '都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                         '保険者番号
    Dim gﾈﾝｹﾞﾂ As Date                                  '年月
    Dim gﾈﾝﾄﾞ As Date                                   '年度
    Dim gdiv As Integer                                 'データの種類
    Dim gmenu As String                                 'メニュー表示
    Dim gikbn1 As Integer                               '移動区分1
    Dim gikbn2 As Integer                               '移動区分2
    Dim gikbn3 As Integer                               '移動区分3
    Dim gskbn1 As String                                '送信区分1
    Dim gskbn2 As String                                '送信区分2
    Dim gskbn3 As String                                '送信区分3
    Dim gchkkey As String                               'チェックキー

    Dim gupdchk(8) As String                            'チェック状況更新用

    Dim cm As New ClsCommon
    ''' <summary>
    ''' Overwritten in Page_Load by the structure held in Session("Param"), so its initial value is
    ''' never what the page reads.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'セッション情報の存在チェック
        If Session("Param") Is Nothing Then
            ' Redirect with one argument also ends the response, so the rest of Page_Load does not
            ' run once the session has expired.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' The cast throws InvalidCastException if the session slot holds any other type; this
            ' happens outside the Try, so no alert is shown.
            Me.pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        'セッション情報（パラメータ）
        guserid = pm.guserid
        ' These copies must be made before Sql_Select_Set is called, because every value it puts
        ' into the SQL text comes from these page fields.
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ       '都道府県番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ               '保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                             '年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                               '年度
        gdiv = pm.gdiv                                  'データの種類
        ''↓メニューに戻るとき用
        gmenu = pm.gmenu                                'メニュー表示
        gikbn1 = pm.gikbn1                              '移動区分1
        gikbn2 = pm.gikbn2                              '移動区分2
        gikbn3 = pm.gikbn3                              '移動区分3
        gskbn1 = pm.gskbn1                              '送信区分1
        gskbn2 = pm.gskbn2                              '送信区分2
        gskbn3 = pm.gskbn3                              '送信区分3
        ''↑
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        'レポートサービスの出力先
        Dim sRpPath As String
        ' Maps the application root, with its trailing slash, to a physical folder; the .rdlc file
        ' is looked up directly in that folder.
        sRpPath = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim odb As New OdbcDbIf
        Dim ds As New System.Data.DataSet("DataSet1")
        Dim rds As New ReportDataSource
        Dim sSql As String

        ' Built before the Try, so the query text is fixed before any connection is opened.
        sSql = Sql_Select_Set()

        Try
            'PostgreSQL用
            odb.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD")
            ' Only the first table of the returned set is used, so the query must yield at least
            ' one result table.
            ds = odb.ExecuteSql3(sSql)

            ' Reset clears any report definition and data sources left from an earlier load, so
            ' the Add below leaves this page's single source.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = sRpPath + "基024F1続印.rdlc"

            ' The name must match the dataset name declared inside the .rdlc, or the report cannot
            ' find its data at render time.
            rds.Name = "DataSet1"
            rds.Value = ds.Tables(0)

            ReportViewer1.LocalReport.DataSources.Add(rds)

            Dim deviceinfo As String = "<DeviceInfo>" + "</DeviceInfo>"
            Dim Mimetype As String
            Dim encoding As String
            Dim extension As String
            Dim streamids As String()
            Dim Warnings As Warning()

            Dim bytes As Byte()
            ' Render produces the complete PDF as one byte array in memory before anything is sent
            ' to the client.
            bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, Mimetype, encoding, extension, streamids, Warnings)

            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' End flushes the bytes and aborts the thread with ThreadAbortException, which the
            ' first Catch absorbs; Finally still runs afterwards.
            Response.End()

            ds.Dispose()

            rds = Nothing

        Catch ex As Threading.ThreadAbortException
            '「スレッドが中止されました」という内部例外が上記のResponse.Endメソッドで発生する
            '仕様なので無視する。
        Catch ex As Exception
            ' Connection, query and render failures all end up here; the method name and the
            ' exception text become the two alert lines.
            JMsgBox("Page_Load", ex.Message)
            Exit Sub
        Finally
            ' Runs after success, after the abort from Response.End, and after a caught error
            ' alike.
            odb.Disconnect()
        End Try

    End Sub

    '-----------------------------------------------------------
    '  ＳＱＬ文設定
    '-----------------------------------------------------------
    Private Function Sql_Select_Set() As String
        ' Builds one SELECT that joins the three form tables for the same year, prefecture and
        ' insurer, and adds master lookups for names, era and check status. It returns one row per
        ' matching insurer, ordered by insurer number. Every column is aliased as table alias plus
        ' underscore plus column, and the report fields bind to those names, so changing an alias
        ' breaks the .rdlc bindings.
        Dim sSql As String
        Dim s_date As Date
        ' SQL文
        sSql = ""

        sSql = "select "
        sSql += " tb1.年度 as tb1_年度"
        sSql += ",tb1.都道府県番号 as tb1_都道府県番号"
        sSql += ",tb1.保険者番号 as tb1_保険者番号"
        sSql += ",tb1.省令8条 as tb1_省令8条"

        sSql += ",tb1.H011I as tb1_H011I"
        sSql += ",tb1.H012I as tb1_H012I"
        sSql += ",tb1.H013I as tb1_H013I"
        sSql += ",tb1.H014I as tb1_H014I"
        sSql += ",tb1.H015I as tb1_H015I"
        sSql += ",tb1.H016I as tb1_H016I"
        sSql += ",tb1.H017I as tb1_H017I"
        sSql += ",tb1.H018I as tb1_H018I"
        sSql += ",tb1.H019I as tb1_H019I"
        sSql += ",tb1.H020I as tb1_H020I"
        sSql += ",tb1.H022I as tb1_H022I"

        sSql += ",tb1.H02201 as tb1_H02201"
        sSql += ",tb1.H02202 as tb1_H02202"
        sSql += ",tb1.H02203 as tb1_H02203"
        sSql += ",tb1.H02204 as tb1_H02204"

        sSql += ",tb1.H04101 as tb1_H04101" '△
        sSql += ",tb1.H04102 as tb1_H04102" '△
        sSql += ",tb1.H04103 as tb1_H04103" '△
        sSql += ",tb1.H04104 as tb1_H04104" '△

        sSql += ",tb1.H01101 as tb1_H01101"
        sSql += ",tb1.H01102 as tb1_H01102"
        sSql += ",tb1.H01103 as tb1_H01103"
        sSql += ",tb1.H01104 as tb1_H01104"

        sSql += ",tb1.H01201 as tb1_H01201"
        sSql += ",tb1.H01202 as tb1_H01202"
        sSql += ",tb1.H01203 as tb1_H01203"
        sSql += ",tb1.H01204 as tb1_H01204"

        sSql += ",tb1.H01301 as tb1_H01301"
        sSql += ",tb1.H01302 as tb1_H01302"
        sSql += ",tb1.H01303 as tb1_H01303"
        sSql += ",tb1.H01304 as tb1_H01304"

        sSql += ",tb1.H01401 as tb1_H01401"
        sSql += ",tb1.H01402 as tb1_H01402"
        sSql += ",tb1.H01403 as tb1_H01403"
        sSql += ",tb1.H01404 as tb1_H01404"

        sSql += ",tb1.H01501 as tb1_H01501"
        sSql += ",tb1.H01502 as tb1_H01502"
        sSql += ",tb1.H01503 as tb1_H01503"
        sSql += ",tb1.H01504 as tb1_H01504"

        sSql += ",tb1.H01601 as tb1_H01601"
        sSql += ",tb1.H01602 as tb1_H01602"
        sSql += ",tb1.H01603 as tb1_H01603"
        sSql += ",tb1.H01604 as tb1_H01604"

        sSql += ",tb1.H01701 as tb1_H01701"
        sSql += ",tb1.H01702 as tb1_H01702"
        sSql += ",tb1.H01703 as tb1_H01703"
        sSql += ",tb1.H01704 as tb1_H01704"

        sSql += ",tb1.H01801 as tb1_H01801"
        sSql += ",tb1.H01802 as tb1_H01802"
        sSql += ",tb1.H01803 as tb1_H01803"
        sSql += ",tb1.H01804 as tb1_H01804"

        sSql += ",tb1.H01901 as tb1_H01901"
        sSql += ",tb1.H01902 as tb1_H01902"
        sSql += ",tb1.H01903 as tb1_H01903"
        sSql += ",tb1.H01904 as tb1_H01904"

        sSql += ",tb1.H02001 as tb1_H02001"
        sSql += ",tb1.H02002 as tb1_H02002"
        sSql += ",tb1.H02003 as tb1_H02003"
        sSql += ",tb1.H02004 as tb1_H02004"

        sSql += ",tb1.H01001 as tb1_H01001"
        sSql += ",tb1.H01002 as tb1_H01002"
        sSql += ",tb1.H01003 as tb1_H01003"
        sSql += ",tb1.H01004 as tb1_H01004"

        ' Columns from the second joined table keep the tb2_ prefix, so its fields cannot collide
        ' with same-named fields from tb1 or tb3.
        sSql += ",tb2.H024I as tb2_H024I"
        sSql += ",tb2.H023I as tb2_H023I"
        sSql += ",tb2.H025I as tb2_H025I"
        sSql += ",tb2.H026I as tb2_H026I"

        sSql += ",tb2.H053I as tb2_H053I"
        sSql += ",tb2.H063I as tb2_H063I"
        sSql += ",tb2.H064I as tb2_H064I"
        sSql += ",tb2.H054I as tb2_H054I"
        sSql += ",tb2.H055I as tb2_H055I"
        sSql += ",tb2.H065I as tb2_H065I"
        sSql += ",tb2.H066I as tb2_H066I"
        sSql += ",tb2.H056I as tb2_H056I"
        sSql += ",tb2.H057I as tb2_H057I"
        sSql += ",tb2.H058I as tb2_H058I"
        sSql += ",tb2.H059I as tb2_H059I"
        sSql += ",tb2.H060I as tb2_H060I"

        sSql += ",tb2.H02301 as tb2_H02301" '△
        sSql += ",tb2.H02302 as tb2_H02302" '△
        sSql += ",tb2.H02303 as tb2_H02303" '△
        sSql += ",tb2.H02304 as tb2_H02304" '△

        sSql += ",tb2.H02401 as tb2_H02401" '△
        sSql += ",tb2.H02402 as tb2_H02402" '△
        sSql += ",tb2.H02403 as tb2_H02403" '△
        sSql += ",tb2.H02404 as tb2_H02404" '△

        sSql += ",tb2.H02501 as tb2_H02501" '△
        sSql += ",tb2.H02502 as tb2_H02502" '△
        sSql += ",tb2.H02503 as tb2_H02503" '△
        sSql += ",tb2.H02504 as tb2_H02504" '△

        sSql += ",tb2.H02601 as tb2_H02601" '△
        sSql += ",tb2.H02602 as tb2_H02602" '△
        sSql += ",tb2.H02603 as tb2_H02603" '△
        sSql += ",tb2.H02604 as tb2_H02604" '△

        sSql += ",tb2.H05301 as tb2_H05301"
        sSql += ",tb2.H05302 as tb2_H05302"
        sSql += ",tb2.H05303 as tb2_H05303"
        sSql += ",tb2.H05304 as tb2_H05304"

        sSql += ",tb2.H06301 as tb2_H06301"
        sSql += ",tb2.H06302 as tb2_H06302"
        sSql += ",tb2.H06303 as tb2_H06303"
        sSql += ",tb2.H06304 as tb2_H06304"

        sSql += ",tb2.H05401 as tb2_H05401"
        sSql += ",tb2.H05402 as tb2_H05402"
        sSql += ",tb2.H05403 as tb2_H05403"
        sSql += ",tb2.H05404 as tb2_H05404"

        sSql += ",tb2.H06401 as tb2_H06401"
        sSql += ",tb2.H06402 as tb2_H06402"
        sSql += ",tb2.H06403 as tb2_H06403"
        sSql += ",tb2.H06404 as tb2_H06404"

        sSql += ",tb2.H05501 as tb2_H05501"
        sSql += ",tb2.H05502 as tb2_H05502"
        sSql += ",tb2.H05503 as tb2_H05503"
        sSql += ",tb2.H05504 as tb2_H05504"

        sSql += ",tb2.H06501 as tb2_H06501"
        sSql += ",tb2.H06502 as tb2_H06502"
        sSql += ",tb2.H06503 as tb2_H06503"
        sSql += ",tb2.H06504 as tb2_H06504"

        sSql += ",tb2.H05601 as tb2_H05601"
        sSql += ",tb2.H05602 as tb2_H05602"
        sSql += ",tb2.H05603 as tb2_H05603"
        sSql += ",tb2.H05604 as tb2_H05604"

        sSql += ",tb2.H06601 as tb2_H06601"
        sSql += ",tb2.H06602 as tb2_H06602"
        sSql += ",tb2.H06603 as tb2_H06603"
        sSql += ",tb2.H06604 as tb2_H06604"

        sSql += ",tb2.H05701 as tb2_H05701"
        sSql += ",tb2.H05702 as tb2_H05702"
        sSql += ",tb2.H05703 as tb2_H05703"
        sSql += ",tb2.H05704 as tb2_H05704"

        sSql += ",tb2.H05801 as tb2_H05801"
        sSql += ",tb2.H05802 as tb2_H05802"
        sSql += ",tb2.H05803 as tb2_H05803"
        sSql += ",tb2.H05804 as tb2_H05804"

        sSql += ",tb2.H05901 as tb2_H05901"
        sSql += ",tb2.H05902 as tb2_H05902"
        sSql += ",tb2.H05903 as tb2_H05903"
        sSql += ",tb2.H05904 as tb2_H05904"

        sSql += ",tb2.H06001 as tb2_H06001"
        sSql += ",tb2.H06002 as tb2_H06002"
        sSql += ",tb2.H06003 as tb2_H06003"
        sSql += ",tb2.H06004 as tb2_H06004"

        ' Columns from the third table follow the same tb3_ alias rule.
        sSql += ",tb3.H093I as tb3_H093I"
        sSql += ",tb3.H094I as tb3_H094I"
        sSql += ",tb3.H095I as tb3_H095I"
        sSql += ",tb3.H096I as tb3_H096I"

        sSql += ",tb3.H113I as tb3_H113I"
        sSql += ",tb3.H114I as tb3_H114I"
        sSql += ",tb3.H115I as tb3_H115I"
        sSql += ",tb3.H116I as tb3_H116I"

        sSql += ",tb3.H037I as tb3_H037I"
        sSql += ",tb3.H038I as tb3_H038I"
        sSql += ",tb3.H039I as tb3_H039I"
        sSql += ",tb3.H040I as tb3_H040I"

        sSql += ",tb3.H077I as tb3_H077I"
        sSql += ",tb3.H078I as tb3_H078I"
        sSql += ",tb3.H079I as tb3_H079I"
        sSql += ",tb3.H080I as tb3_H080I"

        sSql += ",tb3.H09301 as tb3_H09301"
        sSql += ",tb3.H09302 as tb3_H09302"
        sSql += ",tb3.H09303 as tb3_H09303"
        sSql += ",tb3.H09304 as tb3_H09304"

        sSql += ",tb3.H11301 as tb3_H11301"
        sSql += ",tb3.H11302 as tb3_H11302"
        sSql += ",tb3.H11303 as tb3_H11303"
        sSql += ",tb3.H11304 as tb3_H11304"

        sSql += ",tb3.H09401 as tb3_H09401"
        sSql += ",tb3.H09402 as tb3_H09402"
        sSql += ",tb3.H09403 as tb3_H09403"
        sSql += ",tb3.H09404 as tb3_H09404"

        sSql += ",tb3.H11401 as tb3_H11401"
        sSql += ",tb3.H11402 as tb3_H11402"
        sSql += ",tb3.H11403 as tb3_H11403"
        sSql += ",tb3.H11404 as tb3_H11404"

        sSql += ",tb3.H09501 as tb3_H09501"
        sSql += ",tb3.H09502 as tb3_H09502"
        sSql += ",tb3.H09503 as tb3_H09503"
        sSql += ",tb3.H09504 as tb3_H09504"

        sSql += ",tb3.H11501 as tb3_H11501"
        sSql += ",tb3.H11502 as tb3_H11502"
        sSql += ",tb3.H11503 as tb3_H11503"
        sSql += ",tb3.H11504 as tb3_H11504"

        sSql += ",tb3.H09601 as tb3_H09601"
        sSql += ",tb3.H09602 as tb3_H09602"
        sSql += ",tb3.H09603 as tb3_H09603"
        sSql += ",tb3.H09604 as tb3_H09604"

        sSql += ",tb3.H11601 as tb3_H11601"
        sSql += ",tb3.H11602 as tb3_H11602"
        sSql += ",tb3.H11603 as tb3_H11603"
        sSql += ",tb3.H11604 as tb3_H11604"

        sSql += ",tb3.H03701 as tb3_H03701"
        sSql += ",tb3.H03702 as tb3_H03702"
        sSql += ",tb3.H03703 as tb3_H03703"
        sSql += ",tb3.H03704 as tb3_H03704"

        sSql += ",tb3.H03801 as tb3_H03801"
        sSql += ",tb3.H03802 as tb3_H03802"
        sSql += ",tb3.H03803 as tb3_H03803"
        sSql += ",tb3.H03804 as tb3_H03804"

        sSql += ",tb3.H03901 as tb3_H03901"
        sSql += ",tb3.H03902 as tb3_H03902"
        sSql += ",tb3.H03903 as tb3_H03903"
        sSql += ",tb3.H03904 as tb3_H03904"

        sSql += ",tb3.H04001 as tb3_H04001"
        sSql += ",tb3.H04002 as tb3_H04002"
        sSql += ",tb3.H04003 as tb3_H04003"
        sSql += ",tb3.H04004 as tb3_H04004"

        sSql += ",tb3.H07701 as tb3_H07701"
        sSql += ",tb3.H07702 as tb3_H07702"
        sSql += ",tb3.H07703 as tb3_H07703"
        sSql += ",tb3.H07704 as tb3_H07704"

        sSql += ",tb3.H07801 as tb3_H07801"
        sSql += ",tb3.H07802 as tb3_H07802"
        sSql += ",tb3.H07803 as tb3_H07803"
        sSql += ",tb3.H07804 as tb3_H07804"

        sSql += ",tb3.H07901 as tb3_H07901"
        sSql += ",tb3.H07902 as tb3_H07902"
        sSql += ",tb3.H07903 as tb3_H07903"
        sSql += ",tb3.H07904 as tb3_H07904"

        sSql += ",tb3.H08001 as tb3_H08001"
        sSql += ",tb3.H08002 as tb3_H08002"
        sSql += ",tb3.H08003 as tb3_H08003"
        sSql += ",tb3.H08004 as tb3_H08004"

        sSql += ", hm1.TNM as hm1_TNM"
        sSql += ", hm1.HNM as hm1_HNM"
        sSql += ", tm1.TNM as tm1_TNM"
        ' Shows the old insurer code when it is greater than zero, otherwise the current one;
        ' FM000 zero-pads to three digits with no leading blank. For example, oldhcd 0 and hcd 7
        ' give '007', and oldhcd 12 gives '012'. A NULL oldhcd fails the test and falls to hcd.
        sSql += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        sSql += ", jm1.印刷Ｆ as jm1_印刷F"
        sSql += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' The check time is returned already formatted as text, so the report prints it as is.
        sSql += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        ' gm1, gm2 and gm3 are three separate joins on GENGO. Each picks the era whose
        ' SDATE..EDATE range contains a date: the fiscal year, the year-month and s_date. The
        ' dates are compared as yyyyMMdd strings, and left joins give NULL era columns when no row
        ' covers the date.
        sSql += ", gm1.GENGO as gm1_GENGO"
        sSql += ", gm1.SDATE as gm1_SDATE"

        sSql += ", gm2.GENGO as gm2_GENGO"
        sSql += ", gm2.SDATE as gm2_SDATE"

        sSql += ", gm3.GENGO as gm3_GENGO"
        sSql += ", gm3.SDATE as gm3_SDATE"

        ' And binds tighter than Or, so the test is (1 to 299) Or 0 Or 999, which steps back three
        ' months; every other insurer number steps back two. With gﾈﾝｹﾞﾂ = 2020-06-01, insurer 150
        ' gives 2020-03-01 and insurer 301 gives 2020-04-01. IIf evaluates both DateAdd calls and
        ' returns Object, hence the CDate.
        s_date = CDate(IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ)))
        ' The Date is turned into text by the current culture's default format, so the literal's
        ' layout follows the server's regional settings.
        sSql += ",'" & s_date & "' as stuki"

        ' The inner joins keep an insurer only when all three form tables have a row for the same
        ' year, prefecture and insurer.
        sSql += " from 様式24HF01N as tb1"
        sSql += " inner join 様式24HF012N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        sSql += " inner join 様式24HF013N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        ' Left joins keep the form row even when the insurer or prefecture master has no matching
        ' entry; the name columns then come back NULL.
        sSql += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        sSql += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        ' The GROUP BY collapses only rows identical in every listed column. Putting DIV='K' in
        ' the ON clause means other rows give NULL check columns and do not remove the insurer.
        sSql += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' 和暦元号マスタ（年度）
        sSql += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        ' 和暦元号マスタ（年月）
        sSql += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' 和暦元号マスタ（前のstuki）
        sSql += " left join GENGO as gm3 on gm3.SDATE <= '" & s_date.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & s_date.ToString("yyyyMMdd") & "'"

        ' gﾈﾝﾄﾞ is concatenated as a Date, so its text form also follows the current culture.
        sSql += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        sSql += "  and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' gikbn1 picks the mode inside the SQL itself. With 0, only the insurer equal to
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ qualifies; with 1, every insurer whose master SEL is 1 qualifies; any other
        ' value matches nothing. For gikbn1 = 1 the text reads "(( 1 = 0 and ...) or ( 1 = 1 and
        ' (select SEL ...) = 1))". The scalar subquery must return at most one row, or PostgreSQL
        ' raises an error.
        sSql += "  and   (( " & gikbn1.ToString & " = 0 "
        sSql += "  and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        sSql += "  or  ( " & gikbn1.ToString & " = 1 "
        sSql += "  and    (select SEL from 保険者マスタ where"
        sSql += "  TCD = tb1.都道府県番号 "
        sSql += "  and   HCD = tb1.保険者番号)  = 1)) "
        ' The insurer must also have Y024FN = 1 in the selection table for this year. A missing
        ' row gives NULL, which fails the comparison and drops the insurer.
        sSql += "  and    (select Y024FN from 基様式選択表 where"
        sSql += "  NENDO =  '" & gﾈﾝﾄﾞ & "'"
        sSql += "  and   TCD = tb1.都道府県番号 "
        sSql += "  and   HCD = tb1.保険者番号)  = 1 "
        '20200617151319 add start
        '基009一般状況Ｆの必須チェックをなくす
        sSql += "  and   tb1.年度 = tb3.年度 "
        sSql += "  and   tb1.都道府県番号 = tb3.都道府県番号 "
        sSql += "  and   tb1.保険者番号 = tb3.保険者番号"
        '20200617151319 add end
        sSql += " ORDER BY tb1.保険者番号 "

        ' The statement is terminated with a semicolon before it is handed to ExecuteSql3.
        sSql += ";"

        ' Assigning to the function name sets the return value.
        Sql_Select_Set = sSql
    End Function

    ''' <summary>
    ''' Writes an inline script that calls alert with two lines. Response.Write during Load places
    ''' the script ahead of the page's rendered markup.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim sScript As String = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes, backslashes and line breaks, so an exception
        ' message cannot end the quoted literal early. The "\n" is a literal backslash-n in VB,
        ' which JavaScript reads as the newline between the two messages.
        sScript += "alert('" & System.Web.HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & System.Web.HttpUtility.JavaScriptStringEncode(pMsg2) & "');"   '※１
        sScript += "<" & "/script>"
        Response.Write(sScript)
    End Sub
End Class
