' Produces PDF reports from database rows. Each *_Print method builds one SQL query from the
' public g-prefixed fields and hands it to PrintExec, which runs the query through db, binds the
' rows to an RDLC LocalReport and writes the rendered PDF under PdfPath. Pdf_Add merges several
' PDFs that were already written into one file and deletes the input files. Callers set gdsn and
' the selection fields, call Open, which reads PdfPath and PdfUrl from AppSettings and connects,
' then run print methods and read gPdfFile and gPdfFileUrl after each one, and finally call Close.
' A print method returns False without writing a file when its query finds no rows.
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports Microsoft.Reporting.WebForms
Imports System.Data.Odbc
Imports System.Configuration

Public Class ClsPrintm
    Inherits System.Web.UI.Page

    '----------------------------------
    '共通クラス
    '----------------------------------
    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer             '都道府県番号
    ''' <summary>
    ''' Insurer number. It feeds the three-digit part of every output file name, the single-insurer
    ''' filter when gikbn1 is 0, and the choice of how far back dt_stuki reaches.
    ''' </summary>
    Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                '保険者番号
    ''' <summary>
    ''' Month value. The print queries match it against GENGO ranges for the gm2 join, and dt_stuki
    ''' is derived from it by subtracting months.
    ''' </summary>
    Public gﾈﾝｹﾞﾂ As Date                   '年月
    ''' <summary>
    ''' Year value. It filters tb1.年度, drives the eleven Wareki columns and is matched against GENGO
    ''' ranges for the gm1 join.
    ''' </summary>
    Public gﾈﾝﾄﾞ As Date                   '年度
    Public gdiv As Integer
    ''' <summary>
    ''' Selection mode used in the 未 report queries. 0 picks only gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 picks every
    ''' insurer whose 保険者マスタ.SEL is 1, and any other value makes both branches false, so no rows
    ''' match.
    ''' </summary>
    Public gikbn1 As Integer
    ''' <summary>
    ''' Optional KBN filter for CHERR印2_Print. When it is zero, rows are not filtered by KBN.
    ''' </summary>
    Public gikbn2 As Integer
    Public gikbn3 As Integer
    ''' <summary>
    ''' Check-kind code. It chooses the title text in both CHERR methods and becomes the DIV value
    ''' that CHERR印2_Print looks up in 調状況Ｆ.
    ''' </summary>
    Public gskbn1 As String
    Public gskbn2 As String
    ''' <summary>
    ''' Optional 正誤 filter for CHERR印2_Print. When it is empty or Nothing, that condition is left
    ''' out of the query.
    ''' </summary>
    Public gskbn3 As String
    ''' <summary>
    ''' Local path of the last PDF written. PrintExec and the first iteration of Pdf_Add clear it,
    ''' so after a run that produced no file it is empty.
    ''' </summary>
    Public gPdfFile As String
    Public gPdfFileUrl As String
    ''' <summary>
    ''' Prefix for the .rdlc template path. The report name is appended with no separator, so this
    ''' value must already end with one.
    ''' </summary>
    Public gCurrentDir As String
    ''' <summary>
    ''' ODBC data source name. Open passes it to db.Connect and also copies it into cm.gDsn.
    ''' </summary>
    Public gdsn As String
    '----------------------------------
    'テーブルクラスのオブジェクト宣言
    '----------------------------------
    Private gchkkey As String
    '----------------------------------
    'インスタンス
    '----------------------------------
    Dim cm As New ClsCommon2
    ''' <summary>
    ''' Shared connection object. Open and Close drive it, and PrintExec runs every report query
    ''' through it, so Open must succeed before any print method is called.
    ''' </summary>
    Dim db As New OdbcDbIf2
    '----------------------------------
    '構造体
    '----------------------------------
    Private ConFlg As Boolean = False       'DB接続中フラグ
    ''' <summary>
    ''' Output folder for generated PDFs, loaded from AppSettings in Open. File names are appended
    ''' after a "/".
    ''' </summary>
    Private PdfPath As String
    ''' <summary>
    ''' Base URL that pairs with PdfPath. It is combined with the same file name so that gPdfFileUrl
    ''' points at the file written to gPdfFile.
    ''' </summary>
    Private PdfUrl As String

#Region "DBアクセス"
#Region "接続・切断処理"
    '-----------------------------------
    'DB接続処理
    '-----------------------------------
    Public Function Open() As Boolean

        ' Returns True only after the connect call completes. Any failure is rethrown as an
        ' exception whose message starts with "Open", so False is never actually returned.
        Open = False
        ' ClsCommon2 gets the same DSN, because its helpers, such as GetWarekiR used by the print
        ' queries, run separately from this class's connection.
        cm.gDsn = gdsn

        Try
            ' The output locations are read here and nowhere else, so print methods and Pdf_Add
            ' called before Open build paths starting with Nothing.
            PdfPath = ConfigurationManager.AppSettings("PdfPath")
            PdfUrl = ConfigurationManager.AppSettings("PdfUrl")
            ' Connects using gdsn with a fixed user name and password. The -1 argument is passed
            ' through as db.Connect expects it.
            Call db.Connect(gdsn, "kokuho", "YOUR_DB_PASSWORD", -1)
            ' Tracks the open state so it can be read alongside db. Close resets it.
            ConFlg = True

            Open = True

        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)

        End Try

    End Function

    '-----------------------------------
    'DB切断処理
    '-----------------------------------
    Public Function Close() As Boolean

        ' Mirrors Open: the result is True on success, and errors surface as exceptions prefixed
        ' with "Close".
        Close = False

        Try
            Call db.Disconnect()
            ConFlg = False

            Close = True

        Catch ex As Exception
            Throw New Exception("Close " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "PDF登録処理"

    ''' <summary>
    ''' Concatenates the pages of every file in pPdf, in array order, into one new PDF under
    ''' PdfPath. Each source file is deleted after its pages are copied. On return, gPdfFile and
    ''' gPdfFileUrl point at the merged file.
    ''' </summary>
    Public Function Pdf_Add(ByVal pPdf() As String) As Boolean
        Pdf_Add = False
        Dim doc As iTextSharp.text.Document = Nothing
        Dim cpy As iTextSharp.text.pdf.PdfCopy = Nothing
        Dim pdfname As String
        ' The name is "Pdfg" plus the insurer number padded to three digits plus a timestamp. For
        ' insurer 5 that gives "Pdfg005" followed by the time digits and ".pdf". The "g" keeps
        ' these names apart from PrintExec's "Pdf" files.
        pdfname = "Pdfg" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & DateTime.Now.ToString("yyyyMMddhhmmssfff") & ".pdf"

        Try
            ' With an empty array the loop body never runs. No file is written, yet the path
            ' fields are still set below and True is returned.
            For i As Integer = 0 To pPdf.Count - 1
                ' The target document and the copier are created lazily on the first source file,
                ' so one output file collects every input.
                If i = 0 Then
                    gPdfFile = ""
                    gPdfFileUrl = ""
                    doc = New iTextSharp.text.Document
                    ' PdfCopy writes straight to the FileStream, and closing cpy in Finally also
                    ' closes this stream.
                    cpy = New iTextSharp.text.pdf.PdfCopy(doc, New FileStream(PdfPath & "/" & pdfname, FileMode.Create))

                    ' The document must be open before metadata or pages are added. The fixed
                    ' placeholder strings become the PDF's info fields.
                    doc.Open()
                    doc.AddKeywords("Keywords")
                    doc.AddAuthor("Author")
                    doc.AddTitle("Title")
                    doc.AddCreator("Creator")
                    doc.AddSubject("Subject")
                    doc.AddProducer()
                End If
                ' Each source file is opened by path, and every page from 1 to NumberOfPages is
                ' imported in order.
                Dim reader As iTextSharp.text.pdf.PdfReader = New iTextSharp.text.pdf.PdfReader(pPdf(i))
                For page As Integer = 1 To reader.NumberOfPages
                    Dim page1 As iTextSharp.text.pdf.PdfImportedPage = cpy.GetImportedPage(reader, page)
                    cpy.AddPage(page1)
                Next
                ' Form fields are copied only when the source has an AcroForm; otherwise only the
                ' page content is carried over.
                If Not IsNothing(reader.AcroForm) Then
                    cpy.CopyAcroForm(reader)
                End If
                ' The reader is closed before File.Delete so the source file is no longer held
                ' open when it is removed.
                reader.Close()
                reader = Nothing
                'ファイルを削除する
                File.Delete(pPdf(i))
            Next
            ' The paths are published only after every input was merged. An exception skips this,
            ' and the fields stay cleared from the first iteration.
            gPdfFile = PdfPath & "/" & pdfname
            gPdfFileUrl = PdfUrl & "/" & pdfname

            Pdf_Add = True

        Catch ex As Exception
            ' The original exception is kept as InnerException, and the message is prefixed with
            ' the method name.
            Throw New Exception("Pdf_Add " & ex.Message, ex)
        Finally
            ' The copier is closed before the document so the output file is finalized. This runs
            ' on success and on failure, whenever the objects were created.
            If Not IsNothing(cpy) Then
                cpy.Close()
            End If
            If Not IsNothing(doc) Then
                doc.Close()
            End If

        End Try

    End Function

    '-----------------------------------
    'PDF作成
    '-----------------------------------
    Public Function PrintExec(ByVal pFormat As String, ByVal pSql As String) As Boolean
        ' Runs pSql and renders its first result table through the template gCurrentDir & pFormat
        ' & ".rdlc". It returns True only when a PDF was written. Zero rows gives False with
        ' gPdfFile and gPdfFileUrl left empty.
        PrintExec = False
        Dim ret As Boolean = False
        Dim ds As New DataSet("DataSet1")
        Dim rsds As New ReportDataSource

        ' The outputs are cleared first so a caller never sees the previous report's file after a
        ' run that wrote nothing.
        gPdfFile = ""
        gPdfFileUrl = ""

        Try
            ' The DataSet created above is replaced by the one the query returns. Only Tables(0)
            ' is used.
            ds = db.ExecuteSql3(pSql, -1)

            ' With no rows, no report or file is produced. Exit Function still passes through
            ' Finally, and the result stays False.
            If ds.Tables(0).Rows.Count = 0 Then
                ds.Dispose()
                Exit Function
            End If

            Dim report As New LocalReport
            ' For example, with pFormat "CHERR印" the template is gCurrentDir followed by
            ' "CHERR印.rdlc".
            report.ReportPath = gCurrentDir & pFormat & ".rdlc"
            ' The data source name must equal the dataset name defined inside the .rdlc. Every
            ' report shown here binds to "DataSet1".
            rsds.Name = "DataSet1"
            ' The report fields read the column aliases produced by the SQL, such as tb1_M011 and
            ' hm1_TNM, so renaming an alias breaks the matching template field.
            rsds.Value = ds.Tables(0)

            report.DataSources.Add(rsds)

            report.Refresh()
            ' Rendering to "PDF" returns the whole file as a byte array, which is then written in
            ' one call.
            Dim bytes As Byte() = report.Render("PDF")
            Dim pdfname As String
            ' The name is "Pdf" plus the three-digit insurer number plus a timestamp down to
            ' milliseconds, so repeated calls in the same session get distinct names.
            pdfname = "Pdf" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & DateTime.Now.ToString("yyyyMMddhhmmssfff") & ".pdf"
            Dim f As New FileStream(PdfPath & "/" & pdfname, FileMode.Create)
            f.Write(bytes, 0, bytes.Length)
            f.Close()
            f.Dispose()

            ' The local path and URL share the same file name, so they always refer to the same
            ' file.
            gPdfFile = PdfPath & "/" & pdfname
            gPdfFileUrl = PdfUrl & "/" & pdfname

            ret = True

        Catch ex As Exception
            ' Only "PrintExec" is put in front here, so the inner exception carries the real
            ' cause.
            Throw New Exception("PrintExec", ex)
        Finally
            rsds = Nothing
            ' The DataSet is disposed on every path, including the early exit for zero rows.
            ds.Dispose()
        End Try

        PrintExec = ret
    End Function

    '-----------------------------------
    '未繰入金額印PDF作成
    '-----------------------------------
    Public Function 未繰入金額印_Print() As Boolean
        未繰入金額印_Print = False
        Dim Sql As String = ""
        Sql = "select "
        ' The query returns one row per matching 繰入金額 record. The tb1_ columns come straight from
        ' the table, and the remaining columns add display labels and joined master data.
        Sql = Sql & " tb1.M011 as tb1_M011"                                 'M011.対象者数（推計）_税者８条
        Sql = Sql & ",tb1.年度 as tb1_年度"
        Sql = Sql & ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql = Sql & ",tb1.保険者番号 as tb1_保険者番号"
        Sql = Sql & ",tb1.省令8条 as tb1_省令8条"                           '省令8条適用
        Sql = Sql & ",tb1.M012 as tb1_M012"                                 'M012.世帯数（推計）_税者８条
        Sql = Sql & ",tb1.M013 as tb1_M013"                                 'M013.納付月_掲示者８条
        Sql = Sql & ",tb1.M014 as tb1_M014"                                 'M014.一般被保険者均等割額
        Sql = Sql & ",tb1.M015 as tb1_M015"                                 'M015.一般被保険者平等割額
        Sql = Sql & ",tb1.M021 as tb1_M021"                                 'M021.対象者数（推計）_法税者
        Sql = Sql & ",tb1.M022 as tb1_M022"                                 'M022.世帯数（推計）
        Sql = Sql & ",tb1.M023 as tb1_M023"                                 'M023.未就学児均等割額
        Sql = Sql & ",tb1.M024 as tb1_M024"                                 'M024.未就学児平等額
        Sql = Sql & ",tb1.M031 as tb1_M031"
        Sql = Sql & ",tb1.M032 as tb1_M032"
        Sql = Sql & ",tb1.M033 as tb1_M033"
        Sql = Sql & ",tb1.M034 as tb1_M034"
        Sql = Sql & ",tb1.M035 as tb1_M035"
        ' The Japanese-era labels are computed in VB and embedded as literal string columns, with
        ' spaces removed, so every row carries the same eleven labels for gﾈﾝﾄﾞ and for one to
        ' five years before and after it.
        Sql = Sql & ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"                 '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki1"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki2"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki3"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki4"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki5"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki01"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki02"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki03"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki04"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki05"     '和暦変換
        ' These come from the insurer and prefecture masters. They are null when there is no
        ' matching master row, because the joins are left joins.
        Sql = Sql & ", hm1.TNM as hm1_TNM"
        Sql = Sql & ", hm1.HNM as hm1_HNM"
        Sql = Sql & ", tm1.TNM as tm1_TNM"
        ' Shows the old insurer code when oldhcd is positive and the current hcd otherwise,
        ' zero-padded to three digits. For example, hcd 7 with oldhcd 0 gives "007".
        Sql = Sql & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        ' The print flag and check date/time come from the 調状況Ｆ status rows for DIV 'M'. The time
        ' is formatted as 24-hour HH:MI:SS text.
        Sql = Sql & ", jm1.印刷Ｆ as jm1_印刷F"
        Sql = Sql & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        Sql = Sql & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' The era name and start date are taken for three reference dates: gﾈﾝﾄﾞ for gm1, gﾈﾝｹﾞﾂ
        ' for gm2 and dt_stuki for gm3.
        Sql = Sql & ", gm1.GENGO as gm1_GENGO"
        Sql = Sql & ", gm1.SDATE as gm1_SDATE"
        Sql = Sql & ", gm2.GENGO as gm2_GENGO"
        Sql = Sql & ", gm2.SDATE as gm2_SDATE"
        Sql = Sql & ", gm3.GENGO as gm3_GENGO"
        Sql = Sql & ", gm3.SDATE as gm3_SDATE"

        ' VB's And binds tighter than Or, so the test is (1 to 299) or 0 or 999. Those insurer
        ' numbers reach back three months from gﾈﾝｹﾞﾂ, and any other number reaches back two. For
        ' example, insurer 150 gets three months back and insurer 300 gets two.
        Dim dt_stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' CStr writes the date in the current culture's default text format, unlike the yyyyMMdd
        ' strings used in the GENGO joins.
        Sql = Sql & ",'" & CStr(dt_stuki) & "' as stuki"                                      '月別ﾁｪｯｸ

        ' The source table is 繰入金額. Each row is combined with its insurer, prefecture and status
        ' rows and with the three era lookups.
        Sql = Sql & " from 繰入金額 as tb1"
        ' Insurer master rows are matched on both the prefecture and insurer numbers, so the same
        ' insurer number in another prefecture is not picked up.
        Sql = Sql & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        Sql = Sql & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping on every selected column collapses duplicate status rows before the join. Only
        ' DIV 'M' rows for the same year, prefecture and insurer are attached.
        Sql = Sql & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='M'"
        ' GENGO holds date ranges as yyyyMMdd text. The row whose SDATE–EDATE range contains the
        ' formatted gﾈﾝﾄﾞ supplies gm1, and compared as strings this ordering matches date order.
        Sql = Sql & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        ' Same range lookup as gm1, but keyed on gﾈﾝｹﾞﾂ.
        Sql = Sql & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' Same range lookup, keyed on the dt_stuki date computed above.
        Sql = Sql & " left join GENGO as gm3 on gm3.SDATE <= '" & dt_stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & dt_stuki.ToString("yyyyMMdd") & "'"
        ' gﾈﾝﾄﾞ is concatenated directly, so its text form follows the culture's date format. The
        ' filter keeps rows for the year and prefecture, applies the gikbn1 insurer mode, and then
        ' keeps only insurers whose 未様式選択表 row has Y繰入金額 = 1 for that year.
        Sql = Sql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" &
                    "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() &
                    "   and   (( " & gikbn1 & " = 0   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")  or  ( " & gikbn1 & " = 1   and   " &
                    " (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号   and   " &
                    "HCD = tb1.保険者番号)  = 1))" &
                    "    and    (select Y繰入金額 from 未様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1"
        ' Rows come out in insurer-number order, which sets the page order in the rendered PDF.
        Sql = Sql & " ORDER BY tb1.保険者番号 "
        Sql = Sql & ";"


        Try
            ' PrintExec's result is passed through, so False here means the query matched no rows.
            If PrintExec("未繰入金額印", Sql) = True Then
                未繰入金額印_Print = True
            End If

        Catch ex As Exception
            ' The report name is placed in front of the inner message, so a failure reads as the
            ' report name followed by "PrintExec".
            Throw New Exception("未繰入金額印" & ex.Message, ex)
        End Try

    End Function

    '-----------------------------------
    '未様式M02印PDF作成
    '-----------------------------------
    Public Function 未02印_Print() As Boolean
        未02印_Print = False
        ' Same query pattern as 未繰入金額印_Print, but the source table is 様式2M and the selection flag
        ' column is Y02.
        Dim Sql As String = ""
        Sql = "select "
        Sql = Sql & " tb1.都道府県番号 as tb1_都道府県番号"
        Sql = Sql & ",tb1.保険者番号 as tb1_保険者番号"
        Sql = Sql & ",tb1.M011 as tb1_M011"                                 'M011.対象者数（推計）_税者８条
        Sql = Sql & ",tb1.M012 as tb1_M012"                                 'M012.世帯数（推計）_税者８条
        Sql = Sql & ",tb1.M017 as tb1_M017"                                 'M017.前期高齢者納付金額
        Sql = Sql & ",tb1.M018 as tb1_M018"                                 'M018.後期高齢者支援金額
        Sql = Sql & ",tb1.M019 as tb1_M019"                                 'M019.合計額
        Sql = Sql & ",tb1.M020 as tb1_M020"                                 'M020.合計額
        Sql = Sql & ",tb1.M021 as tb1_M021"                                 'M021.合計額
        Sql = Sql & ",tb1.M031 as tb1_M031"
        Sql = Sql & ",tb1.M032 as tb1_M032"
        Sql = Sql & ",tb1.省令8条 as tb1_省令8条"                           '省令8条適用
        Sql = Sql & ",tb1.年度 as tb1_年度"
        Sql = Sql & ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"                 '和暦変換
        ' Turns the M013 date into era text, using the GENGO row whose range contains it. The year
        ' in the era is the M013 year minus the first four characters of SDATE plus 1, and year,
        ' month and day are each padded with spaces to two characters. For example, an M013 year
        ' two above SDATE's year, in month 4, day 9, gives the era name followed by " 3年 4月 9日".
        Sql = Sql & ",(SELECT gengo || Right('  ' || to_char((to_number(to_char(tb1.M013,'YYYY'),'9999') - to_number(SUBSTR(SDATE,1,4),'9999') + 1),'FM99'),2) || '年'" & _
                    " || Right('  ' || to_number(to_char(tb1.M013,'MM'),'FM99'),2) || '月'" & _
                    " || Right('  ' || to_number(to_char(tb1.M013,'DD'),'FM99'),2) || '日'" & _
                    " FROM GENGO Where SDATE <= to_char(tb1.M013,'YYYYMMDD') AND EDATE >= to_char(tb1.M013,'YYYYMMDD')) as tb1_M013"       '納期限(和暦変換)
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki1"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki2"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki3"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki4"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki5"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki01"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki02"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki03"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki04"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki05"     '和暦変換
        Sql = Sql & ", hm1.TNM as hm1_TNM"
        Sql = Sql & ", hm1.HNM as hm1_HNM"
        Sql = Sql & ", tm1.TNM as tm1_TNM"
        Sql = Sql & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        Sql = Sql & ", jm1.印刷Ｆ as jm1_印刷F"
        Sql = Sql & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        Sql = Sql & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        Sql = Sql & ", gm1.GENGO as gm1_GENGO"
        Sql = Sql & ", gm1.SDATE as gm1_SDATE"
        Sql = Sql & ", gm2.GENGO as gm2_GENGO"
        Sql = Sql & ", gm2.SDATE as gm2_SDATE"
        Sql = Sql & ", gm3.GENGO as gm3_GENGO"
        Sql = Sql & ", gm3.SDATE as gm3_SDATE"

        ' Same rule as in 未繰入金額印_Print: insurers 0, 1 to 299 and 999 reach back three months, and
        ' all others reach back two.
        Dim dt_stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        Sql = Sql & ",'" & CStr(dt_stuki) & "' as stuki"                                      '月別ﾁｪｯｸ


        ' The joins and era lookups are the same as in 未繰入金額印_Print; only the table and the
        ' selection flag differ.
        Sql = Sql & " from 様式2M as tb1"
        Sql = Sql & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        Sql = Sql & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        Sql = Sql & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='M'"
        Sql = Sql & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql = Sql & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql = Sql & " left join GENGO as gm3 on gm3.SDATE <= '" & dt_stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & dt_stuki.ToString("yyyyMMdd") & "'"
        ' The gikbn1 mode works as before. Values other than 0 and 1 select nothing, so the call
        ' returns False.
        Sql = Sql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" &
                    "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() &
                    "   and   (( " & gikbn1 & " = 0   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")  or  ( " & gikbn1 & " = 1   and   " &
                    " (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号   and   " &
                    "HCD = tb1.保険者番号)  = 1))" &
                    "    and    (select Y02 from 未様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1"
        Sql = Sql & " ORDER BY tb1.保険者番号 "
        Sql = Sql & ";"

        Try
            ' The template "未02印.rdlc" must declare every alias built above.
            If PrintExec("未02印", Sql) = True Then
                未02印_Print = True
            End If

        Catch ex As Exception
            ' The message is prefixed with the report name so the caller can tell which report
            ' failed.
            Throw New Exception("未02印" & ex.Message, ex)
        End Try

    End Function

    '-----------------------------------
    '未様式M07印PDF作成
    '-----------------------------------
    Public Function 未07印_Print() As Boolean
        未07印_Print = False
        ' Builds the 様式7M report with the same structure. Both M013 and M031 are returned as
        ' era-formatted dates rather than raw values.
        Dim Sql As String = ""
        Sql = "select "
        Sql = Sql & " tb1.年度 as tb1_年度"
        Sql = Sql & ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql = Sql & ",tb1.保険者番号 as tb1_保険者番号"
        Sql = Sql & ",tb1.M011 as tb1_M011"                                 'M011.対象者数（推計）_税者８条
        Sql = Sql & ",tb1.M012 as tb1_M012"                                 'M012.世帯数（推計）_税者８条
        Sql = Sql & ",tb1.M017 as tb1_M017"                                 'M017.前期高齢者納付金額
        Sql = Sql & ",tb1.M018 as tb1_M018"                                 'M018.後期高齢者支援金額
        Sql = Sql & ",tb1.M019 as tb1_M019"                                 'M019.合計額
        Sql = Sql & ",tb1.M020 as tb1_M020"                                 'M020.合計額
        Sql = Sql & ",tb1.M021 as tb1_M021"                                 'M021.合計額
        Sql = Sql & ",tb1.M034 as tb1_M034"                                     '地方税
        Sql = Sql & ",tb1.M035 as tb1_M035"                                     '地方税額
        Sql = Sql & ",tb1.省令8条 as tb1_省令8条"                           '省令8条適用
        Sql = Sql & ",tb1.M036 as tb1_M036"
        Sql = Sql & ",tb1.M037 as tb1_M037"
        Sql = Sql & ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"                 '和暦変換
        ' Era formatting of M013, identical to the expression in 未02印_Print.
        Sql = Sql & ",(SELECT gengo || Right('  ' || to_char((to_number(to_char(tb1.M013,'YYYY'),'9999') - to_number(SUBSTR(SDATE,1,4),'9999') + 1),'FM99'),2) || '年'" & _
                    " || Right('  ' || to_number(to_char(tb1.M013,'MM'),'FM99'),2) || '月'" & _
                    " || Right('  ' || to_number(to_char(tb1.M013,'DD'),'FM99'),2) || '日'" & _
                    " FROM GENGO Where SDATE <= to_char(tb1.M013,'YYYYMMDD') AND EDATE >= to_char(tb1.M013,'YYYYMMDD')) as tb1_M013"       '納期限(和暦変換)
        ' The same era formatting applied to M031. Its alias tb1_M031 carries text, not a date.
        Sql = Sql & ",(SELECT gengo || Right('  ' || to_char((to_number(to_char(tb1.M031,'YYYY'),'9999') - to_number(SUBSTR(SDATE,1,4),'9999') + 1),'FM99'),2) || '年'" & _
                    " || Right('  ' || to_number(to_char(tb1.M031,'MM'),'FM99'),2) || '月'" & _
                    " || Right('  ' || to_number(to_char(tb1.M031,'DD'),'FM99'),2) || '日'" & _
                    " FROM GENGO Where SDATE <= to_char(tb1.M031,'YYYYMMDD') AND EDATE >= to_char(tb1.M031,'YYYYMMDD')) as tb1_M031"       '納期限(和暦変換)
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki1"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki2"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki3"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki4"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki5"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki01"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki02"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki03"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki04"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki05"     '和暦変換
        Sql = Sql & ", hm1.TNM as hm1_TNM"
        Sql = Sql & ", hm1.HNM as hm1_HNM"
        Sql = Sql & ", tm1.TNM as tm1_TNM"
        Sql = Sql & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        Sql = Sql & ", jm1.印刷Ｆ as jm1_印刷F"
        Sql = Sql & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        Sql = Sql & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        Sql = Sql & ", gm1.GENGO as gm1_GENGO"
        Sql = Sql & ", gm1.SDATE as gm1_SDATE"
        Sql = Sql & ", gm2.GENGO as gm2_GENGO"
        Sql = Sql & ", gm2.SDATE as gm2_SDATE"
        Sql = Sql & ", gm3.GENGO as gm3_GENGO"
        Sql = Sql & ", gm3.SDATE as gm3_SDATE"

        ' Same three-month or two-month look-back rule as the other 未 reports.
        Dim dt_stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        Sql = Sql & ",'" & CStr(dt_stuki) & "' as stuki"                                      '月別ﾁｪｯｸ


        ' 様式7M rows go through the same joins. The selection flag column used is Y07.
        Sql = Sql & " from 様式7M as tb1"
        Sql = Sql & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        Sql = Sql & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        Sql = Sql & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='M'"
        Sql = Sql & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql = Sql & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql = Sql & " left join GENGO as gm3 on gm3.SDATE <= '" & dt_stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & dt_stuki.ToString("yyyyMMdd") & "'"
        ' The filter structure is unchanged from the other 未 reports; only the 未様式選択表 column
        ' differs (Y07).
        Sql = Sql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" &
                    "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() &
                    "   and   (( " & gikbn1 & " = 0   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")  or  ( " & gikbn1 & " = 1   and   " &
                    " (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号   and   " &
                    "HCD = tb1.保険者番号)  = 1))" &
                    "   and    (select Y07 from 未様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1"
        Sql = Sql & " ORDER BY tb1.保険者番号 "
        Sql = Sql & ";"

        Try
            ' Writes "未07印" output through the shared render path.
            If PrintExec("未07印", Sql) = True Then
                未07印_Print = True
            End If

        Catch ex As Exception
            Throw New Exception("未07印" & ex.Message, ex)
        End Try

    End Function

    '-----------------------------------
    '未繰印PDF作成
    '-----------------------------------
    Public Function 未繰印_Print() As Boolean
        未繰印_Print = False
        ' Prefecture-wide report. It reads every insurer row of 繰入金額表 for the year and prefecture,
        ' with no gikbn1 or 未様式選択表 filtering.
        Dim Sql As String = ""
        Sql = "select "
        Sql = Sql & " tb1.年度 as tb1_年度"
        Sql = Sql & ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql = Sql & ",tb1.保険者番号 as tb1_保険者番号"
        Sql = Sql & ",tb1.M023 as tb1_M023"
        Sql = Sql & ",tb1.M024 as tb1_M024"
        Sql = Sql & ",tb1.M025 as tb1_M025"
        Sql = Sql & ",tb1.M026 as tb1_M026"
        Sql = Sql & ",tb1.M027 as tb1_M027"
        Sql = Sql & ",tb1.M028 as tb1_M028"
        Sql = Sql & ",tb1.M035 as tb1_M035"
        Sql = Sql & ",tb1.M036 as tb1_M036"
        Sql = Sql & ",tb1.M029 as tb1_M029"
        Sql = Sql & ",tb1.M030 as tb1_M030"
        Sql = Sql & ",tb1.M031 as tb1_M031"
        Sql = Sql & ",tb1.M032 as tb1_M032"
        Sql = Sql & ",tb1.M033 as tb1_M033"
        Sql = Sql & ",tb1.M034 as tb1_M034"
        ' The tb2_ columns come from the 繰入金額計 row for the same year and prefecture, so every
        ' insurer row carries the same totals.
        Sql = Sql & ",tb2.M124 as tb2_M124"
        Sql = Sql & ",tb2.M125 as tb2_M125"
        Sql = Sql & ",tb2.M126 as tb2_M126"
        Sql = Sql & ",tb2.M127 as tb2_M127"
        Sql = Sql & ",tb2.M135 as tb2_M135"
        Sql = Sql & ",tb2.M136 as tb2_M136"
        Sql = Sql & ",tb2.M123 as tb2_M123"
        Sql = Sql & ",tb2.M128 as tb2_M128"
        Sql = Sql & ",tb2.M129 as tb2_M129"
        Sql = Sql & ",tb2.M130 as tb2_M130"
        Sql = Sql & ",tb2.M131 as tb2_M131"
        Sql = Sql & ",tb2.M132 as tb2_M132"
        Sql = Sql & ",tb2.M133 as tb2_M133"
        Sql = Sql & ",tb2.M134 as tb2_M134"
        ' The eleven Wareki labels are built the same way as in the other reports.
        Sql = Sql & ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"                 '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki1"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki2"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki3"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki4"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", 5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki5"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki01"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki02"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki03"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki04"     '和暦変換
        Sql = Sql & ",'" & cm.GetWarekiR(DateAdd("yyyy", -5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki05"     '和暦変換
        Sql = Sql & ", hm1.TNM as hm1_TNM"
        Sql = Sql & ", hm1.HNM as hm1_HNM"
        Sql = Sql & ", tm1.TNM as tm1_TNM"
        Sql = Sql & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        Sql = Sql & ", jm1.印刷Ｆ as jm1_印刷F"
        Sql = Sql & ", gm1.GENGO as gm1_GENGO"
        Sql = Sql & ", gm1.SDATE as gm1_SDATE"
        Sql = Sql & ", gm2.GENGO as gm2_GENGO"
        Sql = Sql & ", gm2.SDATE as gm2_SDATE"
        Sql = Sql & ", gm3.GENGO as gm3_GENGO"
        Sql = Sql & ", gm3.SDATE as gm3_SDATE"

        ' Same look-back rule as the other reports, used for the stuki column and the gm3 join.
        Dim dt_stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        Sql = Sql & ",'" & CStr(dt_stuki) & "' as stuki"                '月別ﾁｪｯｸ

        Sql = Sql & " from 繰入金額表 as tb1"
        ' This is an inner join, so insurer rows whose year and prefecture have no 繰入金額計 row are
        ' dropped, and the report can come out empty.
        Sql = Sql & " inner join 繰入金額計 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号"
        Sql = Sql & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        Sql = Sql & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The status comes from 調状県Ｆ and is matched on year, prefecture and DIV 'M' only. The
        ' insurer number is not part of the join, so every insurer row gets the same
        ' prefecture-level flag.
        Sql = Sql & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ from 調状県Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.DIV='M'"
        Sql = Sql & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql = Sql & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql = Sql & " left join GENGO as gm3 on gm3.SDATE <= '" & dt_stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & dt_stuki.ToString("yyyyMMdd") & "'"
        ' Insurer number 0 is excluded, so only individual insurers appear in the rows.
        Sql = Sql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" &
                    "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() &
                    "  and   tb1.保険者番号<>0"
        ' Rows are sorted ascending by insurer number.
        Sql = Sql & " ORDER BY  tb1.保険者番号 ASC"
        Sql = Sql & ";"

        Try
            ' An empty result leaves the method returning False with no file.
            If PrintExec("未繰印", Sql) = True Then
                未繰印_Print = True
            End If

        Catch ex As Exception
            Throw New Exception("未繰印" & ex.Message, ex)
        End Try

    End Function

    '-----------------------------------
    'チェックリスト_PDF作成
    '-----------------------------------
    Public Function CHERR印_Print() As Boolean
        ' Renders every CHERR row whose errcd is not empty. The title depends on gskbn1; the query
        ' has no year, prefecture or insurer filter.
        CHERR印_Print = False
        Dim Sql As String = ""
        Dim pTitle As String = ""

        '月データ(保険基盤はSEQ参照）
        Select Case gskbn1
            ' Each known code maps to a title string. An unlisted code leaves pTitle empty, and
            ' the report title column is then blank.
            Case "K"
                pTitle = "保険基盤チェック結果"
            Case "T"
                pTitle = "交付決定チェック結果"
            Case "J"
                pTitle = "保健事業チェック結果"
            Case "H"
                pTitle = "変更決定チェック結果"
            Case "M"
                pTitle = "未就学児均等割チェック結果"
        End Select

        ' The result rows are check results: the form, the check description, the left and right
        ' values, and the 正誤 column.
        Sql = "select "
        Sql = Sql & " tb1.TCD as tb1_TCD"                       '都道府県番号
        Sql = Sql & ",tb1.HCD as tb1_HCD"                       '保険者番号
        Sql = Sql & ",tb1.NENDO as tb1_NENDO"                   '年度
        Sql = Sql & ",tb1.ERRCD as tb1_ERRCD"
        Sql = Sql & ",tb1.様式 as tb1_様式"
        Sql = Sql & ",tb1.ﾁｪｯｸ内容 as tb1_ﾁｪｯｸ内容"
        Sql = Sql & ",tb1.左辺 as tb1_左辺"
        Sql = Sql & ",tb1.右辺 as tb1_右辺"
        Sql = Sql & ",tb1.正誤 as tb1_正誤"
        ' The title is embedded as a literal so the template can print it on each page.
        Sql = Sql & ",'" & pTitle & "' as tb1_TITLE"            'TITLE

        Sql = Sql & ", hm1.TNM as hm1_TNM"
        Sql = Sql & ", hm1.HNM as hm1_HNM"
        Sql = Sql & ", tm1.TNM as tm1_TNM"
        Sql = Sql & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        Sql = Sql & ", gm1.GENGO as gm1_GENGO"
        Sql = Sql & ", gm1.SDATE as gm1_SDATE"
        Sql = Sql & ", gm2.GENGO as gm2_GENGO"
        Sql = Sql & ", gm2.SDATE as gm2_SDATE"

        ' The master joins are left joins, so check rows still appear when no name exists for
        ' their codes.
        Sql = Sql & " from CHERR as tb1"
        Sql = Sql & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        Sql = Sql & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"

        '20190425 ADD
        If gﾈﾝﾄﾞ = "2019/01/01" Then
            ' For the one year value tested above, gm1 is matched on the date five months after
            ' gﾈﾝﾄﾞ instead of on gﾈﾝﾄﾞ itself, so a different GENGO row may be picked for that
            ' year.
            Sql = Sql & " left join GENGO as gm1 on gm1.SDATE <= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"
        Else
            ' For every other year, gm1 is matched on gﾈﾝﾄﾞ directly, as in CHERR印2_Print.
            Sql = Sql & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        End If

        ' gm2 is matched on gﾈﾝｹﾞﾂ in both branches.
        Sql = Sql & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' Rows are ordered by prefecture, insurer, KBN and error code, which groups each insurer's
        ' results together in the PDF.
        Sql = Sql & " where errcd <> ''" &
                    " order by tb1.tcd , tb1.hcd , tb1.kbn , tb1.errcd"
        Sql = Sql & ";"

        Try
            ' Uses the "CHERR印.rdlc" template.
            If PrintExec("CHERR印", Sql) = True Then
                CHERR印_Print = True
            End If

        Catch ex As Exception
            Throw New Exception("CHERR印" & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Check-result PDF for a single prefecture and insurer. It only includes rows whose status row
    ''' in 調状況Ｆ for DIV gskbn1 has ﾁｪｯｸＦ = 1, and it can also filter by KBN and 正誤.
    ''' </summary>
    Public Function CHERR印2_Print() As Boolean
        CHERR印2_Print = False
        Dim Sql As String = ""
        Dim pTitle As String = ""

        '月データ(保険基盤はSEQ参照）
        Select Case gskbn1
            ' The titles are the same as in CHERR印_Print; an unknown gskbn1 leaves the title
            ' blank.
            Case "K"
                pTitle = "保険基盤チェック結果"
            Case "T"
                pTitle = "交付決定チェック結果"
            Case "J"
                pTitle = "保健事業チェック結果"
            Case "H"
                pTitle = "変更決定チェック結果"
            Case "M"
                pTitle = "未就学児均等割チェック結果"
        End Select

        ' Same column list as CHERR印_Print, so both methods can feed templates with the same
        ' fields.
        Sql = "select "
        Sql = Sql & " tb1.TCD as tb1_TCD"                       '都道府県番号
        Sql = Sql & ",tb1.HCD as tb1_HCD"                       '保険者番号
        Sql = Sql & ",tb1.NENDO as tb1_NENDO"                   '年度
        Sql = Sql & ",tb1.ERRCD as tb1_ERRCD"
        Sql = Sql & ",tb1.様式 as tb1_様式"
        Sql = Sql & ",tb1.ﾁｪｯｸ内容 as tb1_ﾁｪｯｸ内容"
        Sql = Sql & ",tb1.左辺 as tb1_左辺"
        Sql = Sql & ",tb1.右辺 as tb1_右辺"
        Sql = Sql & ",tb1.正誤 as tb1_正誤"
        ' Unlike gskbn1 and gskbn3 further down, the title is embedded without doubling quotes.
        Sql = Sql & ",'" & pTitle & "' as tb1_TITLE"            'TITLE

        Sql = Sql & ", hm1.TNM as hm1_TNM"
        Sql = Sql & ", hm1.HNM as hm1_HNM"
        Sql = Sql & ", tm1.TNM as tm1_TNM"
        Sql = Sql & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        Sql = Sql & ", gm1.GENGO as gm1_GENGO"
        Sql = Sql & ", gm1.SDATE as gm1_SDATE"
        Sql = Sql & ", gm2.GENGO as gm2_GENGO"
        Sql = Sql & ", gm2.SDATE as gm2_SDATE"

        Sql = Sql & " from CHERR as tb1"
        Sql = Sql & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        Sql = Sql & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"
        Sql = Sql & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        Sql = Sql & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' The correlated subquery takes one status row (LIMIT 1) for the row's year, prefecture
        ' and insurer with DIV equal to gskbn1, and the check row is kept only if that row's ﾁｪｯｸＦ
        ' is 1. If there is no status row, the result is null and the row is excluded. gskbn1's
        ' quotes are doubled so it stays inside the SQL string.
        Sql = Sql & "  where (Select ﾁｪｯｸＦ from 調状況Ｆ where " & " NENDO = tb1.NENDO " & " And " & " TCD = tb1.TCD " & " And " & " HCD = tb1.HCD " & " And " & " DIV = " & " '" & Replace(gskbn1, "'", "''") & "'" & " LIMIT 1)" & " = 1" &
                    " And " & " tb1.TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() &
                    "  And " & " tb1.HCD =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        ' KBN 0 means every KBN. For example, gikbn2 = 2 adds "And tb1.KBN = 2".
        If gikbn2 <> 0 Then
            Sql = Sql & "  And " & " tb1.KBN =  " & gikbn2.ToString()
        End If
        ' In VB a Nothing string compares equal to "", so both leave out the 正誤 condition. Any
        ' other value is quoted with its single quotes doubled.
        If gskbn3 <> "" Then
            Sql = Sql & "  And " & " tb1.正誤 = " & " '" & Replace(gskbn3, "'", "''") & "'"
        End If

        ' The ordering matches CHERR印_Print: prefecture, insurer, KBN, then error code.
        Sql = Sql & "  order by tb1.tcd,tb1.hcd,tb1.kbn,tb1.errcd"
        Sql = Sql & ";"

        Try
            ' Uses the separate "CHERR印2.rdlc" template. It returns False when the filters leave
            ' no rows.
            If PrintExec("CHERR印2", Sql) = True Then
                CHERR印2_Print = True
            End If

        Catch ex As Exception
            Throw New Exception("CHERR印2" & ex.Message, ex)
        End Try

    End Function
#End Region
#End Region

End Class
