' Runs the import of uploaded 産前産後 report files in the background while the browser polls this
' page for progress. On the first timer tick the page builds a result-file path, takes the
' comma-separated parameter string P from the query string, appends the DSN and that path, and
' starts Task_Run on a thread-pool task. On every tick it reads the latest message from the result
' file through cm2.TaskRead. Depending on that message, it updates the progress label, redirects
' to the page named in the message, or returns to the menu through Err_Rtn. The background path
' Task_Run → Check_Main → 読込処理 opens an ODBC connection through FPDCLASSck and loads three files
' into work arrays. It then runs the database steps in a fixed order inside one transaction,
' commits, removes the source files, and writes a final status line. The two sides share state
' only through Session ("Param", "産FMENU1R", "ResultFile") and the result file.
Imports System.IO
Imports System.Data.Odbc
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Threading.Tasks

Public Class HK実行中
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Filled from the session's Param_Struct in Page_Load on every request; 読込処理 reads gﾈﾝﾄﾞ,
    ''' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and Err_Rtn uses guserid and gmenu.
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

    Dim cm As New ClsCommon            '共通処理クラス
    Dim cm2 As New ClsCommon2           'Task用
    ''' <summary>
    ''' Replaced by the session copy in Page_Load, so this new instance only matters if the session
    ''' entry is missing.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct
    Dim pdfpath() As String
    Dim cnt As Integer = 0

    ''' <summary>
    ''' 読込処理 loads the previous screen's FMENU1R values into this object before reading the file
    ''' list and paths from it.
    ''' </summary>
    Dim ky As New cls共有           '各メニュー間で共通に使用する変数を定義している
    ''' <summary>
    ''' ロード時処理
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing Param means the session expired. Response.Redirect with one argument ends the
        ' response, so the field copies below run only when Param exists.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' Each postback, including every timer tick, builds a new page instance, so these copies
        ' must be repeated on every load before the tick handler uses them.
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
    ''' The tick whose interval is still 1000 is treated as the first one. Switching to 10000 means
    ''' later ticks skip the start block and only poll every ten seconds, so the background task is
    ''' started once per page visit.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Timer1.Interval = 1000 Then
            Timer1.Interval = 10000
            '結果ファイルの名称設定
            Dim ﾌｧｲﾙ As String = System.Configuration.ConfigurationManager.AppSettings("WorkPath") + "\" + guserid + System.DateTime.Now.ToString("yyyyMMddhhmmssfff") + ".tmp"
            Session("ResultFile") = ﾌｧｲﾙ
            'DSN設定
            Dim ODBC_DSN As String = "kokuho"
            If Session("DSN") IsNot Nothing Then
                ODBC_DSN = Session("DSN")
            End If

            Dim PARAM As String = Me.Page.Request.QueryString.Get("P")
            ' An empty P sends the user back to the menu through Err_Rtn, whose redirect ends this
            ' request before the split below.
            If PARAM = "" Then
                Err_Rtn("実行処理,産前産後実行処理エラー", "パラメータエラー")
            End If
            ' workPara positions come from P: 0 operation, 1 mode, 3 record-replace flag, 4 log
            ' key; the DSN and the result file are placed at 5 and 6.
            Dim workPara As String() = PARAM.Split(",")
            ' ReDim Preserve grows or shrinks the array to seven elements, so indexes 5 and 6
            ' exist even when P carries fewer fields. For example, "I1,1,x,0,K" has five elements
            ' and becomes seven; any fields past index 6 are dropped.
            ReDim Preserve workPara(6)
            workPara(5) = ODBC_DSN
            workPara(6) = ﾌｧｲﾙ
            If workPara(0) = "I1" Then
                ' Shows step 1 of 10 right away; the background task reports steps 2 to 10 through
                ' the result file.
                lbMess2.Text = "処理状況：1 / 10"
            End If
            ' The task is not awaited: this tick returns at once and the response is sent while
            ' the import keeps running on another thread.
            Task.Run(Sub() Call Task_Run(workPara))
        End If
        ' Every tick, the first included, reads the result file; an empty message means nothing
        ' has been written yet, so the page waits for the next tick.
        Dim resuleFile As String = Session("ResultFile")
        '一つ前の処理のMessageの取得
        Dim workMessage As String = cm2.TaskRead(resuleFile)
        If workMessage = "" Then
            Exit Sub
        End If
        ' Messages have the form "code,text,third field". "0,text,page" (and "1" or "7") redirects
        ' to that page, "M,step,total" updates the progress label, and "9,text,page" returns to the
        ' menu with an error. The text must hold no comma, or the page moves out of tmp(2). Only
        ' codes 0, 1, 7, M and 9 are acted on.
        Dim tmp = workMessage.Split(",")
        ' A message with fewer than three fields is treated as an error, as with "9,セッション異常" from
        ' 読込処理.
        If tmp.Length < 3 Then
            Err_Rtn("実行処理,産前産後実行処理エラー", tmp(1))
        End If

        Select Case tmp(0)
            Case "0", "1", "7"
                ' The outcome code and text are stored in the previous screen's session structure
                ' only when it still exists. The redirect to tmp(2) then uses endResponse True, so
                ' nothing after it runs.
                Dim FMENU1R As cls共有.tag_FMENU1R = New cls共有.tag_FMENU1R
                '実行結果をセッションに書き込む
                If Session("産FMENU1R") IsNot Nothing Then
                    Dim WK As cls共有.tag_FMENU1R = CType(Session("産FMENU1R"), cls共有.tag_FMENU1R)
                    FMENU1R = WK
                    FMENU1R.RET = tmp(0)
                    FMENU1R.MES = tmp(1)
                    Session("産FMENU1R") = FMENU1R
                End If

                Response.Redirect(tmp(2), True)
            Case "M"
                ' Val turns the two fields into numbers, so "M,3,10" is shown as 処理状況：3 / 10.
                lbMess2.Text = "処理状況：" & Val(tmp(1)) & " / " & Val(tmp(2))
            Case "9"
                Err_Rtn("実行処理,産前産後実行処理エラー", tmp(1))
        End Select
    End Sub
    ''' <summary>
    ''' Task処理
    ''' </summary>
    Private Sub Task_Run(pPara() As String)
        Dim Result As String = ""

        Task.Run(Sub() Result = Check_Main(pPara)).Wait()
    End Sub

    ''' <summary>
    ''' Writes a log line only when pErr is non-empty, then always redirects to the menu page stored
    ''' in gmenu with pMsg in the query string. Commas in pMsg become two spaces in the log. For
    ''' example, "実行処理,産前産後実行処理エラー" with "パラメータエラー" is logged as "実行処理  産前産後実行処理エラー:パラメータエラー".
    ''' </summary>
    Private Sub Err_Rtn(pMsg As String, Optional pErr As String = "")

        If pErr <> "" Then
            Dim wIPADDRESS As String
            wIPADDRESS = System.Web.HttpContext.Current.Request.UserHostAddress         'IPアドレス
            Dim wBrowserInfo As String = Request.Browser.Browser + Request.Browser.Version      'ブラウザ情報
            Dim wUsesr As String = guserid
            ' guserid is empty when Page_Load never copied it, so the user id then comes from
            ' Session("USERID") if present.
            If wUsesr = "" Then
                If Session("USERID") IsNot Nothing Then wUsesr = Session("USERID")
            End If
            cm.LogWrite("USERIP=" & wIPADDRESS & " BROWSER=" & wBrowserInfo & " USER=" & wUsesr & "  " & pMsg.Replace(",", "  ") & ":" & pErr)
        End If

        Response.Redirect(gmenu & "?msg=" & pMsg)
    End Sub

    ''' <summary>
    ''' Dispatches on the operation code in pPara(0); only "I1" starts 読込処理. The page learns the
    ''' outcome through the result file that 読込処理 writes, not through this return value.
    ''' </summary>
    Private Function Check_Main(ByVal pPara() As String) As String
        Dim Result = "9,パラメーターエラー"
        Select Case pPara(0)
            Case "I1"       '読込処理
                読込処理(pPara)
        End Select

        Return Result
    End Function

    ''' <summary>
    ''' 読込処理
    ''' </summary>
    Private Function 読込処理(pPara() As String) As Boolean
        読込処理 = True
        Dim FD As New FPDCLASSck
        Dim トラン中 As Boolean = False
        Dim トラン開始 As Boolean = False
        Dim SQL As String = ""       'SQL文編集領域
        Dim R_Reader As OdbcDataReader = Nothing            'OdbcDataReader
        'Param項目
        Dim UpPath As String = System.Configuration.ConfigurationManager.AppSettings("UpPath")
        Dim NENDO As String = gﾈﾝﾄﾞ
        ' Val and ToString pad the codes to two and three digits, so prefecture 13 becomes "13"
        ' and insurer 5 becomes "005".
        Dim TCD As String = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00")
        Dim HCD As String = Val(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString("000")
        Dim 出力先 As String = System.Configuration.ConfigurationManager.AppSettings("CompPath")
        Dim Filename As String = ""
        Dim sr As StreamReader
        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim 取得ﾃﾞｰﾀ As String()
        Dim 件数 As Integer

        ' Without the previous screen's data there is no file list. The two-field message written
        ' here is handled as an error by the polling page because it has fewer than three fields.
        If Session("産FMENU1R") Is Nothing Then
            cm2.TaskWrite("9,セッション異常", pPara(6))
            Return False
        End If
        '前画面の値取得
        ky.FMENU1R.Initialize()
        ky.FMENU1R = Session("産FMENU1R")
        Dim PATH As String = ky.FMENU1R.pPath
        Dim DIR As String = ky.FMENU1R.pFold1
        Dim Lists() As String = ky.FMENU1R.KILLBUF
        ' IN_CNT is used as the last index of KILLBUF: the copy loop runs 0 To CNT inclusive, and
        ' -1 means no files, which takes the else branch without touching the database.
        Dim CNT As Integer = ky.FMENU1R.IN_CNT

        FD.CONTLWK = ky.FMENU1R.CONTLWK

        FD.gBack = True
        Dim 戻り値 As String = ""
        Dim RESULT As String = "0"
        Dim I As Integer = 0
        Dim procEnd As Boolean = False
        Dim tmpWk As String
        Dim MIN As Integer      'Timer表示調整値

        Dim Mode As String = pPara(1)
        Dim RecReplace As String = pPara(3)
        Dim KEY As String = pPara(4)
        Dim ODBC_DSN As String = pPara(5)
        Dim ResultFilePath As String = pPara(6)
        Dim JOBKBN As String = "5"
        Dim 区分 As String = "3"
        読込処理 = False
        ' The connection and transaction are opened inside Try, so a failure there is reported.
        ' Finally closes the connection on every path.
        Try
            ' トラン中 is set only after Open returns, so Finally closes the connection only when it
            ' was actually opened.
            FD.Open(ODBC_DSN)
            トラン中 = True
            '-------------------
            FD.DBC.BeginTransaction()
            トラン開始 = True

            ' CONTL is cleared before the work area is rebuilt. Later steps read it as a
            ' two-dimensional array indexed (column, row), whose column order is described by the
            ' "CONTL" entry of FDWFLD.
            FD.CONTL = Nothing
            If CNT > -1 Then              '対象データ存在

                ''件数確認
                'データの内容チェック（件数確認）
                'メモリ上のデータのエラーチェック
                'データの読込　メモリ上にデータを展開
                'チェックデータの表示
                'エラーデータがある場合はエラーの出力（データの格納待避Ｆへ出力）
                'データの更新（メモリ上のデータを更新）

                FD.WORK_SET("0")
                FD.CNTWK更()        'WORK件数初期化

                'FD読込  
                FD.FD市IN(IO.Path.Combine(PATH, DIR, "CS00100"))           '事業主体
                FD.FD市IN(IO.Path.Combine(PATH, DIR, "CS02000"))           '他計画
                FD.FD市IN(IO.Path.Combine(PATH, DIR, "CS07000"))           '業務報告書
                'ワーク件数
                FD.CNT作()

                FD.FDKEYSET()       '入力データキー項目設定

                ' The conversion runs only when pPara(3) is "1".
                If RecReplace = "1" Then
                    FD.FDCN変換()       '項目数が基準と異なったら変換
                End If

                ' Each "M,n,10" line lets the page show n / 10 on its next tick; the numbering
                ' continues the 1 / 10 shown when the task was started.
                cm2.TaskWrite("M,2,10", ResultFilePath)
                FD.NET選択()
                SQL = ""
                ' Selects network rows for this prefecture and year with DIV 'S', HCD 1 to 887 and
                ' 読込Ｆ = 1. For each row, the SEL column of the matching CONTL work row is set to
                ' "1"; for example, TCD 13 and HCD 5 give the key "TCD=13 AND HCD=005".
                SQL = SQL & "SELECT * FROM ﾈｯﾄﾜｰｸＦ"
                SQL = SQL & " WHERE TCD = " & TCD
                SQL = SQL & " AND HCD >= 1 AND HCD <= 887"
                SQL = SQL & " AND NENDO = '" + NENDO + "'"
                SQL = SQL & " AND DIV='S'"
                SQL = SQL & " AND 読込Ｆ = 1"

                R_Reader = FD.DBC.ExecuteSql2(SQL)
                If R_Reader.HasRows Then
                    Do Until R_Reader.Read = False
                        FD.ワーク更新("CONTL", "SEL", "TCD=" & Val(R_Reader("TCD")).ToString("00") & " AND HCD=" & Val(R_Reader("HCD")).ToString("000"), 0, "1")
                    Loop
                End If
                ' The reader is released before the following FD calls issue further commands on
                ' the same connection.
                R_Reader.Dispose()

                FD.FD算定更("S")        'ワーク更新

                ' Each of the three file kinds goes through the same three calls, and all three
                ' kinds finish one call before the next call begins.
                cm2.TaskWrite("M,3,10", ResultFilePath)
                FD.産FD001前(NENDO, TCD)
                FD.産FD02前(NENDO, TCD)
                FD.産FD07前(NENDO, TCD)

                cm2.TaskWrite("M,4,10", ResultFilePath)
                FD.産FD001削()
                FD.産FD02削()
                FD.産FD07削()

                cm2.TaskWrite("M,5,10", ResultFilePath)
                FD.産FD001入()
                FD.産FD02入()
                FD.産FD07入()

                cm2.TaskWrite("M,6,10", ResultFilePath)
                ' Mode "1" limits the row-creating steps to the single insurer HCD. Any other mode
                ' passes an empty HCD, which drops that filter, and also resets the
                ' prefecture-level row through 産SKFD2. In both branches the order matters: 産AN作成
                ' must create 産前有無表 rows before 産AN更新 fills them, and 産様作 must create 産様式選択表 rows
                ' before 産様FD更 copies the flags into them.
                If Mode = "1" Then
                    産SFPD2(FD, NENDO, TCD, HCD)
                    産SFPD4(FD)
                    産AN作成(FD, NENDO, TCD, HCD)
                    産AN更新(FD)
                    産様作(FD, NENDO, TCD, HCD)
                    産様FD更(FD, NENDO)
                Else
                    産SFPD2(FD, NENDO, TCD, "")
                    産SFPD4(FD)
                    産AN作成(FD, NENDO, TCD, "")
                    産AN更新(FD)
                    産様作(FD, NENDO, TCD, "")
                    産様FD更(FD, NENDO)
                    産SKFD2(FD, NENDO, TCD)
                End If

                cm2.TaskWrite("M,7,10", ResultFilePath)
                産FPDLOG(FD, NENDO, 1)          '1:新規読込

                cm2.TaskWrite("M,8,10", ResultFilePath)
                ' The commit happens before any file is copied or deleted, so a failure while
                ' moving files does not undo the committed data; it is reported through the Catch
                ' block.
                If トラン開始 Then
                    トラン開始 = False
                    FD.DBC.CommitTransaction()
                End If

                cm2.TaskWrite("M,9,10", ResultFilePath)
                '-----------
                'データのコピー
                For idx As Integer = 0 To CNT
                    Filename = Lists(idx)
                    If Mode = "2" Then
                        File.Copy(IO.Path.Combine(UpPath, Filename), IO.Path.Combine(出力先, Filename), True)
                        File.Delete(IO.Path.Combine(UpPath, Filename))
                    Else
                        File.Delete(IO.Path.Combine(PATH, Filename))
                    End If
                Next
                Directory.Delete(IO.Path.Combine(PATH, DIR), True)
                ' The run is recorded through CyouLog_Put2 with the user, the year and the log key
                ' from pPara(4); the entry text differs only between the error and normal
                ' branches.
                If I > 0 Then
                    戻り値 = "読込に失敗した報告データがあります。" & vbCrLf & "「産前産後」データ入力処理が完了しました。"
                    If Mode = "1" Then
                        cm.CyouLog_Put2(FD.DBC, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, KEY, "産前産後", "データ入力処理（エラー有）", "")
                    Else
                        cm.CyouLog_Put2(FD.DBC, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, KEY, "産前産後", "データ入力処理（エラー有）", "")
                    End If
                Else
                    If Mode = "1" Then
                        cm.CyouLog_Put2(FD.DBC, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, KEY, "産前産後", "データ入力処理（正常終了）", "")
                    Else
                        cm.CyouLog_Put2(FD.DBC, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, KEY, "産前産後", "データ入力処理（正常終了）", "")
                    End If
                    ' When FD.ワーク有 finds a CONTL row flagged in its CHK column, the outcome
                    ' becomes "7"; the polling page handles "7" the same way as "0" and redirects
                    ' with the stored message.
                    If FD.ワーク有("1", "CONTL", "CHK", "") Then    '1は"3"と同様の処理
                        RESULT = "7"        '警告(施術所毎全件読込)
                    Else
                        RESULT = "0"
                    End If
                    cm2.TaskWrite("M,10,10", ResultFilePath)

                    戻り値 = "「産前産後」データ入力処理が完了しました。"
                End If
            Else      '対象データなし
                ' Both branches here report code "1", which the polling page also handles by
                ' redirecting to 産FMENU1.aspx with the message.
                If I > 0 Then
                    戻り値 = "読込に失敗しました。"
                    RESULT = "1"
                    読込処理 = False
                Else
                    戻り値 = "処理を中断しました。"
                    RESULT = "1"
                End If
            End If

        Catch ex As Exception
            ' The exception text becomes the message field. Because the code is "9", the polling
            ' page sends the user to the menu through Err_Rtn and ignores the page name. procEnd
            ' keeps Finally from writing a second status over this one.
            cm2.TaskWrite("9," & ex.Message & ",産FMENU1.aspx", ResultFilePath)
            procEnd = True
        Finally
            If トラン中 = True Then
                FD.Close()
            End If
            If Not procEnd Then
                '終了ステータスを書き込む
                Dim wRet As String = ""
                ' Both branches produce "code,message,産FMENU1.aspx"; for example, a normal run
                ' writes "0,「産前産後」データ入力処理が完了しました。,産FMENU1.aspx".
                If RESULT = "0" Then
                    wRet = "0," & 戻り値 & ",産FMENU1.aspx"
                Else
                    wRet = RESULT & "," & 戻り値 & ",産FMENU1.aspx"
                End If
                cm2.TaskWrite(wRet, ResultFilePath)
            End If
        End Try

    End Function

    ''' <summary>
    ''' For every insurer in 保険者マスタ with this prefecture, HCD 1 to 299 and (when HCD is given) that
    ''' one code, and no 調状況Ｆ row yet for NENDO with DIV 'S', a row is inserted with all flags 0 and
    ''' all dates and times null. Existing rows are left untouched, so repeating the import adds
    ''' nothing for insurers already present. Decimal.Parse turns "13" and "005" into 13 and 5 for
    ''' the numeric comparison. The reader stays open while the inserts run on the same connection.
    ''' Any failure is rethrown with the method name in front of its message.
    ''' </summary>
    Private Function 産SFPD2(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String, ByVal HCD As String) As Boolean
        産SFPD2 = False
        Dim SQL As String = ""       'SQL文編集領域
        Dim R_Reader As OdbcDataReader = Nothing            'OdbcDataReader
        Dim 登録数 As Integer = 0
        Dim 状態 As Integer = 0
        Dim StrNOW_Date As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim StrNOW_Time As String = DateTime.Now.ToString("HH:mm:ss")

        Try
            'NENDO,TCD,HCDのコードで調状況が存在しているか確認して、存在していないＨCDに対して挿入を行う
            SQL = ""
            SQL += "SELECT * FROM 保険者マスタ As H"
            SQL += " WHERE TCD = " & Decimal.Parse(TCD)
            If HCD <> "" Then
                SQL += " AND HCD = " & Decimal.Parse(HCD)
            End If
            SQL += " AND NOT EXISTS(SELECT HCD FROM 調状況Ｆ WHERE NENDO ='" + NENDO + "' AND TCD=H.TCD AND HCD=H.HCD AND DIV='S')"
            SQL += " And H.HCD Between 1 And 299"
            R_Reader = FD.DBC.ExecuteSql2(SQL)
            If R_Reader.HasRows Then
                Do Until R_Reader.Read = False
                    SQL = ""
                    SQL += "INSERT INTO 調状況Ｆ("
                    SQL += "nendo"
                    SQL += ",tcd"
                    SQL += ",hcd"
                    SQL += ",div"
                    SQL += ",選択Ｆ"
                    SQL += ",前処理Ｆ"
                    SQL += ",画面Ｆ"
                    SQL += ",更新Ｆ"
                    SQL += ",ﾁｪｯｸＦ"
                    SQL += ",ﾁｪｯｸ未Ｆ"
                    SQL += ",印刷Ｆ"
                    SQL += ",集計Ｆ"
                    SQL += ",ﾌﾛｯﾋﾟｨＦ"
                    SQL += ",完了Ｆ"
                    SQL += ",ﾁｪｯｸ日付"
                    SQL += ",ﾁｪｯｸ時間"
                    SQL += ",印刷日付"
                    SQL += ",印刷時間"
                    SQL += ",報告日付"
                    SQL += ",報告時間"
                    SQL += ") Values ("
                    SQL += "'" & NENDO & "'"
                    SQL += "," & R_Reader("TCD")
                    SQL += "," & R_Reader("HCD")
                    SQL += ",'S'"
                    SQL += ",0"
                    SQL += ",0"
                    SQL += ",0"
                    SQL += ",0"
                    SQL += ",0"
                    SQL += ",0"
                    SQL += ",0"
                    SQL += ",0"
                    SQL += ",0"
                    SQL += ",0"
                    SQL += ",null"
                    SQL += ",null"
                    SQL += ",null"
                    SQL += ",null"
                    SQL += ",null"
                    SQL += ",null)"

                    登録数 = FD.DBC.ExecuteSql5(SQL)
                Loop
            End If
        Catch ex As Exception
            Throw New Exception("産SFPD2 " & ex.Message, New Exception())
        Finally
            If R_Reader IsNot Nothing Then R_Reader.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Finds the "CONTL" entry in FDWFLD and maps the column names NENDO, TCD, HCD and SEL to their
    ''' positions in its comma-separated list. For every CONTL row whose SEL is "1", the matching
    ''' 調状況Ｆ row with DIV 'S' gets every flag except 前処理Ｆ and ﾁｪｯｸ未Ｆ set to 1, with the check and
    ''' print stamps set to now and the report stamps set to null. A name missing from the list
    ''' leaves its index at 0, which points at the first column.
    ''' </summary>
    Private Function 産SFPD4(ByVal FD As FPDCLASSck) As Boolean
        産SFPD4 = False
        Dim SQL As String = ""       'SQL文編集領域
        Dim WKSQL As String = ""
        Dim R_Reader As OdbcDataReader = Nothing            'OdbcDataReader
        Dim 登録数 As Integer = 0
        Dim 状態 As Integer = 0
        Dim StrNOW_Date As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim StrNOW_Time As String = DateTime.Now.ToString("HH:mm:ss")

        Dim Column() As String = {"NENDO", "TCD", "HCD", "SEL"}
        Dim Col_Idx(4) As Integer

        Dim WRec As Integer = 0
        Dim WSel As String = "SEL"
        Dim FIELD() As String = Nothing
        Dim title() As String = New String(4) {}
        Dim NENDOCol_Idx As Integer
        Dim TCDCol_Idx As Integer
        Dim HCDCol_Idx As Integer
        Dim selCol_Idx As Integer

        '画面コントロールの位置をセット
        For i As Integer = 0 To FD.FDWFLD.GetLength(0) - 1
            If FD.FDWFLD(i, 0) = "CONTL" Then
                WRec = i
                Exit For
            End If
        Next
        'FDWFLDのカラム設定から、列名とカラム位置の関連付けを行う
        FIELD = Split(FD.FDWFLD(WRec, 1), ",")
        For i As Integer = 0 To FIELD.Length - 1
            '列名を囲む引用符を取り除く
            FIELD(i) = FIELD(i).Replace("""", "")
            For g As Integer = 0 To 3
                If FIELD(i) = Column(g) Then
                    Col_Idx(g) = i
                End If
            Next g
        Next

        Try
            ' CONTL is indexed (column, row); the scan stops at the first row whose first column
            ' is empty or Nothing.
            For i As Integer = 0 To FD.CONTL.GetLength(1) - 1
                If FD.CONTL(0, i) Is Nothing OrElse FD.CONTL(0, i) = "" Then Exit For     '最終行
                '選択されているレコードの場合
                If FD.CONTL(Col_Idx(3), i) = "1" Then
                    SQL = ""
                    SQL += "UPDATE 調状況Ｆ SET "
                    SQL += " 選択Ｆ   = 1"
                    SQL += ",前処理Ｆ = 0"
                    SQL += ",画面Ｆ   = 1"
                    SQL += ",更新Ｆ   = 1"
                    SQL += ",ﾁｪｯｸＦ   = 1"
                    SQL += ",ﾁｪｯｸ未Ｆ = 0"
                    SQL += ",印刷Ｆ   = 1"
                    SQL += ",集計Ｆ   = 1"
                    SQL += ",ﾌﾛｯﾋﾟｨＦ = 1"
                    SQL += ",完了Ｆ   = 1"
                    SQL += ",ﾁｪｯｸ日付 = '" & StrNOW_Date & "'"
                    SQL += ",ﾁｪｯｸ時間 = '" & StrNOW_Time & "'"
                    SQL += ",印刷日付 = '" & StrNOW_Date & "'"
                    SQL += ",印刷時間 = '" & StrNOW_Time & "'"
                    SQL += ",報告日付 = null"
                    SQL += ",報告時間 = null"
                    Dim 調状況年度 As String
                    調状況年度 = FD.CONTL(Col_Idx(0), i).Substring(0, 4) & "/" & FD.CONTL(Col_Idx(0), i).Substring(4, 2) & "/" & FD.CONTL(Col_Idx(0), i).Substring(6, 2)
                    SQL += " WHERE NENDO = '" & 調状況年度.Replace("'", "''") & "'"
                    SQL += "   AND TCD = " & Val(FD.CONTL(Col_Idx(1), i))
                    SQL += "   AND HCD = " & Val(FD.CONTL(Col_Idx(2), i))
                    SQL += "   AND DIV = 'S'"
                    登録数 = FD.DBC.ExecuteSql5(SQL)
                End If
            Next
        Catch ex As Exception
            Throw New Exception("産SFPD4 " & ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Inserts a 産前有無表 row with FLG01 to FLG50 and TOTAL all 0 for every insurer with HCD 1 to 299
    ''' that has no row for NENDO. This query has no prefecture filter; an empty HCD covers every
    ''' insurer in 保険者マスタ in that range. The built statement for each row lists 53 columns and 53
    ''' values.
    ''' </summary>
    Private Function 産AN作成(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String, ByVal HCD As String) As Boolean
        産AN作成 = False
        Dim SQL As String = ""       'SQL文編集領域
        Dim R_Reader As OdbcDataReader = Nothing            'OdbcDataReader
        Dim 登録数 As Integer = 0
        Dim 状態 As Integer = 0
        Dim StrNOW_Date As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim StrNOW_Time As String = DateTime.Now.ToString("HH:mm:ss")

        Try

            SQL = ""
            SQL += "SELECT * FROM 保険者マスタ As H"
            SQL += " WHERE NOT EXISTS(SELECT HCD FROM 産前有無表 WHERE NENDO ='" + NENDO + "' AND TCD=H.TCD AND HCD=H.HCD)"
            SQL += " And H.HCD Between 1 And 299"

            If HCD <> "" Then
                SQL += " AND H.HCD = " & HCD
            End If
            R_Reader = FD.DBC.ExecuteSql2(SQL)
            If R_Reader.HasRows Then
                Do Until R_Reader.Read = False
                    SQL = ""
                    SQL += "INSERT INTO 産前有無表("
                    SQL += "nendo"
                    SQL += ",tcd"
                    SQL += ",hcd"
                    For i As Integer = 1 To 50
                        SQL += ",FLG" & i.ToString("00")
                    Next
                    SQL += ",TOTAL"
                    SQL += ") Values ("
                    SQL += "'" & NENDO & "'"
                    SQL += "," & R_Reader("TCD")
                    SQL += "," & R_Reader("HCD")
                    For i As Integer = 1 To 50
                        SQL += ",0"
                    Next
                    SQL += ",0)"

                    登録数 = FD.DBC.ExecuteSql5(SQL)
                Loop
            End If
            産AN作成 = True
        Catch ex As Exception
            Throw New Exception("産AN作成 " & ex.Message, ex)
        Finally
            If R_Reader IsNot Nothing Then R_Reader.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' For every CONTL row with SEL "1", reads that insurer's 産前有無表 row for the year. FLG01, FLG02
    ''' and FLG03 are computed as 1 or 0 depending on whether 繰入金額S, 様式2S and 様式7S hold a row for
    ''' the same year, prefecture and insurer. The row is then rewritten with those three flags,
    ''' FLG04 to FLG50 set to 0, and TOTAL set to their sum.
    ''' </summary>
    Private Function 産AN更新(ByVal FD As FPDCLASSck) As Boolean
        産AN更新 = False
        Dim SQL As String = ""       'SQL文編集領域
        Dim R_Reader As OdbcDataReader = Nothing            'OdbcDataReader
        Dim 登録数 As Integer = 0
        Dim 状態 As Integer = 0
        Dim StrNOW_Date As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim StrNOW_Time As String = DateTime.Now.ToString("HH:mm:ss")

        Dim Column() As String = {"NENDO", "TCD", "HCD", "SEL"}
        Dim Col_Idx(4) As Integer

        Dim WRec As Integer = 0
        Dim WSel As String = "SEL"
        Dim FIELD() As String = Nothing
        Dim title() As String = New String(4) {}
        Dim NENDOCol_Idx As Integer
        Dim TCDCol_Idx As Integer
        Dim HCDCol_Idx As Integer
        Dim selCol_Idx As Integer
        Dim 調状況年度 As String = ""

        '画面コントロールの位置をセット
        For i As Integer = 0 To FD.FDWFLD.GetLength(0) - 1
            If FD.FDWFLD(i, 0) = "CONTL" Then
                WRec = i
                Exit For
            End If
        Next
        'FDWFLDのカラム設定から、列名とカラム位置の関連付けを行う
        FIELD = Split(FD.FDWFLD(WRec, 1), ",")
        For i As Integer = 0 To FIELD.Length - 1
            '列名を囲む引用符を取り除く
            FIELD(i) = FIELD(i).Replace("""", "")
            For g As Integer = 0 To 3
                If FIELD(i) = Column(g) Then
                    Col_Idx(g) = i
                End If
            Next g
        Next

        Try
            For i As Integer = 0 To FD.CONTL.GetLength(1) - 1
                If FD.CONTL(0, i) Is Nothing OrElse FD.CONTL(0, i) = "" Then Exit For     '最終行
                '選択されているレコードの場合
                If FD.CONTL(Col_Idx(3), i) = "1" Then
                    SQL = ""
                    SQL += "SELECT "
                    SQL += " CASE (EXISTS(SELECT 保険者番号 FROM 繰入金額S  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG01"
                    SQL += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式2S     WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG02"
                    SQL += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式7S     WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG03"
                    SQL += " FROM 産前有無表"
                    調状況年度 = FD.CONTL(Col_Idx(0), i).Substring(0, 4) & "/" & FD.CONTL(Col_Idx(0), i).Substring(4, 2) & "/" & FD.CONTL(Col_Idx(0), i).Substring(6, 2)
                    SQL += " WHERE NENDO = '" & 調状況年度.Replace("'", "''") & "'"

                    SQL += "   AND TCD   =  " & Val(FD.CONTL(Col_Idx(1), i))
                    SQL += "   AND HCD   =  " & Val(FD.CONTL(Col_Idx(2), i))
                    ' One reader variable is reused for every selected row, so the previous row's
                    ' reader is released before the next query opens a new one.
                    If R_Reader IsNot Nothing Then R_Reader.Dispose()
                    R_Reader = FD.DBC.ExecuteSql2(SQL)
                    If R_Reader.HasRows Then
                        Do Until R_Reader.Read = False
                            SQL = ""
                            SQL += "UPDATE 産前有無表 SET "
                            SQL += " FLG01 = " & R_Reader("FLG01")
                            SQL += ",FLG02 = " & R_Reader("FLG02")
                            SQL += ",FLG03 = " & R_Reader("FLG03")
                            SQL += ",FLG04 = 0"
                            SQL += ",FLG05 = 0"
                            SQL += ",FLG06 = 0"
                            SQL += ",FLG07 = 0"
                            SQL += ",FLG08 = 0"
                            SQL += ",FLG09 = 0"
                            SQL += ",FLG10 = 0"
                            SQL += ",FLG11 = 0"
                            SQL += ",FLG12 = 0"
                            SQL += ",FLG13 = 0"
                            SQL += ",FLG14 = 0"
                            SQL += ",FLG15 = 0"
                            SQL += ",FLG16 = 0"
                            SQL += ",FLG17 = 0"
                            SQL += ",FLG18 = 0"
                            SQL += ",FLG19 = 0"
                            SQL += ",FLG20 = 0"
                            SQL += ",FLG21 = 0"
                            SQL += ",FLG22 = 0"
                            SQL += ",FLG23 = 0"
                            SQL += ",FLG24 = 0"
                            SQL += ",FLG25 = 0"
                            SQL += ",FLG26 = 0"
                            SQL += ",FLG27 = 0"
                            SQL += ",FLG28 = 0"
                            SQL += ",FLG29 = 0"
                            SQL += ",FLG30 = 0"
                            SQL += ",FLG31 = 0"
                            SQL += ",FLG32 = 0"
                            SQL += ",FLG33 = 0"
                            SQL += ",FLG34 = 0"
                            SQL += ",FLG35 = 0"
                            SQL += ",FLG36 = 0"
                            SQL += ",FLG37 = 0"
                            SQL += ",FLG38 = 0"
                            SQL += ",FLG39 = 0"
                            SQL += ",FLG40 = 0"
                            SQL += ",FLG41 = 0"
                            SQL += ",FLG42 = 0"
                            SQL += ",FLG43 = 0"
                            SQL += ",FLG44 = 0"
                            SQL += ",FLG45 = 0"
                            SQL += ",FLG46 = 0"
                            SQL += ",FLG47 = 0"
                            SQL += ",FLG48 = 0"
                            SQL += ",FLG49 = 0"
                            SQL += ",FLG50 = 0"
                            ' In VB, + binds tighter than &, so the three flags are added before
                            ' being joined to the text; flags 1, 0 and 1 give "TOTAL  = 2".
                            SQL += ",TOTAL  = " & R_Reader("FLG01") + R_Reader("FLG02") + R_Reader("FLG03")
                            調状況年度 = FD.CONTL(Col_Idx(0), i).Substring(0, 4) & "/" & FD.CONTL(Col_Idx(0), i).Substring(4, 2) & "/" & FD.CONTL(Col_Idx(0), i).Substring(6, 2)
                            SQL += " WHERE NENDO = '" & 調状況年度.Replace("'", "''") & "'"
                            SQL += "   AND TCD   =  " & Val(FD.CONTL(Col_Idx(1), i))
                            SQL += "   AND HCD   =  " & Val(FD.CONTL(Col_Idx(2), i))
                            登録数 = FD.DBC.ExecuteSql5(SQL)
                        Loop
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("産AN更新 " & ex.Message, ex)
        Finally
            If R_Reader IsNot Nothing Then R_Reader.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Inserts a 産様式選択表 row with every count 0 and 最終様式 NULL for each insurer with HCD 1 to 299
    ''' that has none for NENDO, optionally limited to one HCD. Like 産AN作成, it has no prefecture
    ''' filter. The WHERE clause is the same in both branches; only the extra HCD condition differs.
    ''' </summary>
    Private Function 産様作(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String, ByVal HCD As String) As Boolean
        産様作 = False
        Dim SQL As String = ""       'SQL文編集領域
        Dim R_Reader As OdbcDataReader = Nothing            'OdbcDataReader
        Dim 登録数 As Integer = 0
        Dim 状態 As Integer = 0
        Dim StrNOW_Date As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim StrNOW_Time As String = DateTime.Now.ToString("HH:mm:ss")

        Try
            'NENDO,TCD,HCDのコードで産様式選択表が存在しているか確認して、存在していないＨCDに対して挿入を行う
            SQL = ""
            SQL += "SELECT * FROM 保険者マスタ As H"
            If HCD <> "" Then
                SQL += " WHERE NOT EXISTS(SELECT HCD FROM 産様式選択表 WHERE NENDO ='" + NENDO + "' AND TCD=H.TCD AND HCD=H.HCD)"
                SQL += " AND H.HCD = " & HCD
            Else
                SQL += " WHERE NOT EXISTS(SELECT HCD FROM 産様式選択表 WHERE NENDO ='" + NENDO + "' AND TCD=H.TCD AND HCD=H.HCD)"
            End If
            SQL += " And H.HCD Between 1 And 299"

            R_Reader = FD.DBC.ExecuteSql2(SQL)
            If R_Reader.HasRows Then
                Do Until R_Reader.Read = False
                    SQL = ""
                    SQL += "INSERT INTO 産様式選択表("
                    SQL += "NENDO"
                    SQL += ",TCD"
                    SQL += ",HCD"
                    SQL += ",Y繰入金額"
                    SQL += ",Y02"
                    SQL += ",Y07"
                    SQL += ",様式合計"
                    SQL += ",最終様式"
                    SQL += ") Values ("
                    SQL += "'" & NENDO & "'"
                    SQL += "," & R_Reader("TCD")
                    SQL += "," & R_Reader("HCD")
                    SQL += ",0"
                    SQL += ",0"
                    SQL += ",0"
                    SQL += ",0"
                    SQL += ",NULL"
                    SQL += ")"

                    登録数 = FD.DBC.ExecuteSql5(SQL)
                Loop
            End If
            産様作 = True
        Catch ex As Exception
            Throw New Exception("産様作 " & ex.Message, ex)
        Finally
            If R_Reader IsNot Nothing Then R_Reader.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Copies every 産前有無表 row of the year, from all prefectures, into the matching 産様式選択表 row.
    ''' FLG01, FLG02 and FLG03 become Y繰入金額, Y02 and Y07, 様式合計 becomes their sum, and 最終様式 names the
    ''' highest form that is present. For example, flags 1, 1, 0 give 様式合計 2 and 最終様式 'Y02'; all
    ''' zeros give an empty string.
    ''' </summary>
    Private Function 産様FD更(ByVal FD As FPDCLASSck, ByVal NENDO As String) As Boolean
        産様FD更 = False
        Dim SQL As String = ""       'SQL文編集領域
        Dim R_Reader As OdbcDataReader = Nothing            'OdbcDataReader
        Dim 登録数 As Integer = 0
        Dim 状態 As Integer = 0
        Dim StrNOW_Date As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim StrNOW_Time As String = DateTime.Now.ToString("HH:mm:ss")

        Dim Sel_FLG As String = ""

        Try
            SQL = ""
            SQL += "SELECT * FROM 産前有無表"
            SQL += " WHERE NENDO = '" & NENDO & "'"

            R_Reader = FD.DBC.ExecuteSql2(SQL)
            Dim 更新 As Boolean = False
            If R_Reader.HasRows Then
                Do Until R_Reader.Read = False
                    SQL = ""
                    SQL += "UPDATE 産様式選択表 SET "
                    SQL += " Y繰入金額 = " & R_Reader("FLG01")
                    SQL += ",Y02       = " & R_Reader("FLG02")
                    SQL += ",Y07       = " & R_Reader("FLG03")
                    SQL += ",様式合計 = " & R_Reader("FLG01") + R_Reader("FLG02") + R_Reader("FLG03")
                    SQL += ",最終様式 = '" & If(R_Reader("FLG03") = 1, "Y07",
                                                If(R_Reader("FLG02") = 1, "Y02",
                                                    If(R_Reader("FLG01") = 1, "Y繰", ""))) & "'"
                    SQL += " WHERE NENDO = '" & R_Reader("NENDO") & "'"
                    SQL += "   AND TCD   =  " & R_Reader("TCD")
                    SQL += "   AND HCD   =  " & R_Reader("HCD")
                    登録数 = FD.DBC.ExecuteSql5(SQL)
                Loop
            End If
            産様FD更 = True
        Catch ex As Exception
            Throw New Exception("産様FD更 " & ex.Message, ex)
        Finally
            If R_Reader IsNot Nothing Then R_Reader.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Clears the status flags of the prefecture-level row of 調状県Ｆ (HCD 0, DIV 'S') for the year;
    ''' this runs only when the import was not limited to one insurer. If no such row exists,
    ''' nothing is changed.
    ''' </summary>
    Private Function 産SKFD2(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String) As Boolean
        産SKFD2 = False
        Dim SQL As String = ""       'SQL文編集領域
        Dim 登録数 As Integer = 0
        Dim StrNOW_Date As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim StrNOW_Time As String = DateTime.Now.ToString("HH:mm:ss")

        Try
            SQL = ""
            SQL += "UPDATE 調状県Ｆ SET "
            SQL += " 保険者Ｆ = 0"
            SQL += ",ﾁｪｯｸＦ   = 0"
            SQL += ",集計Ｆ   = 0"
            SQL += ",印刷Ｆ   = 0"
            SQL += ",ﾌﾛｯﾋﾟｨＦ = 0"
            SQL += ",完了Ｆ   = 0"
            SQL += " WHERE NENDO = '" & NENDO & "'"
            SQL += "   AND TCD   =  " & Val(TCD)
            SQL += "   AND HCD   =  0"
            SQL += "   AND DIV   =  'S'"
            登録数 = FD.DBC.ExecuteSql5(SQL)

            産SKFD2 = True
        Catch ex As Exception
            Throw New Exception("産SKFD2 " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reads every 産様式選択表 row of the year. A row is copied into 産選択表ログ with the current date and
    ''' time when FD.ワーク有 finds it in CONTL's SEL column under a key of the form NENDO=yyyyMMdd AND
    ''' TCD=00 AND HCD=000. 区分 is '読込' when 新規 is 1 and '復元' for any other value.
    ''' </summary>
    Private Function 産FPDLOG(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal 新規 As Integer) As Boolean
        産FPDLOG = False
        Dim SQL As String = ""       'SQL文編集領域
        Dim R_Reader As OdbcDataReader = Nothing
        ' NENDO is parsed as a Date, so the WHERE value below is that Date's default string form
        ' rather than the caller's text; a NENDO that does not parse throws before the Try block.
        Dim 年度 As Date = Date.Parse(NENDO)
        Dim StrNOW_Date As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim StrNOW_Time As String = DateTime.Now.ToString("HH:mm:ss")
        Dim 登録数 As Integer = 0

        Try
            SQL = ""
            SQL += "SELECT *"
            SQL += " FROM  産様式選択表"
            SQL += " WHERE NENDO = '" & 年度 & "'"
            R_Reader = FD.DBC.ExecuteSql2(SQL)
            If R_Reader.HasRows Then
                Do Until R_Reader.Read = False
                    If FD.ワーク有("1", "CONTL", "SEL", _
                        "NENDO=" & Date.Parse(R_Reader("NENDO")).ToString("yyyyMMdd") & _
                        " AND TCD=" & Int32.Parse(R_Reader("TCD")).ToString("00") & _
                        " AND HCD=" & Int32.Parse(R_Reader("hCD")).ToString("000")) Then
                        SQL = ""
                        SQL += "INSERT INTO 産選択表ログ("
                        SQL += " 区分"
                        SQL += ",処理日付"
                        SQL += ",処理時刻"
                        SQL += ",NENDO"
                        SQL += ",TCD"
                        SQL += ",HCD"
                        SQL += ",Y繰入金額"
                        SQL += ",Y02"
                        SQL += ",Y07"
                        SQL += ",様式合計"
                        SQL += ",最終様式"
                        SQL += ") Values ("
                        SQL += If(新規 = 1, "'読込'", "'復元'")
                        SQL += ",'" & StrNOW_Date & "'"
                        SQL += ",'" & StrNOW_Time & "'"
                        SQL += ",'" & R_Reader("NENDO") & "'"
                        SQL += "," & R_Reader("TCD")
                        SQL += "," & R_Reader("HCD")
                        SQL += "," & R_Reader("Y繰入金額")
                        SQL += "," & R_Reader("Y02")
                        SQL += "," & R_Reader("Y07")
                        SQL += "," & R_Reader("様式合計")
                        SQL += ",'" & R_Reader("最終様式") & "'"
                        SQL += ")"

                        登録数 = FD.DBC.ExecuteSql5(SQL)
                    End If
                Loop
            End If

        Catch ex As Exception
            Throw New Exception("産FPDLOG " & ex.Message, ex)
        Finally
            If R_Reader IsNot Nothing Then R_Reader.Dispose()
        End Try
    End Function
End Class
