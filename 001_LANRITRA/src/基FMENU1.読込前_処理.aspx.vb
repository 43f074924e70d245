' Reads the ﾈｯﾄﾜｰｸＦ rows flagged for loading and extracts each uploaded archive into a timestamped
' folder under the work path. LZH archives go through an external LHA32.EXE and ZIP archives
' through ZipFile. From the second archive on, the extracted files are merged into the first
' folder by concatenating files with the same name. Each filled CONTLWK entry's year and
' prefecture code is then checked against the screen values, and mismatches are logged without
' stopping the run. The archive list, paths and CONTLWK are stored in session under "基FMENU1R" for
' the report step. Helpers stamp report dates on 調状況Ｆ, set form flags from 基様式選択表 and screen file
' names.
Option Strict Off
Imports System.Data.Odbc
Imports System.Math
Imports System.Web
Imports System.Web.UI
Imports CHKIB.ClsCom

Partial Public Class 基FMENU1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns True only when at least one archive was extracted, CHCONTL passed 基CNT1入 and the
    ''' session hand-off finished. Every other path leaves False and sets MSG_STR/MSG_KBN, or shows
    ''' the exception message from the Catch. The session check before the Try exits without
    ''' reaching Finally.
    ''' </summary>
    Private Function 読込前_処理() As Boolean
        Dim FD As New FPDCLASSck
        Dim DB_Open As Boolean = False
        Dim Sql_Tran As Boolean = False
        Dim strSQL As String = ""
        Dim WKEN As OdbcDataReader = Nothing
        Dim upPath As String = System.Configuration.ConfigurationManager.AppSettings("UpPath")
        Dim wkPath As String = System.Configuration.ConfigurationManager.AppSettings("WorkPath")
        ' Val turns non-numeric text into 0 and the value is then padded, e.g. "3" becomes "03"
        ' and an HCD of "7" becomes "007"; these padded forms appear in folder names and in the
        ' prefecture comparison below.
        Dim TCD_Value As String = Val(TCD_SV.Value).ToString("00")
        Dim HCD_Value As String = Val(HCD_SV.Value).ToString("000")
        'ＰＣＤｉｒへにフォルダーを作成 保険者番号必要
        Dim pfold1 As String = "IN_" & TCD_Value & HCD_Value & "_" & Date.Now.ToString("yyyyMMdd") & "_" & Date.Now.ToString("HHmmss") & Date.Now.Millisecond.ToString("000")
        ' Folder is the extraction target for the current archive. The first archive extracts
        ' straight into pfold1 (shaped like IN_03007_yyyyMMdd_HHmmssfff), which collects the
        ' merged result, and each later archive gets its own fresh folder.
        Dim Folder As String = ""
        Dim sr1 As System.IO.StreamReader
        Dim sr2 As System.IO.StreamReader
        Dim sw As System.IO.StreamWriter
        ' Code page 932 (Shift_JIS) is used for both reading and rewriting merged files, matching
        ' the shift_jis name encoding used for ZIP extraction.
        Dim encS As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim buf1 As String = ""
        Dim buf2 As String = ""
        Dim errcnt As Integer = 0
        Dim KILLBUF() As String = Nothing
        ' KILLCNT starts at -1 and is raised once per archive recorded, so -1 after the loop means
        ' nothing was extracted. KILLBUF holds the archive names in the same order.
        Dim KILLCNT As Integer = -1

        ' A one-element placeholder keeps KILLBUF from being Nothing. ReDim Preserve later resizes
        ' it to KILLCNT + 1 entries.
        KILLBUF = New String(0) {}

        読込前_処理 = False

        ' In mode 運用 "1" the archive comes from an upload held in session, and without it the
        ' function returns False before any DB work. The entry is removed once copied, so it is
        ' used only once.
        If Session("基FMENU1_FILE") Is Nothing And 運用.Value = "1" Then
            Exit Function
        Else
            If Session("基FMENU1_FILE") IsNot Nothing Then
                ky.UPFILE = CType(Session("基FMENU1_FILE"), cls共有.tag_FILE())
                Session.Remove("基FMENU1_FILE")
            End If
        End If

        Try
            ' Falls back to the "kokuho" DSN when the session holds none.
            Dim dsn As String = "kokuho"
            If Session("DSN") IsNot Nothing Then
                dsn = CStr(Session("DSN"))
            End If
            FD.Open(dsn)
            '通常データベースオープン

            DB_Open = True

            'トランザクション処理開始
            FD.DBC.BeginTransaction()
            ' Sql_Tran marks the open transaction so the Catch rolls back only after
            ' BeginTransaction succeeded.
            Sql_Tran = True

            FD.CONTLWK = Nothing
            FD.CONTL = Nothing
            FD.入力WK = Nothing

            'アップされたファイルの一覧を取得

            strSQL &= "SELECT * FROM ﾈｯﾄﾜｰｸＦ"
            ' Picks the rows flagged 読込Ｆ = 1 for this prefecture, year and DIV 'K' with HCD
            ' between 1 and 887, in HCD order. That order decides which archive fills pfold1 first
            ' and therefore the order of concatenated content.
            strSQL &= " WHERE TCD = " & Val(TCD_SV.Value)
            strSQL &= " AND HCD >= 1 AND HCD <= 887"
            strSQL &= " AND NENDO = '" & 年度_SV.Value.Replace("'", "''") & "'"
            strSQL &= " AND DIV='K'"
            strSQL &= " AND 読込Ｆ = 1"
            strSQL &= " ORDER BY HCD ASC"
            WKEN = FD.DBC.ExecuteSql2(strSQL)

            ' With no flagged rows the user is asked to choose an insurer; Finally still closes
            ' the connection.
            If WKEN.HasRows = False Then
                MSG_STR.Value = "保険者を選択して下さい。"
                MSG_KBN.Value = "1"
                Exit Function
            End If

            Folder = pfold1

            Do While WKEN.Read()

                Dim zipFileName As String = ""
                If 運用.Value = "1" Then
                    zipFileName = ky.UPFILE(0).FNAME
                Else
                    zipFileName = CStr(WKEN("圧縮ファイル"))
                End If

                ' The name is checked before it is joined into paths and the LHA command line. A
                ' bad name throws, and the Catch rolls back and shows the message.
                If Not ファイル名確認(zipFileName) Then
                    Throw New ArgumentException("ファイル名が正しくありません。")
                End If

                '複数読込
                If KILLCNT > -1 Then
                    ' The 100 ms pause makes the millisecond stamp differ from the previous
                    ' folder's before the second and later archives get their own folder name.
                    System.Threading.Thread.Sleep(100)
                    Folder = "IN_" & TCD_Value & HCD_Value & "_" & Date.Now.ToString("yyyyMMdd") & "_" & Date.Now.ToString("HHmmss") & Date.Now.Millisecond.ToString("000")
                End If

                ' The extension is compared case-insensitively. A name shorter than four
                ' characters makes Substring throw into the Catch.
                If zipFileName.Substring(zipFileName.Length - 4, 4).ToLower().Equals(".lzh") Then

                    ' The command and switch strings are passed to LHA32.EXE exactly as written,
                    ' each wrapped in quotes like the paths.
                    Dim option1 As String = """e"""
                    Dim option2 As String = """-a1 -r2 -jp0 -c1 -m1 -n1"""
                    Dim fname As String = ""

                    If 運用.Value = "1" Then
                        fname = """" & wkPath & "\" & ky.UPFILE(0).FNAME & """"
                    Else
                        fname = """" & upPath & "\" & WKEN("圧縮ファイル") & """"
                    End If

                    Dim folder1 As String = """" & wkPath & "\" & Folder & """"

                    ' Runs LHA32.EXE from the site's bin folder and waits for it to finish. A
                    ' nonzero exit code is counted and logged, and Continue Do skips the KILLBUF
                    ' entry. A failed first archive therefore leaves KILLCNT at -1, and the next
                    ' archive still targets pfold1.
                    Using objProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start(System.Web.HttpContext.Current.Server.MapPath("./") & "/bin/LHA32.EXE", option1 & " " & option2 & " " & fname & " " & folder1)
                    objProcess.WaitForExit()

                    If objProcess.ExitCode <> 0 Then
                        errcnt = errcnt + 1
                        If 運用.Value = "1" Then
                            Call cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, HNAME.Text, "保険基盤", "データ入力：LHA解凍エラー:" & WKEN("圧縮ファイル"), "")
                        Else
                            Call cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, TNAME.Text, "保険基盤", "データ入力：LHA解凍エラー:" & WKEN("圧縮ファイル"), "")
                        End If
                        Continue Do
                    End If
                    End Using

                End If

                If zipFileName.Substring(zipFileName.Length - 4, 4).ToLower().Equals(".zip") Then
                    ' This starting value is replaced in both branches below.
                    Dim SorceFileName As String = upPath & zipFileName
                    Dim destinationDirectoryName As String = wkPath & "\" & Folder

                    If 運用.Value = "1" Then
                        SorceFileName = wkPath & "\" & ky.UPFILE(0).FNAME
                    Else
                        SorceFileName = upPath & "\" & WKEN("圧縮ファイル")
                    End If

                    ' Entry names are decoded as Shift_JIS. ExtractToDirectory throws if a target
                    ' file already exists, and any exception aborts the whole run through the
                    ' Catch.
                    System.IO.Compression.ZipFile.ExtractToDirectory(SorceFileName, destinationDirectoryName, System.Text.Encoding.GetEncoding("shift_jis"))

                End If

                'KILL対象設定
                KILLCNT = KILLCNT + 1
                ' KILLBUF grows by one for each archive that gets past extraction. Its final
                ' length is KILLCNT + 1, and KILLCNT itself is passed on as IN_CNT.
                ReDim Preserve KILLBUF(KILLCNT)
                If 運用.Value = "1" Then
                    KILLBUF(KILLCNT) = ky.UPFILE(0).FNAME
                Else
                    KILLBUF(KILLCNT) = CStr(WKEN("圧縮ファイル"))
                End If

                '重複ファイル時の対応
                If KILLCNT > 0 Then
                    ' From the second archive on, every file in its folder, searched recursively
                    ' but matched by bare name, is merged into the root of pfold1. Example:
                    ' archive 1 gives CHCONTL with rows A and archive 2 gives CHCONTL with rows B,
                    ' so pfold1\CHCONTL ends up as A followed by B. The per-archive folder is then
                    ' deleted.
                    Dim dir As New System.IO.DirectoryInfo(System.IO.Path.Combine(wkPath, Folder)) '対象のフォルダ指定
                    For Each file As System.IO.FileInfo In dir.EnumerateFiles("*.*", System.IO.SearchOption.AllDirectories)
                        'ファイルが存在している場合は連結
                        If System.IO.File.Exists(System.IO.Path.Combine(wkPath, pfold1, file.Name)) Then
                            sr1 = New System.IO.StreamReader(wkPath & "\" & pfold1 & "\" & file.Name, encS)
                            buf1 = sr1.ReadToEnd()
                            sr1.Close()
                            ' The old file is deleted, so the append-mode writer below creates a
                            ' fresh file holding exactly buf1 followed by buf2.
                            System.IO.File.Delete(System.IO.Path.Combine(wkPath, pfold1, file.Name))

                            sr2 = New System.IO.StreamReader(file.FullName, encS)
                            buf2 = sr2.ReadToEnd()
                            sr2.Close()

                            sw = New System.IO.StreamWriter(wkPath & "\" & pfold1 & "\" & file.Name, True, encS)
                            sw.Write(buf1 & buf2)
                            sw.Close()
                        Else
                            System.IO.File.Copy(file.FullName, wkPath & "\" & pfold1 & "\" & file.Name)
                        End If
                    Next
                    '解凍したフォルダを削除
                    System.IO.Directory.Delete(wkPath & "\" & Folder, True)
                End If

            Loop

            ' The reader is released before WKEN is reused for the 保険者マスタ lookups below.
            WKEN.Dispose()

            If KILLCNT > -1 Then

                '症状詳記情報連結解除
                FD.WORK_SET("0")


                ' pfold1\CHCONTL must pass 基CNT1入. A False result ends the run with a message
                ' saying this is not municipal insurance-base data.
                If FD.基CNT1入(IO.Path.Combine(wkPath, pfold1, "CHCONTL")) = False Then
                    MSG_STR.Value = "保険基盤（市町村）のデータではありません。確認して下さい。"
                    MSG_KBN.Value = "1"
                    読込前_処理 = False
                    Exit Function

                End If
                FD.基CNT2入(IO.Path.Combine(wkPath, pfold1, "CHCONTL"))

                'バルクインサートへ転送
                For i As Integer = 0 To FD.CONTLWK.GetLength(1) - 1
                    If FD.CONTLWK(0, i) = "" Then Exit For

                    ' cd is filled only by the year-check lookup, so the prefecture log below
                    ' names the insurer only when the year also mismatched.
                    Dim cd As String = ""

                    '年度取得
                    '支部名取得
                    If Date.Parse(年度_SV.Value).ToString("yyyy") <> CStr(2000 + Val(FD.CONTLWK(0, i).Substring(5, 2))) Then
                        errcnt = errcnt + 1

                        strSQL = ""
                        strSQL &= "SELECT HNM FROM 保険者マスタ"
                        strSQL &= " WHERE TCD = " & Val(FD.CONTLWK(0, i).Substring(7, 2))
                        strSQL &= "   AND HCD = " & Val(FD.CONTLWK(0, i).Substring(9, 3))
                        WKEN = FD.DBC.ExecuteSql2(strSQL)
                        If WKEN.HasRows = True Then
                            WKEN.Read()
                            cd = CStr(WKEN("HNM"))
                        End If
                        WKEN.Close()
                        WKEN.Dispose()
                        Call cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, cd, "保険基盤", "データ入力：年度エラー:" & FD.CONTLWK(0, i), "")
                        '続行
                    End If

                    '都道府県取得

                    If TCD_Value <> FD.CONTLWK(0, i).Substring(7, 2) Then
                        errcnt = errcnt + 1

                        Call cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, cd, "保険基盤", "データ入力：都道府県番号エラー:" & FD.CONTLWK(0, i), "")
                        '続行
                    End If

                Next

                'ファイル更新
                FD.CNTWK更()
                'レポート入力用
                Call ky.FMENU1R.Initialize()
                ' The report step receives the archive names, the index of the last archive, the
                ' work path, the merge folder and CONTLWK. Any earlier 基FMENU1R session entry is
                ' replaced.
                ky.FMENU1R.KILLBUF = KILLBUF
                ky.FMENU1R.IN_CNT = KILLCNT
                ky.FMENU1R.pPath = wkPath
                ky.FMENU1R.pFold1 = pfold1
                ky.FMENU1R.CONTLWK = FD.CONTLWK
                If Session("基FMENU1R") IsNot Nothing Then
                    Session.Remove("基FMENU1R")
                End If
                Session.Add("基FMENU1R", ky.FMENU1R)

                読込前_処理 = True

            Else
                ' Here no archive was recorded, so errcnt counts the LZH extractions that failed.
                If errcnt > 0 Then
                    MSG_STR.Value = "読込に失敗しました。"
                    MSG_KBN.Value = "1"
                    Exit Function
                End If

                MSG_STR.Value = "処理を中断しました。"
                MSG_KBN.Value = "1"
                読込前_処理 = False
            End If


        Catch ex As Exception
            ' Logs the failure under the insurer name in mode "1" or the prefecture name
            ' otherwise. It then rolls back only if a transaction began, deletes the pfold1 merge
            ' folder and shows the exception text.
            If 運用.Value = "1" Then
                Call cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, HNAME.Text, "保険基盤", "データ入力処理（失敗）", "")
            Else
                Call cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, TNAME.Text, "保険基盤", "データ入力処理（失敗）", "")
            End If
            If Sql_Tran = True Then
                Sql_Tran = False
                FD.DBC.RollbackTransaction()
            End If
            If System.IO.Directory.Exists(System.IO.Path.Combine(wkPath, pfold1)) = True Then
                System.IO.Directory.Delete(System.IO.Path.Combine(wkPath, pfold1), True)
            End If
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            読込前_処理 = False
        Finally
            ' DB_Open keeps Close from running when Open itself failed.
            If DB_Open Then
                FD.Close()
            End If
            '実行中 Hide
            実行中.Hide()
        End Try

    End Function

    ''' <summary>
    ''' For each 調状況Ｆ row matching the year, prefecture, insurer and DIV 'K', copies its ﾌﾛｯﾋﾟｨＦ
    ''' value into 完了Ｆ and stamps the report date and time. The UPDATE is keyed on the row's own
    ''' NENDO/TCD/HCD/DIV. Any error is rethrown with the function name prefixed.
    ''' </summary>
    Private Function 基SFPD1(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String, ByVal HCD As String) As Boolean

        Dim r_rec As System.Data.Odbc.OdbcDataReader = Nothing
        Dim nwstr As String = ""
        Dim rtn As Integer
        基SFPD1 = False

        Dim 日付 As String = Date.Now.ToString("yyyy/MM/dd")
        Dim 時間 As String = Date.Now.ToString("HH:mm:ss")

        Try
            nwstr = ""
            nwstr &= "SELECT * FROM 調状況Ｆ"
            nwstr &= " WHERE NENDO = '" & NENDO.Replace("'", "''") & "'"
            nwstr &= "   AND TCD   =  " & Val(TCD)
            nwstr &= "   AND HCD   =  " & Val(HCD)
            nwstr &= "   AND DIV   =  'K'"
            r_rec = FD.DBC.ExecuteSql2(nwstr)

            If r_rec.HasRows Then
                While r_rec.Read()
                    nwstr = ""
                    nwstr &= "UPDATE 調状況Ｆ SET "
                    nwstr &= " 完了Ｆ   = " & r_rec("ﾌﾛｯﾋﾟｨＦ")
                    ' Date.Today and ToLongTimeString are turned into text with the server's
                    ' culture settings, so the stored format follows that culture.
                    nwstr &= ",報告日付 = '" & Date.Today & "'"
                    nwstr &= ",報告時間 = '" & Date.Now.ToLongTimeString() & "'"
                    nwstr &= " WHERE NENDO = '" & r_rec("NENDO") & "'"
                    nwstr &= "   AND TCD = " & r_rec("TCD")
                    nwstr &= "   AND HCD = " & r_rec("HCD")
                    nwstr &= "   AND DIV = '" & r_rec("DIV") & "'"
                    rtn = FD.DBC.ExecuteSql5(nwstr)
                End While
            End If

            基SFPD1 = True
        Catch ex As Exception
            Throw New Exception("基SFPD1 " & ex.Message, ex)
        Finally
            If r_rec IsNot Nothing Then
                r_rec.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Uses the same row selection as 基SFPD1 but refreshes only 報告日付 and 報告時間, leaving 完了Ｆ
    ''' untouched.
    ''' </summary>
    Private Function 基SFPD1_HYMD(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String, ByVal HCD As String) As Boolean

        Dim r_rec As System.Data.Odbc.OdbcDataReader = Nothing
        Dim nwstr As String = ""
        Dim rtn As Integer

        基SFPD1_HYMD = False

        Dim 日付 As String = Date.Now.ToString("yyyy/MM/dd")
        Dim 時間 As String = Date.Now.ToString("HH:mm:ss")

        Try
            nwstr = ""
            nwstr &= "SELECT * FROM 調状況Ｆ"
            nwstr &= " WHERE NENDO = '" & NENDO.Replace("'", "''") & "'"
            nwstr &= "   AND TCD   =  " & Val(TCD)
            nwstr &= "   AND HCD   =  " & Val(HCD)
            nwstr &= "   AND DIV   =  'K'"
            r_rec = FD.DBC.ExecuteSql2(nwstr)

            If r_rec.HasRows Then
                While r_rec.Read()
                    nwstr = ""
                    nwstr &= "UPDATE 調状況Ｆ SET "
                    nwstr &= " 報告日付 = '" & Date.Today & "'"
                    nwstr &= ",報告時間 = '" & Date.Now.ToLongTimeString() & "'"
                    nwstr &= " WHERE NENDO = '" & r_rec("NENDO") & "'"
                    nwstr &= "   AND TCD = " & r_rec("TCD")
                    nwstr &= "   AND HCD = " & r_rec("HCD")
                    nwstr &= "   AND DIV = '" & r_rec("DIV") & "'"
                    rtn = FD.DBC.ExecuteSql5(nwstr)
                End While
            End If

            基SFPD1_HYMD = True
        Catch ex As Exception
            Throw New Exception("基SFPD1_HYMD " & ex.Message, ex)
        Finally
            If r_rec IsNot Nothing Then
                r_rec.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets 選択(k) = 1 for each 基様式選択表 column that FD.Exist reports for this year, prefecture and
    ''' insurer. Entries not found are never reset to 0. The array needs at least 18 elements
    ''' because index 17 is written, and the D variants use 15, 16 and 17 rather than following
    ''' their letters.
    ''' </summary>
    Private Function 様式選択(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String, ByVal HCD As String, ByRef 選択() As Integer) As Boolean

        様式選択 = False

        Try

            '新症状詳記様式 様式A  20180727
            If FD.Exist(1, 1, "基様式選択表", "Y02", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(1) = 1
            End If

            '新症状詳記様式 様式B  20180727
            If FD.Exist(1, 1, "基様式選択表", "Y022", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(2) = 1
            End If

            '新症状詳記様式 様式C  20180727
            If FD.Exist(1, 1, "基様式選択表", "Y023", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(3) = 1
            End If

            '新症状詳記様式 様式D  20180727
            If FD.Exist(1, 1, "基様式選択表", "Y024", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(15) = 1
            End If

            '新症状詳記様式 様式E  20180727
            If FD.Exist(1, 1, "基様式選択表", "Y025", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(4) = 1
            End If

            '委任状 様式A 
            If FD.Exist(1, 1, "基様式選択表", "Y01", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(5) = 1
            End If

            '委任状 様式B 
            If FD.Exist(1, 1, "基様式選択表", "Y03", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(6) = 1
            End If

            '症状詳記補助台帳A 
            If FD.Exist(1, 1, "基様式選択表", "Y021F", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(7) = 1
            End If

            '症状詳記補助台帳B 
            If FD.Exist(1, 1, "基様式選択表", "Y022F", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(8) = 1
            End If

            '症状詳記補助台帳C 
            If FD.Exist(1, 1, "基様式選択表", "Y023F", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(9) = 1
            End If

            '症状詳記補助台帳D 
            If FD.Exist(1, 1, "基様式選択表", "Y024F", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(16) = 1
            End If

            '症状詳記補助台帳E 
            If FD.Exist(1, 1, "基様式選択表", "Y025F", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(10) = 1
            End If

            '症状詳記補助台帳A 白紙
            If FD.Exist(1, 1, "基様式選択表", "Y021FN", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(11) = 1
            End If

            '症状詳記補助台帳B 白紙
            If FD.Exist(1, 1, "基様式選択表", "Y022FN", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(12) = 1
            End If

            '症状詳記補助台帳C 白紙
            If FD.Exist(1, 1, "基様式選択表", "Y023FN", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(13) = 1
            End If

            '症状詳記補助台帳D 白紙
            If FD.Exist(1, 1, "基様式選択表", "Y024FN", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(17) = 1
            End If

            '症状詳記補助台帳E 白紙
            If FD.Exist(1, 1, "基様式選択表", "Y025FN", "NENDO='" & NENDO.Replace("'", "''") & "' AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD)) Then
                選択(14) = 1
            End If

            様式選択 = True
        Catch ex As Exception
            ' Wraps any failure with the function name and keeps the original exception as the
            ' inner one.
            Throw New Exception("様式選択 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Accepts a name only if it is non-empty, has no character that is invalid in file names (path
    ''' separators included) and is not "." or "..". This keeps it a single segment when joined to
    ''' upPath or wkPath.
    ''' </summary>
    Private Shared Function ファイル名確認(ByVal name As String) As Boolean
        Return Not String.IsNullOrEmpty(name) _
            AndAlso name.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) < 0 _
            AndAlso name <> "." AndAlso name <> ".."
    End Function

End Class
