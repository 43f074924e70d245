' Produces a PDF from a local RDLC report for the year, prefecture and insurer held in the session
' parameters. Page_Load first copies the session Param_Struct into page fields. Sql_Select_Set
' then turns those fields into one SELECT over 様式2S with its master joins and precomputed era
' labels. The query runs over ODBC, its first table feeds 産02印.rdlc, and the rendered bytes are
' streamed as the response before the connection is closed in Finally. Failures inside the Try,
' other than the abort that ends the response, come back to the browser as an alert through
' JMsgBox.
Option Strict Off
Option Explicit On

#Region "Imports"
Imports Microsoft.Reporting.WebForms
Imports System.Web
Imports System.Data.Odbc

#End Region

Public Class 産02印
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Filled from the session parameters on every load and read by Sql_Select_Set, so they must be
    ''' assigned before the query is built.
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

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim dbc As OdbcDbIf '*** Upd 2019/09/03 SNO.37 ODBC Update ***
        Dim dstRecord As DataSet
        Dim rds As ReportDataSource
        Dim path As String
        Dim strSql As String

        ' Without session parameters the user is sent to the login page, and Redirect ends the
        ' request, so nothing below runs with pm still Nothing.
        If Session.Item("Param") Is Nothing Then '*** Add 2020/10/16 SNO.001 ログインのチェック Mod ***
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session.Item("Param"), ClsCommon.Param_Struct)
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

        ' Fixed-width key made of the four-digit year of ﾈﾝﾄﾞ and the yyyyMM of ﾈﾝｹﾞﾂ, then the
        ' two numbers padded to 2 and 3 digits and gdiv padded to 2. For example, 13, 5 and 1 give
        ' "13", "005" and "01", for 17 characters in all when each value fits its width.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical folder of the application root, where the .rdlc file is looked up.
        path = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        '---<<MOD 2017/11/06 Q7-1>>---START---------------------------------------------------------------------------------------------
        dbc = New OdbcDbIf      '*** Add 2019/09/03 SNO.37 ODBC Update ***
        dstRecord = New DataSet("DataSet1")
        rds = New ReportDataSource
        ' ODBC SQL文作成
        strSql = Sql_Select_Set()

        Try
            dbc.Connect("kokuho", "kokuho", "YOUR_PASSWORD", -1)

            ' Replaces the DataSet created above with the query result.
            dstRecord = dbc.ExecuteSql3(strSql, -1)     '*** Upd 2019/09/03 SNO.37 ODBC Update ***


            'レポート初期化 
            ReportViewer1.Reset()

            'レポートファイルの指定 
            ReportViewer1.LocalReport.ReportPath = path & "産02印.rdlc"

            'ReportDataSourceのプロパティ指定 
            rds.Name = "DataSet1"
            ' The name DataSet1 must match the dataset name declared inside the RDLC for the
            ' report fields to bind. Only the first table of the result is used.
            rds.Value = dstRecord.Tables(0)

            'データセットの登録 
            ReportViewer1.LocalReport.DataSources.Add(rds)


            'レポート出力
            '---<<MOD 2017/11/10 002 納品（2）>>---START------------------------------------------------------------------------
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End stops the request with a ThreadAbortException, which the first Catch
            ' swallows so that no alert script is appended after the PDF bytes.
            Response.End()
            '---<<MOD 2017/11/10 002 納品（2）>>---END--------------------------------------------------------------------------

            dstRecord.Dispose()
            rds = Nothing
        Catch taex As System.Threading.ThreadAbortException
            '処理なし
        Catch ex As Exception
            ' Any other failure, such as a connect or query error, reaches the user as an alert
            ' holding the method name and the exception message.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs on success, on the abort from Response.End and on errors, so the connection is
            ' released in each case.
            dbc.Disconnect()    'ADD 2018/01/26 DB切断
        End Try
        '---<<MOD 2017/11/06 Q7-1>>---END-----------------------------------------------------------------------------------------------
    End Sub


    ''' <summary>
    ''' Builds the whole query as literal text from the page fields. Columns carry their source
    ''' alias as a prefix, so TNM from hm1 and tm1 stay apart.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim strSQL As String = ""

        strSQL = "select "
        strSQL = strSQL & " tb1.都道府県番号 as tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 as tb1_保険者番号"
        strSQL = strSQL & ",tb1.S011 as tb1_S011"
        strSQL = strSQL & ",tb1.S012 as tb1_S012"
        strSQL = strSQL & ",tb1.S017 as tb1_S017"
        strSQL = strSQL & ",tb1.S018 as tb1_S018"
        strSQL = strSQL & ",tb1.S019 as tb1_S019"
        strSQL = strSQL & ",tb1.S020 as tb1_S020"
        strSQL = strSQL & ",tb1.S021 as tb1_S021"
        strSQL = strSQL & ",tb1.S031 as tb1_S031"
        strSQL = strSQL & ",tb1.S032 as tb1_S032"
        strSQL = strSQL & ",tb1.省令8条 as tb1_省令8条"
        strSQL = strSQL & ",tb1.年度 as tb1_年度"

        ' Era label for ﾈﾝﾄﾞ, computed in .NET by GetWarekiR with spaces stripped and embedded as
        ' a constant column that is identical on every row.
        strSQL = strSQL & ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"
        ' Formats S013 as era name, era year, month and day, with each number right-aligned to two
        ' characters. The era year is the S013 year minus the first four characters of SDATE plus
        ' one, so a date two years after its era's start year shows " 3年". The value is null when
        ' S013 is null or when no GENGO range covers it.
        strSQL = strSQL & ",(SELECT gengo || Right('  ' || to_char((to_number(to_char(tb1.S013,'YYYY'),'9999') - to_number(SUBSTR(SDATE,1,4),'9999') + 1),'FM99'),2) || '年' || Right('  ' || to_number(to_char(tb1.S013,'MM'),'FM99'),2) || '月' || Right('  ' || to_number(to_char(tb1.S013,'DD'),'FM99'),2) || '日' FROM GENGO Where SDATE <= to_char(tb1.S013,'YYYYMMDD') AND EDATE >= to_char(tb1.S013,'YYYYMMDD')) as tb1_S013"

        ' Labels for the five years after ﾈﾝﾄﾞ; Wareki01 to Wareki05 below go the same distance
        ' back.
        strSQL = strSQL & ",'" & cm.GetWarekiR(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki1"
        strSQL = strSQL & ",'" & cm.GetWarekiR(DateAdd("yyyy", 2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki2"
        strSQL = strSQL & ",'" & cm.GetWarekiR(DateAdd("yyyy", 3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki3"
        strSQL = strSQL & ",'" & cm.GetWarekiR(DateAdd("yyyy", 4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki4"
        strSQL = strSQL & ",'" & cm.GetWarekiR(DateAdd("yyyy", 5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki5"

        strSQL = strSQL & ",'" & cm.GetWarekiR(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki01"
        strSQL = strSQL & ",'" & cm.GetWarekiR(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki02"
        strSQL = strSQL & ",'" & cm.GetWarekiR(DateAdd("yyyy", -3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki03"
        strSQL = strSQL & ",'" & cm.GetWarekiR(DateAdd("yyyy", -4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki04"
        strSQL = strSQL & ",'" & cm.GetWarekiR(DateAdd("yyyy", -5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki05"

        strSQL = strSQL & ", hm1.TNM as hm1_TNM"
        strSQL = strSQL & ", hm1.HNM as hm1_HNM"
        strSQL = strSQL & ", tm1.TNM as tm1_TNM"
        ' Prefers a positive oldhcd over hcd and pads the result to three digits. For example,
        ' oldhcd 0 with hcd 7 gives "007", while oldhcd 12 gives "012".
        strSQL = strSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        strSQL = strSQL & ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL = strSQL & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL = strSQL & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        ' Era rows for ﾈﾝﾄﾞ, ﾈﾝｹﾞﾂ and dtStuki, matched by the gm joins further down.
        strSQL = strSQL & ", gm1.GENGO as gm1_GENGO"
        strSQL = strSQL & ", gm1.SDATE as gm1_SDATE"
        strSQL = strSQL & ", gm2.GENGO as gm2_GENGO"
        strSQL = strSQL & ", gm2.SDATE as gm2_SDATE"
        strSQL = strSQL & ", gm3.GENGO as gm3_GENGO"
        strSQL = strSQL & ", gm3.SDATE as gm3_SDATE"

        ' And binds tighter than Or, so insurer numbers 1 to 299, 0 and 999 go back three months
        ' from ﾈﾝｹﾞﾂ and all others go back two. For example, 150 uses three months and 300 uses
        ' two.
        Dim dtStuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date becomes text through VB's default conversion, so its format follows the current
        ' culture.
        strSQL = strSQL & ",'" & dtStuki & "' as stuki"

        ' Left joins keep every 様式2S row, and missing master rows give nulls in their columns.
        strSQL = strSQL & " from 様式2S as tb1"
        strSQL = strSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL = strSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping on every selected column makes jm1 distinct rows. A tb1 row still appears once
        ' per distinct row that matches with DIV 'S'.
        strSQL = strSQL & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='S'"

        ' These joins have no tb1 condition, so each result row gets the same era row. The dates
        ' are compared as yyyyMMdd text.
        strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm3 on gm3.SDATE <= '" & dtStuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & dtStuki.ToString("yyyyMMdd") & "'"

        ' gikbn1 is written in as a literal. A value of 0 limits the result to the single insurer
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 takes each insurer whose 保険者マスタ SEL is 1, and any other value matches no
        ' row. In every case 産様式選択表 must hold Y02 = 1 for that year and insurer.
        strSQL = strSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" & "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "   and   (( " & gikbn1 & " = 0" & "   and   " & "tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & "  or " & " ( " & gikbn1 & " = 1 " & "  and  " & "  (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1))" & "  " & "  and" & "  " & "  (select Y02 from 産様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'" & " " & " and   TCD = tb1.都道府県番号" & " " & "  and   HCD = tb1.保険者番号)  = 1"

        strSQL = strSQL & " ORDER BY tb1.保険者番号 "
        strSQL = strSQL & ";"

        Sql_Select_Set = strSQL

    End Function

    ''' <summary>
    ''' Writes an inline script that shows both strings as two alert lines. JavaScriptStringEncode
    ''' keeps quotes or line breaks in an exception message from ending the string literal.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim prtString As String
        prtString = "<script language=javascript>"
        prtString &= "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        prtString &= "</script>"

        Response.Write(prtString)

    End Sub


End Class
