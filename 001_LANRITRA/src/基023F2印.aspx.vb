' Renders report 基023F2印.rdlc as a PDF on every load of the page. Page_Load copies the session
' parameter block into fields, runs the one SELECT that Sql_Select_Set builds from those fields,
' binds its first table as "DataSet1" and writes the PDF bytes straight to the response.
' Response.End ends the request with ThreadAbortException, which is caught and ignored, while
' other exceptions produce a script alert written into the response. Without Session("Param") the
' user is sent to the login page with a timeout flag.
Imports Microsoft.Reporting.WebForms

Imports System.Data.Odbc
Partial Public Class 基023F2印
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are filled from the session's Param_Struct in Page_Load and feed the query text
    ''' built in Sql_Select_Set.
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

    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim Wrpdir As String
        Dim htp As Byte()

        'パラメータ受渡し
        If Session("Param") Is Nothing Then
            ' Redirect ends the request here, so the field copies below never run with an empty
            ' parameter block.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct) 'パラメータ受渡し
        End If

        guserid = pm.guserid 'ログインユーザID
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

        ' Example: year 2023, month 2023-06, prefecture 1, insurer 5, division 3 give "2023" +
        ' "202306" + "01" + "005" + "03" = "20232023060100503".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' The report file must sit in the application's physical root folder, which this MapPath
        ' call resolves.
        Wrpdir = HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/") 'ルートフォルダ

        Dim dbICHK As New OdbcDbIf
        Dim dst As New System.Data.DataSet("DataSet1")
        Dim ds As New ReportDataSource
        Dim strSQL As String

        strSQL = Sql_Select_Set()

        Try

            'DB接続
            dbICHK.Connect("kokuho", "kokuho", "DB_PASSWORD_PLACEHOLDER", -1)

            dst = dbICHK.ExecuteSql3(strSQL, -1)

            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = Wrpdir & "基023F2印.rdlc"

            ds.Name = "DataSet1"
            ds.Value = dst.Tables(0)
            Me.ReportViewer1.LocalReport.DataSources.Add(ds)

            ' Render with "PDF" and null device info returns the whole document as one byte array.
            htp = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(htp)
            ' Response.End raises ThreadAbortException, which the empty handler swallows; Finally
            ' still disconnects and disposes the DataSet.
            Response.End()

            ds = Nothing

        Catch ex As Threading.ThreadAbortException

        Catch ex As Exception
            JMsgBox("Page_Load", ex.Message)

        Finally
            'DB切り離し
            dbICHK.Disconnect()
            dst.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Selects 様式23HF02 rows with every column prefixed by its table alias, plus insurer and
    ''' prefecture names, check status and three era rows for the report.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim strSQL As String = ""

        strSQL = "select "
        strSQL += " tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        strSQL += ",tb1.H056I as tb1_H056I"
        strSQL += ",tb1.H057I as tb1_H057I"
        strSQL += ",tb1.H058I as tb1_H058I"
        strSQL += ",tb1.H059I as tb1_H059I"
        strSQL += ",tb1.H060I as tb1_H060I"
        strSQL += ",tb1.H001 as tb1_H001"
        strSQL += ",tb1.H05601 as tb1_H05601"
        strSQL += ",tb1.H05602 as tb1_H05602"
        strSQL += ",tb1.H05603 as tb1_H05603"
        strSQL += ",tb1.H05604 as tb1_H05604"
        strSQL += ",tb1.H05701 as tb1_H05701"
        strSQL += ",tb1.H05702 as tb1_H05702"
        strSQL += ",tb1.H05703 as tb1_H05703"
        strSQL += ",tb1.H05704 as tb1_H05704"
        strSQL += ",tb1.H05801 as tb1_H05801"
        strSQL += ",tb1.H05802 as tb1_H05802"
        strSQL += ",tb1.H05803 as tb1_H05803"
        strSQL += ",tb1.H05804 as tb1_H05804"
        strSQL += ",tb1.H05901 as tb1_H05901"
        strSQL += ",tb1.H05902 as tb1_H05902"
        strSQL += ",tb1.H05903 as tb1_H05903"
        strSQL += ",tb1.H05904 as tb1_H05904"
        strSQL += ",tb1.H06001 as tb1_H06001"
        strSQL += ",tb1.H06002 as tb1_H06002"
        strSQL += ",tb1.H06003 as tb1_H06003"
        strSQL += ",tb1.H06004 as tb1_H06004"
        strSQL += ",tb1.H01001 as tb1_H01001"
        strSQL += ",tb1.H01002 as tb1_H01002"
        strSQL += ",tb1.H01003 as tb1_H01003"
        strSQL += ",tb1.H01004 as tb1_H01004"

        strSQL += ", hm1.TNM as hm1_TNM"
        strSQL += ", hm1.HNM as hm1_HNM"
        strSQL += ", tm1.TNM as tm1_TNM"
        ' The printed insurer code prefers oldhcd when positive, else hcd, padded to three digits:
        ' oldhcd 0 and hcd 7 give "007".
        strSQL += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL += ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        strSQL += ", gm1.GENGO as gm1_GENGO"
        strSQL += ", gm1.SDATE as gm1_SDATE"
        strSQL += ", gm2.GENGO as gm2_GENGO"
        strSQL += ", gm2.SDATE as gm2_SDATE"
        strSQL += ", gm3.GENGO as gm3_GENGO"
        strSQL += ", gm3.SDATE as gm3_SDATE"

        ' And binds tighter than Or, so insurers 0 to 299 or 999 go back three months and others
        ' two: from 2023-06-01, insurer 150 gives 2023-03-01 and insurer 300 gives 2023-04-01.
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        strSQL += ",'" & stuki & "' as stuki"

        strSQL += " from 様式23HF02 as tb1"

        strSQL += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping on every selected column collapses duplicate status rows; only rows with DIV
        ' 'K' are joined.
        strSQL += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        '現在年度元号
        strSQL += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"

        ' gm2 and gm3 find the era covering the target month and stuki by comparing yyyyMMdd
        ' strings with SDATE and EDATE, so those columns must sort in that form.
        strSQL += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL += " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"


        ' gikbn1 = 0 selects the single insurer, 1 selects every insurer of the prefecture whose
        ' master SEL is 1, and any other value matches no row; Y023F must also be 1 for the year.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
               & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
               & "  and  (( " & gikbn1.ToString & " = 0 " _
               & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1 " _
               & " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))" _
               & "  and   (select Y023F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'" _
               & " and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"


        ' Sorting by year, prefecture and insurer fixes the order in which the report prints the
        ' rows.
        strSQL += " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        strSQL += ";"

        Return strSQL

    End Function

    ''' <summary>
    ''' Both texts are encoded for a JavaScript string literal and the script is written straight
    ''' into the response stream.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim msg As String = "<script language=javascript>"
        msg &= "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        msg &= "</script>"

        Response.Write(msg)

    End Sub

End Class
