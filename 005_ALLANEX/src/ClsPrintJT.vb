' Builds report PDFs from database rows and can also merge several PDF files into one. Open reads
' the output folder and its URL from AppSettings and connects db with gdsn, so it must run before
' any printing; Close ends the connection. A caller sets the public g fields and calls
' JC01印_Print, which turns them into one SQL query and hands it to PrintExec. PrintExec runs the
' query, renders the matching .rdlc report to PDF and writes the file under PdfPath. After a
' successful print or merge, gPdfFile and gPdfFileUrl hold the path and URL of the written file.
Imports Microsoft.VisualBasic
Imports System.Configuration
Imports Microsoft.Reporting.WebForms
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

Public Class ClsPrintJT
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Matched against tb1.TCD in the where clause of JC01印_Print.
    ''' </summary>
    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Matched against tb1.HCD when gikbn1 is 0. It also picks the month offset for stuki and is
    ''' written as three digits into each file name, so 5 becomes 005.
    ''' </summary>
    Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Looked up in GENGO as gm2, and moved back two or three months to give stuki.
    ''' </summary>
    Public gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' Compared with tb1.NENDO, and used as the base for the four Wareki columns and the gm1 GENGO
    ''' lookup.
    ''' </summary>
    Public gﾈﾝﾄﾞ As Date
    Public gdiv As Integer
    ''' <summary>
    ''' 0 selects only the row whose HCD is gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 selects every HCD whose 保険者マスタ SEL is 1,
    ''' and any other value matches no row.
    ''' </summary>
    Public gikbn1 As Integer
    Public gikbn2 As Integer
    Public gikbn3 As Integer
    Public gskbn1 As String
    Public gskbn2 As String
    Public gskbn3 As String
    ''' <summary>
    ''' Cleared when PrintExec starts and set only after a file is fully written, so it stays empty
    ''' when nothing is printed.
    ''' </summary>
    Public gPdfFile As String               ' PDFファイル名称
    Public gPdfFileUrl As String            ' PDFファイル名称（URL）
    ''' <summary>
    ''' Joined directly in front of the report name, so it must end with its path separator.
    ''' </summary>
    Public gCurrentDir As String
    ''' <summary>
    ''' Given to db.Connect and copied into cm.gDsn by Open.
    ''' </summary>
    Public gdsn As String

    Dim gchkkey As String
    Dim cm As New ClsCommon2
    ''' <summary>
    ''' One connection shared by every query in this class; Open must connect it before PrintExec
    ''' runs.
    ''' </summary>
    Dim db As New OdbcDbIf2
    Dim ConFlg As Boolean = False
    ''' <summary>
    ''' Filled by Open; each output file is written to PdfPath + "/" + its name.
    ''' </summary>
    Private PdfPath As String       ' テンポラリフォルダ
    ''' <summary>
    ''' Filled by Open; the same file name is appended to it to build gPdfFileUrl.
    ''' </summary>
    Private PdfUrl As String        ' テンポラリフォルダ

    ''' <summary>
    ''' データベースオープン
    ''' </summary>
    Public Function Open() As Boolean
        Dim rtn As Boolean = False
        cm.gDsn = gdsn
        Try
            PdfPath = ConfigurationManager.AppSettings("PdfPath")
            PdfUrl = ConfigurationManager.AppSettings("PdfUrl")

            db.Connect(gdsn)
            ConFlg = True

            rtn = True

        Catch ex As Exception
            ' Any failure, including one from db.Connect, is rethrown with Open prefixed and the
            ' cause kept as the inner exception, so the method never returns False.
            Throw New Exception("Open " + ex.Message, ex)
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' データベースクローズ
    ''' </summary>
    Public Function Close() As Boolean
        Dim rtn As Boolean = False
        Try
            db.Disconnect()
            ConFlg = False

            rtn = True

        Catch ex As Exception
            ' As in Open, a failure is rethrown rather than returned as False.
            Throw New Exception("Close " + ex.Message, ex)
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' PDFファイル追加
    ''' </summary>
    Public Function Pdf_Add(pPdf() As String) As Boolean
        Dim rtn As Boolean = False

        Dim doc As Document = Nothing
        Dim writer As PdfCopy = Nothing
        ' The name is Pdfg, then the three-digit gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, then a 17-digit timestamp down to
        ' milliseconds, then .pdf; a gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ of 12 gives Pdfg012 plus the stamp.
        Dim PDFNM As String = "Pdfg" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & DateTime.Now.ToString("yyyyMMddhhmmssfff") & ".pdf"   ' PDF名称
        Try
            For i As Integer = 0 To pPdf.Count - 1
                ' The output document is opened only once, on the first input, so the pages of
                ' every later input go into the same file in array order.
                If i = 0 Then
                    gPdfFile = ""
                    gPdfFileUrl = ""
                    doc = New Document
                    writer = New PdfCopy(doc, New System.IO.FileStream(PdfPath + "/" + PDFNM, IO.FileMode.Create))
                    doc.Open()
                    doc.AddKeywords("Keywords")
                    doc.AddAuthor("Author")
                    doc.AddTitle("Title")
                    doc.AddCreator("Creator")
                    doc.AddSubject("Subject")
                    doc.AddProducer()
                End If
                Dim reader As New PdfReader(pPdf(i))
                Try
                    ' PdfReader numbers pages from 1, so the loop runs from 1 to NumberOfPages
                    ' inclusive.
                    For page As Integer = 1 To reader.NumberOfPages
                        Dim Page1 As PdfImportedPage = writer.GetImportedPage(reader, page)
                        writer.AddPage(Page1)
                    Next
                    ' Form fields are copied only for inputs that have an AcroForm.
                    If IsNothing(reader.AcroForm) = False Then
                        writer.CopyAcroForm(reader)
                    End If
                Finally
                    ' Closing in Finally releases the input file even when copying fails, and the
                    ' delete that follows needs the file released.
                    reader.Close()
                    reader = Nothing
                End Try

                '削除
                System.IO.File.Delete(pPdf(i))
            Next

            ' Set only after every input is merged and deleted; an exception skips this line and
            ' leaves both fields empty, since they were cleared on the first input.
            gPdfFile = PdfPath + "/" + PDFNM
            gPdfFileUrl = PdfUrl + "/" + PDFNM
            rtn = True

        Catch ex As Exception
            Throw New Exception("Pdf_Add " + ex.Message, ex)
        Finally
            ' writer is closed before doc. Both closes run on success and on failure, and closing
            ' is what finishes the merged file.
            If IsNothing(writer) = False Then
                writer.Close()
            End If
            If IsNothing(doc) = False Then
                doc.Close()
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' PDF印刷
    ''' </summary>
    Public Function PrintExec(ByVal pFormat As String, ByVal pSql As String) As Boolean
        Dim rtn As Boolean = False

        Dim ds As New DataSet("DataSet1")
        Dim rd As New ReportDataSource
        gPdfFile = ""
        gPdfFileUrl = ""
        Try
            ds = db.ExecuteSql3(pSql)
            ' No rows means no PDF: the method returns False and gPdfFile stays empty.
            If ds.Tables(0).Rows.Count = 0 Then
                ds.Dispose()
                Return rtn
            End If

            Dim rp As New LocalReport
            ' For pFormat JC01印 the report file is gCurrentDir followed by JC01印.rdlc.
            rp.ReportPath = gCurrentDir + pFormat + ".rdlc"
            ' This data source name must match the dataset name defined in the .rdlc file, or
            ' rendering fails.
            rd.Name = "DataSet1"
            rd.Value = ds.Tables(0)
            rp.DataSources.Add(rd)
            rp.Refresh()

            Dim byt() As Byte
            ' Render returns the whole PDF as one byte array, which is written to disk unchanged
            ' below.
            byt = rp.Render("PDF")

            ' Same pattern as in Pdf_Add but with the prefix Pdf, so merged and single files never
            ' share a name.
            Dim PDFNM As String = "Pdf" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & DateTime.Now.ToString("yyyyMMddhhmmssfff") & ".pdf"   ' PDF名称
            Dim fs As FileStream = New FileStream(PdfPath + "/" + PDFNM, FileMode.Create)
            fs.Write(byt, 0, byt.Length)
            fs.Close()
            fs.Dispose()

            gPdfFile = PdfPath + "/" + PDFNM
            gPdfFileUrl = PdfUrl + "/" + PDFNM
            rtn = True

        Catch ex As Exception
            ' Unlike the other methods, the message here is only PrintExec; the cause is found
            ' only in the inner exception.
            Throw New Exception("PrintExec", ex)
        Finally
            rd = Nothing
            ds.Dispose()
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Builds the JC01印 query from the public g fields and prints it through PrintExec. Returns
    ''' True only when rows were found and the PDF was written.
    ''' </summary>
    Public Function JC01印_Print() As Boolean
        Dim rtn As Boolean = False
        Dim swhere As String

        swhere = ""
        ' Each column is aliased with its table prefix, such as tb2_J0147, so columns from tb1 and
        ' tb2 cannot collide in the DataTable.
        swhere = "select "
        swhere += " tb1.NENDO as tb1_NENDO"
        swhere += ",tb1.TCD as tb1_TCD"
        swhere += ",tb1.HCD as tb1_HCD"
        swhere += ",tb1.J0116 as tb1_J0116"
        swhere += ",tb1.J0118 as tb1_J0118"
        swhere += ",tb1.J0119 as tb1_J0119"
        swhere += ",tb1.J0120 as tb1_J0120"
        swhere += ",tb2.J0147 as tb2_J0147"
        swhere += ",tb2.J0148 as tb2_J0148"
        swhere += ",tb2.J0149 as tb2_J0149"
        swhere += ",tb2.J0150 as tb2_J0150"
        swhere += ",tb2.J0151 as tb2_J0151"
        swhere += ",tb2.J0152 as tb2_J0152"
        swhere += ",tb2.J0153 as tb2_J0153"
        swhere += ",tb2.J0154 as tb2_J0154"
        swhere += ",tb2.J0155 as tb2_J0155"
        swhere += ",tb2.J0171 as tb2_J0171"
        swhere += ",tb2.J0172 as tb2_J0172"
        swhere += ",tb2.J0173 as tb2_J0173"
        swhere += ",tb2.J0174 as tb2_J0174"
        swhere += ",tb2.J0175 as tb2_J0175"
        swhere += ",tb2.J0176 as tb2_J0176"
        swhere += ",tb2.J0146 as tb2_J0146"
        swhere += ",tb2.J0127 as tb2_J0127"
        swhere += ",tb2.J0128 as tb2_J0128"
        swhere += ",tb2.J0129 as tb2_J0129"
        swhere += ",tb2.J0130 as tb2_J0130"
        swhere += ",tb2.J0131 as tb2_J0131"
        swhere += ",tb2.J0132 as tb2_J0132"
        swhere += ",tb2.J0133 as tb2_J0133"
        swhere += ",tb2.J0134 as tb2_J0134"
        swhere += ",tb2.J0135 as tb2_J0135"
        swhere += ",tb2.J0156 as tb2_J0156"
        swhere += ",tb2.J0157 as tb2_J0157"
        swhere += ",tb2.J0158 as tb2_J0158"
        swhere += ",tb2.J0159 as tb2_J0159"
        swhere += ",tb2.J0160 as tb2_J0160"
        swhere += ",tb2.J0161 as tb2_J0161"
        swhere += ",tb2.J0126 as tb2_J0126"
        swhere += ",tb2.J0137 as tb2_J0137"
        swhere += ",tb2.J0138 as tb2_J0138"
        swhere += ",tb2.J0139 as tb2_J0139"
        swhere += ",tb2.J0140 as tb2_J0140"
        swhere += ",tb2.J0141 as tb2_J0141"
        swhere += ",tb2.J0142 as tb2_J0142"
        swhere += ",tb2.J0143 as tb2_J0143"
        swhere += ",tb2.J0144 as tb2_J0144"
        swhere += ",tb2.J0145 as tb2_J0145"
        swhere += ",tb2.J0165 as tb2_J0165"
        swhere += ",tb2.J0166 as tb2_J0166"
        swhere += ",tb2.J0167 as tb2_J0167"
        swhere += ",tb2.J0168 as tb2_J0168"
        swhere += ",tb2.J0169 as tb2_J0169"
        swhere += ",tb2.J0136 as tb2_J0136"
        swhere += ",tb2.J0241 as tb2_J0241"
        swhere += ",tb2.J0242 as tb2_J0242"
        swhere += ",tb2.J0243 as tb2_J0243"
        swhere += ",tb2.J0244 as tb2_J0244"
        ' DIV is read per row from the 保険者マスタ row with the same TCD and HCD.
        swhere += ",(select DIV from 保険者マスタ where  TCD=tb1.TCD  and  HCD=tb1.HCD) as DIV"
        ' The Wareki columns are the same in every row: the text cm.GetWareki returns for gﾈﾝﾄﾞ
        ' moved by -2, -1, 0 and +1 years, with spaces removed, placed in the SQL as quoted
        ' literals.
        swhere += ",'" & cm.GetWareki(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki02"
        ' For this one gﾈﾝﾄﾞ value, Wareki01 is fixed text instead of the GetWareki result for the
        ' previous year.
        If gﾈﾝﾄﾞ = "2020/01/01" Then
            swhere += ",'令和元' as Wareki01"
        Else
            swhere += ",'" & cm.GetWareki(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki01"
        End If
        swhere += ",'" & cm.GetWareki(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"
        swhere += ",'" & cm.GetWareki(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki1"
        '20170424　追加　>>>
        swhere += ", hm1.TNM as hm1_TNM"
        ' hm1_hcd below uses oldhcd when it is positive and hcd otherwise, padded to three digits,
        ' so an hcd of 7 with no oldhcd gives 007.
        swhere += ", hm1.HNM as hm1_HNM"
        '20170424　追加　<<<
        '20170511　追加　>>>
        swhere += ", tm1.TNM as tm1_TNM"
        '20170511　追加　<<<
        swhere += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        ' gm1, gm2 and gm3 are the GENGO rows found for gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ and stuki, joined below.
        swhere += ", gm1.GENGO as gm1_GENGO"
        swhere += ", gm1.SDATE as gm1_SDATE"

        swhere += ", gm2.GENGO as gm2_GENGO"
        swhere += ", gm2.SDATE as gm2_SDATE"
        swhere += ", gm3.GENGO as gm3_GENGO"
        swhere += ", gm3.SDATE as gm3_SDATE"

        '20210512
        Dim d As Date
        ' For gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ values 0, 1 to 299 and 999 this goes back three months from gﾈﾝｹﾞﾂ, and
        ' for all others two. A gﾈﾝｹﾞﾂ in month 6 gives month 3 for a value of 12 and month 4 for
        ' a value of 500.
        d = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        swhere += ",'" & d & "' as stuki"

        swhere += " from JCY0101 as tb1"
        ' The inner join keeps only rows that have a JCY0102 match on NENDO, TCD and HCD. The left
        ' joins below keep a row even when no master or GENGO row exists, leaving those columns
        ' null.
        swhere += " inner join JCY0102 as tb2 on tb1.NENDO =  tb2.NENDO and tb1.TCD =  tb2.TCD and tb1.HCD =  tb2.HCD"

        '20170424　追加　>>>
        swhere += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        '20170424　追加　<<<

        '20170511　追加　>>>
        swhere += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"
        '20170511　追加　<<<

        ' 20190314 届書日付の年号は元号マスタを正しく参照していない課題対応-ST-- >>>
        If gﾈﾝﾄﾞ = "2019/01/01" Then
            ' For this one gﾈﾝﾄﾞ value, the era is looked up five months after gﾈﾝﾄﾞ; for every
            ' other value, at gﾈﾝﾄﾞ itself. Dates are compared as yyyyMMdd text against SDATE and
            ' EDATE, with both ends inclusive.
            swhere += " left join GENGO as gm1 on gm1.SDATE <= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"
        Else
            swhere += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        End If
        ' 20190314 届書日付の年号は元号マスタを正しく参照していない課題対応-ED-- <<<
        swhere += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' gm3 uses the same date range test, applied to stuki.
        swhere += " left join GENGO as gm3 on gm3.SDATE <= '" & d.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & d.ToString("yyyyMMdd") & "'"

        ' gikbn1 is written in as a number on both sides. A value of 1, for example, makes the
        ' first branch 1 = 0 false and the second 1= 1 true. Either way, the between filter limits
        ' HCD to 1 through 299.
        swhere += "  where tb1.NENDO =  '" & gﾈﾝﾄﾞ & "'  and  tb1.TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and  ((tb1.HCD =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & "  and   " & gikbn1.ToString & " = 0) or ( (select SEL from 保険者マスタ where  TCD = tb1.TCD  and  HCD = tb1.HCD)  = 1  and   " & gikbn1.ToString & "= 1))  and  tb1.HCD between 001 and 299"
        ' Rows reach the report sorted by NENDO, TCD and HCD.
        swhere += " ORDER BY  tb1.NENDO ASC,tb1.TCD ASC,tb1.HCD ASC"
        swhere += ";"

        Try
            ' PrintExec returns False when the query finds no rows; its exceptions come back here
            ' prefixed with JC01印.
            If PrintExec("JC01印", swhere) Then
                rtn = True
            End If
        Catch ex As Exception
            Throw New Exception("JC01印" + ex.Message, ex)
        End Try

        Return rtn
    End Function

End Class
