' Builds a PDF report on page load from session parameters and a database query. Page_Load first
' copies the session's parameter struct into page fields; Sql_Select_Set reads those fields, so
' they must be set before it is called. The query runs over ODBC, and its first result table is
' bound as "DataSet1" to the local RDLC report in the application root. The report is then
' rendered to PDF and written straight to the response. Errors other than the request ending are
' shown through JMsgBox as a browser alert.
Imports System
Imports System.Web
Imports System.Data
Imports System.Data.Odbc
Imports Microsoft.Reporting.WebForms
Imports System.Drawing.Printing


Partial Public Class 基023F4印
    Inherits System.Web.UI.Page

    '共通嵐 dllと共通で使う変数を定義
    Dim guserid As String   'ユーザーＩＤ
    ''' <summary>
    ''' Page-level copies of the session parameters, refilled on every load; the shown SQL reads
    ''' only the prefecture, insurer, year-month, fiscal year and gikbn1 values.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer   '都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer   '保険者番号
    Dim gﾈﾝｹﾞﾂ As Date   '年月
    Dim gﾈﾝﾄﾞ As Date    '年度
    Dim gdiv As Integer  '表番号
    Dim gmenu As String
    Dim gikbn1 As Integer  '対象保険者区分
    Dim gikbn2 As Integer  '日付区分
    Dim gikbn3 As Integer  '出力順区分
    Dim gskbn1 As String   '履歴番号区分
    Dim gskbn2 As String   '履歴番号内容
    Dim gskbn3 As String   ''到達番号 or データ抽出番号
    Dim gchkkey As String

    Dim gupdchk(8) As String   '更新チェック項目格納用

    Dim cm As New ClsCommon   '共通クラス
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Conn As OdbcDbIf

        ' With no session parameters the user is sent to the login page with a timeout flag, and
        ' the redirect ends the request, so nothing below runs against an empty parameter struct.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ''共通領域の取得
            pm = Session("Param")    ''kana.aspx.vbにパラメタの内容があります。
        End If

        ''各項目の設定
        guserid = pm.guserid   ''ログインＩＤの保持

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
        ' The key is fixed-width digits: a four-digit fiscal year, a six-digit year and month,
        ' then the prefecture, insurer and table number zero-padded to 2, 3 and 2 digits, so
        ' prefecture 7 and insurer 5 give "07" and "005".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' Physical path of the application root; the RDLC file is loaded from this folder.
        Dim reportPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")
        Conn = New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim rds As New ReportDataSource
        Dim sql As String

        '==== SQL文字列の生成 ======================================================
        sql = Sql_Select_Set()

        ' The query runs only after the connection opens, and Finally disconnects whether the
        ' report succeeds, fails or the request is ended.
        Try

            '== DB接続開始 ==
            Conn.Connect("kokuho", "kokuho", "<password>", -1)


            '== SELECT文の発行 ============================
            ds = Conn.ExecuteSql3(sql, -1)

            '== レポート作成 ============================
            '***   レポート設定 **********************************************************
            ReportViewer1.Reset()

            ' Reset clears any earlier definition and data sources before this path and the single
            ' data source are set.
            ReportViewer1.LocalReport.ReportPath = reportPath & "基023F4印.rdlc"
            ' The data source name must match the dataset name the RDLC expects, and only the
            ' first table of the result is bound.
            rds.Name = "DataSet1"
            rds.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rds)

            '***   帳票出力実行 ****************************************************************
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End raises ThreadAbortException, which the first Catch swallows so a
            ' finished PDF is not reported as an error.
            Response.End()

            ds.Dispose()
            rds = Nothing

        Catch ex As System.Threading.ThreadAbortException
        Catch ex As Exception
            ' Any other failure is shown as an alert carrying the method name and the exception
            ' message.
            JMsgBox("Page_Load", ex.Message)
        Finally
            '== DB切断 ==
            Conn.Disconnect()
        End Try

    End Sub
    ''' <summary>
    ''' SQL文作成メソッド
    ''' </summary>
    ''' <returns>作成したSQL文を返す</returns>
    ''' <remarks>作成したSQL文の解析結果を落すバッチは年度ごとに作成する必要があります</remarks>
    Private Function Sql_Select_Set() As String
        ' Builds one SELECT as plain text; the WHERE values are read from the page fields, so
        ' Page_Load must set them first.
        Dim rtn As String = ""


        '== 共通SELECT文の生成 ==
        rtn = "select "
        ' Each column is aliased with its table prefix so that same-named columns from tb1 and tb2
        ' stay distinct in the single result table.
        rtn &= " tb1.年度 as tb1_年度"
        rtn &= ",tb1.都道府県番号 as tb1_都道府県番号"
        rtn &= ",tb1.保険者番号 as tb1_保険者番号"
        rtn &= ",tb1.省令8条 as tb1_省令8条"

        rtn &= ",tb1.H091I as tb1_H091I"
        rtn &= ",tb1.H092I as tb1_H092I"
        rtn &= ",tb1.H093I as tb1_H093I"
        rtn &= ",tb1.H094I as tb1_H094I"
        rtn &= ",tb1.H095I as tb1_H095I"
        rtn &= ",tb1.H096I as tb1_H096I"
        rtn &= ",tb1.H097I as tb1_H097I"
        rtn &= ",tb1.H098I as tb1_H098I"
        rtn &= ",tb1.H099I as tb1_H099I"
        rtn &= ",tb1.H100I as tb1_H100I"

        rtn &= ",tb1.H09101 as tb1_H09101"
        rtn &= ",tb1.H09102 as tb1_H09102"
        rtn &= ",tb1.H09103 as tb1_H09103"
        rtn &= ",tb1.H09104 as tb1_H09104"
        rtn &= ",tb1.H09201 as tb1_H09201"
        rtn &= ",tb1.H09202 as tb1_H09202"
        rtn &= ",tb1.H09203 as tb1_H09203"
        rtn &= ",tb1.H09204 as tb1_H09204"
        rtn &= ",tb1.H09301 as tb1_H09301"
        rtn &= ",tb1.H09302 as tb1_H09302"
        rtn &= ",tb1.H09303 as tb1_H09303"
        rtn &= ",tb1.H09304 as tb1_H09304"
        rtn &= ",tb1.H09401 as tb1_H09401"
        rtn &= ",tb1.H09402 as tb1_H09402"
        rtn &= ",tb1.H09403 as tb1_H09403"
        rtn &= ",tb1.H09404 as tb1_H09404"
        rtn &= ",tb1.H09501 as tb1_H09501"
        rtn &= ",tb1.H09502 as tb1_H09502"
        rtn &= ",tb1.H09503 as tb1_H09503"
        rtn &= ",tb1.H09504 as tb1_H09504"
        rtn &= ",tb1.H09601 as tb1_H09601"
        rtn &= ",tb1.H09602 as tb1_H09602"
        rtn &= ",tb1.H09603 as tb1_H09603"
        rtn &= ",tb1.H09604 as tb1_H09604"
        rtn &= ",tb1.H09701 as tb1_H09701"
        rtn &= ",tb1.H09702 as tb1_H09702"
        rtn &= ",tb1.H09703 as tb1_H09703"
        rtn &= ",tb1.H09704 as tb1_H09704"
        rtn &= ",tb1.H09801 as tb1_H09801"
        rtn &= ",tb1.H09802 as tb1_H09802"
        rtn &= ",tb1.H09803 as tb1_H09803"
        rtn &= ",tb1.H09804 as tb1_H09804"
        rtn &= ",tb1.H09901 as tb1_H09901"
        rtn &= ",tb1.H09902 as tb1_H09902"
        rtn &= ",tb1.H09903 as tb1_H09903"
        rtn &= ",tb1.H09904 as tb1_H09904"
        rtn &= ",tb1.H10001 as tb1_H10001"
        rtn &= ",tb1.H10002 as tb1_H10002"
        rtn &= ",tb1.H10003 as tb1_H10003"
        rtn &= ",tb1.H10004 as tb1_H10004"

        rtn &= ",tb1.H01001 as tb1_H01001"
        rtn &= ",tb1.H01002 as tb1_H01002"
        rtn &= ",tb1.H01003 as tb1_H01003"
        rtn &= ",tb1.H01004 as tb1_H01004"


        rtn &= ",tb2.H131I as tb2_H131I"
        rtn &= ",tb2.H132I as tb2_H132I"
        rtn &= ",tb2.H133I as tb2_H133I"
        rtn &= ",tb2.H134I as tb2_H134I"
        rtn &= ",tb2.H136I as tb2_H136I"
        rtn &= ",tb2.H137I as tb2_H137I"
        rtn &= ",tb2.H139I as tb2_H139I"
        rtn &= ",tb2.H140I as tb2_H140I"
        rtn &= ",tb2.H138I as tb2_H138I"
        rtn &= ",tb2.H135I as tb2_H135I"
        rtn &= ",tb2.H13201 as tb2_H13201"
        rtn &= ",tb2.H13202 as tb2_H13202"
        rtn &= ",tb2.H13203 as tb2_H13203"
        rtn &= ",tb2.H13204 as tb2_H13204"
        rtn &= ",tb2.H13501 as tb2_H13501"
        rtn &= ",tb2.H13502 as tb2_H13502"
        rtn &= ",tb2.H13503 as tb2_H13503"
        rtn &= ",tb2.H13504 as tb2_H13504"
        rtn &= ",tb2.H13801 as tb2_H13801"
        rtn &= ",tb2.H13802 as tb2_H13802"
        rtn &= ",tb2.H13803 as tb2_H13803"
        rtn &= ",tb2.H13804 as tb2_H13804"
        rtn &= ",tb2.H13101 as tb2_H13101"
        rtn &= ",tb2.H13102 as tb2_H13102"
        rtn &= ",tb2.H13103 as tb2_H13103"
        rtn &= ",tb2.H13104 as tb2_H13104"
        rtn &= ",tb2.H13301 as tb2_H13301"
        rtn &= ",tb2.H13302 as tb2_H13302"
        rtn &= ",tb2.H13303 as tb2_H13303"
        rtn &= ",tb2.H13304 as tb2_H13304"
        rtn &= ",tb2.H13401 as tb2_H13401"
        rtn &= ",tb2.H13402 as tb2_H13402"
        rtn &= ",tb2.H13403 as tb2_H13403"
        rtn &= ",tb2.H13404 as tb2_H13404"
        rtn &= ",tb2.H13601 as tb2_H13601"
        rtn &= ",tb2.H13602 as tb2_H13602"
        rtn &= ",tb2.H13603 as tb2_H13603"
        rtn &= ",tb2.H13604 as tb2_H13604"
        rtn &= ",tb2.H13701 as tb2_H13701"
        rtn &= ",tb2.H13702 as tb2_H13702"
        rtn &= ",tb2.H13703 as tb2_H13703"
        rtn &= ",tb2.H13704 as tb2_H13704"
        rtn &= ",tb2.H13901 as tb2_H13901"
        rtn &= ",tb2.H13902 as tb2_H13902"
        rtn &= ",tb2.H13903 as tb2_H13903"
        rtn &= ",tb2.H13904 as tb2_H13904"
        rtn &= ",tb2.H14001 as tb2_H14001"
        rtn &= ",tb2.H14002 as tb2_H14002"
        rtn &= ",tb2.H14003 as tb2_H14003"
        rtn &= ",tb2.H14004 as tb2_H14004"

        rtn &= ", hm1.TNM as hm1_TNM"
        rtn &= ", hm1.HNM as hm1_HNM"

        rtn &= ", tm1.TNM as tm1_TNM"
        ' The insurer code is shown as three digits, taken from oldhcd when it is positive and
        ' from hcd otherwise: oldhcd 12 gives "012", while oldhcd 0 with hcd 7 gives "007".
        rtn &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        rtn &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        rtn &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' gm1, gm2 and gm3 are the era rows whose date ranges contain the fiscal year, the
        ' year-month and stuki.
        rtn &= ", gm1.GENGO as gm1_GENGO"
        rtn &= ", gm1.SDATE as gm1_SDATE"

        rtn &= ", gm2.GENGO as gm2_GENGO"
        rtn &= ", gm2.SDATE as gm2_SDATE"

        rtn &= ", gm3.GENGO as gm3_GENGO"
        rtn &= ", gm3.SDATE as gm3_SDATE"

        Dim stuki As Date   '前の月を取得
        ' Insurer numbers 1 to 299, 0 and 999 step back three months from the year-month, and any
        ' other number steps back two; insurer 150 gives three months earlier, insurer 301 two.
        stuki = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' The date is spliced in using the default Date-to-string conversion, so the stuki text
        ' follows the server's current culture.
        rtn &= ",'" & stuki & "' as stuki"   'パラメータの月


        '== FROM以降の生成 ==
        rtn &= " from 様式23HF04 as tb1"
        ' The inner join keeps only years, prefectures and insurers present in both tables.
        rtn &= " inner join 様式23HF042 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        rtn &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        rtn &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' GROUP BY removes duplicate status rows, and only DIV 'K' rows match; if several distinct
        ' rows remain for one key, each tb1 row is repeated once per row.
        rtn &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        rtn &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        rtn &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' The era lookups compare the dates as yyyyMMdd text, and an eight-digit string in that
        ' form sorts in the same order as the date.
        rtn &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"

        '== WHERE以降の生成 ==
        rtn &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  " &
                    "tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and  " &
                    "(( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") " & " or " &
                    " ( " & gikbn1.ToString & " = 1  and   " &
                    "(select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) " & " and   " &
      "(select Y023F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' " & "and " & " TCD = tb1.都道府県番号  and  " & "HCD = tb1.保険者番号)  = 1"

        '== ORDER BY以降の生成 ==
        rtn &= " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        '== SQL文の終端化 ==
        rtn &= ";"
        ' With gikbn1 0 the WHERE keeps only the selected insurer; with 1 it keeps every insurer
        ' in the prefecture whose master SEL is 1. Any other value matches nothing, and every row
        ' also needs Y023F = 1 for that fiscal year.
        Return rtn
    End Function

    ''' <summary>
    ''' Both parts are JavaScript-escaped so quotes in a message cannot end the alert string, and
    ''' the literal \n becomes a line break inside the alert.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim msg As String = "<script language=javascript>"
        msg &= "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        msg &= "</script>"
        Response.Write(msg)
    End Sub


End Class
