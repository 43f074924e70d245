' Streams a PDF report for one fiscal year and prefecture, built from a local RDLC report
' definition. Page_Load takes the shared parameter structure from session and copies its values
' into page fields. Sql_Select_Set then builds the query text from those fields, so the fields
' must be filled before it is called. Page_Load runs that query over ODBC, binds the first result
' table to the report viewer and writes the rendered PDF straight into the response. Errors other
' than the thread abort raised by ending the response are shown in the browser through JMsgBox.
#Region "インポート"
Imports CHKIB.ClsCommon
Imports Microsoft.Reporting.WebForms
Imports System.Web.UI.WebControls
#End Region

Public Class 基022F3印
    Inherits System.Web.UI.Page

#Region "共通領域"

#Region "変数宣言"
    '外部参照
    Dim guserid As String                   'ログインＩＤ

    ''' <summary>
    ''' Filled from the session parameters on every load and read by Sql_Select_Set when it builds
    ''' the query, so these values last only for the current request.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer           '都道府県
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer              '保険者
    Dim gﾈﾝｹﾞﾂ As Date                      '年月度
    Dim gﾈﾝﾄﾞ As Date                       '年度
    Dim gdiv As Integer                     '処理区分
    Dim gmenu As String                     'メニュー
    Dim gikbn1 As Integer                   '異動区分1
    Dim gikbn2 As Integer                   '異動区分2
    Dim gikbn3 As Integer                   '異動区分3
    Dim gskbn1 As String                    '集計区分1
    Dim gskbn2 As String                    '集計区分2
    Dim gskbn3 As String                    '集計区分3
    Dim gchkkey As String                   'チェックキー
    Dim gupdchk(8) As String                '更新チェックキー
    Dim cm As New ClsCommon

    ''' <summary>
    ''' Replaced by the session object in Page_Load, so this fresh instance is only left in place
    ''' when the redirect branch is taken.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct  '受渡し用パラメータクラス
#End Region

#Region "Load ページの読込時"
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' With no session parameters there is nothing to query, so the user is sent to the login
        ' page marked as timed out. Response.Redirect ends the response by raising a thread abort,
        ' so the code below does not run in that case.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If

        'パラメータの内容を退避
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

        ' Concatenates fixed-width parts, for example year 2020, month 2020-06, prefecture 13,
        ' insurer 5 and division 1 give "2020" & "202006" & "13" & "005" & "01".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")


        Dim filepath As String
        ' Physical path of the application root with a trailing separator; the report definition
        ' file is expected to sit directly in that folder.
        filepath = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim OdbcDb As New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim DataSource As New Microsoft.Reporting.WebForms.ReportDataSource
        Dim sql As String

        ' The query is built before connecting, and it depends only on the fields copied above.
        sql = Sql_Select_Set()

        Try
            OdbcDb.Connect("kokuho", "kokuho", "kokuho", -1)

            '（１）データセットに取り込み
            ds = OdbcDb.ExecuteSql3(sql, -1)

            ' Clears any report path and data sources the viewer already holds, so the single data
            ' source added below is the only one bound.
            ReportViewer1.Reset()

            ReportViewer1.LocalReport.ReportPath = filepath & "基022F3印.rdlc"

            ' This name must match the dataset name declared inside the RDLC file, or the report
            ' cannot find its data.
            DataSource.Name = "DataSet1"
            DataSource.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(DataSource)

            ' Renders the whole report to PDF in memory with default device settings; the result
            ' is a single byte array.
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End stops the request by raising a ThreadAbortException, which the first
            ' Catch below deliberately swallows so it is not reported as an error.
            Response.End()

            ds.Dispose()
            DataSource = Nothing

        Catch ex As Threading.ThreadAbortException
        Catch ex As Exception
            ' Any connection, query or rendering failure is shown to the user as a browser alert
            ' naming this method.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs on success, on failure and on the thread abort from Response.End, so the ODBC
            ' connection is closed in each case.
            OdbcDb.Disconnect()
        End Try

    End Sub

#End Region

#Region "共通関数"

    '***************************************************
    'Sql文　Select文の設定
    '***************************************************
    Private Function Sql_Select_Set() As String
        Dim rtn As String = ""
        Dim dt As Date
        ' And binds tighter than Or, so insurer numbers 1 to 299, 0 and 999 go back three months
        ' and all others go back two. For example, with a year-month of 2021-06-01, insurer 150
        ' gives 2021-03-01 and insurer 300 gives 2021-04-01.
        dt = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        rtn = "select "
        rtn = rtn & " tb1.年度 as tb1_年度"
        rtn = rtn & ",tb1.都道府県番号 as tb1_都道府県番号"
        rtn = rtn & ",tb1.保険者番号 as tb1_保険者番号"
        rtn = rtn & ",tb1.省令8条 as tb1_省令8条"
        rtn = rtn & ",tb1.H07101 as tb1_H07101"
        rtn = rtn & ",tb1.H07102 as tb1_H07102"
        rtn = rtn & ",tb1.H07103 as tb1_H07103"
        rtn = rtn & ",tb1.H07104 as tb1_H07104"
        rtn = rtn & ",tb1.H07801 as tb1_H07801"
        rtn = rtn & ",tb1.H07802 as tb1_H07802"
        rtn = rtn & ",tb1.H07803 as tb1_H07803"
        rtn = rtn & ",tb1.H07804 as tb1_H07804"
        rtn = rtn & ",tb1.H07901 as tb1_H07901"
        rtn = rtn & ",tb1.H07902 as tb1_H07902"
        rtn = rtn & ",tb1.H07903 as tb1_H07903"
        rtn = rtn & ",tb1.H07904 as tb1_H07904"
        rtn = rtn & ",tb1.H08001 as tb1_H08001"
        rtn = rtn & ",tb1.H08002 as tb1_H08002"
        rtn = rtn & ",tb1.H08003 as tb1_H08003"
        rtn = rtn & ",tb1.H08004 as tb1_H08004"
        rtn = rtn & ",tb1.H08101 as tb1_H08101"
        rtn = rtn & ",tb1.H08102 as tb1_H08102"
        rtn = rtn & ",tb1.H08103 as tb1_H08103"
        rtn = rtn & ",tb1.H08104 as tb1_H08104"
        rtn = rtn & ",tb1.H08801 as tb1_H08801"
        rtn = rtn & ",tb1.H08802 as tb1_H08802"
        rtn = rtn & ",tb1.H08803 as tb1_H08803"
        rtn = rtn & ",tb1.H08804 as tb1_H08804"
        rtn = rtn & ",tb1.H08901 as tb1_H08901"
        rtn = rtn & ",tb1.H08902 as tb1_H08902"
        rtn = rtn & ",tb1.H08903 as tb1_H08903"
        rtn = rtn & ",tb1.H08904 as tb1_H08904"
        rtn = rtn & ",tb1.H09001 as tb1_H09001"
        rtn = rtn & ",tb1.H09002 as tb1_H09002"
        rtn = rtn & ",tb1.H09003 as tb1_H09003"
        rtn = rtn & ",tb1.H09004 as tb1_H09004"
        rtn = rtn & ",tb1.H01001 as tb1_H01001"
        rtn = rtn & ",tb1.H01002 as tb1_H01002"
        rtn = rtn & ",tb1.H01003 as tb1_H01003"
        rtn = rtn & ",tb1.H01004 as tb1_H01004"
        rtn = rtn & ",tb2.H09101 as tb2_H09101"
        rtn = rtn & ",tb2.H09102 as tb2_H09102"
        rtn = rtn & ",tb2.H09103 as tb2_H09103"
        rtn = rtn & ",tb2.H09104 as tb2_H09104"
        rtn = rtn & ",tb2.H09801 as tb2_H09801"
        rtn = rtn & ",tb2.H09802 as tb2_H09802"
        rtn = rtn & ",tb2.H09803 as tb2_H09803"
        rtn = rtn & ",tb2.H09804 as tb2_H09804"
        rtn = rtn & ",tb2.H09901 as tb2_H09901"
        rtn = rtn & ",tb2.H09902 as tb2_H09902"
        rtn = rtn & ",tb2.H09903 as tb2_H09903"
        rtn = rtn & ",tb2.H09904 as tb2_H09904"
        rtn = rtn & ",tb2.H10001 as tb2_H10001"
        rtn = rtn & ",tb2.H10002 as tb2_H10002"
        rtn = rtn & ",tb2.H10003 as tb2_H10003"
        rtn = rtn & ",tb2.H10004 as tb2_H10004"
        rtn = rtn & ",tb2.H10101 as tb2_H10101"
        rtn = rtn & ",tb2.H10102 as tb2_H10102"
        rtn = rtn & ",tb2.H10103 as tb2_H10103"
        rtn = rtn & ",tb2.H10104 as tb2_H10104"
        rtn = rtn & ",tb2.H10801 as tb2_H10801"
        rtn = rtn & ",tb2.H10802 as tb2_H10802"
        rtn = rtn & ",tb2.H10803 as tb2_H10803"
        rtn = rtn & ",tb2.H10804 as tb2_H10804"
        rtn = rtn & ",tb2.H10901 as tb2_H10901"
        rtn = rtn & ",tb2.H10902 as tb2_H10902"
        rtn = rtn & ",tb2.H10903 as tb2_H10903"
        rtn = rtn & ",tb2.H10904 as tb2_H10904"
        rtn = rtn & ",tb2.H11001 as tb2_H11001"
        rtn = rtn & ",tb2.H11002 as tb2_H11002"
        rtn = rtn & ",tb2.H11003 as tb2_H11003"
        rtn = rtn & ",tb2.H11004 as tb2_H11004"
        rtn = rtn & ", hm1.TNM as hm1_TNM"
        rtn = rtn & ", hm1.HNM as hm1_HNM"
        rtn = rtn & ", tm1.TNM as tm1_TNM"
        ' Shows the old insurer code when one is set above zero, otherwise the current one,
        ' zero-padded to three digits, so 7 becomes "007".
        rtn = rtn & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        rtn = rtn & ", jm1.印刷Ｆ as jm1_印刷F"
        rtn = rtn & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        rtn = rtn & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        rtn = rtn & ", gm1.GENGO as gm1_GENGO"
        rtn = rtn & ", gm1.SDATE as gm1_SDATE"
        rtn = rtn & ", gm2.GENGO as gm2_GENGO"
        rtn = rtn & ", gm2.SDATE as gm2_SDATE"
        rtn = rtn & ", gm3.GENGO as gm3_GENGO"
        rtn = rtn & ", gm3.SDATE as gm3_SDATE"
        ' Emits the shifted date as a constant text column via the default date-to-string
        ' conversion, so every row carries the same value.
        rtn = rtn & ",'" & dt & "' as stuki"
        rtn = rtn & " from 様式22HF3 as tb1"
        rtn = rtn & " inner join 様式22HF32 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        rtn = rtn & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        rtn = rtn & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The GROUP BY collapses duplicate status rows, so the join does not multiply report rows.
        ' Only rows with division 'K' are matched, and insurers with no status row still appear
        ' with null status columns.
        rtn = rtn & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Each GENGO join finds the era whose start and end range covers a date, compared as
        ' yyyyMMdd text. The three joins cover the fiscal year date, the year-month and the
        ' shifted date, and each gives nulls if no era row matches.
        rtn = rtn & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        rtn = rtn & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        rtn = rtn & " left join GENGO as gm3 on gm3.SDATE <= '" & dt.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & dt.ToString("yyyyMMdd") & "'"
        ' Division flag 0 restricts the report to the single insurer from the parameters, and 1
        ' takes every insurer whose SEL flag is 1 in the insurer master. Any other value matches
        ' no rows. Each insurer must also have Y022F set to 1 in the selection table for the year.
        rtn = rtn & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                 & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " _
                 & " and  (( " & gikbn1.ToString() & " = 0 " _
                 & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") " _
                 & " or  ( " & gikbn1.ToString() & " = 1 " _
                 & " and   (select SEL from 保険者マスタ where " _
                 & " TCD = tb1.都道府県番号 " _
                 & " and  HCD = tb1.保険者番号)  = 1)) " _
                 & " and   (select Y022F from 基様式選択表 where " _
                 & " NENDO =  '" & gﾈﾝﾄﾞ & "'" _
                 & " and  TCD = tb1.都道府県番号 " _
                 & " and  HCD = tb1.保険者番号)  = 1"

        rtn += " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        rtn += ";"

        Return rtn
    End Function

    '***************************************
    'MsgBox表示(JavaScript)
    '***************************************
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Builds an inline script that alerts both strings on two lines, JavaScript-escaping each
        ' so quotes or line breaks in an exception message cannot break the script. It is written
        ' directly into the response output.
        Dim s As String = "<script language=javascript>"
        s += "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        s += "<" & "/script>"
        Response.Write(s)
    End Sub


#End Region

#End Region


End Class
