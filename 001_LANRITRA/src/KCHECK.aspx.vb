' Runs a long batch of data updates and checks in the background for a web page, and reports
' progress by polling. On the first timer tick the page reads the job kind from query parameter P,
' picks a result file and a DSN, and starts Check_Main on a worker task. Later ticks read that
' file, then show progress, redirect on a "0" record or take the error route on a "9" record.
' Check01 runs an update pass through ClsKousin and then a check pass through ClsCheck, while
' Check01_Kuni runs only the check pass. Both passes choose their steps from the flag array g有無f,
' which is either set wholesale or loaded by Prs_有無Set. The worker sends results back only through
' the result file, whose path is kept in Session("ResultFile"), and it reads the page fields that
' Page_Load filled before the job started.
Imports System.Threading
Imports System.Web
Imports System.Web.SessionState
Imports System.Data.Odbc
Imports System.Math

Public Class KCHECK
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Filled from the session parameters on every load; it also forms the user part of the result
    ''' file name and is the user in the error log.
    ''' </summary>
    Dim guserid As String 'ログインＩＤ
    ''' <summary>
    ''' These two numbers go to both worker objects and are put unquoted into the flag query in
    ''' Prs_有無Set.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Int32 '都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Int32 '保険者番号
    Dim gﾈﾝｹﾞﾂ As Date '処理年月
    ''' <summary>
    ''' Handed to both worker objects and used as the NENDO value in the flag query, where it is
    ''' joined into the SQL as text.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date '年度
    Dim gdiv As Int32 '処理区分
    ''' <summary>
    ''' Menu page that Err_Rtn redirects to, with the message in the query string.
    ''' </summary>
    Dim gmenu As String '呼び出し元メニュー
    Dim gikbn1 As Int32
    Dim gikbn2 As Int32
    Dim gikbn3 As Int32
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    '更新用
    Dim gchkkey As String '照会くん、本体の運用(03,04)抽出キー
    Dim gupdchk(8) As String 'a1:通知(L5),a2:筆頭者()
    '自分用
    Dim cm As New ClsCommon
    Dim cm2 As New ClsCommon2
    ''' <summary>
    ''' Session parameters; the timer updates its menu fields from the end record and stores it back
    ''' into the session.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct
    Dim pdfpath() As String
    Dim cnt As Integer = 0
    ''' <summary>
    ''' Step flags at indexes 0 to 99, declared without a type, so each element is an Object; a step
    ''' runs only when its element equals 1. The passes read indexes 1 to 42 only.
    ''' </summary>
    Dim g有無f(99)
    ''' <summary>
    ''' Runs on every request, each timer postback included, so the page fields are refilled from
    ''' the session before Timer1_Tick uses them.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without session parameters the user is sent to login; Response.Redirect ends the
        ' request, so the copies below run only with parameters taken from the session.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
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
        ' The F2 end record written by Check01_Kuni sets gmenu3 to this same page name.
        If pm.gmenu3 = "基FMENU2.aspx" Then
            lbMess.Text = "出力前チェック処理実行中"
        End If
    End Sub
    '処理中になったら実行
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' The interval doubles as a once-only flag: the start block runs while it is still 1000
        ' and then raises it to 10000, so later ticks just poll the result file every ten seconds.
        If Timer1.Interval = 1000 Then
            Timer1.Interval = 10000

            ' The path is WorkPath, a backslash, the login ID, a timestamp to the millisecond and
            ' .tmp, so each run gets its own file. It is kept in the session because each later
            ' tick runs on a new page instance.
            Dim ResultFile As String = [String].Concat(System.Configuration.ConfigurationManager.AppSettings("WorkPath") & "\", guserid, Date.Now.ToString("yyyyMMddhhmmssfff"), ".tmp")
            Session("ResultFile") = ResultFile
            '基盤の会計年度に応じてＤＳＮ取得
            Dim gDSN As String = "kokuho"
            If Session("DSN") IsNot Nothing Then
                gDSN = CType(Session("DSN"), String)
            End If

            Dim aa As String
            ' P carries the job kind and, after a comma, the mode switch: K1,1 gives kind K1 with
            ' mode switch 1, and F2 gives kind F2 with an empty switch. A missing P compares equal
            ' to an empty string in Visual Basic, so it also takes the error route, which
            ' redirects and ends the request.
            aa = Me.Request.QueryString.Get("P")
            If aa = "" Then
                Err_Rtn("一括チェック処理,保険基盤一括チェック処理エラー", "パラメータエラー")
            End If
            Dim mP() As String = aa.Split(","c)
            ' The worker reads this array by index, so the order is fixed: 0 is the kind, 1 the
            ' mode switch, 2 the DSN and 3 the result file path.
            Dim Param() As String = {mP(0), If(mP.Length > 1, mP(1), ""), gDSN, ResultFile}
            ' The request returns at once while the job keeps running. The worker reads this page
            ' instance's fields, which Page_Load filled.
            Task.Run(Sub() Task_Run(Param))
            ' The starting labels use the totals the passes count against: 74 for K1 and K2 (42
            ' update steps plus 32 check steps) and 32 for F2.
            If Param(0) = "K1" Or Param(0) = "K2" Then
                lbMess2.Text = "処理状況：1 / " & "74"
            ElseIf Param(0) = "F2" Then
                lbMess2.Text = "処理状況：1 / " & "32"
            Else
                lbMess2.Text = "処理状況：開始"
            End If
        End If

        ' Each tick, the first one included, reads the file; when the read gives an empty string
        ' nothing changes on that tick.
        Dim mResultFile As String = CType(Session("ResultFile"), String)
        Dim mstr As String = cm2.TaskRead(mResultFile)
        If mstr <> "" Then
            ' Records are comma separated: M,step,total for progress, 9,message for a failure, and
            ' 0 followed by eight fields when a run ends. A record with a single field is treated
            ' as an error and shown whole.
            Dim mPara() As String = mstr.Split(",")
            If mPara.Length < 2 Then
                Err_Rtn("一括チェック処理,保険基盤一括チェック処理エラー", mstr)
            End If

            ' Any other leading code matches no case, and the page keeps polling.
            Select Case mPara(0)
                ' For K1 in mode 0 the end record
                ' 0,一括チェック処理,基MENU1.aspx,ERR様.aspx,HCD選択.aspx,ERR様.aspx,KSCK1.aspx,K,, puts
                ' 基MENU1.aspx in gmenu and redirects to ERR様.aspx. It sets gmenu1 to HCD選択.aspx,
                ' gmenu2 to ERR様.aspx, gmenu3 to KSCK1.aspx, gskbn1 to K and gskbn2 to empty.
                Case "0"    '終了
                    pm.gmenu = mPara(2)
                    pm.gmenu1 = mPara(4)
                    pm.gmenu2 = mPara(5)
                    pm.gmenu3 = mPara(6)
                    pm.gskbn1 = mPara(7)
                    pm.gskbn2 = mPara(8)
                    ' pm is stored back before the redirect so the next page sees the new menu and
                    ' kind values.
                    Session("Param") = pm
                    Response.Redirect(mPara(3))

                Case "M"    '処理中
                    ' Val turns each count into a number, so the record M,5,74 shows 処理状況：5 / 74.
                    lbMess2.Text = "処理状況：" & CType(Val(mPara(1)), String) & " / " & CType(Val(mPara(2)), String)

                Case "9"    'エラー
                    ' Only the second field reaches the log and the menu message, so any text
                    ' after a further comma in the exception message is dropped.
                    Err_Rtn("一括チェック処理,保険基盤一括チェック処理エラー", mPara(1))
            End Select
        End If
    End Sub
    ''' <summary>
    ''' キーワードから処理実行
    ''' </summary>
    ''' <param name="pPara"></param>
    Private Sub Task_Run(ByVal pPara() As String)
        Dim mret As String = ""
        Task.Run(Sub() mret = Check_Main(pPara)).Wait()
    End Sub
    ''' <summary>
    ''' エラーログの書込み
    ''' </summary>
    ''' <param name="pMsg"></param>
    ''' <param name="pErr"></param>
    Private Sub Err_Rtn(pMsg As String, Optional pErr As String = "")
        If pErr <> "" Then
            ' The log line holds the client IP, the browser name and version, and the user,
            ' followed by the message with each comma turned into two spaces, a colon and the
            ' detail.
            Dim mUSERIP As String = HttpContext.Current.Request.UserHostAddress
            Dim mBrowser As String = Request.Browser.Browser & Request.Browser.Version
            Dim mUSER As String = guserid
            ' Falls back to the session USERID when the page field is empty.
            If mUSER = "" AndAlso Session("USERID") IsNot Nothing Then mUSER = CType(Session("USERID"), String)
            cm.LogWrite("USERIP=" & mUSERIP & " BROWSER=" & mBrowser & " USER=" & mUSER & "  " & pMsg.Replace(",", "  ") & ":" & pErr)
        End If
        Response.Redirect(gmenu & "?msg=" & pMsg)
        Exit Sub
    End Sub
    ''' <summary>
    ''' 各障害のデータチェック
    ''' </summary>
    ''' <param name="pPara"></param>
    Private Function Check_Main(ByVal pPara() As String) As String
        ' K1 and K2 run the update pass and then the check pass, and F2 runs only the check pass.
        ' For K3 or any other kind nothing runs and the error record in msret is written.
        Dim msret As String = "9,パラメーターエラー"
        ' Only the kind code in pPara(0) is tested here; each pass reads the mode switch itself.
        Select Case pPara(0)
            Case "K1", "K2"
                Check01(pPara)
            Case "K3"
                '事務処理誤り 2015.01.06
                cm2.TaskWrite(msret, pPara(3))
            Case "F2"
                Check01_Kuni(pPara)
            Case Else
                cm2.TaskWrite(msret, pPara(3))
        End Select
        ' The returned text is the parameter error record whichever branch ran, while the K and F
        ' passes write their own records to the result file.
        Return msret
    End Function
    ''' <summary>
    ''' Runs the update pass over every flagged table group and then the check pass against the same
    ''' DSN, writing an M,step,74 record before each step. With every flag set the counter ends at
    ''' exactly 74: 42 update steps, one clearing step, 30 check groups and one final clean-up step.
    ''' With flags from the table fewer steps run, and the counter stops below 74 before the end
    ''' record is written.
    ''' </summary>
    Private Function Check01(ByVal pPara() As String) As String
        Dim wcm As ClsCheck = New ClsCheck
        Dim wkm As ClsKousin = New ClsKousin
        Dim wDBF As String = pPara(2)
        wcm.gBack = True
        wkm.gBack = True
        ' The result stays ok unless the Catch sets ng.
        Check01 = "ok"
        Dim mode = 0
        ' fM3 and fL5 record which connection is open, so Finally closes only what was opened and
        ' does not close the update connection a second time after its normal Close.
        Dim mjcnt As Int32, fL5 As Boolean = False, fM3 As Boolean = False
        Dim cntmax = 74
        Dim cnticnt = 0
        Try
            ' Mode switch 1 forces every step on and passes mode 1 to each routine. Any other
            ' value, empty included, loads the flags from the table and uses mode 0.
            If pPara(1) = "1" Then
                mode = 1
                ' Index 0 is left as it is; the passes read indexes 1 to 42 only.
                For mjcnt = 1 To 99
                    g有無f(mjcnt) = 1
                Next
            Else
                Prs_有無Set(pPara)
            End If
            '更新
            wkm.Open(wDBF)
            ' Set right after Open, so a failure in any update step still closes the connection in
            ' Finally.
            fM3 = True
            ' Year, prefecture and insurer numbers are handed over after Open and before the first
            ' update step.
            wkm.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            wkm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            wkm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            If g有無f(2) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                ' Each step writes its progress record before calling the routine, so the label
                ' shows the step under way, not the last one finished.
                wkm.基021F2更(mode)
            End If
            If g有無f(22) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基021F2続更(mode)
            End If
            If g有無f(1) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基021F1更(mode)
            End If
            If g有無f(21) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基021F1続更(mode)
            End If
            If g有無f(3) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基021F3更(mode)
            End If
            If g有無f(23) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基021F3続更(mode)
            End If
            If g有無f(4) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基021F4更(mode)
            End If
            If g有無f(24) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基021F4続更(mode)
            End If
            If g有無f(6) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基022F2更(mode)
            End If
            If g有無f(26) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基022F2続更(mode)
            End If
            If g有無f(5) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基022F1更(mode)
            End If
            If g有無f(25) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基022F1続更(mode)
            End If
            If g有無f(7) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基022F3更(mode)
            End If
            If g有無f(27) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基022F3続更(mode)
            End If
            If g有無f(8) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基022F4更(mode)
            End If
            If g有無f(28) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基022F4続更(mode)
            End If
            If g有無f(10) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基023F2更(mode)
            End If
            If g有無f(30) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基023F2続更(mode)
            End If
            If g有無f(9) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基023F1更(mode)
            End If
            If g有無f(29) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基023F1続更(mode)
            End If
            If g有無f(11) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基023F3更(mode)
            End If
            If g有無f(31) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基023F3続更(mode)
            End If
            If g有無f(12) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基023F4更(mode)
            End If
            If g有無f(32) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基023F4続更(mode)
            End If

            ' The 基024 flags use indexes 34 to 41 and 42, outside the 1 to 32 run of the other
            ' groups; Prs_有無Set fills indexes up to 50 from the table.
            If g有無f(36) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基024F2更(mode)
            End If
            If g有無f(37) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基024F2続更(mode)
            End If
            If g有無f(34) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基024F1更(mode)
            End If
            If g有無f(35) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基024F1続更(mode)
            End If
            If g有無f(38) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基024F3更(mode)
            End If
            If g有無f(39) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基024F3続更(mode)
            End If
            If g有無f(40) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基024F4更(mode)
            End If
            If g有無f(41) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基024F4続更(mode)
            End If

            If g有無f(13) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基025F1更(mode)
            End If
            If g有無f(33) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基025F1続更(mode)
            End If
            If g有無f(14) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基025F2更(mode)
            End If
            If g有無f(15) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基021更(mode)
            End If
            If g有無f(16) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基022更(mode)
            End If
            If g有無f(17) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基023更(mode)
            End If
            If g有無f(42) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基024更(mode)
            End If
            If g有無f(18) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基025更(mode)
            End If
            If g有無f(19) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基01更(mode)
            End If
            If g有無f(20) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wkm.基03更(mode)
            End If
            ' The update connection is closed before the check connection opens, so on the normal
            ' path the two are never open together.
            wkm.Close()
            fM3 = False

            '入力 更新以外は入力
            wcm.Open(wDBF)
            fL5 = True
            cnticnt += 1
            cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
            ' ERRW削 runs once at the start of the check pass, before the year and numbers are
            ' handed to ClsCheck.
            wcm.ERRW削()
            wcm.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            wcm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            wcm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

            ' Every check block follows this pattern. The ERR作 argument is 50 for the F1, F4 and
            ' whole-table groups, 36 for the F2 groups, 1 for 基01 and 4 for 基03.
            If g有無f(1) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021F1CHK1(mode)
                wcm.基021F1CHK4(mode)
                wcm.基021F1CHK5(mode)
                wcm.基021F1CHK6(mode)
                wcm.基021F1CHK7(mode)
                wcm.基021F1CHK8(mode)
                wcm.基021F1CHK9(mode)
                wcm.ERR作(50)
            End If
            If g有無f(21) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021F1続CHK1(mode)
                wcm.基021F1続CHK4(mode)
                wcm.基021F1続CHK5(mode)
                wcm.基021F1続CHK6(mode)
                wcm.基021F1続CHK7(mode)
                wcm.基021F1続CHK8(mode)
                wcm.基021F1続CHK9(mode)
                wcm.ERR作(50)
            End If
            If g有無f(2) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021F2CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(22) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021F2続CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(4) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021F4CHK3(mode)
                wcm.基021F4CHK4(mode)
                wcm.基021F4CHK5(mode)
                wcm.基021F4CHK6(mode)
                wcm.ERR作(50)
            End If
            If g有無f(24) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021F4続CHK3(mode)
                wcm.基021F4続CHK4(mode)
                wcm.基021F4続CHK5(mode)
                wcm.基021F4続CHK6(mode)
                wcm.ERR作(50)
            End If
            If g有無f(5) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022F1CHK1(mode)
                wcm.基022F1CHK4(mode)
                wcm.基022F1CHK5(mode)
                wcm.基022F1CHK6(mode)
                wcm.基022F1CHK7(mode)
                wcm.基022F1CHK8(mode)
                wcm.基022F1CHK9(mode)

                wcm.ERR作(50)
            End If
            If g有無f(25) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022F1続CHK1(mode)
                wcm.基022F1続CHK4(mode)
                wcm.基022F1続CHK5(mode)
                wcm.基022F1続CHK6(mode)
                wcm.基022F1続CHK7(mode)
                wcm.基022F1続CHK8(mode)
                wcm.基022F1続CHK9(mode)
                wcm.ERR作(50)
            End If
            If g有無f(6) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022F2CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(26) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022F2続CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(8) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022F4CHK3(mode)
                wcm.基022F4CHK4(mode)
                wcm.基022F4CHK5(mode)
                wcm.基022F4CHK6(mode)
                wcm.ERR作(50)
            End If
            If g有無f(28) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022F4続CHK3(mode)
                wcm.基022F4続CHK4(mode)
                wcm.基022F4続CHK5(mode)
                wcm.基022F4続CHK6(mode)
                wcm.ERR作(50)
            End If
            If g有無f(9) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023F1CHK1(mode)
                wcm.基023F1CHK4(mode)
                wcm.基023F1CHK5(mode)
                wcm.基023F1CHK6(mode)
                wcm.基023F1CHK7(mode)
                wcm.基023F1CHK8(mode)
                wcm.ERR作(50)
            End If
            If g有無f(29) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023F1続CHK1(mode)
                wcm.基023F1続CHK4(mode)
                wcm.基023F1続CHK5(mode)
                wcm.基023F1続CHK6(mode)
                wcm.基023F1続CHK7(mode)
                wcm.基023F1続CHK8(mode)
                wcm.ERR作(50)
            End If
            If g有無f(10) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023F2CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(30) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023F2続CHK(mode)
                wcm.ERR作(36)
            End If
            ' The 基023 F4 groups run checks 3 to 5, the 基021 and 基022 F4 groups run 3 to 6, and
            ' 基024 F4 runs 3 to 7.
            If g有無f(12) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023F4CHK3(mode)
                wcm.基023F4CHK4(mode)
                wcm.基023F4CHK5(mode)
                wcm.ERR作(50)
            End If
            If g有無f(32) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023F4続CHK3(mode)
                wcm.基023F4続CHK4(mode)
                wcm.基023F4続CHK5(mode)
                wcm.ERR作(50)
            End If

            If g有無f(34) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024F1CHK1(mode)
                wcm.基024F1CHK4(mode)
                wcm.基024F1CHK5(mode)
                wcm.基024F1CHK6(mode)
                wcm.基024F1CHK7(mode)
                wcm.基024F1CHK8(mode)
                wcm.基024F1CHK9(mode)
                wcm.ERR作(50)
            End If
            If g有無f(35) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024F1続CHK1(mode)
                wcm.基024F1続CHK4(mode)
                wcm.基024F1続CHK5(mode)
                wcm.基024F1続CHK6(mode)
                wcm.基024F1続CHK7(mode)
                wcm.基024F1続CHK8(mode)
                wcm.基024F1続CHK9(mode)
                wcm.ERR作(50)
            End If
            If g有無f(36) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024F2CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(37) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024F2続CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(40) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024F4CHK3(mode)
                wcm.基024F4CHK4(mode)
                wcm.基024F4CHK5(mode)
                wcm.基024F4CHK6(mode)
                wcm.基024F4CHK7(mode)
                wcm.ERR作(50)
            End If
            If g有無f(41) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024F4続CHK3(mode)
                wcm.基024F4続CHK4(mode)
                wcm.基024F4続CHK5(mode)
                wcm.基024F4続CHK6(mode)
                wcm.基024F4続CHK7(mode)
                wcm.ERR作(50)
            End If

            If g有無f(15) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021CHK1(mode)
                wcm.基021CHK2(mode)
                wcm.基021CHK3(mode)
                wcm.ERR作(50)
            End If
            If g有無f(16) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022CHK1(mode)
                wcm.基022CHK2(mode)
                wcm.基022CHK3(mode)
                wcm.ERR作(50)
            End If
            If g有無f(17) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023CHK1(mode)
                wcm.基023CHK2(mode)
                wcm.ERR作(50)
            End If

            If g有無f(42) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024CHK1(mode)
                wcm.基024CHK2(mode)
                wcm.基024CHK3(mode)
                wcm.ERR作(50)
            End If


            If g有無f(19) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基01CHK(mode)
                wcm.ERR作(1)
            End If

            If g有無f(20) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基03CHK(mode)
                wcm.ERR作(4)
            End If
            ' This last step is the 74th when every flag is on.
            cnticnt += 1
            cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
            wcm.ERRCD削()
            Dim msg As String = Nothing
            ' End record layout read by Timer1_Tick: code 0, title, gmenu, page to open, gmenu1,
            ' gmenu2, gmenu3, gskbn1 and gskbn2, followed by a trailing comma.
            msg = "0,一括チェック処理,"
            If pPara(0) = "K1" Then
                msg = msg & "基MENU1.aspx,"
            Else
                msg = msg & "基MENU2.aspx,"
            End If
            ' Mode 1 opens HCD選択.aspx, sets gmenu3 to KSCK2.aspx and sets gskbn2 to F. Mode 0
            ' opens ERR様.aspx, sets gmenu3 to KSCK1.aspx and leaves gskbn2 empty.
            If mode = 0 Then
                msg = msg & "ERR様.aspx,HCD選択.aspx,ERR様.aspx,KSCK1.aspx,K,,"
            Else
                msg = msg & "HCD選択.aspx,HCD選択.aspx,ERR様.aspx,KSCK2.aspx,K,F,"
            End If
            cm2.TaskWrite(msg, pPara(3))
        Catch ex As Exception
            Check01 = "ng"
            cm2.TaskWrite("9," & ex.Message, pPara(3))
        Finally
            If fM3 Then
                wkm.Close()
            End If
            If fL5 Then
                wcm.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Runs only the check pass, with the same blocks and order as the second half of Check01 plus
    ''' a SELSET call, and counts against 32. With every flag set the counter ends at 32: one
    ''' clearing step, 30 group steps and the final clean-up step.
    ''' </summary>
    Private Function Check01_Kuni(ByVal pPara() As String) As String
        Dim wcm As ClsCheck = New ClsCheck
        Dim wDBF As String = pPara(2)
        wcm.gBack = True
        Check01_Kuni = "ok"
        Dim mode = 0
        Dim mjcnt As Int32, fL5 As Boolean = False
        Dim cntmax = 32
        Dim cnticnt = 0
        Try
            ' Same flag setup as Check01: 1 forces every step and mode 1, and any other value
            ' reads the table.
            If pPara(1) = "1" Then
                mode = 1
                For mjcnt = 1 To 99
                    g有無f(mjcnt) = 1
                Next
            Else
                Prs_有無Set(pPara)
            End If
            ' fL5 is set right after Open so Finally closes the connection even when a check
            ' throws.
            wcm.Open(wDBF)
            fL5 = True
            cnticnt += 1
            cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
            wcm.ERRW削()
            wcm.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            wcm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            wcm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            ' SELSET is called after the year and numbers are handed over and before any check
            ' block.
            wcm.SELSET()

            If g有無f(1) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021F1CHK1(mode)
                wcm.基021F1CHK4(mode)
                wcm.基021F1CHK5(mode)
                wcm.基021F1CHK6(mode)
                wcm.基021F1CHK7(mode)
                wcm.基021F1CHK8(mode)
                wcm.基021F1CHK9(mode)
                wcm.ERR作(50)
            End If
            If g有無f(21) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021F1続CHK1(mode)
                wcm.基021F1続CHK4(mode)
                wcm.基021F1続CHK5(mode)
                wcm.基021F1続CHK6(mode)
                wcm.基021F1続CHK7(mode)
                wcm.基021F1続CHK8(mode)
                wcm.基021F1続CHK9(mode)
                wcm.ERR作(50)
            End If
            If g有無f(2) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021F2CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(22) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021F2続CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(4) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021F4CHK3(mode)
                wcm.基021F4CHK4(mode)
                wcm.基021F4CHK5(mode)
                wcm.基021F4CHK6(mode)
                wcm.ERR作(50)
            End If
            If g有無f(24) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021F4続CHK3(mode)
                wcm.基021F4続CHK4(mode)
                wcm.基021F4続CHK5(mode)
                wcm.基021F4続CHK6(mode)
                wcm.ERR作(50)
            End If
            If g有無f(5) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022F1CHK1(mode)
                wcm.基022F1CHK4(mode)
                wcm.基022F1CHK5(mode)
                wcm.基022F1CHK6(mode)
                wcm.基022F1CHK7(mode)
                wcm.基022F1CHK8(mode)
                wcm.基022F1CHK9(mode)
                wcm.ERR作(50)
            End If
            If g有無f(25) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022F1続CHK1(mode)
                wcm.基022F1続CHK4(mode)
                wcm.基022F1続CHK5(mode)
                wcm.基022F1続CHK6(mode)
                wcm.基022F1続CHK7(mode)
                wcm.基022F1続CHK8(mode)
                wcm.基022F1続CHK9(mode)
                wcm.ERR作(50)
            End If
            If g有無f(6) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022F2CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(26) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022F2続CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(8) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022F4CHK3(mode)
                wcm.基022F4CHK4(mode)
                wcm.基022F4CHK5(mode)
                wcm.基022F4CHK6(mode)
                wcm.ERR作(50)
            End If
            If g有無f(28) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022F4続CHK3(mode)
                wcm.基022F4続CHK4(mode)
                wcm.基022F4続CHK5(mode)
                wcm.基022F4続CHK6(mode)
                wcm.ERR作(50)
            End If
            If g有無f(9) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023F1CHK1(mode)
                wcm.基023F1CHK4(mode)
                wcm.基023F1CHK5(mode)
                wcm.基023F1CHK6(mode)
                wcm.基023F1CHK7(mode)
                wcm.基023F1CHK8(mode)
                wcm.ERR作(50)
            End If
            If g有無f(29) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023F1続CHK1(mode)
                wcm.基023F1続CHK4(mode)
                wcm.基023F1続CHK5(mode)
                wcm.基023F1続CHK6(mode)
                wcm.基023F1続CHK7(mode)
                wcm.基023F1続CHK8(mode)
                wcm.ERR作(50)
            End If
            If g有無f(10) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023F2CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(30) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023F2続CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(12) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023F4CHK3(mode)
                wcm.基023F4CHK4(mode)
                wcm.基023F4CHK5(mode)
                wcm.ERR作(50)
            End If
            If g有無f(32) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023F4続CHK3(mode)
                wcm.基023F4続CHK4(mode)
                wcm.基023F4続CHK5(mode)
                wcm.ERR作(50)
            End If

            If g有無f(34) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024F1CHK1(mode)
                wcm.基024F1CHK4(mode)
                wcm.基024F1CHK5(mode)
                wcm.基024F1CHK6(mode)
                wcm.基024F1CHK7(mode)
                wcm.基024F1CHK8(mode)
                wcm.基024F1CHK9(mode)
                wcm.ERR作(50)
            End If
            If g有無f(35) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024F1続CHK1(mode)
                wcm.基024F1続CHK4(mode)
                wcm.基024F1続CHK5(mode)
                wcm.基024F1続CHK6(mode)
                wcm.基024F1続CHK7(mode)
                wcm.基024F1続CHK8(mode)
                wcm.基024F1続CHK9(mode)
                wcm.ERR作(50)
            End If
            If g有無f(36) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024F2CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(37) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024F2続CHK(mode)
                wcm.ERR作(36)
            End If
            If g有無f(40) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024F4CHK3(mode)
                wcm.基024F4CHK4(mode)
                wcm.基024F4CHK5(mode)
                wcm.基024F4CHK6(mode)
                wcm.基024F4CHK7(mode)
                wcm.ERR作(50)
            End If
            If g有無f(41) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024F4続CHK3(mode)
                wcm.基024F4続CHK4(mode)
                wcm.基024F4続CHK5(mode)
                wcm.基024F4続CHK6(mode)
                wcm.基024F4続CHK7(mode)
                wcm.ERR作(50)
            End If

            If g有無f(15) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基021CHK1(mode)
                wcm.基021CHK2(mode)
                wcm.基021CHK3(mode)
                wcm.ERR作(50)
            End If
            If g有無f(16) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基022CHK1(mode)
                wcm.基022CHK2(mode)
                wcm.基022CHK3(mode)
                wcm.ERR作(50)
            End If
            If g有無f(17) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基023CHK1(mode)
                wcm.基023CHK2(mode)
                wcm.ERR作(50)
            End If

            If g有無f(42) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基024CHK1(mode)
                wcm.基024CHK2(mode)
                wcm.基024CHK3(mode)
                wcm.ERR作(50)
            End If


            If g有無f(19) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基01CHK(mode)
                wcm.ERR作(1)
            End If

            If g有無f(20) = 1 Then
                cnticnt += 1
                cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
                wcm.ERRW削2()
                wcm.基03CHK(mode)
                wcm.ERR作(4)
            End If
            ' This last step is 32 of 32 when every flag is on.
            cnticnt += 1
            cm2.TaskWrite("M," & cnticnt.ToString & "," & cntmax.ToString, pPara(3))
            wcm.ERRCD削()
            Dim msg As String = Nothing
            msg = "0,一括チェック処理,"
            ' Whatever the mode, Timer1_Tick splits this record into gmenu 基MENU3.aspx, a redirect
            ' to 基FMENU2.aspx, gmenu1 HCD選択.aspx, gmenu2 ERR様.aspx, gmenu3 基FMENU2.aspx, gskbn1 K
            ' and gskbn2 F.
            msg = msg & "基MENU3.aspx,基FMENU2.aspx,HCD選択.aspx,ERR様.aspx,基FMENU2.aspx,K,F,"
            cm2.TaskWrite(msg, pPara(3))
        Catch ex As Exception
            ' Failures are reported as in Check01, as a 9 record carrying the exception message.
            Check01_Kuni = "ng"
            cm2.TaskWrite("9," & ex.Message, pPara(3))
        Finally
            If fL5 Then
                wcm.Close()
            End If
        End Try

    End Function
    '   課税から更新データの存在チェック
    Private Sub Prs_有無Set(ByVal pPara() As String)
        Dim cn As OdbcDataReader = Nothing
        Dim pSql As String = ""
        Dim jj As Int32
        Dim wKokuho As OdbcDbIf2 = New OdbcDbIf2
        Dim wDBF As String = pPara(2)
        pSql = "Select"
        pSql = pSql & " *"
        pSql = pSql & " From 基盤有無表"
        ' The year goes between quotes as the text form of the Date field, while TCD and HCD go in
        ' as bare numbers.
        pSql = pSql & " Where NENDO ='" & gﾈﾝﾄﾞ & "'"
        pSql = pSql & "   And TCD =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        pSql = pSql & "   And HCD =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        pSql = pSql & ";"
        '   0 でクリア
        For jj = 0 To 99
            g有無f(jj) = 0
        Next
        Try
            wKokuho.Connect(wDBF, "kokuho", "YOUR_DB_PASSWORD", -1)
            cn = wKokuho.ExecuteSql2(pSql, -1)
            ' Only the first row is read. Columns FLG01 to FLG50 go into indexes 1 to 50 as
            ' returned, and indexes 51 to 99 stay 0. A value other than 1, such as 2, leaves that
            ' step off.
            If cn.HasRows Then
                cn.Read()
                g有無f(1) = cn.Item("FLG01")
                g有無f(2) = cn.Item("FLG02")
                g有無f(3) = cn.Item("FLG03")
                g有無f(4) = cn.Item("FLG04")
                g有無f(5) = cn.Item("FLG05")
                g有無f(6) = cn.Item("FLG06")
                g有無f(7) = cn.Item("FLG07")
                g有無f(8) = cn.Item("FLG08")
                g有無f(9) = cn.Item("FLG09")
                g有無f(10) = cn.Item("FLG10")
                g有無f(11) = cn.Item("FLG11")
                g有無f(12) = cn.Item("FLG12")
                g有無f(13) = cn.Item("FLG13")
                g有無f(14) = cn.Item("FLG14")
                g有無f(15) = cn.Item("FLG15")
                g有無f(16) = cn.Item("FLG16")
                g有無f(17) = cn.Item("FLG17")
                g有無f(18) = cn.Item("FLG18")
                g有無f(19) = cn.Item("FLG19")
                g有無f(20) = cn.Item("FLG20")
                g有無f(21) = cn.Item("FLG21")
                g有無f(22) = cn.Item("FLG22")
                g有無f(23) = cn.Item("FLG23")
                g有無f(24) = cn.Item("FLG24")
                g有無f(25) = cn.Item("FLG25")
                g有無f(26) = cn.Item("FLG26")
                g有無f(27) = cn.Item("FLG27")
                g有無f(28) = cn.Item("FLG28")
                g有無f(29) = cn.Item("FLG29")
                g有無f(30) = cn.Item("FLG30")
                g有無f(31) = cn.Item("FLG31")
                g有無f(32) = cn.Item("FLG32")
                g有無f(33) = cn.Item("FLG33")
                g有無f(34) = cn.Item("FLG34")
                g有無f(35) = cn.Item("FLG35")
                g有無f(36) = cn.Item("FLG36")
                g有無f(37) = cn.Item("FLG37")
                g有無f(38) = cn.Item("FLG38")
                g有無f(39) = cn.Item("FLG39")
                g有無f(40) = cn.Item("FLG40")
                g有無f(41) = cn.Item("FLG41")
                g有無f(42) = cn.Item("FLG42")
                g有無f(43) = cn.Item("FLG43")
                g有無f(44) = cn.Item("FLG44")
                g有無f(45) = cn.Item("FLG45")
                g有無f(46) = cn.Item("FLG46")
                g有無f(47) = cn.Item("FLG47")
                g有無f(48) = cn.Item("FLG48")
                g有無f(49) = cn.Item("FLG49")
                g有無f(50) = cn.Item("FLG50")
            End If
            ' Leaving through Exit Sub still runs Finally, which disposes the reader and
            ' disconnects.
            Exit Sub
        Catch ex As Exception
            ' On a failure, the flags keep any values assigned before the error and the rest stay
            ' 0. The error is passed on to the caller, which records it and stops the run.
            JMsgBox2("有無Set", ex.Message)
            Throw
        Finally
            If cn IsNot Nothing Then cn.Dispose()
            wKokuho.Disconnect()
        End Try
    End Sub
    ''' <summary>
    ''' 別ウィンドウ表示
    ''' </summary>
    ''' <param name="pName"></param>
    ''' <param name="pTitle"></param>
    Private Sub Window_Open(ByVal pName As String, Optional pTitle As String = "印刷画面")
        Dim rdm As New Random()
        Dim intKey As Integer = rdm.Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & intKey.ToString("00000"),
            "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub
    ''' <summary>
    ''' Shows pMsg1 and pMsg2 on two lines in a browser alert, then closes the window.
    ''' </summary>
    Private Sub JMsgBox2(pMsg1 As String, pMsg2 As String)
        Dim jmsg As String
        ' Carriage returns, line feeds and both kinds of quote are removed because the text sits
        ' inside a single-quoted script string; pMsg1 is used as given.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        jmsg = "alert('" & pMsg1 & "\n" & pMsg2 & "');" & "window.close();"
        ' Registered under the fixed key Error, with the script tags added by the call.
        ClientScript.RegisterClientScriptBlock([GetType](), "Error", jmsg, True)
    End Sub
End Class
