' Renders the 様式24HF1 report as a PDF for the year, prefecture and insurer held in the session's
' Param structure, and sends it as the whole response. Page_Load copies the session values into
' fields, then Sql_Select_Set builds the query from those fields. The first table of the result is
' bound to 基025F1印.rdlc under the data-source name DataSet1 and rendered. Errors go through
' JMsgBox, which writes a script directly into the response.
Option Explicit On
Imports System
Imports System.Web
Imports Microsoft.Reporting.WebForms
Public Class 基025F1印
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Copies of the session Param values, filled in Page_Load before Sql_Select_Set reads them.
    ''' </summary>
    Private guserid As String
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer
    Private gmenu As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    Private gchkkey As String
    Private gupdchk(8) As String
    Private cm As New ClsCommon
    Private pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load


        'セッション情報の取得 
        If Session("Param") Is Nothing Then
            ' A missing Param entry is treated as a timeout. The redirect ends the response, so
            ' the session values below are never read.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = DirectCast(Session("Param"), ClsCommon.Param_Struct)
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
        ' Fixed-width key made of the year of gﾈﾝﾄﾞ (4 digits), the year and month of gﾈﾝｹﾞﾂ (6),
        ' then the prefecture, insurer and gdiv padded to 2, 3 and 2 digits. Prefecture 5, insurer
        ' 12 and div 1 add 05, 012 and 01, giving 17 characters when each number fits its width.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical path of the application root with a trailing slash; the .rdlc file must sit
        ' directly in that folder.
        Dim sPath As String = HttpContext.Current.Server.MapPath((Me.Request.ApplicationPath) + "/")

        Dim odbc As New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim myReportDataSource As New ReportDataSource
        Dim sSql As String = Sql_Select_Set()

        Try
            'データベースに接続
            odbc.Connect("kokuho", "kokuho", "<db-password>", -1)
            'データセット作成
            ds = odbc.ExecuteSql3(sSql, -1)
            '★RDCL帳票デザイン表示
            'ReportViewerコントロールのローカルモードを指定
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = sPath + "基025F1印.rdlc"
            'データソースの指定
            myReportDataSource.Name = "DataSet1"
            myReportDataSource.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(myReportDataSource)
            ' Passing Nothing for device info and the out parameters keeps the renderer's
            ' defaults; the result is the complete PDF file in memory.
            Dim Bytes() As Byte = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(Bytes)
            ' Response.End stops the request by raising ThreadAbortException, which the first
            ' catch swallows.
            Response.End()

            '後処理
            ds.Dispose()
            myReportDataSource = Nothing

        Catch ex As System.Threading.ThreadAbortException
            'responce.endによる例外処理
        Catch ex As Exception
            ' This catch must stay after the ThreadAbortException one, or every successful render
            ' would also show an error alert.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs after Response.End as well, so the connection is closed on success and on
            ' failure.
            odbc.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Left joins keep each 様式24HF1 row even when a master, status or era row is missing; the
    ''' columns from the missing table then come back null.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Sql_Select_Set = ""
        '支払済額
        Sql_Select_Set = "select "
        Sql_Select_Set += " tb1.年度 as tb1_年度"
        Sql_Select_Set += ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set += ",tb1.保険者番号 as tb1_保険者番号"
        Sql_Select_Set += ",tb1.省令8条 as tb1_省令8条"
        Sql_Select_Set += ",tb1.A041 as tb1_A041"
        Sql_Select_Set += ",tb1.A042 as tb1_A042"
        Sql_Select_Set += ",tb1.A044 as tb1_A044"
        Sql_Select_Set += ",tb1.A045 as tb1_A045"
        Sql_Select_Set += ",tb1.A047 as tb1_A047"
        Sql_Select_Set += ",tb1.A048 as tb1_A048"
        Sql_Select_Set += ",tb1.A049 as tb1_A049"
        Sql_Select_Set += ",tb1.A050 as tb1_A050"
        Sql_Select_Set += ",tb1.A03101 as tb1_A03101"
        Sql_Select_Set += ",tb1.A03102 as tb1_A03102"
        Sql_Select_Set += ",tb1.A03103 as tb1_A03103"
        Sql_Select_Set += ",tb1.A03104 as tb1_A03104"
        Sql_Select_Set += ",tb1.A03201 as tb1_A03201"
        Sql_Select_Set += ",tb1.A03202 as tb1_A03202"
        Sql_Select_Set += ",tb1.A03203 as tb1_A03203"
        Sql_Select_Set += ",tb1.A03204 as tb1_A03204"
        Sql_Select_Set += ",tb1.A03401 as tb1_A03401"
        Sql_Select_Set += ",tb1.A03402 as tb1_A03402"
        Sql_Select_Set += ",tb1.A03403 as tb1_A03403"
        Sql_Select_Set += ",tb1.A03404 as tb1_A03404"
        Sql_Select_Set += ",tb1.A03501 as tb1_A03501"
        Sql_Select_Set += ",tb1.A03502 as tb1_A03502"
        Sql_Select_Set += ",tb1.A03503 as tb1_A03503"
        Sql_Select_Set += ",tb1.A03504 as tb1_A03504"
        Sql_Select_Set += ",tb1.A01001 as tb1_A01001"
        Sql_Select_Set += ",tb1.A01002 as tb1_A01002"
        Sql_Select_Set += ",tb1.A01003 as tb1_A01003"
        Sql_Select_Set += ",tb1.A01004 as tb1_A01004"
        Sql_Select_Set += ",tb1.A01301 as tb1_A01301"
        Sql_Select_Set += ",tb1.A01302 as tb1_A01302"
        Sql_Select_Set += ",tb1.A01303 as tb1_A01303"
        Sql_Select_Set += ",tb1.A01304 as tb1_A01304"
        Sql_Select_Set += ",tb1.A01601 as tb1_A01601"
        Sql_Select_Set += ",tb1.A01602 as tb1_A01602"
        Sql_Select_Set += ",tb1.A01603 as tb1_A01603"
        Sql_Select_Set += ",tb1.A01604 as tb1_A01604"

        Sql_Select_Set += ",tb1.A03701 as tb1_A03701"
        Sql_Select_Set += ",tb1.A03702 as tb1_A03702"
        Sql_Select_Set += ",tb1.A03703 as tb1_A03703"
        Sql_Select_Set += ",tb1.A03704 as tb1_A03704"
        Sql_Select_Set += ",tb1.A03801 as tb1_A03801"
        Sql_Select_Set += ",tb1.A03802 as tb1_A03802"
        Sql_Select_Set += ",tb1.A03803 as tb1_A03803"
        Sql_Select_Set += ",tb1.A03804 as tb1_A03804"
        Sql_Select_Set += ",tb1.A03901 as tb1_A03901"
        Sql_Select_Set += ",tb1.A03902 as tb1_A03902"
        Sql_Select_Set += ",tb1.A03903 as tb1_A03903"
        Sql_Select_Set += ",tb1.A03904 as tb1_A03904"
        Sql_Select_Set += ",tb1.A04001 as tb1_A04001"
        Sql_Select_Set += ",tb1.A04002 as tb1_A04002"
        Sql_Select_Set += ",tb1.A04003 as tb1_A04003"
        Sql_Select_Set += ",tb1.A04004 as tb1_A04004"

        Sql_Select_Set += ",tb1.A01901 as tb1_A01901"
        Sql_Select_Set += ",tb1.A01902 as tb1_A01902"
        Sql_Select_Set += ",tb1.A01903 as tb1_A01903"
        Sql_Select_Set += ",tb1.A01904 as tb1_A01904"

        Sql_Select_Set += ", hm1.TNM as hm1_TNM"
        Sql_Select_Set += ", hm1.HNM as hm1_HNM"
        Sql_Select_Set += ", tm1.TNM as tm1_TNM"
        ' Prefers the old insurer code when it is above zero, formatted to three digits without
        ' padding spaces. For example, oldhcd 0 and hcd 7 give 007.
        Sql_Select_Set += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        Sql_Select_Set += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        Sql_Select_Set += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        Sql_Select_Set += ", gm1.GENGO as gm1_GENGO"
        Sql_Select_Set += ", gm1.SDATE as gm1_SDATE"
        Sql_Select_Set += ", gm2.GENGO as gm2_GENGO"
        Sql_Select_Set += ", gm2.SDATE as gm2_SDATE"
        Sql_Select_Set += ", gm3.GENGO as gm3_GENGO"
        Sql_Select_Set += ", gm3.SDATE as gm3_SDATE"
        ' In VB, And binds tighter than Or, so the test is (1 to 299) Or 0 Or 999. Insurer 150
        ' therefore gives gﾈﾝｹﾞﾂ minus 3 months, while insurer 300 gives minus 2.
        Dim ﾈﾝｹﾞﾂ2 As Date
        ﾈﾝｹﾞﾂ2 = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999,
                     DateAdd("m", -3, gﾈﾝｹﾞﾂ),
                     DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date is put into the SQL literal by VB's default Date-to-String conversion.
        Sql_Select_Set += ",'" & ﾈﾝｹﾞﾂ2 & "' as stuki"
        Sql_Select_Set += " from 様式24HF1 as tb1"
        Sql_Select_Set += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        Sql_Select_Set += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping on every selected column removes duplicate status rows. DIV = 'K' sits in the
        ' ON clause, so rows without a K status still appear with null check date and time.
        Sql_Select_Set += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Each GENGO join picks the era whose SDATE to EDATE range contains a date: the year for
        ' gm1, the month for gm2 and ﾈﾝｹﾞﾂ2 for gm3. The dates are compared as yyyyMMdd strings,
        ' which sort in date order because the width is fixed.
        Sql_Select_Set += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql_Select_Set += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql_Select_Set += " left join GENGO as gm3 on gm3.SDATE <= '" & ﾈﾝｹﾞﾂ2.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & ﾈﾝｹﾞﾂ2.ToString("yyyyMMdd") & "'"

        ' gikbn1 is inlined as a literal: 0 keeps only insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 keeps every insurer
        ' of the prefecture whose 保険者マスタ.SEL is 1, and any other value keeps none. A row also
        ' needs Y025F = 1 for its year and insurer; when no such row exists the subquery yields
        ' null and the row is dropped.
        Sql_Select_Set += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
            & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
            & "  and  (( " & gikbn1.ToString() & " = 0 " _
            & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" _
            & "  or  ( " & gikbn1.ToString & " = 1 " _
            & " and   (select SEL from 保険者マスタ" _
            & " where  TCD = tb1.都道府県番号 " _
            & " and  HCD = tb1.保険者番号) " _
            & " = 1)) " _
            & " and   (select Y025F from 基様式選択表" _
            & " where  NENDO =  '" & gﾈﾝﾄﾞ & "'" _
            & " and  TCD = tb1.都道府県番号 " _
            & " and  HCD = tb1.保険者番号) " _
            & " = 1"
        ' Fixes the page order of the PDF when several insurers are selected.
        Sql_Select_Set += " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"

        Sql_Select_Set += ";"

    End Function

    ''' <summary>
    ''' Writes the alert straight into the response. Both messages are encoded for JavaScript.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        ' Response.Write during Page_Load puts the script ahead of any page markup, and \n in the
        ' literal shows pMsg2 on a second line.
        Dim sMsg As String
        sMsg = "<script language=javascript>"
        sMsg += "alert('" + HttpUtility.JavaScriptStringEncode(pMsg1) + "\n" + HttpUtility.JavaScriptStringEncode(pMsg2) + "');"
        sMsg += "</script>"
        Response.Write(sMsg)

    End Sub

End Class
