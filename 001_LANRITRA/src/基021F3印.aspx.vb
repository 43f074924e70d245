''' <summary>
''' Renders one report as a PDF and streams it back as the whole HTTP response. On load, the page
''' reads the shared parameter structure from session, or sends the user to the login page on
''' timeout. It copies those values into fields that Sql_Select_Set uses to build a single SELECT.
''' It runs the query over ODBC and binds the first result table to the local .rdlc report. Errors
''' other than the thread abort that ends the response are shown through JMsgBox, and the connection
''' is closed in every case by the Finally block.
''' </summary>
Public Class 基021F3印
    Inherits System.Web.UI.Page

    ' 共通構造体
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
    ''' <summary>
    ''' Replaced on each load by the structure stored in Session("Param"), so the New instance here
    ''' only matters until Page_Load runs.
    ''' </summary>
    Private pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Response.Redirect with one argument ends the response, so none of the code below runs
        ' without session parameters.
        If Session("Param") Is Nothing Then
            'セッションがタイムアウトのときの処理
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        '共通構造体の取り込み
        guserid = pm.guserid
        ' These copies are the values Sql_Select_Set reads, so they must be set before it is
        ' called on the line further down.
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

        'キー設定
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        Dim rptName As String
        ' Physical folder of the application root with a trailing separator, so the report file
        ' name can be appended directly.
        rptName = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        Dim Db As New OdbcDbIf
        Dim drDataSet As New DataSet("DataSet1")
        Dim rdsReport As New Microsoft.Reporting.WebForms.ReportDataSource
        Dim strSelect_Sql As String

        strSelect_Sql = Sql_Select_Set()

        Try
            Db.Connect("kokuho", "kokuho", "kokuho", -1)
            ' Only Tables(0) of the returned set is used by the report.
            drDataSet = Db.ExecuteSql3(strSelect_Sql, -1)

            '（4）レポート印刷
            '   以下の手順と同じ
            'https://msdn.microsoft.com/ja-jp/library/aa337009.aspx

            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = rptName + "基021F3印.rdlc"
            ' This name must match the dataset name declared inside the .rdlc file, or the report
            ' cannot find its data.
            rdsReport.Name = "DataSet1"
            rdsReport.Value = drDataSet.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rdsReport)

            ' The rendered PDF is held fully in memory before it is written out.
            Dim bytBin As Byte() = ReportViewer1.LocalReport.Render(format:="PDF")

            'Httpヘッダをセット
            Response.ContentType = "Application/pdf"

            'Httpデータ送信
            Response.BinaryWrite(bytBin)

            'レスポンスを終了
            Response.End()

            drDataSet.Dispose()
            rdsReport = Nothing


        Catch ex As Threading.ThreadAbortException
        Catch ex As Exception
            ' Writing the alert script into a response that may already hold partial output is the
            ' only error feedback the user gets.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs on success, on the abort from Response.End and on any error, so the ODBC
            ' connection is released each time.
            Db.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the SELECT by string concatenation, with the session values inserted as literals.
    ''' Every column gets a tb1_/tb2_/hm1_ style alias, and those aliases are the field names the
    ''' report binds to.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim strSelect_Sql As String = ""
        Dim igakuAge As DateTime

        strSelect_Sql = "select "
        strSelect_Sql &= " tb1.年度 as tb1_年度"
        strSelect_Sql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSelect_Sql &= ",tb1.保険者番号 as tb1_保険者番号"
        strSelect_Sql &= ",tb1.省令8条 as tb1_省令8条"
        strSelect_Sql &= ",tb1.H07101 as tb1_H07101"
        strSelect_Sql &= ",tb1.H07102 as tb1_H07102"
        strSelect_Sql &= ",tb1.H07103 as tb1_H07103"
        strSelect_Sql &= ",tb1.H07104 as tb1_H07104"
        strSelect_Sql &= ",tb1.H07801 as tb1_H07801"
        strSelect_Sql &= ",tb1.H07802 as tb1_H07802"
        strSelect_Sql &= ",tb1.H07803 as tb1_H07803"
        strSelect_Sql &= ",tb1.H07804 as tb1_H07804"
        strSelect_Sql &= ",tb1.H07901 as tb1_H07901"
        strSelect_Sql &= ",tb1.H07902 as tb1_H07902"
        strSelect_Sql &= ",tb1.H07903 as tb1_H07903"
        strSelect_Sql &= ",tb1.H07904 as tb1_H07904"
        strSelect_Sql &= ",tb1.H08001 as tb1_H08001"
        strSelect_Sql &= ",tb1.H08002 as tb1_H08002"
        strSelect_Sql &= ",tb1.H08003 as tb1_H08003"
        strSelect_Sql &= ",tb1.H08004 as tb1_H08004"
        strSelect_Sql &= ",tb1.H08101 as tb1_H08101"
        strSelect_Sql &= ",tb1.H08102 as tb1_H08102"
        strSelect_Sql &= ",tb1.H08103 as tb1_H08103"
        strSelect_Sql &= ",tb1.H08104 as tb1_H08104"
        strSelect_Sql &= ",tb1.H08801 as tb1_H08801"
        strSelect_Sql &= ",tb1.H08802 as tb1_H08802"
        strSelect_Sql &= ",tb1.H08803 as tb1_H08803"
        strSelect_Sql &= ",tb1.H08804 as tb1_H08804"
        strSelect_Sql &= ",tb1.H08901 as tb1_H08901"
        strSelect_Sql &= ",tb1.H08902 as tb1_H08902"
        strSelect_Sql &= ",tb1.H08903 as tb1_H08903"
        strSelect_Sql &= ",tb1.H08904 as tb1_H08904"
        strSelect_Sql &= ",tb1.H09001 as tb1_H09001"
        strSelect_Sql &= ",tb1.H09002 as tb1_H09002"
        strSelect_Sql &= ",tb1.H09003 as tb1_H09003"
        strSelect_Sql &= ",tb1.H09004 as tb1_H09004"
        strSelect_Sql &= ",tb1.H01001 as tb1_H01001"
        strSelect_Sql &= ",tb1.H01002 as tb1_H01002"
        strSelect_Sql &= ",tb1.H01003 as tb1_H01003"
        strSelect_Sql &= ",tb1.H01004 as tb1_H01004"

        strSelect_Sql &= ",tb2.H09101 as tb2_H09101"
        strSelect_Sql &= ",tb2.H09102 as tb2_H09102"
        strSelect_Sql &= ",tb2.H09103 as tb2_H09103"
        strSelect_Sql &= ",tb2.H09104 as tb2_H09104"
        strSelect_Sql &= ",tb2.H09801 as tb2_H09801"
        strSelect_Sql &= ",tb2.H09802 as tb2_H09802"
        strSelect_Sql &= ",tb2.H09803 as tb2_H09803"
        strSelect_Sql &= ",tb2.H09804 as tb2_H09804"
        strSelect_Sql &= ",tb2.H09901 as tb2_H09901"
        strSelect_Sql &= ",tb2.H09902 as tb2_H09902"
        strSelect_Sql &= ",tb2.H09903 as tb2_H09903"
        strSelect_Sql &= ",tb2.H09904 as tb2_H09904"
        strSelect_Sql &= ",tb2.H10001 as tb2_H10001"
        strSelect_Sql &= ",tb2.H10002 as tb2_H10002"
        strSelect_Sql &= ",tb2.H10003 as tb2_H10003"
        strSelect_Sql &= ",tb2.H10004 as tb2_H10004"
        strSelect_Sql &= ",tb2.H10101 as tb2_H10101"
        strSelect_Sql &= ",tb2.H10102 as tb2_H10102"
        strSelect_Sql &= ",tb2.H10103 as tb2_H10103"
        strSelect_Sql &= ",tb2.H10104 as tb2_H10104"
        strSelect_Sql &= ",tb2.H10801 as tb2_H10801"
        strSelect_Sql &= ",tb2.H10802 as tb2_H10802"
        strSelect_Sql &= ",tb2.H10803 as tb2_H10803"
        strSelect_Sql &= ",tb2.H10804 as tb2_H10804"
        strSelect_Sql &= ",tb2.H10901 as tb2_H10901"
        strSelect_Sql &= ",tb2.H10902 as tb2_H10902"
        strSelect_Sql &= ",tb2.H10903 as tb2_H10903"
        strSelect_Sql &= ",tb2.H10904 as tb2_H10904"
        strSelect_Sql &= ",tb2.H11001 as tb2_H11001"
        strSelect_Sql &= ",tb2.H11002 as tb2_H11002"
        strSelect_Sql &= ",tb2.H11003 as tb2_H11003"
        strSelect_Sql &= ",tb2.H11004 as tb2_H11004"

        strSelect_Sql &= ", hm1.TNM as hm1_TNM"
        strSelect_Sql &= ", hm1.HNM as hm1_HNM"
        strSelect_Sql &= ", tm1.TNM as tm1_TNM"
        ' Shows the older insurer code when it is positive, else the current one, padded to three
        ' digits. For example, 7 becomes "007".
        strSelect_Sql &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        '帳票側に引き渡す印刷Ｆは審査支払区分による
        strSelect_Sql &= ", jm1.印刷Ｆ as jm1_印刷F"

        strSelect_Sql &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSelect_Sql &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        strSelect_Sql &= ", gm1.GENGO as gm1_GENGO"
        strSelect_Sql &= ", gm1.SDATE as gm1_SDATE"
        strSelect_Sql &= ", gm2.GENGO as gm2_GENGO"
        strSelect_Sql &= ", gm2.SDATE as gm2_SDATE"
        strSelect_Sql &= ", gm3.GENGO as gm3_GENGO"
        strSelect_Sql &= ", gm3.SDATE as gm3_SDATE"

        '調査年月の計算
        igakuAge = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date is emitted as a string literal using Visual Basic's default Date-to-string
        ' conversion, not the yyyyMMdd form used in the GENGO joins below.
        strSelect_Sql &= ",'" & igakuAge & "' as stuki"


        strSelect_Sql &= " from 様式21HF3 as tb1"
        ' An inner join, so a year, prefecture and insurer row with no matching 様式21HF32 row is
        ' left out of the report entirely.
        strSelect_Sql &= " inner join 様式21HF32 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        strSelect_Sql &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSelect_Sql &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The GROUP BY over every selected column acts as a DISTINCT, collapsing repeated status
        ' rows. Only rows with DIV 'K' are joined.
        strSelect_Sql &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Picks the era row whose SDATE to EDATE range contains the date, compared as yyyyMMdd
        ' strings. gm2 and gm3 do the same for 年月 and the survey month.
        strSelect_Sql &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSelect_Sql &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSelect_Sql &= " left join GENGO as gm3 on gm3.SDATE <= '" & igakuAge.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & igakuAge.ToString("yyyyMMdd") & "'"

        strSelect_Sql &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        strSelect_Sql &= " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' When gikbn1 is 0, only the session's insurer is reported. When it is 1, every insurer
        ' whose master SEL is 1 is reported. Any other value matches no rows.
        strSelect_Sql &= " and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))"
        ' Keeps only insurers whose Y021F flag is 1 for the year. If no selection row exists, the
        ' subquery yields NULL and the row is dropped.
        strSelect_Sql &= "  and   (select Y021F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"


        strSelect_Sql &= " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"

        strSelect_Sql &= ";"

        Sql_Select_Set = strSelect_Sql
    End Function

    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        Dim stb As String = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and line breaks, so an exception message cannot
        ' break out of the alert string. The \n puts the method name and the message on separate
        ' lines.
        stb &= "alert('" & System.Web.HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & System.Web.HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        stb &= "</script>"
        Response.Write(stb)

    End Sub
End Class
