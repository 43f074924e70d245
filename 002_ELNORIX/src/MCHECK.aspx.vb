' Runs a batch of data updates and checks in the background for the user in the session parameter
' block, then moves the browser to the next page when the batch ends. Page_Load restores that
' block, and the first timer tick starts Check_Main on a worker task, which hands off to Check01
' or Check01_Kuni. Those methods report progress, completion or failure as comma-separated
' records, written with cm2.TaskWrite into a per-run result file. Each later tick reads the file
' back with cm2.TaskRead and then updates the label, redirects, or fails through Err_Rtn. The
' worker uses this page instance's fields, including the flag array g有無f filled by Prs_有無Set.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Threading.Tasks

Public Class MCHECK
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Copied from the session parameter block on every load; the worker reads gﾈﾝﾄﾞ,
    ''' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ from the page instance that started it, even after that
    ''' request has returned.
    ''' </summary>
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
    Dim cm2 As New ClsCommon2
    ''' <summary>
    ''' Replaced by the session copy in Page_Load; on completion Timer1_Tick edits it and stores it
    ''' back under "Param" so the next page sees the new menu values.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct
    Dim pdfpath() As String
    Dim cnt As Integer = 0
    ''' <summary>
    ''' Untyped array of 100 entries, indexes 0 to 99, where an entry equal to 1 turns a step on:
    ''' Check01 tests entries 1 to 3, Check01_Kuni entries 2 and 3. It is filled either with all 1s
    ''' or by Prs_有無Set.
    ''' </summary>
    Dim g有無f(99)

    ''' <summary>
    ''' Protected Sub Page_Load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' -------------------------------------------------------------------------------
    ''' <remarks></remarks>
    ''' <history> 
    '''    2019.10.25  ADD START
    ''' </history>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        ' Without the parameter block there are no keys to run against, so the user goes back to
        ' login with a timeout marker.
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

        ' Check01_Kuni's completion record sets gmenu3 to this same page name.
        If pm.gmenu3 = "未FMENU2.aspx" Then
            Me.lbMess.Text = "出力前チェック処理実行中"
        End If

    End Sub
    ''' <summary>
    ''' Private Sub Timer1_Tick
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' -------------------------------------------------------------------------------
    ''' <remarks></remarks>
    ''' <history> 
    '''    2019.10.25  ADD START
    ''' </history>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Dim rfile As String
        Dim rec As String
        ' Only a tick at the 1000 ms interval starts the worker; raising the interval to 10000
        ' makes every later tick a poll only, so the batch starts once per page.
        If Timer1.Interval = 1000 Then
            Timer1.Interval = 10000
            Dim rpath As String = System.Configuration.ConfigurationManager.AppSettings.Item("WorkPath") & "\"
            ' The millisecond timestamp gives separate runs by one user separate result files; the
            ' path goes into the session because each later tick is handled by a new page
            ' instance.
            rfile = rpath & guserid & DateTime.Now.ToString("yyyyMMddhhmmssfff") & ".tmp"
            Session("ResultFile") = rfile
            Dim dsn1 As String = "kokuho"
            ' Falls back to the "kokuho" DSN when the session holds none.
            If Not Session("DSN") Is Nothing Then
                dsn1 = CType(Session("DSN"), String)
            End If
            Dim para As String = Page.Request.QueryString.Get("P")
            ' Err_Rtn ends with Response.Redirect, so a missing "P" value stops here before the
            ' Split.
            If para = "" Then
                Call Err_Rtn("一括チェック処理,未就学児一括チェック処理エラー", "パラメータエラー")
            End If
            Dim aryP() As String = para.Split(",")
            ' Worker parameters: 0 is the job code and 1 the mode, where "1" runs every step, both
            ' taken from "P" with any missing one set to ""; 2 is the DSN and 3 the result file
            ' path. E.g. P=M1,1 gives {"M1","1",dsn,file}, and P=F2 gives {"F2","",dsn,file}.
            Dim aryPara(3) As String
            For j As Integer = 0 To 1
                If j < aryP.Length Then
                    aryPara(j) = aryP(j)
                Else
                    aryPara(j) = ""
                End If
            Next j
            aryPara(2) = dsn1
            aryPara(3) = rfile
            ' Not awaited, so this postback returns at once while the batch keeps running; its
            ' outcome is seen only through the result file.
            Task.Run(Sub() Task_Run(aryPara))
            ' These starting totals match tcnt in Check01 (7) and Check01_Kuni (4).
            If aryPara(0) = "M1" Or aryPara(0) = "M2" Then
                Me.lbMess2.Text = "処理状況：1 / 7"
            ElseIf aryPara(0) = "F2" Then
                Me.lbMess2.Text = "処理状況：1 / 4"
            Else
                Me.lbMess2.Text = "処理状況：開始"
            End If
        End If
        ' Read on every tick, the first included; an empty string means the worker has written
        ' nothing yet.
        rfile = CType(Session("ResultFile"), String)
        rec = cm2.TaskRead(rfile)
        If rec <> "" Then
            Dim ary() As String = rec.Split(",")
            ' A record with a single field is reported as error text.
            If ary.Length < 2 Then
                Call Err_Rtn("一括チェック処理,未就学児一括チェック処理エラー", rec)
            End If
            Dim cod As String = ary(0)
            ' Completion record: fields 2 and 4 to 8 become the new menu values, and field 3 is
            ' the next page. E.g.
            ' "0,一括チェック処理,未MENU1.aspx,ERR様.aspx,HCD選択.aspx,ERR様.aspx,KSCK1.aspx,M,," sets gmenu to
            ' 未MENU1.aspx, gmenu3 to KSCK1.aspx and gskbn2 to "", then redirects to ERR様.aspx.
            If cod = "0" Then
                pm.gmenu = ary(2)
                pm.gmenu1 = ary(4)
                pm.gmenu2 = ary(5)
                pm.gmenu3 = ary(6)
                pm.gskbn1 = ary(7)
                pm.gskbn2 = ary(8)
                Session("Param") = pm
                Response.Redirect(ary(3))
            ElseIf cod = "M" Then
                ' Progress record "M,n,total"; e.g. "M,3,7" shows 3 / 7.
                Me.lbMess2.Text = "処理状況：" & Val(ary(1)) & " / " & Val(ary(2))
            ElseIf cod = "9" Then
                Call Err_Rtn("一括チェック処理,未就学児一括チェック処理エラー", ary(1))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs Check_Main on a further task and blocks until it ends; the return value is dropped
    ''' because the result travels through the result file.
    ''' </summary>
    Private Sub Task_Run(pPara() As String)
        Dim ret As String = ""
        Task.Run(Sub() ret = Check_Main(pPara)).Wait()
    End Sub
    ''' <summary>
    ''' Private Sub Err_Rtn
    ''' </summary>
    ''' <param name="pMsg"></param>
    ''' <param name="pErr"></param>
    ''' -------------------------------------------------------------------------------
    ''' <remarks></remarks>
    ''' <history> 
    '''    2019.10.25  ADD START
    ''' </history>
    Private Sub Err_Rtn(ByVal pMsg As String, Optional ByVal pErr As String = "")
        ' Only calls that carry error detail are logged; the line holds client IP, browser name
        ' and version, and user, with commas in pMsg turned into two spaces.
        If pErr <> "" Then
            Dim wUserHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim wBroInfo As String = Request.Browser.Browser + Request.Browser.Version
            Dim wUser As String = guserid
            ' guserid is empty when Page_Load did not fill it, so the session user id is tried
            ' instead.
            If wUser = "" AndAlso Not Session("USERID") Is Nothing Then
                wUser = CType(Session("USERID"), String)
            End If
            cm.LogWrite("USERIP=" & wUserHostAddress & " BROWSER=" & wBroInfo & " USER=" & wUser & "  " & pMsg.Replace(",", "  ") & ":" & pErr)
        End If

        ' Returns to the menu page from the parameter block, with pMsg as the msg query value.
        Response.Redirect(gmenu & "?msg=" & pMsg)

    End Sub
    ''' <summary>
    ''' Private Function Check_Main
    ''' </summary>
    ''' <param name="pPara"></param>
    ''' <returns></returns>
    ''' -------------------------------------------------------------------------------
    ''' <remarks></remarks>
    ''' <history> 
    '''    2019.10.29  ADD START
    ''' </history>
    Private Function Check_Main(pPara() As String) As String
        'pPara(0)=業務ID[M1=市町村別出力,M2=市町村一括出力,M3=都道府県一括出力]
        Check_Main = "9,パラメーターエラー"

        ' The return value is never reassigned, so Check_Main always returns the parameter-error
        ' text; for M3 and unknown codes that text also goes to the result file, so the polling
        ' page ends in Err_Rtn.
        Select Case pPara(0)
            Case "M1", "M2"
                Call Check01(pPara)
            Case "M3"
                Call cm2.TaskWrite("9,パラメーターエラー", pPara(3))
            Case "F2"
                Call Check01_Kuni(pPara)
            Case Else
                Call cm2.TaskWrite("9,パラメーターエラー", pPara(3))
        End Select
    End Function

    ''' <summary>
    ''' Runs the update steps on a ClsKousin connection, then the check steps on a ClsCheck
    ''' connection, writing a progress record before each step and a completion or "9," record at
    ''' the end; it returns "ok" or "ng". With every flag on there are 3 updates, ERRW削, 2 checks
    ''' and ERRCD削, 7 steps in all, matching tcnt. Flags that are off skip steps, so the count can
    ''' stop short; e.g. with only g有無f(1) at 0 the last progress is 6 / 7.
    ''' </summary>
    Private Function Check01(pPara() As String) As String
        Dim r As New ClsCheck
        Dim l As New ClsKousin

        Dim dsn1 As String

        Dim cod As String = "ok"
        Dim kuni = 0
        Dim i As Integer
        Dim Conn As Boolean = False
        Dim ConnR As Boolean = False
        Dim tcnt As Integer = 7
        Dim cnt As Integer = 0
        dsn1 = pPara(2)
        r.gBack = True
        l.gBack = True

        Try
            ' Mode "1" sets kuni to 1 for every step call and turns on entries 1 to 99, while
            ' entry 0 is left as it was; any other mode loads the flags from the table.
            If pPara(1) = "1" Then
                kuni = 1
                For i = 1 To 99
                    g有無f(i) = 1
                Next i
            Else
                Call Prs_有無Set(pPara)
            End If

            l.Open(dsn1)
            ' Set only after Open succeeds, so Finally closes only a connection that was opened.
            Conn = True

            l.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            l.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            l.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            If g有無f(1) = 1 Then
                cnt = cnt + 1
                Call cm2.TaskWrite("M," & cnt.ToString & "," & tcnt.ToString, pPara(3))
                l.未繰入金額更(kuni)
            End If
            If g有無f(2) = 1 Then
                cnt = cnt + 1
                Call cm2.TaskWrite("M," & cnt.ToString & "," & tcnt.ToString, pPara(3))
                l.未02更(kuni)
            End If
            If g有無f(3) = 1 Then
                cnt = cnt + 1
                Call cm2.TaskWrite("M," & cnt.ToString & "," & tcnt.ToString, pPara(3))
                l.未07更(kuni)
            End If
            l.Close()
            ' Cleared after the normal close so Finally does not close l a second time.
            Conn = False

            r.Open(dsn1)
            ConnR = True

            cnt = cnt + 1
            Call cm2.TaskWrite("M," & cnt.ToString & "," & tcnt.ToString, pPara(3))
            r.ERRW削()
            r.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            r.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            r.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

            If g有無f(2) = 1 Then
                cnt = cnt + 1
                Call cm2.TaskWrite("M," & cnt.ToString & "," & tcnt.ToString, pPara(3))
                ' Each check runs between ERRW削2 and ERR作, and ERR作 gets a different argument for
                ' each check.
                r.ERRW削2()
                r.未02CHK(kuni)
                r.ERR作(1)
            End If
            If g有無f(3) = 1 Then
                cnt = cnt + 1
                Call cm2.TaskWrite("M," & cnt.ToString & "," & tcnt.ToString, pPara(3))
                r.ERRW削2()
                r.未07CHK(kuni)
                r.ERR作(4)
            End If
            cnt = cnt + 1
            Call cm2.TaskWrite("M," & cnt.ToString & "," & tcnt.ToString, pPara(3))
            r.ERRCD削()
            Dim wStr As String = "0,一括チェック処理,"
            If pPara(0) = "M1" Then
                wStr &= "未MENU1.aspx,"
            Else
                wStr &= "未MENU2.aspx,"
            End If
            ' kuni chooses the follow-on pages: mode 0 redirects to ERR様.aspx, mode 1 to
            ' HCD選択.aspx. The trailing comma makes the record split into 10 fields, so the indexes
            ' up to 8 that Timer1_Tick reads exist.
            If kuni = 0 Then
                wStr &= "ERR様.aspx,HCD選択.aspx,ERR様.aspx,KSCK1.aspx,M,,"
            Else
                wStr &= "HCD選択.aspx,HCD選択.aspx,ERR様.aspx,KSCK2.aspx,M,F,"
            End If
            Call cm2.TaskWrite(wStr, pPara(3))

        Catch ex As Exception
            ' Any failure here, including one raised in Prs_有無Set, is reported as "9," plus the
            ' message for the polling page.
            cod = "ng"
            Call cm2.TaskWrite("9," & ex.Message, pPara(3))
        Finally
            If Conn = True Then
                l.Close()
            End If
            If ConnR = True Then
                r.Close()
            End If
        End Try

        Return cod
    End Function
    ''' <summary>
    ''' Check-only job for F2: no update pass, SELSET runs after the key fields are set, and tcnt is
    ''' 4 (ERRW削, two checks, ERRCD削). Its completion record always redirects to 未FMENU2.aspx and
    ''' sets gmenu to 未MENU3.aspx.
    ''' </summary>
    Private Function Check01_Kuni(pPara() As String) As String
        Dim r As New ClsCheck

        Dim dsn1 As String

        Dim cod As String = "ok"
        Dim kuni = 0
        Dim i As Integer
        Dim Conn As Boolean = False
        Dim tcnt As Integer = 4
        Dim cnt As Integer = 0

        dsn1 = pPara(2)
        r.gBack = True

        Try
            If pPara(1) = "1" Then
                kuni = 1
                For i = 1 To 99
                    g有無f(i) = 1
                Next i
            Else
                Call Prs_有無Set(pPara)
            End If

            r.Open(dsn1)
            Conn = True
            cnt = cnt + 1
            Call cm2.TaskWrite("M," & cnt.ToString & "," & tcnt.ToString, pPara(3))
            r.ERRW削()
            r.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            r.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            r.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

            r.SELSET()

            If g有無f(2) = 1 Then
                cnt = cnt + 1
                Call cm2.TaskWrite("M," & cnt.ToString & "," & tcnt.ToString, pPara(3))
                r.ERRW削2()
                r.未02CHK(kuni)
                r.ERR作(1)
            End If
            If g有無f(3) = 1 Then
                cnt = cnt + 1
                Call cm2.TaskWrite("M," & cnt.ToString & "," & tcnt.ToString, pPara(3))
                r.ERRW削2()
                r.未07CHK(kuni)
                r.ERR作(4)
            End If
            cnt = cnt + 1
            Call cm2.TaskWrite("M," & cnt.ToString & "," & tcnt.ToString, pPara(3))
            r.ERRCD削()
            Dim wStr As String = "0,一括チェック処理,"
            wStr &= "未MENU3.aspx,未FMENU2.aspx,HCD選択.aspx,ERR様.aspx,未FMENU2.aspx,M,F,"
            Call cm2.TaskWrite(wStr, pPara(3))

        Catch ex As Exception
            cod = "ng"
            Call cm2.TaskWrite("9," & ex.Message, pPara(3))
        Finally
            If Conn = True Then
                r.Close()
            End If
        End Try

        Return cod
    End Function

    ''' <summary>
    ''' Resets entries 0 to 99 to 0, then copies FLG01 to FLG50 of the first matching 未就有無表 row into
    ''' entries 1 to 50. With no row every flag stays 0, so Check01 runs only its steps that do not
    ''' depend on a flag.
    ''' </summary>
    Private Sub Prs_有無Set(pPara() As String)
        Dim dr As OdbcDataReader = Nothing              'データリーダー
        Dim strSQL As String = ""                       '編集用
        Dim odb As New OdbcDbIf2

        Dim i As Integer
        Dim dsn1 As String
        dsn1 = pPara(2)

        strSQL = "Select"
        strSQL += " *"
        strSQL += " From 未就有無表"
        ' gﾈﾝﾄﾞ is a Date, so it is inserted as text in Visual Basic's default Date-to-string
        ' form, while TCD and HCD are compared as numbers.
        strSQL += " Where NENDO ='" & gﾈﾝﾄﾞ & "'"
        strSQL += "   And TCD =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        strSQL += "   And HCD =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        strSQL += ";"

        For i = 0 To 99
            g有無f(i) = 0
        Next i

        Try
            odb.Connect(dsn1, "kokuho", "kokuho", -1)
            dr = odb.ExecuteSql2(strSQL, -1)

            If dr.HasRows Then
                dr.Read()

                g有無f(1) = dr("FLG01")
                g有無f(2) = dr("FLG02")
                g有無f(3) = dr("FLG03")
                g有無f(4) = dr("FLG04")
                g有無f(5) = dr("FLG05")
                g有無f(6) = dr("FLG06")
                g有無f(7) = dr("FLG07")
                g有無f(8) = dr("FLG08")
                g有無f(9) = dr("FLG09")
                g有無f(10) = dr("FLG10")
                g有無f(11) = dr("FLG11")
                g有無f(12) = dr("FLG12")
                g有無f(13) = dr("FLG13")
                g有無f(14) = dr("FLG14")
                g有無f(15) = dr("FLG15")
                g有無f(16) = dr("FLG16")
                g有無f(17) = dr("FLG17")
                g有無f(18) = dr("FLG18")
                g有無f(19) = dr("FLG19")
                g有無f(20) = dr("FLG20")
                g有無f(21) = dr("FLG21")
                g有無f(22) = dr("FLG22")
                g有無f(23) = dr("FLG23")
                g有無f(24) = dr("FLG24")
                g有無f(25) = dr("FLG25")
                g有無f(26) = dr("FLG26")
                g有無f(27) = dr("FLG27")
                g有無f(28) = dr("FLG28")
                g有無f(29) = dr("FLG29")
                g有無f(30) = dr("FLG30")
                g有無f(31) = dr("FLG31")
                g有無f(32) = dr("FLG32")
                g有無f(33) = dr("FLG33")
                g有無f(34) = dr("FLG34")
                g有無f(35) = dr("FLG35")
                g有無f(36) = dr("FLG36")
                g有無f(37) = dr("FLG37")
                g有無f(38) = dr("FLG38")
                g有無f(39) = dr("FLG39")
                g有無f(40) = dr("FLG40")
                g有無f(41) = dr("FLG41")
                g有無f(42) = dr("FLG42")
                g有無f(43) = dr("FLG43")
                g有無f(44) = dr("FLG44")
                g有無f(45) = dr("FLG45")
                g有無f(46) = dr("FLG46")
                g有無f(47) = dr("FLG47")
                g有無f(48) = dr("FLG48")
                g有無f(49) = dr("FLG49")
                g有無f(50) = dr("FLG50")
            End If

            odb.Disconnect()
            dr.Dispose()
        Catch ex As Exception
            ' The failure is passed on to the caller, which reports it through the result file.
            Call JMsgBox2("有無Set", ex.Message)
            Throw
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Private Sub Window_Open
    ''' </summary>
    ''' <param name="pName"></param>
    ''' <param name="pTitle"></param>
    ''' -------------------------------------------------------------------------------
    ''' <remarks></remarks>
    ''' <history> 
    '''    2019.10.25  ADD START
    ''' </history>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim RandomObject As System.Random
        RandomObject = New System.Random
        ' A random key from 0 to 99998, padded to five digits, gives each registered script its
        ' own key, so several windows can be opened in one response.
        Dim rnd As Integer = RandomObject.Next(99999)

        ClientScript.RegisterStartupScript(Me.GetType, "Key" & rnd.ToString("00000"),
            "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub


    Private Sub JMsgBox2(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and both quote kinds are removed so the text cannot end the single-quoted
        ' alert string or split the script line.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace(Chr(34), "")
        Dim wMsg As String = "alert('" & pMsg1 & "\n" & pMsg2 & "');window.close();"
        ' With the fixed key "Error", only the first such block registered for this page type in a
        ' response is emitted.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Error", wMsg, True)
    End Sub

End Class
