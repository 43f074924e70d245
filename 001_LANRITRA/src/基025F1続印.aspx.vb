' Renders a PDF report from one SQL query and writes it straight into the HTTP response. Page_Load
' copies the session's Param_Struct into page fields, and Sql_Select_Set then reads those fields
' to build the query against 様式24HF1N and its master tables. The result table is bound as DataSet1
' to the local RDLC report, rendered as PDF and sent with Response.End. Errors other than the
' thread abort from ending the response become a JavaScript alert through JMsgBox, and the ODBC
' connection is closed in Finally on every path.
Imports Microsoft.Reporting.WebForms

Public Class 基025F1続印
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Filled from the session in Page_Load; Sql_Select_Set reads these fields, so it must only be
    ''' called after they are assigned.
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
    '基本情報取得クラスのインスタンス作成
    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct

    ''' <summary>
    ''' ページロード
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'タイムアウトチェック
        If Session("Param") Is Nothing Then
            ' Response.Redirect with one argument ends the response by raising
            ' ThreadAbortException, so nothing below runs when the session has timed out.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session.Item("Param"), ClsCommon.Param_Struct)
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

        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & _
                  gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical path of the application root; the RDLC file is expected to sit directly in it.
        Dim rpath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")
        Dim dt As New OdbcDbIf
        Dim rs As New DataSet("DataSet1")
        Dim rpds As New ReportDataSource

        Dim sql_str As String = Sql_Select_Set()
        Try
            ' Connecting inside Try lets Finally disconnect even when the query or rendering
            ' fails.
            dt.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD")
            rs = dt.ExecuteSql3(sql_str)
            ' Reset drops any previous report definition and data sources before the path and the
            ' single data source are set.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = rpath & "基025F1続印.rdlc"
            ' A ReportDataSource is matched by name, so this must equal the dataset name in the
            ' RDLC, and the column aliases of the query must match its fields.
            rpds.Name = "DataSet1"
            rpds.Value = rs.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rpds)
            ' レポート描画
            Dim byt As Byte() = ReportViewer1.LocalReport.Render("PDF")
            ' 出力
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(byt)

            ' Response.End raises ThreadAbortException, which the empty first Catch absorbs so a
            ' normal finish does not reach JMsgBox.
            Response.End()

            rs.Dispose()
            rpds = Nothing
        Catch ex As Threading.ThreadAbortException

        Catch ex As Exception
            ' Any other failure is reported to the browser as an alert naming this method and the
            ' exception message.
            JMsgBox("Page_Load", ex.Message)
        Finally
            dt.Disconnect()
        End Try
    End Sub
    ''' <summary>
    ''' Builds one SELECT whose tb1_, hm1_, tm1_, jm1_ and gm1_ to gm3_ aliases are the column names
    ''' the report binds to.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim strSQL As String = ""

        '　基幹
        strSQL = "select "
        strSQL = strSQL & " tb1.年度 as tb1_年度" '年度
        strSQL = strSQL & ",tb1.都道府県番号 as tb1_都道府県番号" '都道府県番号
        strSQL = strSQL & ",tb1.保険者番号 as tb1_保険者番号" '保険者番号
        strSQL = strSQL & ",tb1.省令8条 as tb1_省令8条" '省令8条

        strSQL = strSQL & ",tb1.A041 as tb1_A041"
        strSQL = strSQL & ",tb1.A042 as tb1_A042"
        strSQL = strSQL & ",tb1.A044 as tb1_A044"
        strSQL = strSQL & ",tb1.A045 as tb1_A045"
        strSQL = strSQL & ",tb1.A047 as tb1_A047"
        strSQL = strSQL & ",tb1.A048 as tb1_A048"
        strSQL = strSQL & ",tb1.A049 as tb1_A049"
        strSQL = strSQL & ",tb1.A050 as tb1_A050"

        strSQL = strSQL & ",tb1.A03101 as tb1_A03101"
        strSQL = strSQL & ",tb1.A03102 as tb1_A03102"
        strSQL = strSQL & ",tb1.A03103 as tb1_A03103"
        strSQL = strSQL & ",tb1.A03104 as tb1_A03104"
        strSQL = strSQL & ",tb1.A03201 as tb1_A03201"
        strSQL = strSQL & ",tb1.A03202 as tb1_A03202"
        strSQL = strSQL & ",tb1.A03203 as tb1_A03203"
        strSQL = strSQL & ",tb1.A03204 as tb1_A03204"
        strSQL = strSQL & ",tb1.A03401 as tb1_A03401"
        strSQL = strSQL & ",tb1.A03402 as tb1_A03402"
        strSQL = strSQL & ",tb1.A03403 as tb1_A03403"
        strSQL = strSQL & ",tb1.A03404 as tb1_A03404"
        strSQL = strSQL & ",tb1.A03501 as tb1_A03501"
        strSQL = strSQL & ",tb1.A03502 as tb1_A03502"
        strSQL = strSQL & ",tb1.A03503 as tb1_A03503"
        strSQL = strSQL & ",tb1.A03504 as tb1_A03504"

        strSQL = strSQL & ",tb1.A01001 as tb1_A01001"
        strSQL = strSQL & ",tb1.A01002 as tb1_A01002"
        strSQL = strSQL & ",tb1.A01003 as tb1_A01003"
        strSQL = strSQL & ",tb1.A01004 as tb1_A01004"
        strSQL = strSQL & ",tb1.A01301 as tb1_A01301"
        strSQL = strSQL & ",tb1.A01302 as tb1_A01302"
        strSQL = strSQL & ",tb1.A01303 as tb1_A01303"
        strSQL = strSQL & ",tb1.A01304 as tb1_A01304"
        strSQL = strSQL & ",tb1.A01601 as tb1_A01601"
        strSQL = strSQL & ",tb1.A01602 as tb1_A01602"
        strSQL = strSQL & ",tb1.A01603 as tb1_A01603"
        strSQL = strSQL & ",tb1.A01604 as tb1_A01604"

        strSQL = strSQL & ",tb1.A03701 as tb1_A03701"
        strSQL = strSQL & ",tb1.A03702 as tb1_A03702"
        strSQL = strSQL & ",tb1.A03703 as tb1_A03703"
        strSQL = strSQL & ",tb1.A03704 as tb1_A03704"
        strSQL = strSQL & ",tb1.A03801 as tb1_A03801"
        strSQL = strSQL & ",tb1.A03802 as tb1_A03802"
        strSQL = strSQL & ",tb1.A03803 as tb1_A03803"
        strSQL = strSQL & ",tb1.A03804 as tb1_A03804"
        strSQL = strSQL & ",tb1.A03901 as tb1_A03901"
        strSQL = strSQL & ",tb1.A03902 as tb1_A03902"
        strSQL = strSQL & ",tb1.A03903 as tb1_A03903"
        strSQL = strSQL & ",tb1.A03904 as tb1_A03904"

        strSQL = strSQL & ",tb1.A04001 as tb1_A04001"
        strSQL = strSQL & ",tb1.A04002 as tb1_A04002"
        strSQL = strSQL & ",tb1.A04003 as tb1_A04003"
        strSQL = strSQL & ",tb1.A04004 as tb1_A04004"

        strSQL = strSQL & ",tb1.A01901 as tb1_A01901"
        strSQL = strSQL & ",tb1.A01902 as tb1_A01902"
        strSQL = strSQL & ",tb1.A01903 as tb1_A01903"
        strSQL = strSQL & ",tb1.A01904 as tb1_A01904"

        strSQL = strSQL & ", hm1.TNM as hm1_TNM" '都道府県名
        strSQL = strSQL & ", hm1.HNM as hm1_HNM" '保険者名
        strSQL = strSQL & ", tm1.TNM as tm1_TNM" '国保連
        ' Uses the old insurer code when it is positive, otherwise the current one, padded to
        ' three digits: 7 becomes "007".
        strSQL = strSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd" '保険者コード
        strSQL = strSQL & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付" 'チェック日付
        strSQL = strSQL & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間" 'チェック時間
        strSQL = strSQL & ", gm1.GENGO as gm1_GENGO" '元号1
        strSQL = strSQL & ", gm1.SDATE as gm1_SDATE" '開始日
        strSQL = strSQL & ", gm2.GENGO as gm2_GENGO" '元号2
        strSQL = strSQL & ", gm2.SDATE as gm2_SDATE" '開始日
        strSQL = strSQL & ", gm3.GENGO as gm3_GENGO" '元号3
        strSQL = strSQL & ", gm3.SDATE as gm3_SDATE" '開始日
        Dim wﾈﾝｹﾞﾂ As Date
        ' And binds tighter than Or, so the test is insurer 1 to 299, 0 or 999. With gﾈﾝｹﾞﾂ
        ' 2024-06-01, insurer 150 gives 2024-03-01 and insurer 300 gives 2024-04-01. IIf evaluates
        ' both DateAdd calls either way.
        wﾈﾝｹﾞﾂ = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999 _
                     , DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The target month is embedded as a literal in the Date's default string form, which
        ' depends on the server culture.
        strSQL = strSQL & ",'" & wﾈﾝｹﾞﾂ & "' as stuki" '対象月
        strSQL = strSQL & " from 様式24HF1N as tb1"

        strSQL = strSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL = strSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The GROUP BY collapses duplicate status rows, and only rows with DIV 'K' are joined,
        ' giving the check date and time.
        strSQL = strSQL & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Each of the three GENGO joins picks the era whose SDATE to EDATE range covers a date
        ' compared as a yyyyMMdd string: gm1 for 年度, gm2 for 年月 and gm3 for the target month.
        strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm3 on gm3.SDATE <= '" & wﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"


        ' 年度 is compared with gﾈﾝﾄﾞ in the same default string form that is used for the target
        ' month.
        strSQL = strSQL & "  where tb1.年度 =  " & "'" & gﾈﾝﾄﾞ & "' "
        strSQL = strSQL & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()

        ' gikbn1 = 0 selects only the session's insurer, and gikbn1 = 1 selects every insurer
        ' whose SEL in 保険者マスタ is 1. Any other value makes both branches false and returns no rows.
        strSQL = strSQL & " and  (( " & gikbn1.ToString() & " = 0 " & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") "
        strSQL = strSQL & " or  ( " & gikbn1.ToString() & " = 1 " & " and   ("
        strSQL = strSQL & "select SEL from 保険者マスタ where " & " TCD = tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号" & ") " & " = 1))"
        strSQL = strSQL & " and   ("
        ' A row is also kept only when 基様式選択表 has Y025FN = 1 for that year, prefecture and
        ' insurer. A missing row yields NULL, so that insurer is left out.
        strSQL = strSQL & "select Y025FN from 基様式選択表 where " & " NENDO =  " & "'" & gﾈﾝﾄﾞ & "'" & " and " & " TCD = tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号" & ") " & " = 1"
        ' The report receives rows ordered by year, prefecture and insurer number.
        strSQL = strSQL & " ORDER BY " & " tb1.年度" & " ASC," & "tb1.都道府県番号" & " ASC," & "tb1.保険者番号" & " ASC"
        strSQL = strSQL & ";"

        Return strSQL

    End Function

    ''' <summary>
    ''' JavaScriptStringEncode escapes quotes and backslashes so both texts stay inside the alert's
    ''' string literal, and the literal \n puts them on separate lines.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim msg As String
        msg = "<script language=javascript>"
        msg = msg & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        msg = msg & "</script>"
        Response.Write(msg)
    End Sub

End Class
