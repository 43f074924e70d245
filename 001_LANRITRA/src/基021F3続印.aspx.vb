' Streams a PDF report built from two joined form tables for the year, prefecture and insurer held
' in the session parameter. Page_Load copies the session Param_Struct into page fields.
' Sql_Select_Set reads those fields to build one SELECT, so it must run after they are filled. The
' first table of the result feeds the local report 基021F3続印.rdlc, whose PDF bytes are written
' straight to the response. Errors other than the thread abort raised by Response.End are shown to
' the user through JMsgBox.
Option Explicit On
Imports Microsoft.Reporting.WebForms
Imports System.Data
Imports System.Threading
Imports CHKIB.ClsCommon

Public Class 基021F3続印
    Inherits System.Web.UI.Page

    Private guserid As String                                               'ユーザーID
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                                         '都道府県番号
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                                           '保険者番号
    ''' <summary>
    ''' Month date used three ways: its year and month go into the lock key, it picks the era row
    ''' gm2, and it is the base from which the stuki date is counted back.
    ''' </summary>
    Private gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' Only the four-digit year of this date goes into the lock key, but the full date is used for
    ''' the era lookup gm1 and the year filter.
    ''' </summary>
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer

    Private gmenu As String
    Private gikbn1 As Integer                                               '1:都道府県   0:保険者
    Private gikbn2 As Integer                                               '1:都道府県   0:保険者  広域連合選択時:2
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String

    Private gchkkey As String                                               '排他キー
    ''' <summary>
    ''' Holds nine slots, indexes 0 through 8.
    ''' </summary>
    Private gupdchk(8) As String                                            '排他制御チェックキー
    Private cm As New ClsCommon                                             '共通クラス
    Private pm As New ClsCommon.Param_Struct                                '遷移項目格納

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim dirInfo As String
        Dim dbif As OdbcDbIf
        Dim dset As DataSet
        Dim rtds As ReportDataSource
        Dim pStrSql As String

        ' Without a session parameter the user is sent to the login page in timeout mode, and the
        ' response ends there.
        If Session("Param") Is Nothing Then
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

        ' The lock key joins the year of gﾈﾝﾄﾞ, the year and month of gﾈﾝｹﾞﾂ, the prefecture
        ' padded to two digits, the insurer to three, and gdiv to two. For example, prefecture 5,
        ' insurer 12 and gdiv 3 give the tail "0501203".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical path of the application root with a trailing slash; the report file is looked
        ' up directly under it.
        dirInfo = HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")
        dbif = New OdbcDbIf
        dset = New DataSet("DataSet1")
        rtds = New ReportDataSource
        ' The SQL is built before the Try, from the fields copied above.
        pStrSql = Sql_Select_Set()

        Try
            dbif.Connect("kokuho", "kokuho", "<password>", -1)
            ' Only the first table of the returned DataSet is bound to the report.
            dset = dbif.ExecuteSql3(pStrSql, -1)

            ' Reset drops any earlier report definition and data sources, so the single source
            ' added below is the only one the report sees.
            ReportViewer1.Reset()

            ReportViewer1.LocalReport.ReportPath = dirInfo & "基021F3続印.rdlc"

            ' This name must match the dataset name declared inside the rdlc, or the report cannot
            ' bind its fields.
            rtds.Name = "DataSet1"
            rtds.Value = dset.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rtds)
            ' Rendering as "PDF" returns the whole document as one byte array; every other render
            ' option is left as Nothing.
            Dim bytes() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End stops the request by throwing ThreadAbortException, which the empty
            ' Catch below swallows; the Finally block still runs.
            Response.End()

            dset.Dispose()
            rtds = Nothing

        Catch ex_th As ThreadAbortException
            '引っかけたいけど何もしない(Response.End対策)
        Catch ex As Exception
            ' Any other failure reaches the user as a browser alert written into the response.
            Call JMsgBox("Page_Load", ex.Message)
        Finally
            ' Disconnect runs whether the page succeeded, was ended by Response.End, or failed.
            dbif.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the report query. tb1 and tb2 are inner joined on year, prefecture and insurer, so a
    ''' row appears only when both tables have it; the master, status and era tables are left
    ''' joined, so a missing row there gives nulls instead of dropping the record.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Sql_Select_Set = ""

        ' Every column is aliased with its source alias as a prefix (tb1_, tb2_, hm1_ and so on);
        ' these aliases are the field names the report reads.
        Sql_Select_Set = "select "

        '様式21-H-F3N
        Sql_Select_Set += " tb1.年度 as tb1_年度"
        Sql_Select_Set += ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set += ",tb1.保険者番号 as tb1_保険者番号"
        Sql_Select_Set += ",tb1.省令8条 as tb1_省令8条"
        Sql_Select_Set += ",tb1.H07101 as tb1_H07101"
        Sql_Select_Set += ",tb1.H07102 as tb1_H07102"
        Sql_Select_Set += ",tb1.H07103 as tb1_H07103"
        Sql_Select_Set += ",tb1.H07104 as tb1_H07104"
        Sql_Select_Set += ",tb1.H07801 as tb1_H07801"
        Sql_Select_Set += ",tb1.H07802 as tb1_H07802"
        Sql_Select_Set += ",tb1.H07803 as tb1_H07803"
        Sql_Select_Set += ",tb1.H07804 as tb1_H07804"

        Sql_Select_Set += ",tb1.H07901 as tb1_H07901"
        Sql_Select_Set += ",tb1.H07902 as tb1_H07902"
        Sql_Select_Set += ",tb1.H07903 as tb1_H07903"
        Sql_Select_Set += ",tb1.H07904 as tb1_H07904"
        Sql_Select_Set += ",tb1.H08001 as tb1_H08001"
        Sql_Select_Set += ",tb1.H08002 as tb1_H08002"
        Sql_Select_Set += ",tb1.H08003 as tb1_H08003"
        Sql_Select_Set += ",tb1.H08004 as tb1_H08004"

        Sql_Select_Set += ",tb1.H08101 as tb1_H08101"
        Sql_Select_Set += ",tb1.H08102 as tb1_H08102"
        Sql_Select_Set += ",tb1.H08103 as tb1_H08103"
        Sql_Select_Set += ",tb1.H08104 as tb1_H08104"
        Sql_Select_Set += ",tb1.H08801 as tb1_H08801"
        Sql_Select_Set += ",tb1.H08802 as tb1_H08802"
        Sql_Select_Set += ",tb1.H08803 as tb1_H08803"
        Sql_Select_Set += ",tb1.H08804 as tb1_H08804"

        Sql_Select_Set += ",tb1.H08901 as tb1_H08901"
        Sql_Select_Set += ",tb1.H08902 as tb1_H08902"
        Sql_Select_Set += ",tb1.H08903 as tb1_H08903"
        Sql_Select_Set += ",tb1.H08904 as tb1_H08904"
        Sql_Select_Set += ",tb1.H09001 as tb1_H09001"
        Sql_Select_Set += ",tb1.H09002 as tb1_H09002"
        Sql_Select_Set += ",tb1.H09003 as tb1_H09003"
        Sql_Select_Set += ",tb1.H09004 as tb1_H09004"

        Sql_Select_Set += ",tb1.H01001 as tb1_H01001"
        Sql_Select_Set += ",tb1.H01002 as tb1_H01002"
        Sql_Select_Set += ",tb1.H01003 as tb1_H01003"
        Sql_Select_Set += ",tb1.H01004 as tb1_H01004"

        '様式21-H-F32N
        Sql_Select_Set += ",tb2.H09101 as tb2_H09101"
        Sql_Select_Set += ",tb2.H09102 as tb2_H09102"
        Sql_Select_Set += ",tb2.H09103 as tb2_H09103"
        Sql_Select_Set += ",tb2.H09104 as tb2_H09104"

        Sql_Select_Set += ",tb2.H09801 as tb2_H09801"
        Sql_Select_Set += ",tb2.H09802 as tb2_H09802"
        Sql_Select_Set += ",tb2.H09803 as tb2_H09803"
        Sql_Select_Set += ",tb2.H09804 as tb2_H09804"

        Sql_Select_Set += ",tb2.H09901 as tb2_H09901"
        Sql_Select_Set += ",tb2.H09902 as tb2_H09902"
        Sql_Select_Set += ",tb2.H09903 as tb2_H09903"
        Sql_Select_Set += ",tb2.H09904 as tb2_H09904"
        Sql_Select_Set += ",tb2.H10001 as tb2_H10001"
        Sql_Select_Set += ",tb2.H10002 as tb2_H10002"
        Sql_Select_Set += ",tb2.H10003 as tb2_H10003"
        Sql_Select_Set += ",tb2.H10004 as tb2_H10004"

        Sql_Select_Set += ",tb2.H10101 as tb2_H10101"
        Sql_Select_Set += ",tb2.H10102 as tb2_H10102"
        Sql_Select_Set += ",tb2.H10103 as tb2_H10103"
        Sql_Select_Set += ",tb2.H10104 as tb2_H10104"
        Sql_Select_Set += ",tb2.H10801 as tb2_H10801"
        Sql_Select_Set += ",tb2.H10802 as tb2_H10802"
        Sql_Select_Set += ",tb2.H10803 as tb2_H10803"
        Sql_Select_Set += ",tb2.H10804 as tb2_H10804"

        Sql_Select_Set += ",tb2.H10901 as tb2_H10901"
        Sql_Select_Set += ",tb2.H10902 as tb2_H10902"
        Sql_Select_Set += ",tb2.H10903 as tb2_H10903"
        Sql_Select_Set += ",tb2.H10904 as tb2_H10904"
        Sql_Select_Set += ",tb2.H11001 as tb2_H11001"
        Sql_Select_Set += ",tb2.H11002 as tb2_H11002"
        Sql_Select_Set += ",tb2.H11003 as tb2_H11003"
        Sql_Select_Set += ",tb2.H11004 as tb2_H11004"

        '保険者マスタ
        Sql_Select_Set += ", hm1.TNM as hm1_TNM"
        Sql_Select_Set += ", hm1.HNM as hm1_HNM"
        '都道府県マスタ
        Sql_Select_Set += ", tm1.TNM as tm1_TNM"

        ' Shows the old insurer code when it is positive, otherwise the current one, zero-padded
        ' to three digits. For example, oldhcd 0 with hcd 7 gives "007", and oldhcd 45 gives
        ' "045".
        Sql_Select_Set += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        '調状況Ｆ
        Sql_Select_Set += ", jm1.印刷Ｆ as jm1_印刷F"
        Sql_Select_Set += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        Sql_Select_Set += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"


        '元号マスタ
        Sql_Select_Set += ", gm1.GENGO as gm1_GENGO"
        Sql_Select_Set += ", gm1.SDATE as gm1_SDATE"
        Sql_Select_Set += ", gm2.GENGO as gm2_GENGO"
        Sql_Select_Set += ", gm2.SDATE as gm2_SDATE"
        Sql_Select_Set += ", gm3.GENGO as gm3_GENGO"
        Sql_Select_Set += ", gm3.SDATE as gm3_SDATE"

        Dim pStuki As Date
        ' And binds tighter than Or, so this tests (1 to 299) Or 0 Or 999. For example, insurer
        ' 150 or 999 counts back three months from gﾈﾝｹﾞﾂ, while insurer 300 counts back two.
        pStuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' stuki is a constant column; the date is turned into text by the default Date-to-String
        ' conversion.
        Sql_Select_Set += ",'" & pStuki & "' as stuki"

        'テーブル
        '様式21-H-F3N
        Sql_Select_Set += " from 様式21HF3N as tb1"
        '様式21-H-F32N
        Sql_Select_Set += " inner join 様式21HF32N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        '保険者マスタ
        Sql_Select_Set += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        '都道府県マスタ
        Sql_Select_Set += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        '調状況Ｆ
        Sql_Select_Set += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        '元号マスタ
        Sql_Select_Set += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql_Select_Set += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' The era lookup for the shifted stuki date can differ from gm2 when the shift crosses an
        ' era boundary.
        Sql_Select_Set += " left join GENGO as gm3 on gm3.SDATE <= '" & pStuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & pStuki.ToString("yyyyMMdd") & "'"

        'WHERE
        Sql_Select_Set += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " & " and  (( " & gikbn1.ToString() & " = 0 " & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") " & " or  ( " & gikbn1.ToString() & " = 1 " & " and  " & " (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号) " & " = 1)) " & " and  " & " (select Y021FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'" & " and  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号) " & " = 1"

        'ORDER BY 
        Sql_Select_Set += " ORDER BY " & " tb1.年度 ASC" & ",tb1.都道府県番号 ASC" & ",tb1.保険者番号 ASC"

        ' Rows come back ordered by year, prefecture and insurer, and the statement is closed with
        ' a semicolon.
        Sql_Select_Set += ";"

    End Function

    'JavaScriptのAlert関数を呼び出す
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim pStrJavaScript As String

        pStrJavaScript = "<script language=javascript>"

        ' Both messages are escaped with JavaScriptStringEncode so quotes or line breaks cannot
        ' end the literal; they are joined by \n inside a single alert.
        pStrJavaScript += "alert('" + HttpUtility.JavaScriptStringEncode(pMsg1) + "\n" + HttpUtility.JavaScriptStringEncode(pMsg2) + "');"

        pStrJavaScript += "</script>"
        ' The script is written into the page output, so it runs when the browser renders the
        ' response.
        Response.Write(pStrJavaScript)
    End Sub

End Class
