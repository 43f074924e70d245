' Renders the 基021F2続印 report as a PDF for the prefecture, insurer and year held in the session.
' Page_Load copies the session parameters into page fields, then Sql_Select_Set turns those fields
' into one SELECT statement, so the fields must be filled before the SQL is built. The rows come
' back over ODBC and feed the local RDLC report. The report's PDF bytes become the whole response.
' Any failure except the thread abort from ending the response is shown as a browser alert through
' JMsgBox.
Imports System.Data.Odbc
Imports Microsoft.Reporting.WebForms
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Public Class 基021F2続印
    Inherits System.Web.UI.Page

    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    ''' <summary>
    ''' Chooses the insurer scope in the WHERE clause: 0 keeps only rows for gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 keeps
    ''' every insurer of the prefecture whose 保険者マスタ.SEL is 1, and any other value matches no rows.
    ''' </summary>
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    ''' <summary>
    ''' Built in Page_Load as the year of gﾈﾝﾄﾞ, then yyyyMM of gﾈﾝｹﾞﾂ, the prefecture as 2 digits,
    ''' the insurer as 3 digits and the division as 2 digits; e.g. 2019, 2019-06, 5, 12, 1 give
    ''' 20192019060501201.
    ''' </summary>
    Dim gchkkey As String
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct

    ''' <summary>
    ''' ページロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without session parameters the query cannot be scoped; Redirect ends the response here,
        ' so nothing below runs.
        If Session.Item("Param") Is Nothing = True Then '「Session」が空のとき…（「タイムアウトです」のメッセージを表示し、ログイン画面へ）
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session.Item("Param")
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

        '更新チェックキー
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        'レポートのパスを指定
        Dim app As System.Web.HttpContext = System.Web.HttpContext.Current
        ' Physical path of the application root ending in a separator, so the .rdlc file name can
        ' be appended directly.
        Dim serverRpt As String = app.Server.MapPath(Request.ApplicationPath & "/") '現在動作しているアプリケーションのパス

        'Oracle関連の宣言
        Dim odbc As New OdbcDbIf
        Dim ds_r As New System.Data.DataSet("DataSet1")
        Dim rds As New ReportDataSource
        Dim strSql As String

        ' Built before the Try because it reads only the page fields set above.
        strSql = Sql_Select_Set()

        Try
            odbc.Connect("kokuho", "kokuho", "kokuho", -1) '接続
            'SQL実行
            ds_r = odbc.ExecuteSql3(strSql, -1)
            'レポート描画
            ReportViewer1.Reset() 'レポートの初期化（ローカルレポートのデータソースを変更するときは必ずReset関数を呼び出してください）
            ReportViewer1.LocalReport.ReportPath = serverRpt & "基021F2続印.rdlc" 'ローカルレポートのレポートパスを指定
            ' Must equal the dataset name declared in the .rdlc, otherwise the report's dataset
            ' receives no rows.
            rds.Name = "DataSet1" 'rdcl上のデータセットの名前を指定
            rds.Value = ds_r.Tables(0) 'レポート上のデータセットに渡すデータテーブルを指定
            ReportViewer1.LocalReport.DataSources.Add(rds) 'レポート上のデータソースに値を渡す

            '2020/02/04 PDFで表示する様に変更 START
            Dim bytResult As Byte() = ReportViewer1.LocalReport.Render("PDF")
            ' The PDF bytes replace the HTML page as the response body.
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytResult)

            ' Response.End raises ThreadAbortException; the empty catch below absorbs it so it is
            ' not shown as an error, and Finally still disconnects.
            Response.End()

            '2020/02/04 PDFで表示する様に変更 E N D
            ds_r.Dispose()
            rds = Nothing

        Catch ex As System.Threading.ThreadAbortException

        Catch ex As Exception
            ' Connection, SQL and rendering failures all end up here and reach the user as an
            ' alert.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs on success, on the thread abort and on errors alike.
            odbc.Disconnect() '切断
        End Try
    End Sub

    'Sql文
    Private Function Sql_Select_Set() As String
        Dim strSql As String = ""
        ' Each alias prefixes the column with its table alias (tb1_, hm1_, tm1_ …) so report
        ' fields stay distinct where tables share a column name such as TNM.
        strSql = "select "
        strSql = strSql & " tb1.年度 as tb1_年度"     'フィールドの指定
        strSql = strSql & ",tb1.都道府県番号 as tb1_都道府県番号"
        strSql = strSql & ",tb1.保険者番号 as tb1_保険者番号"
        strSql = strSql & ",tb1.省令8条 as tb1_省令8条"
        strSql = strSql & ",tb1.H056I as tb1_H056I"
        strSql = strSql & ",tb1.H057I as tb1_H057I"
        strSql = strSql & ",tb1.H058I as tb1_H058I"
        strSql = strSql & ",tb1.H059I as tb1_H059I"
        strSql = strSql & ",tb1.H060I as tb1_H060I"
        strSql = strSql & ",tb1.H001 as tb1_H001"
        strSql = strSql & ",tb1.H05601 as tb1_H05601"
        strSql = strSql & ",tb1.H05602 as tb1_H05602"
        strSql = strSql & ",tb1.H05603 as tb1_H05603"
        strSql = strSql & ",tb1.H05604 as tb1_H05604"
        strSql = strSql & ",tb1.H05701 as tb1_H05701"
        strSql = strSql & ",tb1.H05702 as tb1_H05702"
        strSql = strSql & ",tb1.H05703 as tb1_H05703"
        strSql = strSql & ",tb1.H05704 as tb1_H05704"
        strSql = strSql & ",tb1.H05801 as tb1_H05801"
        strSql = strSql & ",tb1.H05802 as tb1_H05802"
        strSql = strSql & ",tb1.H05803 as tb1_H05803"
        strSql = strSql & ",tb1.H05804 as tb1_H05804"
        strSql = strSql & ",tb1.H05901 as tb1_H05901"
        strSql = strSql & ",tb1.H05902 as tb1_H05902"
        strSql = strSql & ",tb1.H05903 as tb1_H05903"
        strSql = strSql & ",tb1.H05904 as tb1_H05904"
        strSql = strSql & ",tb1.H06001 as tb1_H06001"
        strSql = strSql & ",tb1.H06002 as tb1_H06002"
        strSql = strSql & ",tb1.H06003 as tb1_H06003"
        strSql = strSql & ",tb1.H06004 as tb1_H06004"
        'ページ分けNo
        strSql = strSql & ",tb1.H01001 as tb1_H01001"
        strSql = strSql & ",tb1.H01002 as tb1_H01002"
        strSql = strSql & ",tb1.H01003 as tb1_H01003"
        strSql = strSql & ",tb1.H01004 as tb1_H01004"
        '保険者情報
        strSql = strSql & ", hm1.TNM as hm1_TNM"
        strSql = strSql & ", hm1.HNM as hm1_HNM"
        '都道府県マスタより
        strSql = strSql & ", tm1.TNM as tm1_TNM"
        '保険者コード
        strSql = strSql & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        '印刷Ｆ
        strSql = strSql & ", jm1.印刷Ｆ as jm1_印刷F"
        strSql = strSql & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSql = strSql & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        '元号マスタ
        strSql = strSql & ", gm1.GENGO as gm1_GENGO" '対象年度
        strSql = strSql & ", gm1.SDATE as gm1_SDATE" '対象年度
        strSql = strSql & ", gm2.GENGO as gm2_GENGO" '処理年月
        strSql = strSql & ", gm2.SDATE as gm2_SDATE" '処理年月
        strSql = strSql & ", gm3.GENGO as gm3_GENGO" '年度一覧表作成年月日
        strSql = strSql & ", gm3.SDATE as gm3_SDATE" '年度一覧表作成年月日

        Dim stuki As Date
        ' And binds tighter than Or, so insurers 1–299, 0 or 999 step back three months from
        ' gﾈﾝｹﾞﾂ and all others two; e.g. 2019-06-01 gives 2019-03-01 for insurer 12 and
        ' 2019-04-01 for insurer 300.
        stuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' Embedded as a quoted literal in the Date's default string form for the current culture.
        strSql = strSql & ",'" & stuki & "' as stuki" '作成年月(5月)

        strSql = strSql & " from 様式21HF2N as tb1"
        '保険者マスタ
        strSql = strSql & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        '都道府県マスタ
        strSql = strSql & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        '調状況FよりメニューID「K」のレコード取得
        strSql = strSql & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Each GENGO join picks the era whose SDATE–EDATE range contains the date, compared as
        ' yyyyMMdd strings; gm1 uses gﾈﾝﾄﾞ, gm2 gﾈﾝｹﾞﾂ and gm3 stuki.
        strSql = strSql & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'" '対象年度
        strSql = strSql & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'" '処理年月
        strSql = strSql & " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'" '年度一覧表作成年月日

        '条件指定
        strSql = strSql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                        & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                        & " and  (( " & gikbn1.ToString() & " = 0 " _
                        & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" _
                        & " or  ( " & gikbn1.ToString() & " = 1 " _
                        & " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " _
                        & " and  HCD = tb1.保険者番号)  = 1)) " _
                        & " and   (select Y021FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'" _
                        & " and  TCD = tb1.都道府県番号 " _
                        & " and  HCD = tb1.保険者番号)  = 1"

        ' With gikbn1 = 1 several insurers are returned, and this order prints them by insurer
        ' number within the year and prefecture.
        strSql = strSql & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        strSql = strSql & ";"
        Return strSql
    End Function

    ''' <summary>
    ''' Writes the alert script into the response. The first argument names the failing method and
    ''' the second carries the message.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim s As String = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and line breaks so the messages cannot end the
        ' string literal early; the \n inside the literal puts the two messages on separate lines.
        s = s & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        s = s & "</script>"
        Response.Write(s)
    End Sub

End Class
