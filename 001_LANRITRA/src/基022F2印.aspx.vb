' Builds a PDF of the 基022F2印 local report for the prefecture, insurer, fiscal year and month held
' in the session parameter structure. Page_Load copies those values into the page fields.
' Sql_Select_Set reads the fields directly to build one SELECT, so it must run after they are
' loaded. The query result is bound to ReportViewer1 and sent back as application/pdf, and errors
' reach the user as a browser alert through JMsgBox.
Imports System.Drawing.Printing
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.Reporting.WebForms
Public Class 基022F2印
    Inherits System.Web.UI.Page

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
    Private pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '   変数初期化ブロック
        '-----------------------------------------------------------------------------------
        If (Session("Param") Is Nothing) Then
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
        ' Joins fixed-width parts into a 17-character key: a 4-digit fiscal year, a 6-digit
        ' year-month, then prefecture, insurer and division padded to 2, 3 and 2 digits. For
        ' example, prefecture 13, insurer 5 and division 1 contribute "13", "005" and "01".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        '-----------------------------------------------------------------------------------
        'データベースとの接続開始
        Dim strPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")
        Dim odbc As New OdbcDbIf
        Dim ds As New System.Data.DataSet("DataSet1")
        Dim rptds As New ReportDataSource()
        Dim strSQL As String = Sql_Select_Set()

        Try
            'データソースへデータを流し込む
            odbc.Connect("kokuho", "kokuho", "kokuho", -1)
            ds = odbc.ExecuteSql3(strSQL, -1)

            'レポートのリセット
            ReportViewer1.Reset()

            '参照するレポートファイル
            ReportViewer1.LocalReport.ReportPath = strPath & "基022F2印.rdlc"

            'データソースディレクトリの設定
            rptds.Name = "DataSet1"
            ' Only the first table of the DataSet is bound. The name "DataSet1" must match the
            ' dataset declared inside the .rdlc, and the earlier Reset clears old sources so this
            ' is the only one.
            rptds.Value = ds.Tables(0)

            'レポートにデータソースを追加
            ReportViewer1.LocalReport.DataSources.Add(rptds)

            ' The whole PDF is rendered in memory and written as the response body. Response.End
            ' then stops the page so that no page markup follows the bytes.
            Dim renderByte As Byte() = ReportViewer1.LocalReport.Render("PDF")
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(renderByte)
            Response.End()

            'データセットを消去
            ds.Dispose()
            'データソースを解除する
            rptds = Nothing

        Catch ex As System.Threading.ThreadAbortException

        Catch ex As Exception
            ' Response.End raises ThreadAbortException, and the catch above swallows it, so a
            ' successful download never reaches this alert. The Finally block still closes the
            ' ODBC connection.
            JMsgBox("Page_Load", ex.Message)
        Finally
            'データベースとの接続終了
            '-----------------------------------------------------------------------------------
            '接続終了
            odbc.Disconnect()
        End Try

    End Sub

    Private Function Sql_Select_Set() As String
        Dim strSQL As String = ""
        strSQL = "select "
        strSQL = strSQL & " tb1.年度 as tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 as tb1_保険者番号"
        strSQL = strSQL & ",tb1.省令8条 as tb1_省令8条"
        strSQL = strSQL & ",tb1.H056I as tb1_H056I"
        strSQL = strSQL & ",tb1.H057I as tb1_H057I"
        strSQL = strSQL & ",tb1.H058I as tb1_H058I"
        strSQL = strSQL & ",tb1.H059I as tb1_H059I"
        strSQL = strSQL & ",tb1.H060I as tb1_H060I"
        strSQL = strSQL & ",tb1.H001 as tb1_H001"
        strSQL = strSQL & ",tb1.H05601 as tb1_H05601"
        strSQL = strSQL & ",tb1.H05602 as tb1_H05602"
        strSQL = strSQL & ",tb1.H05603 as tb1_H05603"
        strSQL = strSQL & ",tb1.H05604 as tb1_H05604"
        strSQL = strSQL & ",tb1.H05701 as tb1_H05701"
        strSQL = strSQL & ",tb1.H05702 as tb1_H05702"
        strSQL = strSQL & ",tb1.H05703 as tb1_H05703"
        strSQL = strSQL & ",tb1.H05704 as tb1_H05704"
        strSQL = strSQL & ",tb1.H05801 as tb1_H05801"
        strSQL = strSQL & ",tb1.H05802 as tb1_H05802"
        strSQL = strSQL & ",tb1.H05803 as tb1_H05803"
        strSQL = strSQL & ",tb1.H05804 as tb1_H05804"
        strSQL = strSQL & ",tb1.H05901 as tb1_H05901"
        strSQL = strSQL & ",tb1.H05902 as tb1_H05902"
        strSQL = strSQL & ",tb1.H05903 as tb1_H05903"
        strSQL = strSQL & ",tb1.H05904 as tb1_H05904"
        strSQL = strSQL & ",tb1.H06001 as tb1_H06001"
        strSQL = strSQL & ",tb1.H06002 as tb1_H06002"
        strSQL = strSQL & ",tb1.H06003 as tb1_H06003"
        strSQL = strSQL & ",tb1.H06004 as tb1_H06004"
        strSQL = strSQL & ",tb1.H01001 as tb1_H01001"
        strSQL = strSQL & ",tb1.H01002 as tb1_H01002"
        strSQL = strSQL & ",tb1.H01003 as tb1_H01003"
        strSQL = strSQL & ",tb1.H01004 as tb1_H01004"
        strSQL = strSQL & ", hm1.TNM as hm1_TNM"
        strSQL = strSQL & ", hm1.HNM as hm1_HNM"
        strSQL = strSQL & ", tm1.TNM as tm1_TNM"
        ' Uses the old insurer code when one is set (greater than zero) and otherwise the current
        ' code, padded to three digits, so oldhcd 7 yields "007".
        strSQL = strSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL = strSQL & ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL = strSQL & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL = strSQL & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        strSQL = strSQL & ", gm1.GENGO as gm1_GENGO"
        strSQL = strSQL & ", gm1.SDATE as gm1_SDATE"
        strSQL = strSQL & ", gm2.GENGO as gm2_GENGO"
        strSQL = strSQL & ", gm2.SDATE as gm2_SDATE"
        strSQL = strSQL & ", gm3.GENGO as gm3_GENGO"
        strSQL = strSQL & ", gm3.SDATE as gm3_SDATE"
        ' Sets the base month. Insurer numbers 0, 1 to 299 and 999 go back three months from the
        ' processing month, and all others go back two. With a June month, insurer 120 gives March
        ' and insurer 300 gives April.
        Dim ksaishin As Date = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0) Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999), DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date is inserted through Date's default string conversion, which follows the current
        ' culture, unlike the yyyyMMdd text used in the era joins.
        strSQL = strSQL & ",'" & ksaishin & "' as stuki"
        strSQL = strSQL & " from 様式22HF2 as tb1"
        strSQL = strSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL = strSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The grouped subquery collapses duplicate status rows, and only division 'K' rows are
        ' joined. Because it is a left join, form rows without a status entry are still returned,
        ' with null status columns.
        strSQL = strSQL & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Each GENGO join picks the era whose SDATE–EDATE range contains the given day, compared
        ' as yyyyMMdd text. gm1 uses the fiscal year, gm2 the processing month and gm3 the base
        ' month.
        strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm3 on gm3.SDATE <= '" & ksaishin.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & ksaishin.ToString("yyyyMMdd") & "'"

        ' gikbn1 is embedded as a literal and acts as a switch. A value of 0 keeps only the
        ' session insurer, 1 takes every insurer with SEL = 1 in the insurer master, and any other
        ' value matches nothing. Each row also needs Y022F = 1 in 基様式選択表 for its year, prefecture
        ' and insurer.
        strSQL = strSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & _
                          " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & _
                          " and  (( " & gikbn1.ToString() & " = 0 " & _
                          " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") " & _
                          " or  ( " & gikbn1.ToString() & " = 1 " & _
                          " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " & _
                          " and  HCD = tb1.保険者番号)  = 1)) " & _
                          " and   (select Y022F from 基様式選択表 where " & _
                          " NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号 " & _
                          " and  HCD = tb1.保険者番号)  = 1"
        ' Fixes the row order handed to the report: by year, then prefecture, then insurer.
        strSQL = strSQL & " ORDER BY " & _
                       " tb1.年度 ASC" & _
                       ",tb1.都道府県番号 ASC" & _
                       ",tb1.保険者番号 ASC"

        strSQL = strSQL & ";"

        Return strSQL

    End Function
    '=========================================================================================
    '       MsgBox表示
    '=========================================================================================
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim strmsg As String = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and line breaks in both texts so a message cannot
        ' close the alert string early. The literal \n between them becomes a line break in the
        ' alert.
        strmsg = strmsg & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        strmsg = strmsg & "</script>"
        Response.Write(strmsg)
    End Sub
End Class
