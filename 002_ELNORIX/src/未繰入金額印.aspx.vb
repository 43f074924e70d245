' Builds a PDF report for the selection stored in the session and sends it to the browser.
' Page_Load copies the session parameter structure into page fields. Sql_Select_Set turns those
' fields into one SELECT statement, and its result table feeds the local report 未繰入金額印.rdlc, which
' is rendered to PDF bytes and written to the response. Errors other than the thread abort raised
' by Response.End are shown as a browser alert through JMsgBox, and once the Try is entered,
' Finally disconnects the ODBC connection.
Imports System
Imports ELNORIX.ClsCommon
Imports ELNORIX.OdbcDbIf
Imports System.Data.Odbc
Imports System.Threading

Public Class 未繰入金額印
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

    ' 共通クラス
    Private cm As New ClsCommon

    Private pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Response.Redirect with only a URL ends the response by aborting the thread, so nothing
        ' below runs when the session has no Param value.
        If Session("Param") Is Nothing Then

            Response.Redirect("../KLKYO/login.aspx?mode=timeout")

        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)

        End If

        '   表示値設定   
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

        ' Concatenates fixed-width pieces, e.g. gﾈﾝﾄﾞ 2020-04-01, gﾈﾝｹﾞﾂ 2021-03-01, prefecture
        ' 13, insurer 5 and div 1 give "2020" & "202103" & "13" & "005" & "01" =
        ' "20202021031300501".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical path of the application root, used to locate the report definition file.
        Dim PrevPage As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim db1 As New OdbcDbIf
        Dim ds1 As New System.Data.DataSet("DataSet1")
        Dim obj As New Microsoft.Reporting.WebForms.ReportDataSource
        Dim sql As String

        sql = Sql_Select_Set()

        Try

            db1.Connect("kokuho", "kokuho", "password_placeholder", -1)
            ds1 = db1.ExecuteSql3(sql, -1)

            '   リポート設定
            Me.ReportViewer1.Reset()
            ' Reset clears any earlier report definition and data sources, so the Add below leaves
            ' exactly one source.
            Me.ReportViewer1.LocalReport.ReportPath = PrevPage & "未繰入金額印.rdlc"
            ' ReportViewer binds data by name, so this must equal the dataset name defined inside
            ' the .rdlc file.
            obj.Name = "DataSet1"
            obj.Value = ds1.Tables(0)
            Me.ReportViewer1.LocalReport.DataSources.Add(obj)

            Dim encoding As String = Nothing
            Dim extension As String = Nothing

            'To export it in PDF format, for preview
            Dim bytes As Byte() = Me.ReportViewer1.LocalReport.Render("PDF", Nothing, encoding, extension, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End raises ThreadAbortException, which the first Catch absorbs, so the
            ' cleanup lines below are not reached on this path; Finally disconnects.
            Response.End()

            ds1.Dispose()
            obj = Nothing

        Catch ex1 As Threading.ThreadAbortException
            ' 何もしない

        Catch ex As Exception
            ' Exit Sub still runs Finally, so the connection is closed after the alert is written.
            JMsgBox("Page_Load", ex.Message)
            Exit Sub

        Finally
            db1.Disconnect()

        End Try

    End Sub

    ''' <summary>
    ''' Returns the full query text, with every page field inlined as a literal. The tb1 columns
    ''' pass through with a tb1_ prefix, and the computed label and date columns repeat the same
    ''' value on every row.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim sql As String = ""

        sql = "select "
        sql = sql & " tb1.M011 as tb1_M011"
        sql = sql & ",tb1.年度 as tb1_年度"
        sql = sql & ",tb1.都道府県番号 as tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 as tb1_保険者番号"
        sql = sql & ",tb1.省令8条 as tb1_省令8条"
        sql = sql & ",tb1.M012 as tb1_M012"
        sql = sql & ",tb1.M013 as tb1_M013"
        sql = sql & ",tb1.M014 as tb1_M014"
        sql = sql & ",tb1.M015 as tb1_M015"
        sql = sql & ",tb1.M021 as tb1_M021"
        sql = sql & ",tb1.M022 as tb1_M022"
        sql = sql & ",tb1.M023 as tb1_M023"
        sql = sql & ",tb1.M024 as tb1_M024"
        sql = sql & ",tb1.M031 as tb1_M031"
        sql = sql & ",tb1.M032 as tb1_M032"
        sql = sql & ",tb1.M033 as tb1_M033"
        sql = sql & ",tb1.M034 as tb1_M034"
        sql = sql & ",tb1.M035 as tb1_M035"

        sql = sql & ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"
        sql = sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki1"
        sql = sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki2"
        sql = sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki3"
        sql = sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki4"
        sql = sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki5"


        sql = sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki01"
        sql = sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki02"
        sql = sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki03"
        sql = sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki04"
        sql = sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki05"

        sql = sql & ", hm1.TNM as hm1_TNM"
        sql = sql & ", hm1.HNM as hm1_HNM"
        sql = sql & ", tm1.TNM as tm1_TNM"
        ' Prefers oldhcd when it is positive, otherwise hcd, padded to three digits, e.g. oldhcd 0
        ' and hcd 7 give "007".
        sql = sql & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        sql = sql & ", jm1.印刷Ｆ as jm1_印刷F"
        sql = sql & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        sql = sql & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        sql = sql & ", gm1.GENGO as gm1_GENGO"
        sql = sql & ", gm1.SDATE as gm1_SDATE"
        sql = sql & ", gm2.GENGO as gm2_GENGO"
        sql = sql & ", gm2.SDATE as gm2_SDATE"
        sql = sql & ", gm3.GENGO as gm3_GENGO"
        sql = sql & ", gm3.SDATE as gm3_SDATE"
        ' VB evaluates And before Or, so insurers 1 to 299, 0 and 999 go back three months and all
        ' others two, e.g. gﾈﾝｹﾞﾂ 2021-03-01 gives 2020-12-01 for insurer 150 and 2021-01-01 for
        ' insurer 300.
        Dim stuki As DateTime = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        sql = sql & ",'" & stuki & "' as stuki"
        sql = sql & " from 繰入金額 as tb1"

        sql = sql & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        sql = sql & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping on every selected column collapses identical status rows, so the join does not
        ' duplicate tb1 rows for them; only DIV 'M' rows match.
        sql = sql & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='M'"

        ' Each GENGO join picks the row whose SDATE to EDATE range contains the yyyyMMdd text of
        ' gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ and stuki respectively; with no match, the gm columns are null.
        sql = sql & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        sql = sql & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        sql = sql & " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"

        ' gikbn1 is inlined as a constant. Value 0 keeps only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, value 1
        ' keeps every insurer in the prefecture whose SEL is 1, and any other value matches
        ' nothing. In every case, 未様式選択表.Y繰入金額 must be 1 for that year and insurer; a missing row
        ' yields null and excludes it.
        sql = sql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  " _
        & " and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "  " _
        & " and   (( " & gikbn1 & " = 0   " _
        & "and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")  " _
        & "or  ( " & gikbn1 & " = 1   " _
        & "and    (select SEL " _
        & "from 保険者マスタ where  TCD = tb1.都道府県番号   " _
        & "and   HCD = tb1.保険者番号)  = 1))    and    (select Y繰入金額 " _
        & "from 未様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  " _
        & "and   TCD = tb1.都道府県番号   " _
        & "and   HCD = tb1.保険者番号)  = 1"

        ' Report rows come out in insurer-number order.
        sql = sql & " ORDER BY tb1.保険者番号 "
        sql = sql & ";"

        Return sql

    End Function

    ''' <summary>
    ''' Both texts go through JavaScriptStringEncode, so quotes or line breaks in an exception
    ''' message cannot end the alert string early; the \n shows them on two lines.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim sMsg As String

        sMsg = "<script language=javascript>"
        sMsg = sMsg & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        sMsg = sMsg & "</script>"

        Response.Write(sMsg)

    End Sub

End Class
