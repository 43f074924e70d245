Imports System.IO
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI
Imports System.Configuration
Imports System.Web.UI.WebControls
Imports ComFunc.ExcelUtil
Imports ComFunc
Imports Microsoft.Reporting.WebForms
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Partial Public Class 基FMENU2
    Inherits System.Web.UI.Page


    '【データ入力処理】
    Private Function 読込処理() As Boolean

        ' FPD記 owns the database connection and all work arrays for one import. The two flags
        ' record whether it was opened and whether the transaction is still pending, so the Catch
        ' and Finally blocks only undo what was started.
        Dim FPD記 As New FPDCLASSck
        Dim Oblnインスタンス As Boolean = False
        Dim Obln仮トラン As Boolean = False
        ' UpPath is where the upload waits, WorkPath is where the archive is extracted, and
        ' CompPath (read later) receives it after a successful import.
        Dim PATH_SAV As String = System.Configuration.ConfigurationManager.AppSettings("UpPath")
        Dim PATH_WRK As String = System.Configuration.ConfigurationManager.AppSettings("WorkPath")
        Dim NUM As Integer = 0
        ' Val makes "7" into "07" and turns non-numeric text into "00".
        Dim Str自システム名 As String = Val(Me.TCD_SV.Value).ToString("00")
        ' The folder name joins "IN_", the two-digit prefecture, the date, the time and
        ' three-digit milliseconds. This keeps parallel imports in separate folders, and Finally
        ' deletes it.
        Dim LHA_DIR As String = "IN_" & Str自システム名 & "_" & DateTime.Now.ToString("yyyyMMdd") & "_" & DateTime.Now.ToString("HHmmss") & DateTime.Now.Millisecond.ToString("000")

        ' Code page 932 is Shift_JIS, the encoding used to read CHSINTAT.KEN.
        Dim 日本語 As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim L_NENDO As String = ""
        Dim L_READROW As Integer = 0
        Dim arrFiles As String() = Nothing
        Dim file As String
        Dim arrfiles_idx As Integer = -1
        Dim result As Long
        Dim fp As System.Diagnostics.Process
        Dim Proc_Str As String
        Dim Arg_Str As String
        Dim ARG1 As String
        Dim ARG2 As String
        Dim ヘルプ情報 As Integer
        Dim ヘルプインデックス As Integer
        Dim 保存パス As String
        Dim CNTL数 As Integer
        Dim 重複ファイル一覧(40) As Integer
        Dim 重複ファイル数 As Integer
        Dim 復帰値 As Boolean = False
        Dim 再呼び出し As Boolean = False

        Dim strMstr As String
        Dim sr As StreamReader

        '================================================================================

        CNTL数 = 0

        読込処理 = False

        ' Open and BeginTransaction run before the Try, so a failure in either leaves the method
        ' before the Finally cleanup.
        FPD記.Open()

        Oblnインスタンス = True

        FPD記.DBC.BeginTransaction()

        Obln仮トラン = True

        Try

            'ワーク削除
            ワーク削除(FPD記)

            ' The file name comes from a hidden field, so it must resolve inside UpPath before it
            ' is handed to the extractor or later copied and deleted.
            If Not アップパス内(PATH_SAV, Me.upNAME.Value) Then
                Throw New Exception("アップロードファイル名が正しくありません。", New Exception())
            End If

            'LHA解凍
            Proc_Str = Chr(34) & "e" & Chr(34)
            ' Double quotes are stripped from the name so it stays one quoted argument. The
            ' command line is "e", the switch string, the archive path and the output folder.
            Arg_Str = Chr(34) & "-a1 -r2 -jp0 -c1 -m1 -n1" & Chr(34)
            ARG1 = Chr(34) & PATH_SAV & "\" & Me.upNAME.Value.Replace(Chr(34), "") & Chr(34)
            ARG2 = Chr(34) & PATH_WRK & "\" & LHA_DIR & Chr(34)

            ' The extractor runs from the bin folder under this page's directory, and the thread
            ' waits for it so the extracted files exist before they are read.
            fp = System.Diagnostics.Process.Start(System.Web.HttpContext.Current.Server.MapPath("./") + "/bin/LHA32.EXE", Proc_Str & " " & Arg_Str & " " & ARG1 & " " & ARG2)
            fp.WaitForExit()
            result = fp.ExitCode
            fp.Dispose()
            ' A non-zero exit code is logged and thrown, which sends control to the Catch
            ' rollback.
            If result <> 0 Then
                'エラーの時、処理を終了する。
                ヘルプ情報 = ヘルプ情報 + 1
                cm.CyouLog_Put(Me.userid.Value, Me.年度_SV.Value, Me.年度_SV.Value, Me.TNAME.Text, "保険基盤", "データ入力：LHA解凍エラー:" & Me.upNAME.Value, "")
                Throw New Exception("LHAの解凍に失敗しました。", New Exception())
            End If

            ' Exactly one entry, the uploaded name, is added, so arrfiles_idx is 0 and the test
            ' below always passes.
            arrfiles_idx = arrfiles_idx + 1
            ReDim Preserve arrFiles(arrfiles_idx)
            arrFiles(arrfiles_idx) = Me.upNAME.Value

            If arrfiles_idx > -1 Then

                ' Each early Return below still runs Finally, which closes FPD記, hides the
                ' progress dialog and removes the extraction folder.
                If Not System.IO.File.Exists(System.IO.Path.Combine(PATH_WRK, LHA_DIR, "CHSINTAT.KEN")) Then '２）CHSINTAT.KENファイルをオープン、年度を取得。
                    Me.MSG_STR.Value = "進達情報が有りません。"
                    Me.MSG_KBN.Value = "1"
                    Return False
                End If
                sr = New StreamReader(PATH_WRK & "\" & LHA_DIR & "\" & "CHSINTAT.KEN", 日本語)
                strMstr = sr.ReadToEnd()
                sr.Close()
                If strMstr.Length < 2 Then
                    Me.MSG_STR.Value = "進達情報の内容が正しくありません。"
                    Me.MSG_KBN.Value = "1"
                    Return False
                End If
                ' The first two characters must equal the third and fourth digits of the
                ' four-digit year in 年度_SV.
                If strMstr.Substring(0, 2) <> Date.Parse(年度_SV.Value).ToString("yyyy").Substring(2, 2) Then
                    Me.MSG_STR.Value = "報告データの年度が違います。年度=" & strMstr.Substring(0, 2)
                    Me.MSG_KBN.Value = "1"
                    Return False
                End If

                ' spr(0) is the two-digit year and spr(1) the prefecture number; fewer than two
                ' comma-separated fields is rejected.
                Dim spr() As String = strMstr.Split(","c)

                If spr.Length < 2 Then '進達ファイルのデータが異常の時、処理を終了する。
                    Me.MSG_STR.Value = "進達情報の内容が正しくありません。"
                    Me.MSG_KBN.Value = "1"
                    Return False
                End If

                ' Both sides pass through Val, so "07" in the file matches "7" or "07" on screen.
                If Val(spr(1)) <> Val(Me.TCD.Text) Then
                    Me.MSG_STR.Value = "報告データの都道府県が違います。都道府県=" & Val(spr(1))
                    Me.MSG_KBN.Value = "1"
                    Return False
                End If

                FPD記.読込選択表 = Nothing
                ' 読込選択表 has rows 0 to 3 and a single column. Row 0 holds "20", the two-digit year
                ' and "0101"; row 1 the two-digit prefecture; row 2 "1". Row 3 is left empty.
                ReDim FPD記.読込選択表(3, 0)
                FPD記.読込選択表(0, 0) = "20" & Val(spr(0)).ToString("00") & "0101"
                FPD記.読込選択表(1, 0) = Val(spr(1)).ToString("00") 'システム区分
                FPD記.読込選択表(2, 0) = "1"

                FPD記.WORK_SET("0")
                '④データチェック処理
                入力処理(FPD記, PATH_WRK, LHA_DIR)

                基FCNTL2(FPD記)
                基FCNTL3(FPD記)
                ' CNTL数 is reset before CNTLフラグ. The import chain runs only when CNTLフラグ leaves
                ' CNTL数 above zero; otherwise the transaction is rolled back below.
                CNTL数 = 0

                CNTLフラグ(FPD記, CNTL数)

                If CNTL数 > 0 Then
                    入前処理(FPD記, 年度_SV.Value, Str自システム名)
                    入力削除(FPD記, 年度_SV.Value, Str自システム名)
                    入力展開(FPD記, 年度_SV.Value, Str自システム名)
                    '国都FPDﾃﾞｰﾀ
                    基国FPD2(FPD記, 年度_SV.Value, Str自システム名)

                    基AN国作(FPD記, 年度_SV.Value, Str自システム名)
                    基AN国更(FPD記)
                    基様国作(FPD記, 年度_SV.Value, Str自システム名)
                    基様国更(FPD記, 年度_SV.Value)

                    ' The same reset-and-test applies to 基SK国作: the log, file move and commit
                    ' happen only when CNTL数 comes back above zero.
                    CNTL数 = 0
                    基SK国作(FPD記, 年度_SV.Value, CNTL数)

                    If CNTL数 > 0 Then

                        基FPDLOG(FPD記, 年度_SV.Value, 2)
                        保存パス = System.Configuration.ConfigurationManager.AppSettings("CompPath")

                        ' Each archive is copied to CompPath (overwriting a file of the same name)
                        ' and then removed from UpPath. This happens before the commit, so a
                        ' commit failure leaves the file already moved.
                        For i As Integer = 0 To arrfiles_idx
                            'UPファイルの移動＆削除
                            file = arrFiles(i)
                            System.IO.File.Copy(PATH_SAV & "\" & file, 保存パス & "\" & file, True)
                            System.IO.File.Delete(System.IO.Path.Combine(PATH_SAV, file))
                        Next i

                        ' This is the only commit, and the only place the result becomes True;
                        ' clearing the flag keeps the rollback below from running.
                        If Obln仮トラン = True Then
                            Obln仮トラン = False
                            FPD記.DBC.CommitTransaction()
                            読込処理 = True
                        End If
                        cm.CyouLog_Put(Me.userid.Value, Me.年度_SV.Value, Me.年度_SV.Value, Me.TNAME.Text, "保険基盤", "データ入力処理　都道府県レイアウト（正常終了）", "")
                        Me.MSG_STR.Value = "「保険基盤」データ入力処理が完了しました。"
                        Me.MSG_KBN.Value = "1"
                    End If
                End If
                '各ワークを削除
                System.IO.Directory.Delete(PATH_WRK & "\" & LHA_DIR, True)

            End If

            ' Reached with the flag still set whenever a CNTL数 test failed, so nothing is written.
            If Obln仮トラン = True Then
                Obln仮トラン = False
                FPD記.DBC.RollbackTransaction()
            End If

        Catch ex As Exception

            ' Any step's exception is logged as a failure, rolled back if still open, and its
            ' message shown to the user.
            cm.CyouLog_Put(Me.userid.Value, Me.年度_SV.Value, Me.年度_SV.Value, Me.TNAME.Text, "保険基盤", "データ入力処理　都道府県レイアウト（失敗）", "")
            If Obln仮トラン = True Then
                Obln仮トラン = False
                FPD記.DBC.RollbackTransaction()
            End If
            Me.MSG_STR.Value = ex.Message
            Me.MSG_KBN.Value = "1"
            Return False
        Finally
            ' Cleanup runs on every exit: the connection is closed, the progress dialog is hidden
            ' and any extraction folder is deleted.
            If Oblnインスタンス = True Then
                FPD記.Close()
            End If
            実行中.Hide()
            If System.IO.Directory.Exists(PATH_WRK & "\" & LHA_DIR) Then
                System.IO.Directory.Delete(PATH_WRK & "\" & LHA_DIR, True)
            End If
        End Try

        Return 読込処理

    End Function
    Private Function アップパス内(ByVal baseDir As String, ByVal name As String) As Boolean
        If String.IsNullOrEmpty(name) Then
            Return False
        End If
        Dim root As String = System.IO.Path.GetFullPath(baseDir) & "\"
        Dim full As String = System.IO.Path.GetFullPath(baseDir & "\" & name)
        Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase) AndAlso full.Length > root.Length
    End Function
    ''' <summary>
    ''' Calls the FD loaders in a fixed order for NENDO, then 基安定国削, F基安定計1 and F基安定計2. Any
    ''' exception is rethrown with "入力展開 " in front of the message and the original kept as the
    ''' inner exception, so 読込処理's Catch shows which stage failed.
    ''' </summary>
    Private Function 入力展開(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String) As Boolean
        Dim blnRet As Boolean = False

        Try

            FD.基021国入(NENDO)
            FD.基022国入(NENDO)
            FD.基023国入(NENDO)
            FD.基024国入(NENDO)
            FD.基025国入(NENDO)
            FD.基01国入(NENDO)
            FD.基03国入(NENDO)

            FD.基021F1国入(NENDO)
            FD.基021F12国入(NENDO)
            FD.基021F13国入(NENDO)
            FD.基021F2国入(NENDO)
            FD.基021F3国入(NENDO)
            FD.基021F32国入(NENDO)
            FD.基021F4国入(NENDO)
            FD.基021F42国入(NENDO)
            FD.基021F43国入(NENDO)
            FD.基022F1国入(NENDO)
            FD.基022F12国入(NENDO)
            FD.基022F13国入(NENDO)
            FD.基022F2国入(NENDO)
            FD.基022F3国入(NENDO)
            FD.基022F32国入(NENDO)
            FD.基022F4国入(NENDO)
            FD.基022F42国入(NENDO)
            FD.基022F43国入(NENDO)
            FD.基023F1国入(NENDO)
            FD.基023F12国入(NENDO)
            FD.基023F2国入(NENDO)
            FD.基023F3国入(NENDO)
            FD.基023F4国入(NENDO)
            FD.基023F42国入(NENDO)
            FD.基024F1国入(NENDO)
            FD.基024F12国入(NENDO)
            FD.基024F13国入(NENDO)
            FD.基024F2国入(NENDO)
            FD.基024F3国入(NENDO)
            FD.基024F32国入(NENDO)
            FD.基024F4国入(NENDO)
            FD.基024F42国入(NENDO)
            FD.基024F43国入(NENDO)
            FD.基025F1国入(NENDO)
            FD.基025F2国入(NENDO)

            '続紙は含まない
            FD.基021F1続国入(NENDO)
            FD.基021F12続国入(NENDO)
            FD.基021F13続国入(NENDO)
            FD.基021F2続国入(NENDO)
            FD.基021F3続国入(NENDO)
            FD.基021F32続国入(NENDO)
            FD.基021F4続国入(NENDO)
            FD.基021F42続国入(NENDO)
            FD.基021F43続国入(NENDO)
            FD.基022F1続国入(NENDO)
            FD.基022F12続国入(NENDO)
            FD.基022F13続国入(NENDO)
            FD.基022F2続国入(NENDO)
            FD.基022F3続国入(NENDO)
            FD.基022F32続国入(NENDO)
            FD.基022F4続国入(NENDO)
            FD.基022F42続国入(NENDO)
            FD.基022F43続国入(NENDO)
            FD.基023F1続国入(NENDO)
            FD.基023F12続国入(NENDO)
            FD.基023F2続国入(NENDO)
            FD.基023F3続国入(NENDO)
            FD.基023F4続国入(NENDO)
            FD.基023F42続国入(NENDO)
            FD.基024F1続国入(NENDO)
            FD.基024F12続国入(NENDO)
            FD.基024F13続国入(NENDO)
            FD.基024F2続国入(NENDO)
            FD.基024F3続国入(NENDO)
            FD.基024F32続国入(NENDO)
            FD.基024F4続国入(NENDO)
            FD.基024F42続国入(NENDO)
            FD.基024F43続国入(NENDO)
            FD.基025F1続国入(NENDO)


            ' Within the 基安定 steps the loader runs first, then the delete, then the two totals,
            ' and this order is kept.
            FD.基安定国入(NENDO)

            基安定国削(FD, NENDO, TCD)

            F基安定計1(FD, NENDO)
            F基安定計2(FD, NENDO, TCD)

            blnRet = True

        Catch ex As Exception
            Throw New Exception("入力展開 " + ex.Message, ex)
        End Try

        Return blnRet

    End Function

    'ワーク削除
    Private Function ワーク削除(ByVal FD As FPDCLASSck) As Boolean
        ワーク削除 = False

        ' Every work array is set to Nothing so no data from an earlier import on this object is
        ' reused; 読込処理 then rebuilds 読込選択表.
        FD.CONTL = Nothing
        FD.様式1HWK = Nothing
        FD.様式2HWK = Nothing
        FD.様式22HWK = Nothing
        FD.様式23H0WK = Nothing
        FD.様式24HWK = Nothing
        FD.様式24H0WK = Nothing
        FD.様式3HWK = Nothing

        '【様21】
        FD.様式21HF1WK = Nothing
        FD.様式21HF12WK = Nothing
        FD.様式21HF13WK = Nothing
        FD.様式21HF2WK = Nothing
        FD.様式21HF3WK = Nothing
        FD.様式21HF32WK = Nothing
        FD.様式21HF4WK = Nothing
        FD.様式21HF42WK = Nothing
        FD.様式21HF43WK = Nothing
        '【様22】
        FD.様式22HF1WK = Nothing
        FD.様式22HF12WK = Nothing
        FD.様式22HF13WK = Nothing
        FD.様式22HF2WK = Nothing
        FD.様式22HF3WK = Nothing
        FD.様式22HF32WK = Nothing
        FD.様式22HF4WK = Nothing
        FD.様式22HF42WK = Nothing
        FD.様式22HF43WK = Nothing
        '様23、様24（都道府県）
        FD.様式23HF01WK = Nothing
        FD.様式23HF012W = Nothing
        FD.様式23HF02WK = Nothing
        FD.様式23HF03WK = Nothing
        FD.様式23HF04WK = Nothing
        FD.様式23HF042W = Nothing
        FD.様式24HF1WK = Nothing
        FD.様式24HF2WK = Nothing
        FD.様式24HF01WK = Nothing
        FD.様式24HF012WK = Nothing
        FD.様式24HF013WK = Nothing
        FD.様式24HF02WK = Nothing
        FD.様式24HF03WK = Nothing
        FD.様式24HF032WK = Nothing
        FD.様式24HF04WK = Nothing
        FD.様式24HF042WK = Nothing
        FD.様式24HF043WK = Nothing

        FD.基盤安定表WK = Nothing

        '血友病　基本情報
        FD.様式1HWK = Nothing


        FD.読込選択表 = Nothing
        FD.保険者マスタ = Nothing

        ワーク削除 = True

    End Function
    ''' <summary>
    ''' For each 基様式選択表 row of the year whose NENDO/TCD/HCD has a CONTL work entry, copies the row
    ''' into 基選択表ログ with a timestamp. 区分 is '読込' when 新規 is 1 and '復元' otherwise; 読込処理 passes 2.
    ''' Exceptions are rethrown with a "基FPDLOG " prefix.
    ''' </summary>
    Private Function 基FPDLOG(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal 新規 As Integer) As Boolean
        Dim Str基Sqlstr As String = ""
        Dim 基Dr As OdbcDataReader = Nothing
        Dim 基Now_YMD As String
        Dim 基Now_Time As String
        Dim 基Ret As Integer

        ' The parsed Date is joined into the SQL through VB's default Date-to-String conversion.
        Dim 西暦 As Date = Date.Parse(NENDO)
        基Now_YMD = DateTime.Now.ToString("yyyy/MM/dd")
        基Now_Time = DateTime.Now.ToString("HH:mm:ss")

        基FPDLOG = False

        Try

            Str基Sqlstr = ""
            Str基Sqlstr = Str基Sqlstr & "SELECT *"
            Str基Sqlstr = Str基Sqlstr & " FROM  基様式選択表"
            Str基Sqlstr = Str基Sqlstr & " WHERE NENDO = '" & 西暦 & "'"
            基Dr = FD.DBC.ExecuteSql2(Str基Sqlstr)


            If 基Dr.HasRows Then
                Do While 基Dr.Read()
                    '読込対象データ存在チェック
                    If FD.ワーク有("1", "CONTL", "SEL", "NENDO=" & Date.Parse(基Dr("NENDO")).ToString("yyyyMMdd") & " AND TCD=" & Integer.Parse(基Dr("TCD")).ToString("00") & " AND HCD=" & Integer.Parse(基Dr("hCD")).ToString("000")) Then
                        Str基Sqlstr = ""
                        Str基Sqlstr = Str基Sqlstr & "INSERT INTO 基選択表ログ("
                        Str基Sqlstr = Str基Sqlstr & " 区分"
                        Str基Sqlstr = Str基Sqlstr & ",処理日付"
                        Str基Sqlstr = Str基Sqlstr & ",処理時刻"
                        Str基Sqlstr = Str基Sqlstr & ",NENDO"
                        Str基Sqlstr = Str基Sqlstr & ",TCD"
                        Str基Sqlstr = Str基Sqlstr & ",HCD"
                        Str基Sqlstr = Str基Sqlstr & ",Y02"
                        Str基Sqlstr = Str基Sqlstr & ",Y022"
                        Str基Sqlstr = Str基Sqlstr & ",Y023"
                        Str基Sqlstr = Str基Sqlstr & ",Y024"
                        Str基Sqlstr = Str基Sqlstr & ",Y01"
                        Str基Sqlstr = Str基Sqlstr & ",Y03"
                        Str基Sqlstr = Str基Sqlstr & ",Y021F"
                        Str基Sqlstr = Str基Sqlstr & ",Y022F"
                        Str基Sqlstr = Str基Sqlstr & ",Y023F"
                        Str基Sqlstr = Str基Sqlstr & ",Y024F"
                        Str基Sqlstr = Str基Sqlstr & ",Y021FN"
                        Str基Sqlstr = Str基Sqlstr & ",Y022FN"
                        Str基Sqlstr = Str基Sqlstr & ",Y023FN"
                        Str基Sqlstr = Str基Sqlstr & ",Y024FN"
                        Str基Sqlstr = Str基Sqlstr & ",Y025"
                        Str基Sqlstr = Str基Sqlstr & ",Y025F"
                        Str基Sqlstr = Str基Sqlstr & ",Y025FN"
                        Str基Sqlstr = Str基Sqlstr & ",様式合計"
                        Str基Sqlstr = Str基Sqlstr & ",最終様式"
                        Str基Sqlstr = Str基Sqlstr & ") Values ("
                        Str基Sqlstr = Str基Sqlstr & If(新規 = 1, "'読込'", "'復元'")
                        Str基Sqlstr = Str基Sqlstr & ",'" & 基Now_YMD & "'"
                        Str基Sqlstr = Str基Sqlstr & ",'" & 基Now_Time & "'"
                        ' NENDO and 最終様式 are quoted; the other values are inserted as they come
                        ' from the reader.
                        Str基Sqlstr = Str基Sqlstr & ",'" & 基Dr("NENDO") & "'"
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("TCD")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("HCD")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y02")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y022")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y023")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y024")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y01")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y03")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y021F")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y022F")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y023F")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y024F")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y021FN")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y022FN")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y023FN")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y024FN")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y025")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y025F")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("Y025FN")
                        Str基Sqlstr = Str基Sqlstr & "," & 基Dr("様式合計")
                        Str基Sqlstr = Str基Sqlstr & ",'" & 基Dr("最終様式") & "'"
                        Str基Sqlstr = Str基Sqlstr & ")"

                        基Ret = CInt(FD.DBC.ExecuteSql5(Str基Sqlstr))

                    End If

                Loop

            End If

        Catch ex As Exception
            Throw New Exception("基FPDLOG " + ex.Message, ex)

        Finally
            ' The reader is disposed on both the normal and the error path.
            If 基Dr IsNot Nothing Then
                基Dr.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Scans the columns of 基盤安定表WK, where row 1 is the prefecture number. For the first prefecture
    ''' with a CONTL entry it writes an all-zero total row with 保険者番号 0, then stops. It returns True
    ''' only when such a row was processed, and rethrows errors with an "F基安定計1 " prefix.
    ''' </summary>
    Private Function F基安定計1(ByVal FD As FPDCLASSck, ByVal NENDO As String) As Boolean
        Dim Str基Sqlstr As String = ""
        Dim 計1On As Boolean
        Dim 基Ret As Integer

        F基安定計1 = False


        Try

            Dim 基盤nendo As String
            基盤nendo = Date.Parse(NENDO).ToString("yyyyMMdd")

            ' GetLength(1) is the column count, so this throws if 基盤安定表WK is still Nothing, and
            ' the exception is rethrown with the prefix.
            For 基盤IDX As Integer = 0 To FD.基盤安定表WK.GetLength(1) - 1
                計1On = FD.ワーク有("1", "CONTL", "SEL", "NENDO=" & 基盤nendo & " AND TCD=" & FD.基盤安定表WK(1, 基盤IDX))

                If 計1On Then
                    Str基Sqlstr = ""

                    Str基Sqlstr = Str基Sqlstr & "INSERT INTO 基盤安定表計("
                    Str基Sqlstr = Str基Sqlstr & " 年度"
                    Str基Sqlstr = Str基Sqlstr & ",都道府県番号"
                    Str基Sqlstr = Str基Sqlstr & ",保険者番号"
                    Str基Sqlstr = Str基Sqlstr & ",X01"
                    Str基Sqlstr = Str基Sqlstr & ",件数0101"
                    Str基Sqlstr = Str基Sqlstr & ",件数0102"
                    Str基Sqlstr = Str基Sqlstr & ",件数0103"
                    Str基Sqlstr = Str基Sqlstr & ",件数0104"
                    Str基Sqlstr = Str基Sqlstr & ",件数0105"
                    Str基Sqlstr = Str基Sqlstr & ",件数0106"
                    Str基Sqlstr = Str基Sqlstr & ",件数0107"
                    Str基Sqlstr = Str基Sqlstr & ",件数0108"
                    Str基Sqlstr = Str基Sqlstr & ",件数0109"
                    Str基Sqlstr = Str基Sqlstr & ",件数0110"
                    Str基Sqlstr = Str基Sqlstr & ",件数0111"
                    Str基Sqlstr = Str基Sqlstr & ",件数0112"
                    Str基Sqlstr = Str基Sqlstr & ",件数0201"
                    Str基Sqlstr = Str基Sqlstr & ",件数0202"
                    Str基Sqlstr = Str基Sqlstr & ",件数0203"
                    Str基Sqlstr = Str基Sqlstr & ",件数0204"
                    Str基Sqlstr = Str基Sqlstr & ",件数0205"
                    Str基Sqlstr = Str基Sqlstr & ",件数0206"
                    Str基Sqlstr = Str基Sqlstr & ",件数0207"
                    Str基Sqlstr = Str基Sqlstr & ",件数0208"
                    Str基Sqlstr = Str基Sqlstr & ",件数0209"
                    Str基Sqlstr = Str基Sqlstr & ",件数0210"
                    Str基Sqlstr = Str基Sqlstr & ",件数0211"
                    Str基Sqlstr = Str基Sqlstr & ",件数0212"
                    Str基Sqlstr = Str基Sqlstr & ",X0401"
                    Str基Sqlstr = Str基Sqlstr & ",X0402"
                    Str基Sqlstr = Str基Sqlstr & ",X0403"
                    Str基Sqlstr = Str基Sqlstr & ",X0404"
                    Str基Sqlstr = Str基Sqlstr & ",X0405"
                    Str基Sqlstr = Str基Sqlstr & ",X0406"
                    Str基Sqlstr = Str基Sqlstr & ",X04_7"
                    Str基Sqlstr = Str基Sqlstr & ",X04_8"
                    Str基Sqlstr = Str基Sqlstr & ",X0501"
                    Str基Sqlstr = Str基Sqlstr & ",X0502"
                    Str基Sqlstr = Str基Sqlstr & ",X0503"
                    Str基Sqlstr = Str基Sqlstr & ",X0504"
                    Str基Sqlstr = Str基Sqlstr & ",X0505"
                    Str基Sqlstr = Str基Sqlstr & ",X0506"
                    Str基Sqlstr = Str基Sqlstr & ",X05_7"
                    Str基Sqlstr = Str基Sqlstr & ",X05_8"
                    Str基Sqlstr = Str基Sqlstr & ",X0601"
                    Str基Sqlstr = Str基Sqlstr & ",X0602"
                    Str基Sqlstr = Str基Sqlstr & ",X0603"
                    Str基Sqlstr = Str基Sqlstr & ",X0604"
                    Str基Sqlstr = Str基Sqlstr & ",X0605"
                    Str基Sqlstr = Str基Sqlstr & ",X0606"
                    Str基Sqlstr = Str基Sqlstr & ",X06_7"
                    Str基Sqlstr = Str基Sqlstr & ",X06_8"
                    Str基Sqlstr = Str基Sqlstr & ",X0701"
                    Str基Sqlstr = Str基Sqlstr & ",X0702"
                    Str基Sqlstr = Str基Sqlstr & ",X0703"
                    Str基Sqlstr = Str基Sqlstr & ",X0704"
                    Str基Sqlstr = Str基Sqlstr & ",X0705"
                    Str基Sqlstr = Str基Sqlstr & ",X0706"
                    Str基Sqlstr = Str基Sqlstr & ",X07_7"
                    Str基Sqlstr = Str基Sqlstr & ",X07_8"
                    Str基Sqlstr = Str基Sqlstr & ",X0801"
                    Str基Sqlstr = Str基Sqlstr & ",X0802"
                    Str基Sqlstr = Str基Sqlstr & ",X0803"
                    Str基Sqlstr = Str基Sqlstr & ",X0804"
                    Str基Sqlstr = Str基Sqlstr & ",X0805"
                    Str基Sqlstr = Str基Sqlstr & ",X0806"
                    Str基Sqlstr = Str基Sqlstr & ",X08_7"
                    Str基Sqlstr = Str基Sqlstr & ",X08_8"
                    Str基Sqlstr = Str基Sqlstr & ",X0901"
                    Str基Sqlstr = Str基Sqlstr & ",X0902"
                    Str基Sqlstr = Str基Sqlstr & ",X0903"
                    Str基Sqlstr = Str基Sqlstr & ",X0904"
                    Str基Sqlstr = Str基Sqlstr & ",X0905"
                    Str基Sqlstr = Str基Sqlstr & ",X0906"
                    Str基Sqlstr = Str基Sqlstr & ",X09_7"
                    Str基Sqlstr = Str基Sqlstr & ",X09_8"
                    Str基Sqlstr = Str基Sqlstr & ",X10"
                    Str基Sqlstr = Str基Sqlstr & ") Values ("
                    ' 年度 receives NENDO exactly as passed, while the CONTL check above uses its
                    ' yyyyMMdd form.
                    Str基Sqlstr = Str基Sqlstr & " '" & NENDO & "'"
                    Str基Sqlstr = Str基Sqlstr & "," & FD.基盤安定表WK(1, 基盤IDX)
                    Str基Sqlstr = Str基Sqlstr & ",0"
                    Str基Sqlstr = Str基Sqlstr & ",''"

                    ' The 72 zeros cover 件数0101 to 件数0212 (24 columns) and X04 to X09 with eight
                    ' columns each (48). The extra zero after the loop is X10, so the values line
                    ' up with the 76 listed columns.
                    For 基Ct As Integer = 1 To 72
                        Str基Sqlstr = Str基Sqlstr & ",0"
                    Next 基Ct
                    Str基Sqlstr = Str基Sqlstr & ",0"

                    Str基Sqlstr = Str基Sqlstr & ")"
                    ' When the insert reports no row written, the existing total row for this
                    ' year, prefecture and 保険者番号 0 is reset to the same zero values instead.
                    If CInt(FD.DBC.ExecuteSql5(Str基Sqlstr)) <= 0 Then

                        Str基Sqlstr = ""
                        Str基Sqlstr = Str基Sqlstr & "UPDATE 基盤安定表計 SET "
                        Str基Sqlstr = Str基Sqlstr & " X01 = ''"
                        Str基Sqlstr = Str基Sqlstr & ",件数0101 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0102 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0103 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0104 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0105 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0106 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0107 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0108 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0109 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0110 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0111 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0112 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0201 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0202 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0203 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0204 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0205 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0206 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0207 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0208 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0209 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0210 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0211 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",件数0212 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0401 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0402 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0403 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0404 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0405 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0406 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X04_7 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X04_8 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0501 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0502 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0503 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0504 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0505 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0506 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X05_7 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X05_8 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0601 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0602 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0603 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0604 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0605 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0606 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X06_7 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X06_8 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0701 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0702 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0703 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0704 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0705 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0706 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X07_7 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X07_8 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0801 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0802 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0803 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0804 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0805 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0806 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X08_7 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X08_8 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0901 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0902 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0903 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0904 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0905 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X0906 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X09_7 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X09_8 = 0"
                        Str基Sqlstr = Str基Sqlstr & ",X10 = 0"

                        Str基Sqlstr = Str基Sqlstr & " WHERE 年度         = '" & NENDO & "'"
                        Str基Sqlstr = Str基Sqlstr & "   AND 都道府県番号 =  " & FD.基盤安定表WK(1, 基盤IDX)
                        Str基Sqlstr = Str基Sqlstr & "   AND 保険者番号   = 0"

                        基Ret = CInt(FD.DBC.ExecuteSql5(Str基Sqlstr))
                    End If
                    ' Only the first matching prefecture is processed; the rest of the array is
                    ' not scanned.
                    F基安定計1 = True
                    Exit For
                End If

            Next 基盤IDX

        Catch ex As Exception
            Throw New Exception("F基安定計1 " + ex.Message, ex)

        End Try
    End Function

End Class
