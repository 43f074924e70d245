' Builds a PDF of one report and sends it as the whole HTTP response. On load, the page copies the
' values held in the session parameter block into its fields. Sql_Select_Set reads those fields to
' build one SELECT that joins three form tables with master, status and era lookups. The query
' runs over ODBC, and the first result table is bound to a local RDLC report that is rendered to
' PDF bytes. Page_Load must fill the fields before it builds the query, and once the Try block is
' entered, the Finally block always closes the database connection.
Imports GALDATEC.ClsCommon
Imports Microsoft.Reporting.WebForms

Partial Public Class 基021F1印
    Inherits System.Web.UI.Page

    '帳票で使用するパラメータ
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer      '当画面の都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer        '当画面の保険者番号
    ''' <summary>
    ''' Both are Dates: gﾈﾝﾄﾞ is written as its year part in the key and as a whole date in the SQL
    ''' filters, and gﾈﾝｹﾞﾂ is the base for the shifted month in the query.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    ''' <summary>
    ''' Only gikbn1 reaches the query: 0 prints the single insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 prints every
    ''' insurer whose master row has SEL = 1, and any other value matches no rows.
    ''' </summary>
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
    ''' On every load this is replaced by the session object; when the session is missing, the
    ''' redirect ends the request before any field is read.
    ''' </summary>
    Dim pm As New Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'セッション情報存在しない
        If Session("Param") Is Nothing Then
            ' Redirect with the default endResponse ends the request with a ThreadAbortException,
            ' so the field copies below never run without a session.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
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

        ' Worked example: year 2023-04-01, month 2023-06-01, prefecture 5, insurer 12, div 3 gives
        ' "2023"+"202306"+"05"+"012"+"03" = "20232023060501203"; the d2/d3 formats pad with zeros
        ' but never cut longer numbers.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        '-----------------------
        '帳票出力
        '-----------------------
        Dim RDLC_ReportPath As String
        Dim dbCls As OdbcDbIf
        Dim oDs As DataSet
        Dim oRs As ReportDataSource
        Dim str_Sql As String

        '現在のレポートファイルパスを取得
        RDLC_ReportPath = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")
        dbCls = New OdbcDbIf
        oDs = New DataSet("DataSet1")
        oRs = New ReportDataSource
        ' The SQL is built before the Try block, so an error while building it is not handled by
        ' the alert below.
        str_Sql = Sql_Select_Set()
        Try
            dbCls.Connect("kokuho", "kokuho", "PASSWORD_PLACEHOLDER", -1)
            ' Only the first table of the returned DataSet is handed to the report.
            oDs = dbCls.ExecuteSql3(str_Sql, -1)
            ' Reset clears any earlier report definition and data sources, so the one source added
            ' below is the only one.
            ReportViewer1.Reset()
            '帳票ファイルの設定
            ReportViewer1.LocalReport.ReportPath = RDLC_ReportPath & "基021F1印.rdlc"
            ' This name must match the dataset name declared inside the RDLC file, or the report
            ' finds no data.
            oRs.Name = "DataSet1"     'データセットフィールド名
            oRs.Value = oDs.Tables(0) 'データテーブルをセット
            'レポートにデータセットを追加
            ReportViewer1.LocalReport.DataSources.Add(oRs)

            '-------------------------------------------------------------------------
            'PDFファイル（TYPE="application/pdf"）を作成
            Dim mimeType As String = Nothing
            Dim encoding As String = Nothing
            Dim fileNameExtension As String = Nothing
            Dim warnings() As Microsoft.Reporting.WebForms.Warning = Nothing
            Dim streamids() As String = Nothing
            Dim bytes() As Byte

            ' Renders with no device info; the out parameters are filled but only the byte array
            ' is used.
            bytes = ReportViewer1.LocalReport.Render(
                "PDF", Nothing, mimeType, encoding, fileNameExtension,
                streamids, warnings)
            '"クライアント側にストリームを書き込む
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End stops the request by raising ThreadAbortException; the empty handler
            ' below catches it so it is not shown as an error, and Finally still disconnects.
            Response.End()

            oDs.Dispose()
            oRs = Nothing
        Catch tae As Threading.ThreadAbortException
        Catch ex As Exception
            ' Any other failure is reported to the browser as a script alert that names this
            ' method.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs after success, after the abort raised by Response.End, and after errors.
            dbCls.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the full statement text for the current page fields. Each column is aliased with its
    ''' table prefix (tb1_, tb2_, hm1_ and so on), so same-named columns such as TNM from two
    ''' masters stay distinct in the result.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim Sql As String = ""

        Sql = "select "
        Sql += " tb1.年度 as tb1_年度"
        Sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql += ",tb1.保険者番号 as tb1_保険者番号"
        Sql += ",tb1.省令8条 as tb1_省令8条"
        Sql += ",tb1.H011I as tb1_H011I"
        Sql += ",tb1.H012I as tb1_H012I"
        Sql += ",tb1.H013I as tb1_H013I"
        Sql += ",tb1.H014I as tb1_H014I"
        Sql += ",tb1.H015I as tb1_H015I"
        Sql += ",tb1.H016I as tb1_H016I"
        Sql += ",tb1.H017I as tb1_H017I"
        Sql += ",tb1.H018I as tb1_H018I"
        Sql += ",tb1.H019I as tb1_H019I"
        Sql += ",tb1.H020I as tb1_H020I"
        Sql += ",tb1.H022I as tb1_H022I"
        Sql += ",tb1.H02201 as tb1_H02201"
        Sql += ",tb1.H02202 as tb1_H02202"
        Sql += ",tb1.H02203 as tb1_H02203"
        Sql += ",tb1.H02204 as tb1_H02204"
        Sql += ",tb1.H04101 as tb1_H04101"
        Sql += ",tb1.H04102 as tb1_H04102"
        Sql += ",tb1.H04103 as tb1_H04103"
        Sql += ",tb1.H04104 as tb1_H04104"
        Sql += ",tb1.H01101 as tb1_H01101"
        Sql += ",tb1.H01102 as tb1_H01102"
        Sql += ",tb1.H01103 as tb1_H01103"
        Sql += ",tb1.H01104 as tb1_H01104"
        Sql += ",tb1.H01201 as tb1_H01201"
        Sql += ",tb1.H01202 as tb1_H01202"
        Sql += ",tb1.H01203 as tb1_H01203"
        Sql += ",tb1.H01204 as tb1_H01204"
        Sql += ",tb1.H01301 as tb1_H01301"
        Sql += ",tb1.H01302 as tb1_H01302"
        Sql += ",tb1.H01303 as tb1_H01303"
        Sql += ",tb1.H01304 as tb1_H01304"
        Sql += ",tb1.H01401 as tb1_H01401"
        Sql += ",tb1.H01402 as tb1_H01402"
        Sql += ",tb1.H01403 as tb1_H01403"
        Sql += ",tb1.H01404 as tb1_H01404"
        Sql += ",tb1.H01501 as tb1_H01501"
        Sql += ",tb1.H01502 as tb1_H01502"
        Sql += ",tb1.H01503 as tb1_H01503"
        Sql += ",tb1.H01504 as tb1_H01504"
        Sql += ",tb1.H01601 as tb1_H01601"
        Sql += ",tb1.H01602 as tb1_H01602"
        Sql += ",tb1.H01603 as tb1_H01603"
        Sql += ",tb1.H01604 as tb1_H01604"
        Sql += ",tb1.H01701 as tb1_H01701"
        Sql += ",tb1.H01702 as tb1_H01702"
        Sql += ",tb1.H01703 as tb1_H01703"
        Sql += ",tb1.H01704 as tb1_H01704"
        Sql += ",tb1.H01801 as tb1_H01801"
        Sql += ",tb1.H01802 as tb1_H01802"
        Sql += ",tb1.H01803 as tb1_H01803"
        Sql += ",tb1.H01804 as tb1_H01804"
        Sql += ",tb1.H01901 as tb1_H01901"
        Sql += ",tb1.H01902 as tb1_H01902"
        Sql += ",tb1.H01903 as tb1_H01903"
        Sql += ",tb1.H01904 as tb1_H01904"
        Sql += ",tb1.H02001 as tb1_H02001"
        Sql += ",tb1.H02002 as tb1_H02002"
        Sql += ",tb1.H02003 as tb1_H02003"
        Sql += ",tb1.H02004 as tb1_H02004"
        Sql += ",tb1.H01001 as tb1_H01001"
        Sql += ",tb1.H01002 as tb1_H01002"
        Sql += ",tb1.H01003 as tb1_H01003"
        Sql += ",tb1.H01004 as tb1_H01004"
        Sql += ",tb2.H024I as tb2_H024I"
        Sql += ",tb2.H023I as tb2_H023I"
        Sql += ",tb2.H025I as tb2_H025I"
        Sql += ",tb2.H026I as tb2_H026I"
        Sql += ",tb2.H053I as tb2_H053I"
        Sql += ",tb2.H063I as tb2_H063I"
        Sql += ",tb2.H064I as tb2_H064I"
        Sql += ",tb2.H054I as tb2_H054I"
        Sql += ",tb2.H055I as tb2_H055I"
        Sql += ",tb2.H065I as tb2_H065I"
        Sql += ",tb2.H066I as tb2_H066I"
        Sql += ",tb2.H056I as tb2_H056I"
        Sql += ",tb2.H057I as tb2_H057I"
        Sql += ",tb2.H058I as tb2_H058I"
        Sql += ",tb2.H059I as tb2_H059I"
        Sql += ",tb2.H060I as tb2_H060I"
        Sql += ",tb2.H02301 as tb2_H02301"
        Sql += ",tb2.H02302 as tb2_H02302"
        Sql += ",tb2.H02303 as tb2_H02303"
        Sql += ",tb2.H02304 as tb2_H02304"
        Sql += ",tb2.H02401 as tb2_H02401"
        Sql += ",tb2.H02402 as tb2_H02402"
        Sql += ",tb2.H02403 as tb2_H02403"
        Sql += ",tb2.H02404 as tb2_H02404"
        Sql += ",tb2.H02501 as tb2_H02501"
        Sql += ",tb2.H02502 as tb2_H02502"
        Sql += ",tb2.H02503 as tb2_H02503"
        Sql += ",tb2.H02504 as tb2_H02504"
        Sql += ",tb2.H02601 as tb2_H02601"
        Sql += ",tb2.H02602 as tb2_H02602"
        Sql += ",tb2.H02603 as tb2_H02603"
        Sql += ",tb2.H02604 as tb2_H02604"
        Sql += ",tb2.H05301 as tb2_H05301"
        Sql += ",tb2.H05302 as tb2_H05302"
        Sql += ",tb2.H05303 as tb2_H05303"
        Sql += ",tb2.H05304 as tb2_H05304"
        Sql += ",tb2.H06301 as tb2_H06301"
        Sql += ",tb2.H06302 as tb2_H06302"
        Sql += ",tb2.H06303 as tb2_H06303"
        Sql += ",tb2.H06304 as tb2_H06304"
        Sql += ",tb2.H05401 as tb2_H05401"
        Sql += ",tb2.H05402 as tb2_H05402"
        Sql += ",tb2.H05403 as tb2_H05403"
        Sql += ",tb2.H05404 as tb2_H05404"
        Sql += ",tb2.H06401 as tb2_H06401"
        Sql += ",tb2.H06402 as tb2_H06402"
        Sql += ",tb2.H06403 as tb2_H06403"
        Sql += ",tb2.H06404 as tb2_H06404"
        Sql += ",tb2.H05501 as tb2_H05501"
        Sql += ",tb2.H05502 as tb2_H05502"
        Sql += ",tb2.H05503 as tb2_H05503"
        Sql += ",tb2.H05504 as tb2_H05504"
        Sql += ",tb2.H06501 as tb2_H06501"
        Sql += ",tb2.H06502 as tb2_H06502"
        Sql += ",tb2.H06503 as tb2_H06503"
        Sql += ",tb2.H06504 as tb2_H06504"
        Sql += ",tb2.H05601 as tb2_H05601"
        Sql += ",tb2.H05602 as tb2_H05602"
        Sql += ",tb2.H05603 as tb2_H05603"
        Sql += ",tb2.H05604 as tb2_H05604"
        Sql += ",tb2.H06601 as tb2_H06601"
        Sql += ",tb2.H06602 as tb2_H06602"
        Sql += ",tb2.H06603 as tb2_H06603"
        Sql += ",tb2.H06604 as tb2_H06604"
        Sql += ",tb2.H05701 as tb2_H05701"
        Sql += ",tb2.H05702 as tb2_H05702"
        Sql += ",tb2.H05703 as tb2_H05703"
        Sql += ",tb2.H05704 as tb2_H05704"
        Sql += ",tb2.H05801 as tb2_H05801"
        Sql += ",tb2.H05802 as tb2_H05802"
        Sql += ",tb2.H05803 as tb2_H05803"
        Sql += ",tb2.H05804 as tb2_H05804"
        Sql += ",tb2.H05901 as tb2_H05901"
        Sql += ",tb2.H05902 as tb2_H05902"
        Sql += ",tb2.H05903 as tb2_H05903"
        Sql += ",tb2.H05904 as tb2_H05904"
        Sql += ",tb2.H06001 as tb2_H06001"
        Sql += ",tb2.H06002 as tb2_H06002"
        Sql += ",tb2.H06003 as tb2_H06003"
        Sql += ",tb2.H06004 as tb2_H06004"
        Sql += ",tb3.H093I as tb3_H093I"
        Sql += ",tb3.H094I as tb3_H094I"
        Sql += ",tb3.H095I as tb3_H095I"
        Sql += ",tb3.H096I as tb3_H096I"
        Sql += ",tb3.H113I as tb3_H113I"
        Sql += ",tb3.H114I as tb3_H114I"
        Sql += ",tb3.H115I as tb3_H115I"
        Sql += ",tb3.H116I as tb3_H116I"
        Sql += ",tb3.H09301 as tb3_H09301"
        Sql += ",tb3.H09302 as tb3_H09302"
        Sql += ",tb3.H09303 as tb3_H09303"
        Sql += ",tb3.H09304 as tb3_H09304"
        Sql += ",tb3.H11301 as tb3_H11301"
        Sql += ",tb3.H11302 as tb3_H11302"
        Sql += ",tb3.H11303 as tb3_H11303"
        Sql += ",tb3.H11304 as tb3_H11304"
        Sql += ",tb3.H09401 as tb3_H09401"
        Sql += ",tb3.H09402 as tb3_H09402"
        Sql += ",tb3.H09403 as tb3_H09403"
        Sql += ",tb3.H09404 as tb3_H09404"
        Sql += ",tb3.H11401 as tb3_H11401"
        Sql += ",tb3.H11402 as tb3_H11402"
        Sql += ",tb3.H11403 as tb3_H11403"
        Sql += ",tb3.H11404 as tb3_H11404"
        Sql += ",tb3.H09501 as tb3_H09501"
        Sql += ",tb3.H09502 as tb3_H09502"
        Sql += ",tb3.H09503 as tb3_H09503"
        Sql += ",tb3.H09504 as tb3_H09504"
        Sql += ",tb3.H11501 as tb3_H11501"
        Sql += ",tb3.H11502 as tb3_H11502"
        Sql += ",tb3.H11503 as tb3_H11503"
        Sql += ",tb3.H11504 as tb3_H11504"
        Sql += ",tb3.H09601 as tb3_H09601"
        Sql += ",tb3.H09602 as tb3_H09602"
        Sql += ",tb3.H09603 as tb3_H09603"
        Sql += ",tb3.H09604 as tb3_H09604"
        Sql += ",tb3.H11601 as tb3_H11601"
        Sql += ",tb3.H11602 as tb3_H11602"
        Sql += ",tb3.H11603 as tb3_H11603"
        Sql += ",tb3.H11604 as tb3_H11604"

        ' The master tables are left joined, so these names come back null when no master row
        ' matches.
        Sql += ", hm1.TNM as hm1_TNM"
        Sql += ", hm1.HNM as hm1_HNM"
        Sql += ", tm1.TNM as tm1_TNM"
        ' Shows the old code when one is set: oldhcd 7 gives "007"; otherwise hcd 12 gives "012".
        ' FM000 pads to three digits without a leading blank.
        Sql += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        Sql += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' The check time is returned as 24-hour text, for example 14:05:09.
        Sql += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        Sql += ", gm1.GENGO as gm1_GENGO"
        Sql += ", gm1.SDATE as gm1_SDATE"
        Sql += ", gm2.GENGO as gm2_GENGO"
        Sql += ", gm2.SDATE as gm2_SDATE"
        Sql += ", gm3.GENGO as gm3_GENGO"
        Sql += ", gm3.SDATE as gm3_SDATE"

        Dim w_dt As Date
        ' And binds tighter than Or, so the test is (1 to 299) or 0 or 999. Example: insurer 150
        ' with month 2023-06-01 gives 2023-03-01; insurer 300 gives 2023-04-01. IIf evaluates both
        ' DateAdd calls either way.
        w_dt = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The shifted date is placed in the query as a literal column, using the Date's default
        ' string conversion.
        Sql += ",'" & w_dt & "' as stuki"

        Sql += " from 様式21HF1 as tb1"
        ' Inner joins: an insurer appears only when all three form tables have a row for the same
        ' year, prefecture and insurer.
        Sql += " inner join 様式21HF12 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        Sql += " inner join 様式21HF13 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        Sql += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        Sql += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        ' The grouping collapses identical status rows, but rows that differ in any grouped column
        ' each still join, which can give an insurer more than one output row. Only rows with DIV
        ' 'K' are matched.
        Sql += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' Each GENGO join picks the era whose SDATE to EDATE range contains the date. The
        ' comparison uses yyyyMMdd strings, which sort in the same order as dates. gm1 uses the
        ' year, gm2 the month and gm3 the shifted date.
        Sql += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql += " left join GENGO as gm3 on gm3.SDATE <= '" & w_dt.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & w_dt.ToString("yyyyMMdd") & "'"

        ' The year is written with the Date's default string conversion, unlike the yyyyMMdd text
        ' used in the era joins.
        Sql += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        Sql += " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " "
        ' gikbn1 is written into the SQL as a constant, so only one of the two branches can be
        ' true for a given request.
        Sql += " and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")  or  ( " & gikbn1.ToString() & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))"
        ' Keeps insurers whose selection row for this year has Y021F = 1; when there is no row,
        ' the subquery yields NULL, which fails the test, so the insurer is left out.
        Sql += " and   (select Y021F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"


        ' Sorts by year, prefecture and insurer, so the report lists insurers in number order.
        Sql += " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"

        Sql += ";"

        Return Sql

    End Function
    ''' <summary>
    ''' Escapes both messages with JavaScriptStringEncode, so quotes and backslashes cannot break
    ''' the alert literal. The two messages are joined with a JavaScript newline escape, and the
    ''' script is written straight into the response.
    ''' </summary>
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        Dim mbuf As String = "<script language=javascript>"
        mbuf += "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        mbuf += "</script>"
        Response.Write(mbuf)
    End Sub

End Class
