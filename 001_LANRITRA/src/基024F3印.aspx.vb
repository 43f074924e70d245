' Builds a PDF from the 様式24HF03 and 様式24HF032 rows for the prefecture, insurer and year held in
' the session, and sends it to the browser. Page_Load copies the session's Param_Struct into page
' fields. Sql_Select_Set reads those fields to build one SELECT that joins the two tables with the
' insurer, prefecture, status and GENGO masters. The first result table is bound as DataSet1 to
' 基024F3印.rdlc, rendered as PDF and written as the whole response. Other errors reach the user as
' a script alert through JMsgBox, and Sql_Select_Set must run only after the fields are filled.
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.Reporting.WebForms
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Web.HttpContext

Public Class 基024F3印
    Inherits System.Web.UI.Page

    '業務共通項目
    Dim guserid As String                               'ログインＩＤ
    ''' <summary>
    ''' Page-level copies of the session values, filled on each request in Page_Load, because
    ''' instance fields do not survive between requests of a Page.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                     '選択されている道府県略称
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                        '選択されている保険者略称
    ''' <summary>
    ''' Year and month of the run; Sql_Select_Set uses it for the gm2 era lookup and as the base
    ''' date for stuki.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date                                  '選択されている検診年月
    Dim gﾈﾝﾄﾞ As Date                                   '選択されている年度
    Dim gdiv As Integer                                 '健診区分
    Dim gmenu As String                                 'メニューページを記憶
    ''' <summary>
    ''' Chooses the insurer filter in Sql_Select_Set: 0 selects only gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 selects every
    ''' insurer of the prefecture whose master SEL is 1, and any other value matches no rows.
    ''' </summary>
    Dim gikbn1 As Integer                               '1:市町村　0:保険者
    Dim gikbn2 As Integer                               '2:後期    0:国保
    Dim gikbn3 As Integer                               '3:歯科後期 0:歯科国保
    Dim gskbn1 As String                                '1:市町村　0:事業所
    Dim gskbn2 As String                                '2:後期    0:国保
    Dim gskbn3 As String                                '3:歯科後期 0:歯科国保
    Dim gchkkey As String                               '国保連送信用出力済みチェックキー
    ''' <summary>
    ''' Array bounds in VB are inclusive, so this declares nine elements, indexes 0 to 8.
    ''' </summary>
    Dim gupdchk(8) As String                         '国保連送信用出力済みチェック
    Dim cm As New ClsCommon                             ' 共通クラス
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct       '引数

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '--------------------------------------
        'セッションから主用項目を取得
        '--------------------------------------
        If Session("Param") Is Nothing Then
            ' Redirect with no second argument ends the response, so the field copies below run
            ' only when a Param_Struct is present.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        '--------------------------------------
        guserid = pm.guserid                    'ログインＩＤ
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ        '選択されている道府県略称
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ            '選択されている保険者略称
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                      '選択されている検診年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                        '選択されている年度
        gdiv = pm.gdiv                          '事業区分
        gmenu = pm.gmenu                        'メニューページを記憶
        gikbn1 = pm.gikbn1                      '1:市町村　0:保険者
        gikbn2 = pm.gikbn2                      '2:後期    0:国保
        gikbn3 = pm.gikbn3                      '3:歯科後期 0:歯科国保
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' Fixed-width key of year, year-month, two-digit prefecture, three-digit insurer and
        ' two-digit division; for example prefecture 5, insurer 12 and division 1 contribute "05",
        ' "012" and "01".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")
        '--------------------------------------
        '生成するレポートデータのパスを取得
        Dim sPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")
        '接続
        Dim dbAccess As OdbcDbIf = New OdbcDbIf
        ' The DataSet name only labels the container; the report is bound through rds.Name, not
        ' through this name.
        Dim ds As DataSet = New DataSet("DataSet1")
        Dim rds As ReportDataSource = New ReportDataSource
        '--------------------------------------
        Dim sql As String = Sql_Select_Set()
        Try
            Call dbAccess.Connect("kokuho", "kokuho", "kokuho")
            '帳票向けの抽出SQL
            ds = dbAccess.ExecuteSql3(sql)
            ' Clears any earlier report definition and data sources on the viewer before the path
            ' and the single data source are set.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = sPath + "基024F3印.rdlc"
            ' This name must match the dataset name the .rdlc expects, or the report cannot find
            ' its rows.
            rds.Name = "DataSet1"
            rds.Value = ds.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rds)
            ' Renders the whole report to PDF bytes on the server; the mime type, encoding,
            ' extension, stream and warning outputs are passed Nothing and discarded.
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render(
                format:="PDF",
                deviceInfo:=Nothing,
                mimeType:=Nothing,
                encoding:=Nothing,
                fileNameExtension:=Nothing,
                streams:=Nothing,
                warnings:=Nothing
            )
            ' The PDF bytes replace the page output, so the viewer control itself is never shown.
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End stops the request by raising ThreadAbortException, which is caught by
            ' the empty handler below.
            Response.End()

            ds.Dispose()
            rds = Nothing

        Catch ex As System.Threading.ThreadAbortException              ' 2015/12/12
        Catch ex As Exception
            ' Any failure in connect, query, binding or rendering is written to the response as an
            ' alert naming this method and the exception message.
            Call JMsgBox("Page_Load", ex.Message)
        Finally
            ' Runs on every path, including the abort raised by Response.End, so the connection is
            ' always released.
            dbAccess.Disconnect()
        End Try
    End Sub
    '
    '   SQL生成
    '
    Private Function Sql_Select_Set() As String
        ' Builds the report query as one string from the page fields. Every column gets an alias
        ' prefixed with its source table, so tb1 and tb2 columns stay distinct in the result table
        ' and line up with the report field names.
        Dim strSQL = ""
        strSQL = "select "
        strSQL += " tb1.年度 as tb1_年度"                                                             '1 年度
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"                                             '2 都道府県番号
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"                                                 '3 保険者番号
        strSQL += ",tb1.省令8条 as tb1_省令8条"                                                       '4 省令8条
        strSQL += ",tb1.H07101 as tb1_H07101"                                                         '5 受診券発送数
        strSQL += ",tb1.H07102 as tb1_H07102"                                                         '6 初回通知数
        strSQL += ",tb1.H07103 as tb1_H07103"                                                         '7 再通知数
        strSQL += ",tb1.H07104 as tb1_H07104"                                                         '8 再再通知数
        strSQL += ",tb1.H07801 as tb1_H07801"                                                         '9 計画策定数
        strSQL += ",tb1.H07802 as tb1_H07802"                                                         '10 計画公表数
        strSQL += ",tb1.H07803 as tb1_H07803"                                                         '11 計画公表日
        strSQL += ",tb1.H07804 as tb1_H07804"                                                         '12 計画公表方法
        strSQL += ",tb1.H07901 as tb1_H07901"                                                         '13 情報提供
        strSQL += ",tb1.H07902 as tb1_H07902"                                                         '14 費用額
        strSQL += ",tb1.H07903 as tb1_H07903"                                                         '15 決算額
        strSQL += ",tb1.H07904 as tb1_H07904"                                                         '16 被保険者公表日
        strSQL += ",tb1.H08001 as tb1_H08001"                                                         '17 前期
        strSQL += ",tb1.H08002 as tb1_H08002"                                                         '18 集金人
        strSQL += ",tb1.H08003 as tb1_H08003"                                                         '19 その他
        strSQL += ",tb1.H08004 as tb1_H08004"                                                         '20 対象者数
        strSQL += ",tb1.H08101 as tb1_H08101"                                                         '21 受診券持参者
        strSQL += ",tb1.H08102 as tb1_H08102"                                                         '22  当日申込者
        strSQL += ",tb1.H08103 as tb1_H08103"                                                         '23 無料クーポン使用
        strSQL += ",tb1.H08104 as tb1_H08104"                                                         '24 前年度未受診
        strSQL += ",tb1.H08801 as tb1_H08801"                                                         '25 委託契約金額
        strSQL += ",tb1.H08802 as tb1_H08802"                                                         '26 検診日
        strSQL += ",tb1.H08803 as tb1_H08803"                                                         '27 検診実施場所
        strSQL += ",tb1.H08804 as tb1_H08804"                                                         '28 理由
        strSQL += ",tb1.H08901 as tb1_H08901"                                                         '29 健診結果請求件数総数
        strSQL += ",tb1.H08902 as tb1_H08902"                                                         '30 一般状況の質問票
        strSQL += ",tb1.H08903 as tb1_H08903"                                                         '31 保健指導レベル
        strSQL += ",tb1.H08904 as tb1_H08904"                                                         '32 検診結果請求年月
        strSQL += ",tb1.H09001 as tb1_H09001"                                                         '33 確認件数
        strSQL += ",tb1.H09002 as tb1_H09002"                                                         '34 返戻年月
        strSQL += ",tb1.H09003 as tb1_H09003"                                                         '35 返戻内容と対処方法
        strSQL += ",tb1.H09004 as tb1_H09004"                                                         '36 確認支払金額
        strSQL += ",tb1.H01001 as tb1_H01001"                                                         '37 慢性腎不全
        strSQL += ",tb1.H01002 as tb1_H01002"                                                         '38 虚血性心疾患
        strSQL += ",tb1.H01003 as tb1_H01003"                                                         '39 脳卒中
        strSQL += ",tb1.H01004 as tb1_H01004"                                                         '40 高齢による衰弱
        ' From here the columns come from 様式24HF032, which the inner join ties to tb1 on year,
        ' prefecture and insurer.
        strSQL += ",tb2.H09101 as tb2_H09101"                                                         '41 格付L
        strSQL += ",tb2.H09102 as tb2_H09102"                                                         '42 格付M
        strSQL += ",tb2.H09103 as tb2_H09103"                                                         '43 格付Ｈ
        strSQL += ",tb2.H09104 as tb2_H09104"                                                         '44 生活習慣病の割合
        strSQL += ",tb2.H09801 as tb2_H09801"                                                         '45 動機付支援該当
        strSQL += ",tb2.H09802 as tb2_H09802"                                                         '46 一般状況の質問票
        strSQL += ",tb2.H09803 as tb2_H09803"                                                         '47 保健指導レベル
        strSQL += ",tb2.H09804 as tb2_H09804"                                                         '48 終了年月
        strSQL += ",tb2.H09901 as tb2_H09901"                                                         '49 積極的支援
        strSQL += ",tb2.H09902 as tb2_H09902"                                                         '50 終了者
        strSQL += ",tb2.H09903 as tb2_H09903"                                                         '51 上記のうち支援特典
        strSQL += ",tb2.H09904 as tb2_H09904"                                                         '52 終了年月
        strSQL += ",tb2.H10001 as tb2_H10001"                                                         '53 動機支援指導期間7月超
        strSQL += ",tb2.H10002 as tb2_H10002"                                                         '54 積極支援指導期間7月超
        strSQL += ",tb2.H10003 as tb2_H10003"                                                         '55 検診有所見者
        strSQL += ",tb2.H10004 as tb2_H10004"                                                         '56 がん検診医療機関委託件数
        strSQL += ",tb2.H10101 as tb2_H10101"                                                         '57 治療継続者
        strSQL += ",tb2.H10102 as tb2_H10102"                                                         '58 専門職による保検指導
        strSQL += ",tb2.H10103 as tb2_H10103"                                                         '59 人数
        strSQL += ",tb2.H10104 as tb2_H10104"                                                         '60 肥満者割合
        strSQL += ",tb2.H10801 as tb2_H10801"                                                         '61 委託契約金額
        strSQL += ",tb2.H10802 as tb2_H10802"                                                         '62 健診結果請求件数総数
        strSQL += ",tb2.H10803 as tb2_H10803"                                                         '63 一般的な質問票
        strSQL += ",tb2.H10804 as tb2_H10804"                                                         '64 検診結果請求年月
        strSQL += ",tb2.H10901 as tb2_H10901"                                                         '65 確認件数
        strSQL += ",tb2.H10902 as tb2_H10902"                                                         '66 返戻年月
        strSQL += ",tb2.H10903 as tb2_H10903"                                                         '67 返戻内容と対処方法
        strSQL += ",tb2.H10904 as tb2_H10904"                                                         '68 確認支払金額
        strSQL += ",tb2.H11001 as tb2_H11001"                                                         '69 慢性腎不全
        strSQL += ",tb2.H11002 as tb2_H11002"                                                         '70 虚血性心疾患
        strSQL += ",tb2.H11003 as tb2_H11003"                                                         '71 脳卒中
        strSQL += ",tb2.H11004 as tb2_H11004"                                                         '72 高齢による衰弱
        strSQL += ",tb2.H11101 as tb2_H11101"                                                         '73 格付L
        strSQL += ",tb2.H11102 as tb2_H11102"                                                         '74 格付M
        strSQL += ",tb2.H11103 as tb2_H11103"                                                         '75 格付H
        strSQL += ",tb2.H11104 as tb2_H11104"                                                         '76 生活習慣の割合
        strSQL += ",tb2.H11801 as tb2_H11801"                                                         '77 動機付支援該当者数
        strSQL += ",tb2.H11802 as tb2_H11802"                                                         '78 一般状況の質問票
        strSQL += ",tb2.H11803 as tb2_H11803"                                                         '79 保健指導レベル
        strSQL += ",tb2.H11804 as tb2_H11804"                                                         '80 終了年月
        strSQL += ",tb2.H11901 as tb2_H11901"                                                         '81 積極的支援対象者
        strSQL += ",tb2.H11902 as tb2_H11902"                                                         '82 終了者
        strSQL += ",tb2.H11903 as tb2_H11903"                                                         '83 上記のうち支援終了時
        strSQL += ",tb2.H11904 as tb2_H11904"                                                         '84 終了年月
        strSQL += ",tb2.H12001 as tb2_H12001"                                                         '85 動機支援指導期間7月超
        strSQL += ",tb2.H12002 as tb2_H12002"                                                         '86 積極支援指導期間7月超
        strSQL += ",tb2.H12003 as tb2_H12003"                                                         '87 検診有所見者
        strSQL += ",tb2.H12004 as tb2_H12004"                                                         '88 がん検診医療機関委託件数
        strSQL += ", hm1.TNM as hm1_TNM"
        strSQL += ", hm1.HNM as hm1_HNM"
        strSQL += ", tm1.TNM as tm1_TNM"
        ' Three-digit insurer code for printing: a positive oldhcd wins, else hcd is used; oldhcd
        ' 7 gives "007", while an oldhcd of 0 or null falls to hcd.
        strSQL += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL += ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Check time is returned as text in 24-hour HH:MI:SS form rather than as a time value.
        strSQL += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        strSQL += ", gm1.GENGO as gm1_GENGO"
        strSQL += ", gm1.SDATE as gm1_SDATE"
        strSQL += ", gm2.GENGO as gm2_GENGO"
        strSQL += ", gm2.SDATE as gm2_SDATE"
        strSQL += ", gm3.GENGO as gm3_GENGO"
        strSQL += ", gm3.SDATE as gm3_SDATE"
        Dim stuki As Date                                                                       '調査期間
        ' And binds tighter than Or, so the test is insurer 1 to 299, or 0, or 999; insurer 150
        ' moves three months back from gﾈﾝｹﾞﾂ, insurer 300 two months back. IIf returns Object,
        ' converted to Date on assignment.
        stuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, _
               DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' stuki is emitted as a constant string column, its text formed by the current culture's
        ' date conversion of the & operator.
        strSQL += ",'" & stuki & "' as stuki"
        strSQL += " from 様式24HF03 as tb1"
        ' Inner join: a tb1 row with no matching 様式24HF032 row for the same year, prefecture and
        ' insurer is left out of the report.
        strSQL += " inner join 様式24HF032 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' Left joins keep tb1 rows whose master entries are missing, leaving hm1 and tm1 columns
        ' null.
        strSQL += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping on every selected column removes exact duplicates. DIV='K' sits in the join
        ' condition, so rows of other divisions leave jm1 null instead of dropping tb1 rows. Each
        ' distinct flag, date and time combination for a key repeats the tb1 row.
        strSQL += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Era lookups match on a date range, not on a key of tb1; yyyyMMdd strings compare in date
        ' order because of their fixed width. No matching range gives nulls, and overlapping
        ' ranges would repeat rows.
        strSQL += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL += " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"
        ' The year is compared as text produced by the current culture's conversion of gﾈﾝﾄﾞ.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        strSQL += "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & ""
        ' The gikbn1 value is written into the SQL as a literal, so the database picks the branch:
        ' 0 keeps one insurer, 1 keeps every insurer whose master SEL is 1.
        strSQL += "   and   (( " & gikbn1.ToString & " = 0 " & "  and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or " & _
                                                    " ( " & gikbn1.ToString & " = 1 " & "  and    (select SEL from 保険者マスタ where " & _
                                                                                                            " TCD = tb1.都道府県番号 " & _
                                                                                                            "  and  " & _
                                                                                                            " HCD = tb1.保険者番号)  = 1))"

        ' Keeps only insurers flagged Y024F = 1 in 基様式選択表 for the year; an insurer with no row
        ' there yields null and is excluded.
        strSQL += "   and    (select Y024F from 基様式選択表 where " & " NENDO =  '" & gﾈﾝﾄﾞ & "'" & _
                                                   "  and " & "  TCD = tb1.都道府県番号 " & _
                                                   "  and " & "  HCD = tb1.保険者番号)  = 1"

        ' Orders the rows by insurer number, which matters when gikbn1 is 1 and several insurers
        ' are returned.
        strSQL += " ORDER BY tb1.保険者番号 "
        strSQL += ";"
        Return strSQL
    End Function

    ''' <summary>
    ''' Writes an inline script that shows both messages in one alert, with the first on its own
    ''' line. It is written into the response before or in place of the page output.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim sbase As String = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and line breaks, so an exception message cannot
        ' end the alert string literal early; the "\n" stays a JavaScript newline escape.
        Dim etext As String = "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        Dim ebase As String = "</script>"
        Dim msg As String
        msg = sbase & etext & ebase
        Response.Write(msg)
    End Sub
End Class
