' Uploads files whose names start with "kj", hands the choice of which files to import to
' 態読込選.aspx, and then loads the chosen files into the database. On the first request the page
' copies the session parameters into fields and builds the form through MIENAI_SET_FIRST. It then
' either arms the import, when 態読込選 left its session key, or deletes files uploaded on an earlier
' visit. An upload passes through 県読込チェック and a Yes/No dialog: Yes saves the form with MIENAI_SAVE
' and transfers away, and No deletes the uploaded files. 読込処理 joins the selected files, runs the
' FD steps, writes 状況F and 月年有無表 through JCSFD2 and JCAN作成, commits, and moves the files to
' CompPath.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Configuration


Public Class JcFDMENU1
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' PATH and FNAME are joined wherever the file is used.
    ''' </summary>
    Private Structure tag_FILE
        ''' <summary>
        ''' One entry per file that 県読込チェック saved; the array is kept in Session("JcFDMENU1_FILE") so
        ''' that Page_Load and Button5_Click can delete those files later.
        ''' </summary>
        Dim PATH As String
        Dim FNAME As String
        ' 初期処理
        Public Sub Initialize()
            PATH = ""
            FNAME = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Snapshot of the visible controls and hidden fields. MIENAI_SAVE stores it in
    ''' Session("JcFDMENU1") before the Server.Transfer, and MIENAI_LOAD restores it on the next
    ''' first load.
    ''' </summary>
    Public Structure Param_Struct
        Dim p年度 As String
        Dim pTCD As String
        Dim pTNAME As String
        Dim pHCD As String
        Dim pHNAME As String
        Dim p処理1 As String
        ''' <summary>
        ''' The four Boolean members hold checkbox states; every other member holds the text of a
        ''' text box or hidden field.
        ''' </summary>
        Dim p入出1 As Boolean
        Dim p入出2 As Boolean
        Dim p様式1 As Boolean
        Dim p様式2 As Boolean
        Dim p年度_SV As String
        Dim pTCD_SV As String
        Dim pHCD_SV As String
        Dim pHNM_SV As String
        Dim p運用 As String
        Dim pDWNAME As String
        Dim pDWPATH As String
        Dim p処理 As String
        Dim pYES処理 As String
        Dim pNO処理 As String
        Dim pupPATH As String
        Dim pupNAME As String
        Dim pﾈｯﾄ選択 As String
        Dim pNETWORK As String
        Dim pNETREPORT As String
    End Structure


    ''' <summary>
    ''' Filled from Session("Param") only on the first request; it is this ClsCommon structure, not
    ''' the page's own Param_Struct.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct
    '共通クラス
    Dim cm As New ClsCommon

    Dim SKIP_FLG As Boolean = False
    Dim guserid As String = ""

    '引数
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer = 0
    ''' <summary>
    ''' A new page object is built for every request and Page_Load fills these g* fields only on the
    ''' first one, so on a postback they are back at their defaults. Postback handlers therefore
    ''' read the hidden fields (userid, 年度_SV, TCD_SV, HCD_SV) and ViewState instead.
    ''' </summary>
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer = 0
    Dim gﾈﾝｹﾞﾂ As Date = Nothing
    Dim gﾈﾝﾄﾞ As Date = Nothing
    Dim gｽｳﾁ1 As Integer = 0
    Dim gｽｳﾁ16 As Integer = 0
    Dim gｽｳﾁ21 As Integer = 0
    Dim gdiv As Integer = 0
    Dim gmenu As String = ""
    Dim gikbn1 As Integer = 0
    Dim gikbn2 As Integer = 0
    Dim gikbn3 As Integer = 0
    Dim gskbn1 As String = ""
    Dim gskbn2 As String = ""
    Dim gskbn3 As String = ""

    '表示位置の親ID
    Dim gchkkey As String = ""
    Dim gupdchk(8) As String

    '宣言
    Dim wTCD As Integer
    ''' <summary>
    ''' Set once per row by JCSFD2 and JCAN作成; 読込処理 declares its own String wTCD and wHCD, which
    ''' hide these fields inside that function.
    ''' </summary>
    Dim wHCD As Integer

    '変数
    Private UPFILE() As tag_FILE

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' All setup runs only on the first request; postbacks leave the form as ASP.NET restored
        ' it.
        If IsPostBack Then
        Else
            'セッションデータチェック
            If Session("Param") Is Nothing Then
                ' Response.Redirect with only a URL ends the response, so pm is not read when the
                ' session has expired.
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                '呼び元からのパラメータ取得
                pm = CType(Session("Param"), ClsCommon.Param_Struct)
            End If

            'ユーザーID取得
            guserid = pm.guserid
            gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
            gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
            gdiv = pm.gdiv
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            gmenu = pm.gmenu
            gikbn1 = pm.gikbn1
            gikbn2 = pm.gikbn2
            gikbn3 = pm.gikbn3
            gskbn1 = pm.gskbn1
            gskbn2 = pm.gskbn2
            gskbn3 = pm.gskbn3

            '初期表示設定
            MIENAI_SET_FIRST()

            ' When the 態読込選 key is present, it is removed so that a reload does not arm the import
            ' again. The uploaded files are kept, and 処理 is set to 読込処理, the value Button3_Click
            ' requires before it calls 読込処理.
            If Not (Session.Item("態読込選") Is Nothing) Then
                Session.Remove("態読込選")
                処理.Value = "読込処理"
            Else
                ' Otherwise, any files still listed from an earlier upload are deleted from disk
                ' and the list is dropped, so a fresh visit starts with no pending uploads.
                If Not (Session.Item("JcFDMENU1_FILE") Is Nothing) Then
                    UPFILE = CType(Session("JcFDMENU1_FILE"), tag_FILE())
                    If Not (UPFILE Is Nothing) Then
                        'ファイル全削除
                        For ix = 0 To UPFILE.Length - 1
                            If System.IO.File.Exists(System.IO.Path.Combine(UPFILE(ix).PATH, UPFILE(ix).FNAME)) Then
                                System.IO.File.Delete(System.IO.Path.Combine(UPFILE(ix).PATH, UPFILE(ix).FNAME))
                            End If
                        Next
                    End If
                    Session.Remove("JcFDMENU1_FILE")
                End If
            End If
        End If

        If IsPostBack Then
        Else
        End If

    End Sub

    '初期表示設定
    Private Sub MIENAI_SET_FIRST()
        ' Reads the g* fields copied in Page_Load, so it must run after them. It fills the visible
        ' and hidden fields, fixes the option checkboxes, restores a saved snapshot if there is
        ' one, and calls MES_DSP last so that HCD and HNAME match the final state.
        bodyid.Style("background-color") = "#F0F8F1"

        '運用環境取得
        運用.Value = cm.Refer("運用環境", "SYSTEM", "", "")
        ﾈｯﾄ選択.Value = cm.Refer("運用環境", "NETSELECT", "", "")
        NETREPORT.Value = cm.Refer("運用環境", "NETREPORT", "", "")
        NETWORK.Value = cm.Refer("運用環境", "NETWORK", "", "")

        userid.Value = guserid
        menu.Value = gmenu
        ' gmenu does not survive a postback, so the return address is kept in ViewState for
        ' 終了_Click.
        ViewState("menu") = gmenu
        年度_SV.Value = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        TCD_SV.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        HCD_SV.Value = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        ' HNM_SV is looked up once here from the numeric TCD and HCD; MES_DSP, MIENAI_SAVE and
        ' MIENAI_LOAD reuse this value instead of querying again.
        HNM_SV.Value = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")

        ' Only for a year of 2019/01/01 are five months added first, so cm.GetWareki receives
        ' 20190601. Any other year is passed as yyyyMMdd unchanged.
        If gﾈﾝﾄﾞ = CDate("2019/01/01") Then
            年度.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
        Else
            年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
        End If
        ' Padded to two digits, for example 7 becomes "07", and this text is also what the TNAME
        ' lookup condition uses.
        TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
        TNAME.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
        ' HCD and HNAME are filled here only when 運用 is "1"; MES_DSP sets both again at the end of
        ' this method.
        If 運用.Value = "1" Then
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNAME.Text = HNM_SV.Value
        End If

        TNAME.ReadOnly = True
        HNAME.ReadOnly = True

        ' The hidden checkboxes below keep these values regardless of the user: 入出2 and 様式1
        ' checked, 入出1 and 様式2 unchecked. MES_DSP reads 入出2.
        FileUp県.Visible = True

        'よみこみ処理
        SKIP_FLG = True
        入出1.Checked = False
        入出2.Checked = True
        入出1.Enabled = False

        様式1.Checked = True
        様式2.Checked = False
        様式2.Enabled = False

        Label13.Visible = False
        Label26.Visible = False
        入出1.Visible = False
        入出2.Visible = False
        様式1.Visible = False
        様式2.Visible = False

        '保存値読込み
        If Not (Session.Item("JcFDMENU1") Is Nothing) Then
            ' Restored values override the ones set above. MIENAI_LOAD also removes the key, so
            ' the snapshot is used once.
            MIENAI_LOAD()
        End If
        ' MES_DSP runs after the restore so that HCD and HNAME are rebuilt from the restored 運用
        ' and hidden fields.
        SKIP_FLG = False

        'メッセージ表示
        MES_DSP()
    End Sub

    ''' <summary>
    ''' Called only by Button4_Click, just before Server.Transfer. It replaces any earlier snapshot
    ''' in Session("JcFDMENU1").
    ''' </summary>
    Private Sub MIENAI_SAVE()
        Dim r As New Param_Struct
        r.p年度 = 年度.Text
        r.pTCD = TCD.Text
        r.pTNAME = TNAME.Text
        r.pHCD = HCD.Text
        r.pHNAME = HNAME.Text
        r.p処理1 = 処理1.Text
        r.p入出1 = 入出1.Checked
        r.p入出2 = 入出2.Checked
        r.p様式1 = 様式1.Checked
        r.p様式2 = 様式2.Checked

        r.p年度_SV = 年度_SV.Value
        r.pTCD_SV = TCD_SV.Value
        r.pHCD_SV = HCD_SV.Value
        r.pHNM_SV = HNM_SV.Value
        r.p運用 = 運用.Value
        r.pDWNAME = DWNAME.Value
        r.pDWPATH = DWPATH.Value

        r.p処理 = 処理.Value
        r.pYES処理 = YES処理.Value
        r.pNO処理 = NO処理.Value
        r.pupPATH = upPATH.Value
        r.pupNAME = upNAME.Value
        r.pﾈｯﾄ選択 = ﾈｯﾄ選択.Value
        r.pNETWORK = NETWORK.Value
        r.pNETREPORT = NETREPORT.Value


        If Not (Session.Item("JcFDMENU1") Is Nothing) Then
            Session.Remove("JcFDMENU1")
        End If
        Session.Add("JcFDMENU1", r)
    End Sub

    Private Sub MIENAI_LOAD()
        Dim r As New Param_Struct

        r = CType(Session("JcFDMENU1"), Param_Struct)
        年度.Text = r.p年度
        TCD.Text = r.pTCD
        TNAME.Text = r.pTNAME
        ' Val normalises the stored text to three digits: "12" becomes "012" and a blank becomes
        ' "000".
        HCD.Text = Val(r.pHCD).ToString("000")
        HNAME.Text = r.pHNAME
        処理1.Text = r.p処理1
        入出1.Checked = r.p入出1
        入出2.Checked = r.p入出2
        様式1.Checked = r.p様式1
        様式2.Checked = r.p様式2


        年度_SV.Value = r.p年度_SV
        TCD_SV.Value = r.pTCD_SV
        HCD_SV.Value = r.pHCD_SV
        HNM_SV.Value = r.pHNM_SV
        運用.Value = r.p運用
        DWNAME.Value = r.pDWNAME
        DWPATH.Value = r.pDWPATH

        処理.Value = r.p処理
        YES処理.Value = r.pYES処理
        NO処理.Value = r.pNO処理
        upPATH.Value = r.pupPATH
        upNAME.Value = r.pupNAME
        ﾈｯﾄ選択.Value = r.pﾈｯﾄ選択
        NETWORK.Value = r.pNETWORK
        NETREPORT.Value = r.pNETREPORT

        ' The key is removed after reading, so a later first load does not restore stale state.
        If Not (Session.Item("JcFDMENU1") Is Nothing) Then
            Session.Remove("JcFDMENU1")
        End If
    End Sub

    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        ' Uses the menu address stored in ViewState by MIENAI_SET_FIRST, because gmenu is empty on
        ' a postback.
        Response.Redirect(CStr(ViewState("menu")))
    End Sub
    '説明メッセージ表示
    Private Sub MES_DSP()
        ' With 運用 other than "1" and 入出2 checked (the fixed default), HCD and HNAME are cleared.
        ' Otherwise they come from the hidden fields, for example an HCD_SV of "5" shows as "005".
        If 運用.Value <> "1" And 入出2.Checked Then
            HCD.Text = ""
        Else
            HCD.Text = Val(HCD_SV.Value).ToString("000")
        End If

        If 運用.Value <> "1" And 入出2.Checked Then
            HNAME.Text = ""
        Else
            HNAME.Text = HNM_SV.Value
        End If

        処理1.Text = "保険者からのデータを読み込みます。"
    End Sub


    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Runs the import only when Page_Load armed 処理 on return from 態読込選.aspx; any other value
        ' makes the click do nothing.
        If 処理.Value = "読込処理" Then
            読込処理()
        End If
    End Sub

    Protected Sub Button1_Click(sender As Object, e As EventArgs) Handles 事業月報保険者.Click
        ' The upload check must succeed first. Clearing 処理 keeps Button3 from running an import
        ' while the YesNo dialog is open.
        If 県読込チェック() = False Then
            Return
        End If
        処理.Value = ""
        YesNoMes.Text = "「実態調査」データ入力処理を行います。"
        YesNo.Show()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        ' Acts only after 県読込チェック set 読込選択. The flag is cleared before the form is saved and the
        ' request is transferred to 態読込選.aspx, which shares the same session.
        If Not YES処理.Value = "読込選択" Then
            Exit Sub
        End If
        YES処理.Value = ""
        MIENAI_SAVE()
        Server.Transfer("態読込選.aspx")
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        ' Declining after a successful upload deletes every file that was just saved and drops the
        ' list; YES処理 is cleared in either case.
        If YES処理.Value = "読込選択" Then
            If Not (Session.Item("JcFDMENU1_FILE") Is Nothing) Then
                UPFILE = CType(Session("JcFDMENU1_FILE"), tag_FILE())
                If Not (UPFILE Is Nothing) Then
                    'ファイル全削除
                    For ix = 0 To UPFILE.Length - 1
                        If System.IO.File.Exists(System.IO.Path.Combine(UPFILE(ix).PATH, UPFILE(ix).FNAME)) Then
                            System.IO.File.Delete(System.IO.Path.Combine(UPFILE(ix).PATH, UPFILE(ix).FNAME))
                        End If
                    Next
                End If
                Session.Remove("JcFDMENU1_FILE")
            End If
        End If
        YES処理.Value = ""
    End Sub

    '県アップロード
    Private Function 県読込チェック() As Boolean
        ' Starts at -1 so that the first saved file, after += 1, lands at index 0.
        Dim UPFILECNT As Integer = -1
        Dim pth_src As String

        県読込チェック = False

        ' The list restarts with one blank entry, so a failed or empty upload never keeps names
        ' from a previous call.
        ReDim UPFILE(0)
        UPFILE(0).Initialize()

        pth_src = System.Configuration.ConfigurationManager.AppSettings("UpPath")

        ' An Integer used as a condition: a length of 0 means no file was chosen. In that case
        ' nothing is saved or put in the session, yet the function still sets 読込選択 and returns
        ' True.
        If FileUp県.FileName.Length Then
            Try
                Dim ix As Integer
                ' Every posted file is saved, but the name checks look at FileUp県.FileName on each
                ' pass. A name under 4 characters, or one not starting with "kj" in any case
                ' ("KJ01.csv" passes), sets the message with MSG_KBN "1" and returns False.
                For ix = 0 To Request.Files.Count - 1

                    Dim objFile As System.Web.HttpPostedFile = Request.Files(ix)
                    '内容
                    If FileUp県.FileName.Length < 4 Then
                        MSG_STR.Value = "正しい入力ファイルを選択して下さい。"
                        MSG_KBN.Value = "1"
                        Return False
                    End If
                    If FileUp県.FileName.Substring(0, 2).ToLower <> "kj" Then
                        MSG_STR.Value = "正しいファイルを選択して下さい。"
                        MSG_KBN.Value = "1"
                        Return False
                    End If

                    ' GetFileName strips the client's folder part, so the file is stored directly
                    ' under UpPath with its bare name.
                    objFile.SaveAs(pth_src & "\" & System.IO.Path.GetFileName(objFile.FileName))

                    UPFILECNT += 1
                    ' ReDim Preserve grows the array by one; on the first pass index 0 is the
                    ' blank placeholder, which is overwritten.
                    ReDim Preserve UPFILE(UPFILECNT)
                    UPFILE(UPFILECNT).Initialize()
                    UPFILE(UPFILECNT).PATH = pth_src
                    UPFILE(UPFILECNT).FNAME = System.IO.Path.GetFileName(objFile.FileName)
                Next
                ' The session list is replaced only when at least one file was saved.
                If UPFILECNT > -1 Then
                    If Not (Session.Item("JcFDMENU1_FILE") Is Nothing) Then
                        Session.Remove("JcFDMENU1_FILE")
                    End If
                    Session.Add("JcFDMENU1_FILE", UPFILE)
                End If
            Catch ex As Exception
                ' Any error while saving aborts the check with this message and False.
                MSG_STR.Value = "サーバーへのファイルアップロードに失敗しました。"
                MSG_KBN.Value = "1"
                Return False
            End Try
        End If
        ' This flag is what Button4_Click and Button5_Click test.
        YES処理.Value = "読込選択"
        Return True
    End Function

    '読込処理
    Private Function 読込処理() As Boolean
        Dim reccnt As Integer = 0
        Dim FD As New FPDCLASSjc
        Dim KD As New cls共有
        Dim TranFlg As Boolean = False
        Dim DbOpenFlg As Boolean = False
        ' WorkPath holds the temporary folder, UpPath the uploaded files, and CompPath (read
        ' later) the copies of imported files.
        Dim wrk_path As String = System.Configuration.ConfigurationManager.AppSettings("WorkPath")
        Dim pth_src As String = System.Configuration.ConfigurationManager.AppSettings("UpPath")

        ' For example, a TCD_SV of "1" and an HCD_SV of "23" give "01" and "023", so wDIR becomes
        ' "IN_01023_" plus the date, the time and three digits of milliseconds.
        Dim wTCD As String = Val(TCD_SV.Value).ToString("00")
        Dim wHCD As String = Val(HCD_SV.Value).ToString("000")
        Dim wDIR As String = "IN_" & wTCD & wHCD & "_" & System.DateTime.Now.ToString("yyyyMMdd") & "_" & System.DateTime.Now.ToString("HHmmss") & System.DateTime.Now.Millisecond.ToString("000")

        Dim wSR As StreamReader

        ' Code page 932 (Shift_JIS) is used both to read the selected files and to write the
        ' combined work file.
        Dim r_sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        Dim wAllJOTAINEW_str As String = ""
        Dim wReadJOTAINEW_str As String = ""
        Dim wAryKensu As Integer = 0

        ' This local String array hides the UPFILE field and holds only the bare names of the
        ' selected files.
        Dim UPFILE() As String = Nothing
        Dim UPFILEmax As Integer = -1

        ReDim UPFILE(0)
        読込処理 = False

        ' The connection and BeginTransaction come before Try, so Catch can call
        ' RollbackTransaction for everything done inside it; TranFlg records whether that is still
        ' due.
        FD.dbj.Connect("kokuho", "kokuho", "kokuho", -1)
        DbOpenFlg = True

        FD.dbj.BeginTransaction()
        TranFlg = True
        Try

            処理.Value = ""

            'ワーク削除
            FD.ワーク削除()
            ' The selection is removed from the session on every path, so a second run cannot
            ' reuse it.
            If Not (Session.Item("NETWK_SAVE") Is Nothing) Then
                KD.NETWK = CType(Session("NETWK_SAVE"), cls共有.tag_NETWK2())
                '如何なる場合も、Session("NETWK_SAVE")に残らないように処理
                Session.Remove("NETWK_SAVE")
            Else
                MSG_STR.Value = "選択情報が取得出来ませんでした。"
                MSG_KBN.Value = "1"
                Return False
            End If

            ' At least one entry with SEL = 1 is required; otherwise the function returns False
            ' with a message.
            Dim su As Integer = 0
            For i As Integer = 0 To KD.NETWK.Length - 1
                If KD.NETWK(i).SEL = 1 Then
                    su = 1
                    Exit For
                End If
            Next
            If su = 0 Then
                MSG_STR.Value = "保険者を選択して下さい。"
                MSG_KBN.Value = "1"
                Return False
            End If

            '読み込み
            For wIX As Integer = 0 To KD.NETWK.Length - 1
                '選択の有るものだけを、読む
                If KD.NETWK(wIX).SEL = 1 Then
                    ' Selected entries are taken in array order. The first file's text starts the
                    ' buffer and each later file is appended as is, with nothing added between
                    ' files.
                    UPFILEmax += 1
                    ReDim Preserve UPFILE(UPFILEmax)
                    UPFILE(UPFILEmax) = KD.NETWK(wIX).FILE_NAME
                    '初回
                    If UPFILEmax = 0 Then
                        wSR = New StreamReader(KD.NETWK(wIX).FULL_PATH, r_sjis)
                        wAllJOTAINEW_str = wSR.ReadToEnd
                        wSR.Close()
                    End If
                    '２回め以降
                    If UPFILEmax > 0 Then
                        wSR = New StreamReader(KD.NETWK(wIX).FULL_PATH, r_sjis)
                        wReadJOTAINEW_str = wSR.ReadToEnd
                        wSR.Close()
                        wAllJOTAINEW_str = wAllJOTAINEW_str & wReadJOTAINEW_str

                    End If
                End If
            Next

            '作業データUP
            If UPFILEmax > -1 Then
                '作業ﾌｫﾙﾀﾞ作成
                System.IO.Directory.CreateDirectory(System.IO.Path.Combine(wrk_path, wDIR))
                '作業ﾌｧｲﾙ作成
                Dim swQ As New StreamWriter(wrk_path & "\" & wDIR & "\JC_WORK", True, r_sjis)
                ' The appended StreamWriter writes into a folder that was just created, so JC_WORK
                ' holds only this run's combined text.
                swQ.Write(wAllJOTAINEW_str)
                swQ.Close()
                'workテーブルに書込み処理
                FD.WORK_SET()

                '取込み済みにする
                For wIX As Integer = 0 To KD.NETWK.Length - 1
                    If KD.NETWK(wIX).SEL = 1 Then
                        ' Called once for each selected entry, with that entry's TCD and HCD in
                        ' the condition.
                        FD.ワーク更新("保険者マスタ", "SEL", "TCD = " & KD.NETWK(wIX).TCD & " AND HCD = " & KD.NETWK(wIX).HCD, CInt(KD.NETWK(wIX).HCD), 1)
                    End If
                Next

                ' Receives the full path of the combined JC_WORK file written above.
                FD.JC01FW(System.IO.Path.Combine(wrk_path, wDIR, "JC_WORK"))


                '状況W作成-------------------------------------
                FD.JC01FI01(年度_SV.Value)
                '---------------------------------------

                FD.JC01FI02(年度_SV.Value)

                '状況F設定
                JCSFD2(FD, 年度_SV.Value)

                '年報無し表
                JCAN作成(FD, 年度_SV.Value)


                ' TranFlg is cleared before CommitTransaction, so an exception in the file steps
                ' below reaches Catch without calling RollbackTransaction on a committed run.
                If TranFlg = True Then
                    TranFlg = False
                    FD.dbj.CommitTransaction()
                End If

                ' Only after the commit is each imported file copied to CompPath (File.Copy with
                ' overwrite True) and deleted from UpPath. The work folder is then deleted with
                ' its contents.
                Dim compPATH As String = ""
                'ファイル削除
                compPATH = System.Configuration.ConfigurationManager.AppSettings("CompPath")
                Dim n_updFILE As String = ""
                For IX As Integer = 0 To UPFILEmax
                    n_updFILE = UPFILE(IX)
                    '正常分のバックアップ
                    File.Copy(pth_src & "\" & n_updFILE, compPATH & "\" & n_updFILE, True)
                    '処理分の削除
                    System.IO.File.Delete(System.IO.Path.Combine(pth_src, n_updFILE))
                Next

                System.IO.Directory.Delete(wrk_path & "\" & wDIR, True)


                If reccnt > 0 Then
                    MSG_STR.Value = "読込に失敗した報告データがあります。" & vbCrLf & "「実態調査」データ入力処理が完了しました。"
                    MSG_KBN.Value = "1"
                    '共通ログ書込み(7:更新)
                    cm.Log_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, TNAME.Text, "実態調査", "データ入力処理（エラー有）", "")

                Else
                    '共通ログ書込み(7:更新)
                    cm.Log_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, TNAME.Text, "実態調査", "データ入力処理（正常終了）", "")
                    MSG_STR.Value = "「実態調査」データ入力処理が完了しました。"
                    MSG_KBN.Value = "1"
                End If

            Else
                If reccnt > 0 Then
                    MSG_STR.Value = "読込に失敗しました。"
                    MSG_KBN.Value = "1"
                    Return False
                Else
                    MSG_STR.Value = "処理を中断しました。"
                    MSG_KBN.Value = "1"
                End If
            End If

        Catch ex As Exception
            ' Errors from the FD steps, JCSFD2 or JCAN作成 land here. The message of the last two
            ' starts with their name, and that text is shown in MSG_STR.
            cm.Log_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, TNAME.Text, "実態調査", "データ入力処理（失敗）", "")

            If TranFlg = True Then
                TranFlg = False
                FD.dbj.RollbackTransaction()
            End If
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            Return False
        Finally
            ' Finally runs on every exit, including the early Return False lines, so the
            ' connection is closed and 実行中 is hidden each time.
            If DbOpenFlg = True Then
                FD.dbj.Disconnect()
            End If

            実行中.Hide()
        End Try

    End Function
    '*******************************************************************************************
    '   概要:データセット----------------------状況F
    '   備考:
    '*******************************************************************************************
    Private Function JCSFD2(ByVal FD As FPDCLASSjc, ByVal NENDO As String) As Boolean
        ' For each column of FD.JCY01FWI whose HCD passes cm.Exist for its TCD, it updates the 状況F
        ' row for that year, TCD, HCD and DIV 'T', or inserts one with the same flag values. Row 0
        ' holds the year, row 1 TCD and row 2 HCD.
        JCSFD2 = False

        Try
            'SELECT条件分=====================================================
            If FD.JCY01FWI Is Nothing Then
                Return False
            End If
            ' GetLength(1) counts columns, so each i is one record; an empty array skips the loop
            ' and still returns True.
            For i As Integer = 0 To FD.JCY01FWI.GetLength(1) - 1
                wTCD = Val(FD.JCY01FWI(1, i))
                wHCD = Val(FD.JCY01FWI(2, i))

                If (cm.Exist(1, wHCD, "保険者マスタ", "HCD", "TCD = " & wTCD) = True) Then

                    ' The year text becomes "<year>/01/01", and any single quote is doubled inside
                    ' the SQL literal.
                    Dim wNENDO As String = (FD.JCY01FWI(0, i) & "/01/01").Replace("'", "''")
                    Dim SQL As String = ""

                    SQL = ""
                    ' Both the UPDATE and the INSERT stamp the current date and time into the
                    ' check and print columns.
                    SQL = SQL & "UPDATE 状況F "
                    SQL = SQL & " SET 前処理F = 1"
                    SQL = SQL & ",画面F = 1"
                    SQL = SQL & ",更新F = 1"
                    SQL = SQL & ",ﾁｪｯｸF = 1"
                    SQL = SQL & ",ﾁｪｯｸ未F = 0"
                    SQL = SQL & ",印刷F = 1"
                    SQL = SQL & ",集計F = 0"
                    SQL = SQL & ",ﾌﾛｯﾋﾟｨF = 1"
                    SQL = SQL & ",完了F = 1"
                    SQL = SQL & ",ﾁｪｯｸ日付 = '" & Date.Now.ToString("yyyy/MM/dd") & "'"
                    SQL = SQL & ",ﾁｪｯｸ時間 = '" & Date.Now.ToString("HH:mm:ss") & "'"
                    SQL = SQL & ",印刷日付 = '" & Date.Now.ToString("yyyy/MM/dd") & "'"
                    SQL = SQL & ",印刷時間 = '" & Date.Now.ToString("HH:mm:ss") & "'"
                    SQL = SQL & " WHERE NENDO = '" & wNENDO & "'"
                    SQL = SQL & "  AND TCD   = " & Val(FD.JCY01FWI(1, i))
                    SQL = SQL & "  AND HCD   = " & Val(FD.JCY01FWI(2, i))
                    SQL = SQL & "  AND DIV   = 'T'"

                    '更新処理
                    If FD.dbj.ExecuteSql5(SQL, -1) <= 0 Then
                        'インサート処理

                        SQL = ""
                        ' Reached when ExecuteSql5 returns 0 or less for the UPDATE; TUKI is
                        ' written as NULL.
                        SQL = SQL & "INSERT INTO 状況F"
                        SQL = SQL & "  ("
                        SQL = SQL & "NENDO"
                        SQL = SQL & ",TUKI"
                        SQL = SQL & ",TCD"
                        SQL = SQL & ",HCD"
                        SQL = SQL & ",DIV"
                        SQL = SQL & ",前処理F"
                        SQL = SQL & ",画面F"
                        SQL = SQL & ",更新F"
                        SQL = SQL & ",ﾁｪｯｸF"
                        SQL = SQL & ",ﾁｪｯｸ未F"
                        SQL = SQL & ",印刷F"
                        SQL = SQL & ",集計F"
                        SQL = SQL & ",ﾌﾛｯﾋﾟｨF"
                        SQL = SQL & ",完了F"
                        SQL = SQL & ",ﾁｪｯｸ日付"
                        SQL = SQL & ",ﾁｪｯｸ時間"
                        SQL = SQL & ",印刷日付"
                        SQL = SQL & ",印刷時間"
                        SQL = SQL & ") Values  ("
                        SQL = SQL & "'" & wNENDO & "'"
                        SQL = SQL & ",NULL"
                        SQL = SQL & "," & Val(FD.JCY01FWI(1, i))
                        SQL = SQL & "," & Val(FD.JCY01FWI(2, i))
                        SQL = SQL & ",'T'"
                        SQL = SQL & ",1"
                        SQL = SQL & ",1"
                        SQL = SQL & ",1"
                        SQL = SQL & ",1"
                        SQL = SQL & ",0"
                        SQL = SQL & ",1"
                        SQL = SQL & ",0"
                        SQL = SQL & ",1"
                        SQL = SQL & ",1"
                        SQL = SQL & ",'" & Date.Now.ToString("yyyy/MM/dd") & "'"
                        SQL = SQL & ",'" & Date.Now.ToString("HH:mm:ss") & "'"
                        SQL = SQL & ",'" & Date.Now.ToString("yyyy/MM/dd") & "'"
                        SQL = SQL & ",'" & Date.Now.ToString("HH:mm:ss") & "'"
                        SQL = SQL & ")"

                        'インサート処理
                        FD.dbj.ExecuteSql5(SQL, -1)

                    End If
                End If
            Next
            JCSFD2 = True
            Exit Function

        Catch ex As Exception
            ' The error is rethrown with the method name in front and the original as the inner
            ' exception, so 読込処理 rolls back.
            Throw New Exception("JCSFD2 " & ex.Message, ex)
        End Try
    End Function


    '*******************************************************************************************
    '   概要:年報無し表
    '   備考:
    '*******************************************************************************************
    Private Function JCAN作成(ByVal FD As FPDCLASSjc, ByVal NENDO As String) As Boolean
        ' Same loop and filter as JCSFD2, but against 月年有無表 with DIV 3. FLG01 and TOTAL are set to
        ' 1 and every other flag, including 削除後TOTAL, to 0.
        Dim SQL As String = ""
        JCAN作成 = False

        Try
            'SELECT条件分=====================================================
            If FD.JCY01FWI Is Nothing Then
                Return False
            End If
            For i As Integer = 0 To FD.JCY01FWI.GetLength(1) - 1
                wTCD = Val(FD.JCY01FWI(1, i))
                wHCD = Val(FD.JCY01FWI(2, i))

                If (cm.Exist(1, wHCD, "保険者マスタ", "HCD", "TCD = " & wTCD) = True) Then

                    Dim wNENDO As String = (FD.JCY01FWI(0, i) & "/01/01").Replace("'", "''")
                    '総括表末尾処理--------------------------------------------
                    'FLG01 全国
                    'FLG02-19 国・都道府県〜被保険者
                    'FLG20 削除市町村
                    SQL = ""
                    SQL = SQL & "UPDATE 月年有無表"
                    SQL = SQL & " SET"
                    SQL = SQL & " FLG01=1"
                    SQL = SQL & ",FLG02=0"
                    SQL = SQL & ",FLG03=0"
                    SQL = SQL & ",FLG04=0"
                    SQL = SQL & ",FLG05=0"
                    SQL = SQL & ",FLG06=0"
                    SQL = SQL & ",FLG07=0"
                    SQL = SQL & ",FLG08=0"
                    SQL = SQL & ",FLG09=0"
                    SQL = SQL & ",FLG10=0"
                    SQL = SQL & ",FLG11=0"
                    SQL = SQL & ",FLG12=0"
                    SQL = SQL & ",FLG13=0"
                    SQL = SQL & ",FLG14=0"
                    SQL = SQL & ",FLG15=0"
                    SQL = SQL & ",FLG16=0"
                    SQL = SQL & ",FLG17=0"
                    SQL = SQL & ",FLG18=0"
                    SQL = SQL & ",FLG19=0"
                    SQL = SQL & ",FLG20=0"
                    SQL = SQL & ",TOTAL=1"
                    SQL = SQL & ",削除後TOTAL=0"
                    SQL = SQL & " WHERE NENDO = '" & wNENDO & "'"
                    SQL = SQL & "   AND TCD   = " & Val(FD.JCY01FWI(1, i))
                    SQL = SQL & "   AND HCD   = " & Val(FD.JCY01FWI(2, i))
                    SQL = SQL & "   AND DIV   = 3"
                    '更新処理
                    If FD.dbj.ExecuteSql5(SQL, -1) = 0 Then

                        SQL = ""
                        ' Unlike JCSFD2, the insert runs only when ExecuteSql5 returns exactly 0;
                        ' 順位 is written as 0 and TUKI as NULL.
                        SQL = SQL & "INSERT INTO 月年有無表"
                        SQL = SQL & "  ("
                        SQL = SQL & "NENDO"
                        SQL = SQL & ",TUKI"
                        SQL = SQL & ",TCD"
                        SQL = SQL & ",順位"
                        SQL = SQL & ",HCD"
                        SQL = SQL & ",DIV"
                        SQL = SQL & ",FLG01"
                        SQL = SQL & ",FLG02"
                        SQL = SQL & ",FLG03"
                        SQL = SQL & ",FLG04"
                        SQL = SQL & ",FLG05"
                        SQL = SQL & ",FLG06"
                        SQL = SQL & ",FLG07"
                        SQL = SQL & ",FLG08"
                        SQL = SQL & ",FLG09"
                        SQL = SQL & ",FLG10"
                        SQL = SQL & ",FLG11"
                        SQL = SQL & ",FLG12"
                        SQL = SQL & ",FLG13"
                        SQL = SQL & ",FLG14"
                        SQL = SQL & ",FLG15"
                        SQL = SQL & ",FLG16"
                        SQL = SQL & ",FLG17"
                        SQL = SQL & ",FLG18"
                        SQL = SQL & ",FLG19"
                        SQL = SQL & ",FLG20"
                        SQL = SQL & ",TOTAL"
                        SQL = SQL & ",削除後TOTAL"
                        SQL = SQL & ") Values  ("
                        SQL = SQL & "'" & wNENDO & "'"
                        SQL = SQL & ",NULL"
                        SQL = SQL & "," & Val(FD.JCY01FWI(1, i))
                        SQL = SQL & ",0"
                        SQL = SQL & "," & Val(FD.JCY01FWI(2, i))
                        SQL = SQL & ",3"
                        SQL = SQL & ",1"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",0"
                        SQL = SQL & ",1"
                        SQL = SQL & ",0"
                        SQL = SQL & ")"

                        'インサート処理
                        FD.dbj.ExecuteSql5(SQL, -1)

                    End If
                End If
            Next
            JCAN作成 = True
            Exit Function

        Catch ex As Exception
            ' Rethrown with the method name in front, like JCSFD2, so the caller's Catch handles
            ' it.
            Throw New Exception("JCAN作成 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Shifts a date string by KAZU years, months or days, chosen by pYM being "Y", "M" or "D"; any
    ''' other pYM returns the parsed date unchanged. An empty pDate is returned as is.
    ''' </summary>
    Function HIdukeWA(pDate As String, KAZU As String, pYM As String) As String
        Dim wDate As String
        wDate = pDate

        Try
            If pDate = "" Then
                HIdukeWA = wDate
                Exit Function
            End If
            ' An 8-character value is read as yyyyMMdd and slashed, for example "20240105" becomes
            ' "2024/01/05" before Date.Parse; other lengths go to Date.Parse as given.
            If (Len(pDate) = 8) Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If

            Dim pTime As Date = Date.Parse(pDate)
            If pYM = "Y" Then
                ' KAZU is a String converted implicitly for AddYears and AddMonths and with CInt
                ' for AddDays, so non-numeric text throws. AddMonths moves to the last valid day,
                ' for example day 31 plus one month into a 30-day month gives day 30.
                pTime = pTime.AddYears(KAZU)
            End If

            If pYM = "M" Then
                pTime = pTime.AddMonths(KAZU)
            End If

            If pYM = "D" Then
                pTime = pTime.AddDays(CInt(KAZU))
            End If

            ' Date.ToString without a format uses the current culture's default pattern, which
            ' includes the time, so the result differs in form from the input.
            wDate = pTime.ToString
            HIdukeWA = wDate

        Catch ex As Exception
            ' Parse and conversion errors are rethrown with "HizukeWa " in front of the message.
            Throw New Exception("HizukeWa " & ex.Message, ex)
        Finally
        End Try

    End Function

End Class
