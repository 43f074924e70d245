' Builds a PDF for one reporting year and prefecture from the parameter structure held in
' Session("Param"). Page_Load copies the needed values into page fields, then Sql_Select_Set reads
' those fields to build one SELECT over the three 様式21HF4 tables plus master, check and era
' lookups. The result goes through OdbcDbIf into the local report 基021F4印.rdlc, and the rendered
' bytes are written straight into the response. Sql_Select_Set must run only after the fields are
' set. If anything fails, JMsgBox writes a browser alert instead of the PDF.
Imports System.Web
Imports Microsoft.Reporting.WebForms

Public Class 基021F4印
    Inherits System.Web.UI.Page

    Private guserid As String                   'ユーザID

    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date

    Private gdiv As Integer

    Private gmenu As String

    Private gikbn1 As Integer           '集計区分
    Private gikbn2 As Integer           '審査状況科目
    Private gikbn3 As Integer           '審査状況科目
    Private gskbn1 As String            '表示・印刷区分
    Private gskbn2 As String            '表示・印刷区分
    Private gskbn3 As String            '表示・印刷区分

    Private gchkkey As String

    Dim gupdchk(8) As String

    Dim cm As New ClsCommon
    ''' <summary>
    ''' Starts as an empty structure and is replaced by the session copy on every request that has a
    ''' session.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    ''' <summary>
    ''' Runs on every request. It sends the PDF as the whole response rather than rendering the
    ''' page's own markup.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        'セッションなし時の処理
        If Session("Param") Is Nothing Then
            '相対パスなので注意
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' Reached only when a session exists. The one-argument Response.Redirect above ends
            ' the request, so the copies below never run on the empty default pm.
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        'パラメータ記憶
        guserid = pm.guserid

        ' Copied into fields because Sql_Select_Set reads these fields, not pm.
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ     '(2:24)
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv

        gmenu = pm.gmenu

        gikbn1 = pm.gikbn1      '集計区分
        gikbn2 = pm.gikbn2      '審査状況科目
        gikbn3 = pm.gikbn3      '審査状況科目
        gskbn1 = pm.gskbn1      '表示・印刷区分
        gskbn2 = pm.gskbn2      '表示・印刷区分
        gskbn3 = pm.gskbn3      '表示・印刷区分

        ' The key joins fixed-width pieces. For example, year 2023, month 2024-03, 5, 12 and gdiv
        ' 1 give "2023" & "202403" & "05" & "012" & "01" = "20232024030501201". "d2" and "d3" only
        ' pad, so a larger number makes the key longer instead of being cut.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical folder of the application root. The .rdlc file is loaded from there, not from
        ' this page's folder.
        Dim root As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        ' インスタンスを生成する
        Dim Db As New OdbcDbIf
        ' Only a placeholder; ExecuteSql3 returns the DataSet actually used.
        Dim ds As New System.Data.DataSet("DataSet1")
        Dim rds As New ReportDataSource

        Dim sSql As String

        '　SQL文の設定
        sSql = Sql_Select_Set()

        ' Response.End inside this block raises ThreadAbortException, which the first Catch
        ' swallows. Finally disconnects on success, on error and on Exit Sub alike.
        Try

            'データベース接続 
            Db.Connect("kokuho", "kokuho", "kokuho", -1)

            'SELECT文の発行
            ds = Db.ExecuteSql3(sSql, -1)

            ' ReportViewerコントロールのローカルレポートの場所を設定
            ReportViewer1.Reset()
            ' Reset clears any earlier report definition and data sources before the path and data
            ' are set again.
            ReportViewer1.LocalReport.ReportPath = root + "基021F4印.rdlc"

            ' データソースの内容をDataSet1に設定
            rds.Name = "DataSet1"
            ' The name must match the dataset name declared in the .rdlc. Only the first table of
            ' the result is bound.
            rds.Value = ds.Tables(0)

            'ReportDataSourceのコレクションに追加
            ReportViewer1.LocalReport.DataSources.Add(rds)

            'MIMEタイプ(PDF)に変換
            '　第二引数はスクリプト実行用にnullでいい
            Dim mimeType As String = Nothing
            Dim encoding As String = Nothing
            Dim filenameExtension As String = Nothing
            Dim streamids As String() = Nothing
            Dim warnings As Warning() = Nothing
            Dim bytes As Byte()
            ' The out arguments receive the format details, but the content type below is set by
            ' hand and they are not read.
            bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, filenameExtension, streamids, warnings)

            'PDFダウンロードさせる場合
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)

            ' Stops the request here so no page markup is appended after the PDF bytes.
            Response.End()

            'データセットの後処理
            ds.Dispose()
            rds = Nothing

        Catch ex As System.Threading.ThreadAbortException
            'nop
        Catch ex As Exception
            ' Shows the exception text as an alert in place of the report; Finally still closes
            ' the connection.
            JMsgBox("Page_Load", ex.Message)
            Exit Sub
        Finally
            'データベース切断
            Db.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Every column gets an alias prefixed with its table alias, such as tb1_, hm1_ or gm2_. Those
    ''' aliases become the column names in the table bound to the report, so renaming one means
    ''' changing the .rdlc fields too.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim strSql As String = ""
        Dim sym As String

        '****** SELECT分の設定 ******

        strSql = "select "
        strSql &= " tb1.年度 as tb1_年度"
        strSql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSql &= ",tb1.保険者番号 as tb1_保険者番号"
        strSql &= ",tb1.省令8条 as tb1_省令8条"
        strSql &= ",tb1.H091I as tb1_H091I"
        strSql &= ",tb1.H092I as tb1_H092I"
        strSql &= ",tb1.H093I as tb1_H093I"
        strSql &= ",tb1.H094I as tb1_H094I"
        strSql &= ",tb1.H095I as tb1_H095I"
        strSql &= ",tb1.H096I as tb1_H096I"
        strSql &= ",tb1.H097I as tb1_H097I"
        strSql &= ",tb1.H098I as tb1_H098I"
        strSql &= ",tb1.H099I as tb1_H099I"
        strSql &= ",tb1.H100I as tb1_H100I"
        strSql &= ",tb1.H09101 as tb1_H09101"
        strSql &= ",tb1.H09102 as tb1_H09102"
        strSql &= ",tb1.H09103 as tb1_H09103"
        strSql &= ",tb1.H09104 as tb1_H09104"
        strSql &= ",tb1.H09201 as tb1_H09201"
        strSql &= ",tb1.H09202 as tb1_H09202"
        strSql &= ",tb1.H09203 as tb1_H09203"
        strSql &= ",tb1.H09204 as tb1_H09204"
        strSql &= ",tb1.H09301 as tb1_H09301"
        strSql &= ",tb1.H09302 as tb1_H09302"
        strSql &= ",tb1.H09303 as tb1_H09303"
        strSql &= ",tb1.H09304 as tb1_H09304"
        strSql &= ",tb1.H09401 as tb1_H09401"
        strSql &= ",tb1.H09402 as tb1_H09402"
        strSql &= ",tb1.H09403 as tb1_H09403"
        strSql &= ",tb1.H09404 as tb1_H09404"
        strSql &= ",tb1.H09501 as tb1_H09501"
        strSql &= ",tb1.H09502 as tb1_H09502"
        strSql &= ",tb1.H09503 as tb1_H09503"
        strSql &= ",tb1.H09504 as tb1_H09504"
        strSql &= ",tb1.H09601 as tb1_H09601"
        strSql &= ",tb1.H09602 as tb1_H09602"
        strSql &= ",tb1.H09603 as tb1_H09603"
        strSql &= ",tb1.H09604 as tb1_H09604"
        strSql &= ",tb1.H09701 as tb1_H09701"
        strSql &= ",tb1.H09702 as tb1_H09702"
        strSql &= ",tb1.H09703 as tb1_H09703"
        strSql &= ",tb1.H09704 as tb1_H09704"
        strSql &= ",tb1.H09801 as tb1_H09801"
        strSql &= ",tb1.H09802 as tb1_H09802"
        strSql &= ",tb1.H09803 as tb1_H09803"
        strSql &= ",tb1.H09804 as tb1_H09804"
        strSql &= ",tb1.H09901 as tb1_H09901"
        strSql &= ",tb1.H09902 as tb1_H09902"
        strSql &= ",tb1.H09903 as tb1_H09903"
        strSql &= ",tb1.H09904 as tb1_H09904"
        strSql &= ",tb1.H10001 as tb1_H10001"
        strSql &= ",tb1.H10002 as tb1_H10002"
        strSql &= ",tb1.H10003 as tb1_H10003"
        strSql &= ",tb1.H10004 as tb1_H10004"
        strSql &= ",tb1.H01001 as tb1_H01001"
        strSql &= ",tb1.H01002 as tb1_H01002"
        strSql &= ",tb1.H01003 as tb1_H01003"
        strSql &= ",tb1.H01004 as tb1_H01004"
        strSql &= ",tb2.H112I as tb2_H112I"
        strSql &= ",tb2.H115I as tb2_H115I"
        strSql &= ",tb2.H118I as tb2_H118I"
        strSql &= ",tb2.H131I as tb2_H131I"
        strSql &= ",tb2.H132I as tb2_H132I"
        strSql &= ",tb2.H152I as tb2_H152I"
        strSql &= ",tb2.H133I as tb2_H133I"
        strSql &= ",tb2.H134I as tb2_H134I"
        strSql &= ",tb2.H136I as tb2_H136I"
        strSql &= ",tb2.H137I as tb2_H137I"
        strSql &= ",tb2.H139I as tb2_H139I"
        strSql &= ",tb2.H140I as tb2_H140I"
        strSql &= ",tb2.H158I as tb2_H158I"
        strSql &= ",tb2.H138I as tb2_H138I"
        strSql &= ",tb2.H135I as tb2_H135I"
        strSql &= ",tb2.H155I as tb2_H155I"
        strSql &= ",tb2.H11201 as tb2_H11201"
        strSql &= ",tb2.H11202 as tb2_H11202"
        strSql &= ",tb2.H11203 as tb2_H11203"
        strSql &= ",tb2.H11204 as tb2_H11204"
        strSql &= ",tb2.H11501 as tb2_H11501"
        strSql &= ",tb2.H11502 as tb2_H11502"
        strSql &= ",tb2.H11503 as tb2_H11503"
        strSql &= ",tb2.H11504 as tb2_H11504"
        strSql &= ",tb2.H11801 as tb2_H11801"
        strSql &= ",tb2.H11802 as tb2_H11802"
        strSql &= ",tb2.H11803 as tb2_H11803"
        strSql &= ",tb2.H11804 as tb2_H11804"
        strSql &= ",tb2.H13201 as tb2_H13201"
        strSql &= ",tb2.H13202 as tb2_H13202"
        strSql &= ",tb2.H13203 as tb2_H13203"
        strSql &= ",tb2.H13204 as tb2_H13204"
        strSql &= ",tb2.H15201 as tb2_H15201"
        strSql &= ",tb2.H15202 as tb2_H15202"
        strSql &= ",tb2.H15203 as tb2_H15203"
        strSql &= ",tb2.H15204 as tb2_H15204"
        strSql &= ",tb2.H13501 as tb2_H13501"
        strSql &= ",tb2.H13502 as tb2_H13502"
        strSql &= ",tb2.H13503 as tb2_H13503"
        strSql &= ",tb2.H13504 as tb2_H13504"
        strSql &= ",tb2.H15501 as tb2_H15501"
        strSql &= ",tb2.H15502 as tb2_H15502"
        strSql &= ",tb2.H15503 as tb2_H15503"
        strSql &= ",tb2.H15504 as tb2_H15504"
        strSql &= ",tb2.H13801 as tb2_H13801"
        strSql &= ",tb2.H13802 as tb2_H13802"
        strSql &= ",tb2.H13803 as tb2_H13803"
        strSql &= ",tb2.H13804 as tb2_H13804"
        strSql &= ",tb2.H15801 as tb2_H15801"
        strSql &= ",tb2.H15802 as tb2_H15802"
        strSql &= ",tb2.H15803 as tb2_H15803"
        strSql &= ",tb2.H15804 as tb2_H15804"
        strSql &= ",tb2.H13101 as tb2_H13101"
        strSql &= ",tb2.H13102 as tb2_H13102"
        strSql &= ",tb2.H13103 as tb2_H13103"
        strSql &= ",tb2.H13104 as tb2_H13104"
        strSql &= ",tb2.H13301 as tb2_H13301"
        strSql &= ",tb2.H13302 as tb2_H13302"
        strSql &= ",tb2.H13303 as tb2_H13303"
        strSql &= ",tb2.H13304 as tb2_H13304"
        strSql &= ",tb2.H13401 as tb2_H13401"
        strSql &= ",tb2.H13402 as tb2_H13402"
        strSql &= ",tb2.H13403 as tb2_H13403"
        strSql &= ",tb2.H13404 as tb2_H13404"
        strSql &= ",tb2.H13601 as tb2_H13601"
        strSql &= ",tb2.H13602 as tb2_H13602"
        strSql &= ",tb2.H13603 as tb2_H13603"
        strSql &= ",tb2.H13604 as tb2_H13604"
        strSql &= ",tb2.H13701 as tb2_H13701"
        strSql &= ",tb2.H13702 as tb2_H13702"
        strSql &= ",tb2.H13703 as tb2_H13703"
        strSql &= ",tb2.H13704 as tb2_H13704"
        strSql &= ",tb2.H13901 as tb2_H13901"
        strSql &= ",tb2.H13902 as tb2_H13902"
        strSql &= ",tb2.H13903 as tb2_H13903"
        strSql &= ",tb2.H13904 as tb2_H13904"
        strSql &= ",tb2.H14001 as tb2_H14001"
        strSql &= ",tb2.H14002 as tb2_H14002"
        strSql &= ",tb2.H14003 as tb2_H14003"
        strSql &= ",tb2.H14004 as tb2_H14004"
        strSql &= ",tb3.H172I as tb3_H172I"
        strSql &= ",tb3.H192I as tb3_H192I"
        strSql &= ",tb3.H175I as tb3_H175I"
        strSql &= ",tb3.H178I as tb3_H178I"
        strSql &= ",tb3.H195I as tb3_H195I"
        strSql &= ",tb3.H198I as tb3_H198I"
        strSql &= ",tb3.H17201 as tb3_H17201"
        strSql &= ",tb3.H17202 as tb3_H17202"
        strSql &= ",tb3.H17203 as tb3_H17203"
        strSql &= ",tb3.H17204 as tb3_H17204"
        strSql &= ",tb3.H19201 as tb3_H19201"
        strSql &= ",tb3.H19202 as tb3_H19202"
        strSql &= ",tb3.H19203 as tb3_H19203"
        strSql &= ",tb3.H19204 as tb3_H19204"
        strSql &= ",tb3.H17501 as tb3_H17501"
        strSql &= ",tb3.H17502 as tb3_H17502"
        strSql &= ",tb3.H17503 as tb3_H17503"
        strSql &= ",tb3.H17504 as tb3_H17504"
        strSql &= ",tb3.H17801 as tb3_H17801"
        strSql &= ",tb3.H17802 as tb3_H17802"
        strSql &= ",tb3.H17803 as tb3_H17803"
        strSql &= ",tb3.H17804 as tb3_H17804"
        strSql &= ",tb3.H19501 as tb3_H19501"
        strSql &= ",tb3.H19502 as tb3_H19502"
        strSql &= ",tb3.H19503 as tb3_H19503"
        strSql &= ",tb3.H19504 as tb3_H19504"
        strSql &= ",tb3.H19801 as tb3_H19801"
        strSql &= ",tb3.H19802 as tb3_H19802"
        strSql &= ",tb3.H19803 as tb3_H19803"
        strSql &= ",tb3.H19804 as tb3_H19804"

        strSql &= ", hm1.TNM as hm1_TNM"
        strSql &= ", hm1.HNM as hm1_HNM"
        strSql &= ", tm1.TNM as tm1_TNM"
        ' Prefers the insurer's old code when it is positive and zero-pads to three digits, so
        ' oldhcd 7 gives "007". When oldhcd is 0 or null, the comparison is not true and hcd is
        ' formatted instead.
        strSql &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        strSql &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Only the time part is kept, in 24-hour form.
        strSql &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        ' Era name and start date for three dates: the year (gm1), the month (gm2) and the target
        ' month stuki (gm3).
        strSql &= ", gm1.GENGO as gm1_GENGO"
        strSql &= ", gm1.SDATE as gm1_SDATE"
        strSql &= ", gm2.GENGO as gm2_GENGO"
        strSql &= ", gm2.SDATE as gm2_SDATE"
        strSql &= ", gm3.GENGO as gm3_GENGO"
        strSql &= ", gm3.SDATE as gm3_SDATE"

        '対象月
        Dim strdate As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' strdate is three months before gﾈﾝｹﾞﾂ when gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is 1–299, 0 or 999; And binds
        ' tighter than Or. Otherwise it is two months before. For example, with 2024-03-01,
        ' insurer 150 gives 2023-12-01 and insurer 300 gives 2024-01-01. The text follows the
        ' server culture's default date format, unlike the yyyyMMdd strings in the GENGO joins.
        strSql &= ",'" & strdate & "' as stuki"

        '****** FROM分の設定 ******

        'FROM分の設定
        strSql &= " from 様式21HF4 as tb1"
        ' Inner joins: a row appears only when all three form tables have a row for the same year,
        ' prefecture and insurer.
        strSql &= " inner join 様式21HF42 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        strSql &= " inner join 様式21HF43 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' Left joins keep the row even without a master entry; the hm1_ and tm1_ columns are then
        ' null.
        strSql &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSql &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        'チェックマスタ
        strSql &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' Picks the era row whose SDATE–EDATE range holds the date, compared as yyyyMMdd text. If
        ' no row covers it, the gm columns are null. If two rows overlap it, each result row
        ' repeats.
        strSql &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSql &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSql &= " left join GENGO as gm3 on gm3.SDATE <= '" & strdate.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & strdate.ToString("yyyyMMdd") & "'"

        '****** WHERE分の設定 ******

        'WHERE分の設定（検索条件）
        strSql = strSql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        ' The year is compared with gﾈﾝﾄﾞ's default string form, while the prefecture is compared
        ' as a bare number.
        strSql = strSql & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " "
        strSql = strSql & " and  ("
        ' gikbn1 is placed into the SQL as a literal. 0 keeps only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. 1
        ' keeps every insurer in the prefecture whose 保険者マスタ SEL is 1. Any other value makes both
        ' branches false and returns no rows.
        strSql = strSql & "( " & gikbn1.ToString & " = 0 "
        strSql = strSql & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")"
        strSql = strSql & "  or  ( " & gikbn1.ToString & " = 1 "    '抽出区分が「1 複数」の場合
        strSql = strSql & " and  "

        ' Separator placed between the TCD and HCD conditions of both subqueries.
        sym = "  and "
        ' A scalar subquery, so each TCD/HCD pair must match at most one 保険者マスタ row or the query
        ' fails.
        strSql = strSql & " (select SEL from 保険者マスタ where "
        strSql = strSql & " TCD = tb1.都道府県番号" & sym
        strSql = strSql & " HCD = tb1.保険者番号)"
        strSql = strSql & "  = 1"
        strSql = strSql & ")"
        strSql = strSql & ") "

        ' Also requires the Y021F flag in 基様式選択表 to be 1 for that year, prefecture and insurer. A
        ' missing row gives null and drops the insurer.
        strSql = strSql & " and  "
        strSql = strSql & " (select "
        strSql = strSql & "Y021F"
        strSql = strSql & " from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'"
        strSql = strSql & " and  TCD = tb1.都道府県番号" & sym
        strSql = strSql & " HCD = tb1.保険者番号)"
        strSql = strSql & "  = 1"

        ' Rows reach the report in year, prefecture, insurer order.
        strSql = strSql & " ORDER BY "
        strSql = strSql & " tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"

        strSql = strSql & ";"

        Return strSql

    End Function

    ''' <summary>
    ''' Writes an inline script that shows pMsg1 and pMsg2 on two lines; the VB text "\n" becomes a
    ''' line break in JavaScript. Only pMsg2 is escaped with JavaScriptStringEncode, so quotes or
    ''' line breaks in an exception message cannot end the alert's string literal early.
    ''' </summary>
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        '逃げ画面表示
        Dim strMsg As String

        strMsg = "<script language=javascript>"
        strMsg += "alert('" & pMsg1 & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        strMsg += "<" & "/script>"
        Response.Write(strMsg)

    End Sub

End Class
