' Produces a PDF from a local RDLC report for the selection held in the session and streams it as
' the whole response. Page_Load copies the session parameters into page fields. Sql_Select_Set
' builds one SELECT statement from those fields, and the first result table feeds the report as
' "DataSet1". The fields must be filled before Sql_Select_Set runs, because the query text reads
' them directly. Errors other than the response end are shown through JMsgBox as a browser alert.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading
Imports Microsoft.Reporting.WebForms
Imports System.Web
Imports System.IO

Public Class 基023F3続印
    Inherits System.Web.UI.Page

#Region " 変数定義 "
    ''' <summary>
    ''' These fields are refilled from the session on every load; a new page instance serves each
    ''' request, so nothing here carries over between requests.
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

    '2020/04/02 サーバー証明書対応 START -----
    Private cm As New ClsCommon
    Private pm As New ClsCommon.Param_Struct

#End Region

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '●セッション情報チェック
        If Session("Param") Is Nothing Then
            'ログインページへリダイレクト
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' Response.Redirect without a second argument ends the response, so the lines below
            ' only run when the session holds parameters.
            pm = Session("Param")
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
        ' Joins fixed-width parts into one key, e.g. year 2019, month 2019-06, prefecture 1,
        ' insurer 5 and div 3 give "2019" & "201906" & "01" & "005" & "03" = "20192019060100503".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") &
                  gﾈﾝｹﾞﾂ.ToString("yyyyMM") &
                  gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") &
                  gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") &
                  gdiv.ToString("d2")

        '2020/04/02 サーバー証明書対応 END   -----


        'PATH名称
        Dim strPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        'DBデータセット
        Dim DbIf As New OdbcDbIf
        Dim DtSet As New DataSet("DataSet1")
        Dim ReportDs As New Microsoft.Reporting.WebForms.ReportDataSource
        Dim strSQL As String

        ' The SQL is built only after the fields above are set, because Sql_Select_Set reads them
        ' rather than taking parameters.
        strSQL = Sql_Select_Set()

        Try
            'DB接続
            DbIf.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            DtSet = DbIf.ExecuteSql3(strSQL, -1)

            'レポート定義
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = strPath & "基023F3続印.rdlc"

            ' This name has to match the dataset name declared in the .rdlc file, or the report
            ' gets no data for its fields.
            ReportDs.Name = "DataSet1"
            ReportDs.Value = DtSet.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(ReportDs)

            Dim mimeType As String         'return mime type
            Dim encoding As String         'return encoding
            Dim extension As String        'return file extension
            Dim streams As String()        'return stream (page images)
            Dim warnings As Warning()      'returns warnings
            ' Render returns the whole PDF as a byte array; the out parameters are required by the
            ' signature and are not read afterwards.
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, _
            mimeType, encoding, extension, streams, warnings)


            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End raises ThreadAbortException to stop the request; the catch below
            ' swallows it so that no alert script is appended after the PDF bytes.
            Response.End()

            'Termination
            DtSet.Dispose()
            ReportDs = Nothing

        Catch ex As System.Threading.ThreadAbortException
            'Response.End()により発生

        Catch ex As Exception
            Call JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs on success, on the abort from Response.End and on errors, so the connection is
            ' released in each case.
            DbIf.Disconnect()
        End Try

    End Sub


    ''' <summary>
    ''' Builds one SELECT over 様式23HF03N with insurer, prefecture, status and era lookups, filtered
    ''' by the page fields. Each output column is aliased with the prefix of the table it comes
    ''' from.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim strSql As String = ""

        strSql = "select "

        strSql &= " tb1.年度 as tb1_年度"
        strSql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSql &= ",tb1.保険者番号 as tb1_保険者番号"
        strSql &= ",tb1.省令8条 as tb1_省令8条"
        strSql &= ",tb1.H07101 as tb1_H07101"
        strSql &= ",tb1.H07102 as tb1_H07102"
        strSql &= ",tb1.H07103 as tb1_H07103"
        strSql &= ",tb1.H07104 as tb1_H07104"
        strSql &= ",tb1.H07801 as tb1_H07801"
        strSql &= ",tb1.H07802 as tb1_H07802"
        strSql &= ",tb1.H07803 as tb1_H07803"
        strSql &= ",tb1.H07804 as tb1_H07804"
        strSql &= ",tb1.H07901 as tb1_H07901"
        strSql &= ",tb1.H07902 as tb1_H07902"
        strSql &= ",tb1.H07903 as tb1_H07903"
        strSql &= ",tb1.H07904 as tb1_H07904"
        strSql &= ",tb1.H08001 as tb1_H08001"
        strSql &= ",tb1.H08002 as tb1_H08002"
        strSql &= ",tb1.H08003 as tb1_H08003"
        strSql &= ",tb1.H08004 as tb1_H08004"
        strSql &= ",tb1.H08101 as tb1_H08101"
        strSql &= ",tb1.H08102 as tb1_H08102"
        strSql &= ",tb1.H08103 as tb1_H08103"
        strSql &= ",tb1.H08104 as tb1_H08104"
        strSql &= ",tb1.H08801 as tb1_H08801"
        strSql &= ",tb1.H08802 as tb1_H08802"
        strSql &= ",tb1.H08803 as tb1_H08803"
        strSql &= ",tb1.H08804 as tb1_H08804"
        strSql &= ",tb1.H08901 as tb1_H08901"
        strSql &= ",tb1.H08902 as tb1_H08902"
        strSql &= ",tb1.H08903 as tb1_H08903"
        strSql &= ",tb1.H08904 as tb1_H08904"
        strSql &= ",tb1.H09001 as tb1_H09001"
        strSql &= ",tb1.H09002 as tb1_H09002"
        strSql &= ",tb1.H09003 as tb1_H09003"
        strSql &= ",tb1.H09004 as tb1_H09004"
        strSql &= ",tb1.H01001 as tb1_H01001"
        strSql &= ",tb1.H01002 as tb1_H01002"
        strSql &= ",tb1.H01003 as tb1_H01003"
        strSql &= ",tb1.H01004 as tb1_H01004"

        strSql &= ", hm1.TNM as hm1_TNM"
        strSql &= ", hm1.HNM as hm1_HNM"
        strSql &= ", tm1.TNM as tm1_TNM"
        ' Prefers oldhcd when it is positive and pads to three digits, e.g. 7 becomes "007".
        strSql &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSql &= ", jm1.印刷Ｆ as jm1_印刷F"
        strSql &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSql &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        strSql &= ", gm1.GENGO as gm1_GENGO"
        strSql &= ", gm1.SDATE as gm1_SDATE"
        strSql &= ", gm2.GENGO as gm2_GENGO"
        strSql &= ", gm2.SDATE as gm2_SDATE"
        strSql &= ", gm3.GENGO as gm3_GENGO"
        strSql &= ", gm3.SDATE as gm3_SDATE"

        'Parameter
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), _
                          DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' stuki is emitted as a constant text column in the date's default string form.
        strSql &= ",'" & stuki & "' as stuki"

        'From
        strSql &= " from 様式23HF03N as tb1"
        strSql &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSql &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping on every selected column removes duplicate rows from 調状況Ｆ, so the join does not
        ' repeat report rows; only DIV 'K' rows are matched.
        strSql &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' Each GENGO join picks the row whose SDATE–EDATE range contains the date, compared as
        ' yyyyMMdd strings. When no row matches, the left join leaves the gm columns null.
        strSql &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSql &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSql &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"


        strSql &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        strSql &= " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "

        '共通条件
        strSql &= " and  (( " & gikbn1.ToString & " = 0 " _
                & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" _
                & " or  ( " & gikbn1.ToString & " = 1 " _
                & " and  " _
                & " (select " _
                & "SEL from " _
                & "保険者マスタ where " _
                & " TCD = tb1.都道府県番号 " _
                & " and " _
                & " HCD = tb1.保険者番号) " _
                & " = 1)) "

        ' An insurer is kept only if its Y023FN for the year is 1. When 基様式選択表 has no row for it,
        ' the subquery yields null and the row is dropped.
        strSql &= " and  " _
        & " (select " _
        & "Y023FN from " _
        & "基様式選択表 where " _
        & " NENDO =  '" & gﾈﾝﾄﾞ & "' and " _
        & " TCD = tb1.都道府県番号 " _
        & " and " _
        & " HCD = tb1.保険者番号) " _
        & " = 1"
        'Order
        strSql &= " ORDER BY " _
                & " tb1.年度 ASC" & "," _
                & "tb1.都道府県番号 ASC" & "," _
                & "tb1.保険者番号 ASC"

        strSql &= ";"
        Return strSql

    End Function

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim pMsg As String = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and line breaks in both texts, so they stay inside
        ' the alert literal. The VB text "\n" reaches the browser as a JavaScript escape that puts
        ' the two texts on separate lines.
        pMsg &= "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        pMsg &= "</" & "script>"

        'クライアントにわたすスクリプトを書き込む
        Response.Write(pMsg)

    End Sub

End Class
