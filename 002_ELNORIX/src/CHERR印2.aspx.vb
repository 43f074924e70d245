Imports System
Imports System.Web
Imports System.Data.Odbc

Imports iTextSharp.text
Imports iTextSharp.text.pdf


Public Class CHERR印2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Page_Load copies each g-prefixed field from the session Param structure, and Sql_Select_Set
    ''' reads them to filter by prefecture, insurer, kbn and 正誤.
    ''' </summary>
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Int32
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Int32
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Int32
    Private gikbn1 As Int32
    Private gikbn2 As Int32
    Private gikbn3 As Int32
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    Private gchkkey As String
    Private gupdchk(8) As String
    Private cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct
    '**************************************************
    '　処理概要：ページロード時に初期設定を行なう
    '　引　数　：
    '　戻り値　：なし
    '**************************************************
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Without a session Param, the default structure gives TCD and HCD of 0, so the query
        ' filters on those values.
        If Session("Param") IsNot Nothing Then Me.pm = CType(Session("Param"), ClsCommon.Param_Struct)
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' Built the same way as the key in CHERR印. For example, fiscal year 2021, month 2021/06,
        ' TCD 13, HCD 5 and div 1 give "2021"+"202106"+"13"+"005"+"01".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")
        Dim Appath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        Dim odbc As New OdbcDbIf
        Dim ds As New DataSet("DataSet1")
        Dim ResDs As New Microsoft.Reporting.WebForms.ReportDataSource()
        Dim sql As String = Sql_Select_Set()
        Try
            odbc.Connect("kokuho", "kokuho", "<password>", -1)
            ds = odbc.ExecuteSql3(sql, -1)
            ReportViewer1.Reset()
            ' Uses its own report definition. The data source name below must match the dataset
            ' name declared inside CHERR印2.rdlc.
            ReportViewer1.LocalReport.ReportPath = Appath & "CHERR印2.rdlc"
            ResDs.Name = "DataSet1"
            ResDs.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(ResDs)
            Dim PDFData As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(PDFData)
            ' Response.End raises ThreadAbortException, which the empty Catch below absorbs. Other
            ' exceptions are rethrown, and the Finally block closes the ODBC connection in every
            ' path.
            Response.End()
            ds.Dispose()
            ResDs = Nothing
        Catch ex2 As System.Threading.ThreadAbortException
        Catch ex As Exception
            Throw
        Finally
            odbc.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the query for one insurer. It keeps only CHERR rows whose matching 調状況Ｆ row has ﾁｪｯｸＦ
    ''' = 1, and it narrows the rows further by kbn and 正誤 when those are given.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim Title As String = ""
        ' Same title mapping as CHERR印. An unmatched gskbn1 yields an empty title column.
        Select Case gskbn1
            Case "K"
                Title = "保険基盤チェック結果"
            Case "T"
                Title = "交付決定チェック結果"
            Case "J"
                Title = "保健事業チェック結果"
            Case "H"
                Title = "変更決定チェック結果"
            Case "M"
                Title = "未就学児均等割チェック結果"
        End Select

        Dim Sqlst As String = ""
        ' The correlated subquery takes the first 調状況Ｆ row for the same NENDO, TCD, HCD and DIV =
        ' gskbn1. If no row exists it returns null, so that CHERR row is excluded. Unlike CHERR印,
        ' gm1 always uses the fiscal-year date with no five-month shift, and blank error codes are
        ' not filtered out. Doubling quotes in Replace keeps the value inside its SQL literal.
        Sqlst = "select " & _
                    " tb1.TCD as tb1_TCD" & _
                    ",tb1.HCD as tb1_HCD" & _
                    ",tb1.NENDO as tb1_NENDO" & _
                    ",tb1.ERRCD as tb1_ERRCD" & _
                    ",tb1.様式 as tb1_様式" & _
                    ",tb1.ﾁｪｯｸ内容 as tb1_ﾁｪｯｸ内容" & _
                    ",tb1.左辺 as tb1_左辺" & _
                    ",tb1.右辺 as tb1_右辺" & _
                    ",tb1.正誤 as tb1_正誤" & _
                    ",'" & Title & "' as tb1_TITLE" & _
                    ", hm1.TNM as hm1_TNM" & _
                    ", hm1.HNM as hm1_HNM" & _
                    ", tm1.TNM as tm1_TNM" & _
                    ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd" & _
                    ", gm1.GENGO as gm1_GENGO" & _
                    ", gm1.SDATE as gm1_SDATE" & _
                    ", gm2.GENGO as gm2_GENGO" & _
                    ", gm2.SDATE as gm2_SDATE" & _
                    " from CHERR as tb1" & _
                    " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and " & _
                    " hm1.HCD = tb1.HCD" & _
                    " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD" & _
            " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'" & _
            " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'" &
            "  where (Select ﾁｪｯｸＦ from 調状況Ｆ where " &
            " NENDO = tb1.NENDO " &
            " And  TCD = tb1.TCD " &
            " And  HCD = tb1.HCD " &
            " And  DIV =  '" & Replace(gskbn1, "'", "''") & "' LIMIT 1) = 1 " &
            "And  tb1.TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() &
            "  And  tb1.HCD =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' A gikbn2 of 0 means no KBN condition, so rows of every kbn are returned.
        If gikbn2 <> 0 Then
            Sqlst += "  And  tb1.KBN =  " & gikbn2.ToString()
        End If
        ' In VB, Nothing compares equal to "", so an unset gskbn3 also skips the 正誤 condition.
        If gskbn3 <> "" Then
            Sqlst += "  And  tb1.正誤 =  '" & Replace(gskbn3, "'", "''") & "'"
        End If

        ' Rows are sorted by prefecture, insurer, kbn and then error code, so the report lists
        ' them in that order.
        Sqlst += "  order by tb1.tcd,tb1.hcd,tb1.kbn,tb1.errcd"
        Sqlst += ";"
        Return Sqlst
    End Function
End Class
