' Code-behind for a page that either creates 保険基盤 data (入出1) or reads it in (入出2), and that maps
' Unlha32 archive return codes to Japanese messages. On the first request, Page_Load copies the
' session's Param_Struct into shared fields and handles one pending session flag. MIENAI_SET_FIRST
' then sets the defaults, restores a snapshot if MIENAI_SAVE left one under "CkFDMENU1", and calls
' HOUKOKU_CHK and MES_DSP. HOUKOKU_CHK enables and forces the output choices, and MES_DSP writes
' the guidance text into 処理1. The 入出 radio handlers rerun both while SKIP_FLG is set, and
' Button1_Click checks preconditions before it opens a Yes/No dialog.
Option Strict Off
Imports CHKIB.ClsCommon
Imports LANRITRA.cls共有
Imports CHKIB.ky

Partial Public Class 基FMENU1
    Inherits System.Web.UI.Page

#Region "【変数共用体】"
    ''' <summary>
    ''' Converts an Unlha32 result code into a display message; fixed codes 0 to 5 are matched
    ''' directly and all other known codes are offsets from ERROR_DISK_SPACE.
    ''' </summary>
    Public Shared Function ErrorMessage_Unlha32(ByVal errCode As Long) As String
        'エラーコード取得 【Longを受け取りStringを返す】
        Dim ErrorMessage$
        ' Select Case stops at the first matching Case, so the order of the cases only matters if
        ' two case values are equal.
        Select Case errCode
            Case 0 : ErrorMessage = "正常に処理が終了しました。"
            Case 1 : ErrorMessage = "'ファイルが見つかりません"
            Case 2 : ErrorMessage = "Unlha32.dllがインストールされていません"
            Case 3 : ErrorMessage = "DLLが動作中"
            Case 4 : ErrorMessage = "対応書庫ではありません"
            Case 5 : ErrorMessage = "コマンド引数が正しくない"
            ' Offsets 4, 5, 6, 12 and 16 have no case of their own, so for example
            ' ERROR_DISK_SPACE + 5 falls through to the Else message.
            Case ERROR_DISK_SPACE : ErrorMessage = "ディスクの空き容量が足りません。"
            Case ERROR_DISK_SPACE + 1 : ErrorMessage = "読込専用の同名ファイルが存在しています。"
            Case ERROR_DISK_SPACE + 2 : ErrorMessage = "ユーザによりディレクトリ作成がキャンセルされました。"
            Case ERROR_DISK_SPACE + 3 : ErrorMessage = "特殊属性のファイルへ上書きできませんでした。"
            Case ERROR_DISK_SPACE + 7 : ErrorMessage = "ファイルのCRCが書庫の情報と異なっています。"
            Case ERROR_DISK_SPACE + 8 : ErrorMessage = "ファイルの内部的なオープンエラーです。"
            Case ERROR_DISK_SPACE + 9 : ErrorMessage = "展開先に同名のファイルが存在しています。"
            Case ERROR_DISK_SPACE + 10 : ErrorMessage = "ファイルが展開先に存在しません｡"
            Case ERROR_DISK_SPACE + 11 : ErrorMessage = "同名のファイルが展開先に既に存在しています｡"
            Case ERROR_DISK_SPACE + 13 : ErrorMessage = "ディレクトリの作成に失敗しました｡"
            Case ERROR_DISK_SPACE + 14 : ErrorMessage = "ファイルの書き込みに失敗しました。"
            Case ERROR_DISK_SPACE + 15 : ErrorMessage = "書庫が壊れています｡"
            Case ERROR_DISK_SPACE + 17 : ErrorMessage = "ヘッダのCRCが一致しません。"
            Case ERROR_DISK_SPACE + 18 : ErrorMessage = "書庫のヘッダが破損しています｡"
            Case ERROR_DISK_SPACE + 19 : ErrorMessage = "書庫のオープンに失敗しました。"
            Case ERROR_DISK_SPACE + 20 : ErrorMessage = "書庫が指定されていません。"
            Case ERROR_DISK_SPACE + 21 : ErrorMessage = "ファイルの読み込みに失敗しました。"
            Case ERROR_DISK_SPACE + 22 : ErrorMessage = "このファイルはLZH書庫ではありません。"
            Case ERROR_DISK_SPACE + 23 : ErrorMessage = "コマンドに誤りがあります。"
            Case ERROR_DISK_SPACE + 24 : ErrorMessage = "作業メモリを確保できませんでした。"
            Case ERROR_DISK_SPACE + 25 : ErrorMessage = "処理結果のバッファを確保できませんでした。"
            Case ERROR_DISK_SPACE + 26 : ErrorMessage = "UNLHA32.DLL が既に動作中です。"
            Case ERROR_DISK_SPACE + 27 : ErrorMessage = "ユーザにより、処理がキャンセルされました。"
            Case ERROR_DISK_SPACE + 28 : ErrorMessage = "HARCハンドルが不正です。"
            Case ERROR_DISK_SPACE + 29 : ErrorMessage = "書庫の検索に失敗しました。"
            Case ERROR_DISK_SPACE + 30 : ErrorMessage = "サポートされていないAPIです。"
            Case ERROR_DISK_SPACE + 31 : ErrorMessage = "日時指定に誤りがあります。"
            Case ERROR_DISK_SPACE + 32 : ErrorMessage = "作業ファイルが開けません。"
            Case ERROR_DISK_SPACE + 33 : ErrorMessage = "パス名が長すぎます。"
            Case ERROR_DISK_SPACE + 34 : ErrorMessage = "読込専用の書庫です。"
            Case ERROR_DISK_SPACE + 35 : ErrorMessage = "書庫に同じ名前のファイルが存在しています。"
            Case ERROR_DISK_SPACE + 36 : ErrorMessage = "指定された書庫ファイルが見つかりません。"
            Case ERROR_DISK_SPACE + 37 : ErrorMessage = "レスポンスファイルからの読込に失敗しました。"
            Case ERROR_DISK_SPACE + 38 : ErrorMessage = "ファイルが指定されていません｡"
            Case ERROR_DISK_SPACE + 39 : ErrorMessage = "作業用書庫へコピーできません。"
            Case ERROR_DISK_SPACE + 40 : ErrorMessage = "予期しない箇所でファイルの終わりが検知されたました｡"
            Case ERROR_DISK_SPACE + 41 : ErrorMessage = "この書庫は操作できません。"
            Case ERROR_DISK_SPACE + 42 : ErrorMessage = "作業中にディスクの空き容量がなくなりました。"
            Case ERROR_DISK_SPACE + 43 : ErrorMessage = "ファイルの共有エラーが発生しました。"
            Case ERROR_DISK_SPACE + 44 : ErrorMessage = "ファイルが見当たりません。"
            Case ERROR_DISK_SPACE + 45 : ErrorMessage = "ログファイルへの書き込みに失敗しました｡"
            Case ERROR_DISK_SPACE + 46 : ErrorMessage = "デバイス(ドライブ) にアクセスできません。"
            Case ERROR_DISK_SPACE + 47 : ErrorMessage = "ファイルの属性取得に失敗しました｡"
            Case ERROR_DISK_SPACE + 48 : ErrorMessage = "ファイルの属性変更に失敗しました。"
            Case ERROR_DISK_SPACE + 49 : ErrorMessage = "ファイルの情報取得に失敗しました。"
            Case ERROR_DISK_SPACE + 50 : ErrorMessage = "ファイル操作に失敗しました。"
            ' Offsets 50 and 51 return identical text, so the caller cannot tell these two codes
            ' apart from the message alone.
            Case ERROR_DISK_SPACE + 51 : ErrorMessage = "ファイル操作に失敗しました。"
            Case ERROR_DISK_SPACE + 52 : ErrorMessage = "タイムスタンプの変換に失敗しました。"
            Case ERROR_DISK_SPACE + 53 : ErrorMessage = "タイムスタンプの取得に失敗しました。"
            Case ERROR_DISK_SPACE + 54 : ErrorMessage = "タイムスタンプの設定に失敗しました。"
            Case ERROR_DISK_SPACE + 55 : ErrorMessage = "ファイルをクローズできませんでした。"
            Case ERROR_DISK_SPACE + 56 : ErrorMessage = "ヒープメモリの解放に失敗しました。"
            Case ERROR_DISK_SPACE + 57 : ErrorMessage = "FindClose の呼び出しに失敗しました｡"
            Case ERROR_DISK_SPACE + 58 : ErrorMessage = "タイムスタンプが不正です。"
            Case ERROR_DISK_SPACE + 59 : ErrorMessage = "書庫が正常に作成できませんでした。"
            Case ERROR_DISK_SPACE + 60 : ErrorMessage = "パス名が正しく記録できませんでした。"
            Case ERROR_DISK_SPACE + 61 : ErrorMessage = "ヘッダ読み込みに失敗しました｡"
            Case ERROR_DISK_SPACE + 62 : ErrorMessage = "不正な終了情報が書庫のエンドマークとして記録されています。"
            Case ERROR_DISK_SPACE + 63 : ErrorMessage = "他の書庫に格納されている LZH書庫です。"
            Case ERROR_DISK_SPACE + 64 : ErrorMessage = "必要な終了情報が書庫のエンドマークとして記録されていません。"
            Case ERROR_DISK_SPACE + 65 : ErrorMessage = "不正なヘッダサイズです。"
            Case ERROR_DISK_SPACE + 66 : ErrorMessage = "unlha32.DLL で扱えないヘッダ形式です。"
            Case ERROR_DISK_SPACE + 67 : ErrorMessage = " 格納ファイルが壊れています。"
            Case ERROR_DISK_SPACE + 68 : ErrorMessage = "パスが基準ディレクトリやルートディレクトリを越えています。"
            Case ERROR_DISK_SPACE + 69 : ErrorMessage = "ファイルサイズが大きすぎます。"
            Case ERROR_DISK_SPACE + 70 : ErrorMessage = "この拡張子は抑止されています。"
            Case ERROR_DISK_SPACE + 71 : ErrorMessage = "パラメータの整合性がとれません。"
            Case ERROR_DISK_SPACE + 72 : ErrorMessage = "不正なヘッダが見つかりました。"
            ' Any code with no case, including negative values, gets the generic "unregistered
            ' error" text, so the function never returns Nothing.
            Case Else : ErrorMessage = "登録されていないエラーが発生しました。"
        End Select
        Return ErrorMessage
    End Function

#End Region

    ''' <summary>
    ''' Does all of its setup only on the first GET; postbacks keep control state from ViewState and
    ''' leave the shared fields as they are.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If IsPostBack = False Then
            ' Response.Redirect with one argument ends the response, so nothing below runs when
            ' the session has expired.
            If Session("Param") Is Nothing Then
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                ' Every later reference to pm in this page, including in MIENAI_SET_FIRST, relies
                ' on this cast from the session value.
                pm = CType(Session("Param"), ClsCommon.Param_Struct)
            End If

            ' These shared fields must be filled before MIENAI_SET_FIRST runs, because it reads
            ' them to build the hidden fields and labels.
            guserid = pm.guserid
            gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
            gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
            gdiv = pm.gdiv
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            gmenu = pm.gmenu
            '2015/04/27 - 国保広域連合による機能追加
            gikbn1 = pm.gikbn1
            gikbn2 = pm.gikbn2
            gikbn3 = pm.gikbn3
            gskbn1 = pm.gskbn1
            gskbn2 = pm.gskbn2
            gskbn3 = pm.gskbn3
            gopt2 = pm.gopt2
            gopt3 = pm.gopt3
            gikbn1 = pm.gikbn1

            ' Runs before the session flags below, so a message or the "読込処理" mode set afterwards
            ' is applied on top of the defaults.
            Call MIENAI_SET_FIRST()     '画面初期値の設定   Page_Load時


            'ネットワーク処理で呼ばれた時,ファイル読込処理は2階層の為 フラグを離す
            If Session("NET読選") IsNot Nothing Then
                ' The flag is removed so that the next first load does not enter read mode again;
                ' because the checks form an ElseIf chain, only the first key present is handled
                ' per load.
                Session.Remove("NET読選")
                処理.Value = "読込処理"

            ElseIf Session("基FMENU1_FILE") IsNot Nothing Then
                ' Files uploaded in an earlier round are deleted from disk when the page is
                ' reopened. Each path is PATH and FNAME joined by Path.Combine.
                ky.UPFILE = DirectCast(Session("基FMENU1_FILE"), tag_FILE())
                ' A null array is skipped, and a path that no longer exists is not deleted, so a
                ' missing file raises no error here.
                If ky.UPFILE IsNot Nothing Then
                    For i As Integer = 0 To ky.UPFILE.Length - 1
                        If System.IO.File.Exists(System.IO.Path.Combine(ky.UPFILE(i).PATH, ky.UPFILE(i).FNAME)) = True Then
                            System.IO.File.Delete(System.IO.Path.Combine(ky.UPFILE(i).PATH, ky.UPFILE(i).FNAME))
                        End If
                    Next
                End If
                ' Removing the key keeps a later load from trying to delete the same files again.
                Session.Remove("基FMENU1_FILE")

            ElseIf Session("基FMENU1R") IsNot Nothing Then
                Dim FMENUR As tag_FMENU1R = New tag_FMENU1R
                ' The message stored under "基FMENU1R" is shown once through MSG_STR, with MSG_KBN
                ' "1" as in Button1_Click's error paths, and is then dropped from the session.
                FMENUR = CType(Session("基FMENU1R"), tag_FMENU1R)
                MSG_STR.Value = FMENUR.MES
                MSG_KBN.Value = "1"
                Session.Remove("基FMENU1R")
            End If
        End If

    End Sub

#Region "【Sub MIENAI_SET_FIRST()】"
    ''' <summary>
    ''' Sets the initial values of every control from the shared fields and the cm.Refer results,
    ''' then applies HOUKOKU_CHK, an optional session restore and MES_DSP, in that order.
    ''' </summary>
    Private Sub MIENAI_SET_FIRST()
        bodyid.Style("background-color") = "#F0F8F1"
        運用.Value = cm.Refer("運用環境", "SYSTEM", "", "")
        ﾈｯﾄ選択.Value = cm.Refer("運用環境", "NETSELECT", "", "")
        NETREPORT.Value = cm.Refer("運用環境", "NETREPORT", "", "")
        NETWORK.Value = cm.Refer("運用環境", "NETWORK", "", "")
        userid.Value = guserid
        menu.Value = gmenu
        年度_SV.Value = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        TCD_SV.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        HCD_SV.Value = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        ' The codes are joined unquoted into the condition, for example "TCD = 1 AND HCD = 7".
        HNM_SV.Value = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        '2019/11/25 令和で処理が二重だったため、変更
        If pm.gﾈﾝﾄﾞ = "2019/01/01" Then
            年度.Text = cm.GetWareki(DateAdd("M", 5, pm.gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
        Else
            年度.Text = cm.GetWareki(pm.gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
        End If

        ' Formats the code to two digits, so 1 becomes "01", and the next line builds its
        ' condition from that text, giving "TCD = 01".
        TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
        TNAME.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")

        ' Only when 運用 is "1" is the insurer code shown, padded to three digits, so 7 becomes
        ' "007"; in other cases MES_DSP fills it later.
        If 運用.Value = "1" Then
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNAME.Text = HNM_SV.Value
        End If

        ' RITU2 = "1" later makes Button1_Click warn that check errors remain.
        RITU2.Value = pm.gikbn1
        opt2.Value = gopt2
        opt3.Value = gopt3

        '読込欄は初期入力不可
        TNAME.ReadOnly = True
        HNAME.ReadOnly = True

        ﾈｯﾄﾜｰｸ報告.Visible = False

        ' 運用 "1" gets the city-side upload control and a confirm on 報告ボタン; any other value hides
        ' 報告ボタン and shows the prefecture upload control.
        If 運用.Value = "1" Then
            報告ボタン.OnClientClick = "return confirm('実行してもよろしいですか？');"
            FileUp市.Visible = True
            FileUp県.Visible = False

            ' When cm.Refer returns Nothing for 報告日付, leaving the page asks for confirmation;
            ' HOUKOKU_CHK may clear this prompt again when opt2 is "1".
            If cm.Refer("調状況Ｆ", "報告日付", "NENDO ='" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & " And DIV = 'K'", "") = Nothing Then
                終了.OnClientClick = "return confirm('「ネットワーク報告」を行っていません。\n終了しますか？');"
            Else
                終了.OnClientClick = ""
            End If
        Else
            報告ボタン.Visible = False
            FileUp市.Visible = False
            FileUp県.Visible = True
        End If

        'A038 ADD START
        SKIP_FLG = True
        圧縮ファイル.Checked = True
        圧縮ファイル.Enabled = False
        ﾈｯﾄﾜｰｸ報告.Checked = False
        'A038 ADD E N D

        If 運用.Value = "2" Then
            入出1.Checked = False
            入出2.Checked = True
        Else
            入出1.Checked = True
            入出2.Checked = False
        End If

        出力先1.Checked = True
        出力先2.Checked = False

        ' Placed after the general default so that 運用 "2" always ends with 出力先2 selected and both
        ' choices locked.
        If 運用.Value = "2" Then
            出力先1.Checked = False
            出力先2.Checked = True
            出力先1.Enabled = False
            出力先2.Enabled = False
        End If

        種別1.Checked = True
        種別2.Checked = False
        ' Runs after all defaults are in place, because its rules read 入出, 圧縮ファイル, 運用, opt2 and
        ' opt3.
        HOUKOKU_CHK()

        ' A saved snapshot overrides the defaults above, but not the locks HOUKOKU_CHK has already
        ' set on Enabled.
        If Not Session("CkFDMENU1") Is Nothing Then
            Call MIENAI_LOAD()
        End If

        ' HOUKOKU_CHK has already cleared SKIP_FLG on its way out, so this line only restates that
        ' state.
        SKIP_FLG = False

        ' Called last so that the guidance text matches the final 入出 and 運用 values, including any
        ' that were restored.
        MES_DSP()

    End Sub
#End Region

    ''' <summary>
    ''' Copies the current control and hidden-field values into a Param_StructF under "CkFDMENU1";
    ''' MIENAI_LOAD reads them back field for field, so a new field must be added to both.
    ''' </summary>
    Private Sub MIENAI_SAVE()

        Dim CkF As New Param_StructF

        CkF.p圧縮ファイル = 圧縮ファイル.Checked
        'A038 ADD E N D
        CkF.pﾈｯﾄﾜｰｸ報告 = ﾈｯﾄﾜｰｸ報告.Checked
        CkF.p年度 = 年度.Text
        CkF.pTCD = TCD.Text
        CkF.pTNAME = TNAME.Text
        CkF.pHCD = HCD.Text
        CkF.pHNAME = HNAME.Text
        CkF.p処理1 = 処理1.Text
        CkF.p入出1 = 入出1.Checked
        CkF.p入出2 = 入出2.Checked
        CkF.p種別1 = 種別1.Checked
        CkF.p種別2 = 種別2.Checked

        CkF.p年度_SV = 年度_SV.Value
        CkF.pTCD_SV = TCD_SV.Value
        CkF.pHCD_SV = HCD_SV.Value
        CkF.pHNM_SV = HNM_SV.Value

        CkF.p運用 = 運用.Value
        CkF.pRITU2 = RITU2.Value

        CkF.pDWNAME = DWNAME.Value
        CkF.pDWPATH = DWPATH.Value

        CkF.p処理 = 処理.Value
        CkF.pYES処理 = YES処理.Value
        CkF.pNO処理 = NO処理.Value
        CkF.pupPATH = upPATH.Value
        CkF.pupNAME = upNAME.Value

        CkF.pﾈｯﾄ選択 = ﾈｯﾄ選択.Value        'ADD 2020/01/14
        CkF.pNETWORK = NETWORK.Value        'ADD 2020/01/14
        CkF.pNETREPORT = NETREPORT.Value    'ADD 2020/01/14


        CkF.p出力先1 = 出力先1.Checked
        CkF.p出力先2 = 出力先2.Checked


        ' The old snapshot is removed first so that Session.Add always stores the newest one.
        If Not Session("CkFDMENU1") Is Nothing Then
            Session.Remove("CkFDMENU1")
        End If
        Session.Add("CkFDMENU1", CkF)
    End Sub

#Region "【Sub MIENAI_LOAD()】"
    ''' <summary>
    ''' Restores the values that MIENAI_SAVE stored; it is only called when "CkFDMENU1" exists,
    ''' because the cast result is used without a null check.
    ''' </summary>
    Private Sub MIENAI_LOAD()
        Dim CkF As New Param_StructF

        CkF = CType(Session("CkFDMENU1"), Param_StructF)

        圧縮ファイル.Checked = CkF.p圧縮ファイル
        ﾈｯﾄﾜｰｸ報告.Checked = CkF.pﾈｯﾄﾜｰｸ報告
        年度.Text = CkF.p年度
        TCD.Text = CkF.pTCD
        TNAME.Text = CkF.pTNAME
        ' Val makes the restored code numeric before padding, so "12" becomes "012" and an empty
        ' value becomes "000".
        HCD.Text = Val(CkF.pHCD).ToString("000")
        HNAME.Text = CkF.pHNAME
        処理1.Text = CkF.p処理1
        入出1.Checked = CkF.p入出1
        入出2.Checked = CkF.p入出2
        種別1.Checked = CkF.p種別1
        種別2.Checked = CkF.p種別2

        年度_SV.Value = CkF.p年度_SV
        TCD_SV.Value = CkF.pTCD_SV
        HCD_SV.Value = CkF.pHCD_SV
        HNM_SV.Value = CkF.pHNM_SV
        運用.Value = CkF.p運用
        RITU2.Value = CkF.pRITU2

        DWNAME.Value = CkF.pDWNAME
        DWPATH.Value = CkF.pDWPATH
        処理.Value = CkF.p処理
        YES処理.Value = CkF.pYES処理
        NO処理.Value = CkF.pNO処理
        upPATH.Value = CkF.pupPATH
        upNAME.Value = CkF.pupNAME

        ﾈｯﾄ選択.Value = CkF.pﾈｯﾄ選択
        NETWORK.Value = CkF.pNETWORK        'ADD 2020/01/14
        NETREPORT.Value = CkF.pNETREPORT    'ADD 2020/01/14

        出力先1.Checked = CkF.p出力先1
        出力先2.Checked = CkF.p出力先2

        ' Removing the snapshot makes the restore happen once; a later first load shows plain
        ' defaults unless MIENAI_SAVE runs again.
        If Not Session("CkFDMENU1") Is Nothing Then
            Session.Remove("CkFDMENU1")
        End If
    End Sub
#End Region

#Region "【MENUに戻るボタン】"
    ''' <summary>
    ''' Returns to the menu URL held in the session's gmenu, or to the login page with mode=timeout
    ''' if the session has expired.
    ''' </summary>
    Protected Sub 終了_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 終了.Click
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            Response.Redirect(CType(Session("Param"), ClsCommon.Param_Struct).gmenu)
        End If
    End Sub
#End Region

#Region "【ダウンロード】"
#Region "【Sub MES_DSP()】"
    ''' <summary>
    ''' Sets HCD and HNAME for the current mode and puts exactly one guidance sentence, or an empty
    ''' string, into 処理1.
    ''' </summary>
    Private Sub MES_DSP()

        Dim sHyouji1$ = ""
        Dim sHyouji2$ = ""
        Dim sHyouji3$ = ""
        Dim sHyouji4$ = ""

        ' When the prefecture side (運用 other than "1") reads data, no single insurer applies, so
        ' the code and name are blanked; otherwise HCD_SV is padded, so "5" becomes "005".
        If 運用.Value <> "1" And 入出2.Checked = True Then
            HCD.Text = ""
        Else
            HCD.Text = Val(HCD_SV.Value).ToString("000")
        End If
        If 運用.Value <> "1" And 入出2.Checked = True Then
            HNAME.Text = ""
        Else
            HNAME.Text = HNM_SV.Value
        End If

        ' Each 運用 value only fills its own pair of texts; a value other than 1 or 2 fills none, so
        ' 処理1 ends up empty.
        Select Case 運用.Value
            Case 1
                If 入出1.Checked = True Then
                    sHyouji1 = "都道府県への提出データを作成します。"
                End If
                If 入出2.Checked = True Then
                    sHyouji2 = "データを読み込みます。"
                End If
            Case 2
                If 入出1.Checked = True Then
                    ' HNAME.Text was just set from HNM_SV on this path, so the sentence begins
                    ' with the insurer name.
                    sHyouji3 = HNAME.Text + "のデータを作成します。"
                End If
                If 入出2.Checked = True Then
                    sHyouji4 = "保険者からの提出データを読み込みます。"
                End If
        End Select

        ' The checks run in a fixed order and the first non-empty text wins, so if both 入出 options
        ' were checked, the create text beats the read text.
        If sHyouji1 <> "" Then
            処理1.Text = sHyouji1
            Exit Sub
        End If

        If sHyouji2 <> "" Then
            処理1.Text = sHyouji2
            Exit Sub
        End If

        If sHyouji3 <> "" Then
            処理1.Text = sHyouji3
            Exit Sub
        End If

        If sHyouji4 <> "" Then
            処理1.Text = sHyouji4
            Exit Sub
        End If

        処理1.Text = ""

    End Sub
#End Region
#End Region


#Region "【HOUKOKU_CHK】"
    ''' <summary>
    ''' Sets Enabled and Checked on the 種別, 出力先 and 入出 controls; the later blocks run after the
    ''' earlier ones and override them, so opt2 and the system lock have the final say.
    ''' </summary>
    Private Sub HOUKOKU_CHK()

        ' SKIP_FLG is set on entry and cleared on exit whatever the caller's value was, so the
        ' CheckedChanged handlers see False once this returns.
        SKIP_FLG = True

        ' 種別 only matters when reading, so it can be selected only while 入出2 is checked.
        If 入出2.Checked = True Then
            種別1.Enabled = True
            種別2.Enabled = True
        Else
            種別1.Enabled = False
            種別2.Enabled = False
        End If

        ' When creating without a compressed file, output is forced to 出力先2; with a compressed
        ' file, only 運用 "1" may choose, and it starts at 出力先1.
        If 入出1.Checked = True Then
            If 圧縮ファイル.Checked = False Then
                出力先1.Checked = False
                出力先2.Checked = True
                出力先1.Enabled = False
                出力先2.Enabled = False
            Else
                If 入出1.Checked = True Then
                    If 運用.Value = "1" Then
                        出力先1.Checked = True
                        出力先2.Checked = False
                        出力先1.Enabled = True
                        出力先2.Enabled = True
                    Else
                        出力先1.Checked = False
                        出力先2.Checked = True
                        出力先1.Enabled = False
                        出力先2.Enabled = False
                    End If
                End If
            End If
        Else
            出力先1.Enabled = False
            出力先2.Enabled = False
        End If

        ' opt2 "1" forces 出力先2 and also clears the confirm prompt on leaving the page that
        ' MIENAI_SET_FIRST may have set.
        If opt2.Value = "1" Then
            出力先1.Checked = False
            出力先2.Checked = True
            出力先1.Enabled = False
            出力先2.Enabled = False
            終了.OnClientClick = ""
        End If


        If opt3.Value = "1" Or opt3.Value = "2" Then

            ' When opt3 is "1" or "2" and SysLock_Get returns 1, the page is locked into create
            ' mode with 出力先2; here 出力先2 stays enabled while 出力先1 is disabled.
            If SysLock_Get() = 1 Then
                入出1.Checked = True
                入出2.Checked = False
                入出1.Enabled = True
                入出2.Enabled = False
                種別1.Enabled = False
                種別2.Enabled = False
                出力先1.Checked = False
                出力先2.Checked = True
                出力先1.Enabled = False
                出力先2.Enabled = True
            End If

        End If

        SKIP_FLG = False

    End Sub

#End Region

#Region "【Sub 圧縮ファイル_CheckedChanged(】"
    ''' <summary>
    ''' No handling here, so changing this box does not rerun HOUKOKU_CHK; the 出力先 rules only follow
    ''' it on setup or when 入出 changes.
    ''' </summary>
    Protected Sub 圧縮ファイル_CheckedChanged(sender As Object, e As EventArgs) Handles 圧縮ファイル.CheckedChanged

    End Sub
#End Region

#Region "【Sub ﾈｯﾄﾜｰｸ報告_CheckedChanged(】"
    ''' <summary>
    ''' No handling here; the state of this box is only kept through MIENAI_SAVE and MIENAI_LOAD.
    ''' </summary>
    Protected Sub ﾈｯﾄﾜｰｸ報告_CheckedChanged(sender As Object, e As EventArgs) Handles ﾈｯﾄﾜｰｸ報告.CheckedChanged

    End Sub
#End Region

#Region "【Sub 入出1_CheckedChanged(】"
    Protected Sub 入出1_CheckedChanged(sender As Object, e As EventArgs) Handles 入出1.CheckedChanged
        ' The guard skips the work while another routine holds SKIP_FLG; HOUKOKU_CHK runs first so
        ' that MES_DSP describes the 入出 state it may have forced.
        If SKIP_FLG = False Then
            SKIP_FLG = True
            Call HOUKOKU_CHK()
            Call MES_DSP()
            SKIP_FLG = False
        End If
    End Sub
#End Region

#Region "【Sub 入出2_CheckedChanged(】"
    Protected Sub 入出2_CheckedChanged(sender As Object, e As EventArgs) Handles 入出2.CheckedChanged
        ' Same sequence as the 入出1 handler, so switching either radio button leaves the page in
        ' the same state.
        If SKIP_FLG = False Then
            SKIP_FLG = True
            Call HOUKOKU_CHK()
            Call MES_DSP()
            SKIP_FLG = False
        End If
    End Sub
#End Region

#Region "【Sub Button1_Click(】"
    ''' <summary>
    ''' The create path checks the year and the progress flag for the current mode before it opens
    ''' YesNo2; the read path runs the mode's own read check before it opens YesNo.
    ''' </summary>
    Protected Sub Button1_Click(sender As Object, e As EventArgs) Handles 事業月報保険者.Click

        If 入出1.Checked = True Then
            ' An empty year stops the action with a message, because the year is needed in the
            ' conditions below.
            If 年度_SV.Value = "" Then
                MSG_STR.Value = "指定年度エラー" & vbCrLf & vbCrLf & "処理する年度を指定して下さい。"
                MSG_KBN.Value = "1"
                Exit Sub
            End If

            If 運用.Value = "1" And 入出1.Checked = True Then
                ' Quotes in the year are doubled so that the value stays one quoted literal, and
                ' the codes go through Val so that only a number is inserted; a result of 0 stops
                ' processing.
                If cm.Refer2("調状況Ｆ", "ﾌﾛｯﾋﾟｨＦ", "NENDO='" & Replace(年度_SV.Value, "'", "''") & "' AND TCD=" & Val(TCD_SV.Value) & " AND HCD=" & Val(HCD_SV.Value) & " AND DIV='K'", "") = 0 Then
                    MSG_STR.Value = "処理対象年度の「保険基盤」は完成されていません。" & vbCrLf & vbCrLf & "「処理進行状況」を確認して下さい。"
                    MSG_KBN.Value = "1"
                    Exit Sub
                End If
            End If

            If 運用.Value = "2" And 入出1.Checked = True Then
                ' 運用 "2" checks 印刷Ｆ instead of ﾌﾛｯﾋﾟｨＦ and shows the same message when the result
                ' is 0.
                If cm.Refer2("調状況Ｆ", "印刷Ｆ", "NENDO='" & Replace(年度_SV.Value, "'", "''") & "' AND TCD=" & Val(TCD_SV.Value) & " AND HCD=" & Val(HCD_SV.Value) & " AND DIV='K'", "") = 0 Then
                    MSG_STR.Value = "処理対象年度の「保険基盤」は完成されていません。" & vbCrLf & vbCrLf & "「処理進行状況」を確認して下さい。"
                    MSG_KBN.Value = "1"
                    Exit Sub
                End If
            End If

            処理.Value = ""

            ' RITU2 "1" only changes the wording of the dialog to warn about remaining errors; the
            ' dialog still opens, and the text follows the selected 出力先.
            If 運用.Value = "1" And RITU2.Value = "1" Then
                YesNoMes21.Text = "チェック処理にてエラーが残っている状態です。"
                If 出力先1.Checked = True Then
                    YesNoMes22.Text = "保険基盤データのネットワーク報告を行いますか？"
                Else
                    YesNoMes22.Text = "保険基盤データの作成を行いますか？"
                End If
                YesNo2.Show()
            Else
                If 出力先1.Checked = True Then
                    YesNoMes21.Text = "保険基盤データのネットワーク報告を行います。"
                    YesNoMes22.Text = "　　　　実行してよろしいですか？"
                Else
                    YesNoMes21.Text = "　　　保険基盤データの作成を行います。"
                    YesNoMes22.Text = "　　　　実行してよろしいですか？"
                End If
                YesNo2.Show()
            End If

        End If

        ' The check routine is chosen by 運用; when it returns False, no dialog opens, and a 運用
        ' value other than "1" or "2" skips both checks.
        If 入出2.Checked = True Then
            If 運用.Value = "1" Then
                If 市町村読込チェック() = False Then
                    Exit Sub
                End If
            ElseIf 運用.Value = "2" Then
                If 県読込チェック() = False Then
                    Exit Sub
                End If
            End If

            処理.Value = ""

            YesNoMes.Text = "「保険基盤」データの読み込みを行います。"
            YesNoMes2.Text = "実行してよろしいですか"

            YesNo.Show()

        End If

    End Sub
#End Region


    ''' <summary>
    ''' 実行中 is hidden only after 出力処理 returns, so it stays visible for the whole time the work runs
    ''' in this request.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Call 出力処理()
        実行中.Hide()
    End Sub

End Class
