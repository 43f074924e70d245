' Renders a local RDLC report to PDF and writes the bytes straight into the HTTP response instead
' of returning page markup. Page_Load copies the selection (fiscal year, month, prefecture,
' insurer and the transfer and closing flags) from the Param_Struct held in session into the class
' fields. Sql_Select_Set then turns those fields into one SELECT statement, and its single result
' table is bound to the report as DataSet1. Sql_Select_Set reads the class fields, so it must run
' only after Page_Load has filled them. Any error other than the abort that ends the response
' reaches the browser as an alert through JMsgBox.
Imports System.Web
Imports System.Data
Imports System.Data.Odbc
Imports Microsoft.Reporting.WebForms

''' <summary>
''' ASP.NET creates a new page instance for each request, so every field below is refilled from
''' session on each load and nothing carries over between requests.
''' </summary>
Public Class 基021F1続印
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields mirror the members of the session Param_Struct one for one and are set in
    ''' Page_Load before the SQL is built.
    ''' </summary>
    Dim guserid As String               'ユーザーID()
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer      '処理する都道府県の都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer          '処理する保険者の保険者番号
    Dim gﾈﾝｹﾞﾂ As Date         '処理する月度(メニュー最古月)
    Dim gﾈﾝﾄﾞ As Date               '処理する年度(メニュー最古年度)
    ''' <summary>
    ''' Padded to two digits in the check key built in Page_Load.
    ''' </summary>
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

    ''' <summary>
    ''' データの印刷
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object,
                         ByVal e As System.EventArgs) _
                         Handles Me.Load

        ' Without the session parameter block there is no year, prefecture or insurer to query, so
        ' the user is sent back to the login page flagged as a timeout.
        If Session("Param") Is Nothing Then
            ' The single-argument Redirect ends the response, so execution does not fall through
            ' to the field copies below with an empty parameter block.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = DirectCast(Session("Param"), ClsCommon.Param_Struct)
        End If

        guserid = pm.guserid                  'ユーザーID()
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ        '処理する都道府県の都道府県
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ            '処理する保険者の保険者
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                    '処理する月度(メニュー最古月)
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                      '処理する年度(メニュー最古年度)
        gdiv = pm.gdiv                        '以下、publicから.net用に書き換え時のみの追加情報
        gmenu = pm.gmenu                       '表示メニュー（0:指定なし 1:基本情報 2:総括表 ...）
        gikbn1 = pm.gikbn1                      '市町村移管区分Ｆ（国）
        gikbn2 = pm.gikbn2                      '市町村移管区分Ｆ（都道府県）
        gikbn3 = pm.gikbn3                      '市町村移管区分Ｆ（保険者）
        gskbn1 = pm.gskbn1                      '締状況Ｆ完了Ｆ（国）
        gskbn2 = pm.gskbn2                      '締状況Ｆ完了Ｆ（都道府県）
        gskbn3 = pm.gskbn3                      '締状況Ｆ完了Ｆ（保険者）
        ' Fixed-width key: for fiscal year 2023, month 2023-06, prefecture 5, insurer 12 and gdiv
        ' 1 it yields "2023" + "202306" + "05" + "012" + "01" = "20232023060501201". A value wider
        ' than its padding, such as insurer 1234, is written in full and lengthens the key.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2") 'チェックキー(年度 + 月度 + 都道府県番号 + 保険者番号 + 入力元区分区分)

        ' MapPath of the application root plus "/" gives the physical folder, so the .rdlc file is
        ' expected to sit directly in the application root.
        Dim pstrApplicationPath As String = HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")
        Dim db As OdbcDbIf
        db = New OdbcDbIf
        Dim ds As DataSet
        Dim rs2 As ReportDataSource
        ds = New DataSet("DataSet1")
        rs2 = New ReportDataSource
        Dim sqlstr As String
        ' The statement is built before the connection is opened, so a failure while building it
        ' is not caught by the Try below.
        sqlstr = Sql_Select_Set()

        Try

            db.Connect("kokuho", "kokuho", "<db-password>", -1)
            ' The report reads only the first table of the returned DataSet.
            ds = db.ExecuteSql3(sqlstr, -1)
            ' Reset drops any earlier report definition and data sources, so the report ends up
            ' with exactly the one source added below.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = pstrApplicationPath + "基021F1続印.rdlc"

            ' The data source name must match the dataset name declared inside the .rdlc, or
            ' rendering fails with a missing-dataset error.
            rs2.Name = "DataSet1"
            rs2.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rs2)

            ' LocalReport.Render() を使用してレポートのレンダリング
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            Response.ContentType = "Application/pdf"
            ' レポートをクライアントに返す
            Response.BinaryWrite(bytes)
            ' Response.End stops the request by raising ThreadAbortException. The empty catch for
            ' that type keeps a finished download from being reported as an error, and the Finally
            ' block still disconnects.
            Response.End()

            ds.Dispose()
            rs2 = Nothing

        Catch myex As System.Threading.ThreadAbortException

        Catch ex As Exception
            ' Any other failure (connect, query, missing report file, render) is written into the
            ' response as a script alert, headed with the method name.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs on success, on error and on the abort from Response.End.
            db.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' SQL SELECT文作成
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim Str_Select As String = ""

        ' Every column is aliased with its source prefix (tb1_, tb2_, tb3_, hm1_ and so on) so
        ' that names stay unique in the result table and match the field names the report expects.
        Str_Select = "select "
        Str_Select = Str_Select & " tb1.年度 as tb1_年度"
        Str_Select = Str_Select & ",tb1.都道府県番号 as tb1_都道府県番号"
        Str_Select = Str_Select & ",tb1.保険者番号 as tb1_保険者番号"
        Str_Select = Str_Select & ",tb1.省令8条 as tb1_省令8条"
        Str_Select = Str_Select & ",tb1.H011I as tb1_H011I"
        Str_Select = Str_Select & ",tb1.H012I as tb1_H012I"
        Str_Select = Str_Select & ",tb1.H013I as tb1_H013I"
        Str_Select = Str_Select & ",tb1.H014I as tb1_H014I"
        Str_Select = Str_Select & ",tb1.H015I as tb1_H015I"
        Str_Select = Str_Select & ",tb1.H016I as tb1_H016I"
        Str_Select = Str_Select & ",tb1.H017I as tb1_H017I"
        Str_Select = Str_Select & ",tb1.H018I as tb1_H018I"
        Str_Select = Str_Select & ",tb1.H019I as tb1_H019I"
        Str_Select = Str_Select & ",tb1.H020I as tb1_H020I"
        Str_Select = Str_Select & ",tb1.H022I as tb1_H022I"
        Str_Select = Str_Select & ",tb1.H02201 as tb1_H02201"
        Str_Select = Str_Select & ",tb1.H02202 as tb1_H02202"
        Str_Select = Str_Select & ",tb1.H02203 as tb1_H02203"
        Str_Select = Str_Select & ",tb1.H02204 as tb1_H02204"
        Str_Select = Str_Select & ",tb1.H04101 as tb1_H04101"
        Str_Select = Str_Select & ",tb1.H04102 as tb1_H04102"
        Str_Select = Str_Select & ",tb1.H04103 as tb1_H04103"
        Str_Select = Str_Select & ",tb1.H04104 as tb1_H04104"
        Str_Select = Str_Select & ",tb1.H01101 as tb1_H01101" ' 追加　(行数追加の別紙4を出力するための項目)
        Str_Select = Str_Select & ",tb1.H01102 as tb1_H01102"
        Str_Select = Str_Select & ",tb1.H01103 as tb1_H01103"
        Str_Select = Str_Select & ",tb1.H01104 as tb1_H01104"
        Str_Select = Str_Select & ",tb1.H01201 as tb1_H01201"
        Str_Select = Str_Select & ",tb1.H01202 as tb1_H01202"
        Str_Select = Str_Select & ",tb1.H01203 as tb1_H01203"
        Str_Select = Str_Select & ",tb1.H01204 as tb1_H01204"
        Str_Select = Str_Select & ",tb1.H01301 as tb1_H01301"
        Str_Select = Str_Select & ",tb1.H01302 as tb1_H01302"
        Str_Select = Str_Select & ",tb1.H01303 as tb1_H01303"
        Str_Select = Str_Select & ",tb1.H01304 as tb1_H01304"
        Str_Select = Str_Select & ",tb1.H01401 as tb1_H01401"
        Str_Select = Str_Select & ",tb1.H01402 as tb1_H01402"
        Str_Select = Str_Select & ",tb1.H01403 as tb1_H01403"
        Str_Select = Str_Select & ",tb1.H01404 as tb1_H01404"
        Str_Select = Str_Select & ",tb1.H01501 as tb1_H01501"
        Str_Select = Str_Select & ",tb1.H01502 as tb1_H01502"
        Str_Select = Str_Select & ",tb1.H01503 as tb1_H01503"
        Str_Select = Str_Select & ",tb1.H01504 as tb1_H01504"
        Str_Select = Str_Select & ",tb1.H01601 as tb1_H01601"
        Str_Select = Str_Select & ",tb1.H01602 as tb1_H01602"
        Str_Select = Str_Select & ",tb1.H01603 as tb1_H01603"
        Str_Select = Str_Select & ",tb1.H01604 as tb1_H01604"
        Str_Select = Str_Select & ",tb1.H01701 as tb1_H01701"
        Str_Select = Str_Select & ",tb1.H01702 as tb1_H01702"
        Str_Select = Str_Select & ",tb1.H01703 as tb1_H01703"
        Str_Select = Str_Select & ",tb1.H01704 as tb1_H01704"
        Str_Select = Str_Select & ",tb1.H01801 as tb1_H01801"
        Str_Select = Str_Select & ",tb1.H01802 as tb1_H01802"
        Str_Select = Str_Select & ",tb1.H01803 as tb1_H01803"
        Str_Select = Str_Select & ",tb1.H01804 as tb1_H01804"
        Str_Select = Str_Select & ",tb1.H01901 as tb1_H01901"
        Str_Select = Str_Select & ",tb1.H01902 as tb1_H01902"
        Str_Select = Str_Select & ",tb1.H01903 as tb1_H01903"
        Str_Select = Str_Select & ",tb1.H01904 as tb1_H01904"
        Str_Select = Str_Select & ",tb1.H02001 as tb1_H02001"
        Str_Select = Str_Select & ",tb1.H02002 as tb1_H02002"
        Str_Select = Str_Select & ",tb1.H02003 as tb1_H02003"
        Str_Select = Str_Select & ",tb1.H02004 as tb1_H02004"
        Str_Select = Str_Select & ",tb1.H01001 as tb1_H01001" ' 追加　(行数追加の別紙4を出力するための項目)
        Str_Select = Str_Select & ",tb1.H01002 as tb1_H01002"
        Str_Select = Str_Select & ",tb1.H01003 as tb1_H01003"
        Str_Select = Str_Select & ",tb1.H01004 as tb1_H01004"
        ' Columns from the second form table, joined on the same year, prefecture and insurer key
        ' as the first.
        Str_Select = Str_Select & ",tb2.H024I as tb2_H024I"
        Str_Select = Str_Select & ",tb2.H023I as tb2_H023I"
        Str_Select = Str_Select & ",tb2.H025I as tb2_H025I"
        Str_Select = Str_Select & ",tb2.H026I as tb2_H026I"
        Str_Select = Str_Select & ",tb2.H053I as tb2_H053I"
        Str_Select = Str_Select & ",tb2.H063I as tb2_H063I"
        Str_Select = Str_Select & ",tb2.H064I as tb2_H064I"
        Str_Select = Str_Select & ",tb2.H054I as tb2_H054I"
        Str_Select = Str_Select & ",tb2.H055I as tb2_H055I"
        Str_Select = Str_Select & ",tb2.H065I as tb2_H065I"
        Str_Select = Str_Select & ",tb2.H066I as tb2_H066I"
        Str_Select = Str_Select & ",tb2.H056I as tb2_H056I"
        Str_Select = Str_Select & ",tb2.H057I as tb2_H057I"
        Str_Select = Str_Select & ",tb2.H058I as tb2_H058I"
        Str_Select = Str_Select & ",tb2.H059I as tb2_H059I"
        Str_Select = Str_Select & ",tb2.H060I as tb2_H060I"
        Str_Select = Str_Select & ",tb2.H02301 as tb2_H02301"
        Str_Select = Str_Select & ",tb2.H02302 as tb2_H02302"
        Str_Select = Str_Select & ",tb2.H02303 as tb2_H02303"
        Str_Select = Str_Select & ",tb2.H02304 as tb2_H02304"
        Str_Select = Str_Select & ",tb2.H02401 as tb2_H02401"
        Str_Select = Str_Select & ",tb2.H02402 as tb2_H02402"
        Str_Select = Str_Select & ",tb2.H02403 as tb2_H02403"
        Str_Select = Str_Select & ",tb2.H02404 as tb2_H02404"
        Str_Select = Str_Select & ",tb2.H02501 as tb2_H02501"
        Str_Select = Str_Select & ",tb2.H02502 as tb2_H02502"
        Str_Select = Str_Select & ",tb2.H02503 as tb2_H02503"
        Str_Select = Str_Select & ",tb2.H02504 as tb2_H02504"
        Str_Select = Str_Select & ",tb2.H02601 as tb2_H02601"
        Str_Select = Str_Select & ",tb2.H02602 as tb2_H02602"
        Str_Select = Str_Select & ",tb2.H02603 as tb2_H02603"
        Str_Select = Str_Select & ",tb2.H02604 as tb2_H02604"
        Str_Select = Str_Select & ",tb2.H05301 as tb2_H05301"
        Str_Select = Str_Select & ",tb2.H05302 as tb2_H05302"
        Str_Select = Str_Select & ",tb2.H05303 as tb2_H05303"
        Str_Select = Str_Select & ",tb2.H05304 as tb2_H05304"
        Str_Select = Str_Select & ",tb2.H06301 as tb2_H06301"
        Str_Select = Str_Select & ",tb2.H06302 as tb2_H06302"
        Str_Select = Str_Select & ",tb2.H06303 as tb2_H06303"
        Str_Select = Str_Select & ",tb2.H06304 as tb2_H06304"
        Str_Select = Str_Select & ",tb2.H05401 as tb2_H05401"
        Str_Select = Str_Select & ",tb2.H05402 as tb2_H05402"
        Str_Select = Str_Select & ",tb2.H05403 as tb2_H05403"
        Str_Select = Str_Select & ",tb2.H05404 as tb2_H05404"
        Str_Select = Str_Select & ",tb2.H06401 as tb2_H06401"
        Str_Select = Str_Select & ",tb2.H06402 as tb2_H06402"
        Str_Select = Str_Select & ",tb2.H06403 as tb2_H06403"
        Str_Select = Str_Select & ",tb2.H06404 as tb2_H06404"
        Str_Select = Str_Select & ",tb2.H05501 as tb2_H05501"
        Str_Select = Str_Select & ",tb2.H05502 as tb2_H05502"
        Str_Select = Str_Select & ",tb2.H05503 as tb2_H05503"
        Str_Select = Str_Select & ",tb2.H05504 as tb2_H05504"
        Str_Select = Str_Select & ",tb2.H06501 as tb2_H06501"
        Str_Select = Str_Select & ",tb2.H06502 as tb2_H06502"
        Str_Select = Str_Select & ",tb2.H06503 as tb2_H06503"
        Str_Select = Str_Select & ",tb2.H06504 as tb2_H06504"
        Str_Select = Str_Select & ",tb2.H05601 as tb2_H05601"
        Str_Select = Str_Select & ",tb2.H05602 as tb2_H05602"
        Str_Select = Str_Select & ",tb2.H05603 as tb2_H05603"
        Str_Select = Str_Select & ",tb2.H05604 as tb2_H05604"
        Str_Select = Str_Select & ",tb2.H06601 as tb2_H06601"
        Str_Select = Str_Select & ",tb2.H06602 as tb2_H06602"
        Str_Select = Str_Select & ",tb2.H06603 as tb2_H06603"
        Str_Select = Str_Select & ",tb2.H06604 as tb2_H06604"
        Str_Select = Str_Select & ",tb2.H05701 as tb2_H05701"
        Str_Select = Str_Select & ",tb2.H05702 as tb2_H05702"
        Str_Select = Str_Select & ",tb2.H05703 as tb2_H05703"
        Str_Select = Str_Select & ",tb2.H05704 as tb2_H05704"
        Str_Select = Str_Select & ",tb2.H05801 as tb2_H05801"
        Str_Select = Str_Select & ",tb2.H05802 as tb2_H05802"
        Str_Select = Str_Select & ",tb2.H05803 as tb2_H05803"
        Str_Select = Str_Select & ",tb2.H05804 as tb2_H05804"
        Str_Select = Str_Select & ",tb2.H05901 as tb2_H05901"
        Str_Select = Str_Select & ",tb2.H05902 as tb2_H05902"
        Str_Select = Str_Select & ",tb2.H05903 as tb2_H05903"
        Str_Select = Str_Select & ",tb2.H05904 as tb2_H05904"
        Str_Select = Str_Select & ",tb2.H06001 as tb2_H06001"
        Str_Select = Str_Select & ",tb2.H06002 as tb2_H06002"
        Str_Select = Str_Select & ",tb2.H06003 as tb2_H06003"
        Str_Select = Str_Select & ",tb2.H06004 as tb2_H06004"
        ' Columns from the third form table, joined on the same key.
        Str_Select = Str_Select & ",tb3.H093I as tb3_H093I"
        Str_Select = Str_Select & ",tb3.H094I as tb3_H094I"
        Str_Select = Str_Select & ",tb3.H095I as tb3_H095I"
        Str_Select = Str_Select & ",tb3.H096I as tb3_H096I"
        Str_Select = Str_Select & ",tb3.H113I as tb3_H113I"
        Str_Select = Str_Select & ",tb3.H114I as tb3_H114I"
        Str_Select = Str_Select & ",tb3.H115I as tb3_H115I"
        Str_Select = Str_Select & ",tb3.H116I as tb3_H116I"
        Str_Select = Str_Select & ",tb3.H09301 as tb3_H09301"
        Str_Select = Str_Select & ",tb3.H09302 as tb3_H09302"
        Str_Select = Str_Select & ",tb3.H09303 as tb3_H09303"
        Str_Select = Str_Select & ",tb3.H09304 as tb3_H09304"
        Str_Select = Str_Select & ",tb3.H11301 as tb3_H11301"
        Str_Select = Str_Select & ",tb3.H11302 as tb3_H11302"
        Str_Select = Str_Select & ",tb3.H11303 as tb3_H11303"
        Str_Select = Str_Select & ",tb3.H11304 as tb3_H11304"
        Str_Select = Str_Select & ",tb3.H09401 as tb3_H09401"
        Str_Select = Str_Select & ",tb3.H09402 as tb3_H09402"
        Str_Select = Str_Select & ",tb3.H09403 as tb3_H09403"
        Str_Select = Str_Select & ",tb3.H09404 as tb3_H09404"
        Str_Select = Str_Select & ",tb3.H11401 as tb3_H11401"
        Str_Select = Str_Select & ",tb3.H11402 as tb3_H11402"
        Str_Select = Str_Select & ",tb3.H11403 as tb3_H11403"
        Str_Select = Str_Select & ",tb3.H11404 as tb3_H11404"
        Str_Select = Str_Select & ",tb3.H09501 as tb3_H09501"
        Str_Select = Str_Select & ",tb3.H09502 as tb3_H09502"
        Str_Select = Str_Select & ",tb3.H09503 as tb3_H09503"
        Str_Select = Str_Select & ",tb3.H09504 as tb3_H09504"
        Str_Select = Str_Select & ",tb3.H11501 as tb3_H11501"
        Str_Select = Str_Select & ",tb3.H11502 as tb3_H11502"
        Str_Select = Str_Select & ",tb3.H11503 as tb3_H11503"
        Str_Select = Str_Select & ",tb3.H11504 as tb3_H11504"
        Str_Select = Str_Select & ",tb3.H09601 as tb3_H09601"
        Str_Select = Str_Select & ",tb3.H09602 as tb3_H09602"
        Str_Select = Str_Select & ",tb3.H09603 as tb3_H09603"
        Str_Select = Str_Select & ",tb3.H09604 as tb3_H09604"
        Str_Select = Str_Select & ",tb3.H11601 as tb3_H11601"
        Str_Select = Str_Select & ",tb3.H11602 as tb3_H11602"
        Str_Select = Str_Select & ",tb3.H11603 as tb3_H11603"
        Str_Select = Str_Select & ",tb3.H11604 as tb3_H11604"

        ' Prefecture and insurer names from the masters. These are null when the left joins below
        ' find no master row.
        Str_Select = Str_Select & ", hm1.TNM as hm1_TNM"
        Str_Select = Str_Select & ", hm1.HNM as hm1_HNM"
        Str_Select = Str_Select & ", tm1.TNM as tm1_TNM"
        ' Shows the old insurer code when one is set (oldhcd > 0), otherwise the current code,
        ' zero-padded to three digits with FM suppressing the sign space: hcd 7 with oldhcd 0
        ' gives "007", and oldhcd 45 gives "045".
        Str_Select = Str_Select & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        ' Check date and time from the status table, with the time formatted as HH24:MI:SS. Both
        ' are null when no status row with DIV 'K' matches.
        Str_Select = Str_Select & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        Str_Select = Str_Select & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        ' Era name and era start date for three dates: the fiscal year (gm1), the processing month
        ' (gm2) and the earlier month computed below (gm3).
        Str_Select = Str_Select & ", gm1.GENGO as gm1_GENGO"
        Str_Select = Str_Select & ", gm1.SDATE as gm1_SDATE"
        Str_Select = Str_Select & ", gm2.GENGO as gm2_GENGO"
        Str_Select = Str_Select & ", gm2.SDATE as gm2_SDATE"
        Str_Select = Str_Select & ", gm3.GENGO as gm3_GENGO"
        Str_Select = Str_Select & ", gm3.SDATE as gm3_SDATE"

        '前月の計算
        Dim wzenkakunen As Date
        ' Insurer numbers 0, 1 to 299 and 999 step back three months and every other insurer steps
        ' back two. For month 2024-06-01, insurer 150 gives 2024-03-01 and insurer 300 gives
        ' 2024-04-01. IIf evaluates both DateAdd calls and returns Object, which is converted back
        ' to Date here.
        wzenkakunen = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date is embedded as a literal using Date's default string conversion, so its text
        ' follows the server culture rather than the yyyyMMdd form used in the era joins.
        Str_Select = Str_Select & ",'" & wzenkakunen & "' as stuki"

        '***** FROM *****
        Str_Select = Str_Select & " from 様式21HF1N as tb1"
        ' The inner joins keep a tb1 row only when both other form tables hold a row for the same
        ' year, prefecture and insurer.
        Str_Select = Str_Select & " inner join 様式21HF12N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        Str_Select = Str_Select & " inner join 様式21HF13N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' Left joins keep form rows whose master entries are missing and leave their name columns
        ' null.
        Str_Select = Str_Select & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        Str_Select = Str_Select & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping by every selected column reduces the status table to distinct rows. DIV = 'K'
        ' sits in the join condition rather than in WHERE, so rows of other kinds never drop a
        ' form row. Each distinct matching status row yields its own output row.
        Str_Select = Str_Select & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Picks the era whose SDATE..EDATE range, compared as yyyyMMdd strings, contains the date.
        ' If no era covers it the gm columns are null, and overlapping ranges produce one row per
        ' match.
        Str_Select = Str_Select & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Str_Select = Str_Select & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Str_Select = Str_Select & " left join GENGO as gm3 on gm3.SDATE <= '" & wzenkakunen.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wzenkakunen.ToString("yyyyMMdd") & "'"


        '***** WHERE *****
        Str_Select = Str_Select & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "  and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")  or  ( " & gikbn1.ToString() & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))  and   (select Y021FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"

        '***** ORDER BY *****
        Str_Select = Str_Select & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        ' Rows come back ordered by year, prefecture and insurer, which sets the page order of the
        ' report.
        Str_Select = Str_Select & ";"

        ' The WHERE clause keeps the fiscal year and prefecture. When gikbn1 is 0 it keeps only
        ' the session insurer, when 1 every insurer whose master SEL is 1, and for any other value
        ' no rows. It also requires Y021FN = 1 in the form selection table for that year and
        ' insurer. When a scalar subquery finds no row it yields null, and the row is excluded.
        Sql_Select_Set = Str_Select

    End Function

    ''' <summary>
    ''' 確認メッセージの表示
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String,
                         ByVal pMsg2 As String)

        ' The alert text is built as an inline script written into the response body.
        Dim jscript As String = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and backslashes so each message stays inside the
        ' single-quoted literal. The "\n" is written as backslash-n, so the alert shows the two
        ' messages on separate lines.
        jscript = jscript & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        jscript = jscript & "</script>"
        Response.Write(jscript)

    End Sub

End Class
