' Renders a PDF report for one fiscal year, prefecture and insurer and streams it straight to the
' browser. Page_Load copies the filter values from the session structure into page fields, gets a
' query text from Sql_Select_Set, runs it through OdbcDbIf, binds the first result table to the
' JC01印.rdlc local report and writes the rendered bytes as the response. Sql_Select_Set reads
' those page fields, so it must run only after Page_Load has copied them from the session. Any
' error other than the abort that ends the response is shown as a browser alert through JMsgBox.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports Microsoft.Reporting.WebForms
Imports System.Drawing.Printing
Imports iTextSharp.text.pdf
Imports System.Data.SqlClient

Public Class JC01印
    Inherits System.Web.UI.Page
    '$ ﾊﾟﾗﾒｰﾀ
    Dim guserid As String                   ' ﾕｰｻﾞｰID
    ''' <summary>
    ''' Copied from the session in Page_Load and used as the tb1.TCD filter in the query.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer           ' sessionより引き継ぎ
    ''' <summary>
    ''' Picks the insurer row when gikbn1 is 0, and decides whether the notice date lies three or
    ''' two months before gﾈﾝｹﾞﾂ.
    ''' </summary>
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                ' sessionより引き継ぎ
    ''' <summary>
    ''' Source of the notice date and of the gm2 era lookup.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date           ' sessionより引き継ぎ
    ''' <summary>
    ''' Base of every era label column, the gm1 era lookup and the tb1.NENDO filter.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date                    ' sessionより引き継ぎ
    Dim gdiv As Integer                  ' sessionより引き継ぎ
    Dim gmenu As String                  ' sessionより引き継ぎ
    ''' <summary>
    ''' Only 0 and 1 let the query return rows: 0 limits it to the session insurer, 1 to insurers
    ''' flagged SEL = 1 in 保険者マスタ.
    ''' </summary>
    Dim gikbn1 As Integer                ' sessionより引き継ぎ
    Dim gikbn2 As Integer                ' sessionより引き継ぎ
    Dim gikbn3 As Integer                ' sessionより引き継ぎ
    Dim gskbn1 As String                 ' sessionより引き継ぎ
    Dim gskbn2 As String                 ' sessionより引き継ぎ
    Dim gskbn3 As String                 ' sessionより引き継ぎ
    Dim gchkkey As String                ' sessionより引き継ぎ
    Dim gupdchk(8) As String             ' sessionより引き継ぎ

    '' com
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Stays Nothing until Page_Load copies it out of Session("Param").
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = Nothing

#Region "### 初期設定処理 ###"

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '-%------------------------------------------------------------------------------------%
        '   ｾｯｼｮﾝﾃﾞｰﾀ nullチェック 
        '-%------------------------------------------------------------------------------------%
        If (Session("Param") Is Nothing) Then
            ' Redirect with one argument ends the response, so the reads of pm below never run for
            ' an expired session.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        guserid = pm.guserid                        ' ﾕｰｻﾞｰID
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ      ' 都道府県番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ           ' 保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                ' 処理年度
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                ' 処理年度
        gdiv = pm.gdiv                      ' 帳票ｺｰﾄﾞ
        gmenu = pm.gmenu                    ' ﾒﾆｭｰ画面
        gikbn1 = pm.gikbn1                  ' 保険者一覧
        gikbn2 = pm.gikbn2                  ' 一般ユーザ選択可
        gikbn3 = pm.gikbn3                  ' 入力データ
        gskbn1 = pm.gskbn1                  ' 画面ロック
        gskbn2 = pm.gskbn2                  ' 画面ロック更新
        gskbn3 = pm.gskbn3                  ' 画面ロック画面
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")


        ' Physical path of the application root; the .rdlc file is resolved against it.
        Dim gRptPath As String = HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")
        Dim dbAccess As New OdbcDbIf
        Dim dsConsent As New DataSet("DataSet1")
        Dim reportDataSource As New ReportDataSource
        Dim SQL_Select As String

        ' Built only after the fields above are set, because the query text inlines their values.
        SQL_Select = Sql_Select_Set()

        Try
            'データの接続
            dbAccess.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)
            'データを選択する実行します。
            dsConsent = dbAccess.ExecuteSql3(SQL_Select, -1)

            ' ローカルレポート初期化
            ReportViewer1.Reset()                                           '2019.01.22

            ReportViewer1.LocalReport.ReportPath = gRptPath & "JC01印.rdlc"
            reportDataSource.Name = "DataSet1"                              ' DataSet1部分を変更した場合、変更したものに合わせる。
            ' Only the first table of the result set feeds the report.
            reportDataSource.Value = dsConsent.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(reportDataSource)

            '通常はWebフォームのアイコンにて帳票を表示できるが
            '追加で、帳票を自動的にブラウザで表示する機能である。
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF")
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End raises ThreadAbortException, which the first Catch swallows so a
            ' successful render is not reported as an error; Finally still disconnects.
            Response.End()

            dsConsent.Dispose()
            reportDataSource = Nothing

        Catch ex As Threading.ThreadAbortException
        Catch ex As Exception
            ' Reached for failures in connecting, querying or rendering; the message is written
            ' into the page as an alert.
            JMsgBox("Page_Load", ex.Message)
        Finally
            'DB切断
            dbAccess.Disconnect()
        End Try

    End Sub
#End Region

#Region "### Sql文作成処理(SELECT) ###"
    Private Function Sql_Select_Set() As String
        ' Builds the statement by appending to the function's own return value, with session
        ' values inlined as text rather than passed as parameters.
        Sql_Select_Set = ""
        '----------------------------------------------
        '   select Sql分作成
        '----------------------------------------------
        Sql_Select_Set = "select "

        Sql_Select_Set += " tb1.NENDO as tb1_NENDO"
        Sql_Select_Set += ",tb1.TCD as tb1_TCD"
        Sql_Select_Set += ",tb1.HCD as tb1_HCD"
        Sql_Select_Set += ",tb1.J0116 as tb1_J0116"
        Sql_Select_Set += ",tb1.J0118 as tb1_J0118"
        Sql_Select_Set += ",tb1.J0119 as tb1_J0119"
        Sql_Select_Set += ",tb1.J0120 as tb1_J0120"

        Sql_Select_Set += ",tb2.J0147 as tb2_J0147"
        Sql_Select_Set += ",tb2.J0148 as tb2_J0148"
        Sql_Select_Set += ",tb2.J0149 as tb2_J0149"
        Sql_Select_Set += ",tb2.J0150 as tb2_J0150"
        Sql_Select_Set += ",tb2.J0151 as tb2_J0151"
        Sql_Select_Set += ",tb2.J0152 as tb2_J0152"
        Sql_Select_Set += ",tb2.J0153 as tb2_J0153"
        Sql_Select_Set += ",tb2.J0154 as tb2_J0154"
        Sql_Select_Set += ",tb2.J0155 as tb2_J0155"

        Sql_Select_Set += ",tb2.J0171 as tb2_J0171"
        Sql_Select_Set += ",tb2.J0172 as tb2_J0172"
        Sql_Select_Set += ",tb2.J0173 as tb2_J0173"
        Sql_Select_Set += ",tb2.J0174 as tb2_J0174"
        Sql_Select_Set += ",tb2.J0175 as tb2_J0175"
        Sql_Select_Set += ",tb2.J0176 as tb2_J0176"

        Sql_Select_Set += ",tb2.J0146 as tb2_J0146"
        Sql_Select_Set += ",tb2.J0127 as tb2_J0127"
        Sql_Select_Set += ",tb2.J0128 as tb2_J0128"
        Sql_Select_Set += ",tb2.J0129 as tb2_J0129"
        Sql_Select_Set += ",tb2.J0130 as tb2_J0130"
        Sql_Select_Set += ",tb2.J0131 as tb2_J0131"
        Sql_Select_Set += ",tb2.J0132 as tb2_J0132"
        Sql_Select_Set += ",tb2.J0133 as tb2_J0133"
        Sql_Select_Set += ",tb2.J0134 as tb2_J0134"
        Sql_Select_Set += ",tb2.J0135 as tb2_J0135"

        Sql_Select_Set += ",tb2.J0156 as tb2_J0156"        '77
        Sql_Select_Set += ",tb2.J0157 as tb2_J0157"        '78
        Sql_Select_Set += ",tb2.J0158 as tb2_J0158"        '79
        Sql_Select_Set += ",tb2.J0159 as tb2_J0159"        '7A
        Sql_Select_Set += ",tb2.J0160 as tb2_J0160"        '7B
        Sql_Select_Set += ",tb2.J0161 as tb2_J0161"        '7C

        Sql_Select_Set += ",tb2.J0126 as tb2_J0126"
        Sql_Select_Set += ",tb2.J0137 as tb2_J0137"
        Sql_Select_Set += ",tb2.J0138 as tb2_J0138"
        Sql_Select_Set += ",tb2.J0139 as tb2_J0139"
        Sql_Select_Set += ",tb2.J0140 as tb2_J0140"
        Sql_Select_Set += ",tb2.J0141 as tb2_J0141"
        Sql_Select_Set += ",tb2.J0142 as tb2_J0142"
        Sql_Select_Set += ",tb2.J0143 as tb2_J0143"
        Sql_Select_Set += ",tb2.J0144 as tb2_J0144"
        Sql_Select_Set += ",tb2.J0145 as tb2_J0145"

        Sql_Select_Set += ",tb2.J0165 as tb2_J0165"
        Sql_Select_Set += ",tb2.J0166 as tb2_J0166"
        Sql_Select_Set += ",tb2.J0167 as tb2_J0167"
        Sql_Select_Set += ",tb2.J0168 as tb2_J0168"
        Sql_Select_Set += ",tb2.J0169 as tb2_J0169"

        Sql_Select_Set += ",tb2.J0136 as tb2_J0136"

        Sql_Select_Set += ",tb2.J0241 as tb2_J0241"
        Sql_Select_Set += ",tb2.J0242 as tb2_J0242"
        Sql_Select_Set += ",tb2.J0243 as tb2_J0243"
        Sql_Select_Set += ",tb2.J0244 as tb2_J0244"

        ' Correlated subquery returning one DIV value for each row's TCD/HCD pair.
        Sql_Select_Set += ",(select DIV from 保険者マスタ where " _
            & " TCD=tb1.TCD " _
            & " and " _
            & " HCD=tb1.HCD) as DIV"          '2019.01.22

        '処理年度-2和暦
        Sql_Select_Set += ",'" & (cm.GetWareki(CStr(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)))).Replace(" ", "") & "' as Wareki02"       '20150504 和暦変換処理をclsCommonに移行

        '処理年度-1和暦 
        'JC01は　帳票「前年度」H31から R1への対応としてこの様に修正（R2からは本来の動きに戻る）
        If gﾈﾝﾄﾞ = "2020/01/01" Then
            ' For one specific gﾈﾝﾄﾞ value the previous-year label is a fixed literal; every other
            ' year goes through GetWareki in the Else branch.
            Sql_Select_Set += ",'令和元' as Wareki01"       '20150504 和暦変換処理をclsCommonに移行
        Else
            ' Year shifted by -1, converted by GetWareki, spaces stripped and inlined as a quoted
            ' constant column; Wareki02, Wareki and Wareki1 follow the same pattern with -2, 0 and
            ' +1 years.
            Sql_Select_Set += ",'" & (cm.GetWareki(CStr(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)))).Replace(" ", "") & "' as Wareki01"       '20150504 和暦変換処理をclsCommonに移行
        End If


        '処理年度和暦
        Sql_Select_Set += ",'" & (cm.GetWareki(CStr(gﾈﾝﾄﾞ))).Replace(" ", "") & "' as Wareki"       '20150504 和暦変換処理をclsCommonに移行


        '処理年度＋１和暦 
        Sql_Select_Set += ",'" & (cm.GetWareki(CStr(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)))).Replace(" ", "") & "' as Wareki1"       '20150504 和暦変換処理をclsCommonに移行


        '依頼元 （データベースより選択） 2017.01.06  2017.02.20
        Sql_Select_Set += ", hm1.TNM as hm1_TNM"        '県名称
        Sql_Select_Set += ", hm1.HNM as hm1_HNM"        '保険者
        Sql_Select_Set += ", tm1.TNM as tm1_TNM"        '都道府県
        ' Prefers the old insurer code when it is positive, padded to three digits: oldhcd 0 with
        ' hcd 12 gives "012", oldhcd 5 gives "005".
        Sql_Select_Set += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"     '2019.08.14


        ' Each gmN pair comes from the GENGO row whose SDATE–EDATE range covers, in order, the
        ' fiscal-year date, gﾈﾝｹﾞﾂ and the notice date.
        Sql_Select_Set += ", gm1.GENGO as gm1_GENGO"
        Sql_Select_Set += ", gm1.SDATE as gm1_SDATE"
        Sql_Select_Set += ", gm2.GENGO as gm2_GENGO"
        Sql_Select_Set += ", gm2.SDATE as gm2_SDATE"
        Sql_Select_Set += ", gm3.GENGO as gm3_GENGO"
        Sql_Select_Set += ", gm3.SDATE as gm3_SDATE"

        '通知日付
        Dim wdate As DateTime
        ' VB And binds tighter than Or, so the test is (1 to 299) Or 0 Or 999: insurer 150 gives
        ' three months before gﾈﾝｹﾞﾂ, insurer 300 gives two.
        wdate = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' Inlined through the default Date-to-String conversion, so its text format follows the
        ' server culture.
        Sql_Select_Set += ",'" & wdate & "' as stuki"


        Sql_Select_Set += " from JCY0101 as tb1"
        ' The inner join keeps only years and insurers present in both tables; the left joins
        ' below keep rows even when a master row is missing, leaving those columns null.
        Sql_Select_Set += " inner join JCY0102 as tb2 on tb1.NENDO =  tb2.NENDO and tb1.TCD =  tb2.TCD and tb1.HCD =  tb2.HCD"
        '依頼元追加  2017.01.06
        Sql_Select_Set += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"         '2017.02.20
        Sql_Select_Set += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"
        '2018.11.07 和暦取得処理変更
        If gﾈﾝﾄﾞ = "2019/01/01" Then
            ' For one specific gﾈﾝﾄﾞ value the era is looked up five months later than the
            ' fiscal-year date; other years use the date itself.
            Sql_Select_Set += " left join GENGO as gm1 on gm1.SDATE <= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"
        Else
            Sql_Select_Set += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        End If
        ' GENGO ranges are compared as yyyyMMdd strings, which sort in date order.
        Sql_Select_Set += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        Sql_Select_Set += " left join GENGO as gm3 on gm3.SDATE <= '" & wdate.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wdate.ToString("yyyyMMdd") & "'"
        ' Rows must match the fiscal year and prefecture, then either the session insurer when
        ' gikbn1 = 0 or any insurer with SEL = 1 when gikbn1 = 1, and in both cases an HCD from 1
        ' to 299.
        Sql_Select_Set += "  where tb1.NENDO =  '" & gﾈﾝﾄﾞ & "'" _
        & " and " _
        & " tb1.TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "" _
        & " and " _
        & " ((tb1.HCD =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() _
        & "  and " _
        & "  " & gikbn1.ToString() & " = 0) or" _
        & " ( (select SEL from 保険者マスタ where  TCD = tb1.TCD  and  HCD = tb1.HCD)  = 1 " _
        & " and " _
        & "  " & gikbn1.ToString() & "= 1))" _
        & " and " _
        & " tb1.HCD between 001 and 299"

        ''2019.04.03
        Sql_Select_Set += " ORDER BY " _
            & " tb1.NENDO ASC,tb1.TCD ASC,tb1.HCD ASC"

        ' Sorting by year, prefecture and insurer fixes the order rows appear in the report.
        Sql_Select_Set += ";"


    End Function
#End Region


    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim tmpMsg As String = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and line breaks so the messages stay inside the
        ' alert string; the literal \n puts them on two lines.
        tmpMsg = tmpMsg & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        tmpMsg = tmpMsg & "</script>"
        Response.Write(tmpMsg)
    End Sub

End Class
