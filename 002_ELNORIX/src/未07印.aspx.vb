' Renders a PDF report from one query, for the year, prefecture and insurer selection held in the
' session. Page_Load copies the session's Param_Struct into page fields, and Sql_Select_Set builds
' the SELECT text from those fields. The first result table is then bound as DataSet1 to
' 未07印.rdlc, rendered, and written straight to the response. Page_Load must fill the fields before
' Sql_Select_Set runs, because the query text reads them. A missing session redirects to the login
' page, and other failures become a browser alert through JMsgBox.
Imports System.Data
Imports System.Data.Odbc
Imports Microsoft.Reporting.WebForms

Public Class 未07印
    Inherits System.Web.UI.Page

    Dim guserid As String                               'ﾕｰｻﾞｰID
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                      '都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                        '保険者番号
    Dim gﾈﾝｹﾞﾂ As Date                                  '年月度
    Dim gﾈﾝﾄﾞ As Date                                   '年度
    Dim gdiv As Integer                              'メニュー個別処理用
    Dim gmenu As String                                 'メニュー名
    Dim gikbn1 As Integer                               '異動区分１
    Dim gikbn2 As Integer                               '異動区分２
    Dim gikbn3 As Integer                               '異動区分３
    Dim gskbn1 As String                                '集計区分１
    Dim gskbn2 As String                                '集計区分２
    Dim gskbn3 As String                                '集計区分３

    Dim gchkkey As String                               '点検状況Ｆ用キー
    Dim gupdchk(8) As String

    Dim cm As New ClsCommon          'ローカル共通クラス

    ''' <summary>
    ''' Holds the session parameter block. Page_Load copies every field below from it, so the fields
    ''' are only valid after that copy.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Response.Redirect ends the request by default, so the field copies below run only when
        ' the session still holds Param.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        guserid = pm.guserid                                   'ﾕｰｻﾞｰID
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ                     '都道府県番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ                          '保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                                     '年月度
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                                      '年度
        gdiv = pm.gdiv                                       'メニュー個別処理用
        gmenu = pm.gmenu                                     'メニュー名
        gikbn1 = pm.gikbn1                                   '異動区分１
        gikbn2 = pm.gikbn2                                   '異動区分２
        gikbn3 = pm.gikbn3                                   '異動区分３
        gskbn1 = pm.gskbn1                                   '集計区分１
        gskbn2 = pm.gskbn2                                   '集計区分２
        gskbn3 = pm.gskbn3                                   '集計区分３
        ' Key layout: the 4-digit year of gﾈﾝﾄﾞ, then yyyyMM of gﾈﾝｹﾞﾂ, then zero-padded
        ' prefecture, insurer and gdiv. For example, prefecture 5, insurer 12 and gdiv 3 add "05",
        ' "012" and "03".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical application root; the .rdlc file is expected to sit directly in it.
        Dim strPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")
        Dim objDb As New OdbcDbIf

        Dim ds As New DataSet("DataSet1")
        Dim rptSrc As New ReportDataSource()        ' データソース

        ' １）データ取得
        Dim strSql As String = Sql_Select_Set()

        Try
            objDb.Connect("kokuho", "kokuho", "kokuho", -1)
            ds = objDb.ExecuteSql3(strSql, -1)

            ' Clears any earlier report definition and data sources before the path and the single
            ' data source are set.
            ReportViewer1.Reset()

            ReportViewer1.LocalReport.ReportPath = strPath & "未07印.rdlc"

            ' The name must match the dataset name used inside the .rdlc, or the report cannot
            ' find its rows.
            rptSrc.Name = "DataSet1"
            rptSrc.Value = ds.Tables(0)

            ' データソースの追加
            ReportViewer1.LocalReport.DataSources.Add(rptSrc)

            ' The Nothing arguments leave device info and the output values unused, giving plain
            ' PDF bytes.
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End ends the request by raising ThreadAbortException. The empty catch for
            ' that type keeps this normal exit away from the generic handler and its alert.
            Response.End()


            '終了処理
            ds.Dispose()
            rptSrc = Nothing
        Catch ex1 As Threading.ThreadAbortException

        Catch ex As Exception

            ' Shows the method name and error text to the user in place of the PDF.
            JMsgBox("Page_Load", ex.Message)

        Finally
            ' Runs on every exit, including the abort raised by Response.End, so the connection is
            ' released either way.
            objDb.Disconnect()
        End Try


    End Sub


    ''' <summary>
    ''' Returns one SELECT over 様式7M with each row widened by era-formatted dates, master names,
    ''' check status and fixed labels.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim strSQL As String = ""

        strSQL = "select "
        strSQL &= " tb1.年度 as tb1_年度"
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"
        strSQL &= ",tb1.M011 as tb1_M011"
        strSQL &= ",tb1.M012 as tb1_M012"
        strSQL &= ",tb1.M017 as tb1_M017"
        strSQL &= ",tb1.M018 as tb1_M018"
        strSQL &= ",tb1.M019 as tb1_M019"
        strSQL &= ",tb1.M020 as tb1_M020"
        strSQL &= ",tb1.M021 as tb1_M021"
        strSQL &= ",tb1.M034 as tb1_M034"
        strSQL &= ",tb1.M035 as tb1_M035"
        strSQL &= ",tb1.省令8条 as tb1_省令8条"
        strSQL &= ",tb1.M036 as tb1_M036"
        strSQL &= ",tb1.M037 as tb1_M037"

        ' Labels computed in the application are embedded as string literals, so every returned
        ' row carries the same Wareki values.
        strSQL &= ",'" & cm.GetWarekiR(gﾈﾝﾄﾞ).Replace(" ", "") & "' as Wareki"
        ' Converts tb1.M013 to era form using the GENGO row whose SDATE..EDATE range contains the
        ' date. The era year is the date's year minus the SDATE year plus 1. For example, two
        ' years after the era's start year gives 3, padded by Right to " 3".
        strSQL &= ",(SELECT gengo || Right('  ' || to_char((to_number(to_char(tb1.M013,'YYYY'),'9999') - to_number(SUBSTR(SDATE,1,4),'9999') + 1),'FM99'),2) || '年' || Right('  ' || to_number(to_char(tb1.M013,'MM'),'FM99'),2) || '月' || Right('  ' || to_number(to_char(tb1.M013,'DD'),'FM99'),2) || '日' FROM GENGO Where SDATE <= to_char(tb1.M013,'YYYYMMDD') AND EDATE >= to_char(tb1.M013,'YYYYMMDD')) as tb1_M013"
        strSQL &= ",(SELECT gengo || Right('  ' || to_char((to_number(to_char(tb1.M031,'YYYY'),'9999') - to_number(SUBSTR(SDATE,1,4),'9999') + 1),'FM99'),2) || '年' || Right('  ' || to_number(to_char(tb1.M031,'MM'),'FM99'),2) || '月' || Right('  ' || to_number(to_char(tb1.M031,'DD'),'FM99'),2) || '日' FROM GENGO Where SDATE <= to_char(tb1.M031,'YYYYMMDD') AND EDATE >= to_char(tb1.M031,'YYYYMMDD')) as tb1_M031"

        ' Wareki1..5 and Wareki01..05 label gﾈﾝﾄﾞ shifted forward and back by one to five years,
        ' with spaces removed.
        strSQL &= ",'" & cm.GetWarekiR(DateAdd("yyyy", 1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki1"
        strSQL &= ",'" & cm.GetWarekiR(DateAdd("yyyy", 2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki2"
        strSQL &= ",'" & cm.GetWarekiR(DateAdd("yyyy", 3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki3"
        strSQL &= ",'" & cm.GetWarekiR(DateAdd("yyyy", 4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki4"
        strSQL &= ",'" & cm.GetWarekiR(DateAdd("yyyy", 5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki5"
        strSQL &= ",'" & cm.GetWarekiR(DateAdd("yyyy", -1, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki01"
        strSQL &= ",'" & cm.GetWarekiR(DateAdd("yyyy", -2, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki02"
        strSQL &= ",'" & cm.GetWarekiR(DateAdd("yyyy", -3, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki03"
        strSQL &= ",'" & cm.GetWarekiR(DateAdd("yyyy", -4, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki04"
        strSQL &= ",'" & cm.GetWarekiR(DateAdd("yyyy", -5, gﾈﾝﾄﾞ)).Replace(" ", "") & "' as Wareki05"


        strSQL &= ", hm1.TNM as hm1_TNM"
        strSQL &= ", hm1.HNM as hm1_HNM"
        strSQL &= ", tm1.TNM as tm1_TNM"
        ' Shows the old insurer code when it is above zero, otherwise the current one, padded to
        ' three digits (7 becomes "007").
        strSQL &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL &= ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        strSQL &= ", gm1.GENGO as gm1_GENGO"
        strSQL &= ", gm1.SDATE as gm1_SDATE"
        strSQL &= ", gm2.GENGO as gm2_GENGO"
        strSQL &= ", gm2.SDATE as gm2_SDATE"
        strSQL &= ", gm3.GENGO as gm3_GENGO"
        strSQL &= ", gm3.SDATE as gm3_SDATE"


        ' And binds tighter than Or, so the test reads (1..299) or 0 or 999. Those insurer numbers
        ' get three months before gﾈﾝｹﾞﾂ; insurer 150 uses month minus 3, and insurer 300 uses
        ' minus 2.
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        strSQL &= ",'" & stuki & "' as stuki"


        strSQL &= " from 様式7M as tb1"


        strSQL &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The GROUP BY over every selected column yields distinct check rows for DIV 'M'. A key
        ' with several distinct rows repeats the matching tb1 row once per row.
        strSQL &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='M'"
        ' Compares yyyyMMdd strings, which sort like dates because the width is fixed. These joins
        ' ignore tb1, so each GENGO row covering the date is attached to every row.
        strSQL &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"


        ' Keeps rows only when 未様式選択表.Y07 is 1. With gikbn1 = 0, it matches just the given
        ' insurer; with gikbn1 = 1, it matches insurers whose master SEL is 1. Any other gikbn1
        ' value matches nothing.
        strSQL &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        strSQL &= "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "   and   (( " & gikbn1 & " = 0   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1 & " = 1   and    (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1))   and    (select Y07 from 未様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1"
        strSQL &= " ORDER BY tb1.保険者番号 "

        strSQL &= ";"

        ' Assigning to the function name sets the return value.
        Sql_Select_Set = strSQL

    End Function

    '**********************************************************
    '処理名：ﾒｯｾｰｼﾞ出力
    '処理説明：引数のﾒｯｾｰｼﾞを画面出力する
    '戻り値  : 無し
    '**********************************************************
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Builds a script block that pops an alert with both texts on separate lines.
        Dim msgstr As String

        msgstr = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes, backslashes and line breaks, so each message
        ' stays inside the single-quoted alert argument.
        msgstr = msgstr + "alert('" & System.Web.HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & System.Web.HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        msgstr = msgstr & "<" & "/script>"

        Response.Write(msgstr)

    End Sub
End Class
