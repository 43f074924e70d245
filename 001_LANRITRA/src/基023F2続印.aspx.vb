' Renders a PDF report from the fiscal year, prefecture and insurer values stored in the session
' parameter structure. Page_Load copies those values into page fields, builds a query with
' Sql_Select_Set, and runs it over ODBC. It then binds the first result table to a local RDLC
' report and streams the rendered PDF as the whole response. Sql_Select_Set reads the page fields,
' so it must run only after Page_Load has filled them. Errors other than the thread abort raised
' by ending the response are shown as a browser alert through JMsgBox.
Option Explicit On '宣言必須
Option Strict Off 'データタイプ必須

Imports OMSSSLib
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports System.Data.SqlClient
Imports Microsoft.Reporting.WebForms

Partial Class 基023F2続印
    Inherits System.Web.UI.Page

    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gikbn1 As Integer       'UC01保険者、組合、国保での制御内容が変わります。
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

        ' Without the session structure there are no key values to query by. Response.Redirect
        ' with one argument ends the request, so the code below does not run.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        '個人番号セキュリティ対応(追加)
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

        ' Concatenates the year, the year-month, a 2-digit prefecture, a 3-digit insurer and a
        ' 2-digit division. For example, 2023, 2023-05, 1, 5 and 3 give "20232023050100503".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") _
                    & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        Dim rptpath As String
        ' Physical path of the application root, where the .rdlc file is looked up.
        rptpath = HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim odb As New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim rds As New ReportDataSource()

        Dim strsql As String

        'SQL文作成
        strsql = Sql_Select_Set()

        Try
            '****************************************
            'DB接続準備
            '****************************************
            odb.Connect("kokuho", "kokuho", "kokuho", -1)

            'SQL文実行
            ds = odb.ExecuteSql3(strsql, -1)

            '****************************************
            'SSRS準備
            '****************************************
            '実行モードフラグと、
            '帳票パスを指定する
            ReportViewer1.Reset()

            'レポート パスを指定
            ReportViewer1.LocalReport.ReportPath = rptpath & "基023F2続印.rdlc"

            '****************************************
            'データソース（作成したDataSet・TableAdapter）を指定
            '****************************************
            '空のDataSourceオブジェクトを作成
            rds.Name = "DataSet1"
            ' Only the first result table is bound. The name "DataSet1" must match the data set
            ' name inside the report definition, or the report finds no data.
            rds.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rds)
            '***********************************************************
            'PDF Report
            '***********************************************************

            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            ' Response.End stops the request by raising ThreadAbortException. The first Catch
            ' swallows it, and the Finally still disconnects the database.
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            Response.[End]()

            'Dataset破棄
            ds.Dispose()
            rds = Nothing

        Catch ex As System.Threading.ThreadAbortException
            'スレッドの例外は何も処理しない
        Catch ex As Exception
            ' Any other failure is reported to the browser as an alert instead of the PDF.
            JMsgBox("Page_Load", ex.Message)
        Finally
            'DB切断
            odb.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the query by concatenating page field values into the SQL text. Every column is
    ''' aliased with its table prefix (tb1_, hm1_, jm1_ and so on) so the report fields stay
    ''' unambiguous.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim strsql As String = ""

        strsql = "select "
        strsql &= " tb1.年度 as tb1_年度"                         'text
        strsql &= ",tb1.都道府県番号 as tb1_都道府県番号"         'text
        strsql &= ",tb1.保険者番号 as tb1_保険者番号"             'text
        strsql &= ",tb1.省令8条 as tb1_省令8条"                   'text
        strsql &= ",tb1.H056I as tb1_H056I"           'text
        strsql &= ",tb1.H057I as tb1_H057I"           'text
        strsql &= ",tb1.H058I as tb1_H058I"           'text
        strsql &= ",tb1.H059I as tb1_H059I"           'text
        strsql &= ",tb1.H060I as tb1_H060I"           'text
        strsql &= ",tb1.H001 as tb1_H001"             'text
        strsql &= ",tb1.H05601 as tb1_H05601"         'text
        strsql &= ",tb1.H05602 as tb1_H05602"         'text
        strsql &= ",tb1.H05603 as tb1_H05603"         'text
        strsql &= ",tb1.H05604 as tb1_H05604"         'text
        strsql &= ",tb1.H05701 as tb1_H05701"         'text
        strsql &= ",tb1.H05702 as tb1_H05702"         'text
        strsql &= ",tb1.H05703 as tb1_H05703"         'text
        strsql &= ",tb1.H05704 as tb1_H05704"         'text
        strsql &= ",tb1.H05801 as tb1_H05801"         'text
        strsql &= ",tb1.H05802 as tb1_H05802"         'text
        strsql &= ",tb1.H05803 as tb1_H05803"         'text
        strsql &= ",tb1.H05804 as tb1_H05804"         'text
        strsql &= ",tb1.H05901 as tb1_H05901"         'text
        strsql &= ",tb1.H05902 as tb1_H05902"         'text
        strsql &= ",tb1.H05903 as tb1_H05903"         'text
        strsql &= ",tb1.H05904 as tb1_H05904"         'text
        strsql &= ",tb1.H06001 as tb1_H06001"         'text
        strsql &= ",tb1.H06002 as tb1_H06002"         'text
        strsql &= ",tb1.H06003 as tb1_H06003"         'text
        strsql &= ",tb1.H06004 as tb1_H06004"         'text
        strsql &= ",tb1.H01001 as tb1_H01001"         'text
        strsql &= ",tb1.H01002 as tb1_H01002"         'text
        strsql &= ",tb1.H01003 as tb1_H01003"         'text
        strsql &= ",tb1.H01004 as tb1_H01004"         'text

        strsql &= ", hm1.TNM as hm1_TNM"    'text
        strsql &= ", hm1.HNM as hm1_HNM"    'text
        strsql &= ", tm1.TNM as tm1_TNM"    'text
        ' Prefers the old insurer code when it is positive, otherwise the current one, zero-padded
        ' to three digits. For example, oldhcd 0 and hcd 7 give "007".
        strsql &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"    '保険者コード

        strsql &= ", jm1.印刷Ｆ as jm1_印刷F"    'text
        strsql &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"    'text
        strsql &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"    'text

        strsql &= ", gm1.GENGO as gm1_GENGO"    'text
        strsql &= ", gm1.SDATE as gm1_SDATE"    'text

        strsql &= ", gm2.GENGO as gm2_GENGO"    'text
        strsql &= ", gm2.SDATE as gm2_SDATE"    'text

        strsql &= ", gm3.GENGO as gm3_GENGO"    'text
        strsql &= ", gm3.SDATE as gm3_SDATE"    'text

        ' VB's And binds tighter than Or, so the test is (1 to 299) or 0 or 999. Those insurer
        ' numbers go back three months from the year-month, others two. For example, 2023-05-01
        ' gives 2023-02-01 for insurer 150 and 2023-03-01 for insurer 300.
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date is placed in the result as a literal using the Date's default string form.
        strsql &= ",'" & stuki & "' as stuki"

        strsql &= " from 様式23HF02N as tb1"


        strsql &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strsql &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        ' Grouping by every selected column collapses duplicate status rows. Only rows with DIV
        ' 'K' are matched.
        strsql &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' Each GENGO join picks the row whose SDATE–EDATE range holds a date in yyyyMMdd text,
        ' which compares in date order. gm1 uses the year, gm2 the year-month, and gm3 the shifted
        ' month.
        strsql &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strsql &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strsql &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"

        ' Rows must match the year and prefecture. When gikbn1 is 0, the exact insurer must also
        ' match. When it is 1, any insurer marked SEL = 1 in the insurer master qualifies. In both
        ' cases the form selection table must hold 1 for that year and insurer. Any other gikbn1
        ' value returns no rows.
        strsql &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " _
                & " and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1  and  " _
                & " (select SEL from 保険者マスタ where " _
                & " TCD = tb1.都道府県番号 " _
                & " and  HCD = tb1.保険者番号) " _
                & " = 1))" _
                & "  and  " _
                & " (select Y023FN from 基様式選択表 where " _
                & " NENDO =  " & "'" & gﾈﾝﾄﾞ & "'" _
                & " and  TCD = tb1.都道府県番号 " _
                & " and  HCD = tb1.保険者番号) " _
                & " = 1"

        ' Sorting keeps multi-insurer output in year, prefecture, insurer order.
        strsql &= " ORDER BY " _
                & " tb1.年度 ASC" _
                & ",tb1.都道府県番号 ASC" _
                & ",tb1.保険者番号 ASC" _
                & ""

        strsql &= ";"

        Return strsql

    End Function

    ''' <summary>
    ''' Both parts are JavaScript-string-encoded so quotes or line breaks in a message cannot break
    ''' the alert literal. The "\n" shows them on two lines.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        'メッセージボックス表示

        Dim l_msg As String = "<script language=javascript>"
        l_msg += "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        l_msg += "</script>"

        ' The script is written straight into the response ahead of any page markup.
        Response.Write(l_msg)

    End Sub

End Class
