' Produces a report as a PDF download. Page_Load copies the session's Param values into the page
' fields and has Sql_Select_Set build one SELECT over 様式24H joined to master and era tables. It
' runs that query over ODBC and binds the first result table to 基025印.rdlc as "DataSet1". It then
' renders the report to PDF and writes the bytes as the entire response. Sql_Select_Set reads the
' fields only after Page_Load has filled them, and any other failure is shown through JMsgBox as a
' browser alert.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.Odbc

Public Class 基025印
    Inherits System.Web.UI.Page

    Private guserid As String
    ''' <summary>
    ''' These fields, and the ones below, are copied from the session Param at the start of every
    ''' Page_Load, and Sql_Select_Set builds its filters and dates from them.
    ''' </summary>
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ, gﾈﾝﾄﾞ As DateTime
    Private gdiv As Integer
    Private gmenu As String, gikbn1 As Integer, gikbn2 As Integer, gikbn3 As Integer, gskbn1 As String, gskbn2 As String, gskbn3 As String
    Private gchkkey As String
    Private gupdchk(8) As String

    Dim cm As ClsCommon = New ClsCommon()
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Response.Redirect ends the response by raising ThreadAbortException, so without a
        ' session Param the rest of the method does not run.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' 共通Param設定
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

        ' Builds a fixed-width key from zero-padded parts, for example year 2020, month 2021-03,
        ' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ 5, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ 12 and gdiv 1 give "20202021030501201"; values wider than
        ' the pad width are not cut.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        'LocalReport.ReportPath Setting
        Dim rdlcPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")
        Dim dbif As OdbcDbIf = New OdbcDbIf
        Dim dtTbl As DataSet = New DataSet("DataSet1")
        Dim data As New Microsoft.Reporting.WebForms.ReportDataSource()
        Dim Sql As String

        ' The SQL is built before the Try, so an exception here is not handled by the Catch blocks
        ' below.
        Sql = Sql_Select_Set()

        Try
            dbif.Connect("kokuho", "kokuho", "kokuho", -1)

            dtTbl = dbif.ExecuteSql3(Sql, -1)

            '---------------------------
            'NEW
            ReportViewer1.Reset()
            '---------------------------
            'Set the report path
            ReportViewer1.LocalReport.ReportPath = rdlcPath + "基025印.rdlc"

            'Set your data source name(use through your rdlc file)
            data.Name = "DataSet1"
            ' Only the first table of the result is bound, and the name "DataSet1" must match the
            ' dataset name used inside the rdlc file.
            data.Value = dtTbl.Tables(0)

            'Add Your data source to the ReportViewer LocalReport
            ReportViewer1.LocalReport.DataSources.Add(data)

            '---------------------------
            'PDF表示
            With ReportViewer1.LocalReport
                Dim mimeType As String
                Dim encoding As String
                Dim fileNameExtension As String
                Dim streamids() As String = Nothing
                Dim warnings() As Microsoft.Reporting.WebForms.Warning = Nothing
                ' Render fills mimeType, encoding, extension, stream ids and warnings through
                ' ByRef; only the PDF byte array is used.
                Dim bytes As Byte() = .Render("PDF", Nothing, mimeType, encoding, fileNameExtension, streamids, warnings)

                Response.ContentType = "Application/pdf"
                Response.BinaryWrite(bytes)
                ' Response.End stops the page by raising ThreadAbortException, which the first
                ' Catch swallows so a successful download is not reported as an error.
                Response.End()
            End With

            dtTbl.Dispose()
            data = Nothing

        Catch ex As System.Threading.ThreadAbortException
            '何もしない
        Catch ex As Exception
            ' Any other failure, from the query or the rendering, is shown to the user as an alert
            ' written into the response.
            Call JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs on every path, including after Response.End, so the ODBC connection is always
            ' released.
            dbif.Disconnect()
        End Try


    End Sub

    '************************************************************************************************
    'SQL 作成処理
    '************************************************************************************************
    Private Function Sql_Select_Set() As String

        ' Builds the SQL text by concatenation, with the page fields embedded as literals, so the
        ' fields must be set before it is called; it returns one statement that ends with a
        ' semicolon.
        Dim sRtn As String
        sRtn = ""

        ' Every column gets a prefix alias such as tb1_ or hm1_, which keeps names from different
        ' tables distinct in the DataTable; the report fields bind to these aliases.
        sRtn = "select "
        sRtn += " tb1.年度 as tb1_年度"
        sRtn += ",tb1.H017 as tb1_H017"
        sRtn += ",tb1.都道府県番号 as tb1_都道府県番号"
        sRtn += ",tb1.保険者番号 as tb1_保険者番号"
        sRtn += ",tb1.省令8条 as tb1_省令8条"
        sRtn += ",tb1.H018 as tb1_H018"
        sRtn += ",tb1.H019 as tb1_H019"
        sRtn += ",tb1.H014 as tb1_H014"
        sRtn += ",tb1.H015 as tb1_H015"
        sRtn += ",tb1.H016 as tb1_H016"
        sRtn += ",tb1.H024 as tb1_H024"
        sRtn += ",tb1.H025 as tb1_H025"
        sRtn += ",tb1.H026 as tb1_H026"
        sRtn += ",tb1.H034 as tb1_H034"
        sRtn += ",tb1.H036 as tb1_H036"
        sRtn += ",tb1.H047 as tb1_H047"
        sRtn += ",tb1.H048 as tb1_H048"
        sRtn += ",tb1.H049 as tb1_H049"
        sRtn += ",tb1.H044 as tb1_H044"
        sRtn += ",tb1.H045 as tb1_H045"
        sRtn += ",tb1.H046 as tb1_H046"
        sRtn += ",tb1.H054 as tb1_H054"
        sRtn += ",tb1.H055 as tb1_H055"
        sRtn += ",tb1.H056 as tb1_H056"
        sRtn += ",tb1.H064 as tb1_H064"
        sRtn += ",tb1.H066 as tb1_H066"
        sRtn += ",tb1.H071 as tb1_H071"
        sRtn += ",tb1.H072 as tb1_H072"
        sRtn += ",tb1.H073 as tb1_H073"
        sRtn += ",tb1.H074 as tb1_H074"
        sRtn += ",tb1.H087 as tb1_H087"
        sRtn += ",tb1.H088 as tb1_H088"
        sRtn += ",tb1.H089 as tb1_H089"
        sRtn += ",tb1.H084 as tb1_H084"
        sRtn += ",tb1.H085 as tb1_H085"
        sRtn += ",tb1.H086 as tb1_H086"
        sRtn += ",tb1.H094 as tb1_H094"
        sRtn += ",tb1.H095 as tb1_H095"
        sRtn += ",tb1.H096 as tb1_H096"
        sRtn += ",tb1.H104 as tb1_H104"
        sRtn += ",tb1.H106 as tb1_H106"
        sRtn += ",tb1.H114 as tb1_H114"
        sRtn += ",tb1.H124 as tb1_H124"
        sRtn += ",tb1.H134 as tb1_H134"
        sRtn += ",tb1.H144 as tb1_H144"
        sRtn += ",tb1.H154 as tb1_H154"
        sRtn += ",tb1.H164 as tb1_H164"
        sRtn += ",tb1.H173 as tb1_H173"
        sRtn += ",tb1.H171 as tb1_H171"
        sRtn += ",tb1.H172 as tb1_H172"
        sRtn += ",tb1.H115 as tb1_H115"
        sRtn += ",tb1.H116 as tb1_H116"
        sRtn += ",tb1.H126 as tb1_H126"
        sRtn += ",tb1.H125 as tb1_H125"
        sRtn += ",tb1.H135 as tb1_H135"
        sRtn += ",tb1.H136 as tb1_H136"
        sRtn += ",tb1.H146 as tb1_H146"
        sRtn += ",tb1.H145 as tb1_H145"
        sRtn += ",tb1.H155 as tb1_H155"
        sRtn += ",tb1.H156 as tb1_H156"
        sRtn += ",tb1.H166 as tb1_H166"
        sRtn += ",tb1.H165 as tb1_H165"
        sRtn += ",tb1.H174 as tb1_H174"
        sRtn += ",tb1.H175 as tb1_H175"
        sRtn += ",tb1.H176 as tb1_H176"
        sRtn += ",tb1.H184 as tb1_H184"
        sRtn += ",tb1.H185 as tb1_H185"
        sRtn += ",tb1.H186 as tb1_H186"
        sRtn += ",tb1.H194 as tb1_H194"
        sRtn += ",tb1.H195 as tb1_H195"
        sRtn += ",tb1.H196 as tb1_H196"
        sRtn += ",tb1.H204 as tb1_H204"
        sRtn += ",tb1.H205 as tb1_H205"
        sRtn += ",tb1.H206 as tb1_H206"
        sRtn += ",tb1.H214 as tb1_H214"
        sRtn += ",tb1.H215 as tb1_H215"
        sRtn += ",tb1.H216 as tb1_H216"
        sRtn += ",tb1.H224 as tb1_H224"
        sRtn += ",tb1.H225 as tb1_H225"
        sRtn += ",tb1.H226 as tb1_H226"
        sRtn += ",tb1.H237 as tb1_H237"
        sRtn += ",tb1.H238 as tb1_H238"
        sRtn += ",tb1.H239 as tb1_H239"
        sRtn += ",tb1.H234 as tb1_H234"
        sRtn += ",tb1.H244 as tb1_H244"
        sRtn += ",tb1.H254 as tb1_H254"
        sRtn += ",tb1.H264 as tb1_H264"
        sRtn += ",tb1.H274 as tb1_H274"
        sRtn += ",tb1.H284 as tb1_H284"
        sRtn += ",tb1.H294 as tb1_H294"
        sRtn += ",tb1.H275 as tb1_H275"
        sRtn += ",tb1.H285 as tb1_H285"
        sRtn += ",tb1.H265 as tb1_H265"
        sRtn += ",tb1.H255 as tb1_H255"
        sRtn += ",tb1.H245 as tb1_H245"
        sRtn += ",tb1.H235 as tb1_H235"
        sRtn += ",tb1.H246 as tb1_H246"
        sRtn += ",tb1.H236 as tb1_H236"
        sRtn += ",tb1.H256 as tb1_H256"
        sRtn += ",tb1.H266 as tb1_H266"
        sRtn += ",tb1.H276 as tb1_H276"
        sRtn += ",tb1.H286 as tb1_H286"
        sRtn += ",tb1.H296 as tb1_H296"
        sRtn += ", hm1.TNM as hm1_TNM"
        sRtn += ", hm1.HNM as hm1_HNM"
        sRtn += ", tm1.TNM as tm1_TNM"
        ' A positive oldhcd replaces hcd, and both are formatted to three digits, for example hcd
        ' 7 with oldhcd 0 gives "007".
        sRtn += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        sRtn += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        sRtn += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' The three GENGO joins give the era row for the fiscal-year date, for gﾈﾝｹﾞﾂ, and for
        ' w_day.
        sRtn += ", gm1.GENGO as gm1_GENGO"
        sRtn += ", gm1.SDATE as gm1_SDATE"
        sRtn += ", gm2.GENGO as gm2_GENGO"
        sRtn += ", gm2.SDATE as gm2_SDATE"
        sRtn += ", gm3.GENGO as gm3_GENGO"
        sRtn += ", gm3.SDATE as gm3_SDATE"

        ' And binds tighter than Or, so the test reads (1..299) or 0 or 999. For example, with
        ' gﾈﾝｹﾞﾂ 2021-04-01, insurer 150 gives 2021-01-01 and insurer 300 gives 2021-02-01; IIf
        ' evaluates both branches.
        Dim w_day As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' w_day goes in as a constant column, stuki, using the Date's default string conversion.
        sRtn += ",'" & w_day & "' as stuki"

        sRtn += " from 様式24H as tb1"
        sRtn += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        sRtn += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The GROUP BY over all its columns acts like DISTINCT. Rows that differ in any column
        ' stay separate and each joins to tb1, and only rows with DIV 'K' take part.
        sRtn += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Dates are compared as yyyyMMdd strings, whose fixed width makes string order match date
        ' order; with no matching era the gm columns come back null.
        sRtn += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        sRtn += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        sRtn += " left join GENGO as gm3 on gm3.SDATE <= '" & w_day.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & w_day.ToString("yyyyMMdd") & "'"

        'Select条件
        sRtn += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        ' The prefecture number is compared as an unquoted number.
        sRtn += " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' gikbn1 is inlined as a literal. A value of 0 selects only the single insurer
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 selects every insurer whose master SEL is 1, and any other value matches
        ' no rows.
        sRtn += " and  (( " & gikbn1.ToString & " = 0 " & " and " & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & _
                " or " & " ( " & gikbn1.ToString & " = 1 " & " and " & "  (select SEL from 保険者マスタ where " & " TCD = tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号)" & "  = 1))"

        ' Keeps only insurers marked Y025 = 1 for the year; if no selection row exists, the
        ' subquery yields null and the row is dropped.
        sRtn += "  and   (select Y025 from 基様式選択表 where " & " NENDO =  '" & gﾈﾝﾄﾞ & "'" & " and " & " TCD = tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号)" & "  = 1"

        ' The report receives rows ordered by year, prefecture and insurer.
        sRtn += " ORDER BY " & _
                " tb1.年度 ASC," & _
                "tb1.都道府県番号 ASC," & _
                "tb1.保険者番号 ASC"
        sRtn += ";"

        Return sRtn

    End Function

    ''' <summary>
    ''' Reports an error by writing a script block that pops up both messages as a browser alert.
    ''' </summary>
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        Dim msg As String

        msg = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and backslashes so each message stays inside the
        ' JS string, and the VB text \n becomes a line break in the alert.
        msg = msg & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        msg = msg & "<" & "/script>"
        ' Response.Write appends the script to the output stream, so during Page_Load it lands
        ' ahead of the page's own markup.
        Response.Write(msg)

    End Sub

End Class
