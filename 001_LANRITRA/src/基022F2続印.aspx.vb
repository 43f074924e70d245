' Builds a PDF report for one fiscal year and prefecture and streams it straight to the browser.
' Page_Load copies the session's Param_Struct into page fields, then Sql_Select_Set reads those
' fields to build one SELECT statement. The statement's result feeds the local report definition,
' which is rendered to PDF bytes and written as the whole response. Errors other than the thread
' abort raised by Response.End go to JMsgBox as a browser alert, and the ODBC connection is closed
' in every path.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class 基022F2続印
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each of these fields is filled from the session's Param_Struct at the start of Page_Load, so
    ''' Sql_Select_Set must only run after that copy.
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
    Dim pm As ClsCommon.Param_Struct = Nothing

    ''' <summary>
    ''' A missing session parameter sends the user to the login page with mode=timeout; the copy
    ''' below only runs when the parameter is present.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        'ユーザーID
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

        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' The report file path is resolved against the application's physical root, so the rdlc
        ' must sit in that folder.
        Dim reppath As String = HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")
        Dim odbc As New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim rds As New Microsoft.Reporting.WebForms.ReportDataSource
        Dim strsql As String
        strsql = Sql_Select_Set()

        ' A single Try covers connect, query and render, so any failure there ends up in the same
        ' alert path.
        Try
            'データーベース接続文字列
            odbc.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            'データ取得
            ds = odbc.ExecuteSql3(strsql, -1)

            ' Clearing the viewer first drops any earlier report definition and data source before
            ' the new ones are attached.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = reppath & "基022F2続印.rdlc"
            ' The data source name must match the data set name inside the report definition, and
            ' only the first table of the result is bound.
            rds.Name = "DataSet1"
            rds.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rds)
            ' Rendering with every optional argument as Nothing uses the report's own PDF device
            ' settings.
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End stops the request by raising ThreadAbortException, which the first
            ' Catch swallows so a finished download is not reported as an error.
            Response.End()


            'データ開放
            ds.Dispose()
            rds = Nothing

        Catch ex As System.Threading.ThreadAbortException
        Catch ex As Exception
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs after the abort from Response.End as well, so the connection is closed whether
            ' the PDF was sent or an alert was shown.
            odbc.Disconnect()
        End Try



    End Sub

    ''' <summary>
    ''' The statement is assembled as one string, and every filter value comes from the page fields
    ''' set in Page_Load.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Sql_Select_Set = ""

        Sql_Select_Set = "select "
        Sql_Select_Set = Sql_Select_Set & " tb1.年度 as tb1_年度"
        Sql_Select_Set = Sql_Select_Set & ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.保険者番号 as tb1_保険者番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.省令8条 as tb1_省令8条"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H056I as tb1_H056I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H057I as tb1_H057I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H058I as tb1_H058I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H059I as tb1_H059I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H060I as tb1_H060I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H001 as tb1_H001"

        Sql_Select_Set = Sql_Select_Set & ",tb1.H05601 as tb1_H05601"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05602 as tb1_H05602"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05603 as tb1_H05603"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05604 as tb1_H05604"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05701 as tb1_H05701"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05702 as tb1_H05702"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05703 as tb1_H05703"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05704 as tb1_H05704"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05801 as tb1_H05801"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05802 as tb1_H05802"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05803 as tb1_H05803"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05804 as tb1_H05804"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05901 as tb1_H05901"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05902 as tb1_H05902"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05903 as tb1_H05903"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05904 as tb1_H05904"

        Sql_Select_Set = Sql_Select_Set & ",tb1.H06001 as tb1_H06001"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H06002 as tb1_H06002"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H06003 as tb1_H06003"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H06004 as tb1_H06004"

        Sql_Select_Set = Sql_Select_Set & ",tb1.H01001 as tb1_H01001"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01002 as tb1_H01002"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01003 as tb1_H01003"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01004 as tb1_H01004"

        Sql_Select_Set = Sql_Select_Set & ", hm1.TNM as hm1_TNM"
        Sql_Select_Set = Sql_Select_Set & ", hm1.HNM as hm1_HNM"
        Sql_Select_Set = Sql_Select_Set & ", tm1.TNM as tm1_TNM"
        ' When an old code is present it wins: oldhcd 7 gives '007', and with oldhcd 0 the current
        ' hcd is padded the same way.
        Sql_Select_Set = Sql_Select_Set & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        Sql_Select_Set = Sql_Select_Set & ", jm1.印刷Ｆ as jm1_印刷F"
        Sql_Select_Set = Sql_Select_Set & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        Sql_Select_Set = Sql_Select_Set & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        Sql_Select_Set = Sql_Select_Set & ", gm1.GENGO as gm1_GENGO"
        Sql_Select_Set = Sql_Select_Set & ", gm1.SDATE as gm1_SDATE"
        Sql_Select_Set = Sql_Select_Set & ", gm2.GENGO as gm2_GENGO"
        Sql_Select_Set = Sql_Select_Set & ", gm2.SDATE as gm2_SDATE"
        Sql_Select_Set = Sql_Select_Set & ", gm3.GENGO as gm3_GENGO"
        Sql_Select_Set = Sql_Select_Set & ", gm3.SDATE as gm3_SDATE"

        '開始日
        Dim wstartdate As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The start date is added as a constant column by the default Date-to-string conversion,
        ' which follows the server's current culture rather than the yyyyMMdd form used in the
        ' GENGO joins.
        Sql_Select_Set = Sql_Select_Set & ",'" & wstartdate & "' as stuki"

        '様式22HF2N
        Sql_Select_Set = Sql_Select_Set & " from 様式22HF2N as tb1"
        '保険者ﾏｽﾀ
        Sql_Select_Set = Sql_Select_Set & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        '都道府県ﾏｽﾀ
        Sql_Select_Set = Sql_Select_Set & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        '状況
        Sql_Select_Set = Sql_Select_Set & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間"
        ' Grouping by every selected column collapses identical status rows, so duplicates in the
        ' source do not multiply report rows.
        Sql_Select_Set = Sql_Select_Set & " from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1"
        ' Only status rows whose DIV is 'K' are joined; rows without a match keep the status
        ' columns null.
        Sql_Select_Set = Sql_Select_Set & " on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        '元号ﾏｽﾀ
        Sql_Select_Set = Sql_Select_Set & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql_Select_Set = Sql_Select_Set & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql_Select_Set = Sql_Select_Set & " left join GENGO as gm3 on gm3.SDATE <= '" & wstartdate.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wstartdate.ToString("yyyyMMdd") & "'"
        '条件設定
        Sql_Select_Set = Sql_Select_Set & "  where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' "
        Sql_Select_Set = Sql_Select_Set & " and  tb1.都道府県番号 = " & " " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " "
        Sql_Select_Set = Sql_Select_Set & " and  ("
        ' With gikbn1 0 only the single insurer number matches; with 1 every insurer in the
        ' prefecture whose master SEL is 1 matches; any other value matches no rows.
        Sql_Select_Set = Sql_Select_Set & "(" & " " & gikbn1.ToString() & " = 0 "
        Sql_Select_Set = Sql_Select_Set & " and  tb1.保険者番号 = " & " " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") "
        Sql_Select_Set = Sql_Select_Set & " or  ( " & gikbn1.ToString() & " = 1 "
        Sql_Select_Set = Sql_Select_Set & " and   (select SEL from 保険者マスタ where "
        Sql_Select_Set = Sql_Select_Set & " TCD = tb1.都道府県番号 "
        Sql_Select_Set = Sql_Select_Set & " and  HCD = tb1.保険者番号) " & " = 1)) "
        ' A row is kept only when the selection table has Y022FN = 1 for that year, prefecture and
        ' insurer.
        Sql_Select_Set = Sql_Select_Set & " and   (select Y022FN from 基様式選択表 where "
        Sql_Select_Set = Sql_Select_Set & " NENDO = " & " '" & gﾈﾝﾄﾞ & "'"
        Sql_Select_Set = Sql_Select_Set & " and  TCD = tb1.都道府県番号 "
        Sql_Select_Set = Sql_Select_Set & " and  HCD = tb1.保険者番号) " & " = 1"
        '並び順
        Sql_Select_Set = Sql_Select_Set & " ORDER BY "
        Sql_Select_Set = Sql_Select_Set & " tb1.年度 ASC"
        Sql_Select_Set = Sql_Select_Set & ",tb1.都道府県番号 ASC"
        Sql_Select_Set = Sql_Select_Set & ",tb1.保険者番号 ASC"

        Sql_Select_Set = Sql_Select_Set & ";"

    End Function
    ''' <summary>
    ''' pMsg1 is shown on the first line of the alert and pMsg2 on the second; both are
    ''' JavaScript-encoded so quotes or line breaks in the message stay inside the string literal.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        'スクリプト作成
        Dim wscript As String

        wscript = "<script language=javascript>"

        wscript = wscript & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"

        wscript = wscript & "<" & "/script>"

        'JAVAスクリプト実装
        Response.Write(wscript)

    End Sub

End Class
