' Produces a PDF of the 様式23HF01 and 様式23HF012 data for the session's year and insurer by
' rendering a local RDLC report and streaming it as the response. Page_Load reads Param from the
' session, copies its values into page fields, builds the query with Sql_Select_Set, fills
' DataSet1, binds the first table to the report and writes the rendered bytes. Sql_Select_Set
' reads those fields, so it works only after they have been copied. Errors other than the thread
' abort raised by Response.End are shown through JMsgBox, and the connection is closed in Finally.
Imports Microsoft.Reporting.WebForms

Public Class 基023F1印
    Inherits System.Web.UI.Page

    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ScriptManager1 As System.Web.UI.ScriptManager
    Protected WithEvents ReportViewer1 As ReportViewer
    Protected WithEvents ObjectDataSource1 As System.Web.UI.WebControls.ObjectDataSource

    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer       'ｸﾞﾛｰﾊﾞﾙ 都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer           'ｸﾞﾛｰﾊﾞﾙ 保険者番号
    Dim gﾈﾝｹﾞﾂ As Date                 'ｸﾞﾛｰﾊﾞﾙ 処理年月
    Dim gﾈﾝﾄﾞ As Date                  'ｸﾞﾛｰﾊﾞﾙ 処理年度
    Dim gdiv As Integer                 'ｸﾞﾛｰﾊﾞﾙ データ区分
    Dim gmenu As String                 'ｸﾞﾛｰﾊﾞﾙ メニュー

    Dim gikbn1 As Integer               'ｸﾞﾛｰﾊﾞﾙ 一般区分１
    Dim gikbn2 As Integer               'ｸﾞﾛｰﾊﾞﾙ 一般区分２
    Dim gikbn3 As Integer               'ｸﾞﾛｰﾊﾞﾙ 一般区分３
    Dim gskbn1 As String                'ｸﾞﾛｰﾊﾞﾙ システム区分１
    Dim gskbn2 As String                'ｸﾞﾛｰﾊﾞﾙ システム区分２
    Dim gskbn3 As String                'ｸﾞﾛｰﾊﾞﾙ システム区分３

    Dim gchkkey As String               'ｸﾞﾛｰﾊﾞﾙ 点検キー

    Dim gupdchk As String() = New String(8) {} '排他制御用キーコード

    Dim cm As New ClsCommon         '共通クラス
    ''' <summary>
    ''' Stays Nothing until Page_Load copies Param from the session.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = Nothing

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'セッション情報の取得
        If Session("Param") Is Nothing Then
            ' Redirect ends the response, so the code below never runs with pm still Nothing.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            Me.pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        '前計算画面からの情報取得
        guserid = pm.guserid     'ユーザーＩＤ
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ    'ｸﾞﾛｰﾊﾞﾙ 都道府県番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ        'ｸﾞﾛｰﾊﾞﾙ 保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                 'ｸﾞﾛｰﾊﾞﾙ 処理年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ        'ｸﾞﾛｰﾊﾞﾙ 処理年度
        gdiv = pm.gdiv        'ｸﾞﾛｰﾊﾞﾙ データ区分
        gmenu = pm.gmenu        'ｸﾞﾛｰﾊﾞﾙ メニュー

        gikbn1 = pm.gikbn1    '一般区分１
        gikbn2 = pm.gikbn2    '一般区分２
        gikbn3 = pm.gikbn3    '一般区分３
        gskbn1 = pm.gskbn1    'システム区分１
        gskbn2 = pm.gskbn2    'システム区分２
        gskbn3 = pm.gskbn3    'システム区分３

        ' The check key has a fixed width: a four-digit year, yyyyMM, a two-digit prefecture, a
        ' three-digit insurer and a two-digit data category. For example, prefecture 1, insurer 5
        ' and category 3 give "01", "005" and "03", for 17 characters in all.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") &
                  gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")               '点検キー


        ' The physical application root, where the .rdlc file is expected.
        Dim rdlcpath As String = HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")
        Dim odbc As New OdbcDbIf
        Dim dataset As New DataSet("DataSet1")
        Dim reportdatasource As New ReportDataSource
        ' The query is built before Try, so a failure while building it is not caught by this
        ' handler.
        Dim sqlstmt As String = Sql_Select_Set()
        Try

            odbc.Connect("kokuho", "YOUR_PASSWORD", "kokuho", -1)
            dataset = odbc.ExecuteSql3(sqlstmt, -1)

            ' Reset drops any earlier report definition and data sources, so the Add below leaves
            ' exactly one "DataSet1" source.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = rdlcpath & "基023F1印.rdlc"
            ' This name must match the dataset name inside the RDLC file, or the report finds no
            ' data.
            reportdatasource.Name = "DataSet1"
            reportdatasource.Value = dataset.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(reportdatasource)

            Dim bytes As Byte()
            ' Passing Nothing for device info and the out parameters renders the PDF with default
            ' settings.
            bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End raises ThreadAbortException, so the two clean-up lines after it do not
            ' run. The empty catch absorbs the exception, and Finally still disconnects.
            Response.End()

            dataset.Dispose()
            reportdatasource = Nothing

        Catch ex As System.Threading.ThreadAbortException

        Catch ex As Exception
            ' Any other failure writes an alert script to the response instead of PDF content.
            JMsgBox("Page_Load", ex.Message)
        Finally
            odbc.Disconnect()
        End Try
    End Sub
    '
    ' 出力データ取得用SQL（マスタ）
    '
    Private Function Sql_Select_Set() As String

        ' Builds a query that returns one row per matching insurer. Every column is aliased with
        ' its table prefix (tb1_, tb2_, hm1_ and so on), so duplicate column names across the
        ' joined tables stay distinct for the report.
        Dim strSQL As String

        strSQL = ""
        strSQL = "select "
        strSQL &= " tb1.年度 as tb1_年度"                                  '＜実体 介護保険納付金分＞年度
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"                  '＜実体 介護保険納付金分＞都道府県番号
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"                      '＜実体 介護保険納付金分＞保険者番号
        strSQL &= ",tb1.省令8条 as tb1_省令8条"                            '＜実体 介護保険納付金分＞省令8条
        strSQL &= ",tb1.H011I as tb1_H011I"
        strSQL &= ",tb1.H012I as tb1_H012I"
        strSQL &= ",tb1.H013I as tb1_H013I"
        strSQL &= ",tb1.H014I as tb1_H014I"
        strSQL &= ",tb1.H015I as tb1_H015I"
        strSQL &= ",tb1.H016I as tb1_H016I"
        strSQL &= ",tb1.H017I as tb1_H017I"
        strSQL &= ",tb1.H018I as tb1_H018I"
        strSQL &= ",tb1.H019I as tb1_H019I"
        strSQL &= ",tb1.H020I as tb1_H020I"
        strSQL &= ",tb1.H022I as tb1_H022I"
        strSQL &= ",tb1.H02201 as tb1_H02201"
        strSQL &= ",tb1.H02202 as tb1_H02202"
        strSQL &= ",tb1.H02203 as tb1_H02203"
        strSQL &= ",tb1.H02204 as tb1_H02204"
        strSQL &= ",tb1.H04101 as tb1_H04101"
        strSQL &= ",tb1.H04102 as tb1_H04102"
        strSQL &= ",tb1.H04103 as tb1_H04103"
        strSQL &= ",tb1.H04104 as tb1_H04104"
        strSQL &= ",tb1.H01101 as tb1_H01101"
        strSQL &= ",tb1.H01102 as tb1_H01102"
        strSQL &= ",tb1.H01103 as tb1_H01103"
        strSQL &= ",tb1.H01104 as tb1_H01104"
        strSQL &= ",tb1.H01201 as tb1_H01201"
        strSQL &= ",tb1.H01202 as tb1_H01202"
        strSQL &= ",tb1.H01203 as tb1_H01203"
        strSQL &= ",tb1.H01204 as tb1_H01204"
        strSQL &= ",tb1.H01301 as tb1_H01301"
        strSQL &= ",tb1.H01302 as tb1_H01302"
        strSQL &= ",tb1.H01303 as tb1_H01303"
        strSQL &= ",tb1.H01304 as tb1_H01304"
        strSQL &= ",tb1.H01401 as tb1_H01401"
        strSQL &= ",tb1.H01402 as tb1_H01402"
        strSQL &= ",tb1.H01403 as tb1_H01403"
        strSQL &= ",tb1.H01404 as tb1_H01404"
        strSQL &= ",tb1.H01501 as tb1_H01501"
        strSQL &= ",tb1.H01502 as tb1_H01502"
        strSQL &= ",tb1.H01503 as tb1_H01503"
        strSQL &= ",tb1.H01504 as tb1_H01504"
        strSQL &= ",tb1.H01601 as tb1_H01601"
        strSQL &= ",tb1.H01602 as tb1_H01602"
        strSQL &= ",tb1.H01603 as tb1_H01603"
        strSQL &= ",tb1.H01604 as tb1_H01604"
        strSQL &= ",tb1.H01701 as tb1_H01701"
        strSQL &= ",tb1.H01702 as tb1_H01702"
        strSQL &= ",tb1.H01703 as tb1_H01703"
        strSQL &= ",tb1.H01704 as tb1_H01704"
        strSQL &= ",tb1.H01801 as tb1_H01801"
        strSQL &= ",tb1.H01802 as tb1_H01802"
        strSQL &= ",tb1.H01803 as tb1_H01803"
        strSQL &= ",tb1.H01804 as tb1_H01804"
        strSQL &= ",tb1.H01901 as tb1_H01901"
        strSQL &= ",tb1.H01902 as tb1_H01902"
        strSQL &= ",tb1.H01903 as tb1_H01903"
        strSQL &= ",tb1.H01904 as tb1_H01904"
        strSQL &= ",tb1.H02001 as tb1_H02001"
        strSQL &= ",tb1.H02002 as tb1_H02002"
        strSQL &= ",tb1.H02003 as tb1_H02003"
        strSQL &= ",tb1.H02004 as tb1_H02004"
        strSQL &= ",tb1.H01001 as tb1_H01001"
        strSQL &= ",tb1.H01002 as tb1_H01002"
        strSQL &= ",tb1.H01003 as tb1_H01003"
        strSQL &= ",tb1.H01004 as tb1_H01004"
        strSQL &= ",tb2.H053I as tb2_H053I"
        strSQL &= ",tb2.H054I as tb2_H054I"
        strSQL &= ",tb2.H055I as tb2_H055I"
        strSQL &= ",tb2.H056I as tb2_H056I"
        strSQL &= ",tb2.H057I as tb2_H057I"
        strSQL &= ",tb2.H058I as tb2_H058I"
        strSQL &= ",tb2.H059I as tb2_H059I"
        strSQL &= ",tb2.H060I as tb2_H060I"
        strSQL &= ",tb2.H05301 as tb2_H05301"
        strSQL &= ",tb2.H05302 as tb2_H05302"
        strSQL &= ",tb2.H05303 as tb2_H05303"
        strSQL &= ",tb2.H05304 as tb2_H05304"
        strSQL &= ",tb2.H05401 as tb2_H05401"
        strSQL &= ",tb2.H05402 as tb2_H05402"
        strSQL &= ",tb2.H05403 as tb2_H05403"
        strSQL &= ",tb2.H05404 as tb2_H05404"
        strSQL &= ",tb2.H05501 as tb2_H05501"
        strSQL &= ",tb2.H05502 as tb2_H05502"
        strSQL &= ",tb2.H05503 as tb2_H05503"
        strSQL &= ",tb2.H05504 as tb2_H05504"
        strSQL &= ",tb2.H05601 as tb2_H05601"
        strSQL &= ",tb2.H05602 as tb2_H05602"
        strSQL &= ",tb2.H05603 as tb2_H05603"
        strSQL &= ",tb2.H05604 as tb2_H05604"
        strSQL &= ",tb2.H05701 as tb2_H05701"
        strSQL &= ",tb2.H05702 as tb2_H05702"
        strSQL &= ",tb2.H05703 as tb2_H05703"
        strSQL &= ",tb2.H05704 as tb2_H05704"
        strSQL &= ",tb2.H05801 as tb2_H05801"
        strSQL &= ",tb2.H05802 as tb2_H05802"
        strSQL &= ",tb2.H05803 as tb2_H05803"
        strSQL &= ",tb2.H05804 as tb2_H05804"
        strSQL &= ",tb2.H05901 as tb2_H05901"
        strSQL &= ",tb2.H05902 as tb2_H05902"
        strSQL &= ",tb2.H05903 as tb2_H05903"
        strSQL &= ",tb2.H05904 as tb2_H05904"
        strSQL &= ",tb2.H06001 as tb2_H06001"
        strSQL &= ",tb2.H06002 as tb2_H06002"
        strSQL &= ",tb2.H06003 as tb2_H06003"
        strSQL &= ",tb2.H06004 as tb2_H06004"


        '保険者マスタ   
        strSQL &= ", hm1.TNM as hm1_TNM"   '2013/03/01追加
        strSQL &= ", hm1.HNM as hm1_HNM"

        '都道府県マスタ 
        strSQL &= ", tm1.TNM as tm1_TNM"

        ' Uses oldhcd when it is greater than zero and hcd otherwise. FM000 zero-pads to three
        ' digits with no leading space, so an oldhcd of 0 and an hcd of 7 give "007".
        strSQL &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        '調状況Ｆより最新のチェック時間を求める
        strSQL &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' The check time is sent as HH24:MI:SS text, so the report receives a preformatted string.
        strSQL &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        '元号マスタ 
        strSQL &= ", gm1.GENGO as gm1_GENGO"
        ' Three GENGO joins find the era for the year date, the processing month and stuki.
        strSQL &= ", gm1.SDATE as gm1_SDATE"
        strSQL &= ", gm2.GENGO as gm2_GENGO"
        strSQL &= ", gm2.SDATE as gm2_SDATE"
        strSQL &= ", gm3.GENGO as gm3_GENGO"
        strSQL &= ", gm3.SDATE as gm3_SDATE"


        Dim stuki As Date
        ' And binds tighter than Or, so insurer numbers 1 to 299, 0 and 999 go three months back
        ' and every other number goes two. For example, insurer 12 with gﾈﾝｹﾞﾂ in month 6 gives
        ' month 3, and insurer 300 gives month 4. IIf evaluates both DateAdd calls and returns
        ' Object, which is converted to Date.
        stuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' stuki is embedded as a quoted constant column in its default string form.
        strSQL &= ",'" & stuki & "' as stuki"

        strSQL &= " from 様式23HF01 as tb1"
        ' This is an inner join, so an insurer without a 様式23HF012 row is left out of the report.
        strSQL &= " inner join 様式23HF012 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        '保険者マスタ 
        strSQL &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"

        '都道府県マスタ
        strSQL &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        '調状況Ｆより最新のチェック時間を求める（印刷Ｆ=0:健保組合、印刷Ｆ=1:国保組合）（データ区分='K':チェックシートより）
        strSQL &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        '元号マスタ
        strSQL &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        ' The era row is the one whose SDATE..EDATE range contains the date, compared as
        ' eight-digit yyyyMMdd strings. If no row matches, the left join yields null era columns.
        strSQL &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"

        strSQL &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        strSQL &= "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() '(00:全て) 2012/03変更
        ' When gikbn1 is 0, only the session insurer is selected. When it is 1, every insurer in
        ' the prefecture whose 保険者マスタ.SEL is 1 is selected. Any other value matches no rows.
        strSQL &= "  and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")  or  ( " & gikbn1.ToString() & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))"
        '改良　2016
        strSQL &= "  and   (select Y023F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"    '2013/04/01

        ' Rows come out by year, prefecture and insurer, which gives the page order of the PDF.
        strSQL &= " ORDER BY " & " tb1.年度 ASC" & ",tb1.都道府県番号 ASC" & ",tb1.保険者番号 ASC" & ";"


        Sql_Select_Set = strSQL

    End Function
    ''' <summary>
    ''' Escapes both parts with JavaScriptStringEncode and writes the script straight into the
    ''' response. Because it is called from Page_Load, it comes before the page markup.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim myScript As String
        myScript = "<script language=javascript>"
        myScript = myScript & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        myScript = myScript & "</script>"
        Response.Write(myScript)

    End Sub

End Class
