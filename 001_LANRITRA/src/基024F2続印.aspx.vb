' Builds a PDF report when the page loads. Page_Load copies the session parameters into page
' fields, and Sql_Select_Set reads those fields to build one SELECT statement. The statement is
' run over ODBC, and its first result table is bound to a local RDLC report. The report is
' rendered to PDF and written straight to the response. Exceptions are shown through JMsgBox as a
' browser alert, and the database is disconnected in every case.
Imports System.Data.Odbc

Public Class 基024F2続印
    Inherits System.Web.UI.Page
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
    ''' <summary>
    ''' Replaced on each load by the session copy, so any defaults set here are never used.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct
    '
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        'ログインセッション情報チェック
        If Session("Param") Is Nothing Then
            ' Redirect with no second argument ends the response, so the field copying below does
            ' not run for a timed-out session.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else 'セッション情報を変数に保持する
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        'パラメータのセット
        '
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
        ' Concatenates the fixed-width parts of the key. For example, year 2023, month 2023-04,
        ' prefecture 1, insurer 5 and div 3 give "2023" "202304" "01" "005" "03", which is
        ' 20232023040100503.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Physical path of the application root. The report file name is appended to it.
        Dim rptpath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")
        ' データベースオブジェクト作成
        Dim dbif1 As OdbcDbIf = New OdbcDbIf
        Dim ds1 As DataSet = New DataSet("DataSet1")
        Dim rds As Microsoft.Reporting.WebForms.ReportDataSource = New Microsoft.Reporting.WebForms.ReportDataSource

        ' DB接続
        Dim sql1 As String = Sql_Select_Set()
        Try

            dbif1.Connect("kokuho", "kokuho", "kokuho", -1)
            ds1 = dbif1.ExecuteSql3(sql1, -1)

            ' 印刷処理
            ReportViewer1.Reset()
            ' Reset clears any earlier report definition and data sources before this path and a
            ' single data source are set.
            ReportViewer1.LocalReport.ReportPath = rptpath & "基024F2続印.rdlc"
            ' This name has to match the dataset name declared in the .rdlc, or the report finds
            ' no data.
            rds.Name = "DataSet1"
            rds.Value = ds1.Tables(0)
            ReportViewer1.LocalReport.DataSources.Add(rds)
            Dim bytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            'Webページとして返す場合
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End throws ThreadAbortException. The empty Catch below swallows it so it is
            ' not alerted as an error, and the Finally block still disconnects.
            Response.End() ' IMPORTANT: prevent ASPX rendering after Report

            ds1.Dispose()
            rds = Nothing
        Catch ex2 As System.Threading.ThreadAbortException
        Catch ex As Exception
            ' Reports failures such as a connection, query or render error to the user instead of
            ' the PDF.
            JMsgBox("Page_Load", ex.Message)
        Finally
            ' データベース切断
            dbif1.Disconnect()
        End Try

    End Sub
    '
    'SQL文設定
    '
    Private Function Sql_Select_Set() As String
        Dim sql As String = ""
        sql = "select "
        ' 様式24HF02のデータ
        sql &= " tb1.年度 as tb1_年度"
        sql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        sql &= ",tb1.保険者番号 as tb1_保険者番号"
        'サブタイトル
        sql &= ",tb1.省令8条 as tb1_省令8条"
        '低所得者分国民健康保険税負担軽減措置－７割軽減
        sql &= ",tb1.H056I as tb1_H056I"
        sql &= ",tb1.H057I as tb1_H057I"
        sql &= ",tb1.H058I as tb1_H058I"
        sql &= ",tb1.H059I as tb1_H059I"
        sql &= ",tb1.H060I as tb1_H060I"
        '被保険者数
        sql &= ",tb1.H001 as tb1_H001"
        '　Ｆ．条例減免
        sql &= ",tb1.H066I as tb1_H066I"
        '低所得者分国民健康保険税負担軽減措置 H24〜－7割軽減=主
        sql &= ",tb1.H05601 as tb1_H05601"
        sql &= ",tb1.H05602 as tb1_H05602"
        sql &= ",tb1.H05603 as tb1_H05603"
        sql &= ",tb1.H05604 as tb1_H05604"
        'H24〜－5割軽減=主
        sql &= ",tb1.H05701 as tb1_H05701"
        sql &= ",tb1.H05702 as tb1_H05702"
        sql &= ",tb1.H05703 as tb1_H05703"
        sql &= ",tb1.H05704 as tb1_H05704"
        'H24〜－2 （2）割軽減=主
        sql &= ",tb1.H05801 as tb1_H05801"
        sql &= ",tb1.H05802 as tb1_H05802"
        sql &= ",tb1.H05803 as tb1_H05803"
        sql &= ",tb1.H05804 as tb1_H05804"
        '低所得者分国民健康保険税負担軽減措置 H26〜－9割軽減=主
        sql &= ",tb1.H05901 as tb1_H05901"
        sql &= ",tb1.H05902 as tb1_H05902"
        sql &= ",tb1.H05903 as tb1_H05903"
        sql &= ",tb1.H05904 as tb1_H05904"
        'H26〜－8割軽減=主
        sql &= ",tb1.H06001 as tb1_H06001"
        sql &= ",tb1.H06002 as tb1_H06002"
        sql &= ",tb1.H06003 as tb1_H06003"
        sql &= ",tb1.H06004 as tb1_H06004"
        '実被保険者数＝主
        sql &= ",tb1.H01001 as tb1_H01001"
        sql &= ",tb1.H01002 as tb1_H01002"
        sql &= ",tb1.H01003 as tb1_H01003"
        sql &= ",tb1.H01004 as tb1_H01004"
        'Ｆ条例減免=主
        sql &= ",tb1.H06601 as tb1_H06601"
        sql &= ",tb1.H06602 as tb1_H06602"
        sql &= ",tb1.H06603 as tb1_H06603"
        sql &= ",tb1.H06604 as tb1_H06604"

        ' 保険者マスタ名称    
        sql &= ", hm1.TNM as hm1_TNM"
        sql &= ", hm1.HNM as hm1_HNM"
        ' 都道府県マスタ名称
        sql &= ", tm1.TNM as tm1_TNM"
        ' Shows the old insurer code when it is positive and the current one otherwise,
        ' zero-padded to three digits. For example, oldhcd 0 and hcd 7 give "007".
        sql &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        '調状況Ｆ
        sql &= ", jm1.印刷Ｆ as jm1_印刷F"
        sql &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        sql &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        '元号関連
        sql &= ", gm1.GENGO as gm1_GENGO"
        sql &= ", gm1.SDATE as gm1_SDATE"
        sql &= ", gm2.GENGO as gm2_GENGO"
        sql &= ", gm2.SDATE as gm2_SDATE"
        sql &= ", gm3.GENGO as gm3_GENGO"
        sql &= ", gm3.SDATE as gm3_SDATE"
        Dim stuki As DateTime
        ' And binds tighter than Or. Insurers 0, 1 to 299 and 999 go back three months and the
        ' others go back two. With a month of 2024-06-01, insurer 100 gives 2024-03-01 and insurer
        ' 300 gives 2024-04-01.
        stuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The date is embedded through its default string conversion, unlike the yyyyMMdd form
        ' used in the era joins below.
        sql &= ",'" & stuki & "' as stuki"

        sql &= " from 様式24HF02N as tb1"
        '保険者ﾏｽﾀ（ 保険者ﾚﾍﾞﾙ ）
        sql &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        '都道府県ﾏｽﾀ（ 都道府県ﾚﾍﾞﾙ ）
        sql &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        '調査状況Ｆ 
        sql &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        '元号ﾏｽﾀ
        sql &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        sql &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        sql &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"

        sql &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        sql &= "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        ' When gikbn1 is 0, only the session's insurer is selected. When it is 1, every insurer
        ' whose master SEL is 1 is selected. Any other value matches no rows.
        sql &= "   and   (( " & gikbn1.ToString() & " = 0"
        sql &= "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")"
        sql &= "  or  ( " & gikbn1.ToString() & " = 1"
        sql &= "   and    (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号"
        sql &= "   and   HCD = tb1.保険者番号)  = 1))"
        ' The insurer must also be marked with Y024FN = 1 in the form selection table for the same
        ' year.
        sql &= "   and    (select Y024FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'"
        sql &= "  and   TCD = tb1.都道府県番号"
        sql &= "   and   HCD = tb1.保険者番号)  = 1"

        sql &= " ORDER BY tb1.保険者番号 "
        sql &= ";"

        Return sql
    End Function
    '
    'JavaScriptのメッセージBOXを表示する
    '
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        '
        Dim vbs As String
        vbs = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and line breaks so the messages stay inside the JS
        ' string. The literal \n puts the caller name and the error text on separate lines of the
        ' alert.
        vbs &= "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        vbs &= "</script>"
        '
        Response.Write(vbs)
    End Sub
End Class
