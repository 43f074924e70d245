' Builds a PDF from a local report and writes it straight into the HTTP response. Page_Load copies
' the search conditions from the session's Param_Struct into page fields, then asks Sql_Select_Set
' for a SELECT that joins 繰入金額S with insurer, prefecture, status and GENGO tables. The query runs
' through OdbcDbIf, its first table is bound as DataSet1 to 産繰入金額印.rdlc, and the rendered bytes
' replace the page output. Sql_Select_Set reads those fields, so the copy from the session must
' happen before it is called.
Imports Microsoft.Reporting.WebForms
Imports System.IO

Public Class 産繰入金額印
    Inherits System.Web.UI.Page


    '検索条件
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String

    ''' <summary>
    ''' gikbn1 chooses the insurers in the WHERE clause: 0 means only gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 means
    ''' every insurer whose SEL flag is 1.
    ''' </summary>
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String


    Dim gchkkey As String

    Dim gupdchk(8) As String


    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced in Page_Load by the session's structure, which is the only source of the search
    ''' fields.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim path As String
        Dim myRptDS As ReportDataSource   ' データセット 
        Dim SqlSelect As String

        ' Without a session structure, the user is redirected to the login page with mode=timeout;
        ' the redirect ends the response, so nothing below runs.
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


        ' The key is a 4-digit year, a 6-digit year-month, then zero-padded prefecture (2),
        ' insurer (3) and div (2). For example, prefecture 1, insurer 5 and div 3 end in
        ' "0100503".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' This is the physical root of the application; the .rdlc file is looked up directly under
        ' it.
        path = HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        '業務処理クラス
        Dim clsDataConnect As OdbcDbIf = New OdbcDbIf
        Dim DS As New System.Data.DataSet("DataSet1")
        myRptDS = New ReportDataSource

        SqlSelect = Sql_Select_Set()

        Try

            ' SELECT句 実行
            clsDataConnect.Connect("kokuho", "kokuho", "kokuho", -1)
            DS = clsDataConnect.ExecuteSql3(SqlSelect, -1)

            'レポートのクリア
            ReportViewer1.Reset()

            ReportViewer1.LocalReport.ReportPath = path & "産繰入金額印.rdlc"

            '印刷データ設定
            myRptDS.Name = "DataSet1" 'データ名
            ' The name DataSet1 must match the dataset name inside the .rdlc, or the report cannot
            ' find its rows; only the first table of the result is used.
            myRptDS.Value = DS.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(myRptDS)

            Dim bytes As Byte()
            ' Renders as PDF with default device info, producing the whole document as one byte
            ' array.
            bytes = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End raises ThreadAbortException. The empty catch for that type keeps it
            ' from being shown as an error, and Finally still disconnects.
            Response.End()

            DS.Dispose()
            myRptDS = Nothing

        Catch ext As Threading.ThreadAbortException

        Catch ex As Exception
            ' Any other failure is reported to the browser as an alert instead of the PDF.
            JMsgBox("Page_Load", ex.Message)
        Finally
            clsDataConnect.Disconnect()
        End Try

    End Sub

    '****************************************
    'Select文の設定
    '****************************************
    Private Function Sql_Select_Set() As String

        ' Every search value is concatenated into the SQL text as a literal, so the fields must be
        ' set before this is called.
        Dim SqlStr As String = ""
        SqlStr = "select "
        SqlStr = SqlStr & " tb1.S011 as tb1_S011"
        SqlStr = SqlStr & ",tb1.年度 as tb1_年度"
        SqlStr = SqlStr & ",tb1.都道府県番号 as tb1_都道府県番号"
        SqlStr = SqlStr & ",tb1.保険者番号 as tb1_保険者番号"
        SqlStr = SqlStr & ",tb1.省令8条 as tb1_省令8条"
        SqlStr = SqlStr & ",tb1.S012 as tb1_S012"
        SqlStr = SqlStr & ",tb1.S014 as tb1_S014"
        SqlStr = SqlStr & ",tb1.S015 as tb1_S015"
        SqlStr = SqlStr & ",tb1.S041 as tb1_S041"
        SqlStr = SqlStr & ",tb1.S021 as tb1_S021"
        SqlStr = SqlStr & ",tb1.S022 as tb1_S022"
        SqlStr = SqlStr & ",tb1.S024 as tb1_S024"
        SqlStr = SqlStr & ",tb1.S025 as tb1_S025"
        SqlStr = SqlStr & ",tb1.S031 as tb1_S031"
        SqlStr = SqlStr & ",tb1.S032 as tb1_S032"
        SqlStr = SqlStr & ",tb1.S034 as tb1_S034"
        SqlStr = SqlStr & ",tb1.S035 as tb1_S035"
        SqlStr = SqlStr & ",tb1.S051 as tb1_S051"
        SqlStr = SqlStr & ",tb1.S033 as tb1_S033"
        SqlStr = SqlStr & ",tb1.S036 as tb1_S036"
        SqlStr = SqlStr & ",tb1.S017 as tb1_S017"
        SqlStr = SqlStr & ",tb1.S018 as tb1_S018"
        SqlStr = SqlStr & ",tb1.S027 as tb1_S027"
        SqlStr = SqlStr & ",tb1.S028 as tb1_S028"

        SqlStr = SqlStr & ",tb1.S037 as tb1_S037"
        SqlStr = SqlStr & ",tb1.S038 as tb1_S038"
        SqlStr = SqlStr & ",tb1.S039 as tb1_S039"

        ' These are constant columns repeated on every row. They hold the era-style year of gﾈﾝﾄﾞ
        ' and of each of the five years before and after it, with spaces removed, for the report's
        ' headings.
        SqlStr = SqlStr & ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"
        SqlStr = SqlStr & ",'" & cm.GetWarekiR(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki1"
        SqlStr = SqlStr & ",'" & cm.GetWarekiR(DateAdd("yyyy", 2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki2"
        SqlStr = SqlStr & ",'" & cm.GetWarekiR(DateAdd("yyyy", 3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki3"
        SqlStr = SqlStr & ",'" & cm.GetWarekiR(DateAdd("yyyy", 4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki4"
        SqlStr = SqlStr & ",'" & cm.GetWarekiR(DateAdd("yyyy", 5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki5"
        SqlStr = SqlStr & ",'" & cm.GetWarekiR(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki01"
        SqlStr = SqlStr & ",'" & cm.GetWarekiR(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki02"
        SqlStr = SqlStr & ",'" & cm.GetWarekiR(DateAdd("yyyy", -3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki03"
        SqlStr = SqlStr & ",'" & cm.GetWarekiR(DateAdd("yyyy", -4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki04"
        SqlStr = SqlStr & ",'" & cm.GetWarekiR(DateAdd("yyyy", -5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki05"

        SqlStr = SqlStr & ", hm1.TNM as hm1_TNM"
        SqlStr = SqlStr & ", hm1.HNM as hm1_HNM"

        SqlStr = SqlStr & ", tm1.TNM as tm1_TNM"

        ' Prefers oldhcd when it is positive, formatted to three digits. For example, oldhcd 0 and
        ' hcd 7 give "007".
        SqlStr = SqlStr & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        SqlStr = SqlStr & ", jm1.印刷Ｆ as jm1_印刷F"
        SqlStr = SqlStr & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        SqlStr = SqlStr & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        SqlStr = SqlStr & ", gm1.GENGO as gm1_GENGO"
        SqlStr = SqlStr & ", gm1.SDATE as gm1_SDATE"
        SqlStr = SqlStr & ", gm2.GENGO as gm2_GENGO"
        SqlStr = SqlStr & ", gm2.SDATE as gm2_SDATE"
        SqlStr = SqlStr & ", gm3.GENGO as gm3_GENGO"
        SqlStr = SqlStr & ", gm3.SDATE as gm3_SDATE"
        ' And binds tighter than Or, so insurers 1–299, 0 and 999 go back three months from gﾈﾝｹﾞﾂ
        ' and all others go back two. For example, month 6 gives month 3 for insurer 150 and month
        ' 4 for insurer 300.
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date is turned into text by the default conversion, so its format follows the
        ' server's culture.
        SqlStr = SqlStr & ",'" & stuki & "' as stuki"






        SqlStr = SqlStr & " from 繰入金額S as tb1"
        SqlStr = SqlStr & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        SqlStr = SqlStr & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping on every selected column removes duplicate status rows, so each report row
        ' joins at most one row per distinct status. Only DIV 'S' rows match.
        SqlStr = SqlStr & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='S'"
        ' Picks the GENGO row whose SDATE–EDATE range covers the date, compared as yyyyMMdd text.
        ' With no match, the left join leaves the columns null.
        SqlStr = SqlStr & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        SqlStr = SqlStr & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        SqlStr = SqlStr & " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"
        ' A row needs the year and prefecture to match, the gikbn1 insurer rule to hold, and Y繰入金額
        ' = 1 in 産様式選択表 for that year and insurer. A gikbn1 value other than 0 or 1 matches no
        ' rows.
        SqlStr = SqlStr & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  " & " and " & "  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "  " & " and " & "  (( " & gikbn1 & " = 0  " & " and " & "  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") " & " or " & " ( " & gikbn1 & " = 1  " & " and " & "   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  " & " and " & "  HCD = tb1.保険者番号) " & " = 1))" & "   " & " and " & "   (select Y繰入金額 from 産様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' " & " and " & "  TCD = tb1.都道府県番号  " & " and " & "  HCD = tb1.保険者番号) " & " = 1"

        ' The report receives its rows in insurer-number order.
        SqlStr = SqlStr & " ORDER BY tb1.保険者番号 "
        SqlStr = SqlStr & ";"

        Return SqlStr
    End Function

    ''' <summary>
    ''' JavaScriptStringEncode escapes quotes and line breaks so both messages stay inside the alert
    ''' string; the literal \n separates them in the dialog.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim msg As String

        msg = "<script language=javascript>"
        msg &= "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        msg &= "<" & "/script>"

        Response.Write(msg)

    End Sub
End Class
