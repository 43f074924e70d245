' Produces PDF reports for a web application by building SQL text from public fields the caller
' sets, running it, and rendering the rows through a local RDLC report file, and can also merge
' several PDF files into one. The caller fills the public fields first, calls Open to read the
' output folder and URL from AppSettings and connect, and then calls a *_Print method. Each
' *_Print method builds its query and passes it, with a report name, to PrintExec. PrintExec and
' Pdf_Add leave the finished file's path and URL in gPdfFile and gPdfFileUrl for the caller to
' read, and Close ends the connection.
Imports System.IO
Imports System.Data.Odbc
Imports System.Web
Imports Microsoft.Reporting.WebForms
Imports iTextSharp.text
Imports iTextSharp.text.xml
Imports iTextSharp.text.pdf
''' <summary>
''' Each instance holds state across calls: the public fields are inputs read by the query builders,
''' PdfPath and PdfUrl are filled by Open, and gPdfFile and gPdfFileUrl are outputs overwritten by
''' every PrintExec or Pdf_Add call.
''' </summary>
Public Class ClsPrints
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' RDLC版
    ''' </summary>
    ''' <remarks></remarks>

    '画面セット項目
    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer        '自治体選択
    ''' <summary>
    ''' Also formatted to at least three digits in output file names, and its range decides whether
    ''' stuki is taken three or two months before gﾈﾝｹﾞﾂ.
    ''' </summary>
    Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer          '保険者選択
    ''' <summary>
    ''' Used to pick the gm2 GENGO row and as the base date from which stuki is counted back.
    ''' </summary>
    Public gﾈﾝｹﾞﾂ As Date                   '集計年月
    ''' <summary>
    ''' Embedded in the WHERE clauses by implicit Date-to-String conversion, so the text matched
    ''' against 年度 follows the thread culture's date format; it is also shifted by -5 to +5 years
    ''' for the Wareki columns.
    ''' </summary>
    Public gﾈﾝﾄﾞ As Date                   '年度
    Public gdiv As Integer                 'データ区分
    ''' <summary>
    ''' 0 limits a query to the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 takes every insurer whose SEL is 1,
    ''' and any other value makes both branches false so no rows come back.
    ''' </summary>
    Public gikbn1 As Integer                 '出力範囲
    ''' <summary>
    ''' Read only by CHERR印2_Print, where 0 means no KBN filter.
    ''' </summary>
    Public gikbn2 As Integer                 '出力範囲2
    Public gikbn3 As Integer                 '出力範囲3
    ''' <summary>
    ''' Chooses the CHERR title text and, in CHERR印2_Print, the DIV value looked up in 調状況Ｆ.
    ''' </summary>
    Public gskbn1 As String                   '処理区分
    Public gskbn2 As String                   '処理区分2
    ''' <summary>
    ''' An empty value, or Nothing, which VB compares equal to "", skips the 正誤 filter in
    ''' CHERR印2_Print.
    ''' </summary>
    Public gskbn3 As String                   '処理区分3
    ''' <summary>
    ''' Output: full path of the last PDF written; cleared at the start of PrintExec and at the
    ''' start of Pdf_Add's first input, so an empty value after a call means no file was produced.
    ''' </summary>
    Public gPdfFile As String                'テンポラリファイルフォルダー
    Public gPdfFileUrl As String             'テンポラリファイルフォルダーURL
    ''' <summary>
    ''' Concatenated directly with the report name, so it must end with a path separator.
    ''' </summary>
    Public gCurrentDir As String             'カレントディレクトリ
    ''' <summary>
    ''' Passed both to cm and to db.Connect by Open.
    ''' </summary>
    Public gdsn As String                 'データベース名
    Private gchkkey As String            '個人別チェックリスト key

    'DB用クラス
    Private cm As New ClsCommon2
    Private db As New OdbcDbIf2
    ''' <summary>
    ''' True only between a completed db.Connect in Open and a completed db.Disconnect in Close.
    ''' </summary>
    Private ConFlg As Boolean = False

    '他変数
    Dim PdfPath As String
    ''' <summary>
    ''' PdfPath and PdfUrl stay Nothing until Open runs, so PrintExec and Pdf_Add must follow Open
    ''' or they build paths from missing values.
    ''' </summary>
    Dim PdfUrl As String

    ''' <summary>
    ''' Must run before any other method: it loads the PDF folder and its URL from AppSettings and
    ''' opens the connection on db. Any failure is rethrown with "Open " prefixed to the message and
    ''' the original exception kept as inner.
    ''' </summary>
    Public Function Open() As Boolean
        Open = False

        ' Set outside the Try, so cm receives the data source name even if reading the settings or
        ' connecting fails afterwards.
        cm.gDsn = gdsn 'set gDsn
        Try
            ' PdfPath is a file-system folder used for writing, PdfUrl the matching base URL
            ' handed back to the caller; the two are joined to the same file name with "/".
            PdfPath = System.Configuration.ConfigurationManager.AppSettings("PdfPath")
            PdfUrl = System.Configuration.ConfigurationManager.AppSettings("PdfUrl")
            ' The last argument is -1, the same value later passed to db.ExecuteSql3.
            Call db.Connect(gdsn, "kokuho", "<db-password>", -1)
            ConFlg = True

            Open = True

        Catch ex As Exception
            ' Wrapping keeps the original exception as InnerException while tagging which step
            ' failed.
            Throw New Exception("Open " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Ends the connection opened by Open; failures are rethrown with "Close " prefixed.
    ''' </summary>
    Public Function Close() As Boolean
        Close = False

        Try

            Call db.Disconnect()
            ' Reset only after Disconnect returns, so a thrown Disconnect leaves the flag True.
            ConFlg = False

            Close = True

        Catch ex As Exception
            Throw New Exception("Close " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Concatenates the pages of every file in pPdf, in array order, into one new PDF in PdfPath,
    ''' deleting each input once its pages are copied. Returns True or throws; on success gPdfFile
    ''' and gPdfFileUrl name the merged file.
    ''' </summary>
    Public Function Pdf_Add(ByVal pPdf() As String) As Boolean
        Pdf_Add = False

        Dim document As Document = Nothing
        Dim writer As PdfCopy = Nothing
        Dim pdfReader As PdfReader = Nothing

        ' Prefix "Pdfg" keeps merged files apart from PrintExec's "Pdf" files; for insurer 7 the
        ' number part is "007", and a number of 1234 stays "1234" because d3 only sets a minimum
        ' width.
        Dim PdfFile As String = "Pdfg" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & DateTime.Now.ToString("yyyyMMddhhmmssfff") & ".pdf"
        Try
            ' On an empty array the loop body never runs, so no output file is opened, yet the
            ' paths below are still set and True is returned.
            For i As Integer = 0 To pPdf.Count - 1
                If i = 0 Then
                    gPdfFile = ""
                    gPdfFileUrl = ""
                    ' The output document and writer are created lazily on the first input only,
                    ' so every later input appends to the same file.
                    document = New Document()
                    writer = New PdfCopy(document, New FileStream(PdfPath & "/" & PdfFile, FileMode.Create))

                    document.Open()
                    document.AddKeywords("Keywords")
                    document.AddAuthor("Author")
                    document.AddTitle("Title")
                    document.AddCreator("Creator")
                    document.AddSubject("Subject")
                    ' The metadata values above are fixed literal strings, the same for every
                    ' merged file.
                    document.AddProducer()
                End If

                ' Opened per input; pages are read from pPdf(i) as a file path.
                pdfReader = New PdfReader(pPdf(i))

                ' Page numbers in PdfReader start at 1, so the loop runs 1 to NumberOfPages
                ' inclusive.
                For pageNum As Integer = 1 To pdfReader.NumberOfPages

                    Dim pdfPage As PdfImportedPage = writer.GetImportedPage(pdfReader, pageNum)

                    writer.AddPage(pdfPage)

                Next

                ' Form fields are copied only from inputs that have an AcroForm.
                If IsNothing(pdfReader.AcroForm) = False Then
                    writer.CopyAcroForm(pdfReader)
                End If
                pdfReader.Close()
                ' Set to Nothing after closing so the Finally block does not close the same reader
                ' a second time.
                pdfReader = Nothing

                ' The input is deleted right after its pages are copied, so if a later input
                ' fails, the earlier inputs are already gone.
                System.IO.File.Delete(pPdf(i))

            Next

            ' Set only after every input has been copied; on an exception they keep the empty
            ' values assigned at the first input.
            gPdfFile = PdfPath & "/" & PdfFile
            gPdfFileUrl = PdfUrl & "/" & PdfFile


            Pdf_Add = True


        Catch ex As Exception
            Throw New Exception("Pdf_Add " & ex.Message, ex)

        Finally
            ' Closing the writer and document finishes the merged file; a reader left open by a
            ' failing input is closed last.
            If IsNothing(writer) = False Then writer.Close()
            If IsNothing(document) = False Then document.Close()
            If IsNothing(pdfReader) = False Then pdfReader.Close()

        End Try

        Exit Function

    End Function


    ''' <summary>
    ''' Runs pSql, and if the first result table has rows, renders them through the report file
    ''' gCurrentDir &amp; pFormat &amp; ".rdlc" and writes the PDF to PdfPath. Returns False with
    ''' gPdfFile empty when there are no rows, True when a file was written, and wraps other
    ''' failures as "PrintExec" with the cause as inner exception.
    ''' </summary>
    Public Function PrintExec(pFormat As String, pSql As String) As Boolean
        PrintExec = False

        Dim ret As Boolean = False
        Dim mDs As New DataSet("DataSet1")
        Dim mRDS As New Microsoft.Reporting.WebForms.ReportDataSource

        ' Cleared first so a caller never sees a path left over from an earlier report when this
        ' call produces nothing.
        gPdfFile = ""
        gPdfFileUrl = ""
        Try
            ' The DataSet created above is replaced by the one db.ExecuteSql3 returns; only
            ' Tables(0) is used.
            mDs = db.ExecuteSql3(pSql, -1) 'SQL文の実行

            ' No rows means no report: the function returns False and no file is created.
            If mDs.Tables(0).Rows.Count = 0 Then

                mDs.Dispose()
                PrintExec = ret
                Exit Function

            End If

            ' For pFormat "産02印" and gCurrentDir "D:\app\", the report file is "D:\app\産02印.rdlc".
            Dim lr As New LocalReport
            ' 使用するレポートファイルの設定
            lr.ReportPath = gCurrentDir & pFormat & ".rdlc"

            '帳票表示a データセットを名前とバインドし、レポートで使用できるようにする
            mRDS.Name = "DataSet1"
            ' The source name "DataSet1" must match the dataset name declared inside the RDLC
            ' file, or rendering fails.
            mRDS.Value = mDs.Tables(0)
            lr.DataSources.Add(mRDS)

            'レポートの最新表示
            lr.Refresh()

            'PDFを準備
            Dim bytes As Byte() = lr.Render("PDF")

            ' Named "Pdf" plus the three-digit insurer number plus the current time down to
            ' milliseconds, so repeated calls get distinct names.
            Dim PdfFile As String = "Pdf" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & DateTime.Now.ToString("yyyyMMddhhmmssfff") & ".pdf"
            ' FileMode.Create overwrites a file of the same name.
            Dim fs As New System.IO.FileStream(PdfPath & "/" & PdfFile, System.IO.FileMode.Create)
            fs.Write(bytes, 0, bytes.Length)
            fs.Close()
            fs.Dispose()

            gPdfFile = PdfPath & "/" & PdfFile
            gPdfFileUrl = PdfUrl & "/" & PdfFile

            ret = True

        Catch ex As Exception
            ' Unlike the other wrappers, the message is only "PrintExec"; the details are in the
            ' inner exception.
            Throw New Exception("PrintExec", ex)

        Finally
            mRDS = Nothing
            ' Runs on every path, including the early return for an empty result.
            mDs.Dispose()

        End Try

        PrintExec = ret
        Exit Function

    End Function

    ''' <summary>
    ''' Builds the query for the 繰入金額S report, filtered by year, prefecture, the gikbn1 range and
    ''' the Y繰入金額 flag, and prints it as "産繰入金額印". Returns PrintExec's result; errors are rethrown
    ''' with the report name prefixed.
    ''' </summary>
    Public Function 産繰入金額印_Print() As Boolean
        産繰入金額印_Print = False

        Dim strSQL As String = ""

        '表示データ取得
        strSQL = "select "
        strSQL = strSQL & " tb1.S011 as tb1_S011"
        strSQL = strSQL & ",tb1.年度 as tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 as tb1_保険者番号"
        strSQL = strSQL & ",tb1.省令8条 as tb1_省令8条"
        strSQL = strSQL & ",tb1.S012 as tb1_S012"
        strSQL = strSQL & ",tb1.S014 as tb1_S014"
        strSQL = strSQL & ",tb1.S015 as tb1_S015"
        strSQL = strSQL & ",tb1.S041 as tb1_S041"
        strSQL = strSQL & ",tb1.S021 as tb1_S021"
        strSQL = strSQL & ",tb1.S022 as tb1_S022"
        strSQL = strSQL & ",tb1.S024 as tb1_S024"
        strSQL = strSQL & ",tb1.S025 as tb1_S025"
        strSQL = strSQL & ",tb1.S031 as tb1_S031"
        strSQL = strSQL & ",tb1.S032 as tb1_S032"
        strSQL = strSQL & ",tb1.S034 as tb1_S034"
        strSQL = strSQL & ",tb1.S035 as tb1_S035"
        strSQL = strSQL & ",tb1.S051 as tb1_S051"
        strSQL = strSQL & ",tb1.S033 as tb1_S033"
        strSQL = strSQL & ",tb1.S036 as tb1_S036"
        strSQL = strSQL & ",tb1.S017 as tb1_S017"
        strSQL = strSQL & ",tb1.S018 as tb1_S018"
        strSQL = strSQL & ",tb1.S027 as tb1_S027"
        strSQL = strSQL & ",tb1.S028 as tb1_S028"
        strSQL = strSQL & ",tb1.S037 as tb1_S037"
        strSQL = strSQL & ",tb1.S038 as tb1_S038"
        strSQL = strSQL & ",tb1.S039 as tb1_S039"
        ' Each Wareki column is computed here, not in SQL: the text cm.GetWarekiR gives for gﾈﾝﾄﾞ
        ' shifted by a whole number of years, with spaces removed, embedded as a string literal,
        ' giving 11 columns from five years back to five years ahead.
        strSQL = strSQL & ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"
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
        ' Shows oldhcd when it is positive, otherwise hcd, zero-padded to three digits; for oldhcd
        ' 0 and hcd 5 the column is "005".
        strSQL = strSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL = strSQL & ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL = strSQL & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL = strSQL & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        strSQL = strSQL & ", gm1.GENGO as gm1_GENGO"
        strSQL = strSQL & ", gm1.SDATE as gm1_SDATE"
        strSQL = strSQL & ", gm2.GENGO as gm2_GENGO"
        strSQL = strSQL & ", gm2.SDATE as gm2_SDATE"
        strSQL = strSQL & ", gm3.GENGO as gm3_GENGO"
        strSQL = strSQL & ", gm3.SDATE as gm3_SDATE"
        ' VB's And binds tighter than Or, so the test reads (1..299) Or 0 Or 999; insurer 150 with
        ' gﾈﾝｹﾞﾂ 2020-06-01 gives 2020-03-01, while insurer 300 gives 2020-04-01.
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date is turned into text by implicit conversion, so its format follows the thread
        ' culture.
        strSQL = strSQL & ",'" & stuki & "' as stuki"

        ' Every join below is a LEFT JOIN, so a tb1 row missing from a master table still prints,
        ' with NULLs in those columns.
        strSQL = strSQL & " from 繰入金額S as tb1"
        strSQL = strSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL = strSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The GROUP BY over every selected column yields distinct rows; if one year, prefecture
        ' and insurer still has several distinct status rows for DIV 'S', the tb1 row appears once
        ' per status row.
        strSQL = strSQL & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='S'"
        ' Dates are compared as yyyyMMdd text, which orders correctly because the width is fixed,
        ' so gm1 is the GENGO row whose SDATE to EDATE span contains gﾈﾝﾄﾞ; gm2 and gm3 do the
        ' same for gﾈﾝｹﾞﾂ and stuki.
        strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"
        ' gikbn1 is written in as a literal, so with 1 the text reads "( 1 = 0 and ...) or ( 1 = 1
        ' and SEL = 1)" and only the second branch can hold. The closing subquery requires the
        ' Y繰入金額 flag to be 1; a missing 産様式選択表 row yields NULL and drops the insurer.
        strSQL = strSQL _
            & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" _
            & " " _
            & "  and  " _
            & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " _
            & "  and  " _
            & " (" _
            & "( " & gikbn1 & " = 0 " _
            & "  and  " _
            & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" _
            & " " _
            & " or " _
            & " ( " & gikbn1 & " = 1 " _
            & "  and  " _
            & "  (select SEL from 保険者マスタ " _
            & "where  " _
            & "TCD = tb1.都道府県番号 " _
            & "  and   " _
            & "HCD = tb1.保険者番号)" _
            & "  = 1)" _
            & ")" _
            & " " _
            & "   and   " _
            & " (select Y繰入金額 from 産様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)" _
            & "  = 1"

        ' Insurer order is the page order of the rendered report.
        strSQL = strSQL & " ORDER BY tb1.保険者番号 "
        strSQL = strSQL & ";"

        Try

            ' A False from PrintExec, meaning no rows, passes straight through as this method's
            ' result.
            If PrintExec("産繰入金額印", strSQL) = True Then
                産繰入金額印_Print = True

            End If

        Catch ex As Exception
            ' The report name is prefixed directly to the inner message with no separator.
            Throw New Exception("産繰入金額印" & ex.Message, ex)

        Finally

        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Same structure as 産繰入金額印_Print but reads 様式2S, adds the era-formatted S013 column, and
    ''' requires the Y02 flag; prints as "産02印".
    ''' </summary>
    Public Function 産02印_Print() As Boolean
        産02印_Print = False

        Dim strSQL As String = ""

        '表示データ取得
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
        strSQL = strSQL & ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"
        ' Builds era text in SQL: year in era = S013's year minus the first four digits of SDATE
        ' plus 1, each part left-padded to two characters. For S013 2020-04-01 and SDATE
        ' "20190501": 2020-2019+1 = 2, giving GENGO text & " 2年 4月 1日". NULL when S013 is NULL or
        ' no GENGO span contains it.
        strSQL = strSQL & ",(SELECT gengo || Right('  ' || to_char((to_number(to_char(tb1.S013,'YYYY'),'9999') - to_number(SUBSTR(SDATE,1,4),'9999') + 1),'FM99'),2) || '年' || Right('  ' || to_number(to_char(tb1.S013,'MM'),'FM99'),2) || '月' || Right('  ' || to_number(to_char(tb1.S013,'DD'),'FM99'),2) || '日' FROM GENGO Where SDATE <= to_char(tb1.S013,'YYYYMMDD') AND EDATE >= to_char(tb1.S013,'YYYYMMDD')) as tb1_S013"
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
        strSQL = strSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL = strSQL & ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL = strSQL & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL = strSQL & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        strSQL = strSQL & ", gm1.GENGO as gm1_GENGO"
        strSQL = strSQL & ", gm1.SDATE as gm1_SDATE"
        strSQL = strSQL & ", gm2.GENGO as gm2_GENGO"
        strSQL = strSQL & ", gm2.SDATE as gm2_SDATE"
        strSQL = strSQL & ", gm3.GENGO as gm3_GENGO"
        strSQL = strSQL & ", gm3.SDATE as gm3_SDATE"
        ' Same three-or-two month rule as in 産繰入金額印_Print; the three copies must be kept in step.
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        strSQL = strSQL & ",'" & stuki & "' as stuki"

        ' The joins and filters from here match 産繰入金額印_Print except for the source table and the
        ' selection flag column.
        strSQL = strSQL & " from 様式2S as tb1"
        strSQL = strSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL = strSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        strSQL = strSQL & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='S'"
        strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"
        ' Insurers are printed only when their Y02 flag for this year is 1.
        strSQL = strSQL _
            & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" _
            & " " _
            & "  and  " _
            & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " _
            & "  and  " _
            & " (" _
            & "( " & gikbn1 & " = 0 " _
            & "  and  " _
            & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" _
            & " " _
            & " or " _
            & " ( " & gikbn1 & " = 1 " _
            & "  and  " _
            & "  (select SEL from 保険者マスタ " _
            & "where  " _
            & "TCD = tb1.都道府県番号 " _
            & "  and   " _
            & "HCD = tb1.保険者番号)" _
            & "  = 1)" _
            & ")" _
            & " " _
            & "   and   " _
            & " (select Y02 from 産様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)" _
            & "  = 1"

        strSQL = strSQL & " ORDER BY tb1.保険者番号 "
        strSQL = strSQL & ";"

        Try

            ' The report file 産02印.rdlc must exist in gCurrentDir.
            If PrintExec("産02印", strSQL) = True Then
                産02印_Print = True

            End If

        Catch ex As Exception
            Throw New Exception("産02印" & ex.Message, ex)

        Finally

        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Reads 様式7S with S013 and S031 shown as era dates, filtered by year, prefecture, the gikbn1
    ''' range and the Y07 flag; prints as "産07印".
    ''' </summary>
    Public Function 産07印_Print() As Boolean
        産07印_Print = False

        Dim strSQL As String = ""

        '表示データ取得
        strSQL = "select "
        strSQL = strSQL & " tb1.年度 as tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 as tb1_保険者番号"
        strSQL = strSQL & ",tb1.S011 as tb1_S011"
        strSQL = strSQL & ",tb1.S012 as tb1_S012"
        strSQL = strSQL & ",tb1.S017 as tb1_S017"
        strSQL = strSQL & ",tb1.S018 as tb1_S018"
        strSQL = strSQL & ",tb1.S019 as tb1_S019"
        strSQL = strSQL & ",tb1.S020 as tb1_S020"
        strSQL = strSQL & ",tb1.S021 as tb1_S021"
        strSQL = strSQL & ",tb1.S034 as tb1_S034"
        strSQL = strSQL & ",tb1.S035 as tb1_S035"
        strSQL = strSQL & ",tb1.省令8条 as tb1_省令8条"
        strSQL = strSQL & ",tb1.S036 as tb1_S036"
        strSQL = strSQL & ",tb1.S037 as tb1_S037"
        strSQL = strSQL & ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"
        ' The same era-text expression as S013 is applied to S031, so S031 reaches the report as
        ' text rather than as a date.
        strSQL = strSQL & ",(SELECT gengo || Right('  ' || to_char((to_number(to_char(tb1.S013,'YYYY'),'9999') - to_number(SUBSTR(SDATE,1,4),'9999') + 1),'FM99'),2) || '年' || Right('  ' || to_number(to_char(tb1.S013,'MM'),'FM99'),2) || '月' || Right('  ' || to_number(to_char(tb1.S013,'DD'),'FM99'),2) || '日' FROM GENGO Where SDATE <= to_char(tb1.S013,'YYYYMMDD') AND EDATE >= to_char(tb1.S013,'YYYYMMDD')) as tb1_S013"
        strSQL = strSQL & ",(SELECT gengo || Right('  ' || to_char((to_number(to_char(tb1.S031,'YYYY'),'9999') - to_number(SUBSTR(SDATE,1,4),'9999') + 1),'FM99'),2) || '年' || Right('  ' || to_number(to_char(tb1.S031,'MM'),'FM99'),2) || '月' || Right('  ' || to_number(to_char(tb1.S031,'DD'),'FM99'),2) || '日' FROM GENGO Where SDATE <= to_char(tb1.S031,'YYYYMMDD') AND EDATE >= to_char(tb1.S031,'YYYYMMDD')) as tb1_S031"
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
        strSQL = strSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL = strSQL & ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL = strSQL & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL = strSQL & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        strSQL = strSQL & ", gm1.GENGO as gm1_GENGO"
        strSQL = strSQL & ", gm1.SDATE as gm1_SDATE"
        strSQL = strSQL & ", gm2.GENGO as gm2_GENGO"
        strSQL = strSQL & ", gm2.SDATE as gm2_SDATE"
        strSQL = strSQL & ", gm3.GENGO as gm3_GENGO"
        strSQL = strSQL & ", gm3.SDATE as gm3_SDATE"
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        strSQL = strSQL & ",'" & stuki & "' as stuki"

        ' All joins are LEFT JOINs, as in the other 産 reports.
        strSQL = strSQL & " from 様式7S as tb1"
        strSQL = strSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL = strSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        strSQL = strSQL & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='S'"
        strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"
        ' Insurers are printed only when their Y07 flag for this year is 1.
        strSQL = strSQL _
            & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" _
            & " " _
            & "  and  " _
            & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " _
            & "  and  " _
            & " (" _
            & "( " & gikbn1 & " = 0 " _
            & "  and  " _
            & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" _
            & " " _
            & " or " _
            & " ( " & gikbn1 & " = 1 " _
            & "  and  " _
            & "  (select SEL from 保険者マスタ " _
            & "where  " _
            & "TCD = tb1.都道府県番号 " _
            & "  and   " _
            & "HCD = tb1.保険者番号)" _
            & "  = 1)" _
            & ")" _
            & " " _
            & "  and   " _
            & " (select Y07 from 産様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)" _
            & "  = 1"

        strSQL = strSQL & " ORDER BY tb1.保険者番号 "
        strSQL = strSQL & ";"

        Try

            ' Returns False when no insurer passes the filters.
            If PrintExec("産07印", strSQL) = True Then
                産07印_Print = True

            End If

        Catch ex As Exception
            Throw New Exception("産07印" & ex.Message, ex)

        Finally

        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Prints one row per insurer of the prefecture from 繰入金額表S, each paired with the prefecture's
    ''' row in 繰入金額計S, as "産繰印". Unlike the other 産 reports it has no gikbn1 or selection-flag
    ''' filter.
    ''' </summary>
    Public Function 産繰印_Print() As Boolean
        産繰印_Print = False

        Dim strSQL As String = ""

        '表示データ取得
        strSQL = "select "
        strSQL = strSQL & " tb1.年度 as tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 as tb1_保険者番号"
        strSQL = strSQL & ",tb1.S023 as tb1_S023"
        strSQL = strSQL & ",tb1.S024 as tb1_S024"
        strSQL = strSQL & ",tb1.S025 as tb1_S025"
        strSQL = strSQL & ",tb1.S026 as tb1_S026"
        strSQL = strSQL & ",tb1.S027 as tb1_S027"
        strSQL = strSQL & ",tb1.S028 as tb1_S028"
        strSQL = strSQL & ",tb1.S044 as tb1_S044"
        strSQL = strSQL & ",tb1.S045 as tb1_S045"
        strSQL = strSQL & ",tb1.S030 as tb1_S030"
        strSQL = strSQL & ",tb1.S031 as tb1_S031"
        strSQL = strSQL & ",tb1.S032 as tb1_S032"
        strSQL = strSQL & ",tb1.S033 as tb1_S033"
        strSQL = strSQL & ",tb1.S034 as tb1_S034"
        strSQL = strSQL & ",tb1.S035 as tb1_S035"
        strSQL = strSQL & ",tb1.S029 as tb1_S029"
        strSQL = strSQL & ",tb1.S036 as tb1_S036"
        strSQL = strSQL & ",tb1.S037 as tb1_S037"
        strSQL = strSQL & ",tb1.S038 as tb1_S038"
        strSQL = strSQL & ",tb1.S039 as tb1_S039"
        strSQL = strSQL & ",tb1.S040 as tb1_S040"
        strSQL = strSQL & ",tb1.S041 as tb1_S041"
        strSQL = strSQL & ",tb1.S042 as tb1_S042"
        strSQL = strSQL & ",tb1.S043 as tb1_S043"
        ' tb2 columns come from the prefecture-level table, so every insurer row carries the same
        ' tb2 values.
        strSQL = strSQL & ",tb2.S124 as tb2_S124"
        strSQL = strSQL & ",tb2.S125 as tb2_S125"
        strSQL = strSQL & ",tb2.S126 as tb2_S126"
        strSQL = strSQL & ",tb2.S127 as tb2_S127"
        strSQL = strSQL & ",tb2.S144 as tb2_S144"
        strSQL = strSQL & ",tb2.S145 as tb2_S145"
        strSQL = strSQL & ",tb2.S123 as tb2_S123"
        strSQL = strSQL & ",tb2.S128 as tb2_S128"
        strSQL = strSQL & ",tb2.S130 as tb2_S130"
        strSQL = strSQL & ",tb2.S131 as tb2_S131"
        strSQL = strSQL & ",tb2.S132 as tb2_S132"
        strSQL = strSQL & ",tb2.S133 as tb2_S133"
        strSQL = strSQL & ",tb2.S134 as tb2_S134"
        strSQL = strSQL & ",tb2.S135 as tb2_S135"
        strSQL = strSQL & ",tb2.S129 as tb2_S129"
        strSQL = strSQL & ",tb2.S136 as tb2_S136"
        strSQL = strSQL & ",tb2.S137 as tb2_S137"
        strSQL = strSQL & ",tb2.S138 as tb2_S138"
        strSQL = strSQL & ",tb2.S139 as tb2_S139"
        strSQL = strSQL & ",tb2.S140 as tb2_S140"
        strSQL = strSQL & ",tb2.S141 as tb2_S141"
        strSQL = strSQL & ",tb2.S142 as tb2_S142"
        strSQL = strSQL & ",tb2.S143 as tb2_S143"
        strSQL = strSQL & ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"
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
        strSQL = strSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL = strSQL & ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL = strSQL & ", gm1.GENGO as gm1_GENGO"
        strSQL = strSQL & ", gm1.SDATE as gm1_SDATE"
        strSQL = strSQL & ", gm2.GENGO as gm2_GENGO"
        strSQL = strSQL & ", gm2.SDATE as gm2_SDATE"
        strSQL = strSQL & ", gm3.GENGO as gm3_GENGO"
        strSQL = strSQL & ", gm3.SDATE as gm3_SDATE"
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        strSQL = strSQL & ",'" & stuki & "' as stuki"

        strSQL = strSQL & " from 繰入金額表S as tb1"
        ' The INNER JOIN matches on year and prefecture only: without a 繰入金額計S row nothing prints,
        ' and with several rows each insurer repeats once per row.
        strSQL = strSQL & " inner join 繰入金額計S as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号"
        strSQL = strSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL = strSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Status comes from 調状県Ｆ and is joined without HCD, so all insurers share the prefecture's
        ' status; jm1's check date and time are not selected here.
        strSQL = strSQL & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ from 調状県Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.DIV='S'"
        strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"
        ' Insurer number 0 is excluded, so only individual insurers are listed.
        strSQL = strSQL _
            & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" _
            & " " _
            & "  and  " _
            & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " _
            & " and  " _
            & " tb1.保険者番号<>0"

        strSQL = strSQL & " ORDER BY  tb1.保険者番号 ASC"
        strSQL = strSQL & ";"

        Try

            ' Uses the report file 産繰印.rdlc in gCurrentDir.
            If PrintExec("産繰印", strSQL) = True Then
                産繰印_Print = True

            End If

        Catch ex As Exception
            Throw New Exception("産繰印" & ex.Message, ex)

        Finally

        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Prints every CHERR row with a non-empty ERRCD across all prefectures and insurers, titled by
    ''' gskbn1, as "CHERR印". Returns PrintExec's result; errors are rethrown with the report name
    ''' prefixed.
    ''' </summary>
    Public Function CHERR印_Print() As Boolean
        CHERR印_Print = False

        Dim strSQL As String = ""
        Dim strTITLE As String = ""
        ' Codes other than K, T, J, H, M and S leave strTITLE empty, and the report title column
        ' is then blank.
        Select Case gskbn1
            Case "K"
                strTITLE = "保険基盤チェック結果"
            Case "T"
                strTITLE = "交付決定チェック結果"
            Case "J"
                strTITLE = "保健事業チェック結果"
            Case "H"
                strTITLE = "変更決定チェック結果"
            Case "M"
                strTITLE = "未就学児均等割チェック結果"
            Case "S"
                strTITLE = "産前産後チェック結果"
        End Select
        '表示データ取得
        strSQL = "select "
        strSQL = strSQL & " tb1.TCD as tb1_TCD"
        strSQL = strSQL & ",tb1.HCD as tb1_HCD"
        strSQL = strSQL & ",tb1.NENDO as tb1_NENDO"
        strSQL = strSQL & ",tb1.ERRCD as tb1_ERRCD"
        strSQL = strSQL & ",tb1.様式 as tb1_様式"
        strSQL = strSQL & ",tb1.ﾁｪｯｸ内容 as tb1_ﾁｪｯｸ内容"
        strSQL = strSQL & ",tb1.左辺 as tb1_左辺"
        strSQL = strSQL & ",tb1.右辺 as tb1_右辺"
        strSQL = strSQL & ",tb1.正誤 as tb1_正誤"
        ' The title is a literal repeated on every row so the report can show it from the data
        ' source.
        strSQL = strSQL & ",'" & strTITLE & "' as tb1_TITLE"
        strSQL = strSQL & ", hm1.TNM as hm1_TNM"
        strSQL = strSQL & ", hm1.HNM as hm1_HNM"
        strSQL = strSQL & ", tm1.TNM as tm1_TNM"
        strSQL = strSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL = strSQL & ", gm1.GENGO as gm1_GENGO"
        strSQL = strSQL & ", gm1.SDATE as gm1_SDATE"
        strSQL = strSQL & ", gm2.GENGO as gm2_GENGO"
        strSQL = strSQL & ", gm2.SDATE as gm2_SDATE"

        ' CHERR is read whole: no prefecture, insurer or year filter is applied here.
        strSQL = strSQL & " from CHERR as tb1"
        strSQL = strSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        strSQL = strSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"
        ' A Date compared with a string converts the string to a Date; for a year of 2019-01-01
        ' the gm1 lookup uses 2019-06-01 instead, so gm1 is the GENGO row covering June 2019.
        If gﾈﾝﾄﾞ = "2019/01/01" Then
            strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"
        Else
            strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        End If
        ' gm2 still uses gﾈﾝｹﾞﾂ unchanged.
        strSQL = strSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' ERRCD <> '' also drops NULL ERRCD rows, since a comparison with NULL is not true.
        strSQL = strSQL & " where errcd <> '' order by tb1.tcd , tb1.hcd , tb1.kbn , tb1.errcd" 'データチェック
        strSQL = strSQL & ";"

        Try

            ' Uses the report file CHERR印.rdlc in gCurrentDir.
            If PrintExec("CHERR印", strSQL) = True Then
                CHERR印_Print = True

            End If

        Catch ex As Exception
            Throw New Exception("CHERR印" & ex.Message, ex)

        Finally

        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Prints CHERR rows for one prefecture and insurer, only when the status row for gskbn1 has
    ''' ﾁｪｯｸＦ 1, optionally narrowed by KBN and 正誤; prints as "CHERR印2". Returns PrintExec's result
    ''' and wraps errors with the report name.
    ''' </summary>
    Public Function CHERR印2_Print() As Boolean
        CHERR印2_Print = False

        Dim strSQL As String = ""
        Dim strTITLE As String = ""
        Select Case gskbn1
            Case "K"
                strTITLE = "保険基盤チェック結果"
            Case "T"
                strTITLE = "交付決定チェック結果"
            Case "J"
                strTITLE = "保健事業チェック結果"
            Case "H"
                strTITLE = "変更決定チェック結果"
            Case "M"
                strTITLE = "未就学児均等割チェック結果"
            Case "S"
                strTITLE = "産前産後チェック結果"
        End Select
        '表示データ取得
        strSQL = "select "
        strSQL = strSQL & " tb1.TCD as tb1_TCD"
        strSQL = strSQL & ",tb1.HCD as tb1_HCD"
        strSQL = strSQL & ",tb1.NENDO as tb1_NENDO"
        strSQL = strSQL & ",tb1.ERRCD as tb1_ERRCD"
        strSQL = strSQL & ",tb1.様式 as tb1_様式"
        strSQL = strSQL & ",tb1.ﾁｪｯｸ内容 as tb1_ﾁｪｯｸ内容"
        strSQL = strSQL & ",tb1.左辺 as tb1_左辺"
        strSQL = strSQL & ",tb1.右辺 as tb1_右辺"
        strSQL = strSQL & ",tb1.正誤 as tb1_正誤"
        strSQL = strSQL & ",'" & strTITLE & "' as tb1_TITLE"
        strSQL = strSQL & ", hm1.TNM as hm1_TNM"
        strSQL = strSQL & ", hm1.HNM as hm1_HNM"
        strSQL = strSQL & ", tm1.TNM as tm1_TNM"
        strSQL = strSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL = strSQL & ", gm1.GENGO as gm1_GENGO"
        strSQL = strSQL & ", gm1.SDATE as gm1_SDATE"
        strSQL = strSQL & ", gm2.GENGO as gm2_GENGO"
        strSQL = strSQL & ", gm2.SDATE as gm2_SDATE"

        strSQL = strSQL & " from CHERR as tb1"
        strSQL = strSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        strSQL = strSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"
        strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' The subquery takes the first status row the database returns for the year, prefecture,
        ' insurer and DIV; if none exists it yields NULL and no rows print. Quotes in gskbn1 are
        ' doubled so the value stays inside its SQL literal.
        strSQL = strSQL _
            & "  where (Select ﾁｪｯｸＦ from 調状況Ｆ where  NENDO = tb1.NENDO  And  TCD = tb1.TCD  And  HCD = tb1.HCD  And  DIV =  '" & Replace(gskbn1, "'", "''") & "' LIMIT 1) = 1 And  tb1.TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "  And  tb1.HCD =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()   'データチェック

        ' With gikbn2 = 3, " And tb1.KBN = 3" is added; 0 adds nothing.
        If gikbn2 <> 0 Then
            strSQL = strSQL & "  And  tb1.KBN =  " & gikbn2.ToString()
        End If
        ' Quotes are doubled here as well before the value is placed between quotes.
        If gskbn3 <> "" Then
            strSQL = strSQL & "  And  tb1.正誤 =  '" & Replace(gskbn3, "'", "''") & "'"
        End If
        ' Same order as CHERR印_Print, so both reports list errors alike.
        strSQL = strSQL & "  order by tb1.tcd,tb1.hcd,tb1.kbn,tb1.errcd"
        strSQL = strSQL & ";"

        Try

            ' Uses the report file CHERR印2.rdlc in gCurrentDir.
            If PrintExec("CHERR印2", strSQL) = True Then
                CHERR印2_Print = True

            End If

        Catch ex As Exception
            Throw New Exception("CHERR印2" & ex.Message, ex)

        Finally

        End Try

        Exit Function

    End Function

End Class
