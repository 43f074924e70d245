' Produces PDF printouts: each 基…_Print method builds a SELECT over one 様式 table (様式1H, 様式2H or
' 様式22H), joined to 保険者マスタ, 都道府県ﾏｽﾀ, 調状況Ｆ and GENGO and filtered by the public g-fields, then
' passes it to PrintExec. PrintExec renders the rows through an .rdlc LocalReport into a
' timestamped PDF under the configured folder. Pdf_Add joins a list of PDF files into one new file
' and deletes the sources. Results come back through the shared fields gPdfFile and gPdfFileUrl,
' which each producing call clears and fills only on success. Open must run first, because it
' loads PdfPath and PdfUrl and connects; Close disconnects afterwards.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.Reporting.WebForms
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Web.UI.HtmlControls
Imports System.IO

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Inserted as a bare number into every WHERE clause as tb1.都道府県番号 = value, so it selects
    ''' exactly one 都道府県番号.
    ''' </summary>
    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Used three ways: formatted as three digits in output file names, matched against tb1.保険者番号
    ''' when gikbn1 is 0, and used to choose whether wstuki is three or two months before gﾈﾝｹﾞﾂ.
    ''' </summary>
    Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Looked up directly in GENGO as gm2, and used as the base month from which wstuki is derived.
    ''' </summary>
    Public gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' Written into the 年度 filters by default Date-to-String conversion, so it follows the current
    ''' culture, while the gm1 GENGO lookup uses the fixed yyyyMMdd form.
    ''' </summary>
    Public gﾈﾝﾄﾞ As Date
    Public gdiv As Integer
    ''' <summary>
    ''' In the WHERE clause, 0 restricts the rows to the single 保険者番号 in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 takes
    ''' every row whose 保険者マスタ.SEL is 1; any other value makes both branches false, so nothing is
    ''' printed.
    ''' </summary>
    Public gikbn1 As Integer '①
    Public gikbn2 As Integer '②
    Public gikbn3 As Integer '③
    Public gskbn1 As String
    Public gskbn2 As String
    Public gskbn3 As String

    ''' <summary>
    ''' Filled with the physical path of the last PDF written; each PrintExec or Pdf_Add call blanks
    ''' it first, so a caller that collects several outputs must read it before the next call.
    ''' </summary>
    Public gPdfFile As String
    ''' <summary>
    ''' Same file as gPdfFile, but built on the PdfUrl prefix for browser access.
    ''' </summary>
    Public gPdfFileUrl As String
    ''' <summary>
    ''' Concatenated directly in front of the report name with no separator, so it must already end
    ''' with a path separator.
    ''' </summary>
    Public gCurrentDir As String
    ''' <summary>
    ''' Passed to the connect call in Open and must be set before Open runs.
    ''' </summary>
    Public gdsn As String

    Private gchkkey As String

    Dim cm As New ClsCommon2
    Dim db As New OdbcDbIf2

    Dim ConFlg As Boolean = False

    ''' <summary>
    ''' Read from appSettings in Open; it stays Nothing until then, so PrintExec and Pdf_Add depend
    ''' on Open having run first.
    ''' </summary>
    Dim PdfPath As String
    Dim PdfUrl As String

    '***********************
    '*OPEN
    '***********************
    Public Function Open() As Boolean
        ' Returns True only when both settings are read and the connect call returns without
        ' throwing; any failure is rethrown with an "Open " prefix and the original exception kept
        ' as the inner exception, so False is never actually returned.
        Open = False

        Try

            PdfPath = System.Configuration.ConfigurationManager.AppSettings("PdfPath")
            PdfUrl = System.Configuration.ConfigurationManager.AppSettings("PdfUrl")

            ' This is the only place the connection is opened; every query in PrintExec runs on
            ' this connection.
            db.Connect(gdsn, "kokuho", "YOUR_DB_PASSWORD", -1)

            ConFlg = True

            Open = True
        Catch ex As Exception
            Throw New Exception("Open " + ex.Message, ex)
        End Try
        Return Open
    End Function
    '***********************
    '*CLOSE
    '***********************
    Public Function Close() As Boolean
        ' Like Open, a failure is rethrown with a "Close " prefix rather than returned as False.
        Close = False

        Try

            db.Disconnect()

            ConFlg = False

            Close = True
        Catch ex As Exception
            Throw New Exception("Close " + ex.Message, ex)
        End Try
        Return Close
    End Function
    '***********************
    '*PDFファイル連結
    '***********************
    Public Function Pdf_Add(ByVal pPdf() As String) As Boolean
        ' Copies every page of each file in pPdf, in array order, into one new PDF, then deletes
        ' each source. An empty array creates no file and returns False with both output fields
        ' blank. On success gPdfFile and gPdfFileUrl point to the merged file.
        Pdf_Add = False
        Dim doc As Document = Nothing
        Dim writer As PdfCopy = Nothing

        ' The "Pdfg" prefix separates merged files from the "Pdf" files written by PrintExec; for
        ' example, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ 5 gives "Pdfg005" followed by a 17-digit timestamp that ends in
        ' milliseconds.
        Dim pFile As String = "Pdfg" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & Date.Now.ToString("yyyyMMddhhmmssfff") & ".pdf"

        Try
            For i As Integer = 0 To pPdf.Count - 1
                ' The document and writer are created only on the first pass, so every source is
                ' appended to the same output file, and an empty array never opens one.
                If i = 0 Then
                    ' Outputs are cleared before any file work, so an exception part-way through
                    ' leaves them blank instead of pointing at an earlier file.
                    gPdfFile = ""
                    gPdfFileUrl = ""
                    '      document containerの生成
                    doc = New Document()
                    ' The output stream is handed to PdfCopy and released when the writer is
                    ' closed in the Finally block.
                    writer = New PdfCopy(doc, New FileStream(PdfPath & "/" & pFile, FileMode.Create))
                    doc.Open()
                    ' Fixed literal metadata is written to every merged file.
                    doc.AddKeywords("Keywords")
                    doc.AddAuthor("Author")
                    doc.AddTitle("Title")
                    doc.AddCreator("Creator")
                    doc.AddSubject("Subject")
                    doc.AddProducer()
                End If
                ' Each source needs its own reader; page numbers in iTextSharp start at 1, which
                ' is why the copy loop runs from 1 to NumberOfPages.
                Dim pdfRd2 As PdfReader = New PdfReader(pPdf(i))
                '      連結処理
                ' ページ数
                Dim imax As Integer = pdfRd2.NumberOfPages
                ' ページのコピー
                For p As Integer = 1 To imax
                    '１ページ読み込み
                    Dim ip As PdfImportedPage = writer.GetImportedPage(pdfRd2, p)
                    '１ページ出力
                    writer.AddPage(ip)
                Next
                ' Form fields are copied only when the source has an AcroForm; in both branches
                ' the reader is closed before the source file is deleted.
                If IsNothing(pdfRd2.AcroForm) Then
                    pdfRd2.Close()
                    pdfRd2 = Nothing
                Else
                    writer.CopyAcroForm(pdfRd2)
                    pdfRd2.Close()
                    pdfRd2 = Nothing
                End If
                ' Each source is deleted as soon as its pages are copied, so if a later file
                ' fails, the earlier sources are already gone.
                IO.File.Delete(pPdf(i))
            Next
            ' writer is still Nothing only when pPdf was empty.
            If IsNothing(writer) = True Then
                gPdfFile = ""
                gPdfFileUrl = ""
                Return Pdf_Add
            End If
            gPdfFile = PdfPath & "/" & pFile
            gPdfFileUrl = PdfUrl & "/" & pFile

            Pdf_Add = True

        Catch ex As Exception
            Throw New Exception("Pdf_Add " + ex.Message, ex)
        Finally
            ' The Finally block closes the writer before the document and runs on failure too, so
            ' the output stream is released either way.
            If IsNothing(writer) = True Then
            Else
                writer.Close()
            End If
            If IsNothing(doc) = True Then
            Else
                doc.Close()
            End If

        End Try

    End Function

    '***********************
    '*印刷用EXECUTE
    '***********************
    Public Function PrintExec(ByVal pFormat As String, ByVal pSql As String) As Boolean
        ' Runs pSql, binds the first result table to the report named pFormat, and writes the
        ' rendered PDF. It returns False with blank outputs when the query yields no rows. Each
        ' 基…_Print method reaches the report this way.
        PrintExec = False

        Dim ds1 As New DataSet("DataSet1")
        Dim rd1 As New ReportDataSource

        gPdfFile = ""
        gPdfFileUrl = ""
        Try

            ' Only Tables(0) of the result is used; the report sees no other table.
            ds1 = db.ExecuteSql3(pSql, -1)

            ' An empty result writes no file, so callers must check the return value rather than
            ' gPdfFile alone.
            If ds1.Tables(0).Rows.Count = 0 Then
                ds1.Dispose()
                Return PrintExec
            End If

            '      データセットのリンク情報

            ' リポートの作成
            Dim report As New LocalReport
            ' For example, pFormat "基01印" loads gCurrentDir & "基01印.rdlc"; the report file name
            ' must equal the string the _Print method passes.
            report.ReportPath = gCurrentDir & pFormat & ".rdlc"

            ' dataset名、ファイル
            rd1.Name = "DataSet1"
            ' The tb1_, hm1_, gm1_ and other column aliases in the SQL are the field names the
            ' report binds to, so renaming an alias breaks the report.
            rd1.Value = ds1.Tables(0)
            report.DataSources.Add(rd1)
            report.Refresh()

            ' レポートファイル作成
            Dim bytes() As Byte = report.Render("PDF")

            ' Same naming as Pdf_Add but with the "Pdf" prefix; the timestamp includes
            ' milliseconds, so calls made in quick succession still get different names.
            Dim pFile As String = "Pdf" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & Date.Now.ToString("yyyyMMddhhmmssfff") & ".pdf"

            Dim fname As New FileStream(PdfPath & "/" & pFile, FileMode.Create)
            fname.Write(bytes, 0, bytes.Length)
            fname.Close()
            fname.Dispose()

            gPdfFile = PdfPath & "/" & pFile
            gPdfFileUrl = PdfUrl & "/" & pFile


            PrintExec = True

        Catch ex As Exception
            ' The message is only "PrintExec"; the failure detail is in the inner exception.
            Throw New Exception("PrintExec", ex)
        Finally
            rd1 = Nothing
            ds1.Dispose()
        End Try
    End Function
    '***********************
    '*基01印
    '***********************
    Public Function 基01印_Print() As Boolean
        基01印_Print = False
        ' Builds the 様式1H query for report 基01印: one row per 保険者番号 in the chosen 年度 and 都道府県番号,
        ' with names from the master tables, the 調状況Ｆ check fields and the GENGO rows for three
        ' reference dates.
        Dim SQL1 As String = ""

        SQL1 = "select "
        SQL1 = SQL1 & " tb1.年度 as tb1_年度"
        SQL1 = SQL1 & ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL1 = SQL1 & ",tb1.保険者番号 as tb1_保険者番号"
        SQL1 = SQL1 & ",tb1.H011 as tb1_H011"
        SQL1 = SQL1 & ",tb1.H012A as tb1_H012A"
        SQL1 = SQL1 & ",tb1.H013 as tb1_H013"
        SQL1 = SQL1 & ",tb1.H016 as tb1_H016"
        SQL1 = SQL1 & ",tb1.H017 as tb1_H017"
        SQL1 = SQL1 & ",tb1.H018 as tb1_H018"
        SQL1 = SQL1 & ",tb1.H019 as tb1_H019"
        SQL1 = SQL1 & ",tb1.H020 as tb1_H020"
        SQL1 = SQL1 & ",tb1.H021 as tb1_H021"
        SQL1 = SQL1 & ",tb1.H031 as tb1_H031"
        SQL1 = SQL1 & ",tb1.H032 as tb1_H032"
        SQL1 = SQL1 & ",tb1.省令8条 as tb1_省令8条"
        SQL1 = SQL1 & ",gm10.GENGO as gm10_GENGO"
        ' Turns tb1.H013 into an era-year date: the year of H013 minus the first four characters
        ' of the matching GENGO.SDATE, plus 1, then month and day. For example, a gap of 3 years
        ' gives "4年", and a date in the starting year of the era gives "1年".
        SQL1 = SQL1 & ",to_char(to_number(to_char(tb1.H013,'YYYY'),'9999') - to_number(substr(gm10.SDATE,1,4),'9999') + 1,'FM99年') || to_char(tb1.H013,'FMMM月FMDD日') as gm10_WAREKI"
        SQL1 = SQL1 & ", hm1.TNM as hm1_TNM"
        SQL1 = SQL1 & ", hm1.HNM as hm1_HNM"
        SQL1 = SQL1 & ", tm1.TNM as tm1_TNM"
        ' Shows oldhcd when it is greater than 0, otherwise hcd, each padded to three digits; for
        ' example, oldhcd 7 prints "007", and oldhcd 0 falls back to hcd.
        SQL1 = SQL1 & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        SQL1 = SQL1 & ", jm1.印刷Ｆ as jm1_印刷F"
        SQL1 = SQL1 & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        SQL1 = SQL1 & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        SQL1 = SQL1 & ", gm1.GENGO as gm1_GENGO"
        SQL1 = SQL1 & ", gm1.SDATE as gm1_SDATE"
        SQL1 = SQL1 & ", gm2.GENGO as gm2_GENGO"
        SQL1 = SQL1 & ", gm2.SDATE as gm2_SDATE"
        SQL1 = SQL1 & ", gm3.GENGO as gm3_GENGO"
        SQL1 = SQL1 & ", gm3.SDATE as gm3_SDATE"

        ' Insurer numbers 1 to 299, 0 and 999 move the reference month back three months from
        ' gﾈﾝｹﾞﾂ, and all others move it back two; for example, 150 gives three months back and
        ' 300 gives two. IIf evaluates both DateAdd calls either way.
        Dim wstuki As Date = IIf(((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999), DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' stuki is sent as a string literal built by default Date-to-String conversion, so the
        ' report receives text in the current culture's format.
        SQL1 = SQL1 & ",'" & wstuki & "' as stuki"
        SQL1 = SQL1 & " from 様式1H as tb1"
        SQL1 = SQL1 & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        SQL1 = SQL1 & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' GROUP BY on every selected column acts like DISTINCT on 調状況Ｆ. Only DIV 'K' rows are
        ' joined, and more than one distinct row for the same key would repeat a tb1 row.
        SQL1 = SQL1 & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' gm1, gm2 and gm3 do not depend on tb1: each picks the GENGO rows whose SDATE..EDATE
        ' range contains a yyyyMMdd string, which compares correctly as text because that form
        ' sorts like the date. No match leaves the gm columns null.
        SQL1 = SQL1 & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        SQL1 = SQL1 & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        SQL1 = SQL1 & " left join GENGO as gm3 on gm3.SDATE <= '" & wstuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wstuki.ToString("yyyyMMdd") & "'"
        ' Unlike gm1 to gm3, gm10 is matched per row on tb1.H013, giving the era used in
        ' gm10_WAREKI.
        SQL1 = SQL1 & " left join GENGO As gm10 On gm10.SDATE <= to_char(tb1.H013, 'YYYYMMDD') AND gm10.EDATE >= to_char(tb1.H013, 'YYYYMMDD')"
        ' The last condition keeps only insurers whose Y01 flag in 基様式選択表 for this 年度 is 1. A
        ' missing selection row yields null and drops the insurer, and the scalar subquery expects
        ' at most one row per key.
        SQL1 = SQL1 & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " & " and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & "  or  ( " & gikbn1.ToString & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))   and   (select Y01 from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        SQL1 = SQL1 & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        SQL1 = SQL1 & ";"
        Try
            ' True means a PDF was written and its path is in gPdfFile; False means no rows
            ' matched.
            If PrintExec("基01印", SQL1) = True Then
                基01印_Print = True
            End If
        Catch ex As Exception
            Throw New Exception("基01印" + ex.Message, ex)
        End Try

        Return 基01印_Print
    End Function
    '***********************
    '*基021印
    '***********************
    Public Function 基021印_Print() As Boolean
        基021印_Print = False
        ' Builds the same kind of query as 基01印_Print, but over 様式2H with its wider column set.
        ' There is no gm10 join or era-year column, and the selection flag is Y02.
        Dim SQL1 As String = ""

        SQL1 = "select "
        SQL1 = SQL1 & " tb1.年度 as tb1_年度"
        SQL1 = SQL1 & ",tb1.H056 as tb1_H056"
        SQL1 = SQL1 & ",tb1.H057 as tb1_H057"
        SQL1 = SQL1 & ",tb1.H058 as tb1_H058"
        SQL1 = SQL1 & ",tb1.H059 as tb1_H059"
        SQL1 = SQL1 & ",tb1.H022 as tb1_H022"
        SQL1 = SQL1 & ",tb1.H041 as tb1_H041"
        SQL1 = SQL1 & ",tb1.H011 as tb1_H011"
        SQL1 = SQL1 & ",tb1.H012 as tb1_H012"
        SQL1 = SQL1 & ",tb1.H013 as tb1_H013"
        SQL1 = SQL1 & ",tb1.H014 as tb1_H014"
        SQL1 = SQL1 & ",tb1.H015 as tb1_H015"
        SQL1 = SQL1 & ",tb1.H016 as tb1_H016"
        SQL1 = SQL1 & ",tb1.H017 as tb1_H017"
        SQL1 = SQL1 & ",tb1.H018 as tb1_H018"
        SQL1 = SQL1 & ",tb1.H019 as tb1_H019"
        SQL1 = SQL1 & ",tb1.H020 as tb1_H020"
        SQL1 = SQL1 & ",tb1.H071 as tb1_H071"
        SQL1 = SQL1 & ",tb1.H078 as tb1_H078"
        SQL1 = SQL1 & ",tb1.H079 as tb1_H079"
        SQL1 = SQL1 & ",tb1.H080 as tb1_H080"
        SQL1 = SQL1 & ",tb1.H081 as tb1_H081"
        SQL1 = SQL1 & ",tb1.H088 as tb1_H088"
        SQL1 = SQL1 & ",tb1.H089 as tb1_H089"
        SQL1 = SQL1 & ",tb1.H090 as tb1_H090"
        SQL1 = SQL1 & ",tb1.H091 as tb1_H091"
        SQL1 = SQL1 & ",tb1.H092 as tb1_H092"
        SQL1 = SQL1 & ",tb1.H093 as tb1_H093"
        SQL1 = SQL1 & ",tb1.H094 as tb1_H094"
        SQL1 = SQL1 & ",tb1.H095 as tb1_H095"
        SQL1 = SQL1 & ",tb1.H096 as tb1_H096"
        SQL1 = SQL1 & ",tb1.H097 as tb1_H097"
        SQL1 = SQL1 & ",tb1.H098 as tb1_H098"
        SQL1 = SQL1 & ",tb1.H099 as tb1_H099"
        SQL1 = SQL1 & ",tb1.H100 as tb1_H100"
        SQL1 = SQL1 & ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL1 = SQL1 & ",tb1.保険者番号 as tb1_保険者番号"
        SQL1 = SQL1 & ",tb1.省令8条 as tb1_省令8条"
        SQL1 = SQL1 & ",tb1.H060 as tb1_H060"
        SQL1 = SQL1 & ",tb1.H014A as tb1_H014A"
        SQL1 = SQL1 & ",tb1.H013A as tb1_H013A"
        SQL1 = SQL1 & ",tb1.H015A as tb1_H015A"
        SQL1 = SQL1 & ",tb1.H016A as tb1_H016A"
        SQL1 = SQL1 & ",tb1.H081A as tb1_H081A"
        SQL1 = SQL1 & ",tb1.H088A as tb1_H088A"
        SQL1 = SQL1 & ",tb1.H089A as tb1_H089A"
        SQL1 = SQL1 & ",tb1.H090A as tb1_H090A"
        SQL1 = SQL1 & ",tb1.H092A as tb1_H092A"
        SQL1 = SQL1 & ",tb1.H095A as tb1_H095A"
        SQL1 = SQL1 & ",tb1.H098A as tb1_H098A"
        SQL1 = SQL1 & ",tb1.A111 as tb1_A111"
        SQL1 = SQL1 & ",tb1.A112 as tb1_A112"
        SQL1 = SQL1 & ",tb1.A113 as tb1_A113"
        SQL1 = SQL1 & ",tb1.A114 as tb1_A114"
        SQL1 = SQL1 & ",tb1.A115 as tb1_A115"
        SQL1 = SQL1 & ",tb1.A116 as tb1_A116"
        SQL1 = SQL1 & ",tb1.A117 as tb1_A117"
        SQL1 = SQL1 & ",tb1.A118 as tb1_A118"
        SQL1 = SQL1 & ",tb1.A119 as tb1_A119"
        SQL1 = SQL1 & ",tb1.A120 as tb1_A120"
        SQL1 = SQL1 & ",tb1.A112A as tb1_A112A"
        SQL1 = SQL1 & ",tb1.A115A as tb1_A115A"
        SQL1 = SQL1 & ",tb1.A118A as tb1_A118A"
        SQL1 = SQL1 & ",tb1.H023 as tb1_H023"
        SQL1 = SQL1 & ",tb1.H024 as tb1_H024"
        SQL1 = SQL1 & ",tb1.H025 as tb1_H025"
        SQL1 = SQL1 & ",tb1.H026 as tb1_H026"
        SQL1 = SQL1 & ",tb1.H027 as tb1_H027"
        SQL1 = SQL1 & ",tb1.H028 as tb1_H028"
        SQL1 = SQL1 & ",tb1.H029 as tb1_H029"
        SQL1 = SQL1 & ",tb1.H030 as tb1_H030"
        SQL1 = SQL1 & ",tb1.H024A as tb1_H024A"
        SQL1 = SQL1 & ",tb1.H023A as tb1_H023A"
        SQL1 = SQL1 & ",tb1.H025A as tb1_H025A"
        SQL1 = SQL1 & ",tb1.H026A as tb1_H026A"
        SQL1 = SQL1 & ",tb1.H092B as tb1_H092B"
        SQL1 = SQL1 & ",tb1.H013B as tb1_H013B"
        SQL1 = SQL1 & ",tb1.H014B as tb1_H014B"
        SQL1 = SQL1 & ",tb1.H015B as tb1_H015B"
        SQL1 = SQL1 & ",tb1.H016B as tb1_H016B"
        SQL1 = SQL1 & ",tb1.H023B as tb1_H023B"
        SQL1 = SQL1 & ",tb1.H024B as tb1_H024B"
        SQL1 = SQL1 & ",tb1.H025B as tb1_H025B"
        SQL1 = SQL1 & ",tb1.H026B as tb1_H026B"
        SQL1 = SQL1 & ",tb1.H081B as tb1_H081B"
        SQL1 = SQL1 & ",tb1.H088B as tb1_H088B"
        SQL1 = SQL1 & ",tb1.H089B as tb1_H089B"
        SQL1 = SQL1 & ",tb1.H090B as tb1_H090B"
        SQL1 = SQL1 & ",tb1.H095B as tb1_H095B"
        SQL1 = SQL1 & ",tb1.H098B as tb1_H098B"
        SQL1 = SQL1 & ",tb1.A112B as tb1_A112B"
        SQL1 = SQL1 & ",tb1.A115B as tb1_A115B"
        SQL1 = SQL1 & ",tb1.A118B as tb1_A118B"


        SQL1 = SQL1 & ", hm1.TNM as hm1_TNM"
        SQL1 = SQL1 & ", hm1.HNM as hm1_HNM"
        SQL1 = SQL1 & ", tm1.TNM as tm1_TNM"
        SQL1 = SQL1 & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        SQL1 = SQL1 & ", jm1.印刷Ｆ as jm1_印刷F"
        SQL1 = SQL1 & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        SQL1 = SQL1 & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        SQL1 = SQL1 & ", gm1.GENGO as gm1_GENGO"
        SQL1 = SQL1 & ", gm1.SDATE as gm1_SDATE"
        SQL1 = SQL1 & ", gm2.GENGO as gm2_GENGO"
        SQL1 = SQL1 & ", gm2.SDATE as gm2_SDATE"
        SQL1 = SQL1 & ", gm3.GENGO as gm3_GENGO"
        SQL1 = SQL1 & ", gm3.SDATE as gm3_SDATE"
        ' Same three- or two-month rule as in 基01印_Print; keep the three copies in step when
        ' changing it.
        Dim wstuki As Date = IIf(((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999), DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        SQL1 = SQL1 & ",'" & wstuki & "' as stuki"
        SQL1 = SQL1 & " from 様式2H as tb1"
        SQL1 = SQL1 & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        SQL1 = SQL1 & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        SQL1 = SQL1 & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        SQL1 = SQL1 & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        SQL1 = SQL1 & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        SQL1 = SQL1 & " left join GENGO as gm3 on gm3.SDATE <= '" & wstuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wstuki.ToString("yyyyMMdd") & "'"
        ' Differs from the 基01印 filter only in reading the Y02 column of 基様式選択表.
        SQL1 = SQL1 & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " & " and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & "  or  ( " & gikbn1.ToString & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))" & "  and   (select Y02 from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        SQL1 = SQL1 & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        SQL1 = SQL1 & ";"
        Try
            ' The report name 基021印 must match both the .rdlc file name and the prefix on the
            ' rethrown error.
            If PrintExec("基021印", SQL1) = True Then
                基021印_Print = True
            End If
        Catch ex As Exception
            Throw New Exception("基021印" + ex.Message, ex)
        End Try

        Return 基021印_Print
    End Function
    '***********************
    '*基022印
    '***********************
    Public Function 基022印_Print() As Boolean
        基022印_Print = False
        ' Repeats the 基021印 column list and joins exactly, but reads 様式22H and filters on the Y022
        ' selection flag.
        Dim SQL1 As String = ""

        SQL1 = "select "
        SQL1 = SQL1 & " tb1.年度 as tb1_年度"
        SQL1 = SQL1 & ",tb1.H056 as tb1_H056"
        SQL1 = SQL1 & ",tb1.H057 as tb1_H057"
        SQL1 = SQL1 & ",tb1.H058 as tb1_H058"
        SQL1 = SQL1 & ",tb1.H059 as tb1_H059"
        SQL1 = SQL1 & ",tb1.H022 as tb1_H022"
        SQL1 = SQL1 & ",tb1.H041 as tb1_H041"
        SQL1 = SQL1 & ",tb1.H011 as tb1_H011"
        SQL1 = SQL1 & ",tb1.H012 as tb1_H012"
        SQL1 = SQL1 & ",tb1.H013 as tb1_H013"
        SQL1 = SQL1 & ",tb1.H014 as tb1_H014"
        SQL1 = SQL1 & ",tb1.H015 as tb1_H015"
        SQL1 = SQL1 & ",tb1.H016 as tb1_H016"
        SQL1 = SQL1 & ",tb1.H017 as tb1_H017"
        SQL1 = SQL1 & ",tb1.H018 as tb1_H018"
        SQL1 = SQL1 & ",tb1.H019 as tb1_H019"
        SQL1 = SQL1 & ",tb1.H020 as tb1_H020"
        SQL1 = SQL1 & ",tb1.H071 as tb1_H071"
        SQL1 = SQL1 & ",tb1.H078 as tb1_H078"
        SQL1 = SQL1 & ",tb1.H079 as tb1_H079"
        SQL1 = SQL1 & ",tb1.H080 as tb1_H080"
        SQL1 = SQL1 & ",tb1.H081 as tb1_H081"
        SQL1 = SQL1 & ",tb1.H088 as tb1_H088"
        SQL1 = SQL1 & ",tb1.H089 as tb1_H089"
        SQL1 = SQL1 & ",tb1.H090 as tb1_H090"
        SQL1 = SQL1 & ",tb1.H091 as tb1_H091"
        SQL1 = SQL1 & ",tb1.H092 as tb1_H092"
        SQL1 = SQL1 & ",tb1.H093 as tb1_H093"
        SQL1 = SQL1 & ",tb1.H094 as tb1_H094"
        SQL1 = SQL1 & ",tb1.H095 as tb1_H095"
        SQL1 = SQL1 & ",tb1.H096 as tb1_H096"
        SQL1 = SQL1 & ",tb1.H097 as tb1_H097"
        SQL1 = SQL1 & ",tb1.H098 as tb1_H098"
        SQL1 = SQL1 & ",tb1.H099 as tb1_H099"
        SQL1 = SQL1 & ",tb1.H100 as tb1_H100"
        SQL1 = SQL1 & ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL1 = SQL1 & ",tb1.保険者番号 as tb1_保険者番号"
        SQL1 = SQL1 & ",tb1.省令8条 as tb1_省令8条"
        SQL1 = SQL1 & ",tb1.H060 as tb1_H060"
        SQL1 = SQL1 & ",tb1.H014A as tb1_H014A"
        SQL1 = SQL1 & ",tb1.H013A as tb1_H013A"
        SQL1 = SQL1 & ",tb1.H015A as tb1_H015A"
        SQL1 = SQL1 & ",tb1.H016A as tb1_H016A"
        SQL1 = SQL1 & ",tb1.H081A as tb1_H081A"
        SQL1 = SQL1 & ",tb1.H088A as tb1_H088A"
        SQL1 = SQL1 & ",tb1.H089A as tb1_H089A"
        SQL1 = SQL1 & ",tb1.H090A as tb1_H090A"
        SQL1 = SQL1 & ",tb1.H092A as tb1_H092A"
        SQL1 = SQL1 & ",tb1.H095A as tb1_H095A"
        SQL1 = SQL1 & ",tb1.H098A as tb1_H098A"
        SQL1 = SQL1 & ",tb1.A111 as tb1_A111"
        SQL1 = SQL1 & ",tb1.A112 as tb1_A112"
        SQL1 = SQL1 & ",tb1.A113 as tb1_A113"
        SQL1 = SQL1 & ",tb1.A114 as tb1_A114"
        SQL1 = SQL1 & ",tb1.A115 as tb1_A115"
        SQL1 = SQL1 & ",tb1.A116 as tb1_A116"
        SQL1 = SQL1 & ",tb1.A117 as tb1_A117"
        SQL1 = SQL1 & ",tb1.A118 as tb1_A118"
        SQL1 = SQL1 & ",tb1.A119 as tb1_A119"
        SQL1 = SQL1 & ",tb1.A120 as tb1_A120"
        SQL1 = SQL1 & ",tb1.A112A as tb1_A112A"
        SQL1 = SQL1 & ",tb1.A115A as tb1_A115A"
        SQL1 = SQL1 & ",tb1.A118A as tb1_A118A"
        SQL1 = SQL1 & ",tb1.H023 as tb1_H023"
        SQL1 = SQL1 & ",tb1.H024 as tb1_H024"
        SQL1 = SQL1 & ",tb1.H025 as tb1_H025"
        SQL1 = SQL1 & ",tb1.H026 as tb1_H026"
        SQL1 = SQL1 & ",tb1.H027 as tb1_H027"
        SQL1 = SQL1 & ",tb1.H028 as tb1_H028"
        SQL1 = SQL1 & ",tb1.H029 as tb1_H029"
        SQL1 = SQL1 & ",tb1.H030 as tb1_H030"
        SQL1 = SQL1 & ",tb1.H024A as tb1_H024A"
        SQL1 = SQL1 & ",tb1.H023A as tb1_H023A"
        SQL1 = SQL1 & ",tb1.H025A as tb1_H025A"
        SQL1 = SQL1 & ",tb1.H026A as tb1_H026A"
        SQL1 = SQL1 & ",tb1.H092B as tb1_H092B"
        SQL1 = SQL1 & ",tb1.H013B as tb1_H013B"
        SQL1 = SQL1 & ",tb1.H014B as tb1_H014B"
        SQL1 = SQL1 & ",tb1.H015B as tb1_H015B"
        SQL1 = SQL1 & ",tb1.H016B as tb1_H016B"
        SQL1 = SQL1 & ",tb1.H023B as tb1_H023B"
        SQL1 = SQL1 & ",tb1.H024B as tb1_H024B"
        SQL1 = SQL1 & ",tb1.H025B as tb1_H025B"
        SQL1 = SQL1 & ",tb1.H026B as tb1_H026B"
        SQL1 = SQL1 & ",tb1.H081B as tb1_H081B"
        SQL1 = SQL1 & ",tb1.H088B as tb1_H088B"
        SQL1 = SQL1 & ",tb1.H089B as tb1_H089B"
        SQL1 = SQL1 & ",tb1.H090B as tb1_H090B"
        SQL1 = SQL1 & ",tb1.H095B as tb1_H095B"
        SQL1 = SQL1 & ",tb1.H098B as tb1_H098B"
        SQL1 = SQL1 & ",tb1.A112B as tb1_A112B"
        SQL1 = SQL1 & ",tb1.A115B as tb1_A115B"
        SQL1 = SQL1 & ",tb1.A118B as tb1_A118B"
        SQL1 = SQL1 & ", hm1.TNM as hm1_TNM"
        SQL1 = SQL1 & ", hm1.HNM as hm1_HNM"
        SQL1 = SQL1 & ", tm1.TNM as tm1_TNM"
        SQL1 = SQL1 & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        SQL1 = SQL1 & ", jm1.印刷Ｆ as jm1_印刷F"
        SQL1 = SQL1 & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        SQL1 = SQL1 & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        SQL1 = SQL1 & ", gm1.GENGO as gm1_GENGO"
        SQL1 = SQL1 & ", gm1.SDATE as gm1_SDATE"
        SQL1 = SQL1 & ", gm2.GENGO as gm2_GENGO"
        SQL1 = SQL1 & ", gm2.SDATE as gm2_SDATE"
        SQL1 = SQL1 & ", gm3.GENGO as gm3_GENGO"
        SQL1 = SQL1 & ", gm3.SDATE as gm3_SDATE"

        ' Same wstuki rule as the other two _Print methods.
        Dim wstuki As Date = IIf(((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999), DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        SQL1 = SQL1 & ",'" & wstuki & "' as stuki"
        ' The only table differing from 基021印_Print; the .rdlc for 基022印 therefore expects the
        ' same tb1_ aliases.
        SQL1 = SQL1 & " from 様式22H as tb1"
        SQL1 = SQL1 & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        SQL1 = SQL1 & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        SQL1 = SQL1 & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        SQL1 = SQL1 & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        SQL1 = SQL1 & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        SQL1 = SQL1 & " left join GENGO as gm3 on gm3.SDATE <= '" & wstuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wstuki.ToString("yyyyMMdd") & "'"
        ' Rows print only when the Y022 flag for this 年度, 都道府県番号 and 保険者番号 is 1, together with the
        ' gikbn1 insurer choice.
        SQL1 = SQL1 & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " & " and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & "  or  ( " & gikbn1.ToString & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))" & "  and   (select Y022 from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        SQL1 = SQL1 & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        SQL1 = SQL1 & ";"
        Try
            ' A False result here means no 様式22H row passed the filters, and gPdfFile is left
            ' blank.
            If PrintExec("基022印", SQL1) = True Then
                基022印_Print = True
            End If
        Catch ex As Exception
            Throw New Exception("基022印" + ex.Message, ex)
        End Try

        Return 基022印_Print
    End Function
End Class
