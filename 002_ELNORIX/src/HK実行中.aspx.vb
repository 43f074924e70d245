' Shows progress for a long database import and reports its outcome. Page_Load copies the session
' Param values into fields on every request. The first Timer1 tick builds a parameter array from
' query value P, the session DSN and a new work file path, and starts Check_Main on a background
' task; every tick then reads that work file and acts on the status line found there. Check_Main
' sends code I1 to 読込処理, which runs a fixed sequence of database steps inside one transaction and
' writes progress lines from M,2,10 upward, then a final completion or error line. The SQL helpers
' below it build statement text, run it row by row on the connection opened in 読込処理, and rethrow
' failures prefixed with their own name so the Catch in 読込処理 can report them.
Imports System
Imports System.Web.HttpContext
Imports System.Configuration
Imports System.Configuration.ConfigurationManager
Imports System.Text
Imports System.Web.UI
Imports System.Threading

Public Class HK実行中
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These g fields hold per-request copies of the session Param values. A new page instance
    ''' handles each timer postback, so Page_Load fills them again before every Timer1_Tick runs.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As String = ""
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

    Dim pm As ClsCommon.Param_Struct = Nothing
    Dim pdfpath() As String

    Dim cnt As Integer = 0
    ''' <summary>
    ''' FMENU1R on this instance receives the session record 未FMENU1R at the start of 読込処理. That
    ''' record supplies the folder, the file list, the file count and CONTLWK.
    ''' </summary>
    Private ky As New cls共有
    ''' <summary>
    ''' Without a session Param the request is redirected to the login page in timeout mode. The
    ''' default Redirect ends the response, so the field copies below do not run on that path.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If

        'ユーザーIDと処理月の年度/月、現在処理中の都道府県/保険者コード取得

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

    End Sub

    ''' <summary>
    ''' Polls for the background job's status. When the interval is still 1000, this tick switches
    ''' it to 10000 and starts the job. Later ticks see 10000 and skip the start block, so the job
    ''' is launched only once per page.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        If Timer1.Interval = 1000 Then
            Timer1.Interval = 10000

            Dim sPara As String

            ' The file name joins the user id with a timestamp that includes milliseconds. This
            ' keeps separate runs by the same user from sharing one status file.
            Dim WorkFileName As String = ConfigurationManager.AppSettings("WorkPath") + "\" + guserid + Date.Now.ToString("yyyyMMddhhmmssfff") + ".tmp"

            Session("ResultFile") = WorkFileName

            Dim DSN As String = "kokuho"
            ' A DSN stored in the session replaces the default name. The chosen name reaches 読込処理
            ' as pPara(5) and is used there to open the database.
            If Not Session("DSN") Is Nothing Then
                DSN = Session("DSN")
            End If

            sPara = Page.Request.QueryString.Get("P")
            If sPara = "" Then
                Err_Rtn("実行処理,未就学児均等割実行処理エラー", "パラメータエラー")
            End If

            ' The query value P holds five comma-separated fields; DSN is placed at index 5 and the
            ' work file at index 6. For example, P="I1,1,a,0,b" gives
            ' pPara(0)="I1", pPara(3)="0", pPara(5)=DSN and pPara(6)=the work file path. A comma
            ' inside any field shifts the later P fields.
            Dim pPara() As String = sPara.Split(",")
            ReDim Preserve pPara(6)
            pPara(5) = DSN
            pPara(6) = WorkFileName

            ' For the I1 job the label shows step 1 at once. Steps 2 and up arrive later as M
            ' lines in the work file.
            If pPara(0) = "I1" Then
                lbMess2.Text = "処理状況：1 / 10"
            End If

            ' The task is not awaited. This tick returns at once, and the job reports back only
            ' through the work file named in pPara(6).
            Task.Run(Sub() Task_Run(pPara))

        End If

        Dim pPath As String = Session("ResultFile")


        ' The returned text is empty until the job has written something. In that case the tick
        ' ends and the page waits for the next 10-second tick.
        Dim sret As String = cm2.TaskRead(pPath)
        If sret = "" Then
            Exit Sub
        End If

        ' Each status line is "code,message,third". Codes "0", "1" and "7" redirect to the third
        ' field, "9" goes to the menu with the message, and "M,step,total" updates the progress
        ' label; for example, "M,3,10" shows 処理状況：3 / 10. Any other code matches no case, and the
        ' tick simply ends.
        Dim pMsg() As String = sret.Split(",")
        If pMsg.Length < 3 Then
            Err_Rtn("実行処理,未就学児均等割実行処理エラー", pMsg(1))
        End If

        Select Case pMsg(0)
            Case "0", "1", "7"
                ' RET and MES are copied into the session record before the redirect. The page
                ' named in the third field, which 読込処理 always sets to 未FMENU1.aspx, can then read
                ' the outcome code and message.
                If Not Session("未FMENU1R") Is Nothing Then
                    Dim FMENU1R As cls共有.tag_FMENU1R = Session("未FMENU1R")
                    FMENU1R.RET = pMsg(0)
                    FMENU1R.MES = pMsg(1)
                    Session("未FMENU1R") = FMENU1R
                End If
                Response.Redirect(pMsg(2), True)
            Case "9"
                Err_Rtn("実行処理,未就学児均等割実行処理エラー", pMsg(1))
            Case "M"

                ' Val turns the step fields into numbers. For example, "M,6,10" shows 処理状況：6 / 10.
                lbMess2.Text = "処理状況：" & Val(pMsg(1)) & " / " & Val(pMsg(2))
        End Select
    End Sub

    ''' <summary>
    ''' Runs Check_Main on a further task and blocks this background thread until it finishes. The
    ''' request thread is not held, because the tick did not wait on the outer task.
    ''' </summary>
    Private Sub Task_Run(ByVal pPara() As String)

        Dim sRet As String = ""

        Task.Run(Sub() sRet = Check_Main(pPara)).Wait()

    End Sub
    ''' <summary>
    ''' Sends the user back to the menu page stored in gmenu, with pMsg as the msg query value. A
    ''' log line is written only when pErr is non-empty. It holds the client address, browser name
    ''' and version, and the user id, taken from guserid or, if that is empty, from
    ''' Session("USERID"). Commas in pMsg become double spaces in the log line.
    ''' </summary>
    Private Sub Err_Rtn(ByVal pMsg As String, Optional ByVal pErr As String = "")

        If pErr <> "" Then
            Dim userIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim bwsr As String = Request.Browser.Browser & Request.Browser.Version
            Dim sUserName As String = guserid
            If sUserName = "" Then
                If Not Session("USERID") Is Nothing Then
                    sUserName = Session("USERID")
                End If
            End If

            cm.LogWrite("USERIP=" & userIP & " BROWSER=" & bwsr & " USER=" & sUserName & "  " & pMsg.Replace(",", "  ") & ":" & pErr)
        End If
        Response.Redirect(gmenu & "?msg=" & pMsg)

    End Sub

    ''' <summary>
    ''' Returns the preset "9,パラメーターエラー" text on every path. For I1 the real progress and outcome
    ''' reach the page through the work file, not through this return value. Any other code does no
    ''' work.
    ''' </summary>
    Private Function Check_Main(ByVal pPara() As String) As String
        Check_Main = "9,パラメーターエラー"
        Select Case pPara(0)
            Case "I1" '読込処理
                読込処理(pPara)
            Case Else
                Exit Function
        End Select

    End Function

    ''' <summary>
    ''' Runs the import for code I1 inside one transaction and reports through the work file whose
    ''' path is in pPara(6). Progress lines run from M,2,10 upward. The Finally block writes the
    ''' final line "code,message,未FMENU1.aspx", or the Catch writes "9,error,未FMENU1.aspx". The
    ''' Timer1_Tick on the page reads these lines.
    ''' </summary>
    Private Function 読込処理(ByVal pPara() As String) As Boolean

        Dim FD As New FPDCLASSck
        Dim DbOpen As Boolean = False
        Dim Trans As Boolean = False
        Dim sql As String = ""
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim pPath As String = ConfigurationManager.AppSettings("UpPath")
        Dim NENDO As String = gﾈﾝﾄﾞ
        ' The codes are zero-padded for the later SQL and key text. For example, prefecture 1
        ' becomes "01" and insurer 5 becomes "005".
        Dim TCD As String = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00")
        Dim HCD As String = Val(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString("000")
        Dim CompPath As String = ConfigurationManager.AppSettings("CompPath")
        Dim CompName As String = ""

        Dim enc As Encoding = Encoding.GetEncoding(932)


#Region "処理の初期処理"

        ' The session record carries the folder, the file list and CONTL. Without it the task
        ' writes "9" to the result file, and the page reports the error on its next tick.
        If Session("未FMENU1R") Is Nothing Then
            cm2.TaskWrite("9,セッション異常", pPara(6))
            Return False
        End If

        ky.FMENU1R.Initialize()
        ky.FMENU1R = Session("未FMENU1R")

        Dim pPath2 As String = ky.FMENU1R.pPath
        Dim sFolder As String = ky.FMENU1R.pFold1
        Dim KILLBUF() As String = ky.FMENU1R.KILLBUF
        ' IN_CNT is the last index used in KILLBUF, not a count. For example, 2 means files
        ' KILLBUF(0) to KILLBUF(2), and -1 means there are no files. In that case no data step
        ' runs.
        Dim IN_CNT As Integer = ky.FMENU1R.IN_CNT

        FD.CONTLWK = ky.FMENU1R.CONTLWK
        FD.gBack = True

        Dim chk_mess As String = ""
        Dim chk_ret As String = "0"
        Dim chk_cnt As Integer = 0
        Dim Phase As Boolean = False

        ' pPara(1) chooses the mode: "1" narrows the helper steps to this user's insurer HCD, and
        ' any other value covers the whole prefecture. pPara(3)="1" turns on the kana conversion
        ' step. pPara(4) is passed only to the history log. pPara(6) is the work file path, even
        ' though the local is named pChkFlg.
        Dim sPara1 As String = pPara(1)
        Dim sPara3 As String = pPara(3)
        Dim sPara4 As String = pPara(4)
        Dim pDbSvr As String = pPara(5)
        Dim pChkFlg As String = pPara(6)

        読込処理 = False

#End Region

        Try
            FD.Open(pDbSvr)
            DbOpen = True

            ' Every write from here until the commit below shares this transaction. This includes
            ' the helper functions, because they all receive the same FD.
            FD.DBC.BeginTransaction()
            Trans = True

#Region "年度毎処理"

            FD.CONTL = Nothing
            '----------------------------
            'データ作成
            '----------------------------
            If IN_CNT > -1 Then

                'フォルダ指定された場合
                '新規見読み込み
                '//////////////
                '入力データ処理
                '//////////////
                FD.WORK_SET("0")

                'ワーク関連
                '----------
                FD.CNTWK更()

                'マスタ作成
                '----------
                FD.FD市IN(IO.Path.Combine(pPath2, sFolder, "CM00100"))
                FD.FD市IN(IO.Path.Combine(pPath2, sFolder, "CM02000"))
                FD.FD市IN(IO.Path.Combine(pPath2, sFolder, "CM07000"))

                '調状況Ｆ作成
                '----------
                FD.CNT作()

                'CONTL作成
                '----------
                FD.FDKEYSET()

                '半角カナ⇒全角
                If sPara3 = "1" Then
                    FD.FDCN変換()
                End If

                cm2.TaskWrite("M,2,10", pChkFlg)

                FD.NET選択()

                ' Collects the network rows for this prefecture and year with insurer codes 1 to
                ' 887, DIV M and 読込Ｆ=1.
                sql = ""
                sql = sql & "SELECT * FROM ﾈｯﾄﾜｰｸＦ"
                sql = sql & " WHERE TCD = " & TCD  '都道府県コード
                sql = sql & " AND HCD >= 1 AND HCD <= 887"
                sql = sql & " AND NENDO = '" & NENDO & "'"      '年度
                sql = sql & " AND DIV='M'"                    '区分
                sql = sql & " AND 読込Ｆ = 1"                    '読込フラグ

                dr = FD.DBC.ExecuteSql2(sql)

                If dr.HasRows Then
                    While dr.Read()
                        ' Each row calls ワーク更新 on the CONTL work. It passes the SEL column, a key
                        ' such as "TCD=01 AND HCD=012" for prefecture 1 and insurer 12, and the
                        ' value "1". Later steps select only the CONTL records whose SEL is "1".
                        FD.ワーク更新("CONTL", "SEL", "TCD=" & Val(dr("TCD")).ToString("00") & " AND HCD=" & Val(dr("HCD")).ToString("000"), 0, "1")
                    End While
                End If
                dr.Dispose()

                '調状況Ｆ更新
                FD.FD算定更("M")

                cm2.TaskWrite("M,3,10", pChkFlg)

                '様式再処理
                '----------
                FD.未FD001前(NENDO, TCD)
                FD.未FD02前(NENDO, TCD)
                FD.未FD07前(NENDO, TCD)

                cm2.TaskWrite("M,4,10", pChkFlg)

                '様式削除
                '----------
                FD.未FD001削()
                FD.未FD02削()
                FD.未FD07削()

                cm2.TaskWrite("M,5,10", pChkFlg)

                '様式追加
                '----------
                FD.未FD001入()
                FD.未FD02入()
                FD.未FD07入()

                cm2.TaskWrite("M,6,10", pChkFlg)

                '様式作成
                '----------
                If sPara1 = "1" Then
                    '通常入力
                    '様式２M入力
                    未SFPD2(FD, NENDO, TCD, HCD)
                    'FD097('完了 - 削除前の追加編集が可能な状態から【未保険者】の全てのデータを消す。
                    未SFPD4(FD)
                    未AN作成(FD, NENDO, TCD, HCD)
                    未AN更新(FD)
                    '様選択表作成
                    未様作(FD, NENDO, TCD, HCD)
                    '様選択表編集
                    未様FD更(FD, NENDO)
                Else
                    ''通常入力
                    ''様式2M入力
                    未SFPD2(FD, NENDO, TCD, "")
                    ''FD097('完了 - 削除前の追加編集が可能な状態から【未保険者】の全てのデータを消す。
                    未SFPD4(FD)
                    未AN作成(FD, NENDO, TCD, "")
                    未AN更新(FD)
                    ''様選択表作成
                    未様作(FD, NENDO, TCD, "")
                    ''様選択表編集
                    未様FD更(FD, NENDO)
                    '未就学児均等割県Ｆ更新:NENDO,TCD
                    未SKFD2(FD, NENDO, TCD)
                End If

                cm2.TaskWrite("M,7,10", pChkFlg)
                未FPDLOG(FD, NENDO, 1)

                cm2.TaskWrite("M,8,10", pChkFlg)

                ' The commit comes before any file is moved or deleted, so input files are removed
                ' only after their data is saved. If a file step fails after this point, the Catch
                ' still reports "9", but the committed data stays.
                If Trans Then
                    Trans = False
                    FD.DBC.CommitTransaction()
                End If
                cm2.TaskWrite("M,9,10", pChkFlg)

                ' In mode "2" each listed file is copied into CompPath, overwriting any existing
                ' copy, and then deleted from UpPath. In other modes it is deleted from the
                ' session folder pPath2.
                For i = 0 To IN_CNT
                    CompName = KILLBUF(i)
                    If sPara1 = "2" Then
                        System.IO.File.Copy(IO.Path.Combine(pPath, CompName), IO.Path.Combine(CompPath, CompName), True)
                        System.IO.File.Delete(IO.Path.Combine(pPath, CompName))
                    Else
                        System.IO.File.Delete(IO.Path.Combine(pPath2, CompName))
                    End If
                Next

                ' After the listed files are handled, the whole import subfolder is removed with
                ' all its contents.
                System.IO.Directory.Delete(IO.Path.Combine(pPath2, sFolder), True)

                If chk_cnt > 0 Then

                    chk_mess = "読込に失敗した報告データがあります。" & vbCrLf & _
                                        "「未就学児均等割」データ入力処理が完了しました。"
                    If sPara1 = "1" Then
                        cm.CyouLog_Put2(FD.DBC, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, sPara4, "未就学児", "データ入力処理（エラー有）")
                    Else
                        cm.CyouLog_Put2(FD.DBC, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, sPara4, "未就学児", "データ入力処理（エラー有）")
                    End If

                Else
                    If sPara1 = "1" Then
                        cm.CyouLog_Put2(FD.DBC, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, sPara4, "未就学児", "データ入力処理（正常終了）")
                    Else
                        cm.CyouLog_Put2(FD.DBC, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, sPara4, "未就学児", "データ入力処理（正常終了）")
                    End If

                    ' The final code is "7" instead of "0" when ワーク有 reports CHK entries in the
                    ' CONTL work. The page treats "0", "1" and "7" the same way, redirecting with
                    ' the code kept in the session record.
                    If FD.ワーク有("1", "CONTL", "CHK") Then
                        chk_ret = "7"
                    Else
                        chk_ret = "0"
                    End If

                    cm2.TaskWrite("M,10,10", pChkFlg)

                    chk_mess = "「未就学児均等割」データ入力処理が完了しました。"

                End If

            Else
                '指定されたフォルダにデータが存在しない場合

                If chk_cnt > 0 Then
                    chk_mess = "読込に失敗しました。"
                    chk_ret = "1"
                    ' Returning from inside the Try still runs the Finally block, so the
                    ' connection is closed and the status line is written on this path too.
                    Return False
                Else
                    chk_mess = "処理を中断しました。"
                    chk_ret = "1"
                End If

            End If

#End Region

        Catch ex As Exception
            ' An exception message that contains a comma would shift the fields on the page side.
            ' With code "9" the page only passes the second field on to the menu redirect.
            cm2.TaskWrite("9," + ex.Message + ",未FMENU1.aspx", pChkFlg)
            ' Setting Phase makes the Finally block skip the normal status. For a failure, the "9"
            ' line is then the only final status written.
            Phase = True
            Exit Function

        Finally
            ' The connection is closed on every path that opened it, including failures and early
            ' returns.
            If DbOpen Then FD.Close()

            If Phase = False Then

                ' "0" and any other code produce the same layout. For example, chk_ret "7" gives
                ' "7,「未就学児均等割」データ入力処理が完了しました。,未FMENU1.aspx".
                Dim sStatus As String = ""
                If chk_ret = "0" Then
                    sStatus = "0," + chk_mess + ",未FMENU1.aspx"
                Else
                    sStatus = chk_ret + "," + chk_mess + ",未FMENU1.aspx"
                End If

                cm2.TaskWrite(sStatus, pChkFlg)
            End If

        End Try

        Return 読込処理
    End Function


#Region "データ作成"

    '様式２M通常 作成
    '-----------------
    Private Function 未SFPD2(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String, ByVal HCD As String) As Boolean

        Dim sql As String = ""
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim UPDATE_Shokai As Integer = 0
        Dim UPDATE_Sansitei As Integer = 0

        未SFPD2 = False

        Dim STime As String = Date.Now.ToString("yyyy/MM/dd")
        Dim STime2 As String = Date.Now.ToString("HH:mm:ss")

        Try
            sql = ""
            sql = sql & "SELECT * FROM 保険者マスタ As H"
            ' Decimal.Parse removes the zero padding, so "01" is written into the SQL as 1.
            sql = sql & " WHERE TCD = " & Decimal.Parse(TCD) '都道府県コード
            If HCD <> "" Then
                sql = sql & " AND HCD = " & Decimal.Parse(HCD) '保険者コード
            End If
            sql = sql & " AND NOT EXISTS(SELECT HCD FROM 調状況Ｆ WHERE NENDO ='" & NENDO & "' AND TCD=H.TCD AND HCD=H.HCD AND DIV='M')"
            sql = sql & " And H.HCD Between 1 And 299"

            dr = FD.DBC.ExecuteSql2(sql)

            If dr.HasRows Then
                While (dr.Read)

                    '調状況Ｆへ新規レコード挿入（処理済更新）
                    sql = ""
                    sql = sql & "INSERT INTO 調状況Ｆ("
                    sql = sql & "nendo"
                    sql = sql & ",tcd"
                    sql = sql & ",hcd"
                    sql = sql & ",div"
                    sql = sql & ",選択Ｆ"
                    sql = sql & ",前処理Ｆ"
                    sql = sql & ",画面Ｆ"
                    sql = sql & ",更新Ｆ"
                    sql = sql & ",ﾁｪｯｸＦ"
                    sql = sql & ",ﾁｪｯｸ未Ｆ"
                    sql = sql & ",印刷Ｆ"
                    sql = sql & ",集計Ｆ"
                    sql = sql & ",ﾌﾛｯﾋﾟｨＦ"
                    sql = sql & ",完了Ｆ"
                    sql = sql & ",ﾁｪｯｸ日付"
                    sql = sql & ",ﾁｪｯｸ時間"
                    sql = sql & ",印刷日付"
                    sql = sql & ",印刷時間"
                    sql = sql & ",報告日付"
                    sql = sql & ",報告時間"
                    sql = sql & ") Values ("
                    sql = sql & "'" & NENDO & "'"
                    sql = sql & "," & dr("TCD")
                    sql = sql & "," & dr("HCD")
                    sql = sql & ",'M'"
                    sql = sql & ",0"
                    sql = sql & ",0"
                    sql = sql & ",0"
                    sql = sql & ",0"
                    sql = sql & ",0"
                    sql = sql & ",0"
                    sql = sql & ",0"
                    sql = sql & ",0"
                    sql = sql & ",0"
                    sql = sql & ",0"
                    sql = sql & ",null"
                    sql = sql & ",null"
                    sql = sql & ",null"
                    sql = sql & ",null"
                    sql = sql & ",null"
                    sql = sql & ",null)"

                    FD.DBC.ExecuteSql5(sql)

                End While

            Else
            End If

        Catch ex As Exception
            Throw New Exception("未SFPD2 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Marks every selected CONTL record as done in 調状況Ｆ. It sets the selection, screen, update,
    ''' check, print, total, floppy and completion flags to 1, sets the two pre-processing flags to
    ''' 0, stamps the check and print date and time with now, and clears the report date and time.
    ''' </summary>
    Private Function 未SFPD4(ByVal FD As FPDCLASSck) As Boolean

        Dim sql As String = ""
        Dim sTime1 As String = ""
        Dim sTime2 As String = ""
        Dim i As Integer = 0
        Dim iKey(4) As Integer
        Dim ipos As Integer = 0
        Dim pCommon() As String = Nothing
        Dim pSet(4) As String
        Dim pChk As Integer = 0


        未SFPD4 = False

        sTime1 = Date.Now.ToString("yyyy/MM/dd")
        sTime2 = Date.Now.ToString("HH:mm:ss")

        '必要項目の位置習得
        pSet(0) = "NENDO"
        pSet(1) = "TCD"
        pSet(2) = "HCD"
        pSet(3) = "SEL"

        Dim ipos1 As Integer = 0

        ' Looks up the CONTL entry in FDWFLD, whose second column holds that work's
        ' comma-separated field names. If no entry is named CONTL, row 0 is used.
        For i = 0 To FD.FDWFLD.GetLength(0) - 1
            If FD.FDWFLD(i, 0) = "CONTL" Then
                ipos1 = i
                Exit For
            End If
        Next

        pCommon = Split(CStr(FD.FDWFLD(ipos1, 1)), ",")

        ' Strips quotes and records the column positions of NENDO, TCD, HCD and SEL. For example,
        ' "\"NENDO\",\"TCD\",\"HCD\",\"SEL\"" gives positions 0, 1, 2 and 3. A missing name leaves
        ' its position at 0.
        For i = 0 To pCommon.Length - 1
            pCommon(i) = pCommon(i).Replace("""", "")
            For ii = 0 To 3
                If pCommon(i) = pSet(ii) Then
                    iKey(ii) = i
                End If
            Next
        Next

        Try
            ' The second dimension of CONTL indexes records. The loop stops at the first record
            ' whose first column is Nothing or empty, so records after a gap are never visited.
            For i = 0 To FD.CONTL.GetLength(1) - 1
                If FD.CONTL(0, i) Is Nothing OrElse FD.CONTL(0, i) = "" Then
                    Exit For
                End If

                If FD.CONTL(iKey(3), i) = "1" Then
                    sql = ""
                    sql = sql & "UPDATE 調状況Ｆ SET "
                    sql = sql & " 選択Ｆ   = 1"            '選択Ｆ
                    sql = sql & ",前処理Ｆ = 0"            '前処理Ｆ
                    sql = sql & ",画面Ｆ   = 1"            '画面Ｆ
                    sql = sql & ",更新Ｆ   = 1"            '更新Ｆ
                    sql = sql & ",ﾁｪｯｸＦ   = 1"            'ﾁｪｯｸＦ
                    sql = sql & ",ﾁｪｯｸ未Ｆ = 0"            'ﾁｪｯｸ未Ｆ
                    sql = sql & ",印刷Ｆ   = 1"            '印刷Ｆ
                    sql = sql & ",集計Ｆ   = 1"            '集計Ｆ
                    sql = sql & ",ﾌﾛｯﾋﾟｨＦ = 1"            'ﾌﾛｯﾋﾟｨＦ
                    sql = sql & ",完了Ｆ   = 1"            '完了Ｆ
                    sql = sql & ",ﾁｪｯｸ日付 = '" & sTime1 & "'"            'ﾁｪｯｸ日付
                    sql = sql & ",ﾁｪｯｸ時間 = '" & sTime2 & "'"            'ﾁｪｯｸ時間
                    sql = sql & ",印刷日付 = '" & sTime1 & "'"            '印刷日付
                    sql = sql & ",印刷時間 = '" & sTime2 & "'"            '印刷時間
                    sql = sql & ",報告日付 = null"            '報告日付
                    sql = sql & ",報告時間 = null"            '報告時間
                    Dim WK年度 As String = CONTL年度(FD.CONTL(iKey(0), i))
                    sql = sql & " WHERE NENDO = '" & WK年度 & "'"            '年度
                    ' Integer.Parse drops leading zeros from the CONTL key text, so "005" matches
                    ' the stored insurer code 5.
                    sql = sql & "   AND TCD = " & Integer.Parse(FD.CONTL(iKey(1), i))            '都道府県コード
                    sql = sql & "   AND HCD = " & Integer.Parse(FD.CONTL(iKey(2), i))            '保険者コード
                    sql = sql & "   AND DIV = 'M'"            '区分

                    FD.DBC.ExecuteSql5(sql)

                End If
            Next i

        Catch ex As Exception
            Throw New Exception("未SFPD4 " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reformats an eight-digit key value as four, two and two digits joined by slashes. For
    ''' example, "12345678" becomes "1234/56/78". Text shorter than eight characters, or with
    ''' non-digits in those places, throws, and the calling helper then rethrows the error under its
    ''' own name.
    ''' </summary>
    Private Function CONTL年度(ByVal pValue As String) As String
        Return Integer.Parse(pValue.Substring(0, 4)).ToString("0000") & "/" & _
               Integer.Parse(pValue.Substring(4, 2)).ToString("00") & "/" & _
               Integer.Parse(pValue.Substring(6, 2)).ToString("00")
    End Function

    '（未）別表selH作成
    '-----------------
    Private Function 未AN作成(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String, ByVal HCD As String) As Boolean
        Dim sql As String = ""
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim UPDATE_Shokai As Integer = 0
        Dim UPDATE_Sansitei As Integer = 0

        未AN作成 = False

        Dim STime As String = Date.Now.ToString("yyyy/MM/dd")
        Dim STime2 As String = Date.Now.ToString("HH:mm:ss")

        Try
            sql = ""
            sql = sql & "SELECT * FROM 保険者マスタ As H"
            sql = sql & " WHERE NOT EXISTS(SELECT HCD FROM 未就有無表 WHERE NENDO ='" & NENDO & "' AND TCD=H.TCD AND HCD=H.HCD)"
            sql = sql & " And H.HCD Between 1 And 299"

            If HCD <> "" Then
                sql = sql & " AND H.HCD = " & HCD
            End If

            dr = FD.DBC.ExecuteSql2(sql)

            '作成すべき伝票があるはず
            If dr.HasRows Then
                While (dr.Read)

                    sql = ""
                    sql = sql & "INSERT INTO 未就有無表("
                    sql = sql & "nendo"
                    sql = sql & ",tcd"
                    sql = sql & ",hcd"
                    For i As Integer = 1 To 50
                        sql = sql & ",FLG" & i.ToString("00")
                    Next
                    sql = sql & ",TOTAL"
                    sql = sql & ") Values ("
                    sql = sql & "'" & NENDO & "'"
                    sql = sql & "," & dr("TCD")
                    sql = sql & "," & dr("HCD")
                    For i As Integer = 1 To 50
                        sql = sql & ",0"
                    Next
                    sql = sql & ",0)"

                    FD.DBC.ExecuteSql5(sql)

                End While

            Else
            End If

            未AN作成 = True

        Catch ex As Exception
            Throw New Exception("未AN作成 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try

    End Function

    '入力データより未AN更新
    '-------------------
    'AN001等のレコードを読込、一致するコード（繰入のキー【保険者】、現年分様式２の　　　　　　　）の存在により　FLG01～FLG50を編集する
    Private Function 未AN更新(ByVal FD As FPDCLASSck) As Boolean
        Dim sql As String = ""
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim iKey(4) As Integer
        Dim ipos As Integer = 0
        Dim i As Integer = 0
        Dim pCommon() As String = Nothing
        Dim pSet(4) As String
        Dim wNENDO As String = ""

        未AN更新 = False

        Dim STime As String = Date.Now.ToString("yyyy/MM/dd")
        Dim STime2 As String = Date.Now.ToString("HH:mm:ss")

        '必要項目の位置習得
        pSet(0) = "NENDO"
        pSet(1) = "TCD"
        pSet(2) = "HCD"
        pSet(3) = "SEL"

        Dim ipos1 As Integer = 0

        ' The same CONTL column lookup as in 未SFPD4. The same fallbacks apply when the CONTL entry
        ' or a field name is missing.
        For i = 0 To FD.FDWFLD.GetLength(0) - 1
            If FD.FDWFLD(i, 0) = "CONTL" Then
                ipos1 = i
                Exit For
            End If
        Next

        pCommon = Split(CStr(FD.FDWFLD(ipos1, 1)), ",")

        For i = 0 To pCommon.Length - 1
            pCommon(i) = pCommon(i).Replace("""", "")
            For ii = 0 To 3
                If pCommon(i) = pSet(ii) Then
                    iKey(ii) = i
                End If
            Next
        Next

        Try

            For i = 0 To FD.CONTL.GetLength(1) - 1
                If FD.CONTL(0, i) Is Nothing OrElse FD.CONTL(0, i) = "" Then
                    Exit For
                End If

                If FD.CONTL(iKey(3), i) = "1" Then

                    sql = ""
                    sql = sql & "SELECT "
                    sql = sql & " CASE (EXISTS(SELECT 保険者番号 FROM 繰入金額   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG01"
                    sql = sql & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式2M     WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG02"
                    sql = sql & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式7M     WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG03"
                    sql = sql & " FROM 未就有無表"
                    wNENDO = CONTL年度(FD.CONTL(iKey(0), i))
                    sql = sql & " WHERE NENDO = '" & wNENDO & "'"  '        '年度
                    sql = sql & "   AND TCD   =  " & Integer.Parse(FD.CONTL(iKey(1), i))  '        '都道府県コード
                    sql = sql & "   AND HCD   =  " & Integer.Parse(FD.CONTL(iKey(2), i))  '        '保険者コード

                    ' The reader from the previous record is disposed before the next query opens
                    ' a new one. The Finally block disposes only the last one.
                    If dr IsNot Nothing Then dr.Dispose()
                    dr = FD.DBC.ExecuteSql2(sql)

                    If dr.HasRows Then
                        While dr.Read()

                            sql = ""
                            sql = sql & "UPDATE 未就有無表 SET "
                            sql = sql & " FLG01 = " & dr("FLG01")
                            sql = sql & ",FLG02 = " & dr("FLG02")
                            sql = sql & ",FLG03 = " & dr("FLG03")
                            sql = sql & ",FLG04 = " & 0
                            sql = sql & ",FLG05 = " & 0
                            sql = sql & ",FLG06 = " & 0
                            sql = sql & ",FLG07 = " & 0
                            sql = sql & ",FLG08 = " & 0
                            sql = sql & ",FLG09 = " & 0
                            sql = sql & ",FLG10 = " & 0
                            sql = sql & ",FLG11 = " & 0
                            sql = sql & ",FLG12 = " & 0
                            sql = sql & ",FLG13 = " & 0
                            sql = sql & ",FLG14 = " & 0
                            sql = sql & ",FLG15 = " & 0
                            sql = sql & ",FLG16 = " & 0
                            sql = sql & ",FLG17 = " & 0
                            sql = sql & ",FLG18 = " & 0
                            sql = sql & ",FLG19 = " & 0
                            sql = sql & ",FLG20 = " & 0
                            sql = sql & ",FLG21 = " & 0
                            sql = sql & ",FLG22 = " & 0
                            sql = sql & ",FLG23 = " & 0
                            sql = sql & ",FLG24 = " & 0
                            sql = sql & ",FLG25 = " & 0
                            sql = sql & ",FLG26 = " & 0
                            sql = sql & ",FLG27 = " & 0
                            sql = sql & ",FLG28 = " & 0
                            sql = sql & ",FLG29 = " & 0
                            sql = sql & ",FLG30 = " & 0
                            sql = sql & ",FLG31 = " & 0
                            sql = sql & ",FLG32 = " & 0
                            sql = sql & ",FLG33 = " & 0
                            sql = sql & ",FLG34 = " & 0
                            sql = sql & ",FLG35 = " & 0
                            sql = sql & ",FLG36 = " & 0
                            sql = sql & ",FLG37 = " & 0
                            sql = sql & ",FLG38 = " & 0
                            sql = sql & ",FLG39 = " & 0
                            sql = sql & ",FLG40 = " & 0
                            sql = sql & ",FLG41 = " & 0
                            sql = sql & ",FLG42 = " & 0
                            sql = sql & ",FLG43 = " & 0
                            sql = sql & ",FLG44 = " & 0
                            sql = sql & ",FLG45 = " & 0
                            sql = sql & ",FLG46 = " & 0
                            sql = sql & ",FLG47 = " & 0
                            sql = sql & ",FLG48 = " & 0
                            sql = sql & ",FLG49 = " & 0
                            sql = sql & ",FLG50 = " & 0
                            ' For example, if an insurer appears in 繰入金額 and 様式7M but not in 様式2M,
                            ' the flags are 1, 0 and 1, and TOTAL is 2.
                            sql = sql & ",TOTAL  = " & dr("FLG01") + dr("FLG02") + dr("FLG03")
                            wNENDO = CONTL年度(FD.CONTL(iKey(0), i))
                            sql = sql & " WHERE NENDO = '" & wNENDO & "'"  '        '年度
                            sql = sql & "   AND TCD   =  " & Integer.Parse(FD.CONTL(iKey(1), i))  '        '都道府県コード
                            sql = sql & "   AND HCD   =  " & Integer.Parse(FD.CONTL(iKey(2), i))  '        '保険者コード

                            FD.DBC.ExecuteSql5(sql)
                        End While
                    End If

                End If

            Next i

        Catch ex As Exception
            Throw New Exception("未AN更新 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try

    End Function

    '様選択作成
    '-----------------
    Private Function 未様作(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String, ByVal HCD As String) As Boolean

        Dim sql As String = ""
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim UPDATE_Shokai As Integer = 0
        Dim UPDATE_Sansitei As Integer = 0

        未様作 = False

        Dim STime As String = Date.Now.ToString("yyyy/MM/dd")
        Dim STime2 As String = Date.Now.ToString("HH:mm:ss")

        Try
            sql = ""
            sql = sql & "SELECT * FROM 保険者マスタ As H"
            If HCD <> "" Then
                sql = sql & " WHERE NOT EXISTS(SELECT HCD FROM 未様式選択表 WHERE NENDO ='" & NENDO & "' AND TCD=H.TCD AND HCD=H.HCD)"
                sql = sql & " AND H.HCD = " & HCD
            Else
                sql = sql & " WHERE NOT EXISTS(SELECT HCD FROM 未様式選択表 WHERE NENDO ='" & NENDO & "' AND TCD=H.TCD AND HCD=H.HCD)"
            End If
            sql = sql & " And H.HCD Between 1 And 299"

            dr = FD.DBC.ExecuteSql2(sql)

            If dr.HasRows Then
                While (dr.Read)


                    sql = ""
                    sql = sql & "INSERT INTO 未様式選択表("
                    sql = sql & "NENDO"
                    sql = sql & ",TCD"
                    sql = sql & ",HCD"
                    sql = sql & ",Y繰入金額"
                    sql = sql & ",Y02"
                    sql = sql & ",Y07"
                    sql = sql & ",様式合計"
                    sql = sql & ",最終様式"
                    sql = sql & ") Values ("
                    sql = sql & "'" & NENDO & "'"
                    sql = sql & "," & dr("TCD")
                    sql = sql & "," & dr("HCD")
                    sql = sql & ",0"
                    sql = sql & ",0"
                    sql = sql & ",0"
                    sql = sql & ",0"
                    sql = sql & ",NULL"
                    sql = sql & ")"

                    FD.DBC.ExecuteSql5(sql)

                End While

            Else
            End If

            未様作 = True

        Catch ex As Exception
            Throw New Exception("未様作 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try

    End Function

    '様選択FD更新
    '-----------------
    Private Function 未様FD更(ByVal FD As FPDCLASSck, ByVal NENDO As String) As Boolean

        Dim sql As String = ""
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim UPDATE_Shokai As Integer = 0
        Dim UPDATE_Sansitei As Integer = 0

        未様FD更 = False

        Dim STime As String = Date.Now.ToString("yyyy/MM/dd")
        Dim STime2 As String = Date.Now.ToString("HH:mm:ss")

        Try
            sql = ""
            sql = sql & "SELECT * FROM 未就有無表"
            sql = sql & " WHERE NENDO = '" & NENDO & "'"
            dr = FD.DBC.ExecuteSql2(sql)

            If dr.HasRows Then
                While (dr.Read)

                    sql = ""
                    sql = sql & "UPDATE 未様式選択表 SET "
                    sql = sql & " Y繰入金額 = " & dr("FLG01")
                    sql = sql & ",Y02       = " & dr("FLG02")
                    sql = sql & ",Y07       = " & dr("FLG03")
                    sql = sql & ",様式合計 = " & dr("FLG01") + dr("FLG02") + dr("FLG03")
                    ' The highest flag set decides the value: FLG03 gives "Y07", otherwise FLG02
                    ' gives "Y02", otherwise FLG01 gives "Y繰", and no flag gives an empty string.
                    ' For example, flags 1, 1, 0 give 様式合計 2 and 最終様式 "Y02".
                    sql = sql & ",最終様式 = '" & If(dr("FLG03") = 1, "Y07", If(dr("FLG02") = 1, "Y02", If(dr("FLG01") = 1, "Y繰", ""))) & "'"
                    sql = sql & " WHERE NENDO = '" & dr("NENDO") & "'"
                    sql = sql & "   AND TCD   =  " & dr("TCD")
                    sql = sql & "   AND HCD   =  " & dr("HCD")

                    FD.DBC.ExecuteSql5(sql)

                End While

            Else
            End If

            未様FD更 = True

        Catch ex As Exception
            Throw New Exception("未様FD更 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try


    End Function

    '未調状県Ｆ更新
    '--------------
    Private Function 未SKFD2(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String) As Boolean

        Dim sql As String = ""
        Dim UPDATE_Shokai As Integer = 0
        Dim UPDATE_Sansitei As Integer = 0

        未SKFD2 = False

        Dim STime As String = Date.Now.ToString("yyyy/MM/dd")
        Dim STime2 As String = Date.Now.ToString("HH:mm:ss")

        Try
            sql = ""
            sql = sql & "UPDATE 調状県Ｆ SET "
            sql = sql & " 保険者Ｆ = 0"            '保険者Ｆ
            sql = sql & ",ﾁｪｯｸＦ   = 0"            'ﾁｪｯｸＦ
            sql = sql & ",集計Ｆ   = 0"            '集計Ｆ
            sql = sql & ",印刷Ｆ   = 0"            '印刷Ｆ
            sql = sql & ",ﾌﾛｯﾋﾟｨＦ = 0"            'ﾌﾛｯﾋﾟｨＦ
            sql = sql & ",完了Ｆ   = 0"            '完了Ｆ
            sql = sql & " WHERE NENDO = '" & NENDO & "'"            '年度
            sql = sql & "   AND TCD   =  " & Val(TCD)            '都道府県コード
            sql = sql & "   AND HCD   =  0"            '保険者コード
            sql = sql & "   AND DIV   =  'M'"            '区分

            FD.DBC.ExecuteSql5(sql)

            未SKFD2 = True

        Catch ex As Exception
            Throw New Exception("未SKFD2 " & ex.Message, ex)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Copies the 未様式選択表 rows for the year into 未選択表ログ. 区分 is '読込' when 新規 is 1, as in the call
    ''' from 読込処理, and '復元' otherwise. The date and time are taken once at the start, so every row
    ''' logged in one call shares the same stamp.
    ''' </summary>
    Private Function 未FPDLOG(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal 新規 As Integer) As Boolean
        Dim sql As String = ""
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim drROW As DataRow
        Dim 改 As Boolean = False
        Dim 改単価 As Integer = 0
        Dim FILE名 As String = ""
        Dim 過誤回 As String = ""
        Dim 年度 As Date = Date.Parse(NENDO)
        Dim 処理日付 As String = Date.Now.ToString("yyyy/MM/dd")
        Dim 処理時刻 As String = Date.Now.ToString("HH:mm:ss")
        Dim dtFPD As DataTable

        未FPDLOG = False

        Try
            sql = ""
            sql = sql & "SELECT *"
            sql = sql & " FROM  未様式選択表"
            sql = sql & " WHERE NENDO = '" & 年度 & "'"
            dr = FD.DBC.ExecuteSql2(sql)

            If dr.HasRows Then
                While (dr.Read)


                    ' A row is logged only when ワーク有 finds a matching SEL entry in the CONTL work.
                    ' The key is built as NENDO in yyyyMMdd form, TCD as two digits and HCD as
                    ' three. For example, prefecture 1 and insurer 5 give "TCD=01 AND HCD=005".
                    If FD.ワーク有("1", "CONTL", "SEL", "NENDO=" & Date.Parse(dr("NENDO")).ToString("yyyyMMdd") & _
                        " AND TCD=" & Integer.Parse(dr("TCD")).ToString("00") & _
                        " AND HCD=" & Integer.Parse(dr("hCD")).ToString("000")) Then

                        sql = ""
                        sql = sql & "INSERT INTO 未選択表ログ("
                        sql = sql & " 区分"
                        sql = sql & ",処理日付"
                        sql = sql & ",処理時刻"
                        sql = sql & ",NENDO"
                        sql = sql & ",TCD"
                        sql = sql & ",HCD"
                        sql = sql & ",Y繰入金額"
                        sql = sql & ",Y02"
                        sql = sql & ",Y07"
                        sql = sql & ",様式合計"
                        sql = sql & ",最終様式"
                        sql = sql & ") Values ("
                        sql = sql & If(新規 = 1, "'読込'", "'復元'")
                        sql = sql & ",'" & 処理日付 & "'"
                        sql = sql & ",'" & 処理時刻 & "'"
                        sql = sql & ",'" & dr("NENDO") & "'"
                        sql = sql & "," & dr("TCD")
                        sql = sql & "," & dr("HCD")
                        sql = sql & "," & dr("Y繰入金額")
                        sql = sql & "," & dr("Y02")
                        sql = sql & "," & dr("Y07")
                        sql = sql & "," & dr("様式合計")
                        sql = sql & ",'" & dr("最終様式") & "'"
                        sql = sql & ")"

                        FD.DBC.ExecuteSql5(sql)

                    End If

                End While

            Else
            End If

        Catch ex As Exception
            Throw New Exception("未FPDLOG " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try

    End Function

#End Region



End Class
