' Builds a PDF from one SELECT over three joined tables and several lookup tables, and sends it to
' the browser as the whole response. Page_Load copies the session parameter structure into page
' fields. Sql_Select_Set reads those fields to build the SQL text. The first table of the result
' is bound to the local report definition under the data source name "DataSet1", and the rendered
' bytes replace the page output. Any failure except the thread abort raised by Response.End is
' shown through JMsgBox as a browser alert, and the Finally block closes the connection on every
' path that enters the Try.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports Microsoft.Reporting.WebForms     'PCへのインストールが別途必要

Public Class 基024F1印
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are filled from the session on each request in Page_Load before Sql_Select_Set
    ''' runs. The query text depends on them, so they must be set before it is built.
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
    ''' <summary>
    ''' Built by concatenating fixed-width parts. For example, prefecture 5, insurer 12 and gdiv 1
    ''' add "05", "012" and "01" after the 4-digit year of gﾈﾝﾄﾞ and the 6-digit yyyyMM of gﾈﾝｹﾞﾂ,
    ''' giving 17 characters. A value of 100 or more widens its "d2" part, so the length is not
    ''' fixed.
    ''' </summary>
    Dim gchkkey As String
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon

    'パラメータ保存クラス
    Dim pm As ClsCommon.Param_Struct = Nothing

    ''' <summary>
    ''' Runs on every request, including postbacks, and always ends by writing either the PDF or an
    ''' alert script.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Session("Param") Is Nothing Then
            ' Response.Redirect with one argument ends the response, so the code below never runs
            ' while pm is still unset.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        ' These copies must happen before Sql_Select_Set is called below, because it reads only
        ' these page fields and not pm.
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
        ' Composite key built from the session values. See the worked example on the field
        ' declaration.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        'レポートパス取得
        Dim LReportPath As String = HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        ' The SQL is built before the Try. A failure while building it is therefore not reported
        ' through JMsgBox, and the Finally block does not run for it.
        Dim dbif As New OdbcDbIf
        Dim ds1 As New DataSet("DataSet1")
        Dim rds As New Microsoft.Reporting.WebForms.ReportDataSource
        Dim strsql As String

        strsql = Sql_Select_Set()

        Try

            ' The connection is opened inside the Try so the Finally block below always pairs it
            ' with Disconnect, even when the query or rendering fails.
            dbif.Connect("kokuho", "kokuho", "<password>", -1)
            ' The returned DataSet replaces the empty one created above, and only its first table
            ' is used.
            ds1 = dbif.ExecuteSql3(strsql, -1)

            ' Reset clears any earlier report definition and data sources, so the single Add below
            ' leaves exactly one "DataSet1" source.
            ReportViewer1.Reset()
            ' The .rdlc file is expected in the application's root folder, because the path is the
            ' mapped application root plus the file name.
            ReportViewer1.LocalReport.ReportPath = LReportPath + "基024F1印.rdlc"
            ' This name must match the dataset name declared inside the report definition, or
            ' rendering fails for lack of data.
            rds.Name = "DataSet1"
            rds.Value = ds1.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rds)

            'PDFの作成
            Dim b As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            ' Nothing of the page's own markup should reach the client before this point. The
            ' binary PDF becomes the whole body.
            Response.ContentType = "Application/pdf"  'PDFを指定
            Response.BinaryWrite(b)
            ' Response.End stops the request by raising ThreadAbortException. The first Catch
            ' below absorbs it, and the Finally block still disconnects.
            Response.End()

            ds1.Dispose()
            rds = Nothing

        Catch exp As System.Threading.ThreadAbortException
            '印刷で正常にレポートを送信後、Response.End()により以下の例外が発生する
        Catch exp As Exception
            ' The method name and the message appear on two lines of the alert.
            JMsgBox("Page_Load", exp.Message)
        Finally
            dbif.Disconnect()
        End Try

    End Sub

#Region "select文生成"
    ''' <summary>
    ''' Returns one SQL statement as a string. Every column is aliased with its table prefix and an
    ''' underscore, e.g. tb1.H011I becomes tb1_H011I. This keeps the columns from tb1, tb2 and tb3
    ''' distinct in the single result table the report is bound to.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim wstr As String = ""

        wstr = "select "

        ' Columns from tb1, the table that drives the query. The WHERE clause filters on its key
        ' columns.
        wstr = wstr & " tb1.年度 as tb1_年度"
        wstr = wstr & ",tb1.都道府県番号 as tb1_都道府県番号"
        wstr = wstr & ",tb1.保険者番号 as tb1_保険者番号"
        wstr = wstr & ",tb1.省令8条 as tb1_省令8条"
        wstr = wstr & ",tb1.H011I as tb1_H011I"
        wstr = wstr & ",tb1.H012I as tb1_H012I"
        wstr = wstr & ",tb1.H013I as tb1_H013I"
        wstr = wstr & ",tb1.H014I as tb1_H014I"
        wstr = wstr & ",tb1.H015I as tb1_H015I"
        wstr = wstr & ",tb1.H016I as tb1_H016I"
        wstr = wstr & ",tb1.H017I as tb1_H017I"
        wstr = wstr & ",tb1.H018I as tb1_H018I"
        wstr = wstr & ",tb1.H019I as tb1_H019I"
        wstr = wstr & ",tb1.H020I as tb1_H020I"
        wstr = wstr & ",tb1.H022I as tb1_H022I"
        wstr = wstr & ",tb1.H02201 as tb1_H02201"
        wstr = wstr & ",tb1.H02202 as tb1_H02202"
        wstr = wstr & ",tb1.H02203 as tb1_H02203"
        wstr = wstr & ",tb1.H02204 as tb1_H02204"
        wstr = wstr & ",tb1.H04101 as tb1_H04101"
        wstr = wstr & ",tb1.H04102 as tb1_H04102"
        wstr = wstr & ",tb1.H04103 as tb1_H04103"
        wstr = wstr & ",tb1.H04104 as tb1_H04104"
        wstr = wstr & ",tb1.H01101 as tb1_H01101"
        wstr = wstr & ",tb1.H01102 as tb1_H01102"
        wstr = wstr & ",tb1.H01103 as tb1_H01103"
        wstr = wstr & ",tb1.H01104 as tb1_H01104"
        wstr = wstr & ",tb1.H01201 as tb1_H01201"
        wstr = wstr & ",tb1.H01202 as tb1_H01202"
        wstr = wstr & ",tb1.H01203 as tb1_H01203"
        wstr = wstr & ",tb1.H01204 as tb1_H01204"
        wstr = wstr & ",tb1.H01301 as tb1_H01301"
        wstr = wstr & ",tb1.H01302 as tb1_H01302"
        wstr = wstr & ",tb1.H01303 as tb1_H01303"
        wstr = wstr & ",tb1.H01304 as tb1_H01304"
        wstr = wstr & ",tb1.H01401 as tb1_H01401"
        wstr = wstr & ",tb1.H01402 as tb1_H01402"
        wstr = wstr & ",tb1.H01403 as tb1_H01403"
        wstr = wstr & ",tb1.H01404 as tb1_H01404"
        wstr = wstr & ",tb1.H01501 as tb1_H01501"
        wstr = wstr & ",tb1.H01502 as tb1_H01502"
        wstr = wstr & ",tb1.H01503 as tb1_H01503"
        wstr = wstr & ",tb1.H01504 as tb1_H01504"
        wstr = wstr & ",tb1.H01601 as tb1_H01601"
        wstr = wstr & ",tb1.H01602 as tb1_H01602"
        wstr = wstr & ",tb1.H01603 as tb1_H01603"
        wstr = wstr & ",tb1.H01604 as tb1_H01604"
        wstr = wstr & ",tb1.H01701 as tb1_H01701"
        wstr = wstr & ",tb1.H01702 as tb1_H01702"
        wstr = wstr & ",tb1.H01703 as tb1_H01703"
        wstr = wstr & ",tb1.H01704 as tb1_H01704"
        wstr = wstr & ",tb1.H01801 as tb1_H01801"
        wstr = wstr & ",tb1.H01802 as tb1_H01802"
        wstr = wstr & ",tb1.H01803 as tb1_H01803"
        wstr = wstr & ",tb1.H01804 as tb1_H01804"
        wstr = wstr & ",tb1.H01901 as tb1_H01901"
        wstr = wstr & ",tb1.H01902 as tb1_H01902"
        wstr = wstr & ",tb1.H01903 as tb1_H01903"
        wstr = wstr & ",tb1.H01904 as tb1_H01904"
        wstr = wstr & ",tb1.H02001 as tb1_H02001"
        wstr = wstr & ",tb1.H02002 as tb1_H02002"
        wstr = wstr & ",tb1.H02003 as tb1_H02003"
        wstr = wstr & ",tb1.H02004 as tb1_H02004"
        wstr = wstr & ",tb1.H01001 as tb1_H01001"
        wstr = wstr & ",tb1.H01002 as tb1_H01002"
        wstr = wstr & ",tb1.H01003 as tb1_H01003"
        wstr = wstr & ",tb1.H01004 as tb1_H01004"

        ' Columns from tb2, joined to tb1 on the same three key columns.
        wstr = wstr & ",tb2.H024I as tb2_H024I"
        wstr = wstr & ",tb2.H023I as tb2_H023I"
        wstr = wstr & ",tb2.H025I as tb2_H025I"
        wstr = wstr & ",tb2.H026I as tb2_H026I"
        wstr = wstr & ",tb2.H053I as tb2_H053I"
        wstr = wstr & ",tb2.H063I as tb2_H063I"
        wstr = wstr & ",tb2.H064I as tb2_H064I"
        wstr = wstr & ",tb2.H054I as tb2_H054I"
        wstr = wstr & ",tb2.H055I as tb2_H055I"
        wstr = wstr & ",tb2.H065I as tb2_H065I"
        wstr = wstr & ",tb2.H066I as tb2_H066I"
        wstr = wstr & ",tb2.H056I as tb2_H056I"
        wstr = wstr & ",tb2.H057I as tb2_H057I"
        wstr = wstr & ",tb2.H058I as tb2_H058I"
        wstr = wstr & ",tb2.H059I as tb2_H059I"
        wstr = wstr & ",tb2.H060I as tb2_H060I"
        wstr = wstr & ",tb2.H02301 as tb2_H02301"
        wstr = wstr & ",tb2.H02302 as tb2_H02302"
        wstr = wstr & ",tb2.H02303 as tb2_H02303"
        wstr = wstr & ",tb2.H02304 as tb2_H02304"
        wstr = wstr & ",tb2.H02401 as tb2_H02401"
        wstr = wstr & ",tb2.H02402 as tb2_H02402"
        wstr = wstr & ",tb2.H02403 as tb2_H02403"
        wstr = wstr & ",tb2.H02404 as tb2_H02404"
        wstr = wstr & ",tb2.H02501 as tb2_H02501"
        wstr = wstr & ",tb2.H02502 as tb2_H02502"
        wstr = wstr & ",tb2.H02503 as tb2_H02503"
        wstr = wstr & ",tb2.H02504 as tb2_H02504"
        wstr = wstr & ",tb2.H02601 as tb2_H02601"
        wstr = wstr & ",tb2.H02602 as tb2_H02602"
        wstr = wstr & ",tb2.H02603 as tb2_H02603"
        wstr = wstr & ",tb2.H02604 as tb2_H02604"
        wstr = wstr & ",tb2.H05301 as tb2_H05301"
        wstr = wstr & ",tb2.H05302 as tb2_H05302"
        wstr = wstr & ",tb2.H05303 as tb2_H05303"
        wstr = wstr & ",tb2.H05304 as tb2_H05304"
        wstr = wstr & ",tb2.H06301 as tb2_H06301"
        wstr = wstr & ",tb2.H06302 as tb2_H06302"
        wstr = wstr & ",tb2.H06303 as tb2_H06303"
        wstr = wstr & ",tb2.H06304 as tb2_H06304"
        wstr = wstr & ",tb2.H05401 as tb2_H05401"
        wstr = wstr & ",tb2.H05402 as tb2_H05402"
        wstr = wstr & ",tb2.H05403 as tb2_H05403"
        wstr = wstr & ",tb2.H05404 as tb2_H05404"
        wstr = wstr & ",tb2.H06401 as tb2_H06401"
        wstr = wstr & ",tb2.H06402 as tb2_H06402"
        wstr = wstr & ",tb2.H06403 as tb2_H06403"
        wstr = wstr & ",tb2.H06404 as tb2_H06404"
        wstr = wstr & ",tb2.H05501 as tb2_H05501"
        wstr = wstr & ",tb2.H05502 as tb2_H05502"
        wstr = wstr & ",tb2.H05503 as tb2_H05503"
        wstr = wstr & ",tb2.H05504 as tb2_H05504"
        wstr = wstr & ",tb2.H06501 as tb2_H06501"
        wstr = wstr & ",tb2.H06502 as tb2_H06502"
        wstr = wstr & ",tb2.H06503 as tb2_H06503"
        wstr = wstr & ",tb2.H06504 as tb2_H06504"
        wstr = wstr & ",tb2.H05601 as tb2_H05601"
        wstr = wstr & ",tb2.H05602 as tb2_H05602"
        wstr = wstr & ",tb2.H05603 as tb2_H05603"
        wstr = wstr & ",tb2.H05604 as tb2_H05604"
        wstr = wstr & ",tb2.H06601 as tb2_H06601"
        wstr = wstr & ",tb2.H06602 as tb2_H06602"
        wstr = wstr & ",tb2.H06603 as tb2_H06603"
        wstr = wstr & ",tb2.H06604 as tb2_H06604"
        wstr = wstr & ",tb2.H05701 as tb2_H05701"
        wstr = wstr & ",tb2.H05702 as tb2_H05702"
        wstr = wstr & ",tb2.H05703 as tb2_H05703"
        wstr = wstr & ",tb2.H05704 as tb2_H05704"
        wstr = wstr & ",tb2.H05801 as tb2_H05801"
        wstr = wstr & ",tb2.H05802 as tb2_H05802"
        wstr = wstr & ",tb2.H05803 as tb2_H05803"
        wstr = wstr & ",tb2.H05804 as tb2_H05804"
        wstr = wstr & ",tb2.H05901 as tb2_H05901"
        wstr = wstr & ",tb2.H05902 as tb2_H05902"
        wstr = wstr & ",tb2.H05903 as tb2_H05903"
        wstr = wstr & ",tb2.H05904 as tb2_H05904"
        wstr = wstr & ",tb2.H06001 as tb2_H06001"
        wstr = wstr & ",tb2.H06002 as tb2_H06002"
        wstr = wstr & ",tb2.H06003 as tb2_H06003"
        wstr = wstr & ",tb2.H06004 as tb2_H06004"

        ' Columns from tb3, joined to tb1 on the same three key columns.
        wstr = wstr & ",tb3.H093I as tb3_H093I"
        wstr = wstr & ",tb3.H094I as tb3_H094I"
        wstr = wstr & ",tb3.H095I as tb3_H095I"
        wstr = wstr & ",tb3.H096I as tb3_H096I"
        wstr = wstr & ",tb3.H113I as tb3_H113I"
        wstr = wstr & ",tb3.H114I as tb3_H114I"
        wstr = wstr & ",tb3.H115I as tb3_H115I"
        wstr = wstr & ",tb3.H116I as tb3_H116I"
        wstr = wstr & ",tb3.H037I as tb3_H037I"
        wstr = wstr & ",tb3.H038I as tb3_H038I"
        wstr = wstr & ",tb3.H039I as tb3_H039I"
        wstr = wstr & ",tb3.H040I as tb3_H040I"
        wstr = wstr & ",tb3.H077I as tb3_H077I"
        wstr = wstr & ",tb3.H078I as tb3_H078I"
        wstr = wstr & ",tb3.H079I as tb3_H079I"
        wstr = wstr & ",tb3.H080I as tb3_H080I"
        wstr = wstr & ",tb3.H09301 as tb3_H09301"
        wstr = wstr & ",tb3.H09302 as tb3_H09302"
        wstr = wstr & ",tb3.H09303 as tb3_H09303"
        wstr = wstr & ",tb3.H09304 as tb3_H09304"
        wstr = wstr & ",tb3.H11301 as tb3_H11301"
        wstr = wstr & ",tb3.H11302 as tb3_H11302"
        wstr = wstr & ",tb3.H11303 as tb3_H11303"
        wstr = wstr & ",tb3.H11304 as tb3_H11304"
        wstr = wstr & ",tb3.H09401 as tb3_H09401"
        wstr = wstr & ",tb3.H09402 as tb3_H09402"
        wstr = wstr & ",tb3.H09403 as tb3_H09403"
        wstr = wstr & ",tb3.H09404 as tb3_H09404"
        wstr = wstr & ",tb3.H11401 as tb3_H11401"
        wstr = wstr & ",tb3.H11402 as tb3_H11402"
        wstr = wstr & ",tb3.H11403 as tb3_H11403"
        wstr = wstr & ",tb3.H11404 as tb3_H11404"
        wstr = wstr & ",tb3.H09501 as tb3_H09501"
        wstr = wstr & ",tb3.H09502 as tb3_H09502"
        wstr = wstr & ",tb3.H09503 as tb3_H09503"
        wstr = wstr & ",tb3.H09504 as tb3_H09504"
        wstr = wstr & ",tb3.H11501 as tb3_H11501"
        wstr = wstr & ",tb3.H11502 as tb3_H11502"
        wstr = wstr & ",tb3.H11503 as tb3_H11503"
        wstr = wstr & ",tb3.H11504 as tb3_H11504"
        wstr = wstr & ",tb3.H09601 as tb3_H09601"
        wstr = wstr & ",tb3.H09602 as tb3_H09602"
        wstr = wstr & ",tb3.H09603 as tb3_H09603"
        wstr = wstr & ",tb3.H09604 as tb3_H09604"
        wstr = wstr & ",tb3.H11601 as tb3_H11601"
        wstr = wstr & ",tb3.H11602 as tb3_H11602"
        wstr = wstr & ",tb3.H11603 as tb3_H11603"
        wstr = wstr & ",tb3.H11604 as tb3_H11604"
        wstr = wstr & ",tb3.H03701 as tb3_H03701"
        wstr = wstr & ",tb3.H03702 as tb3_H03702"
        wstr = wstr & ",tb3.H03703 as tb3_H03703"
        wstr = wstr & ",tb3.H03704 as tb3_H03704"
        wstr = wstr & ",tb3.H03801 as tb3_H03801"
        wstr = wstr & ",tb3.H03802 as tb3_H03802"
        wstr = wstr & ",tb3.H03803 as tb3_H03803"
        wstr = wstr & ",tb3.H03804 as tb3_H03804"
        wstr = wstr & ",tb3.H03901 as tb3_H03901"
        wstr = wstr & ",tb3.H03902 as tb3_H03902"
        wstr = wstr & ",tb3.H03903 as tb3_H03903"
        wstr = wstr & ",tb3.H03904 as tb3_H03904"
        wstr = wstr & ",tb3.H04001 as tb3_H04001"
        wstr = wstr & ",tb3.H04002 as tb3_H04002"
        wstr = wstr & ",tb3.H04003 as tb3_H04003"
        wstr = wstr & ",tb3.H04004 as tb3_H04004"
        wstr = wstr & ",tb3.H07701 as tb3_H07701"
        wstr = wstr & ",tb3.H07702 as tb3_H07702"
        wstr = wstr & ",tb3.H07703 as tb3_H07703"
        wstr = wstr & ",tb3.H07704 as tb3_H07704"
        wstr = wstr & ",tb3.H07801 as tb3_H07801"
        wstr = wstr & ",tb3.H07802 as tb3_H07802"
        wstr = wstr & ",tb3.H07803 as tb3_H07803"
        wstr = wstr & ",tb3.H07804 as tb3_H07804"
        wstr = wstr & ",tb3.H07901 as tb3_H07901"
        wstr = wstr & ",tb3.H07902 as tb3_H07902"
        wstr = wstr & ",tb3.H07903 as tb3_H07903"
        wstr = wstr & ",tb3.H07904 as tb3_H07904"
        wstr = wstr & ",tb3.H08001 as tb3_H08001"
        wstr = wstr & ",tb3.H08002 as tb3_H08002"
        wstr = wstr & ",tb3.H08003 as tb3_H08003"
        wstr = wstr & ",tb3.H08004 as tb3_H08004"

        ' Names from the master tables. These come from left joins, so they are NULL when no
        ' master row matches.
        wstr = wstr & ", hm1.TNM as hm1_TNM"
        wstr = wstr & ", hm1.HNM as hm1_HNM"
        wstr = wstr & ", tm1.TNM as tm1_TNM"
        ' Uses oldhcd when it is greater than zero, otherwise hcd, zero-padded to three digits
        ' without a leading space. For example, oldhcd 45 gives "045", and oldhcd 0 with hcd 7
        ' gives "007". A NULL oldhcd fails the comparison and falls to hcd.
        wstr = wstr & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        ' Columns from the jm1 subquery. The time is formatted as a 24-hour string so the report
        ' gets text rather than a time value.
        wstr = wstr & ", jm1.印刷Ｆ as jm1_印刷F"
        wstr = wstr & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        wstr = wstr & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' Era name and start date for three dates: gﾈﾝﾄﾞ (gm1), gﾈﾝｹﾞﾂ (gm2) and s_date (gm3).
        wstr = wstr & ", gm1.GENGO as gm1_GENGO"
        wstr = wstr & ", gm1.SDATE as gm1_SDATE"
        wstr = wstr & ", gm2.GENGO as gm2_GENGO"
        wstr = wstr & ", gm2.SDATE as gm2_SDATE"
        wstr = wstr & ", gm3.GENGO as gm3_GENGO"
        wstr = wstr & ", gm3.SDATE as gm3_SDATE"

        ' Insurer numbers 1 to 299, 0 and 999 step back three months from gﾈﾝｹﾞﾂ, and all others
        ' step back two. For example, a gﾈﾝｹﾞﾂ in month 5 gives month 2 for insurer 150 and month
        ' 3 for insurer 300. Month 2 minus three months gives month 11 of the previous year. IIf
        ' evaluates both DateAdd calls, but only the chosen one is kept.
        Dim s_date As Date = CDate(IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ)))
        ' s_date goes into the result as a literal column named stuki. Its text comes from the
        ' default Date-to-String conversion, so it follows the current culture, unlike the
        ' yyyyMMdd form used in the gm3 join.
        wstr = wstr & ",'" & s_date & "' as stuki"

        ' Inner joins keep only the key combinations present in all three tables.
        wstr = wstr & " from 様式24HF01 as tb1"
        wstr = wstr & " inner join 様式24HF012 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        wstr = wstr & " inner join 様式24HF013 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        ' Left joins keep each tb1 row even when a master row is missing, leaving those columns
        ' NULL.
        wstr = wstr & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        wstr = wstr & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The subquery groups by every column it selects, so it returns distinct rows, and only
        ' rows with DIV 'K' are joined. If a key has several distinct rows, the matching tb1 row
        ' appears once for each of them.
        wstr = wstr & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' Each GENGO join picks the rows whose SDATE to EDATE range contains the given date,
        ' compared as yyyyMMdd text. No match gives NULLs, and overlapping ranges would repeat the
        ' row.
        wstr = wstr & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        wstr = wstr & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        wstr = wstr & " left join GENGO as gm3 on gm3.SDATE <= '" & s_date.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & s_date.ToString("yyyyMMdd") & "'"

        ' gikbn1 is written into the SQL as a literal. With 0, only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is
        ' selected. With 1 the text becomes "( 1 = 1 and (select SEL ...) = 1)", selecting every
        ' insurer in the prefecture whose 保険者マスタ.SEL is 1. Any other value matches no rows. Each
        ' insurer must also have Y024F = 1 in 基様式選択表 for the year. Both scalar subqueries must
        ' return at most one row.
        wstr = wstr & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & _
              "  and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & _
              "  and   (( " & gikbn1.ToString & " = 0   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") " & _
              " or  ( " & gikbn1.ToString & " = 1 " & _
              "  and    (select SEL from 保険者マスタ where " & _
              " TCD = tb1.都道府県番号 " & _
              "  and   HCD = tb1.保険者番号)  = 1" & _
              ")) " & _
              "  and    (select Y024F from 基様式選択表 where " & _
              " NENDO =  '" & gﾈﾝﾄﾞ & "' " & _
              " and  " & _
              " TCD = tb1.都道府県番号 " & _
              "  and  " & _
              " HCD = tb1.保険者番号)  = 1" & _
              "   and   tb1.年度 = tb3.年度" & _
              "   and   tb1.都道府県番号 = tb3.都道府県番号" & _
              "   and   tb1.保険者番号 = tb3.保険者番号"

        ' Rows come back in insurer-number order, which is the order the report receives them in.
        wstr = wstr & " ORDER BY tb1.保険者番号 "
        wstr = wstr & ";"

        Return wstr

    End Function

#End Region


#Region "メッセージボックス表示"

    ''' <summary>
    ''' Writes an alert script straight into the response. Called from Page_Load, this output comes
    ''' before the page's rendered markup.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        '=========================================================================
        '     機能:メッセージボックスを表示 
        '-------------------------------------------------------------------------
        Dim scr As String

        scr = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and backslashes, so neither text can end the
        ' single-quoted literal early. The VB text "\n" reaches the script as an escape, so the
        ' alert shows a line break.
        scr = scr & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) + "\n" + HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        scr = scr & "</script>"
        Response.Write(scr)
    End Sub
#End Region

End Class
