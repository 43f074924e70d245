' Builds a PDF print of one report form for the session user's selection and streams it back as
' the response instead of an HTML page. Page_Load copies the session's Param_Struct into page
' fields, and Sql_Select_Set reads those fields to build one SELECT, so the fields must be filled
' before the SQL is built. The query runs over ODBC, its first table is bound to the local RDLC
' report "基025F2印.rdlc", and the rendered bytes are written out. Errors other than the thread
' abort from ending the response are shown through JMsgBox as a browser alert.
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.HttpContext
Imports System.Data                     'DataSetを使用
Imports System.Data.Odbc                'OLE DB に接続するためにインポート
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Microsoft.Reporting.WebForms    'rdlc

Partial Public Class 基025F2印
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Per-request copies of the session parameters; they are set in Page_Load and then
    ''' concatenated into the SQL text by Sql_Select_Set.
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

    ''' <summary>
    ''' pm starts as a fresh struct but is replaced by the session object before any field is read.
    ''' </summary>
    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '認証チェック 
        If Session("Param") Is Nothing Then
            ' Response.Redirect with one argument ends the response, so the field copying below
            ' does not run when the session has expired.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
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

        '更新チェック用キー
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & _
                  gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        'Rdlcのパス取得
        Dim strPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

        Dim con As New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim rds As New ReportDataSource

        '共通部分SQL（SELECT文）
        Dim strSQL As String
        strSQL = Sql_Select_Set()

        Try
            con.Connect("kokuho", "kokuho", "kokuho", -1)
            ' The DataSet built above is replaced by the one the query returns; only its first
            ' table reaches the report.
            ds = con.ExecuteSql3(strSQL, -1)
            ' Reset clears any report definition and data sources left in the viewer before the
            ' path and the single data source are set.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = strPath & "基025F2印.rdlc"
            'データソース
            rds.Name = "DataSet1" 'dataset名を入れる必要あり
            rds.Value = ds.Tables(0)       'データテーブルを定める
            ReportViewer1.LocalReport.DataSources.Add(rds)

            Dim byteReturn() As Byte

            ' Render takes the format, device info and five output parameters (MIME type,
            ' encoding, extension, stream ids, warnings); passing Nothing for the outputs discards
            ' them and keeps only the PDF bytes.
            byteReturn = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(byteReturn)
            ' Response.End raises ThreadAbortException, which the empty handler below absorbs so
            ' the normal end of output is not shown as an error.
            Response.End()

            ds.Dispose()
            rds = Nothing

        Catch ex As Threading.ThreadAbortException

        Catch ex As Exception
            ' Any query or render failure reaches the browser as an alert script written into the
            ' page output, with the method name on the first line and the exception text on the
            ' second.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs on success, on error and on the thread abort from Response.End.
            con.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the complete SQL text with every filter value placed directly in the string, so it
    ''' reads the page fields Page_Load has already set.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Sql_Select_Set = ""

        ' Each column gets a "tb1_" style alias; the report's field names bind to these aliases,
        ' so renaming one breaks the matching report field.
        Sql_Select_Set = ("select ")
        Sql_Select_Set += (" tb1.年度 as tb1_年度")
        Sql_Select_Set += (",tb1.A411 as tb1_A411")
        Sql_Select_Set += (",tb1.A412 as tb1_A412")
        Sql_Select_Set += (",tb1.A413 as tb1_A413")
        Sql_Select_Set += (",tb1.A014 as tb1_A014")
        Sql_Select_Set += (",tb1.A015 as tb1_A015")
        Sql_Select_Set += (",tb1.A016 as tb1_A016")
        Sql_Select_Set += (",tb1.A024 as tb1_A024")
        Sql_Select_Set += (",tb1.A025 as tb1_A025")
        Sql_Select_Set += (",tb1.A026 as tb1_A026")
        Sql_Select_Set += (",tb1.都道府県番号 as tb1_都道府県番号")
        Sql_Select_Set += (",tb1.保険者番号 as tb1_保険者番号")
        Sql_Select_Set += (",tb1.省令8条 as tb1_省令8条")
        Sql_Select_Set += (",tb1.A431 as tb1_A431")
        Sql_Select_Set += (",tb1.A432 as tb1_A432")
        Sql_Select_Set += (",tb1.A433 as tb1_A433")
        Sql_Select_Set += (",tb1.A054 as tb1_A054")
        Sql_Select_Set += (",tb1.A056 as tb1_A056")
        Sql_Select_Set += (",tb1.A421 as tb1_A421")
        Sql_Select_Set += (",tb1.A422 as tb1_A422")
        Sql_Select_Set += (",tb1.A423 as tb1_A423")
        Sql_Select_Set += (",tb1.A034 as tb1_A034")
        Sql_Select_Set += (",tb1.A044 as tb1_A044")
        Sql_Select_Set += (",tb1.A045 as tb1_A045")
        Sql_Select_Set += (",tb1.A035 as tb1_A035")
        Sql_Select_Set += (",tb1.A036 as tb1_A036")
        Sql_Select_Set += (",tb1.A046 as tb1_A046")
        Sql_Select_Set += (",tb1.A471 as tb1_A471")
        Sql_Select_Set += (",tb1.A472 as tb1_A472")
        Sql_Select_Set += (",tb1.A473 as tb1_A473")
        Sql_Select_Set += (",tb1.A064 as tb1_A064")
        Sql_Select_Set += (",tb1.A065 as tb1_A065")
        Sql_Select_Set += (",tb1.A066 as tb1_A066")
        Sql_Select_Set += (",tb1.A074 as tb1_A074")
        Sql_Select_Set += (",tb1.A075 as tb1_A075")
        Sql_Select_Set += (",tb1.A076 as tb1_A076")
        Sql_Select_Set += (",tb1.A491 as tb1_A491")
        Sql_Select_Set += (",tb1.A492 as tb1_A492")
        Sql_Select_Set += (",tb1.A493 as tb1_A493")
        Sql_Select_Set += (",tb1.A104 as tb1_A104")
        Sql_Select_Set += (",tb1.A106 as tb1_A106")
        Sql_Select_Set += (",tb1.A481 as tb1_A481")
        Sql_Select_Set += (",tb1.A482 as tb1_A482")
        Sql_Select_Set += (",tb1.A483 as tb1_A483")
        Sql_Select_Set += (",tb1.A084 as tb1_A084")
        Sql_Select_Set += (",tb1.A094 as tb1_A094")
        Sql_Select_Set += (",tb1.A095 as tb1_A095")
        Sql_Select_Set += (",tb1.A085 as tb1_A085")
        Sql_Select_Set += (",tb1.A086 as tb1_A086")
        Sql_Select_Set += (",tb1.A096 as tb1_A096")
        Sql_Select_Set += (",tb1.A441 as tb1_A441")
        Sql_Select_Set += (",tb1.A442 as tb1_A442")
        Sql_Select_Set += (",tb1.A443 as tb1_A443")
        Sql_Select_Set += (",tb1.A114 as tb1_A114")
        Sql_Select_Set += (",tb1.A115 as tb1_A115")
        Sql_Select_Set += (",tb1.A116 as tb1_A116")
        Sql_Select_Set += (",tb1.A124 as tb1_A124")
        Sql_Select_Set += (",tb1.A125 as tb1_A125")
        Sql_Select_Set += (",tb1.A126 as tb1_A126")
        Sql_Select_Set += (",tb1.A461 as tb1_A461")
        Sql_Select_Set += (",tb1.A462 as tb1_A462")
        Sql_Select_Set += (",tb1.A463 as tb1_A463")
        Sql_Select_Set += (",tb1.A154 as tb1_A154")
        Sql_Select_Set += (",tb1.A156 as tb1_A156")
        Sql_Select_Set += (",tb1.A451 as tb1_A451")
        Sql_Select_Set += (",tb1.A452 as tb1_A452")
        Sql_Select_Set += (",tb1.A453 as tb1_A453")
        Sql_Select_Set += (",tb1.A134 as tb1_A134")
        Sql_Select_Set += (",tb1.A144 as tb1_A144")
        Sql_Select_Set += (",tb1.A145 as tb1_A145")
        Sql_Select_Set += (",tb1.A135 as tb1_A135")
        Sql_Select_Set += (",tb1.A136 as tb1_A136")
        Sql_Select_Set += (",tb1.A146 as tb1_A146")
        Sql_Select_Set += (",tb1.A164 as tb1_A164")
        Sql_Select_Set += (",tb1.A165 as tb1_A165")
        Sql_Select_Set += (",tb1.A166 as tb1_A166")
        Sql_Select_Set += (",tb1.A174 as tb1_A174")
        Sql_Select_Set += (",tb1.A175 as tb1_A175")
        Sql_Select_Set += (",tb1.A176 as tb1_A176")
        Sql_Select_Set += (",tb1.A184 as tb1_A184")
        Sql_Select_Set += (",tb1.A185 as tb1_A185")
        Sql_Select_Set += (",tb1.A186 as tb1_A186")
        Sql_Select_Set += (",tb1.A194 as tb1_A194")
        Sql_Select_Set += (",tb1.A195 as tb1_A195")
        Sql_Select_Set += (",tb1.A196 as tb1_A196")
        Sql_Select_Set += (",tb1.A204 as tb1_A204")
        Sql_Select_Set += (",tb1.A214 as tb1_A214")
        Sql_Select_Set += (",tb1.A215 as tb1_A215")
        Sql_Select_Set += (",tb1.A205 as tb1_A205")
        Sql_Select_Set += (",tb1.A206 as tb1_A206")
        Sql_Select_Set += (",tb1.A216 as tb1_A216")
        Sql_Select_Set += (",tb1.A224 as tb1_A224")
        Sql_Select_Set += (",tb1.A234 as tb1_A234")
        Sql_Select_Set += (",tb1.A235 as tb1_A235")
        Sql_Select_Set += (",tb1.A225 as tb1_A225")
        Sql_Select_Set += (",tb1.A226 as tb1_A226")
        Sql_Select_Set += (",tb1.A236 as tb1_A236")
        Sql_Select_Set += (",tb1.A244 as tb1_A244")
        Sql_Select_Set += (",tb1.A254 as tb1_A254")
        Sql_Select_Set += (",tb1.A255 as tb1_A255")
        Sql_Select_Set += (",tb1.A245 as tb1_A245")
        Sql_Select_Set += (",tb1.A246 as tb1_A246")
        Sql_Select_Set += (",tb1.A256 as tb1_A256")
        Sql_Select_Set += (",tb1.A264 as tb1_A264")
        Sql_Select_Set += (",tb1.A274 as tb1_A274")
        Sql_Select_Set += (",tb1.A275 as tb1_A275")
        Sql_Select_Set += (",tb1.A265 as tb1_A265")
        Sql_Select_Set += (",tb1.A266 as tb1_A266")
        Sql_Select_Set += (",tb1.A276 as tb1_A276")
        Sql_Select_Set += (",tb1.A284 as tb1_A284")
        Sql_Select_Set += (",tb1.A285 as tb1_A285")
        Sql_Select_Set += (",tb1.A286 as tb1_A286")
        Sql_Select_Set += (",tb1.A294 as tb1_A294")
        Sql_Select_Set += (",tb1.A295 as tb1_A295")
        Sql_Select_Set += (",tb1.A296 as tb1_A296")
        Sql_Select_Set += (",tb1.A304 as tb1_A304")
        Sql_Select_Set += (",tb1.A305 as tb1_A305")
        Sql_Select_Set += (",tb1.A306 as tb1_A306")
        Sql_Select_Set += (",tb1.A314 as tb1_A314")
        Sql_Select_Set += (",tb1.A315 as tb1_A315")
        Sql_Select_Set += (",tb1.A316 as tb1_A316")
        Sql_Select_Set += (",tb1.A324 as tb1_A324")
        Sql_Select_Set += (",tb1.A325 as tb1_A325")
        Sql_Select_Set += (",tb1.A326 as tb1_A326")
        Sql_Select_Set += (",tb1.A334 as tb1_A334")
        Sql_Select_Set += (",tb1.A335 as tb1_A335")
        Sql_Select_Set += (",tb1.A336 as tb1_A336")
        Sql_Select_Set += (",tb1.A501 as tb1_A501")
        Sql_Select_Set += (",tb1.A502 as tb1_A502")
        Sql_Select_Set += (",tb1.A503 as tb1_A503")
        Sql_Select_Set += (",tb1.A344 as tb1_A344")
        Sql_Select_Set += (",tb1.A345 as tb1_A345")
        Sql_Select_Set += (",tb1.A346 as tb1_A346")
        Sql_Select_Set += (",tb1.A354 as tb1_A354")
        Sql_Select_Set += (",tb1.A355 as tb1_A355")
        Sql_Select_Set += (",tb1.A356 as tb1_A356")
        Sql_Select_Set += (",tb1.A521 as tb1_A521")
        Sql_Select_Set += (",tb1.A522 as tb1_A522")
        Sql_Select_Set += (",tb1.A523 as tb1_A523")
        Sql_Select_Set += (",tb1.A444 as tb1_A444")
        Sql_Select_Set += (",tb1.A446 as tb1_A446")
        Sql_Select_Set += (",tb1.A511 as tb1_A511")
        Sql_Select_Set += (",tb1.A512 as tb1_A512")
        Sql_Select_Set += (",tb1.A513 as tb1_A513")
        Sql_Select_Set += (",tb1.A404 as tb1_A404")
        Sql_Select_Set += (",tb1.A414 as tb1_A414")
        Sql_Select_Set += (",tb1.A415 as tb1_A415")
        Sql_Select_Set += (",tb1.A405 as tb1_A405")
        Sql_Select_Set += (",tb1.A406 as tb1_A406")
        Sql_Select_Set += (",tb1.A416 as tb1_A416")
        Sql_Select_Set += (",tb1.A374 as tb1_A374")
        Sql_Select_Set += (",tb1.A384 as tb1_A384")
        Sql_Select_Set += (",tb1.A385 as tb1_A385")
        Sql_Select_Set += (",tb1.A375 as tb1_A375")
        Sql_Select_Set += (",tb1.A376 as tb1_A376")
        Sql_Select_Set += (",tb1.A386 as tb1_A386")
        Sql_Select_Set += (",tb1.A424 as tb1_A424")
        Sql_Select_Set += (",tb1.A434 as tb1_A434")
        Sql_Select_Set += (",tb1.A435 as tb1_A435")
        Sql_Select_Set += (",tb1.A425 as tb1_A425")
        Sql_Select_Set += (",tb1.A426 as tb1_A426")
        Sql_Select_Set += (",tb1.A436 as tb1_A436")
        Sql_Select_Set += (",tb1.A364 as tb1_A364")
        Sql_Select_Set += (",tb1.A365 as tb1_A365")
        Sql_Select_Set += (",tb1.A366 as tb1_A366")
        Sql_Select_Set += (",tb1.A394 as tb1_A394")
        Sql_Select_Set += (",tb1.A395 as tb1_A395")
        Sql_Select_Set += (",tb1.A396 as tb1_A396")

        Sql_Select_Set += (", hm1.TNM as hm1_TNM")
        Sql_Select_Set += (", hm1.HNM as hm1_HNM")
        Sql_Select_Set += (", tm1.TNM as tm1_TNM")
        ' Shows the old insurer code when it is greater than zero, otherwise the current one, as
        ' three digits with no leading blank; e.g. oldhcd 0 and hcd 7 give "007". A null oldhcd
        ' fails the comparison and also falls to hcd.
        Sql_Select_Set += (", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd")

        Sql_Select_Set += (", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付")
        Sql_Select_Set += (", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間")

        ' Three separate GENGO joins resolve the era for three dates: the year (gm1), the
        ' processing month (gm2) and the computed month stuki (gm3).
        Sql_Select_Set += (", gm1.GENGO as gm1_GENGO")
        Sql_Select_Set += (", gm1.SDATE as gm1_SDATE")

        Sql_Select_Set += (", gm2.GENGO as gm2_GENGO")
        Sql_Select_Set += (", gm2.SDATE as gm2_SDATE")

        Sql_Select_Set += (", gm3.GENGO as gm3_GENGO")
        Sql_Select_Set += (", gm3.SDATE as gm3_SDATE")

        ' VB's And binds tighter than Or, so the test is (1..299) or 0 or 999. Those insurers go
        ' back three months, all others two; e.g. month 2020-05-01 with insurer 150 gives
        ' 2020-02-01, and with insurer 300 gives 2020-03-01.
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' stuki is put into the text through implicit Date-to-String conversion, so its form
        ' follows the server culture, unlike the yyyyMMdd literals in the GENGO joins.
        Sql_Select_Set += (",'" & stuki & "' as stuki")

        Sql_Select_Set += (" from 様式24HF2 as tb1")
        Sql_Select_Set += (" left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号")
        Sql_Select_Set += (" left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号")

        ' The grouped subquery collapses identical status rows. DIV='K' sits in the ON clause, so
        ' report rows with no matching status are kept with null check date and time, and several
        ' distinct matching rows would repeat a report row.
        Sql_Select_Set += (" left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'")

        '対象月の元号取得
        Sql_Select_Set += (" left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'")
        '処理年月の元号取得
        Sql_Select_Set += (" left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'")
        '捺印用の元号取得
        Sql_Select_Set += (" left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'")

        ' The year is also converted implicitly, so the literal uses the server's default date
        ' format rather than a fixed pattern.
        Sql_Select_Set += ("  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' ")
        Sql_Select_Set += (" and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " ")
        ' The mode flag is compared as a constant inside the SQL: 0 limits rows to the one insurer
        ' in the session, and 1 takes every insurer whose master row has SEL = 1. Any other value
        ' matches neither branch and returns no rows.
        Sql_Select_Set += (" and  ((" & " " & gikbn1.ToString & " = 0 " & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")")
        Sql_Select_Set += ("  or  (" & " " & gikbn1.ToString & " = 1 " & " and  " & " (select SEL from 保険者マスタ" & " where " & " TCD = tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号" & ") " & " = 1)) ")
        ' Only insurers whose selection row for this year has Y025F = 1 are included. A missing
        ' row yields null and drops the insurer, and the subquery must return at most one row per
        ' insurer.
        Sql_Select_Set += (" and   (select Y025F" & " from 基様式選択表" & " where " & " NENDO =  '" & gﾈﾝﾄﾞ & "'" & " and " & " TCD = tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号" & ") " & " = 1")

        ' Rows reach the report sorted by year, prefecture and insurer number.
        Sql_Select_Set += (" ORDER BY " & " tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC")

        Sql_Select_Set += (";")


    End Function

    ''' <summary>
    ''' Emits an inline script that alerts both texts. JavaScriptStringEncode escapes quotes and
    ''' backslashes so each text stays inside the single-quoted literal, and the "\n" written into
    ''' the script becomes the line break in the alert.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim sMsg As String = "<script language=javascript>"
        sMsg += ("alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');")
        sMsg += ("</script>")

        Response.Write(sMsg)
    End Sub

End Class
