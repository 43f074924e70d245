' Runs a prefecture-level preschool summary in the background and shows its progress on a page
' polled by a timer. Page_Load copies the session parameters into fields. The first Timer1 tick
' builds a per-user work file path, starts Task_Run on another task, and every tick then reads
' that file through cm2.TaskRead. Tenki_Main, Sum01 and Prs_未SK集 report through comma-separated
' status lines in that file: "M,seq,total" for progress, "0,...,page" when done and "9,message" on
' failure. The timer handler turns these lines into a progress label, a redirect to the result
' page, or a call to Err_Rtn, which logs the error and returns to the menu.
Option Strict Off
Imports System

Public Class MSUMM
    Inherits System.Web.UI.Page
    '--< 変数宣言 >----------------------------------------------------------


    Dim guserid As String  '利用者ＩＤ
    ''' <summary>
    ''' These are copied from the session Param in Page_Load, and Sum01 and Prs_未SK集 later read
    ''' gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ from here while running on the background task.
    ''' </summary>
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
    Dim cm2 As New ClsCommon2

    Dim pm As New ClsCommon.Param_Struct

    Dim pdfpath() As String
    Dim cnt As Integer = 0

    Dim g有無f1(99)

    ''' <summary>
    ''' Page Load 処理
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks>初期処理を行う</remarks>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '------------------------------------------------------------
        'パラメータデータの取得
        '------------------------------------------------------------
        If Session("Param") Is Nothing Then
            ' Without the session Param the user goes to the login page with mode=timeout, and
            ' Response.Redirect ends the response, so the copies below run only when Param exists.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            Me.pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        guserid = Me.pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = Me.pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Me.pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = Me.pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = Me.pm.gﾈﾝﾄﾞ
        gdiv = Me.pm.gdiv
        gmenu = Me.pm.gmenu
        gikbn1 = Me.pm.gikbn1
        gikbn2 = Me.pm.gikbn2
        gikbn3 = Me.pm.gikbn3
        gskbn1 = Me.pm.gskbn1
        gskbn2 = Me.pm.gskbn2
        gskbn3 = Me.pm.gskbn3

    End Sub


    ''' <summary>
    ''' タイマー処理
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The first tick is recognised by the starting 1000 ms interval, and raising it to 10000
        ' ms makes later ticks skip this block and only poll, so the job is started once.
        If Me.Timer1.Interval = 1000 Then
            Me.Timer1.Interval = 10000
            '作業ファイルセット
            Dim ResultFile As String = System.Configuration.ConfigurationManager.AppSettings("WorkPath") + "\" + guserid + Date.Now.ToString("yyyyMMddhhmmssfff") + ".tmp"
            Session("ResultFile") = ResultFile
            Dim DSN As String = "kokuho"
            If Not Session("DSN") Is Nothing Then
                DSN = Session("DSN")
            End If
            Dim Para As String = Me.Page.Request.QueryString.Get("P")
            If Para = "" Then
                ' An empty P redirects to the menu with a logged error, which ends the response
                ' before the Split below.
                Err_Rtn("県集計処理,未就学児集計処理エラー", "パラメータエラー")
            End If
            ' Only the first two comma-separated fields of the query value P are used, because Sum01
            ' reads the DSN from index 2 and the result file from index 3. For example, P="M,1" gives
            ' {"M","1","kokuho",file}.
            Dim pIn() As String = Para.Split(",")
            Dim pPara() As String = {pIn(0), If(pIn.Length > 1, pIn(1), ""), DSN, ResultFile}
            ' The job runs on a thread-pool task and this tick returns at once, so the status file
            ' named in pPara(3) is its only link back to the page.
            Task.Run(Sub() Task_Run(pPara))
            If pPara(0) = "M" Then      '未就学児
                Me.lbMess2.Text = "処理状況：1 / 2"
            Else
                Me.lbMess2.Text = "処理状況：開始"
            End If
        End If
        ' This runs on every tick, including the first, and an empty read means no status yet, so
        ' the page waits for the next tick.
        Dim ResultFile2 As String = Session("ResultFile")
        Dim Sts As String = Me.cm2.TaskRead(ResultFile2)
        If Sts <> "" Then
            Dim stsAry() As String = Sts.Split(",")
            ' A status without a comma is treated as a failure, and its whole text is logged.
            If stsAry.Length < 2 Then
                Err_Rtn("県集計処理,未就学児集計処理エラー", Sts)
            End If
            ' Example: "M,2,2" shows 処理状況：2 / 2, "0,県集計処理,未MENU3.aspx" redirects to 未MENU3.aspx,
            ' and "9,msg" passes msg to Err_Rtn. Any other first field is ignored until the next
            ' tick.
            Select Case stsAry(0)
                Case "0"
                    ' stsAry(2) is the page name that Sum01 puts after the second comma, and
                    ' saving it as gmenu in the session Param means Page_Load copies it into gmenu
                    ' on later requests.
                    pm.gmenu = stsAry(2)
                    Session("Param") = Me.pm
                    Response.Redirect(stsAry(2))
                    Exit Sub
                Case "M"        '未就学児
                    Me.lbMess2.Text = "処理状況：" & Val(stsAry(1)) & " / " & Val(stsAry(2))
                    Exit Sub
                Case "9"
                    Err_Rtn("県集計処理,未就学児集計処理エラー", stsAry(1))
                    Exit Sub
            End Select
        End If
    End Sub
    ''' <summary>
    ''' 非同期処理起動
    ''' </summary>
    ''' <param name="pPara">String()</param>
    Private Sub Task_Run(ByVal pPara() As String)
        Dim Result As String = ""
        ' Tenki_Main runs on one more task and this one blocks until it ends. Its return value is
        ' not read, because the outcome travels only through the status file.
        Task.Run(Sub() Result = Tenki_Main(pPara)).Wait()
    End Sub
    ''' <summary>
    ''' エラー時のログ記録とメニューへ戻る
    ''' </summary>
    ''' <param name="pMsg">String</param>
    ''' <param name="pErr">String</param>
    Private Sub Err_Rtn(ByVal pMsg As String, Optional pErr As String = "")
        ' A log line is written only when pErr has text, so a "9," status with an empty message
        ' redirects without one. The user falls back to Session("USERID") when guserid is empty,
        ' and commas in pMsg become double spaces in the log.
        If pErr <> "" Then
            Dim UserIp As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim Browser As String = Request.Browser.Browser + Request.Browser.Version
            Dim User As String = guserid
            If User = "" AndAlso Not Session("USERID") Is Nothing Then
                User = Session("USERID")
            End If
            Me.cm.LogWrite("USERIP=" + UserIp + " BROWSER=" + Browser + " USER=" + User + "  " + pMsg.Replace(",", "  ") + ":" + pErr)
        End If
        Response.Redirect(gmenu + "?msg=" + pMsg)
    End Sub
    ''' <summary>
    ''' メインルーチン
    ''' </summary>
    ''' <param name="pPara">String()</param>
    Private Function Tenki_Main(pPara() As String) As String
        ' The error status is the default value. For "M" it stays unchanged and unused, because
        ' Sum01 writes its own status, while any other job code writes this value to the file so
        ' the timer shows a parameter error.
        Tenki_Main = "9,パラメーターエラー"
        Select Case pPara(0)
            Case "M"        '未就学児集計
                Sum01(pPara)
            Case Else
                cm2.TaskWrite(Tenki_Main, pPara(3))
        End Select
    End Function
    ''' <summary>
    ''' 未就学児集計
    ''' </summary>
    ''' <param name="pPara">String()</param>
    Private Function Sum01(pPara() As String) As String
        Dim ClsSumm As New ClsSumm
        Dim DbName As String = pPara(2)
        ClsSumm.gBack = True
        Sum01 = "ok"
        ' OpenFlg turns true after Open and false after the normal Close, so the Finally block
        ' closes ClsSumm only when an exception struck in between.
        Dim OpenFlg As Boolean = False
        ' This stays 2 even when pPara(1) is not "1", and in that case the label stops at 1 / 2
        ' before the completion redirect.
        Dim process_cnt As Integer = 2  'Sum01の処理団体数
        Dim process_seq As Integer = 0  '現在の処理番号
        Try
            ClsSumm.Open(DbName)
            OpenFlg = True
            ClsSumm.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            ClsSumm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ClsSumm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0
            ClsSumm.gdiv = 0
            process_seq += 1
            ' "M,1,2" is written before the ClsSumm steps, and the timer shows it as 処理状況：1 / 2.
            cm2.TaskWrite("M," + process_seq.ToString + "," + process_cnt.ToString, pPara(3))
            ' These five steps run in this order on one open connection, which is closed before
            ' Prs_未SK集 opens its own.
            ClsSumm.未県削()
            ClsSumm.未繰作()
            ClsSumm.未繰更()
            ClsSumm.未繰集1()
            ClsSumm.未繰集3()
            ClsSumm.Close()
            OpenFlg = False
            ' The second field of P decides whether the 調状県Ｆ flags are also updated.
            If pPara(1) = "1" Then
                process_seq += 1
                cm2.TaskWrite("M," + process_seq.ToString + "," + process_cnt.ToString, pPara(3))
                Me.Prs_未SK集(pPara, Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, Me.gﾈﾝﾄﾞ)
            End If
            ' This line is reached only when every step above succeeded, and the timer reads field
            ' 0 as done and field 2 as the page to open.
            Dim OK_msg As String = "0,県集計処理,"
            OK_msg += "未MENU3.aspx"
            cm2.TaskWrite(OK_msg, pPara(3))
        Catch ex As Exception
            Sum01 = "ng"
            ' The timer passes only stsAry(1) to Err_Rtn, so any text after a comma inside the
            ' exception message is dropped.
            cm2.TaskWrite("9," + ex.Message, pPara(3))
        Finally
            If OpenFlg Then
                ClsSumm.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sets the summary, print and floppy flags of every 調状県Ｆ row with DIV M for the given year and
    ''' code, clears the completion flag and the print date and time, and stamps the current check
    ''' date and time. It reads the matching rows and issues one UPDATE per row, keyed by NENDO, TCD
    ''' and HCD, on the same connection while the reader is still open.
    ''' </summary>
    Private Sub Prs_未SK集(ByVal pPara() As String, ByVal gTCD As Integer, ByVal gNENDO As Date)

        Dim SkDr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim SkDb As New OdbcDbIf2
        Dim DbName As String = pPara(2)
        Dim dt As Date

        SQL = ""
        SQL += " SELECT t1.*"
        SQL += "  FROM 調状県Ｆ As t1"
        SQL += " WHERE NENDO = '" & gNENDO & "'"
        SQL += "   AND TCD  = " & gTCD
        SQL += "   AND DIV  = 'M'"

        Try
            SkDb.Connect(DbName, "kokuho", "kokuho", -1)
            SkDr = SkDb.ExecuteSql2(SQL, -1)

            If SkDr.HasRows Then
                Do While SkDr.Read
                    dt = CDate(SkDr("NENDO"))
                    SQL = ""
                    SQL += "UPDATE 調状県Ｆ"
                    SQL += " SET 集計Ｆ = 1"
                    SQL += "    ,印刷Ｆ = 1"
                    SQL += "  ,ﾌﾛｯﾋﾟｨＦ = 1"
                    SQL += "    ,完了Ｆ = 0"
                    SQL += "  ,ﾁｪｯｸ日付 = '" & Date.Today & "'"
                    SQL += "  ,ﾁｪｯｸ時間 = '" & Date.Now.ToLongTimeString & "'"
                    SQL += "  ,印刷日付 = Null"
                    SQL += "  ,印刷時間 = Null"
                    SQL += " WHERE NENDO = '" & SkDr("NENDO") & "'"
                    SQL += "   AND TCD   = " & SkDr("TCD")
                    SQL += "   AND HCD   = " & SkDr("HCD")
                    SQL += "   AND DIV   = 'M'"
                    SkDb.ExecuteSql5(SQL, -1)
                Loop
            End If

        Catch Ex As Exception
            ' Errors are rethrown, so Sum01 reports the failure.
            JMsgBox2("Prs_未SK集", Ex.Message)
            Throw
        Finally
            ' The reader is disposed before Disconnect, and both run on success and on failure.
            If SkDr IsNot Nothing Then
                SkDr.Dispose()
            End If
            SkDb.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' レコードの存在をチェックする
    ''' </summary>
    ''' <param name="pKbn">1:存在すればtrue 0:存在しなければTrue</param>
    ''' <param name="pTable">テーブル名</param>
    ''' <param name="pData">取得項目</param>
    ''' <param name="pCond">条件</param>
    Public Function Exist(ByVal pPara() As String, ByVal pKbn As Integer, ByVal pTable As String, ByVal pData As String, Optional pCond As String = "") As Boolean
        Dim RecDr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim SkDb As New OdbcDbIf2
        Dim DbName As String = pPara(2)

        ' A pKbn of 1 returns True when the query yields any row, and any other pKbn returns the
        ' opposite. Example: pKbn 0 with no matching rows gives True. pData, pTable and pCond go
        ' into the SQL text as given.
        Exist = False

        SQL = "SELECT " & pData & " FROM " & pTable
        If pCond <> "" Then
            SQL += " WHERE " + pCond
        End If
        SQL += ";"

        Try
            SkDb.Connect(DbName, "kokuho", "kokuho", -1)
            RecDr = SkDb.ExecuteSql2(SQL, -1)

            If RecDr.HasRows Then
                If pKbn = 1 Then    'レコードが存在すればTrue
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then    'レコードが存在しなければ、False
                    Exist = False
                Else
                    Exist = True
                End If
            End If

        Catch Ex As Exception
            ' Failures are rethrown with an "Exist " prefix and the original exception as the
            ' inner one.
            Throw New Exception("Exist " + Ex.Message, Ex)
        Finally
            If RecDr IsNot Nothing Then
                RecDr.Dispose()
            End If
            SkDb.Disconnect()
        End Try

    End Function
    ''' <summary>
    ''' 印刷画面を開く
    ''' </summary>
    ''' <param name="pName">String</param>
    ''' <param name="pTitle">String</param>
    Private Sub Window_Open(ByVal pName As String, Optional pTitle As String = "印刷画面")
        Dim Key As Integer
        Dim Random As New Random
        ' Random.Next(99999) gives a value from 0 to 99998. The five-digit key lets several
        ' windows open from one response, because a script with a repeated type and key is
        ' registered only once.
        Key = Random.Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" + Key.ToString("00000"), "<script type='text/javascript'>window.open('" + pName + "','" + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub
    Private Sub JMsgBox2(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and quotes are removed from pMsg2 so it cannot end the JavaScript string
        ' literal, while pMsg1 is inserted unchanged.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        Dim jsString As String = "alert('" + pMsg1 + "\n" + pMsg2 + "');window.close();"
        ' Because the key "Error" is fixed, only the first message in a response is registered.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Error", jsString, True)
    End Sub

End Class
