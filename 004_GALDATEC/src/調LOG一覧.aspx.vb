' Builds a PDF list of the log records dated within the last two months and sends it to the
' browser in place of page markup. On load, the page takes the parameter structure from session
' and copies its fields into page fields. It then builds the query with Sql_Select_Set, runs it
' over ODBC, and binds the first result table to a local report definition. The rendered PDF bytes
' become the whole response. Any failure other than the thread abort raised by Response.End is
' logged, and a client script then shows an alert and closes the window. The connection is closed
' in Finally only when it was opened.
Imports System.Web.UI
Imports Microsoft.Reporting.WebForms

Public Class 調LOG一覧
    Inherits System.Web.UI.Page

    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                      '  道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                        '  保険者番号
    Dim gﾈﾝｹﾞﾂ As DateTime                          '  年月
    Dim gﾈﾝﾄﾞ As DateTime                           '  年度
    Dim gdiv As Integer                             '  メニュー
    Dim gmenu As String                             '  パスワード
    Dim gikbn1 As Integer                           '  一覧起動区分-1
    Dim gikbn2 As Integer                           '  一覧起動区分-2
    Dim gikbn3 As Integer                           '  一覧起動区分-3
    Dim gskbn1 As String                            '  一覧絞込区分-1
    Dim gskbn2 As String                            '  一覧絞込区分-2
    Dim gskbn3 As String                            '  一覧絞込区分-3
    ''' <summary>
    ''' Filled in Page_Load by joining the year, month, prefecture, insurer and menu values as
    ''' fixed-width digits.
    ''' </summary>
    Dim gchkkey As String                        '  チェックキー 

    Dim gupdchk(8) As String

    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced by the session copy on every load; its fields are then copied into the page fields
    ''' above.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim sLocalPath As String                            'ファイルパス
        Dim dbChk As Boolean = False                        'DBオープン or Close チェック用

        If Session("Param") Is Nothing Then
            ' Redirect ends the request by default, so the code below runs only when the session
            ' holds the parameter structure.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = DirectCast(Session("Param"), ClsCommon.Param_Struct)
        End If

        guserid = pm.guserid                                    ' ユーザーID
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ            '  道府県番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ            '  保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                          '  年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                            '  年度
        gdiv = pm.gdiv
        gmenu = pm.gmenu                                '  パスワード
        gikbn1 = pm.gikbn1                          '  一覧起動区分-1
        gikbn2 = pm.gikbn2                          '  一覧起動区分-2
        gikbn3 = pm.gikbn3                          '  一覧起動区分-3
        gskbn1 = pm.gskbn1                          '  一覧絞込区分-1
        gskbn2 = pm.gskbn2                          '  一覧絞込区分-2
        gskbn3 = pm.gskbn3                          '  一覧絞込区分-3


        ' For example, year 2023, month 2023/04, prefecture 1, insurer 5 and menu 3 give "2023" &
        ' "202304" & "01" & "005" & "03" = "20232023040100503".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") &
                        gﾈﾝｹﾞﾂ.ToString("yyyyMM") &
                        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") &
                        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") &
                        gdiv.ToString("d2")

        'ファイルパス取得
        sLocalPath = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        Dim Odbc As OdbcDbIf = New OdbcDbIf()
        Dim ds As New DataSet("DataSet1")                    'データセット
        Dim rs As New ReportDataSource()
        Try

            'SQL文設定
            Dim strSQL As String = Sql_Select_Set()

            'DBオープン
            Odbc.Connect("kokuho", "kokuho", "kokuho", -1)
            ' Set only after Connect returns, so Finally disconnects only a connection that was
            ' actually opened.
            dbChk = True

            '-----------------------------
            'データセットの取得 
            '（SELECT/TABLE用の関数）
            '-----------------------------
            ds = Odbc.ExecuteSql3(strSQL, -1)

            'ReportViewerクリア
            ReportViewer1.Reset()
            'レポートのパスを指定
            ReportViewer1.LocalReport.ReportPath = sLocalPath + "調LOG一覧.rdlc"
            'データソースを追加
            rs.Name = "DataSet1"             'データセット名
            ' Only the first table of the result is bound, under the name the report looks up.
            rs.Value = ds.Tables(0)          'データテーブル
            ReportViewer1.LocalReport.DataSources.Add(rs)

            Dim mimeType As String = Nothing
            Dim encoding As String = Nothing
            Dim extension As String = Nothing
            Dim streamids As String() = Nothing
            Dim warnings As Warning() = Nothing
            ' Device info is Nothing, so PDF defaults apply; the mime type, encoding, extension,
            ' stream ids and warnings are out values filled by the call.
            Dim bytes As Byte() = Me.ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamids, warnings)
            'PDF出力
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytes)
            ' Response.End raises ThreadAbortException, which the first Catch ignores so that a
            ' normal finish is not logged as an error.
            Response.End()


        Catch tex As System.Threading.ThreadAbortException
            '【対処】処理しない

        Catch ex As Exception
            Dim userHost As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version
            Dim user As String = guserid
            ' An unset guserid is Nothing, which equals "" in VB, so the session USERID is used as
            ' a fallback.
            If (user = "") Then
                If (Not (Session("USERID") Is Nothing)) Then
                    user = CType(Session("USERID"), String)
                End If
            End If
            cm.LogWrite("USERIP=" + userHost + " BROWSER=" + browser + " USER=" + user + " " + "JMENU1_Page_Load " + " " + ex.Source + ":" + ex.Message)

            Dim strScript As System.Text.StringBuilder = New System.Text.StringBuilder
            strScript.Append("function ExceptionClose() {")
            strScript.Append(" alert('Page_Load \n印刷画面起動時にエラーが発生しました。');")
            strScript.Append(" window.close();")
            strScript.Append("}")
            ' The block defines the function and the startup script calls it; the shared key does
            ' not collide because the two registrations are separate kinds.
            ScriptManager.RegisterClientScriptBlock(DirectCast(Me, Page), Me.GetType(), "ExceptionClose", strScript.ToString(), True)
            ScriptManager.RegisterStartupScript(DirectCast(Me, Page), Me.GetType(), "ExceptionClose", "ExceptionClose();", True)
        Finally
            If dbChk = True Then Odbc.Disconnect()
            ' ds is disposed whether or not the query ran, because it was created before Try.
            ds.Dispose()
            rs = Nothing
        End Try
    End Sub

#Region " SQL作成"
    Private Function Sql_Select_Set() As String
        Dim sb As New System.Text.StringBuilder
        Dim num As Integer = -2     'マイナス値で指定した月数前までのデータを抽出
        sb.Append("SELECT ")
        sb.Append("tb1.id as tb1_ID")
        sb.Append(", tb1.nendo1 as tb1_NENDO1")
        sb.Append(", tb1.nendo2 as tb1_NENDO2")
        sb.Append(", tb1.hnm as tb1_HNM")
        sb.Append(", tb1.業務 as tb1_業務")
        sb.Append(", tb1.動作内容 as tb1_動作内容")
        sb.Append(", tb1.日付 as tb1_日付")
        sb.Append(", tb1.時間 as tb1_時間")
        Dim nowdt As DateTime = System.DateTime.Now
        ' The cutoff keeps only the date part, so a run at 14:30 on day 15 of a month starts at
        ' midnight of day 15 two months earlier.
        Dim backdt As DateTime = CDate(DateAdd(DateInterval.Month, num, nowdt).ToString("yyyy/MM/dd"))
        ' The subquery uses the same cutoff, so every row carries the total count of rows in the
        ' list.
        sb.Append(String.Format(", (SELECT COUNT(*) FROM 調log情報 where 日付 >= '{0}') as tb1_NUMBER", backdt))
        sb.Append(" FROM 調log情報 as tb1")
        sb.Append(String.Format(" where 日付 >= '{0}'", backdt))
        ' Newest first: ordered by date, then by time within the same date.
        sb.Append(" ORDER BY  tb1.日付 DESC, tb1.時間 DESC")
        sb.Append(";")
        Return sb.ToString

    End Function
#End Region

    '----------------------------------------------------------------------------
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        'MSG出力
        Dim strMsgJs As String = "<script language=javascript>"
        ' The "\n" sits inside the JavaScript string, so the alert shows the two messages on
        ' separate lines.
        strMsgJs = strMsgJs & "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        strMsgJs = strMsgJs & "</script>"
        Response.Write(strMsgJs)

    End Sub

End Class
