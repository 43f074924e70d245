' Renders a report as a PDF written straight into the response when the page loads. Page_Load
' copies the session Param structure into fields and builds the query with Sql_Select_Set, which
' reads those fields. It then runs the query over ODBC, binds the first result table to the local
' report 基023印.rdlc under the name DataSet1, and writes the rendered bytes with a PDF content
' type. Errors other than the thread abort raised by Response.End are shown through JMsgBox, and
' the connection is closed in every case.
Imports System.Data
Imports System.Data.Odbc
Imports Microsoft.Reporting.WebForms

Partial Public Class 基023印
    Inherits System.Web.UI.Page

    Dim guserid As String             'ログインＩＤ
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As DateTime
    Dim gﾈﾝﾄﾞ As DateTime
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
    ''' Replaced by the session copy at the start of Page_Load; this instance only holds until then.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Without Param, the request is sent to the login page, and Response.Redirect ends the
        ' request there, so the field copies below never run against a missing session.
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
        ' Concatenates fixed-width parts: four-digit year, gﾈﾝｹﾞﾂ as yyyyMM, prefecture in two
        ' digits, insurer in three and gdiv in two. Prefecture 7, insurer 45 and div 1 therefore
        ' end the key with 0704501, and values that fit give 17 characters.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical path of the application root with a trailing slash, so the report file name can
        ' be appended directly.
        Dim apppath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")
        Dim dbobj As OdbcDbIf = New OdbcDbIf
        Dim ds1 As New DataSet("DataSet1")    '帳票用データテーブル
        Dim RDS As New ReportDataSource   'レポート用データソース
        Dim sql_txs As String

        sql_txs = Sql_Select_Set()
        Try
            dbobj.Connect("YOUR_DSN", "YOUR_USER", "YOUR_PASSWORD", -1)
            ds1 = dbobj.ExecuteSql3(sql_txs, -1)

            'Reportの再使用
            ReportViewer1.Reset()
            'レポートのファイル指定
            ReportViewer1.LocalReport.ReportPath = apppath & "基023印.rdlc"
            'データソース指定
            RDS.Name = "DataSet1"           'RDLC上の名前
            ' RDS.Name must match the dataset name inside the RDLC, or the report finds no data.
            RDS.Value = ds1.Tables(0)       'SQL実行結果＝（データセットのテーブル名）
            'データソースをフォームに追加
            ReportViewer1.LocalReport.DataSources.Add(RDS)
            ' Renders to PDF with default device settings; the trailing Nothing arguments are
            ' output parameters that are not read.
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End stops the request by raising ThreadAbortException, which the first
            ' Catch swallows, so a successful render is not reported as an error.
            Response.End()


            '****** 終了処理 ************************************************************
            '使用したテーブルを解放する
            ds1.Dispose()
            'ローカル変数を解放する
            RDS = Nothing

        Catch ex As Threading.ThreadAbortException
            'Err無視
        Catch ex As System.Exception
            ' Shown through JMsgBox, which writes its script straight into the response.
            JMsgBox("Page_Load", ex.Message)
        Finally
            '接続しているＤＢをクローズ
            dbobj.Disconnect()
        End Try

    End Sub

    Private Function Sql_Select_Set() As String

        Dim sql_sel As String = ""

        'データ部取得用SQL
        sql_sel = "select "
        sql_sel += " tb1.年度 as tb1_年度"
        sql_sel += ",tb1.H056 as tb1_H056"
        sql_sel += ",tb1.H057 as tb1_H057"
        sql_sel += ",tb1.H058 as tb1_H058"
        sql_sel += ",tb1.H059 as tb1_H059"
        sql_sel += ",tb1.H022 as tb1_H022"
        sql_sel += ",tb1.H041 as tb1_H041"
        sql_sel += ",tb1.H011 as tb1_H011"
        sql_sel += ",tb1.H012 as tb1_H012"
        sql_sel += ",tb1.H013 as tb1_H013"
        sql_sel += ",tb1.H014 as tb1_H014"
        sql_sel += ",tb1.H015 as tb1_H015"
        sql_sel += ",tb1.H016 as tb1_H016"
        sql_sel += ",tb1.H017 as tb1_H017"
        sql_sel += ",tb1.H018 as tb1_H018"
        sql_sel += ",tb1.H019 as tb1_H019"
        sql_sel += ",tb1.H020 as tb1_H020"
        sql_sel += ",tb1.H071 as tb1_H071"
        sql_sel += ",tb1.H078 as tb1_H078"
        sql_sel += ",tb1.H079 as tb1_H079"
        sql_sel += ",tb1.H080 as tb1_H080"
        sql_sel += ",tb1.H081 as tb1_H081"
        sql_sel += ",tb1.H088 as tb1_H088"
        sql_sel += ",tb1.H089 as tb1_H089"
        sql_sel += ",tb1.H090 as tb1_H090"
        sql_sel += ",tb1.H091 as tb1_H091"
        sql_sel += ",tb1.H092 as tb1_H092"
        sql_sel += ",tb1.H093 as tb1_H093"
        sql_sel += ",tb1.H094 as tb1_H094"
        sql_sel += ",tb1.H095 as tb1_H095"
        sql_sel += ",tb1.H096 as tb1_H096"
        sql_sel += ",tb1.H097 as tb1_H097"
        sql_sel += ",tb1.H098 as tb1_H098"
        sql_sel += ",tb1.H099 as tb1_H099"
        sql_sel += ",tb1.H100 as tb1_H100"
        sql_sel += ",tb1.都道府県番号 as tb1_都道府県番号"
        sql_sel += ",tb1.保険者番号 as tb1_保険者番号"
        sql_sel += ",tb1.省令8条 as tb1_省令8条"

        sql_sel += ",tb1.H060 as tb1_H060"
        sql_sel += ",tb1.A114 as tb1_A114"
        sql_sel += ",tb1.A115 as tb1_A115"
        sql_sel += ",tb1.A116 as tb1_A116"
        sql_sel += ",tb1.A117 as tb1_A117"
        sql_sel += ",tb1.A118 as tb1_A118"
        sql_sel += ",tb1.A119 as tb1_A119"
        sql_sel += ",tb1.A120 as tb1_A120"

        sql_sel += ",tb1.H023 as tb1_H023"
        sql_sel += ",tb1.H024 as tb1_H024"
        sql_sel += ",tb1.H025 as tb1_H025"
        sql_sel += ",tb1.H026 as tb1_H026"
        sql_sel += ",tb1.H027 as tb1_H027"
        sql_sel += ",tb1.H028 as tb1_H028"
        sql_sel += ",tb1.H029 as tb1_H029"
        sql_sel += ",tb1.H030 as tb1_H030"

        sql_sel += ",tb1.A111 as tb1_A111"
        sql_sel += ",tb1.A112 as tb1_A112"
        sql_sel += ",tb1.A113 as tb1_A113"

        '保険者マスタの取得
        sql_sel += ", hm1.TNM as hm1_TNM"
        sql_sel += ", hm1.HNM as hm1_HNM"
        '都道府県マスタの取得
        sql_sel += ", tm1.TNM as tm1_TNM"
        ' A positive oldhcd takes precedence over hcd, and FM000 pads to three digits without a
        ' leading space, so oldhcd 0 with hcd 7 gives 007.
        sql_sel += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        '調状況Ｆの取得
        sql_sel += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Only the time part of the check time is returned, as HH24:MI:SS.
        sql_sel += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        '元号マスタ(GENGO)からデータの取得
        sql_sel += ", gm1.GENGO as gm1_GENGO"
        sql_sel += ", gm1.SDATE as gm1_SDATE"
        sql_sel += ", gm2.GENGO as gm2_GENGO"
        sql_sel += ", gm2.SDATE as gm2_SDATE"
        sql_sel += ", gm3.GENGO as gm3_GENGO"
        sql_sel += ", gm3.SDATE as gm3_SDATE"

        ' Insurer numbers 0, 1 to 299 and 999 go three months back from gﾈﾝｹﾞﾂ, and any other
        ' number goes two, so insurer 300 takes two. IIf evaluates both DateAdd calls whichever
        ' branch wins.
        Dim stuki As DateTime = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date is inserted in its default string form as a literal column named stuki, and it
        ' is also used below to pick the gm3 era row.
        sql_sel += ",'" & stuki & "' as stuki"

        sql_sel += " from 様式23H0 as tb1"
        sql_sel += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        sql_sel += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping the status rows on every selected column collapses exact duplicates, and only
        ' rows with DIV K are joined.
        sql_sel += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        '****************************************************************
        '*  (修正1)  元号Mから日付を取得する為の条件設定追加
        '****************************************************************
        '履歴情報の考慮（対象年度）
        sql_sel += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        '履歴情報の考慮（当年度4月）
        sql_sel += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        '履歴情報の考慮（データ基準日月）
        sql_sel += " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"
        '抽出条件の設定
        sql_sel += "  where tb1.年度 =  '" & (gﾈﾝﾄﾞ) & "'"
        sql_sel += " " & " and  tb1.都道府県番号 =  " & (gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString & " "
        ' gikbn1 is written into the SQL as a literal, so the database chooses the branch. A value
        ' of 0 keeps only the session insurer, 1 keeps every insurer whose master SEL is 1, and
        ' any other value keeps none.
        sql_sel += " and  (("
        sql_sel += " " & (gikbn1).ToString & " = 0 " & " and  tb1.保険者番号 =  " & (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString & ") "
        sql_sel += " or  ("
        sql_sel += " " & (gikbn1).ToString & " = 1 " & " and "
        sql_sel += "  (select SEL from 保険者マスタ where "
        sql_sel += " TCD = tb1.都道府県番号 "
        sql_sel += " and  HCD = tb1.保険者番号) "
        sql_sel += " = 1))"
        sql_sel += " " & " and "
        ' Only rows whose 基様式選択表 entry for the year has Y023 equal to 1 are kept. An insurer with
        ' no entry yields NULL and drops out.
        sql_sel += "  (select Y023 from 基様式選択表 where "
        sql_sel += " NENDO =  '" & (gﾈﾝﾄﾞ) & "'"
        sql_sel += " and  TCD = tb1.都道府県番号 "
        sql_sel += " and  HCD = tb1.保険者番号) "
        sql_sel += " = 1"
        'ソート順の設定
        sql_sel += " ORDER BY "
        ' Rows are ordered by year, then prefecture, then insurer, which is the order they reach
        ' the report.
        sql_sel += " tb1.年度" & " ASC"
        sql_sel += ",tb1.都道府県番号" & " ASC"
        sql_sel += ",tb1.保険者番号" & " ASC"


        sql_sel += ";"

        Return sql_sel

    End Function

    ''' <summary>
    ''' The text goes into a single-quoted JavaScript literal, each part encoded for JavaScript. It
    ''' is written straight into the response, ahead of the page.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim vbs As String = "<script language=javascript>"
        vbs = vbs & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        vbs = vbs & "</script>"

        Response.Write(vbs)

    End Sub

End Class
