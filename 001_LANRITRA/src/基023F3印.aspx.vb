' Renders a PDF report when the page loads. Page_Load copies the session parameter structure into
' page fields and builds a query with Sql_Select_Set, which reads those fields. It runs the query
' through OdbcDbIf, binds the first result table to the local RDLC report as DataSet1, and streams
' the rendered PDF as the response. Failures other than the thread abort raised by Response.End
' are shown to the user as a browser alert through JMsgBox.
Imports Microsoft.Reporting.WebForms

Public Class 基023F3印
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are filled from the session structure in Page_Load, before Sql_Select_Set reads
    ''' them to build the query.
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
    ''' The key joins the year of 年度, the yyyyMM of 年月, the prefecture number as two digits, the
    ''' insurer number as three digits and gdiv as two digits. For example 2020, 2020-06, 13, 5 and
    ''' 1 give "20202020061300501".
    ''' </summary>
    Dim gchkkey As String
    Dim gupdchk(8) As String

    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'セッションパラメータチェック
        If Session("Param") Is Nothing Then
            ' Without session parameters nothing can be queried, so the user is sent to the login
            ' page in timeout mode; Redirect ends the response here.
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

        '固有キー設定
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        Dim rep As String
        ' Physical path of the application root, with a trailing separator, used to locate the
        ' .rdlc file.
        rep = Server.MapPath(Request.ApplicationPath & "/")

        Dim db_appl As OdbcDbIf = New OdbcDbIf
        Dim dset As New DataSet("DataSet1")
        Dim repDtSource As New ReportDataSource()
        Dim sql As String = Sql_Select_Set()
        Try
            db_appl.Connect("kokuho", "kokuho", "kokuho", -1)
            dset = db_appl.ExecuteSql3(sql, -1)
            ' Reset clears any earlier report state before the path and data source are set.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = rep & "基023F3印.rdlc"
            ' The name must match the dataset name the RDLC report expects.
            repDtSource.Name = "DataSet1"
            repDtSource.Value = dset.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(repDtSource)
            Dim byteViewer As Byte() = ReportViewer1.LocalReport.Render("PDF")
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(byteViewer)
            ' Response.End raises ThreadAbortException, so the disposal lines below are not
            ' reached, but Finally still disconnects.
            Response.End()

            dset.Dispose()
            repDtSource = Nothing

        Catch ex1 As System.Threading.ThreadAbortException
            ' The abort from Response.End is expected after a successful render and is swallowed
            ' silently.
            Exit Sub

        Catch ex As Exception
            ' Any other error, from the connection, the query or the render, is reported as an
            ' alert.
            JMsgBox("Page_Load", ex.Message)
            Exit Sub
        Finally
            db_appl.Disconnect()
        End Try
    End Sub

    '================================== Sql_Select_Set ====================================''

    Private Function Sql_Select_Set() As String
        ' Builds one SELECT statement by string concatenation, with the page fields written
        ' directly into the SQL text as literals.
        Dim sSql As String = ""

        sSql = "select "
        sSql &= " tb1.年度 as tb1_年度"
        sSql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        sSql &= ",tb1.保険者番号 as tb1_保険者番号"
        sSql &= ",tb1.省令8条 as tb1_省令8条"
        sSql &= ",tb1.H07101 as tb1_H07101"
        sSql &= ",tb1.H07102 as tb1_H07102"
        sSql &= ",tb1.H07103 as tb1_H07103"
        sSql &= ",tb1.H07104 as tb1_H07104"
        sSql &= ",tb1.H07801 as tb1_H07801"
        sSql &= ",tb1.H07802 as tb1_H07802"
        sSql &= ",tb1.H07803 as tb1_H07803"
        sSql &= ",tb1.H07804 as tb1_H07804"
        sSql &= ",tb1.H07901 as tb1_H07901"
        sSql &= ",tb1.H07902 as tb1_H07902"
        sSql &= ",tb1.H07903 as tb1_H07903"
        sSql &= ",tb1.H07904 as tb1_H07904"
        sSql &= ",tb1.H08001 as tb1_H08001"
        sSql &= ",tb1.H08002 as tb1_H08002"
        sSql &= ",tb1.H08003 as tb1_H08003"
        sSql &= ",tb1.H08004 as tb1_H08004"
        sSql &= ",tb1.H08101 as tb1_H08101"
        sSql &= ",tb1.H08102 as tb1_H08102"
        sSql &= ",tb1.H08103 as tb1_H08103"
        sSql &= ",tb1.H08104 as tb1_H08104"
        sSql &= ",tb1.H08801 as tb1_H08801"
        sSql &= ",tb1.H08802 as tb1_H08802"
        sSql &= ",tb1.H08803 as tb1_H08803"
        sSql &= ",tb1.H08804 as tb1_H08804"
        sSql &= ",tb1.H08901 as tb1_H08901"
        sSql &= ",tb1.H08902 as tb1_H08902"
        sSql &= ",tb1.H08903 as tb1_H08903"
        sSql &= ",tb1.H08904 as tb1_H08904"
        sSql &= ",tb1.H09001 as tb1_H09001"
        sSql &= ",tb1.H09002 as tb1_H09002"
        sSql &= ",tb1.H09003 as tb1_H09003"
        sSql &= ",tb1.H09004 as tb1_H09004"
        sSql &= ",tb1.H01001 as tb1_H01001"
        sSql &= ",tb1.H01002 as tb1_H01002"
        sSql &= ",tb1.H01003 as tb1_H01003"
        sSql &= ",tb1.H01004 as tb1_H01004"
        sSql &= ", hm1.TNM as hm1_TNM"
        sSql &= ", hm1.HNM as hm1_HNM"
        sSql &= ", tm1.TNM as tm1_TNM"
        ' The insurer code is formatted as three zero-padded digits and prefers oldhcd when it is
        ' positive. For example, oldhcd 0 and hcd 7 give '007'.
        sSql &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        sSql &= ", jm1.印刷Ｆ as jm1_印刷F"
        sSql &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        sSql &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        sSql &= ", gm1.GENGO as gm1_GENGO"
        sSql &= ", gm1.SDATE as gm1_SDATE"
        sSql &= ", gm2.GENGO as gm2_GENGO"
        sSql &= ", gm2.SDATE as gm2_SDATE"
        sSql &= ", gm3.GENGO as gm3_GENGO"
        sSql &= ", gm3.SDATE as gm3_SDATE"

        '共通項目
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' stuki goes back three months from 年月 for insurer numbers 0, 1–299 or 999, and back two
        ' months otherwise. For example, 年月 2021-06-01 gives 2021-03-01 for insurer 120 and
        ' 2021-04-01 for insurer 300. The date goes into the SQL text in the default string
        ' format.
        sSql &= ",'" & stuki & "' as stuki"    'レポートタイトル用


        sSql &= " from 様式23HF03 as tb1"
        sSql &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        sSql &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The grouping collapses duplicate status rows, and only rows with DIV 'K' are joined.
        sSql &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Each GENGO join picks the era row whose SDATE–EDATE range covers the given date,
        ' compared as yyyyMMdd strings.
        sSql &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        sSql &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        sSql &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"


        ' When gikbn1 is 0, only the single selected insurer is included. When it is 1, every
        ' insurer flagged SEL=1 in the master for this prefecture is included, and any other value
        ' matches no row. Every row must also have Y023F=1 in 基様式選択表 for the year.
        sSql &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        sSql &= " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        sSql &= " and  (( " & gikbn1.ToString & " = 0 "
        sSql &= " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        sSql &= " or  ( " & gikbn1.ToString & " = 1 "
        sSql &= " and   (select SEL from 保険者マスタ where "
        sSql &= " TCD = tb1.都道府県番号 "
        sSql &= " and  HCD = tb1.保険者番号)  = 1))"
        sSql &= " and   (select Y023F from 基様式選択表 where "
        sSql &= " NENDO =  '" & gﾈﾝﾄﾞ & "'"
        sSql &= " and  TCD = tb1.都道府県番号 "
        sSql &= " and  HCD = tb1.保険者番号)  = 1"
        sSql &= " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        sSql &= ";"

        Return sSql
    End Function

#Region "JMsgBox"
    '***************************
    '関数名：JMsgBox
    '機能　：メッセージボックスを表示します
    '引数　：pMsg1 --- メッセージの最初の行
    '      ：pMsg2 --- メッセージの二番目の行
    '備考　：（例) JMsgBox("TEST","メッセージ")
    '***************************
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Both message parts are JavaScript-encoded so quotes or line breaks in an exception
        ' message cannot break the alert string, and a \n joins them into two lines.
        Dim sMsg As String
        sMsg = "<script language=javascript>"
        sMsg = sMsg & "alert('" & System.Web.HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & System.Web.HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        sMsg = sMsg & "</s" & "cript>"
        ' The script is written straight into the response output.
        Response.Write(sMsg)
    End Sub
#End Region

End Class
