' Loads the session's search parameters, builds one SQL query, runs it over ODBC, renders the
' result through a local RDLC report as PDF and writes the bytes straight to the response.
' Page_Load copies the session Param_Struct into page fields first, because Sql_Select_Set reads
' those fields to fill in the query. Any error except the thread abort from ending the response is
' shown as a browser alert through JMsgBox. The database connection is closed in the Finally block
' whatever happens.
Option Explicit On

Imports Microsoft.Reporting.WebForms
Imports System.Web

Partial Public Class 基024F2印
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Copied from the session Param_Struct on every load and read by Sql_Select_Set to filter the
    ''' query.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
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
    Dim pm As New ClsCommon.Param_Struct


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Response.Redirect with one argument ends the response, so a missing session stops here
        ' and never reaches the field copies below.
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

        ' Example: year 2023, month 2024-03, prefecture 5, insurer 12 and div 1 give "2023" &
        ' "202403" & "05" & "012" & "01" = "20232024030501201".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        Dim rpath As String

        ' Physical path of the application root; the RDLC file must sit there.
        rpath = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        'データベース接続
        Dim LodbData As New OdbcDbIf

        '検索結果テーブルの格納場所
        Dim Ds As New DataSet("DataSet1")

        'オブジェクト作成
        Dim rds As New ReportDataSource

        '検索用SQL
        Dim Sql As String

        '検索SQL作成
        Sql = Sql_Select_Set()


        ' Response.End raises ThreadAbortException, so the first Catch swallows it to keep a
        ' finished PDF from being followed by an error alert.
        Try
            'データベースオープン
            LodbData.Connect("kokuho", "kokuho", "kokuho", -1)

            'データベース検索
            Ds = LodbData.ExecuteSql3(Sql, -1)


            '■レポート出力
            'レポートビューアの状態をリセット
            ReportViewer1.Reset()
            'レポートファイルの指定
            ReportViewer1.LocalReport.ReportPath = rpath & "基024F2印.rdlc"

            'データソースの設定
            rds.Name = "DataSet1"
            ' Only the first result table is bound, and its name must match the dataset name the
            ' RDLC expects.
            rds.Value = Ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rds)

            'PDF出力
            Dim bytes2 As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            ' The content type must be set before the binary write so the browser treats the bytes
            ' as a PDF.
            Response.ContentType = "Application/pdf"
            'バイナリ出力
            Response.BinaryWrite(bytes2)
            Response.End()

            Ds.Dispose()
            rds = Nothing
        Catch ex As System.Threading.ThreadAbortException
            'スレッドの例外は何もしない
        Catch ex As Exception
            ' Any other failure becomes a JavaScript alert written into the page.
            JMsgBox("Page_Load", ex.Message)
        Finally
            'クローズ処理
            LodbData.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the SELECT text by concatenating the page fields directly into the string, so
    ''' Page_Load must have filled them first.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim strSql As String
        Dim hantei As DateTime

        strSql = ""
        strSql = "select "

        strSql = strSql & " tb1.年度 as tb1_年度"
        strSql = strSql & ",tb1.都道府県番号 as tb1_都道府県番号"
        strSql = strSql & ",tb1.保険者番号 as tb1_保険者番号"
        strSql = strSql & ",tb1.省令8条 as tb1_省令8条"
        strSql = strSql & ",tb1.H056I as tb1_H056I"
        strSql = strSql & ",tb1.H057I as tb1_H057I"
        strSql = strSql & ",tb1.H058I as tb1_H058I"
        strSql = strSql & ",tb1.H059I as tb1_H059I"
        strSql = strSql & ",tb1.H060I as tb1_H060I"
        strSql = strSql & ",tb1.H001 as tb1_H001"
        strSql = strSql & ",tb1.H066I as tb1_H066I"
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
        strSql = strSql & ",tb1.H01001 as tb1_H01001"
        strSql = strSql & ",tb1.H01002 as tb1_H01002"
        strSql = strSql & ",tb1.H01003 as tb1_H01003"
        strSql = strSql & ",tb1.H01004 as tb1_H01004"
        strSql = strSql & ",tb1.H06601 as tb1_H06601"
        strSql = strSql & ",tb1.H06602 as tb1_H06602"
        strSql = strSql & ",tb1.H06603 as tb1_H06603"
        strSql = strSql & ",tb1.H06604 as tb1_H06604"
        strSql = strSql & ", hm1.TNM as hm1_TNM"
        strSql = strSql & ", hm1.HNM as hm1_HNM"
        strSql = strSql & ", tm1.TNM as tm1_TNM"
        ' Uses the old insurer code when it is positive, otherwise the current one, zero-padded to
        ' three digits, so 7 becomes "007".
        strSql = strSql & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSql = strSql & ", jm1.印刷Ｆ as jm1_印刷F"
        strSql = strSql & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSql = strSql & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        strSql = strSql & ", gm1.GENGO as gm1_GENGO"
        strSql = strSql & ", gm1.SDATE as gm1_SDATE"
        strSql = strSql & ", gm2.GENGO as gm2_GENGO"
        strSql = strSql & ", gm2.SDATE as gm2_SDATE"
        strSql = strSql & ", gm3.GENGO as gm3_GENGO"
        strSql = strSql & ", gm3.SDATE as gm3_SDATE"

        ' In VB And binds tighter than Or, so insurers 1 to 299, 0 and 999 take three months back
        ' and the rest take two. Example: month 2024-05-01 with insurer 150 gives 2024-02-01, and
        ' insurer 300 gives 2024-03-01.
        hantei = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date goes into the SQL as a literal in the current culture's default date format.
        strSql = strSql & ",'" & hantei & "' as stuki"

        strSql = strSql & " from 様式24HF02 as tb1"
        strSql = strSql & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSql = strSql & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The GROUP BY collapses duplicate status rows, and only rows with DIV 'K' join.
        strSql = strSql & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Finds the era whose SDATE to EDATE range covers the year date, compared as yyyyMMdd
        ' strings. gm2 does the same for the month and gm3 for the shifted date.
        strSql = strSql & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSql = strSql & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSql = strSql & " left join GENGO as gm3 on gm3.SDATE <= '" & hantei.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & hantei.ToString("yyyyMMdd") & "'"

        ' The year is compared using the Date's default string form, not a fixed format.
        strSql = strSql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" & "  "
        strSql = strSql & " and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  "
        ' When gikbn1 is 0, only the one insurer matches. When it is 1, every insurer whose master
        ' SEL flag is 1 matches. Any other value matches no rows.
        strSql = strSql & " and   (( " & gikbn1.ToString & " = 0 " & "  and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") "
        strSql = strSql & " or  ( " & gikbn1.ToString & " = 1 " & "  and    (select SEL from 保険者マスタ"
        strSql = strSql & " where  TCD = tb1.都道府県番号 "
        strSql = strSql & "  and   HCD = tb1.保険者番号)  = 1)) "
        ' Rows are also limited to insurers with Y024F = 1 in the selection table for the same
        ' year.
        strSql = strSql & "  and    (select Y024F from 基様式選択表"
        strSql = strSql & " where  NENDO =  '" & gﾈﾝﾄﾞ & "'"
        strSql = strSql & "  and   TCD = tb1.都道府県番号 "
        strSql = strSql & "  and   HCD = tb1.保険者番号)  = 1"
        strSql = strSql & " ORDER BY tb1.保険者番号 "
        strSql = strSql & ";"
        Return strSql
    End Function

    ''' <summary>
    ''' コンソール表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim mbox As String

        '＜参考＞VBからAuto POST BACKでJavaScript実行。
        mbox = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and line breaks so the messages stay inside the
        ' alert string literal. The \n puts the two arguments on separate lines.
        mbox = mbox & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        mbox = mbox & "<" & "/script>"
        Response.Write(mbox)

    End Sub

End Class
