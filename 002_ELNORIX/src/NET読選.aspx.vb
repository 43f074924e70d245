' Builds, for the year in NENDO and the division 読込DIV, the per-insurer rows of ﾈｯﾄﾜｰｸＦ that
' record which uploaded archive belongs to each insurer, and keeps a copy in the session. FSEARCH2
' takes its archives from the UpPath folder, and FSEARCH3 takes the single upload stored in the
' session. Both run the same steps inside one transaction: add any missing row for each 保険者マスタ
' insurer, clear the flags on every row for the year, mark the rows that match an archive, then
' commit. After the commit, rows with HCD 1 to 887 are read into NETWK_SV and stored as
' "NETWK_SAVE". Failures roll back and are reported through MSG_STR and MSG_KBN. GetWarekiYM,
' HIdukeWA, GetElapsedMonths and GetElapsedYears are date helpers that share no state with them.
Imports Microsoft.VisualBasic
Imports System.Net.Mail
Imports System.Data.Odbc
Imports System.Web.Security

Imports System.Data.SqlClient

Imports System.IO


Partial Public Class NET読選
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' ﾈｯﾄﾜｰｸＦに更新対象として残す保険者の保存、全県存在そうと再セット
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FSEARCH2() As Boolean

        ' Brings the year's 読込DIV ('M') rows of ﾈｯﾄﾜｰｸＦ in line with the upload folder in one transaction,
        ' then reloads them into NETWK_SV and the session.
        Dim SQLSTR As String = ""
        Dim db As New OdbcDbIf
        Dim OkConnect As Boolean = False
        Dim dbR As OdbcDataReader = Nothing
        ' msgKbn starts at 0 and becomes 2 when an archive's prefecture code differs from TCD_INI;
        ' any nonzero value at the end sets the mismatch message for the user.
        Dim msgKbn As Integer

        FSEARCH2 = False


        ' UpPath is read and the folder object built before the Try, so an error at this point is
        ' not caught by this method's Catch and no connection exists yet.
        Dim UpPath As String = System.Configuration.ConfigurationManager.AppSettings("UpPath")
        Dim p As New System.IO.DirectoryInfo(UpPath)
        Dim f As IEnumerable(Of System.IO.FileInfo)

        ' Matches 圧縮頭 (CHM)*.* in UpPath and in every subdirectory below it, in any case as Windows does.
        f = p.EnumerateFiles("*.*", System.IO.SearchOption.AllDirectories).Where(Function(x) x.Name.StartsWith(圧縮頭, StringComparison.OrdinalIgnoreCase))
        ' NETWk2 starts with one initialized element, and IDX2 starts at -1, so the first accepted
        ' file overwrites index 0 instead of being appended after it.
        Dim NETWk2(0) As tag_NETWK2
        NETWk2(0).Initialize()


        Try
            db.Connect("kokuho", "kokuho", "<db-password>", -1)
            OkConnect = True
            ' The master pass, the reset pass and the marking pass all run inside this one
            ' transaction, so an exception in any of them undoes all three through the Catch.
            db.BeginTransaction()

            '------------------------------------------------------------------------
            '●Net読選情報作成(ﾈｯﾄﾜｰｸF)
            '--ﾈｯﾄﾜｰｸF作成
            '------------------------------------------------------------------------
            '--未就学児、国制は事前にネットワークＦ作成
            '------------------------------------------------------------------------
            '削除処理は行わず、更新（必要ならば追加
            SQLSTR = ""
            ' Every insurer in 保険者マスタ gets a row for this NENDO and 読込DIV; existing rows are kept
            ' as they are.
            SQLSTR &= " SELECT * FROM 保険者マスタ"
            dbR = db.ExecuteSql2(SQLSTR, -1)
            If dbR.HasRows Then
                Do While dbR.Read()
                    SQLSTR = ""
                    SQLSTR &= " UPDATE ﾈｯﾄﾜｰｸＦ"
                    ' The UPDATE writes TCD back onto itself, so it changes no data; a count of 0
                    ' from ExecuteSql5 is taken to mean the row is missing, and an empty row is
                    ' then inserted with TUKI NULL and every flag 0.
                    SQLSTR &= "   SET TCD = " & dbR("TCD")
                    SQLSTR &= " WHERE TCD = " & dbR("TCD")
                    SQLSTR &= "   AND HCD = " & dbR("HCD")
                    SQLSTR &= "   AND DIV = '" & 読込DIV & "'"
                    SQLSTR &= "   AND NENDO = '" & NENDO.Value.Replace("'", "''") & "'"
                    If db.ExecuteSql5(SQLSTR, -1) = 0 Then
                        'データがなければ追加処理
                        SQLSTR = ""
                        SQLSTR &= "INSERT INTO ﾈｯﾄﾜｰｸＦ"
                        SQLSTR &= "(NENDO"
                        SQLSTR &= ",TUKI"
                        SQLSTR &= ",TCD"
                        SQLSTR &= ",HCD"
                        SQLSTR &= ",DIV"
                        SQLSTR &= ",存在有無"
                        SQLSTR &= ",圧縮ファイル"
                        SQLSTR &= ",圧縮有無"
                        SQLSTR &= ",読込Ｆ"
                        SQLSTR &= ",読込SEQ"
                        SQLSTR &= ",NENDOW"
                        SQLSTR &= ",TUKIW"
                        SQLSTR &= ") VALUES ("
                        SQLSTR &= "'" & NENDO.Value.Replace("'", "''") & "'"
                        SQLSTR &= ",NULL"
                        SQLSTR &= "," & dbR("TCD")
                        SQLSTR &= "," & dbR("HCD")
                        SQLSTR &= ",'" & 読込DIV & "'"
                        SQLSTR &= ",0"
                        SQLSTR &= ",''"
                        SQLSTR &= ",0"
                        SQLSTR &= ",0"
                        SQLSTR &= ",0"
                        SQLSTR &= ",''"
                        SQLSTR &= ",''"
                        SQLSTR &= ")"
                        db.ExecuteSql5(SQLSTR, -1)
                    End If
                Loop
            End If
            dbR.Dispose()

            Dim IDX2 As Integer = -1
            For Each file In f
                Dim FLPATH As String = file.Name
                ' File names are read by position: characters 3-4 are the prefecture code, 5-7 the
                ' insurer code and 8-11 the year. For example, "CHM271232024.zip" gives 27, 123
                ' and 2024. A name shorter than 12 characters is skipped before it is read.
                If FLPATH.Length < 12 Then
                    Continue For
                End If
                Dim WWYY = FLPATH.Substring(8, 4)
                Dim WTCD = FLPATH.Substring(3, 2)
                Dim WHCD = FLPATH.Substring(5, 3)
                '拡張子チェック
                If Not ((file.Name.Substring(file.Name.Length - 4, 4).ToLower).Equals(".lzh") Or (file.Name.Substring(file.Name.Length - 4, 4).ToLower).Equals(".zip")) Then
                    Continue For
                End If

                ' Val(TCD_INI.Value).ToString("00") pads the code to two digits, so TCD_INI "7"
                ' gives "07" and only names with "07" in that position pass. A mismatched file is
                ' logged with its name through cm.CyouLog_Put, counted in msgKbn and skipped.
                If WTCD <> Val(TCD_INI.Value).ToString("00") Then
                    cm.CyouLog_Put(userid.Value, NENDO.Value, NENDO.Value, TNM.Text, 業務名, "データ入力：都道府県番号違い:" & file.Name, "")
                    msgKbn = 2
                    Continue For
                End If

                IDX2 += 1
                ' ReDim Preserve grows the array by one slot for each accepted file and keeps the
                ' entries already collected.
                ReDim Preserve NETWk2(IDX2)
                NETWk2(IDX2).Initialize()

                NETWk2(IDX2).FULL_PATH = file.FullName

                NETWk2(IDX2).LZH_NAME = file.Name
                NETWk2(IDX2).FILE_DATE = DateTime.Parse(file.CreationTime).ToString("yyyy/MM/dd")

                With NETWk2(IDX2)
                    ' NENDO becomes the file's year followed by "/01/01". The marking UPDATE
                    ' matches that exact string against the NENDO column, so a file only marks a
                    ' row whose NENDO is stored in that form.
                    .NENDO = .LZH_NAME.Substring(8, 4) & "/01/01"
                    .TCD = .LZH_NAME.Substring(3, 2)
                    .HCD = .LZH_NAME.Substring(5, 3)
                End With

            Next


            '-----------------------------
            '--存在チェック
            SQLSTR = ""
            ' Reset pass: every row for this year and 読込DIV has 圧縮ファイル blanked and its flags set
            ' to 0, and 存在有無 is recomputed. Marks left by an earlier run therefore do not survive
            ' unless a matching archive is found again below.
            SQLSTR &= "SELECT * FROM ﾈｯﾄﾜｰｸＦ"
            SQLSTR &= " WHERE DIV = '" & 読込DIV & "'"
            SQLSTR &= "   AND NENDO = '" & NENDO.Value.Replace("'", "''") & "'"
            dbR = db.ExecuteSql2(SQLSTR, -1)
            If dbR.HasRows Then
                Do While dbR.Read()
                    Dim wZISSEKI As Integer = 0
                    SQLSTR = ""
                    SQLSTR &= "UPDATE ﾈｯﾄﾜｰｸＦ"
                    SQLSTR &= " SET 存在有無 = "
                    ' 存在有無 becomes 1 when Refer on 有無表, column TOTAL, for the row's NENDO, TCD and
                    ' HCD returns more than 0; otherwise it becomes 0.
                    If Refer(有無表, "TOTAL", "NENDO='" & dbR("NENDO") & "' AND TCD=" & dbR("TCD") & " AND HCD=" & dbR("HCD"), db, "") > 0 Then
                        wZISSEKI = 1
                    Else
                        wZISSEKI = 0
                    End If
                    SQLSTR &= wZISSEKI
                    SQLSTR &= ",圧縮ファイル  = ''"
                    SQLSTR &= ",圧縮有無      = 0"
                    SQLSTR &= ",読込Ｆ        = 0"
                    SQLSTR &= ",読込SEQ       = 0"
                    SQLSTR &= ",NENDOW        = ''"
                    SQLSTR &= ",TUKIW        = ''"
                    SQLSTR &= " WHERE TCD  = " & dbR("TCD")
                    SQLSTR &= "   AND HCD  = " & dbR("HCD")
                    SQLSTR &= "   AND NENDO = '" & dbR("NENDO") & "'"
                    SQLSTR &= "   AND DIV = '" & 読込DIV & "'"
                    db.ExecuteSql5(SQLSTR, -1)
                Loop
            End If

            ' Marking pass, run after the reset. Only entries whose TCD equals Val(TCD_INI.Value)
            ' and whose HCD is in 1 to 887 update a row. When two archives share a year, TCD and
            ' HCD, the later one in the array is the one left in 圧縮ファイル.
            For iX2 As Integer = 0 To NETWk2.Length - 1
                If NETWk2(iX2).TCD = Val(TCD_INI.Value) And
                    NETWk2(iX2).HCD >= 1 And NETWk2(iX2).HCD <= 887 Then
                    SQLSTR = ""
                    SQLSTR &= "UPDATE ﾈｯﾄﾜｰｸＦ"
                    Dim wZISSEKI As String = ""
                    SQLSTR &= " SET 存在有無 = "
                    If Refer(有無表, "TOTAL", "NENDO='" & NETWk2(iX2).NENDO.Replace("'", "''") & "' AND TCD=" & NETWk2(iX2).TCD & " AND HCD=" & NETWk2(iX2).HCD, db, "") > 0 Then
                        wZISSEKI = "1"
                    Else
                        wZISSEKI = "0"
                    End If
                    SQLSTR &= wZISSEKI
                    SQLSTR &= ",圧縮ファイル  = '" & NETWk2(iX2).LZH_NAME.Replace("'", "''") & "'"
                    SQLSTR &= ",圧縮有無      = 1"
                    SQLSTR &= ",読込Ｆ        = "
                    ' 読込Ｆ is 1 only when 存在有無 came out 0. A row whose TOTAL is already above 0
                    ' still records the archive name with 圧縮有無 1, but its 読込Ｆ stays 0.
                    If wZISSEKI = "0" Then
                        SQLSTR &= "1"
                    Else
                        SQLSTR &= "0"
                    End If
                    SQLSTR &= ",NENDOW        = ''"
                    SQLSTR &= ",TUKIW        = ''"
                    SQLSTR &= " WHERE TCD  = " & NETWk2(iX2).TCD
                    SQLSTR &= "   AND HCD  = " & NETWk2(iX2).HCD
                    SQLSTR &= "   AND NENDO = '" & NETWk2(iX2).NENDO.Replace("'", "''") & "'"
                    SQLSTR &= "   AND DIV = '" & 読込DIV & "'"
                    db.ExecuteSql5(SQLSTR, -1)
                End If
            Next
            dbR.Dispose()

            ' The commit comes before the reload, so the rows read back into NETWK_SV are the
            ' values just written.
            db.CommitTransaction()

            ' NETWK_SV is cut back to one element; when the query returns no rows, that single
            ' element is what gets stored in the session.
            ReDim NETWK_SV(0)

            SQLSTR = ""
            SQLSTR &= "SELECT * FROM ﾈｯﾄﾜｰｸＦ"
            SQLSTR &= " WHERE DIV = '" & 読込DIV & "'"
            SQLSTR &= "   AND NENDO = '" & NENDO.Value.Replace("'", "''") & "'"
            ' The same HCD range of 1 to 887 as the marking pass, ordered by HCD, so NETWK_SV
            ' lists the insurers in code order.
            SQLSTR &= "   AND HCD BETWEEN 1 AND 887"
            SQLSTR &= " ORDER BY HCD"
            dbR = db.ExecuteSql2(SQLSTR, -1)
            IDX2 = -1
            If dbR.HasRows Then
                Do While dbR.Read()
                    IDX2 += 1
                    ReDim Preserve NETWK_SV(IDX2)
                    With NETWK_SV(IDX2)
                        .NENDO = dbR("NENDO")
                        .TUKI = ""
                        .TCD = dbR("TCD")
                        .HCD = dbR("HCD")
                        ' HNM is looked up separately for each row from 保険者マスタ by TCD and HCD;
                        ' TUKI is always left empty.
                        .HNM = cm.Refer("保険者マスタ", "HNM", "TCD=" & dbR("TCD") & " AND HCD=" & dbR("HCD"), "")
                        .DIV = dbR("DIV")
                        .存在有無 = dbR("存在有無")
                        .圧縮ファイル = dbR("圧縮ファイル")
                        .圧縮有無 = dbR("圧縮有無")
                        .読込Ｆ = dbR("読込Ｆ")
                    End With
                Loop
            End If

            ' Removing the key before Add replaces any NETWK_SAVE left from an earlier call.
            If Not Session("NETWK_SAVE") Is Nothing Then Session.Remove("NETWK_SAVE")
            Session.Add("NETWK_SAVE", NETWK_SV)

            If Not msgKbn = 0 Then
                MSG_STR.Value = "年度または都道府県番号の違う報告データが有ります。" & vbCrLf & "ログ情報を確認してください。"
                MSG_KBN.Value = "1"
            End If

        Catch ex As Exception
            ' Any exception rolls back the transaction, puts ex.Message into the failure text and
            ' sets MSG_KBN to 1; the function then returns with its value still False.
            db.RollbackTransaction()
            MSG_STR.Value = "読込ファイル情報の作成に失敗しました。:" & ex.Message
            MSG_KBN.Value = "1"
            Exit Function
        Finally
            ' OkConnect is set only after Connect returns, so Disconnect is skipped when the
            ' connection itself failed.
            If OkConnect = True Then
                db.Disconnect()
            End If
        End Try

    End Function


    ''' <summary>
    ''' ﾈｯﾄﾜｰｸＦに更新対象として残す保険者の保存、全県存在そうと再セット
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FSEARCH3() As Boolean

        ' Runs the same reset and marking steps as FSEARCH2, but for the one upload held in the
        ' session under the key in 読込FILE. Only element 0 of ky.UPFILE is used, with MOTO as the
        ' archive name.
        Dim SQLSTR As String = ""
        Dim db As New OdbcDbIf
        Dim OkConnect As Boolean = False
        Dim dbR As OdbcDataReader = Nothing
        Dim msgKbn As Integer

        FSEARCH3 = False

        ' Without that session entry, the method returns False before any connection is opened.
        If Session(読込FILE) Is Nothing Then
            FSEARCH3 = False
            Exit Function
        End If

        ky.UPFILE = Session(読込FILE)

        Dim IDX2 As Integer = 0
        Dim resultFILE As cls共有.tag_FILE = ky.UPFILE(0)
        Dim NETWk2(0) As tag_NETWK2
        NETWk2(0).Initialize()

        Try
            db.Connect("kokuho", "kokuho", "<db-password>", -1)
            OkConnect = True
            db.BeginTransaction()

            '------------------------------------------------------------------------
            '●Net読選情報作成(ﾈｯﾄﾜｰｸF)
            '--ﾈｯﾄﾜｰｸF作成
            '------------------------------------------------------------------------
            '--未就学児、国制は事前にネットワークＦ作成
            '------------------------------------------------------------------------
            SQLSTR = ""
            ' As in FSEARCH2: a row is added for each master insurer that has none, using the
            ' self-assigning UPDATE's count of 0 as the signal.
            SQLSTR &= " SELECT * FROM 保険者マスタ"
            dbR = db.ExecuteSql2(SQLSTR, -1)
            If dbR.HasRows Then
                Do While dbR.Read()
                    SQLSTR = ""
                    SQLSTR &= " UPDATE ﾈｯﾄﾜｰｸＦ"
                    SQLSTR &= "   SET TCD = " & dbR("TCD")
                    SQLSTR &= " WHERE TCD = " & dbR("TCD")
                    SQLSTR &= "   AND HCD = " & dbR("HCD")
                    SQLSTR &= "   AND DIV = '" & 読込DIV & "'"
                    SQLSTR &= "   AND NENDO = '" & NENDO.Value.Replace("'", "''") & "'"
                    If db.ExecuteSql5(SQLSTR, -1) = 0 Then
                        'データがなければ追加処理
                        SQLSTR = ""
                        SQLSTR &= "INSERT INTO ﾈｯﾄﾜｰｸＦ"
                        SQLSTR &= "(NENDO"
                        SQLSTR &= ",TUKI"
                        SQLSTR &= ",TCD"
                        SQLSTR &= ",HCD"
                        SQLSTR &= ",DIV"
                        SQLSTR &= ",存在有無"
                        SQLSTR &= ",圧縮ファイル"
                        SQLSTR &= ",圧縮有無"
                        SQLSTR &= ",読込Ｆ"
                        SQLSTR &= ",読込SEQ"
                        SQLSTR &= ",NENDOW"
                        SQLSTR &= ",TUKIW"
                        SQLSTR &= ") VALUES ("
                        SQLSTR &= "'" & NENDO.Value.Replace("'", "''") & "'"
                        SQLSTR &= ",NULL"
                        SQLSTR &= "," & dbR("TCD")
                        SQLSTR &= "," & dbR("HCD")
                        SQLSTR &= ",'" & 読込DIV & "'"
                        SQLSTR &= ",0"
                        SQLSTR &= ",''"
                        SQLSTR &= ",0"
                        SQLSTR &= ",0"
                        SQLSTR &= ",0"
                        SQLSTR &= ",''"
                        SQLSTR &= ",''"
                        SQLSTR &= ")"
                        db.ExecuteSql5(SQLSTR, -1)
                    End If
                Loop
            End If
            dbR.Dispose()

            Dim IDX3 As Integer = -1

            ' There is no length or extension check here. A MOTO shorter than 12 characters makes
            ' Substring throw inside the Try, which rolls back and shows the failure message.
            Dim FLPATH As String = ky.UPFILE(0).MOTO
            Dim WWYY = FLPATH.Substring(8, 4)
            Dim WTCD = FLPATH.Substring(3, 2)
            Dim WHCD = FLPATH.Substring(5, 3)
            ' Unlike FSEARCH2, a prefecture mismatch is logged and flagged, but the file is still
            ' stored in NETWk2. It changes no row, because the marking loop requires TCD to equal
            ' Val(TCD_INI.Value).
            If WTCD <> Val(TCD_INI.Value).ToString("00") Then
                cm.CyouLog_Put(userid.Value, NENDO.Value, NENDO.Value, TNM.Text, 業務名, "データ入力：都道府県番号違い:" & ky.UPFILE(0).MOTO, "")
                msgKbn = 2
            End If

            IDX3 += 1
            ReDim Preserve NETWk2(IDX3)
            NETWk2(IDX3).Initialize()

            ' FULL_PATH joins PATH and MOTO with "\", and FILE_DATE is copied as given from CRDATE
            ' without reformatting.
            NETWk2(IDX3).FULL_PATH = ky.UPFILE(0).PATH & "\" & ky.UPFILE(0).MOTO

            NETWk2(IDX3).LZH_NAME = ky.UPFILE(0).MOTO
            NETWk2(IDX3).FILE_DATE = ky.UPFILE(0).CRDATE

            With NETWk2(IDX3)
                .NENDO = .LZH_NAME.Substring(8, 4) & "/01/01"
                .TCD = .LZH_NAME.Substring(3, 2)
                .HCD = .LZH_NAME.Substring(5, 3)
            End With

            '-----------------------------
            '--存在チェック
            SQLSTR = ""
            ' Reset pass: clears the flags and archive name on every row for the year and
            ' recomputes 存在有無 from 有無表, exactly as in FSEARCH2.
            SQLSTR &= "SELECT * FROM ﾈｯﾄﾜｰｸＦ"
            SQLSTR &= " WHERE DIV = '" & 読込DIV & "'"
            SQLSTR &= "   AND NENDO = '" & NENDO.Value.Replace("'", "''") & "'"
            dbR = db.ExecuteSql2(SQLSTR, -1)
            If dbR.HasRows Then
                Do While dbR.Read()
                    Dim wZISSEKI As Integer = 0
                    SQLSTR = ""
                    SQLSTR &= "UPDATE ﾈｯﾄﾜｰｸＦ"
                    SQLSTR &= " SET 存在有無 = "
                    If Refer(有無表, "TOTAL", "NENDO='" & dbR("NENDO") & "' AND TCD=" & dbR("TCD") & " AND HCD=" & dbR("HCD"), db, "") > 0 Then
                        wZISSEKI = 1
                    Else
                        wZISSEKI = 0
                    End If
                    SQLSTR &= wZISSEKI
                    SQLSTR &= ",圧縮ファイル  = ''"
                    SQLSTR &= ",圧縮有無      = 0"
                    SQLSTR &= ",読込Ｆ        = 0"
                    SQLSTR &= ",読込SEQ       = 0"
                    SQLSTR &= ",NENDOW        = ''"
                    SQLSTR &= ",TUKIW        = ''"
                    SQLSTR &= " WHERE TCD  = " & dbR("TCD")
                    SQLSTR &= "   AND HCD  = " & dbR("HCD")
                    SQLSTR &= "   AND NENDO = '" & dbR("NENDO") & "'"
                    SQLSTR &= "   AND DIV = '" & 読込DIV & "'"
                    db.ExecuteSql5(SQLSTR, -1)
                Loop
            End If

            ' NETWk2 holds exactly one entry here, so at most one row is marked.
            For iX2 As Integer = 0 To NETWk2.Length - 1
                If NETWk2(iX2).TCD = Val(TCD_INI.Value) And
                    NETWk2(iX2).HCD >= 1 And NETWk2(iX2).HCD <= 887 Then
                    SQLSTR = ""
                    SQLSTR &= "UPDATE ﾈｯﾄﾜｰｸＦ"
                    Dim wZISSEKI As String = ""
                    SQLSTR &= " SET 存在有無 = "
                    If Refer(有無表, "TOTAL", "NENDO='" & NETWk2(iX2).NENDO.Replace("'", "''") & "' AND TCD=" & NETWk2(iX2).TCD & " AND HCD=" & NETWk2(iX2).HCD, db, "") > 0 Then
                        wZISSEKI = "1"
                    Else
                        wZISSEKI = "0"
                    End If
                    SQLSTR &= wZISSEKI
                    SQLSTR &= ",圧縮ファイル  = '" & NETWk2(iX2).LZH_NAME.Replace("'", "''") & "'"
                    SQLSTR &= ",圧縮有無      = 1"
                    SQLSTR &= ",読込Ｆ        = "
                    ' Same rule as FSEARCH2: 読込Ｆ is 1 only when the insurer has no TOTAL above 0.
                    If wZISSEKI = "0" Then
                        SQLSTR &= "1"
                    Else
                        SQLSTR &= "0"
                    End If
                    SQLSTR &= ",NENDOW        = ''"
                    SQLSTR &= ",TUKIW        = ''"
                    SQLSTR &= " WHERE TCD  = " & NETWk2(iX2).TCD
                    SQLSTR &= "   AND HCD  = " & NETWk2(iX2).HCD
                    SQLSTR &= "   AND NENDO = '" & NETWk2(iX2).NENDO.Replace("'", "''") & "'"
                    SQLSTR &= "   AND DIV = '" & 読込DIV & "'"
                    db.ExecuteSql5(SQLSTR, -1)
                End If
            Next
            dbR.Dispose()

            db.CommitTransaction()

            ' Reloads rows with HCD 1 to 887 in code order into NETWK_SV after the commit, exactly
            ' as FSEARCH2 does.
            ReDim NETWK_SV(0)

            SQLSTR = ""
            SQLSTR &= "SELECT * FROM ﾈｯﾄﾜｰｸＦ"
            SQLSTR &= " WHERE DIV = '" & 読込DIV & "'"
            SQLSTR &= "   AND NENDO = '" & NENDO.Value.Replace("'", "''") & "'"
            SQLSTR &= "   AND HCD BETWEEN 1 AND 887"
            SQLSTR &= " ORDER BY HCD"
            dbR = db.ExecuteSql2(SQLSTR, -1)
            IDX3 = -1
            If dbR.HasRows Then
                Do While dbR.Read()
                    IDX3 += 1
                    ReDim Preserve NETWK_SV(IDX3)
                    With NETWK_SV(IDX3)
                        .NENDO = dbR("NENDO")
                        .TUKI = ""
                        .TCD = dbR("TCD")
                        .HCD = dbR("HCD")
                        .HNM = cm.Refer("保険者マスタ", "HNM", "TCD=" & dbR("TCD") & " AND HCD=" & dbR("HCD"), "")
                        .DIV = dbR("DIV")
                        .存在有無 = dbR("存在有無")
                        .圧縮ファイル = dbR("圧縮ファイル")
                        .圧縮有無 = dbR("圧縮有無")
                        .読込Ｆ = dbR("読込Ｆ")
                    End With
                Loop
            End If

            If Not Session("NETWK_SAVE") Is Nothing Then Session.Remove("NETWK_SAVE")
            Session.Add("NETWK_SAVE", NETWK_SV)

            If Not msgKbn = 0 Then
                MSG_STR.Value = "年度または都道府県番号の違う報告データが有ります。" & vbCrLf & "ログ情報を確認してください。"
                MSG_KBN.Value = "1"
            End If

        Catch ex As Exception
            db.RollbackTransaction()
            MSG_STR.Value = "読込ファイル情報の作成に失敗しました。:" & ex.Message
            MSG_KBN.Value = "1"
            Exit Function
        Finally
            If OkConnect = True Then
                db.Disconnect()
            End If
        End Try

    End Function


    ''' <summary>
    ''' Finds the GENGO row whose SDATE to EDATE range contains pDate, and returns that GENGO, a
    ''' two-digit era year and the month. For example, a pDate five years after the era's start
    ''' year, in month 03, gives GENGO &amp; "06" &amp; "03". When no row matches, it returns "".
    ''' </summary>
    Private Function GetWarekiYM(ByVal db As OdbcDbIf, ByVal pDate As String) As String
        GetWarekiYM = ""
        Dim wGENGO As String
        Dim wNENSTR As String
        Dim dbread As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        ' SDATE and EDATE are compared with pDate as strings, so pDate must be in the same format
        ' as those columns for the range test to hold.
        SQLSTR = "Select * FROM GENGO Where SDATE <= '" & pDate.Replace("'", "''") & "' AND EDATE >= '" & pDate.Replace("'", "''") & "';"
        Try
            dbread = db.ExecuteSql2(SQLSTR, -1)
            If dbread.HasRows Then
                dbread.Read()
                wGENGO = dbread("GENGO")
                wNENSTR = dbread("SDATE")
                wNENSTR = wNENSTR.Substring(0, 4)
                ' The era year counts from 1: a pDate in the start year itself gives 1, which
                ' Val(...).ToString("00") turns into "01".
                wNENSTR = Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(wNENSTR) + 1
                ' The month is read from characters 5 and 6, so pDate must begin with a four-digit
                ' year, one separator and a two-digit month.
                GetWarekiYM = wGENGO & Val(wNENSTR).ToString("00") & pDate.Substring(5, 2)
            End If
        Catch ex As Exception
            ' The original exception is kept as the inner exception and its message is prefixed
            ' with "GetWareki ".
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally
            If dbread IsNot Nothing Then dbread.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Shifts pDate by KAZU years, months or days, chosen by pYM "Y", "M" or "D". Any other pYM
    ''' returns the parsed date unchanged but reformatted.
    ''' </summary>
    Private Function HIdukeWA(ByVal pDate As String, ByVal KAZU As String, ByVal pYM As String) As String

        Dim retDATE As String = pDate

        Try
            ' An empty pDate is returned as "" without being parsed.
            If pDate = "" Then
                HIdukeWA = retDATE
                Exit Function
            End If


            ' An eight-character value such as "yyyyMMdd" is turned into "yyyy/MM/dd" so that
            ' DateTime.Parse accepts it.
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If

            Dim dtDate As DateTime
            dtDate = DateTime.Parse(pDate)


            If pYM = "Y" Then
                dtDate = dtDate.AddYears(KAZU)
            End If

            If pYM = "M" Then
                ' KAZU is a string converted to a number here. AddMonths clamps to the end of a
                ' shorter month, so the 31st plus one month gives the last day of the next month.
                dtDate = dtDate.AddMonths(KAZU)
            End If

            If pYM = "D" Then
                dtDate = dtDate.AddDays(CInt(KAZU))
            End If

            ' ToString() with no format uses the current culture's general pattern, so the result
            ' includes a time part and does not keep the input's layout.
            retDATE = dtDate.ToString()

            HIdukeWA = retDATE

        Catch ex As Exception
            Throw New Exception("HizukeWa " & ex.Message, ex)
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Counts whole months from baseDay to day, and throws ArgumentException when day is earlier.
    ''' For example, a base on the 15th and a day on the 14th, three months later, gives 3 - 1 = 2.
    ''' A day on the 15th or later in that month gives 3.
    ''' </summary>
    Private Function GetElapsedMonths(baseDay As DateTime, day As DateTime) As Integer
        If day < baseDay Then
            Throw New ArgumentException()
        End If
        ' 経過月数を取得
        Dim elapsedMonths = (day.Year - baseDay.Year) * 12 + (day.Month - baseDay.Month)
        ' 等間隔の取得月別に経過月数を取得できる
        If baseDay.Day <= day.Day Then
            ' 同じ日に取得できる
            Return elapsedMonths
        Else
            ' This branch is reached only when day.Day < baseDay.Day, so the second test always
            ' holds. What decides is whether day is the last day of its month: a base on the 31st
            ' and the 30th of a 30-day month count as a full month.
            If (day.Day = DateTime.DaysInMonth(day.Year, day.Month) AndAlso
                day.Day <= baseDay.Day) Then
                ' 末日として取得できるものは例外で、同じ日扱い
                Return elapsedMonths
            End If
        End If
        ' 同じ日に取得できないので、1か月少なくする
        Return elapsedMonths - 1
    End Function


    ''' <summary>
    ''' Integer division drops the leftover months, so 23 elapsed months give 1 year and 24 give 2.
    ''' </summary>
    Private Function GetElapsedYears(baseDay As DateTime, day As DateTime) As Integer
        ' 経過年数を得る場合は経過月数から年単位に変換
        Return GetElapsedMonths(baseDay, day) \ 12
    End Function
End Class
