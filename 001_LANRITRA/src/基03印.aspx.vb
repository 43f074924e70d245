' Builds a PDF report of 様式3H rows for a page request. On load, the page copies the selection
' values from the session's Param structure into fields. Sql_Select_Set then turns those fields
' into one SELECT statement. That statement joins the insurer, prefecture, status and GENGO era
' tables. Page_Load runs the query over ODBC, binds the first result table to the 基03印.rdlc local
' report, and writes the rendered PDF bytes straight into the response.
Imports System.Data.Odbc
Imports Microsoft.Reporting.WebForms

Public Class 基03印
    Inherits System.Web.UI.Page

    ''コモン宣言
    Private guserid As String '           ユーザーＩＤ

    ''' <summary>
    ''' These fields are filled fresh from the session on every load before Sql_Select_Set reads
    ''' them, so Page_Load must assign them before the query is built.
    ''' </summary>
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer

    Private gmenu As String '   タイトル

    Private gikbn1 As Integer '　一覧作成区分1
    Private gikbn2 As Integer '　一覧作成区分2
    Private gikbn3 As Integer '　一覧作成区分3

    Private gskbn1 As String '　作成区分1
    Private gskbn2 As String '　作成区分2
    Private gskbn3 As String '　作成区分3

    Private gchkkey As String   '   チェックキー

    Private gupdchk(8) As String

    Private cm As New ClsCommon
    Private pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Paramセッションがない場合
        If Session("Param") Is Nothing Then
            'ログイン画面に戻る
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            'Formの変数にセッション情報を移す
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' Execution reaches here only when the session holds Param, because Response.Redirect with
        ' its default arguments ends the request.
        guserid = pm.guserid

        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ   '　都道府県番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ '　保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gmenu = pm.gmenu

        gikbn1 = pm.gikbn1  '　一覧作成区分1
        gikbn2 = pm.gikbn2  '　一覧作成区分2
        gikbn3 = pm.gikbn3  '　一覧作成区分3

        gskbn1 = pm.gskbn1  '　作成区分1
        gskbn2 = pm.gskbn2  '　作成区分2
        gskbn3 = pm.gskbn3  '　作成区分3

        ' Concatenates fixed-width parts: year 2020, month 2020-06, prefecture 13, insurer 5 and
        ' div 1 give "2020" "202006" "13" "005" "01", which is "20202020061300501".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        '帳票出力
        Dim vPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")
        Dim cdb As New OdbcDbIf
        Dim cDs As New DataSet("DataSet1")
        Dim dtSource As New ReportDataSource
        Dim strSQL As String = Sql_Select_Set()


        ' The ThreadAbortException catch below exists because Response.End aborts the thread once
        ' the PDF is written; swallowing it keeps that normal end from reaching JMsgBox.
        Try
            cdb.Connect("kokuho", "kokuho", "kokuho", -1)
            'データセットにデータセット(テーブル)を作成
            cDs = cdb.ExecuteSql3(strSQL, -1)

            '■帳票出力
            ReportViewer1.Reset()
            '帳票用データセットからデータをセット
            ReportViewer1.LocalReport.ReportPath = vPath & "基03印.rdlc"
            ' This name must match the dataset name declared inside 基03印.rdlc, or the report finds
            ' no data.
            dtSource.Name = "DataSet1"        '帳票（rdlc)のデータセット名
            dtSource.Value = cDs.Tables(0)

            ReportViewer1.LocalReport.DataSources.Add(dtSource)

            '単票印刷
            Dim mimetype As String = Nothing
            Dim encoding As String = Nothing
            Dim filenameExtension As String = Nothing
            Dim streamids As String() = Nothing
            Dim warnings As Warning() = Nothing
            ' Render fills mimetype, encoding, extension, stream ids and warnings as out values;
            ' only the returned bytes are used.
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, mimetype, encoding, filenameExtension, streamids, warnings)

            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            Response.End()
            cDs.Dispose()
            dtSource = Nothing

        Catch ex As System.Threading.ThreadAbortException
        Catch ex As Exception
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs whether rendering succeeded, failed or was aborted by Response.End, so the
            ' connection is always released.
            cdb.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the full statement text. Its WHERE clause keeps rows for the chosen year and
    ''' prefecture. When gikbn1 is 0, it keeps only the one insurer number. When gikbn1 is 1, it
    ''' keeps each insurer whose 保険者マスタ.SEL is 1. In both cases, the insurer's 基様式選択表.Y03 for that
    ''' year must also be 1.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim strSQL As String = ""
        '       SQL文の設定
        strSQL = "select "
        strSQL += " tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.H011 as tb1_H011"
        strSQL += ",tb1.H012A as tb1_H012A"
        strSQL += ",tb1.H013 as tb1_H013"
        strSQL += ",tb1.H016 as tb1_H016"
        strSQL += ",tb1.H017 as tb1_H017"
        strSQL += ",tb1.H018 as tb1_H018"
        strSQL += ",tb1.H019 as tb1_H019"
        strSQL += ",tb1.H020 as tb1_H020"
        strSQL += ",tb1.H021 as tb1_H021"
        strSQL += ",tb1.H034 as tb1_H034"
        strSQL += ",tb1.H035 as tb1_H035"
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        strSQL += ",tb1.H036 as tb1_H036"
        strSQL += ",tb1.H037 as tb1_H037"
        strSQL += ",tb1.H031 as tb1_H031"
        strSQL += ",gm10.GENGO as gm10_GENGO"
        ' Gives the era year as the calendar year of H013 minus the era's start year plus one. For
        ' example, H013 2020-05-01 with SDATE 20190501 yields 2020-2019+1 = "2年" followed by
        ' "5月1日"; FM drops padding.
        strSQL += ",to_char(to_number(to_char(tb1.H013,'YYYY'),'9999') - to_number(substr(gm10.SDATE,1,4),'9999') + 1,'FM99年') || to_char(tb1.H013,'FMMM月FMDD日') as gm10_WAREKI"
        strSQL += ",gm11.GENGO as gm11_GENGO"
        strSQL += ",to_char(to_number(to_char(tb1.H031,'YYYY'),'9999') - to_number(substr(gm11.SDATE,1,4),'9999') + 1,'FM99年') || to_char(tb1.H031,'FMMM月FMDD日') as gm11_WAREKI"

        strSQL += ", hm1.TNM as hm1_TNM"
        strSQL += ", hm1.HNM as hm1_HNM"
        strSQL += ", tm1.TNM as tm1_TNM"
        ' Prefers the old insurer code when it is positive, zero-padded to three digits: oldhcd 0
        ' with hcd 7 gives "007".
        strSQL += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        strSQL += ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        strSQL += ", gm1.GENGO as gm1_GENGO"
        strSQL += ", gm1.SDATE as gm1_SDATE"
        strSQL += ", gm2.GENGO as gm2_GENGO"
        strSQL += ", gm2.SDATE as gm2_SDATE"
        strSQL += ", gm3.GENGO as gm3_GENGO"
        strSQL += ", gm3.SDATE as gm3_SDATE"
        ' VB gives And priority over Or, so the test is (1 to 299) or 0 or 999. With gﾈﾝｹﾞﾂ
        ' 2020-06-01, insurer 150 gives 2020-03-01 and insurer 300 gives 2020-04-01.
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date is turned into text by the default Date conversion, so its format follows the
        ' current culture.
        strSQL += ",'" & stuki & "' as stuki"

        strSQL += " from 様式3H as tb1"
        strSQL += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping on every selected column collapses identical status rows, so duplicates don't
        ' multiply the report lines.
        strSQL += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' The era match compares yyyyMMdd strings; fixed-width digits sort the same as the dates
        ' they hold.
        strSQL += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"     '年度
        strSQL += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"   '事業状況ごとの抽出年月
        strSQL += " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"     '事業状況の月

        ' 20150605 ﾌﾟﾚｰｽﾎﾙﾀﾞｰ内に元号を表示させる為 戻し --------------------------- START
        strSQL += " left join GENGO As gm10 On gm10.SDATE <= to_char(tb1.H013, 'YYYYMMDD') AND gm10.EDATE >= to_char(tb1.H013, 'YYYYMMDD')"      '削除日付
        strSQL += " left join GENGO As gm11 On gm11.SDATE <= to_char(tb1.H031, 'YYYYMMDD') AND gm11.EDATE >= to_char(tb1.H031, 'YYYYMMDD')"    '事業状況の月
        ' 20150605 ---------------------------------------------------------------- END

        strSQL += " " & " where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "'" & " " & " and " & " tb1.都道府県番号 = " & " " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & " and " & " (" & "(" & " " & gikbn1.ToString & " = 0 " & " " & " and " & " tb1.保険者番号 = " & " " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & " " & " or " & " (" & " " & gikbn1.ToString & " = 1 " & " " & " and " & "  " & "(" & "select SEL from 保険者マスタ where " & " TCD = tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号" & ")" & " " & " = 1)" & ")" & " " & " and " & "  " & "(" & "select Y03 from 基様式選択表 where " & " NENDO = " & " '" & gﾈﾝﾄﾞ & "'" & " and " & " TCD = tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号" & ")" & " " & " = 1"
        ' The sort order sets the order of rows in the report.
        strSQL += " ORDER BY " & " tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"

        strSQL += ";"
        Return strSQL
    End Function


    ''' <summary>
    ''' Writes an alert script into the response. JavaScriptStringEncode escapes quotes and line
    ''' breaks, so either message stays inside the single-quoted literal, and "\n" shows the two
    ''' parts on separate lines.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim s As String
        s = "<script language=javascript>"
        s = s & "alert('" & System.Web.HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & System.Web.HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        s = s & "</script>"
        Response.Write(s)
    End Sub
End Class
