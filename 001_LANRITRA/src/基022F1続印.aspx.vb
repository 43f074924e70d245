' Renders rows from the 様式22HF1N, 様式22HF12N and 様式22HF13N tables as a PDF report and streams it
' straight to the browser as the whole response. Page_Load copies the session parameters into page
' fields, then calls Sql_Select_Set, which turns those fields into one SELECT that joins the three
' tables with the insurer, prefecture, check-status and era lookups. The first table of the result
' is bound as "DataSet1" to the RDLC file at the application root, rendered to PDF bytes and
' written out. Failures other than the thread abort from ending the response show up as a
' JavaScript alert through JMsgBox. The ODBC connection is closed in Finally on every path out of
' the Try.
Imports Microsoft.Reporting.WebForms
Imports Microsoft.Reporting

Public Class 基022F1続印
    Inherits System.Web.UI.Page

    '   共通宣言
    Dim guserid As String                           ' ﾛｸﾞｲﾝﾕｰｻﾞｰID
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                    ' 県コード
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                      ' 保険者コード
    Dim gﾈﾝｹﾞﾂ As Date                              ' HPの年月
    Dim gﾈﾝﾄﾞ As Date                               ' HPの年度初日
    Dim gdiv As Integer                             ' 1=国保組合 2=後期高齢
    Dim gmenu As String                             ' ﾒﾆｭｰ選択
    Dim gikbn1 As Integer                           ' 0=健康保険組合 1=後期高齢 全体=2
    Dim gikbn2 As Integer                           ' 0=後期高齢 1=国保組合
    Dim gikbn3 As Integer                           ' 1=一般 2=退職
    Dim gskbn1 As String                            ' 0=複数月 1=単月
    Dim gskbn2 As String                            ' 内訳用
    Dim gskbn3 As String                            ' 0=提出分 1=確定給付
    Dim gchkkey As String
    Dim gupdchk(8) As String

    '   共通クラス
    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct

    ''' <summary>
    ''' Runs the whole job in one request: check the session, copy the parameters, build the SQL,
    ''' query, bind, render and write the PDF. No page markup is sent after the PDF, because the
    ''' response is ended once the bytes are written.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Without the parameter structure there is no year or insurer to query. Response.Redirect
        ' with one argument ends the request, so the code below never runs with empty fields.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        '   共通情報設定
        guserid = pm.guserid                            ' ﾛｸﾞｲﾝﾕｰｻﾞｰID
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ            ' 県コード
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ                ' 保険者コード
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                              ' HPの年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                                ' HPの年度初日
        gdiv = pm.gdiv                                  ' 1=国保組合 2=後期高齢
        gmenu = pm.gmenu                                ' ﾒﾆｭｰ選択
        gikbn1 = pm.gikbn1                              ' 0=健康保険組合 1=後期高齢 全体=2
        gikbn2 = pm.gikbn2                              ' 0=後期高齢 1=国保組合
        gikbn3 = pm.gikbn3                              ' 1=一般 2=退職
        gskbn1 = pm.gskbn1                              ' 0=複数月 1=単月
        gskbn2 = pm.gskbn2                              ' 内訳用
        gskbn3 = pm.gskbn3                              ' 0=提出分 1=確定給付

        '   ﾁｪｯｸｷｰ編集
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        Dim wApplicationPath As String
        ' Maps the application root to a physical folder. The RDLC file is looked up directly
        ' under it, so moving the report file means changing the path built from this value.
        wApplicationPath = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        '   ＤＢレコード読込み
        Dim cnDB As OdbcDbIf = New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim rptDS As New ReportDataSource
        '
        Dim strSQL As String
        strSQL = Sql_Select_Set()

        ' Everything that touches the database or the response is inside this Try, so the Finally
        ' below can close the connection whether rendering succeeds, fails or is cut short by
        ' Response.End.
        Try
            '   ＤＢのコネクションを確立する
            cnDB.Connect("kokuho", "kokuho", "kokuho", -1)

            '   SELECT SQL実行(マルチ結果セット)
            ds = cnDB.ExecuteSql3(strSQL, -1)

            '   RDLC読込み
            ReportViewer1.Reset()
            '   RDLCファイルを指定します
            ReportViewer1.LocalReport.ReportPath = wApplicationPath & "基022F1続印.rdlc"
            ' The name must match the dataset name declared inside the RDLC. Only the first result
            ' table is bound, and its column aliases (tb1_..., tb2_..., hm1_HNM, stuki and so on)
            ' must match the report's field definitions.
            rptDS.Name = "DataSet1"
            rptDS.Value = ds.Tables(0)
            '   RDLCファイル用のデータセットをセット
            ReportViewer1.LocalReport.DataSources.Add(rptDS)

            '出力方式設定
            Dim mimeType As String = Nothing
            Dim encoding As String = Nothing
            Dim extension As String = Nothing
            Dim streamids As String() = Nothing
            Dim warnings As Microsoft.Reporting.WebForms.Warning() = Nothing

            'ページのレンダー呼出し
            Dim renderBytes As Byte()
            ' Renders the local report to PDF with no device info. The remaining arguments are
            ' output parameters that receive the MIME type, encoding, extension, stream ids and
            ' warnings; none of them is read afterwards.
            renderBytes = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamids, warnings)
            Response.ContentType = "Application/pdf"

            ' Sends the raw PDF bytes as the response body. Response.End then stops the request by
            ' raising ThreadAbortException.
            Response.BinaryWrite(renderBytes)
            Response.End()

            ds.Dispose()
            rptDS = Nothing

        Catch ex As System.Threading.ThreadAbortException
            '  例外処理しない
        Catch ex As Exception
            ' Any other failure, such as a connection, SQL or rendering error, is written as an
            ' alert script carrying the method name and the exception text.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs on success, on the swallowed abort and on errors alike, so the connection
            ' opened above is always released.
            cnDB.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Builds one SELECT over the three form tables. Every column is aliased with its table prefix,
    ''' for example tb1.H011I becomes tb1_H011I, so that same-named columns from different tables
    ''' stay distinct in the single result table the report reads.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim strSQL As String = ""

        strSQL = "select "
        strSQL += " tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        strSQL += ",tb1.H011I as tb1_H011I"
        strSQL += ",tb1.H012I as tb1_H012I"
        strSQL += ",tb1.H013I as tb1_H013I"
        strSQL += ",tb1.H014I as tb1_H014I"
        strSQL += ",tb1.H015I as tb1_H015I"
        strSQL += ",tb1.H016I as tb1_H016I"
        strSQL += ",tb1.H017I as tb1_H017I"
        strSQL += ",tb1.H018I as tb1_H018I"
        strSQL += ",tb1.H019I as tb1_H019I"
        strSQL += ",tb1.H020I as tb1_H020I"
        strSQL += ",tb1.H022I as tb1_H022I"
        strSQL += ",tb1.H02201 as tb1_H02201"
        strSQL += ",tb1.H02202 as tb1_H02202"
        strSQL += ",tb1.H02203 as tb1_H02203"
        strSQL += ",tb1.H02204 as tb1_H02204"
        strSQL += ",tb1.H04101 as tb1_H04101"
        strSQL += ",tb1.H04102 as tb1_H04102"
        strSQL += ",tb1.H04103 as tb1_H04103"
        strSQL += ",tb1.H04104 as tb1_H04104"
        strSQL += ",tb1.H01101 as tb1_H01101"
        strSQL += ",tb1.H01102 as tb1_H01102"
        strSQL += ",tb1.H01103 as tb1_H01103"
        strSQL += ",tb1.H01104 as tb1_H01104"
        strSQL += ",tb1.H01201 as tb1_H01201"
        strSQL += ",tb1.H01202 as tb1_H01202"
        strSQL += ",tb1.H01203 as tb1_H01203"
        strSQL += ",tb1.H01204 as tb1_H01204"
        strSQL += ",tb1.H01301 as tb1_H01301"
        strSQL += ",tb1.H01302 as tb1_H01302"
        strSQL += ",tb1.H01303 as tb1_H01303"
        strSQL += ",tb1.H01304 as tb1_H01304"
        strSQL += ",tb1.H01401 as tb1_H01401"
        strSQL += ",tb1.H01402 as tb1_H01402"
        strSQL += ",tb1.H01403 as tb1_H01403"
        strSQL += ",tb1.H01404 as tb1_H01404"
        strSQL += ",tb1.H01501 as tb1_H01501"
        strSQL += ",tb1.H01502 as tb1_H01502"
        strSQL += ",tb1.H01503 as tb1_H01503"
        strSQL += ",tb1.H01504 as tb1_H01504"
        strSQL += ",tb1.H01601 as tb1_H01601"
        strSQL += ",tb1.H01602 as tb1_H01602"
        strSQL += ",tb1.H01603 as tb1_H01603"
        strSQL += ",tb1.H01604 as tb1_H01604"
        strSQL += ",tb1.H01701 as tb1_H01701"
        strSQL += ",tb1.H01702 as tb1_H01702"
        strSQL += ",tb1.H01703 as tb1_H01703"
        strSQL += ",tb1.H01704 as tb1_H01704"
        strSQL += ",tb1.H01801 as tb1_H01801"
        strSQL += ",tb1.H01802 as tb1_H01802"
        strSQL += ",tb1.H01803 as tb1_H01803"
        strSQL += ",tb1.H01804 as tb1_H01804"
        strSQL += ",tb1.H01901 as tb1_H01901"
        strSQL += ",tb1.H01902 as tb1_H01902"
        strSQL += ",tb1.H01903 as tb1_H01903"
        strSQL += ",tb1.H01904 as tb1_H01904"
        strSQL += ",tb1.H02001 as tb1_H02001"
        strSQL += ",tb1.H02002 as tb1_H02002"
        strSQL += ",tb1.H02003 as tb1_H02003"
        strSQL += ",tb1.H02004 as tb1_H02004"
        strSQL += ",tb1.H01001 as tb1_H01001"
        strSQL += ",tb1.H01002 as tb1_H01002"
        strSQL += ",tb1.H01003 as tb1_H01003"
        strSQL += ",tb1.H01004 as tb1_H01004"
        strSQL += ",tb2.H024I as tb2_H024I"
        strSQL += ",tb2.H023I as tb2_H023I"
        strSQL += ",tb2.H025I as tb2_H025I"
        strSQL += ",tb2.H026I as tb2_H026I"
        strSQL += ",tb2.H053I as tb2_H053I"
        strSQL += ",tb2.H063I as tb2_H063I"
        strSQL += ",tb2.H064I as tb2_H064I"
        strSQL += ",tb2.H054I as tb2_H054I"
        strSQL += ",tb2.H055I as tb2_H055I"
        strSQL += ",tb2.H065I as tb2_H065I"
        strSQL += ",tb2.H066I as tb2_H066I"
        strSQL += ",tb2.H056I as tb2_H056I"
        strSQL += ",tb2.H057I as tb2_H057I"
        strSQL += ",tb2.H058I as tb2_H058I"
        strSQL += ",tb2.H059I as tb2_H059I"
        strSQL += ",tb2.H060I as tb2_H060I"
        strSQL += ",tb2.H02301 as tb2_H02301"
        strSQL += ",tb2.H02302 as tb2_H02302"
        strSQL += ",tb2.H02303 as tb2_H02303"
        strSQL += ",tb2.H02304 as tb2_H02304"
        strSQL += ",tb2.H02401 as tb2_H02401"
        strSQL += ",tb2.H02402 as tb2_H02402"
        strSQL += ",tb2.H02403 as tb2_H02403"
        strSQL += ",tb2.H02404 as tb2_H02404"
        strSQL += ",tb2.H02501 as tb2_H02501"
        strSQL += ",tb2.H02502 as tb2_H02502"
        strSQL += ",tb2.H02503 as tb2_H02503"
        strSQL += ",tb2.H02504 as tb2_H02504"
        strSQL += ",tb2.H02601 as tb2_H02601"
        strSQL += ",tb2.H02602 as tb2_H02602"
        strSQL += ",tb2.H02603 as tb2_H02603"
        strSQL += ",tb2.H02604 as tb2_H02604"
        strSQL += ",tb2.H05301 as tb2_H05301"
        strSQL += ",tb2.H05302 as tb2_H05302"
        strSQL += ",tb2.H05303 as tb2_H05303"
        strSQL += ",tb2.H05304 as tb2_H05304"
        strSQL += ",tb2.H06301 as tb2_H06301"
        strSQL += ",tb2.H06302 as tb2_H06302"
        strSQL += ",tb2.H06303 as tb2_H06303"
        strSQL += ",tb2.H06304 as tb2_H06304"
        strSQL += ",tb2.H05401 as tb2_H05401"
        strSQL += ",tb2.H05402 as tb2_H05402"
        strSQL += ",tb2.H05403 as tb2_H05403"
        strSQL += ",tb2.H05404 as tb2_H05404"
        strSQL += ",tb2.H06401 as tb2_H06401"
        strSQL += ",tb2.H06402 as tb2_H06402"
        strSQL += ",tb2.H06403 as tb2_H06403"
        strSQL += ",tb2.H06404 as tb2_H06404"
        strSQL += ",tb2.H05501 as tb2_H05501"
        strSQL += ",tb2.H05502 as tb2_H05502"
        strSQL += ",tb2.H05503 as tb2_H05503"
        strSQL += ",tb2.H05504 as tb2_H05504"
        strSQL += ",tb2.H06501 as tb2_H06501"
        strSQL += ",tb2.H06502 as tb2_H06502"
        strSQL += ",tb2.H06503 as tb2_H06503"
        strSQL += ",tb2.H06504 as tb2_H06504"
        strSQL += ",tb2.H05601 as tb2_H05601"
        strSQL += ",tb2.H05602 as tb2_H05602"
        strSQL += ",tb2.H05603 as tb2_H05603"
        strSQL += ",tb2.H05604 as tb2_H05604"
        strSQL += ",tb2.H06601 as tb2_H06601"
        strSQL += ",tb2.H06602 as tb2_H06602"
        strSQL += ",tb2.H06603 as tb2_H06603"
        strSQL += ",tb2.H06604 as tb2_H06604"
        strSQL += ",tb2.H05701 as tb2_H05701"
        strSQL += ",tb2.H05702 as tb2_H05702"
        strSQL += ",tb2.H05703 as tb2_H05703"
        strSQL += ",tb2.H05704 as tb2_H05704"
        strSQL += ",tb2.H05801 as tb2_H05801"
        strSQL += ",tb2.H05802 as tb2_H05802"
        strSQL += ",tb2.H05803 as tb2_H05803"
        strSQL += ",tb2.H05804 as tb2_H05804"
        strSQL += ",tb2.H05901 as tb2_H05901"
        strSQL += ",tb2.H05902 as tb2_H05902"
        strSQL += ",tb2.H05903 as tb2_H05903"
        strSQL += ",tb2.H05904 as tb2_H05904"
        strSQL += ",tb2.H06001 as tb2_H06001"
        strSQL += ",tb2.H06002 as tb2_H06002"
        strSQL += ",tb2.H06003 as tb2_H06003"
        strSQL += ",tb2.H06004 as tb2_H06004"
        strSQL += ",tb3.H093I as tb3_H093I"
        strSQL += ",tb3.H094I as tb3_H094I"
        strSQL += ",tb3.H095I as tb3_H095I"
        strSQL += ",tb3.H096I as tb3_H096I"
        strSQL += ",tb3.H113I as tb3_H113I"
        strSQL += ",tb3.H114I as tb3_H114I"
        strSQL += ",tb3.H115I as tb3_H115I"
        strSQL += ",tb3.H116I as tb3_H116I"
        strSQL += ",tb3.H09301 as tb3_H09301"
        strSQL += ",tb3.H09302 as tb3_H09302"
        strSQL += ",tb3.H09303 as tb3_H09303"
        strSQL += ",tb3.H09304 as tb3_H09304"
        strSQL += ",tb3.H11301 as tb3_H11301"
        strSQL += ",tb3.H11302 as tb3_H11302"
        strSQL += ",tb3.H11303 as tb3_H11303"
        strSQL += ",tb3.H11304 as tb3_H11304"
        strSQL += ",tb3.H09401 as tb3_H09401"
        strSQL += ",tb3.H09402 as tb3_H09402"
        strSQL += ",tb3.H09403 as tb3_H09403"
        strSQL += ",tb3.H09404 as tb3_H09404"
        strSQL += ",tb3.H11401 as tb3_H11401"
        strSQL += ",tb3.H11402 as tb3_H11402"
        strSQL += ",tb3.H11403 as tb3_H11403"
        strSQL += ",tb3.H11404 as tb3_H11404"
        strSQL += ",tb3.H09501 as tb3_H09501"
        strSQL += ",tb3.H09502 as tb3_H09502"
        strSQL += ",tb3.H09503 as tb3_H09503"
        strSQL += ",tb3.H09504 as tb3_H09504"
        strSQL += ",tb3.H11501 as tb3_H11501"
        strSQL += ",tb3.H11502 as tb3_H11502"
        strSQL += ",tb3.H11503 as tb3_H11503"
        strSQL += ",tb3.H11504 as tb3_H11504"
        strSQL += ",tb3.H09601 as tb3_H09601"
        strSQL += ",tb3.H09602 as tb3_H09602"
        strSQL += ",tb3.H09603 as tb3_H09603"
        strSQL += ",tb3.H09604 as tb3_H09604"
        strSQL += ",tb3.H11601 as tb3_H11601"
        strSQL += ",tb3.H11602 as tb3_H11602"
        strSQL += ",tb3.H11603 as tb3_H11603"
        strSQL += ",tb3.H11604 as tb3_H11604"
        ' The insurer and prefecture names come through left joins, so a missing master row leaves
        ' these columns null instead of dropping the form row.
        strSQL += ", hm1.TNM as hm1_TNM"
        strSQL += ", hm1.HNM as hm1_HNM"
        strSQL += ", tm1.TNM as tm1_TNM"
        ' Shows the insurer code as three digits, preferring oldhcd when it is positive. For
        ' example, oldhcd 7 prints "007"; an oldhcd of 0 falls back to hcd.
        strSQL += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Only the time-of-day part of the check time is sent, formatted on the 24-hour clock.
        strSQL += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        strSQL += ", gm1.GENGO as gm1_GENGO"
        strSQL += ", gm1.SDATE as gm1_SDATE"
        strSQL += ", gm2.GENGO as gm2_GENGO"
        strSQL += ", gm2.SDATE as gm2_SDATE"
        strSQL += ", gm3.GENGO as gm3_GENGO"
        strSQL += ", gm3.SDATE as gm3_SDATE"


        ' In VB, And binds tighter than Or, so the test reads (1 to 299) or 0 or 999. An insurer
        ' number of 150, 0 or 999 gives the month three months before gﾈﾝｹﾞﾂ; 300 gives two months
        ' before. IIf evaluates both DateAdd calls, which here has no side effect.
        Dim w_stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' Adds the computed month as a constant text column on every row. The Date is converted
        ' with the default string conversion, unlike the yyyyMMdd form used in the era join below.
        strSQL += ",'" & w_stuki & "' as stuki"

        ' The inner joins keep a row only when all three tables have an entry for the same year,
        ' prefecture and insurer.
        strSQL += " from 様式22HF1N as tb1"
        strSQL += " inner join 様式22HF12N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        strSQL += " inner join 様式22HF13N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        strSQL += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The GROUP BY over every selected column collapses duplicate status rows, so identical
        ' entries do not multiply the report rows. Only DIV 'K' entries are joined, and a missing
        ' entry leaves the check date and time null.
        strSQL += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Picks the era whose SDATE to EDATE range covers the year start. The dates are compared
        ' as yyyyMMdd text, whose character order matches date order; gm2 and gm3 do the same for
        ' the report month and the computed month.
        strSQL += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL += " left join GENGO as gm3 on gm3.SDATE <= '" & w_stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & w_stuki.ToString("yyyyMMdd") & "'"
        ' Filters by year and prefecture, then by insurer mode. With gikbn1 = 0 only the session's
        ' insurer matches; with 1, every insurer whose master SEL is 1 matches; any other value, 2
        ' included, matches no row. Each row also needs Y022FN = 1 in 基様式選択表 for that year.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))  and   (select Y022FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        ' Sorting by year, prefecture and insurer gives the report its row order when more than
        ' one insurer is selected.
        strSQL += " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        strSQL += ";"

        Return (strSQL)

    End Function

    ''' <summary>
    ''' Writes an inline script that shows both messages in one browser alert, separated by a line
    ''' break.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim pMsg As String
        pMsg = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and control characters, so an exception message
        ' containing an apostrophe cannot end the alert's string literal early. The literal \n
        ' becomes a newline inside the JavaScript string.
        pMsg = pMsg & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        pMsg = pMsg & "<" & "/script>"
        Response.Write(pMsg)
    End Sub

End Class
