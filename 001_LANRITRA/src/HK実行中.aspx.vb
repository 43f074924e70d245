Option Explicit On

Imports System.Text
Imports System.Web

''' <summary>
''' Runs the long 保険基盤 data-input job in the background and lets the page poll its progress through
''' a timer. On the first Timer1 tick the page builds a unique result-file path, appends it and the
''' database name to the comma-separated P query value, and starts Task_Run, which calls Check_Main
''' and, for job code I1, 読込処理 inside one database transaction. The background code reports through
''' that file with lines of the form code,text,target: M lines carry step and total, 9 marks an
''' error, and 0, 1 or 7 a final result. Each later tick reads the file and either updates lbMess2,
''' leaves through Err_Rtn, or copies the result into the session's 基FMENU1R entry and redirects to
''' the target page. Page_Load copies the session parameters into page fields on every request, and
''' both the job and Err_Rtn read those fields.
''' </summary>
Public Class HK実行中
    Inherits System.Web.UI.Page

    Dim guserid As String                          'ユーザーID
    ''' <summary>
    ''' Formatted by 読込処理 as a two-digit TCD string before it is used in SQL and in the helper
    ''' steps, e.g. 5 becomes "05".
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                 '道府県コード
    ''' <summary>
    ''' Formatted by 読込処理 as a three-digit HCD string, e.g. 12 becomes "012". Only the Dsn = "1"
    ''' branch passes it on, where it restricts the master-table steps to that one insurer code.
    ''' </summary>
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer       '保険者コード
    Dim gﾈﾝｹﾞﾂ As Date                             '処理年月
    ''' <summary>
    ''' 読込処理 passes this text as NENDO to every SQL step and to the operation log, so it must match
    ''' the NENDO values stored in the tables. 基FPDLOG also parses it with DateTime.Parse, so it
    ''' must be a readable date.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As String = ""                            '年度
    Dim gdiv As Integer                            '処理区分
    ''' <summary>
    ''' Every Err_Rtn redirect goes back to this page, with the message appended as the msg query
    ''' value.
    ''' </summary>
    Dim gmenu As String                            '呼出プログラムＩＤ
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
    Dim pm As ClsCommon.Param_Struct = Nothing         'システムパラメータ形式変数

    Dim pdfpath() As String
    Dim cnt As Integer = 0                         '報告中保険者数ｶｳﾝﾄ
    Dim ky As New cls共有

    '****************************************************************************************
    'モジュール名　               : Page_load
    '機能　　　　                 : 
    '返り値　                     :
    '機能説明　                   :ﾌｫｰﾑ起動時処理
    '備考                        ：
    '****************************************************************************************
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' A missing Param entry means the session has ended. Response.Redirect without a second
        ' argument ends the response, so the field copies below are not reached in that case.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = DirectCast(Session("Param"), ClsCommon.Param_Struct)   'パラメータの値を取得
        End If

        'ユーザーＩＤ取得
        guserid = pm.guserid

        ' Later steps read these page fields rather than the session. Page_Load runs before the
        ' Timer1 postback event, so the fields are filled again on each tick before Timer1_Tick
        ' uses them.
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
    End Sub

    ''' <summary>
    ''' Polls the background job. The first tick starts the job, and every tick, including the
    ''' first, then reads the shared result file and either shows progress, reports an error, or
    ''' hands the final result to the menu page.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick

        ' An interval of 1000 marks the first tick. Switching to 10000 slows polling to ten
        ' seconds and also makes this branch, and so the job start, run only once per page.
        If Timer1.Interval = 1000 Then
            Timer1.Interval = 10000
            ' The result file name is built from the WorkPath setting, the user ID and a timestamp
            ' down to milliseconds, so each run gets its own file. It is kept in Session because
            ' later ticks are new requests and must find the same path.
            Dim SRCVCRFLE As String = System.Configuration.ConfigurationManager.AppSettings("WorkPath") & "\" & guserid & DateTime.Now.ToString("yyyyMMddhhmmssfff") & ".tmp"
            Session.Item("ResultFile") = SRCVCRFLE
            ' This database name ends up as pPara(5), which 読込処理 opens. It is the fixed default
            ' unless Session holds a DSN value.
            Dim KBHDBname As String = "kokuho"
            If Session.Item("DSN") IsNot Nothing Then
                KBHDBname = Session.Item("DSN")
            End If
            ' P must carry five comma-separated values: pPara(0) is the job code, and pPara(1),
            ' pPara(3) and pPara(4) are read by 読込処理. The two appended values become pPara(5), the
            ' database, and pPara(6), the result file, so the split below has to give exactly
            ' seven parts.
            Dim PAR = Me.Page.Request.QueryString.Get("P")  'パラメーター取得
            If PAR = "" Then
                Err_Rtn("実行処理,変更決定実行処理エラー", "パラメータエラー")
            End If
            PAR = PAR & "," & KBHDBname & "," & SRCVCRFLE
            Dim pPara() As String = PAR.Split(CChar(","))
            If pPara.Length <> 7 Then
                Err_Rtn("実行処理,変更決定実行処理エラー", "パラメータエラー")
            End If
            ' Seeds the label with the first step out of 390. 390 is also the total that every
            ' progress line written by 読込処理 carries.
            If pPara(0) = "I1" Then
                lbMess2.Text = "処理状況：1 / 390"
            End If
            ' The job is not awaited: this tick returns at once while Task_Run works on a pool
            ' thread, and the page hears about the job only through the result file.
            System.Threading.Tasks.Task.Run(Sub() Task_Run(pPara))
        End If     'プロセス終了検知用
        ' An empty read means the job has written nothing yet, so nothing changes and the page
        ' waits for the next tick.
        Dim filePath As String = CStr(Session.Item("ResultFile"))
        Dim ReadResult As String = cm2.TaskRead(filePath)
        If ReadResult <> "" Then
            ' Each message has three comma-separated fields: code, text and target. A progress
            ' line looks like "M,120,390"; a final line carries 基FMENU1.aspx as its third field.
            Dim str() As String = ReadResult.Split(CChar(","))
            If str.Length < 3 Then
                Err_Rtn("実行処理,保険基盤実行処理エラー", str(1))
            End If
            ' Codes 0, 1 and 7 are final results and fall through to the redirect below. M updates
            ' the label and waits. 9 sends the user back through Err_Rtn with the error text. Any
            ' other code is ignored until the next tick.
            Select Case str(0)
                Case "0", "1", "7"
                Case "M"
                    ' Val turns the step and total text into numbers, so "M,120,390" shows as 120
                    ' / 390.
                    lbMess2.Text = "処理状況：" & Val(str(1)) & " / " & Val(str(2))
                    Exit Sub
                Case "9"
                    Err_Rtn("実行処理,保険基盤実行処理エラー", str(1))
                    Exit Sub
                Case Else
                    Exit Sub
            End Select
            ' The menu page's structure is read from Session, given the result code in RET and the
            ' message in MES, and stored back so the target page can read them. If the entry is
            ' missing, the redirect still happens but no result is handed over.
            If Session("基FMENU1R") IsNot Nothing Then
                Dim FMENU1R As cls共有.tag_FMENU1R
                FMENU1R = DirectCast(Session("基FMENU1R"), cls共有.tag_FMENU1R)
                FMENU1R.RET = str(0)
                FMENU1R.MES = str(1)
                Session("基FMENU1R") = FMENU1R
            End If
            ' The target is the third field written by the job. Passing True ends the response, so
            ' no further code of this tick runs.
            Response.Redirect(str(2), True)
        End If
    End Sub
    ''' <summary>
    ''' Runs on the pool thread started by Timer1_Tick and blocks that thread until Check_Main has
    ''' finished. The outcome reaches the page only through what 読込処理 writes to the result file.
    ''' </summary>
    Private Sub Task_Run(ByVal pPara() As String)

        Dim ReturnValue As String = ""
        Dim TaskTag = System.Threading.Tasks.Task.Run(Sub() ReturnValue = Check_Main(pPara))    'チェック処理呼出
        TaskTag.Wait()                   'タスク終了待合せ
    End Sub

    ''' <summary>
    ''' Writes a log line when pErr is given, then always redirects to gmenu with pMsg in the query
    ''' string. Callers rely on that redirect ending the response, so nothing after an Err_Rtn call
    ''' runs.
    ''' </summary>
    Private Sub Err_Rtn(ByVal pMsg As String, Optional ByVal pErr As String = "")
        If pErr <> "" Then      '実行時エラー
            Dim ip As String = HttpContext.Current.Request.UserHostAddress
            Dim bn As String = Request.Browser.Browser & Request.Browser.Version
            Dim us As String = guserid
            ' When the page field is empty, the user is taken from Session USERID if that entry
            ' exists.
            If us = "" Then
                If Session.Item("USERID") IsNot Nothing Then
                    us = Session.Item("USERID")
                End If
            End If
            ' Commas in pMsg become two spaces, so "実行処理,変更決定実行処理エラー" is logged as "実行処理
            ' 変更決定実行処理エラー" after the IP, browser and user fields, followed by a colon and the
            ' error text.
            cm.LogWrite("USERIP=" & ip & " BROWSER=" & bn & " USER=" & us & "  " & pMsg.Replace(",", "  ") & ":" & pErr)
        End If
        Response.Redirect(gmenu & "?msg=" & pMsg)
    End Sub

    ''' <summary>
    ''' Dispatches on the job code in pPara(0). Only I1 has work: it reads the data through 読込処理,
    ''' which itself writes the outcome to the result file.
    ''' </summary>
    Private Function Check_Main(ByVal pPara() As String) As String

        Check_Main = "9,パラメーターエラー"
        Select Case pPara(0)
            Case "I1"   'データ読込み
                If 読込処理(pPara) = False Then
                    Exit Function
                End If
        End Select
    End Function
    ''' <summary>
    ''' Performs the whole data input in one transaction on FD. It loads the input files, runs the
    ''' prepare, delete and insert steps for each form, fills the status, presence and
    ''' form-selection tables for the selected insurers, and logs the selection. It then commits and
    ''' removes the processed input files. Progress is written as "M,step,390" lines; the Finally
    ''' block writes the final line unless the Catch has already written a 9 line.
    ''' </summary>
    Private Function 読込処理(ByVal pPara() As String) As Boolean
        Dim FD As New FPDCLASSck               'INPUTﾃｰﾌﾞﾙｸﾗｽ
        Dim FDop As Boolean = False
        Dim fTran As Boolean = False
        Dim buf As String = ""
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        ' UpPath and CompPath are used only in the Dsn = "2" branch of the file clean-up. There,
        ' each file is copied from UpPath into CompPath and then removed from UpPath.
        Dim up As String = System.Configuration.ConfigurationManager.AppSettings("UpPath")
        Dim NENDO As String = gﾈﾝﾄﾞ
        ' Val followed by ToString pads the codes, e.g. TCD 5 gives "05" and HCD 12 gives "012".
        Dim TCD As String = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00")
        Dim HCD As String = Val(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString("000")
        Dim cp As String = System.Configuration.ConfigurationManager.AppSettings("CompPath")
        Dim delfile As String = ""
        Dim sjis As Encoding = Encoding.GetEncoding(932)    'Shift JIS
        ' Without the menu page's session structure there are no input paths and no file list, so
        ' the job reports 9 at once. Timer1_Tick then shows this through Err_Rtn.
        If Session.Item("基FMENU1R") Is Nothing Then
            cm2.TaskWrite("9,セッション異常", pPara(6))
            読込処理 = False
            Exit Function
        End If

        ' The structure is reset and then replaced by the session copy. pPath and pFold1 locate
        ' the unpacked input files, KILLBUF lists the files to remove, and IN_CNT is the last
        ' index of that list that is used.
        ky.FMENU1R.Initialize()
        ky.FMENU1R = DirectCast(Session.Item("基FMENU1R"), cls共有.tag_FMENU1R)
        Dim pPath As String = ky.FMENU1R.pPath
        Dim pFold1 As String = ky.FMENU1R.pFold1
        Dim KILLBUF() As String = ky.FMENU1R.KILLBUF
        Dim IN_CNT As Integer = ky.FMENU1R.IN_CNT       '削除ｶｳﾝﾄ
        ' The work control data prepared by the menu page is handed to FD before any step runs.
        FD.CONTLWK = ky.FMENU1R.CONTLWK
        FD.gBack = True
        Dim OWFILE As String = ""
        Dim ResultSts As String = "0"
        Dim ErrCNT As Integer = 0
        Dim ErrFLG As Boolean = False
        ' The positions follow Timer1_Tick. pPara(1) chooses single-insurer or all-insurer mode
        ' and the clean-up path; pPara(3) turns on FDCN変換; pPara(4) is the database name written
        ' to the operation log. pPara(5) is the database FD opens, and pPara(6) is the result
        ' file.
        Dim Dsn = pPara(1)
        Dim UsrKey = pPara(3)
        Dim KBdbn = pPara(4)
        Dim Tname = pPara(5)
        Dim TaskName = pPara(6)
        読込処理 = False
        Try
            ' FDop and fTran record how far setup got. Finally closes FD only if it was opened,
            ' and the commit below runs at most once.
            FD.Open(Tname)
            FDop = True
            FD.DBC.BeginTransaction()
            fTran = True
            FD.CONTL = Nothing
            ' An IN_CNT of -1 or less means there is nothing to read. The else branch then reports
            ' status 1 without touching the data.
            If IN_CNT > -1 Then
                FD.WORK_SET("0")
                FD.CNTWK更()
                ' Each input file is read from the folder pPath\pFold1 in this fixed order. The
                ' progress lines between calls only move the label and do not affect the work.
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH02100"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH02200"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH02300"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH02400"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH02500"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH02000"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH07000"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH1F100"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH1F200"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH1F300"))
                ' Progress lines are written after groups of roughly ten calls, so the label
                ' advances from 10 towards 380 out of 390 as the run goes on.
                cm2.TaskWrite("M,10,390", TaskName)
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH1F400"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH1F500"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH1F600"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH1F700"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH1F800"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH2F100"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH2F200"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH2F300"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH2F400"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH2F500"))
                cm2.TaskWrite("M,20,390", TaskName)
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH2F600"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH2F700"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH2F800"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH3F100"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH3F200"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH3F300"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH3F400"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH3F500"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH3F600"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH3F700"))
                cm2.TaskWrite("M,30,390", TaskName)
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH3F800"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH4F100"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH4F200"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH4F300"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH4F400"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH4F500"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH4F600"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH4F700"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH4F800"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH5F100"))
                cm2.TaskWrite("M,40,390", TaskName)
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH5F200"))
                FD.FD市IN(IO.Path.Combine(pPath, pFold1, "CH5F300"))
                FD.CNT作()
                FD.FDKEYSET()

                ' A pPara(3) of "1" adds the FDCN変換 step; any other value skips it.
                If UsrKey = "1" Then
                    FD.FDCN変換()                  'CN継続分の伝送コード変換
                End If
                FD.NET選択()
                ' Reads the ﾈｯﾄﾜｰｸＦ rows for this TCD and year with DIV K, 読込Ｆ = 1 and HCD from 1
                ' to 887. For each row, FD.ワーク更新 is called on CONTL column SEL with value "1". The
                ' later steps act only on CONTL rows whose SEL is "1".
                buf = ""
                buf += "SELECT * FROM ﾈｯﾄﾜｰｸＦ"
                buf += " WHERE TCD = " & TCD
                buf += " AND HCD >= 1 AND HCD <= 887"
                buf += " AND NENDO = '" & NENDO & "'"
                buf += " AND DIV='K'"
                buf += " AND 読込Ｆ = 1"
                dr = FD.DBC.ExecuteSql2(buf)
                If dr.HasRows = True Then
                    While dr.Read = True
                        ' The key filter uses padded codes, e.g. a row with TCD 5 and HCD 12 gives
                        ' "TCD=05 AND HCD=012".
                        FD.ワーク更新("CONTL", "SEL", "TCD=" & Val(dr("TCD")).ToString("00") & " AND HCD=" & Val(dr("HCD")).ToString("000"), 0, "1")
                    End While
                End If
                ' The reader is closed before the next commands run on the same connection.
                dr.Dispose()

                ' The order of the long run of calls below is fixed. All 前 calls come first, then
                ' all 削 calls, then all 入 calls, and within each group the plain forms come before
                ' their 続 variants.
                FD.FD算定更("K")
                FD.基FD021前(NENDO, TCD)
                FD.基FD022前(NENDO, TCD)
                cm2.TaskWrite("M,40,390", TaskName)
                FD.基FD023前(NENDO, TCD)
                FD.基FD024前(NENDO, TCD)
                FD.基FD025前(NENDO, TCD)
                FD.基FD01前(NENDO, TCD)
                FD.基FD03前(NENDO, TCD)
                FD.基FD021F1前(NENDO, TCD)
                FD.基FD021F12前(NENDO, TCD)
                FD.基FD021F13前(NENDO, TCD)
                FD.基FD021F2前(NENDO, TCD)
                FD.基FD021F3前(NENDO, TCD)
                cm2.TaskWrite("M,50,390", TaskName)
                FD.基FD021F32前(NENDO, TCD)
                FD.基FD021F4前(NENDO, TCD)
                FD.基FD021F42前(NENDO, TCD)
                FD.基FD021F43前(NENDO, TCD)
                FD.基FD021F1続前(NENDO, TCD)
                FD.基FD021F12続前(NENDO, TCD)
                FD.基FD021F13続前(NENDO, TCD)
                FD.基FD021F2続前(NENDO, TCD)
                FD.基FD021F3続前(NENDO, TCD)
                FD.基FD021F32続前(NENDO, TCD)
                cm2.TaskWrite("M,60,390", TaskName)
                FD.基FD021F4続前(NENDO, TCD)
                FD.基FD021F42続前(NENDO, TCD)
                FD.基FD021F43続前(NENDO, TCD)
                FD.基FD022F1前(NENDO, TCD)
                FD.基FD022F12前(NENDO, TCD)
                FD.基FD022F13前(NENDO, TCD)
                FD.基FD022F2前(NENDO, TCD)
                FD.基FD022F3前(NENDO, TCD)
                FD.基FD022F32前(NENDO, TCD)
                FD.基FD022F4前(NENDO, TCD)
                cm2.TaskWrite("M,70,390", TaskName)
                FD.基FD022F42前(NENDO, TCD)
                FD.基FD022F43前(NENDO, TCD)
                FD.基FD022F1続前(NENDO, TCD)
                FD.基FD022F12続前(NENDO, TCD)
                FD.基FD022F13続前(NENDO, TCD)
                FD.基FD022F2続前(NENDO, TCD)
                FD.基FD022F3続前(NENDO, TCD)
                FD.基FD022F32続前(NENDO, TCD)
                FD.基FD022F4続前(NENDO, TCD)
                FD.基FD022F42続前(NENDO, TCD)
                cm2.TaskWrite("M,80,390", TaskName)
                FD.基FD022F43続前(NENDO, TCD)
                FD.基FD023F1前(NENDO, TCD)
                FD.基FD023F12前(NENDO, TCD)
                FD.基FD023F2前(NENDO, TCD)
                FD.基FD023F3前(NENDO, TCD)
                FD.基FD023F4前(NENDO, TCD)
                FD.基FD023F42前(NENDO, TCD)
                FD.基FD023F1続前(NENDO, TCD)
                FD.基FD023F12続前(NENDO, TCD)
                FD.基FD023F2続前(NENDO, TCD)
                cm2.TaskWrite("M,90,390", TaskName)
                FD.基FD023F3続前(NENDO, TCD)
                FD.基FD023F4続前(NENDO, TCD)
                FD.基FD023F42続前(NENDO, TCD)
                FD.基FD024F1前(NENDO, TCD)
                FD.基FD024F12前(NENDO, TCD)
                FD.基FD024F13前(NENDO, TCD)
                FD.基FD024F2前(NENDO, TCD)
                FD.基FD024F3前(NENDO, TCD)
                FD.基FD024F32前(NENDO, TCD)
                FD.基FD024F4前(NENDO, TCD)
                cm2.TaskWrite("M,100,390", TaskName)
                FD.基FD024F42前(NENDO, TCD)
                FD.基FD024F43前(NENDO, TCD)
                FD.基FD024F1続前(NENDO, TCD)
                FD.基FD024F12続前(NENDO, TCD)
                FD.基FD024F13続前(NENDO, TCD)
                FD.基FD024F2続前(NENDO, TCD)
                FD.基FD024F3続前(NENDO, TCD)
                FD.基FD024F32続前(NENDO, TCD)
                FD.基FD024F4続前(NENDO, TCD)
                FD.基FD024F42続前(NENDO, TCD)
                cm2.TaskWrite("M,110,390", TaskName)
                FD.基FD024F43続前(NENDO, TCD)
                FD.基FD025F1前(NENDO, TCD)
                FD.基FD025F2前(NENDO, TCD)
                FD.基FD025F1続前(NENDO, TCD)
                FD.基FD021削()
                FD.基FD022削()
                FD.基FD023削()
                FD.基FD024削()
                FD.基FD025削()
                FD.基FD01削()
                cm2.TaskWrite("M,120,390", TaskName)
                FD.基FD03削()
                FD.基FD021F1削()
                FD.基FD021F12削()
                FD.基FD021F13削()
                FD.基FD021F2削()
                FD.基FD021F3削()
                FD.基FD021F32削()
                FD.基FD021F4削()
                FD.基FD021F42削()
                FD.基FD021F43削()
                cm2.TaskWrite("M,130,390", TaskName)
                FD.基FD021F1続削()
                FD.基FD021F12続削()
                FD.基FD021F13続削()
                FD.基FD021F2続削()
                FD.基FD021F3続削()
                FD.基FD021F32続削()
                FD.基FD021F4続削()
                FD.基FD021F42続削()
                FD.基FD021F43続削()
                FD.基FD022F1削()
                cm2.TaskWrite("M,140,390", TaskName)
                FD.基FD022F12削()
                FD.基FD022F13削()
                FD.基FD022F2削()
                FD.基FD022F3削()
                FD.基FD022F32削()
                FD.基FD022F4削()
                FD.基FD022F42削()
                FD.基FD022F43削()
                FD.基FD022F1続削()
                FD.基FD022F12続削()
                cm2.TaskWrite("M,150,390", TaskName)
                FD.基FD022F13続削()
                FD.基FD022F2続削()
                FD.基FD022F3続削()
                FD.基FD022F32続削()
                FD.基FD022F4続削()
                FD.基FD022F42続削()
                FD.基FD022F43続削()
                FD.基FD023F1削()
                FD.基FD023F12削()
                FD.基FD023F2削()
                cm2.TaskWrite("M,160,390", TaskName)
                FD.基FD023F3削()
                FD.基FD023F4削()
                FD.基FD023F42削()
                FD.基FD023F1続削()
                FD.基FD023F12続削()
                FD.基FD023F2続削()
                FD.基FD023F3続削()
                FD.基FD023F4続削()
                FD.基FD023F42続削()
                FD.基FD024F1削()
                cm2.TaskWrite("M,170,390", TaskName)
                FD.基FD024F12削()
                FD.基FD024F13削()
                FD.基FD024F2削()
                FD.基FD024F3削()
                FD.基FD024F32削()
                FD.基FD024F4削()
                FD.基FD024F42削()
                FD.基FD024F43削()
                FD.基FD024F1続削()
                FD.基FD024F12続削()
                cm2.TaskWrite("M,180,390", TaskName)
                FD.基FD024F13続削()
                FD.基FD024F2続削()
                FD.基FD024F3続削()
                FD.基FD024F32続削()
                FD.基FD024F4続削()
                FD.基FD024F42続削()
                FD.基FD024F43続削()
                FD.基FD025F1削()
                FD.基FD025F2削()
                FD.基FD025F1続削()
                cm2.TaskWrite("M,190,390", TaskName)
                FD.基FD021入()
                FD.基FD022入()
                FD.基FD023入()
                FD.基FD024入()
                FD.基FD025入()
                FD.基FD01入()
                FD.基FD03入()
                ' The numbers follow a pattern for each group of four. The first argument runs
                ' from 1 to 4, and the other six advance by six per call, e.g. 1,2,4,5,3,6 and
                ' then 7,8,10,11,9,12.
                FD.基FD021F1入1(1, 1, 2, 4, 5, 3, 6)
                FD.基FD021F1入1(2, 7, 8, 10, 11, 9, 12)
                FD.基FD021F1入1(3, 13, 14, 16, 17, 15, 18)
                cm2.TaskWrite("M,200,390", TaskName)
                FD.基FD021F1入1(4, 19, 20, 22, 23, 21, 24)
                FD.基FD021F1入2()
                FD.基FD021F2入1()
                ' Each of these calls takes two consecutive numbers, from 1,2 up to 4,5.
                FD.基FD021F2入2(1, 2)
                FD.基FD021F2入2(2, 3)
                FD.基FD021F2入2(3, 4)
                FD.基FD021F2入2(4, 5)
                FD.基FD021F2入3()
                FD.基FD021F3入1(1, 1, 2, 3, 4)
                FD.基FD021F3入1(2, 5, 6, 7, 8)
                cm2.TaskWrite("M,210,390", TaskName)
                FD.基FD021F3入1(3, 9, 10, 11, 12)
                FD.基FD021F3入1(4, 13, 14, 15, 16)
                FD.基FD021F3入2()
                FD.基FD021F4入1(1, 1, 2, 4, 5, 3, 6)
                FD.基FD021F4入1(2, 7, 8, 10, 11, 9, 12)
                FD.基FD021F4入1(3, 13, 14, 16, 17, 15, 18)
                FD.基FD021F4入1(4, 19, 20, 22, 23, 21, 24)
                FD.基FD021F4入2()
                FD.基FD022F1入1(1, 1, 2, 4, 5, 3, 6)
                FD.基FD022F1入1(2, 7, 8, 10, 11, 9, 12)
                cm2.TaskWrite("M,220,390", TaskName)
                FD.基FD022F1入1(3, 13, 14, 16, 17, 15, 18)
                FD.基FD022F1入1(4, 19, 20, 22, 23, 21, 24)
                FD.基FD022F1入2()
                FD.基FD022F2入1()
                FD.基FD022F2入2(1, 2)
                FD.基FD022F2入2(2, 3)
                FD.基FD022F2入2(3, 4)
                FD.基FD022F2入2(4, 5)
                FD.基FD022F2入3()
                FD.基FD022F3入1(1, 1, 2, 3, 4)
                cm2.TaskWrite("M,230,390", TaskName)
                FD.基FD022F3入1(2, 5, 6, 7, 8)
                FD.基FD022F3入1(3, 9, 10, 11, 12)
                FD.基FD022F3入1(4, 13, 14, 15, 16)
                FD.基FD022F3入2()
                FD.基FD022F4入1(1, 1, 2, 4, 5, 3, 6)
                FD.基FD022F4入1(2, 7, 8, 10, 11, 9, 12)
                FD.基FD022F4入1(3, 13, 14, 16, 17, 15, 18)
                FD.基FD022F4入1(4, 19, 20, 22, 23, 21, 24)
                FD.基FD022F4入2()
                ' For the 023F1 form the pairs advance by two, from 1,2 up to 7,8. The same pairs
                ' are used for 023F3, 023F4 and the 続 variants.
                FD.基FD023F1入1(1, 1, 2)
                cm2.TaskWrite("M,240,390", TaskName)
                FD.基FD023F1入1(2, 3, 4)
                FD.基FD023F1入1(3, 5, 6)
                FD.基FD023F1入1(4, 7, 8)
                FD.基FD023F1入2()
                FD.基FD023F2入1()
                FD.基FD023F2入2(1, 2)
                FD.基FD023F2入2(2, 3)
                FD.基FD023F2入2(3, 4)
                FD.基FD023F2入2(4, 5)
                FD.基FD023F2入3()
                cm2.TaskWrite("M,250,390", TaskName)
                FD.基FD023F3入1(1, 1, 2)
                FD.基FD023F3入1(2, 3, 4)
                FD.基FD023F3入1(3, 5, 6)
                FD.基FD023F3入1(4, 7, 8)
                FD.基FD023F3入2()
                FD.基FD023F4入1(1, 1, 2)
                FD.基FD023F4入1(2, 3, 4)
                FD.基FD023F4入1(3, 5, 6)
                FD.基FD023F4入1(4, 7, 8)
                FD.基FD023F4入2()
                cm2.TaskWrite("M,260,390", TaskName)
                FD.基FD024F1入1(1, 1, 2, 3, 4, 5, 6)
                FD.基FD024F1入1(2, 7, 8, 9, 10, 11, 12)
                FD.基FD024F1入1(3, 13, 14, 15, 16, 17, 18)
                FD.基FD024F1入1(4, 19, 20, 21, 22, 23, 24)
                FD.基FD024F1入2()
                FD.基FD024F2入1()
                FD.基FD024F2入2(1, 2)
                FD.基FD024F2入2(2, 3)
                FD.基FD024F2入2(3, 4)
                FD.基FD024F2入2(4, 5)
                cm2.TaskWrite("M,270,390", TaskName)
                FD.基FD024F2入3()
                ' 024F3 calls take five consecutive numbers each, from 1 to 5 up to 16 to 20.
                FD.基FD024F3入1(1, 1, 2, 3, 4, 5)
                FD.基FD024F3入1(2, 6, 7, 8, 9, 10)
                FD.基FD024F3入1(3, 11, 12, 13, 14, 15)
                FD.基FD024F3入1(4, 16, 17, 18, 19, 20)
                FD.基FD024F3入2()
                FD.基FD024F4入1(1, 1, 2, 3, 4, 5, 6)
                FD.基FD024F4入1(2, 7, 8, 9, 10, 11, 12)
                FD.基FD024F4入1(3, 13, 14, 15, 16, 17, 18)
                FD.基FD024F4入1(4, 19, 20, 21, 22, 23, 24)
                cm2.TaskWrite("M,280,390", TaskName)
                FD.基FD024F4入2()
                FD.基FD025F1入1(1)
                FD.基FD025F1入1(2)
                FD.基FD025F1入1(3)
                FD.基FD025F1入1(4)
                FD.基FD025F1入2()
                FD.基FD025F2入()
                FD.基FD021F1続入1(1, 1, 2, 4, 5, 3, 6)
                FD.基FD021F1続入1(2, 7, 8, 10, 11, 9, 12)
                FD.基FD021F1続入1(3, 13, 14, 16, 17, 15, 18)
                cm2.TaskWrite("M,290,390", TaskName)
                FD.基FD021F1続入1(4, 19, 20, 22, 23, 21, 24)
                FD.基FD021F1続入2()
                FD.基FD021F2続入1()
                FD.基FD021F2続入2(1, 2)
                FD.基FD021F2続入2(2, 3)
                FD.基FD021F2続入2(3, 4)
                FD.基FD021F2続入2(4, 5)
                FD.基FD021F2続入3()
                FD.基FD021F3続入1(1, 1, 2, 3, 4)
                FD.基FD021F3続入1(2, 5, 6, 7, 8)
                cm2.TaskWrite("M,300,390", TaskName)
                FD.基FD021F3続入1(3, 9, 10, 11, 12)
                FD.基FD021F3続入1(4, 13, 14, 15, 16)
                FD.基FD021F3続入2()
                FD.基FD021F4続入1(1, 1, 2, 4, 5, 3, 6)
                FD.基FD021F4続入1(2, 7, 8, 10, 11, 9, 12)
                FD.基FD021F4続入1(3, 13, 14, 16, 17, 15, 18)
                FD.基FD021F4続入1(4, 19, 20, 22, 23, 21, 24)
                FD.基FD021F4続入2()
                FD.基FD022F1続入1(1, 1, 2, 4, 5, 3, 6)
                FD.基FD022F1続入1(2, 7, 8, 10, 11, 9, 12)
                cm2.TaskWrite("M,310,390", TaskName)
                FD.基FD022F1続入1(3, 13, 14, 16, 17, 15, 18)
                FD.基FD022F1続入1(4, 19, 20, 22, 23, 21, 24)
                FD.基FD022F1続入2()
                FD.基FD022F2続入1()
                FD.基FD022F2続入2(1, 2)
                FD.基FD022F2続入2(2, 3)
                FD.基FD022F2続入2(3, 4)
                FD.基FD022F2続入2(4, 5)
                FD.基FD022F2続入3()
                FD.基FD022F3続入1(1, 1, 2, 3, 4)
                cm2.TaskWrite("M,320,390", TaskName)
                FD.基FD022F3続入1(2, 5, 6, 7, 8)
                FD.基FD022F3続入1(3, 9, 10, 11, 12)
                FD.基FD022F3続入1(4, 13, 14, 15, 16)
                FD.基FD022F3続入2()
                FD.基FD022F4続入1(1, 1, 2, 4, 5, 3, 6)
                FD.基FD022F4続入1(2, 7, 8, 10, 11, 9, 12)
                FD.基FD022F4続入1(3, 13, 14, 16, 17, 15, 18)
                FD.基FD022F4続入1(4, 19, 20, 22, 23, 21, 24)
                FD.基FD022F4続入2()
                FD.基FD023F1続入1(1, 1, 2)
                FD.基FD023F1続入1(2, 3, 4)
                cm2.TaskWrite("M,330,390", TaskName)
                FD.基FD023F1続入1(3, 5, 6)
                FD.基FD023F1続入1(4, 7, 8)
                FD.基FD023F1続入2()
                FD.基FD023F2続入1()
                FD.基FD023F2続入2(1, 2)
                FD.基FD023F2続入2(2, 3)
                FD.基FD023F2続入2(3, 4)
                FD.基FD023F2続入2(4, 5)
                FD.基FD023F2続入3()
                FD.基FD023F3続入1(1, 1, 2)
                FD.基FD023F3続入1(2, 3, 4)
                FD.基FD023F3続入1(3, 5, 6)
                cm2.TaskWrite("M,340,390", TaskName)
                FD.基FD023F3続入1(4, 7, 8)
                FD.基FD023F3続入2()
                FD.基FD023F4続入1(1, 1, 2)
                FD.基FD023F4続入1(2, 3, 4)
                FD.基FD023F4続入1(3, 5, 6)
                FD.基FD023F4続入1(4, 7, 8)
                FD.基FD023F4続入2()
                FD.基FD024F1続入1(1, 1, 2, 3, 4, 5, 6)
                FD.基FD024F1続入1(2, 7, 8, 9, 10, 11, 12)
                FD.基FD024F1続入1(3, 13, 14, 15, 16, 17, 18)
                cm2.TaskWrite("M,350,390", TaskName)
                FD.基FD024F1続入1(4, 19, 20, 21, 22, 23, 24)
                FD.基FD024F1続入2()
                FD.基FD024F2続入1()
                FD.基FD024F2続入2(1, 2)
                FD.基FD024F2続入2(2, 3)
                FD.基FD024F2続入2(3, 4)
                FD.基FD024F2続入2(4, 5)
                FD.基FD024F2続入3()
                FD.基FD024F3続入1(1, 1, 2, 3, 4, 5)
                FD.基FD024F3続入1(2, 6, 7, 8, 9, 10)
                cm2.TaskWrite("M,360,390", TaskName)
                FD.基FD024F3続入1(3, 11, 12, 13, 14, 15)
                FD.基FD024F3続入1(4, 16, 17, 18, 19, 20)
                FD.基FD024F3続入2()
                FD.基FD024F4続入1(1, 1, 2, 3, 4, 5, 6)
                FD.基FD024F4続入1(2, 7, 8, 9, 10, 11, 12)
                FD.基FD024F4続入1(3, 13, 14, 15, 16, 17, 18)
                FD.基FD024F4続入1(4, 19, 20, 21, 22, 23, 24)
                FD.基FD024F4続入2()
                FD.基FD025F1続入1(1)
                FD.基FD025F1続入1(2)
                cm2.TaskWrite("M,370,390", TaskName)
                FD.基FD025F1続入1(3)
                FD.基FD025F1続入1(4)
                FD.基FD025F1続入2()
                ' Dsn = "1" passes HCD so 基SFPD2, 基AN作成 and 基様作 handle only that insurer code.
                ' Otherwise HCD is empty, those steps cover every code from 1 to 299 they find,
                ' and 基SKFD2 also runs. The order matters: 基SFPD2 adds missing 調状況Ｆ rows before
                ' 基SFPD4 updates them, and 基AN作成 and 基様作 add rows before 基AN更新 and 基様FD更 fill
                ' them.
                If Dsn = "1" Then
                    基SFPD2(FD, NENDO, TCD, HCD)
                    基SFPD4(FD)
                    基AN作成(FD, NENDO, TCD, HCD)
                    基AN更新(FD)
                    基様作(FD, NENDO, TCD, HCD)
                    基様FD更(FD, NENDO)
                Else
                    基SFPD2(FD, NENDO, TCD, "")
                    基SFPD4(FD)
                    基AN作成(FD, NENDO, TCD, "")
                    基AN更新(FD)
                    基様作(FD, NENDO, TCD, "")
                    基様FD更(FD, NENDO)
                    基SKFD2(FD, NENDO, TCD)
                End If
                ' 基FPDLOG runs before the commit, so its log rows are part of the same transaction
                ' as the data they describe.
                cm2.TaskWrite("M,380,390", TaskName)
                基FPDLOG(FD, NENDO, 1)
                ' The commit happens before any file is deleted. A failure in the clean-up below
                ' is caught and reported as 9 even though the data changes are already committed.
                If fTran = True Then
                    fTran = False
                    FD.DBC.CommitTransaction()
                End If
                ' KILLBUF(0) to KILLBUF(IN_CNT) are handled. With Dsn = "2" each file is first
                ' copied to CompPath, overwriting any existing copy, and then deleted from UpPath;
                ' otherwise it is deleted from pPath.
                For i As Integer = 0 To IN_CNT
                    delfile = KILLBUF(i)
                    If Dsn = "2" Then
                        IO.File.Copy(up & "\" & delfile, cp & "\" & delfile, True)
                        IO.File.Delete(IO.Path.Combine(up, delfile))
                    Else
                        IO.File.Delete(IO.Path.Combine(pPath, delfile))
                    End If
                Next
                ' Once every listed file has been handled, the unpacked input folder is deleted
                ' together with its contents.
                IO.Directory.Delete(pPath & "\" & pFold1, True)      'データ削除時(INPUT)
                ' ErrCNT decides both the completion message and the operation-log wording.
                If ErrCNT > 0 Then
                    OWFILE = "読込に失敗した報告データがあります。" & vbCrLf & "「保険基盤」データ入力処理が完了しました。"
                    If Dsn = "1" Then
                        cm.CyouLog_Put2(FD.DBC, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, KBdbn, "保険基盤", "データ入力処理（エラー有）", "")
                    Else
                        cm.CyouLog_Put2(FD.DBC, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, KBdbn, "保険基盤", "データ入力処理（エラー有）", "")
                    End If
                Else
                    If Dsn = "1" Then
                        cm.CyouLog_Put2(FD.DBC, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, KBdbn, "保険基盤", "データ入力処理（正常終了）", "")
                    Else
                        cm.CyouLog_Put2(FD.DBC, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, KBdbn, "保険基盤", "データ入力処理（正常終了）", "")
                    End If
                    ' Status 7 is reported when FD.ワーク有 finds a CONTL row with CHK for this run,
                    ' and 0 otherwise. Timer1_Tick treats both as final and stores the code in
                    ' RET.
                    If FD.ワーク有("1", "CONTL", "CHK", "") = True Then
                        ResultSts = "7"
                    Else
                        ResultSts = "0"
                    End If
                    OWFILE = "「保険基盤」データ入力処理が完了しました。"
                End If
            Else
                ' Reached only when IN_CNT is below zero. Status 1 is sent together with either
                ' the failure message or the interruption message.
                If ErrCNT > 0 Then
                    OWFILE = "読込に失敗しました。"
                    ResultSts = "1"
                    読込処理 = False
                Else
                    OWFILE = "処理を中断しました。"
                    ResultSts = "1"
                End If
            End If
        Catch ex As Exception
            ' The exception text becomes the second field of a 9 line. ErrFLG stops Finally from
            ' overwriting that line with a result line. Exit Function still runs Finally, so FD is
            ' closed.
            cm2.TaskWrite("9," & ex.Message & "," & "基FMENU1.aspx", TaskName)
            ErrFLG = True
            Exit Function
        Finally
            If FDop = True Then
                FD.Close()
            End If

            ' The final line is written only when no exception occurred. It holds the status, the
            ' message and 基FMENU1.aspx, e.g. "0,「保険基盤」データ入力処理が完了しました。,基FMENU1.aspx".
            If ErrFLG = True Then

            Else
                Dim Msg As String = ""
                If ResultSts = "0" Then
                    Msg = "0," & OWFILE & "," & "基FMENU1.aspx"
                Else
                    Msg = ResultSts & "," & OWFILE & "," & "基FMENU1.aspx"
                End If
                cm2.TaskWrite(Msg, TaskName)
            End If
        End Try

    End Function
    ''' <summary>
    ''' Adds a zeroed 調状況Ｆ row with DIV K for each 保険者マスタ insurer of this TCD, with HCD from 1 to
    ''' 299, that has no row for NENDO. 基SFPD4 then has rows to update. A non-empty HCD limits this
    ''' to that one insurer.
    ''' </summary>
    Private Function 基SFPD2(FD As FPDCLASSck, NENDO As String, TCD As String, HCD As String) As Boolean
        Dim buf As String = ""
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim cnt As Integer = 0
        Dim rCnt As Integer = 0
        Dim Ret As Integer = 0
        Dim DT As New DateTime
        Dim hyouji As String
        Dim NowDate As String                              '処理時分秒
        Dim NowTime As String                              '処理時分秒
        基SFPD2 = False
        NowDate = DateTime.Now.ToString("yyyy/MM/dd")
        NowTime = DateTime.Now.ToString("HH:mm:ss")
        Try
            buf = ""
            buf += "SELECT * FROM 保険者マスタ As H"
            ' Decimal.Parse drops the padding, e.g. "05" becomes 5, so the code is compared as a
            ' number.
            buf += " WHERE TCD = " & Decimal.Parse(TCD)
            If HCD <> "" Then
                buf += " AND HCD = " & Decimal.Parse(HCD)
            End If
            ' NOT EXISTS skips insurers that already have a row for this year and DIV K, so
            ' running the job again inserts no duplicates.
            buf += " AND NOT EXISTS(SELECT HCD FROM 調状況Ｆ WHERE NENDO ='" & NENDO & "' AND TCD=H.TCD AND HCD=H.HCD AND DIV='K')"
            buf += " And H.HCD Between 1 And 299"
            dr = FD.DBC.ExecuteSql2(buf)
            If dr.HasRows Then
                While dr.Read = True
                    buf = ""
                    buf += "INSERT INTO 調状況Ｆ("
                    buf += "nendo"
                    buf += ",tcd"
                    buf += ",hcd"
                    buf += ",div"
                    buf += ",選択Ｆ"
                    buf += ",前処理Ｆ"
                    buf += ",画面Ｆ"
                    buf += ",更新Ｆ"
                    buf += ",ﾁｪｯｸＦ"
                    buf += ",ﾁｪｯｸ未Ｆ"
                    buf += ",印刷Ｆ"
                    buf += ",集計Ｆ"
                    buf += ",ﾌﾛｯﾋﾟｨＦ"
                    buf += ",完了Ｆ"
                    buf += ",ﾁｪｯｸ日付"
                    buf += ",ﾁｪｯｸ時間"
                    buf += ",印刷日付"
                    buf += ",印刷時間"
                    buf += ",報告日付"
                    buf += ",報告時間"
                    buf += ") Values ("
                    ' All ten status flags start at 0, and the check, print and report date and
                    ' time columns start as null.
                    buf += "'" & NENDO & "'"
                    buf += "," & dr("TCD")
                    buf += "," & dr("HCD")
                    buf += ",'K'"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",null"
                    buf += ",null"
                    buf += ",null"
                    buf += ",null"
                    buf += ",null"
                    buf += ",null)"
                    Ret = FD.DBC.ExecuteSql5(buf)
                End While
            End If
        Catch ex As Exception
            ' The exception is thrown again with the method name in front, so the 9 line seen by
            ' the user names the step that failed.
            Throw New Exception("基SFPD2 " & ex.Message, New Exception())
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' For every CONTL work row whose SEL is "1", updates the 調状況Ｆ row: it is marked as selected,
    ''' checked and printed with the current date and time. 前処理Ｆ and ﾁｪｯｸ未Ｆ are set to 0, and the
    ''' report date and time are cleared.
    ''' </summary>
    Private Function 基SFPD4(FD As FPDCLASSck) As Boolean
        Dim buf As String = ""
        Dim idx(4) As Integer
        Dim p_fld As Integer = 0
        Dim Tdate As String = ""
        Dim Ttime As String = ""
        Dim i As Integer
        Dim chk_ary() As String = Nothing
        Dim keyname(4) As String
        Dim Ret As Integer
        基SFPD4 = False
        Tdate = DateTime.Now.ToString("yyyy/MM/dd")
        Ttime = DateTime.Now.ToString("HH:mm:ss")
        keyname(0) = "NENDO"
        keyname(1) = "TCD"
        keyname(2) = "HCD"
        keyname(3) = "SEL"

        ' FD.FDWFLD holds a work table name in column 0 and its quoted, comma-separated field
        ' names in column 1. The CONTL entry gives the column positions; if no entry is named
        ' CONTL, p_fld stays 0 and the first entry's list is used.
        For i = 0 To FD.FDWFLD.GetLength(0) - 1
            If FD.FDWFLD(i, 0) = "CONTL" Then
                p_fld = i                      'フィールド数
                Exit For
            End If
        Next i
        ' With the quotes removed, idx(0) to idx(3) hold the positions of NENDO, TCD, HCD and SEL,
        ' e.g. a list "NENDO","TCD","HCD","SEL" gives 0, 1, 2 and 3. A name missing from the list
        ' leaves its index at 0.
        chk_ary = Split(FD.FDWFLD(p_fld, 1), ",")               'カンマで区切られた文字列の複数化
        For i = 0 To chk_ary.Length - 1
            chk_ary(i) = chk_ary(i).Replace("""", "")
            For x = 0 To 3
                If chk_ary(i) = keyname(x) Then
                    idx(x) = i
                End If
            Next
        Next i
        Try
            Dim Ccnt As Integer = -1
            Dim hyouji As String

            ' CONTL is indexed as (field, row). The scan stops at the first row whose column 0 is
            ' empty, which marks the end of the data.
            For Ccnt = 0 To FD.CONTL.GetLength(1) - 1
                If FD.CONTL(0, Ccnt) Is Nothing OrElse FD.CONTL(0, Ccnt) = "" Then    'NENDOのNULL
                    Exit For
                End If
                If FD.CONTL(idx(3), Ccnt) = "1" Then                          'SEL(選択チェックNO)
                    buf = ""
                    buf += "UPDATE 調状況Ｆ SET "
                    buf += " 選択Ｆ   = 1"
                    buf += ",前処理Ｆ = 0"
                    buf += ",画面Ｆ   = 1"
                    buf += ",更新Ｆ   = 1"
                    buf += ",ﾁｪｯｸＦ   = 1"
                    buf += ",ﾁｪｯｸ未Ｆ = 0"
                    buf += ",印刷Ｆ   = 1"
                    buf += ",集計Ｆ   = 1"
                    buf += ",ﾌﾛｯﾋﾟｨＦ = 1"
                    buf += ",完了Ｆ   = 1"
                    buf += ",ﾁｪｯｸ日付 = '" & Tdate & "'"
                    buf += ",ﾁｪｯｸ時間 = '" & Ttime & "'"
                    buf += ",印刷日付 = '" & Tdate & "'"
                    buf += ",印刷時間 = '" & Ttime & "'"
                    buf += ",報告日付 = null"
                    buf += ",報告時間 = null"
                    ' NENDO is held in CONTL as eight digits in yyyyMMdd form. It becomes
                    ' yyyy/MM/dd by inserting slashes after the fourth and sixth characters. A
                    ' shorter value makes Substring throw, and the exception is then rethrown
                    ' below.
                    hyouji = FD.CONTL(idx(0), Ccnt).Substring(0, 4) & "/" & FD.CONTL(idx(0), Ccnt).Substring(4, 2) & "/" & FD.CONTL(idx(0), Ccnt).Substring(6, 2)
                    buf += " WHERE NENDO = '" & hyouji & "'"
                    buf += "   AND TCD = " & FD.CONTL(idx(1), Ccnt)
                    buf += "   AND HCD = " & FD.CONTL(idx(2), Ccnt)
                    buf += "   AND DIV = 'K'"
                    Ret = FD.DBC.ExecuteSql5(buf)
                End If
            Next Ccnt
        Catch ex As Exception
            ' The method name is put in front of the message so the failing step can be
            ' identified, and the original exception is kept as the inner one.
            Throw New Exception("基SFPD4 " & ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Adds an all-zero 基盤有無表 row (FLG01 to FLG50 and TOTAL) for each 保険者マスタ insurer with HCD from
    ''' 1 to 299 that has no row for NENDO, ready for 基AN更新. The selection has no TCD condition; a
    ''' non-empty HCD narrows it to that insurer code.
    ''' </summary>
    Private Function 基AN作成(FD As FPDCLASSck, NENDO As String, TCD As String, HCD As String) As Boolean

        Dim buf As String = ""                  'SQL文字列
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim Tdate As String = ""
        Dim Ttime As String = ""
        Dim JOB As String = "Y021C"
        Dim PGID As String = "FMENU1"
        Dim STSCODE As String
        Dim Ret As Integer

        基AN作成 = False
        Tdate = DateTime.Now.ToString("yyyy/MM/dd")
        Ttime = DateTime.Now.ToString("HH:mm:ss")
        Try
            buf = ""
            buf += "SELECT * FROM 保険者マスタ As H"
            buf += " WHERE NOT EXISTS(SELECT HCD FROM 基盤有無表 WHERE NENDO ='" & NENDO & "' AND TCD=H.TCD AND HCD=H.HCD)"
            buf += " And H.HCD Between 1 And 299"

            If HCD <> "" Then
                buf += " AND H.HCD = " & HCD
            End If

            dr = FD.DBC.ExecuteSql2(buf)
            If dr.HasRows Then
                While dr.Read = True
                    buf = ""
                    buf += "INSERT INTO 基盤有無表("
                    buf += "nendo"
                    buf += ",tcd"
                    buf += ",hcd"
                    ' Builds the column names FLG01 to FLG50 with two-digit numbers. Below, fifty
                    ' zeros are appended, so the column and value counts stay equal.
                    For cI As Integer = 1 To 50
                        buf += ",FLG" & cI.ToString("00")
                    Next
                    buf += ",TOTAL"
                    buf += ") Values ("
                    buf += "'" & NENDO & "'"
                    buf += "," & dr("TCD")
                    buf += "," & dr("HCD")
                    For cI As Integer = 1 To 50
                        buf += ",0"
                    Next
                    buf += ",0)"
                    Ret = FD.DBC.ExecuteSql5(buf)
                End While
            End If
            基AN作成 = True

        Catch ex As Exception

            Throw New Exception("基AN作成 " & ex.Message, ex)

        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' For each selected CONTL row, checks which of 42 form tables hold data for that year, TCD and
    ''' HCD. It writes the result into the matching 基盤有無表 row as FLG01 to FLG42 plus a TOTAL count,
    ''' and sets FLG43 to FLG50 to 0.
    ''' </summary>
    Private Function 基AN更新(FD As FPDCLASSck) As Boolean
        Dim buf As String = ""                  'SQL文字列
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim idx(4) As Integer
        Dim p_fld As Integer = 0
        Dim Tdate As String = ""
        Dim Ttime As String = ""
        Dim JOB As String = "Y021C"
        Dim PGID As String = "FMENU1"
        Dim STSCODE As String
        Dim i, cI As Integer
        Dim chk_ary() As String = Nothing
        Dim keyname(4) As String
        Dim uNENDO As String = ""
        Dim Ret As Integer
        基AN更新 = False
        Tdate = DateTime.Now.ToString("yyyy/MM/dd")
        Ttime = DateTime.Now.ToString("HH:mm:ss")
        keyname(0) = "NENDO"
        keyname(1) = "TCD"
        keyname(2) = "HCD"
        keyname(3) = "SEL"

        ' Looks up the CONTL field positions in the same way as 基SFPD4.
        For i = 0 To FD.FDWFLD.GetLength(0) - 1
            If FD.FDWFLD(i, 0) = "CONTL" Then
                p_fld = i                      'フィールド数
                Exit For
            End If
        Next i
        chk_ary = Split(FD.FDWFLD(p_fld, 1), ",")               'カンマで区切られた文字列の複数化
        For i = 0 To chk_ary.Length - 1
            chk_ary(i) = chk_ary(i).Replace("""", "")
            For x = 0 To 3
                If chk_ary(i) = keyname(x) Then
                    idx(x) = i
                End If
            Next
        Next i
        Try
            Dim Ccnt As Integer = -1
            For Ccnt = 0 To FD.CONTL.GetLength(1) - 1
                If FD.CONTL(0, Ccnt) Is Nothing OrElse FD.CONTL(0, Ccnt) = "" Then    'NENDOのNULL
                    Exit For
                End If
                If FD.CONTL(idx(3), Ccnt) = "1" Then                          'SEL(選択チェックNO)
                    buf = ""
                    buf += "SELECT "
                    ' Each EXISTS subquery gives 1 when its form table has a row whose 年度, 都道府県番号
                    ' and 保険者番号 equal NENDO, TCD and HCD, and 0 otherwise. The FLG number is the
                    ' position in this list, and 基様FD更 reads fixed positions, so reordering
                    ' entries would change its result.
                    buf += " CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF1   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG01"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF2   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG02"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF3   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG03"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF4   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG04"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF1   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG05"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF2   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG06"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF3   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG07"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF4   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG08"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF01  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG09"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF02  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG10"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF03  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG11"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF04  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG12"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF1   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG13"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF2   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG14"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式2H      WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG15"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22H     WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG16"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23H0    WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG17"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24H     WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG18"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式1H      WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG19"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式3H      WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG20"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF1N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG21"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF2N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG22"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF3N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG23"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF4N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG24"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF1N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG25"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF2N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG26"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF3N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG27"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF4N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG28"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF01N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG29"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF02N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG30"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF03N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG31"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF04N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG32"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF1N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG33"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF01  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG34"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF01N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG35"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF02  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG36"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF02N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG37"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF03  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG38"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF03N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG39"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF04  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG40"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF04N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG41"
                    buf += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24H0    WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG42"
                    ' Because the SELECT reads from 基盤有無表, flags are computed only when 基AN作成 has
                    ' already created the key row; without that row nothing is updated.
                    buf += " FROM 基盤有無表"
                    uNENDO = FD.CONTL(idx(0), Ccnt).Substring(0, 4) & "/" & FD.CONTL(idx(0), Ccnt).Substring(4, 2) & "/" & FD.CONTL(idx(0), Ccnt).Substring(6, 2)
                    buf += " WHERE NENDO = '" & uNENDO & "'"
                    buf += "   AND TCD   =  " & FD.CONTL(idx(1), Ccnt)
                    buf += "   AND HCD   =  " & FD.CONTL(idx(2), Ccnt)

                    ' The reader of the previous CONTL row is closed before a new one is opened
                    ' for the next key.
                    If dr IsNot Nothing Then dr.Dispose()
                    dr = FD.DBC.ExecuteSql2(buf)
                    If dr.HasRows Then
                        While dr.Read = True
                            buf = ""
                            buf += "UPDATE 基盤有無表 SET "
                            buf += " FLG01 = " & dr("FLG01")
                            buf += ",FLG02 = " & dr("FLG02")
                            buf += ",FLG03 = " & dr("FLG03")
                            buf += ",FLG04 = " & dr("FLG04")
                            buf += ",FLG05 = " & dr("FLG05")
                            buf += ",FLG06 = " & dr("FLG06")
                            buf += ",FLG07 = " & dr("FLG07")
                            buf += ",FLG08 = " & dr("FLG08")
                            buf += ",FLG09 = " & dr("FLG09")
                            buf += ",FLG10 = " & dr("FLG10")
                            buf += ",FLG11 = " & dr("FLG11")
                            buf += ",FLG12 = " & dr("FLG12")
                            buf += ",FLG13 = " & dr("FLG13")
                            buf += ",FLG14 = " & dr("FLG14")
                            buf += ",FLG15 = " & dr("FLG15")
                            buf += ",FLG16 = " & dr("FLG16")
                            buf += ",FLG17 = " & dr("FLG17")
                            buf += ",FLG18 = " & dr("FLG18")
                            buf += ",FLG19 = " & dr("FLG19")
                            buf += ",FLG20 = " & dr("FLG20")
                            buf += ",FLG21 = " & dr("FLG21")
                            buf += ",FLG22 = " & dr("FLG22")
                            buf += ",FLG23 = " & dr("FLG23")
                            buf += ",FLG24 = " & dr("FLG24")
                            buf += ",FLG25 = " & dr("FLG25")
                            buf += ",FLG26 = " & dr("FLG26")
                            buf += ",FLG27 = " & dr("FLG27")
                            buf += ",FLG28 = " & dr("FLG28")
                            buf += ",FLG29 = " & dr("FLG29")
                            buf += ",FLG30 = " & dr("FLG30")
                            buf += ",FLG31 = " & dr("FLG31")
                            buf += ",FLG32 = " & dr("FLG32")
                            buf += ",FLG33 = " & dr("FLG33")
                            buf += ",FLG34 = " & dr("FLG34")
                            buf += ",FLG35 = " & dr("FLG35")
                            buf += ",FLG36 = " & dr("FLG36")
                            buf += ",FLG37 = " & dr("FLG37")
                            buf += ",FLG38 = " & dr("FLG38")
                            buf += ",FLG39 = " & dr("FLG39")
                            buf += ",FLG40 = " & dr("FLG40")
                            buf += ",FLG41 = " & dr("FLG41")
                            buf += ",FLG42 = " & dr("FLG42")
                            buf += ",FLG43 = 0"
                            buf += ",FLG44 = 0"
                            buf += ",FLG45 = 0"
                            buf += ",FLG46 = 0"
                            buf += ",FLG47 = 0"
                            buf += ",FLG48 = 0"
                            buf += ",FLG49 = 0"
                            buf += ",FLG50 = 0"
                            ' In VB the + operator binds tighter than &, so the 42 flags are added
                            ' up before the sum is appended, e.g. data in three form tables gives
                            ' TOTAL = 3.
                            buf += ",TOTAL  = " & dr("FLG01") + dr("FLG02") + dr("FLG03") + dr("FLG04") + dr("FLG05") + dr("FLG06") + dr("FLG07") + dr("FLG08") + dr("FLG09") + dr("FLG10") + dr("FLG11") + dr("FLG12") + dr("FLG13") + dr("FLG14") + dr("FLG15") + dr("FLG16") + dr("FLG17") + dr("FLG18") + dr("FLG19") + dr("FLG20") + dr("FLG21") + dr("FLG22") + dr("FLG23") + dr("FLG24") + dr("FLG25") + dr("FLG26") + dr("FLG27") + dr("FLG28") + dr("FLG29") + dr("FLG30") + dr("FLG31") + dr("FLG32") + dr("FLG33") + dr("FLG34") + dr("FLG35") + dr("FLG36") + dr("FLG37") + dr("FLG38") + dr("FLG39") + dr("FLG40") + dr("FLG41") + dr("FLG42")

                            ' The key is rebuilt in the same way as for the SELECT, converting
                            ' yyyyMMdd to yyyy/MM/dd.
                            uNENDO = FD.CONTL(idx(0), Ccnt).Substring(0, 4) & "/" & FD.CONTL(idx(0), Ccnt).Substring(4, 2) & "/" & FD.CONTL(idx(0), Ccnt).Substring(6, 2)
                            buf += " WHERE NENDO = '" & uNENDO & "'"
                            buf += "   AND TCD   =  " & FD.CONTL(idx(1), Ccnt)
                            buf += "   AND HCD   =  " & FD.CONTL(idx(2), Ccnt)
                            Ret = FD.DBC.ExecuteSql5(buf)
                        End While
                    End If
                End If
            Next Ccnt
        Catch ex As Exception
            Throw New Exception("基AN更新 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Adds a 基様式選択表 row for each 保険者マスタ insurer with HCD from 1 to 299 that has none for NENDO.
    ''' Every form column and 様式合計 start at 0, and 最終様式 is NULL; 基様FD更 fills them afterwards. The
    ''' selection has no TCD condition, and a non-empty HCD narrows it to that code.
    ''' </summary>
    Private Function 基様作(FD As FPDCLASSck, NENDO As String, TCD As String, HCD As String) As Boolean
        Dim buf As String = ""
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim cnt As Integer = 0
        Dim rCnt As Integer = 0
        Dim Ret As Integer = 0
        Dim DT As New DateTime
        Dim hyouji As String
        Dim NowDate As String                              '処理時分秒
        Dim NowTime As String                              '処理時分秒
        基様作 = False
        NowDate = DateTime.Now.ToString("yyyy/MM/dd")
        NowTime = DateTime.Now.ToString("HH:mm:ss")
        Try
            buf = ""
            buf += "SELECT * FROM 保険者マスタ As H"
            If HCD <> "" Then
                buf += " WHERE NOT EXISTS(SELECT HCD FROM 基様式選択表 WHERE NENDO ='" & NENDO & "' AND TCD=H.TCD AND HCD=H.HCD)"
                buf += " AND H.HCD = " & HCD
            Else
                buf += " WHERE NOT EXISTS(SELECT HCD FROM 基様式選択表 WHERE NENDO ='" & NENDO & "' AND TCD=H.TCD AND HCD=H.HCD)"
            End If
            buf += " And H.HCD Between 1 And 299"

            dr = FD.DBC.ExecuteSql2(buf)
            If dr.HasRows Then
                While dr.Read = True
                    buf = ""
                    buf += "INSERT INTO 基様式選択表("
                    buf += "NENDO"
                    buf += ",TCD"
                    buf += ",HCD"
                    buf += ",y02"
                    buf += ",y022"
                    buf += ",y023"
                    buf += ",y024"
                    buf += ",y01"
                    buf += ",y03"
                    buf += ",y021f"
                    buf += ",y022f"
                    buf += ",y023f"
                    buf += ",y024f"
                    buf += ",y021fn"
                    buf += ",y022fn"
                    buf += ",y023fn"
                    buf += ",y024fn"
                    buf += ",y025"
                    buf += ",y025f"
                    buf += ",y025fn"
                    buf += ",様式合計"
                    buf += ",最終様式"
                    buf += ") Values ("
                    buf += "'" & NENDO & "'"
                    buf += "," & dr("TCD")
                    buf += "," & dr("HCD")
                    ' Eighteen zeros match the seventeen form columns plus 様式合計, and 最終様式 gets
                    ' NULL.
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",0"
                    buf += ",NULL"
                    buf += ")"
                    Ret = FD.DBC.ExecuteSql5(buf)
                End While
            End If
            基様作 = True
        Catch ex As Exception
            Throw New Exception("基様作 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Copies the presence flags of every 基盤有無表 row for NENDO into the matching 基様式選択表 row, then
    ''' computes 様式合計 and 最終様式. Unlike 基AN更新, this is not limited to selected CONTL rows: it covers
    ''' every TCD and HCD stored for that year.
    ''' </summary>
    Private Function 基様FD更(FD As FPDCLASSck, NENDO As String) As Boolean
        Dim buf As String = ""                  'SQL文字列
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim rCnt As Integer = 0
        Dim uNENDO As String = ""
        Dim tcnt As Integer
        基様FD更 = False
        System.DateTime.Now.ToString("yyyy/MM/dd")
        System.DateTime.Now.ToString("HH:mm:ss")
        Try
            buf = ""
            buf += "SELECT * FROM 基盤有無表"
            buf += " WHERE NENDO = '" & NENDO & "'"
            dr = FD.DBC.ExecuteSql2(buf)
            If dr.HasRows Then
                While dr.Read = True
                    ' These locals are weights used only for 様式合計. The UPDATE below stores the raw
                    ' 0 or 1 flags in the columns.
                    Dim y021F As Integer = 0
                    Dim y022F As Integer = 0
                    Dim Y023F As Integer = 0
                    Dim y024F As Integer = 0
                    Dim y025F As Integer = 0
                    Dim Y021FN As Integer = 0
                    Dim Y022FN As Integer = 0
                    Dim Y023FN As Integer = 0
                    Dim Y024FN As Integer = 0
                    Dim Y025FN As Integer = 0
                    Dim y02 As Integer = 0
                    Dim y022 As Integer = 0
                    Dim y023 As Integer = 0
                    Dim y024 As Integer = 0
                    Dim y025 As Integer = 0
                    Dim y01 As Integer = 0
                    Dim y03 As Integer = 0
                    ' A flag counts only when it equals exactly 1. Flags from these four F tables
                    ' weigh 4 each, as do FLG21, FLG25, FLG29 and FLG35; FLG13 weighs 2 and FLG33
                    ' weighs 1.
                    If dr("FLG01") = 1 Then y021F = 4
                    If dr("FLG05") = 1 Then y022F = 4
                    If dr("FLG09") = 1 Then Y023F = 4
                    If dr("FLG34") = 1 Then y024F = 4


                    If dr("FLG13") = 1 Then y025F = 2
                    If dr("FLG21") = 1 Then Y021FN = 4
                    If dr("FLG25") = 1 Then Y022FN = 4
                    If dr("FLG29") = 1 Then Y023FN = 4
                    If dr("FLG35") = 1 Then Y024FN = 4
                    If dr("FLG33") = 1 Then Y025FN = 1


                    ' The seven plain forms take their flag value directly, so a 1 adds 1 to the
                    ' total.
                    y02 = dr("FLG15")
                    y022 = dr("FLG16")
                    y023 = dr("FLG17")
                    y024 = dr("FLG42")
                    y025 = dr("FLG18")
                    y01 = dr("FLG19")
                    y03 = dr("FLG20")

                    buf = ""
                    buf += "UPDATE 基様式選択表 SET "
                    buf += " Y021F  = " & dr("FLG01")
                    buf += ",Y022F  = " & dr("FLG05")
                    buf += ",Y023F  = " & dr("FLG09")
                    buf += ",Y024F  = " & dr("FLG34")
                    buf += ",Y025F  = " & dr("FLG13")
                    buf += ",Y021FN  = " & dr("FLG21")
                    buf += ",Y022FN  = " & dr("FLG25")
                    buf += ",Y023FN  = " & dr("FLG29")
                    buf += ",Y024FN  = " & dr("FLG35")
                    buf += ",Y025FN  = " & dr("FLG33")
                    buf += ",Y02  = " & dr("FLG15")
                    buf += ",Y022 = " & dr("FLG16")
                    buf += ",Y023 = " & dr("FLG17")
                    buf += ",Y024 = " & dr("FLG42")
                    buf += ",Y025 = " & dr("FLG18")
                    buf += ",Y01  = " & dr("FLG19")
                    buf += ",Y03  = " & dr("FLG20")
                    ' For example, FLG01 = 1, FLG13 = 1 and FLG19 = 1 with every other flag 0
                    ' gives 4 + 2 + 1 = 7.
                    buf += ",様式合計 = " & y021F + y022F + Y023F + y024F + y025F + Y021FN + Y022FN + Y023FN + Y024FN + Y025FN + y02 + y022 + y023 + y024 + y025 + y01 + y03
                    ' 最終様式 is 'Y03' when FLG20 is 1, otherwise 'Y01' when FLG19 is 1, otherwise an
                    ' empty string. When both flags are set, Y03 wins.
                    buf += ",最終様式 = " & If(y03 = 1, "'Y03'", If(y01 = 1, "'Y01'", "''"))
                    ' The key comes from the 基盤有無表 row itself, so a row with no matching 基様式選択表
                    ' entry updates nothing.
                    buf += " WHERE NENDO = '" & dr("NENDO") & "'"
                    buf += "   AND TCD   =  " & dr("TCD")
                    buf += "   AND HCD   =  " & dr("HCD")

                    rCnt = FD.DBC.ExecuteSql5(buf)
                End While
            End If
            Return True
        Catch ex As Exception
            Throw New Exception("基様FD更 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Sets the six flags of the 調状県Ｆ row for NENDO, this TCD, HCD 0 and DIV K back to 0. 読込処理
    ''' calls it only when the run is not limited to one insurer.
    ''' </summary>
    Private Function 基SKFD2(FD As FPDCLASSck, NENDO As String, TCD As String) As Boolean
        Dim buf As String = ""
        Dim cnt As Integer = 0
        Dim rCnt As Integer = 0
        Dim Ret As Integer = 0
        Dim DT As New DateTime
        Dim hyouji As String
        Dim NowDate As String                              '処理時分秒
        Dim NowTime As String                              '処理時分秒
        基SKFD2 = False
        NowDate = DateTime.Now.ToString("yyyy/MM/dd")
        NowTime = DateTime.Now.ToString("HH:mm:ss")

        Try
            buf = ""
            buf += "UPDATE 調状県Ｆ SET "
            buf += " 保険者Ｆ = 0"
            buf += ",ﾁｪｯｸＦ   = 0"
            buf += ",集計Ｆ   = 0"
            buf += ",印刷Ｆ   = 0"
            buf += ",ﾌﾛｯﾋﾟｨＦ = 0"
            buf += ",完了Ｆ   = 0"
            buf += " WHERE NENDO = '" & NENDO & "'"
            ' Val drops the padding, e.g. "05" gives 5.
            buf += "   AND TCD   =  " & Val(TCD)
            buf += "   AND HCD   =  0"
            buf += "   AND DIV   =  'K'"
            Ret = FD.DBC.ExecuteSql5(buf)
            Return True
        Catch ex As Exception
            Throw New Exception("基SKFD2 " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Writes one 基選択表ログ row for each 基様式選択表 row of the year whose key is selected in CONTL. Each
    ''' log row copies every form column, 様式合計 and 最終様式, stamped with the current date and time. 新規
    ''' = 1 labels the rows 読込 and any other value 復元; 読込処理 passes 1.
    ''' </summary>
    Private Function 基FPDLOG(FD As FPDCLASSck, NENDO As String, 新規 As Integer) As Boolean
        Dim buf As String = ""                      'SQL文字列
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim JOB As String = "Y021A"
        Dim PGID As String = "FMENU1"
        Dim Tdate As String = ""
        Dim Ttime As String = ""
        Dim STSCODE As String
        Dim CODE As String
        Dim hyouji As String
        Dim str() As String
        Dim ChoufukuFlg As Boolean
        Dim sKahi As Boolean = True
        ' NENDO must parse as a date. This line is outside the Try, so a value that fails to parse
        ' throws straight to 読込処理's Catch without the method-name prefix.
        Dim wdate As DateTime = DateTime.Parse(NENDO)
        Dim DT As New DateTime
        Dim delcnt As Integer = 0
        Dim uCNT As Integer
        Dim procts As String = ""      '経過ファイル出力フラグ
        Tdate = DateTime.Now.ToString("yyyy/MM/dd")
        Ttime = DateTime.Now.ToString("HH:mm:ss")
        基FPDLOG = False
        Try
            buf = ""
            buf += "SELECT *"
            buf += " FROM  基様式選択表"
            ' The parsed DateTime is placed in the SQL text in its default string form.
            buf += " WHERE NENDO = '" & wdate & "'"
            dr = FD.DBC.ExecuteSql2(buf)
            If dr.HasRows Then
                While dr.Read = True
                    ' The CONTL key is rebuilt in the form CONTL uses: NENDO as yyyyMMdd and
                    ' padded codes, e.g. TCD 5 and HCD 12 give "TCD=05 AND HCD=012". Only rows
                    ' with SEL set are logged.
                    If FD.ワーク有("1", "CONTL", "SEL", "NENDO=" & DateTime.Parse(dr("NENDO")).ToString("yyyyMMdd") & " AND TCD=" & Integer.Parse(dr("TCD")).ToString("00") & " AND HCD=" & Integer.Parse(dr("hCD")).ToString("000")) Then
                        buf = ""
                        buf += "INSERT INTO 基選択表ログ("
                        buf += " 区分"
                        buf += ",処理日付"
                        buf += ",処理時刻"
                        buf += ",NENDO"
                        buf += ",TCD"
                        buf += ",HCD"
                        buf += ",Y02"
                        buf += ",Y022"
                        buf += ",Y023"
                        buf += ",Y024"
                        buf += ",Y01"
                        buf += ",Y03"
                        buf += ",Y021F"
                        buf += ",Y022F"
                        buf += ",Y023F"
                        buf += ",Y024F"
                        buf += ",Y021FN"
                        buf += ",Y022FN"
                        buf += ",Y023FN"
                        buf += ",Y024FN"
                        buf += ",Y025"
                        buf += ",Y025F"
                        buf += ",Y025FN"
                        buf += ",様式合計"
                        buf += ",最終様式"
                        buf += ") Values ("
                        ' The 区分 label tells a fresh read apart from a restore in the log.
                        If 新規 = 1 Then    '新規
                            buf += "'読込'"
                        Else            '復元
                            buf += "'復元'"
                        End If
                        buf += ",'" & Tdate & "'"
                        buf += ",'" & Ttime & "'"
                        buf += ",'" & dr("NENDO") & "'"
                        buf += "," & dr("TCD")
                        buf += "," & dr("HCD")
                        buf += "," & dr("Y02")
                        buf += "," & dr("Y022")
                        buf += "," & dr("Y023")
                        buf += "," & dr("Y024")
                        buf += "," & dr("Y01")
                        buf += "," & dr("Y03")
                        buf += "," & dr("Y021F")
                        buf += "," & dr("Y022F")
                        buf += "," & dr("Y023F")
                        buf += "," & dr("Y024F")
                        buf += "," & dr("Y021FN")
                        buf += "," & dr("Y022FN")
                        buf += "," & dr("Y023FN")
                        buf += "," & dr("Y024FN")
                        buf += "," & dr("Y025")
                        buf += "," & dr("Y025F")
                        buf += "," & dr("Y025FN")
                        buf += "," & dr("様式合計")
                        ' 最終様式 is written as a quoted string; after 基様FD更 it holds 'Y03', 'Y01' or
                        ' an empty value.
                        buf += ",'" & dr("最終様式") & "'"
                        buf += ")"
                        uCNT = FD.DBC.ExecuteSql5(buf)
                    End If
                End While
            End If
        Catch ex As Exception
            ' Prefixes the method name so a failure here is identified in the 9 line shown to the
            ' user.
            Throw New Exception("基FPDLOG " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function
End Class
