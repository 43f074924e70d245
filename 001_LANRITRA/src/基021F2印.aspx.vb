' Builds a PDF report of one form table for the search conditions an earlier page left in session,
' and sends it straight to the browser. Page_Load copies those conditions into fields first,
' because Sql_Select_Set reads the fields to build its query. The page then runs the query over
' ODBC and binds the first result table to a local RDLC report. It renders the report as PDF and
' writes the bytes as the response. Errors become a JavaScript alert through JMsgBox, and the
' Finally block always closes the database connection.
Imports System.Data.Odbc
Imports Microsoft.Reporting.WebForms

Public Class 基021F2印
    Inherits System.Web.UI.Page

    '*****************************************************************
    '　共通クラス
    Dim cm As ClsCommon = New ClsCommon

    '　共通構造体
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct
    '*****************************************************************

    '***************************
    'セッション情報用
    Private guserid As String                              'ログインＩＤ

    '検索メイン用
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                       '都道府県コード
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                         '保険者コード
    Private gﾈﾝｹﾞﾂ As Date                                 '年月
    Private gﾈﾝﾄﾞ As Date                                  '年度
    Private gdiv As Integer                                '識別
    Private gmenu As String                                'メニュー

    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer

    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String

    '********************************
    '基本データキー設定用
    Private gchkkey As String
    Private gupdchk(8) As String
    
    '***************************
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' セッションが無効時ログインへ遷移
        If Session("Param") Is Nothing Then
            ' Redirect with one argument ends the response, so the code below never runs without
            ' session parameters.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            '遷移元からの引き渡し情報取得
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        guserid = pm.guserid                            '入力したログイン情報

        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ             '選択された年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv                  'タイプ　"K"
        gmenu = pm.gmenu                'メニュー(保険者選択)

        gikbn1 = pm.gikbn1              '取込区分
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3

        gskbn1 = pm.gskbn1              '作成区分
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' Joins a 17-character key: four-digit fiscal year, then yyyyMM of the month, then
        ' prefecture, insurer and identifier zero-padded to 2, 3 and 2 digits. For example,
        ' prefecture 1, insurer 5 and identifier 3 end the key with "0100503".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical path of the application root, where the .rdlc design file is expected to be.
        Dim sPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim odbcDB As OdbcDbIf = New OdbcDbIf                  ' OdbcDbIfクラスのインスタンス作成
        Dim ds As DataSet = New DataSet("DataSet1")            ' データセット
        Dim rd As ReportDataSource = New ReportDataSource              ' レポートデータセット
        ' Built only after the fields above are set, since the SQL text embeds their values.
        Dim Sql_Select As String = Sql_Select_Set()            ' SELECT SQL文

        Try
            odbcDB.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)                ' Databaseに接続
            ds = odbcDB.ExecuteSql3(Sql_Select, -1)               ' SELECT実行

            ReportViewer1.Reset()                              ' レポートビューをリセット
            ReportViewer1.LocalReport.ReportPath = sPath & "基021F2印.rdlc"  ' デザインファイルを設定

            rd.Name = "DataSet1"                               ' デザイン上のデータセット名と合わせる
            ' Only the first table of the result set reaches the report.
            rd.Value = ds.Tables(0)                            ' データをセットする
            ReportViewer1.LocalReport.DataSources.Add(rd)      ' データをレポートビューにセットす

            ' Renders the whole report at once into an in-memory PDF byte array.
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            ' ブラウザ上にPDFを表示
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End raises ThreadAbortException. The first Catch swallows it, so no alert
            ' script follows the PDF bytes, and Finally still disconnects.
            Response.End()

            ds.Dispose()                                       ' データセット破棄
            rd = Nothing                                       ' レポートデータセット破棄
        Catch exp As System.Threading.ThreadAbortException
        Catch exp As Exception
            ' Any other failure is reported to the user as a browser alert that names the method
            ' and shows the exception text.
            JMsgBox("Page_Load", exp.Message)
        Finally
            odbcDB.Disconnect()                                 ' Databaseから切断
        End Try
    End Sub

    '************************************************************************************
    '*　関 数 名 ： Sql_Select_Set
    '*　機能     ： SelectSQL分作成
    '*　戻 り 値 ： なし
    '*　備    考 ：
    '************************************************************************************
    Private Function Sql_Select_Set() As String

        ' Every condition value is concatenated into the SQL text, not passed as a parameter.
        Dim pSql As String = ""

        pSql = "select "
        pSql = pSql & " tb1.年度 as tb1_年度"
        pSql = pSql & ",tb1.都道府県番号 as tb1_都道府県番号"
        pSql = pSql & ",tb1.保険者番号 as tb1_保険者番号"
        pSql = pSql & ",tb1.省令8条 as tb1_省令8条"
        pSql = pSql & ",tb1.H056I as tb1_H056I"
        pSql = pSql & ",tb1.H057I as tb1_H057I"
        pSql = pSql & ",tb1.H058I as tb1_H058I"
        pSql = pSql & ",tb1.H059I as tb1_H059I"
        pSql = pSql & ",tb1.H060I as tb1_H060I"
        pSql = pSql & ",tb1.H001 as tb1_H001"
        pSql = pSql & ",tb1.H05601 as tb1_H05601"
        pSql = pSql & ",tb1.H05602 as tb1_H05602"
        pSql = pSql & ",tb1.H05603 as tb1_H05603"
        pSql = pSql & ",tb1.H05604 as tb1_H05604"
        pSql = pSql & ",tb1.H05701 as tb1_H05701"
        pSql = pSql & ",tb1.H05702 as tb1_H05702"
        pSql = pSql & ",tb1.H05703 as tb1_H05703"
        pSql = pSql & ",tb1.H05704 as tb1_H05704"
        pSql = pSql & ",tb1.H05801 as tb1_H05801"
        pSql = pSql & ",tb1.H05802 as tb1_H05802"
        pSql = pSql & ",tb1.H05803 as tb1_H05803"
        pSql = pSql & ",tb1.H05804 as tb1_H05804"
        pSql = pSql & ",tb1.H05901 as tb1_H05901"
        pSql = pSql & ",tb1.H05902 as tb1_H05902"
        pSql = pSql & ",tb1.H05903 as tb1_H05903"
        pSql = pSql & ",tb1.H05904 as tb1_H05904"
        pSql = pSql & ",tb1.H06001 as tb1_H06001"
        pSql = pSql & ",tb1.H06002 as tb1_H06002"
        pSql = pSql & ",tb1.H06003 as tb1_H06003"
        pSql = pSql & ",tb1.H06004 as tb1_H06004"
        pSql = pSql & ",tb1.H01001 as tb1_H01001"
        pSql = pSql & ",tb1.H01002 as tb1_H01002"
        pSql = pSql & ",tb1.H01003 as tb1_H01003"
        pSql = pSql & ",tb1.H01004 as tb1_H01004"
        '--------------------------------------------------------------------
        pSql = pSql & ", hm1.TNM as hm1_TNM"
        pSql = pSql & ", hm1.HNM as hm1_HNM"
        pSql = pSql & ", tm1.TNM as tm1_TNM"
        ' Shows the old insurer code when it is positive, otherwise the current one, padded to
        ' three digits, so 7 becomes "007".
        pSql = pSql & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        ' 印刷フラグ取得
        pSql = pSql & ", jm1.印刷Ｆ as jm1_印刷F"
        'データチェック日付時間取得
        pSql = pSql & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Only the time of day of the check time is kept, in 24-hour form.
        pSql = pSql & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        pSql = pSql & ", gm1.GENGO as gm1_GENGO"
        pSql = pSql & ", gm1.SDATE as gm1_SDATE"
        pSql = pSql & ", gm2.GENGO as gm2_GENGO"
        pSql = pSql & ", gm2.SDATE as gm2_SDATE"
        pSql = pSql & ", gm3.GENGO as gm3_GENGO"
        pSql = pSql & ", gm3.SDATE as gm3_SDATE"

        '３カ月の起算日計算
        Dim StukiDate As Date
        ' Insurer numbers 0, 1 to 299 and 999 count back three months from the selected month, and
        ' all others count back two. With a June month, insurer 150 starts in March and insurer
        ' 300 starts in April.
        StukiDate = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0) Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999), DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' The start date is added as a literal column using the default Date-to-string conversion,
        ' so its text follows the server culture.
        pSql = pSql & ",'" & StukiDate & "' as stuki"
        pSql = pSql & " from 様式21HF2 as tb1"
        pSql = pSql & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        pSql = pSql & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The subquery reduces status rows to distinct combinations and links only those whose DIV
        ' is 'K'.
        pSql = pSql & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        '平成省略和暦取得
        pSql = pSql & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        pSql = pSql & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        pSql = pSql & " left join GENGO as gm3 on gm3.SDATE <= '" & StukiDate.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & StukiDate.ToString("yyyyMMdd") & "'"

        ' The fiscal year is compared using the default string form of the Date.
        pSql = pSql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        pSql = pSql & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' When gikbn1 is 0, only the chosen insurer matches. When it is 1, every insurer in the
        ' prefecture whose master SEL flag is 1 matches. Any other value matches no rows.
        pSql = pSql & " and  (( " & gikbn1.ToString & " = 0 "
        pSql = pSql & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        pSql = pSql & "  or  ( " & gikbn1.ToString & " = 1 "
        pSql = pSql & " and   (select SEL from 保険者マスタ where "
        pSql = pSql & " TCD = tb1.都道府県番号 "
        pSql = pSql & " and  HCD = tb1.保険者番号)  = 1)) "
        ''選択された帳票かどうか
        pSql = pSql & " and   (select Y021F from 基様式選択表 where "
        pSql = pSql & " NENDO =  '" & gﾈﾝﾄﾞ & "'"
        pSql = pSql & " and  TCD = tb1.都道府県番号 "
        pSql = pSql & " and  HCD = tb1.保険者番号)  = 1"

        'ソート
        pSql = pSql & " ORDER BY "
        ' Orders rows by year, prefecture and insurer, which is the order the report lists them.
        pSql = pSql & " tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"

        pSql = pSql & ";"

        Return pSql

    End Function

    '**************************************************
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        ' Writes an inline script whose alert shows both messages on separate lines. The messages
        ' are JavaScript-encoded so that quotes or line breaks cannot end the string literal
        ' early.
        Dim sMSG As String

        sMSG = "<script language=javascript>"

        sMSG = sMSG & "alert('" & System.Web.HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & System.Web.HttpUtility.JavaScriptStringEncode(pMsg2) & "');"

        sMSG = sMSG & "</script>"

        Response.Write(sMSG)
    End Sub
End Class
