Imports System.IO
Imports System.Data.Odbc
Imports System.Threading
Imports System.Web
Imports ELNORIX.ClsCommon

''' <summary>
''' Page that runs one year's data exchange for the prefecture and insurer codes held in the
''' session. On output it writes control and form files into a timestamped work folder and packs
''' them with bin/LHA32.EXE, then either copies the archive into the UpPath folder or streams it to
''' the browser. On input it stores uploaded LZH/ZIP archives, extracts and merges them, and
''' redirects to HK実行中.aspx. Multi-step work passes between postbacks through the hidden fields 処理,
''' YES処理, DWNAME and DWPATH and through several Session keys.
''' </summary>
Public Class 未FMENU1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Snapshot of every control and hidden value that the page restores. MIENAI_SAVE fills it and
    ''' stores it under Session("CkFDMENU1"). MIENAI_LOAD reads it back on the next first load and
    ''' removes the key. A field added here must also be added to both of those methods.
    ''' </summary>
    Structure Param_StructF
        Dim p年度 As String
        Dim pTCD As String
        Dim pTNAME As String
        Dim pHCD As String
        Dim pHNAME As String
        Dim p圧縮ファイル As Boolean
        Dim pﾈｯﾄﾜｰｸ報告 As Boolean
        Dim p処理1 As String
        Dim p入出1 As Boolean
        Dim p入出2 As Boolean
        Dim p種別1 As Boolean
        Dim p種別2 As Boolean
        Dim p年度_SV As String
        Dim pTCD_SV As String
        Dim pHCD_SV As String
        Dim pHNM_SV As String
        Dim p運用 As String
        Dim pRITU2 As String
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
        Dim p出力先1 As Boolean
        Dim p出力先2 As Boolean
    End Structure

    ''' <summary>
    ''' Guard for the 入出1/入出2 CheckedChanged handlers, which return at once while it is True. It is
    ''' a page field, so each request starts with it False.
    ''' </summary>
    Dim SKIP_FLG As Boolean = False
    '-- [ DATA ] ----------------------

    Dim guserid As String = ""                                       ' ユーザＩＤ
    ''' <summary>
    ''' Like the other g fields, this is copied from the session Param_Struct only in Page_Load on
    ''' first load. On postbacks it keeps its initializer value (0, "" or Date(0)), which is why
    ''' postback code reads the hidden copies such as TCD_SV, HCD_SV and 年度_SV.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer = 0
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer = 0
    Dim gﾈﾝｹﾞﾂ As Date = New Date(0)
    Dim gﾈﾝﾄﾞ As Date = New Date(0)
    Dim gｽｳﾁ1 As Integer = 0
    Dim gｽｳﾁ16 As Integer = 0
    Dim gｽｳﾁ21 As Integer = 0
    Dim gdiv As Integer = 0                                             ' 処理区分
    Dim gmenu As String = ""                                            ' ＭＥＮＵプログラム名
    Dim gikbn1 As Integer = 0
    Dim gikbn2 As Integer = 0
    Dim gikbn3 As Integer = 0
    Dim gskbn1 As String = ""
    Dim gskbn2 As String = ""
    Dim gskbn3 As String = ""
    Dim gchkkey As String = ""
    Dim gupdchk(8) As String

    ' ============================================================================================================================ 
    '  宣言セクション
    ' ============================================================================================================================ 
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced by the object taken from Session("Param") in Page_Load. The New instance is only a
    ''' default.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct
    ''' <summary>
    ''' Copied into the hidden opt2/opt3 fields so that HOUKOKU_CHK and Button3_Click can read them
    ''' on postbacks.
    ''' </summary>
    Dim gopt2 As String = ""
    Dim gopt3 As String = ""


    ' ============================================================================================================================ 
    '  ｸﾗｽ参照
    ' ============================================================================================================================ 
    Dim ky As New cls共有

    ' ============================================================================================================================ 
    '  Unlha32.dll用定数
    ' ============================================================================================================================ 
    Private Const ERROR_DISK_SPACE As Long = 32773
    ''' <summary>
    ''' Exit codes of the archiver. ErrorMessage_Unlha32 compares the LHA32.EXE process exit code
    ''' against these values.
    ''' </summary>
    Private Const ERROR_READ_ONLY As Long = 32774
    Private Const ERROR_USER_SKIP As Long = 32775
    Private Const ERROR_UNKNOWN_TYPE As Long = 32776
    Private Const ERROR_METHOD As Long = 32777
    Private Const ERROR_PASSWORD_FILE As Long = 32778
    Private Const ERROR_VERSION As Long = 32779
    Private Const ERROR_FILE_CRC As Long = 32780
    Private Const ERROR_FILE_OPEN As Long = 32781
    Private Const ERROR_MORE_FRESH As Long = 32782
    Private Const ERROR_NOT_EXIST As Long = 32783
    Private Const ERROR_ALREADY_EXIST As Long = 32784
    Private Const ERROR_TOO_MANY_FILES As Long = 32785
    ''' <summary>
    ''' The small codes 1 to 5 form a separate group from the 32773-and-up range above.
    ''' ErrorMessage_Unlha32 maps them to their own messages.
    ''' </summary>
    Private Const ERROR_FILE_NOTFOUND As Long = 1
    Private Const ERROR_NOT_INSTALL As Long = 2
    Private Const ERROR_PROSESS_DOING As Long = 3
    Private Const ERROR_NOT_ARC As Long = 4
    Private Const ERROR_NOT_CMD As Long = 5
    Private Const ERROR_MAKEDIRECTORY As Long = 32786
    Private Const ERROR_CANNOT_WRITE As Long = 32787
    Private Const ERROR_HUFFMAN_CODE As Long = 32788
    Private Const ERROR_COMMENT_HEADER As Long = 32789
    Private Const ERROR_HEADER_CRC As Long = 32790
    Private Const ERROR_HEADER_BROKEN As Long = 32791
    Private Const ERROR_ARC_FILE_OPEN As Long = 32792
    Private Const ERROR_NOT_ARC_FILE As Long = 32793
    Private Const ERROR_CANNOT_READ As Long = 32794
    Private Const ERROR_FILE_STYLE As Long = 32795
    Private Const ERROR_COMMAND_NAME As Long = 32796
    Private Const ERROR_MORE_HEAP_MEMORY As Long = 32797
    Private Const ERROR_ENOUGH_MEMORY As Long = 32798
    Private Const ERROR_ALREADY_RUNNING As Long = 32799
    Private Const ERROR_USER_CANCEL As Long = 32800
    Private Const ERROR_HARC_ISNOT_OPENED As Long = 32801
    Private Const ERROR_NOT_SEARCH_MODE As Long = 32802
    Private Const ERROR_NOT_SUPPORT As Long = 32803
    Private Const ERROR_TIME_STAMP As Long = 32804
    Private Const ERROR_TMP_OPEN As Long = 32805
    Private Const ERROR_LONG_FILE_NAME As Long = 32806
    Private Const ERROR_ARC_READ_ONLY As Long = 32807
    Private Const ERROR_SAME_NAME_FILE As Long = 32808
    Private Const ERROR_NOT_FIND_ARC_FILE As Long = 32809
    Private Const ERROR_RESPONSE_READ As Long = 32810
    Private Const ERROR_NOT_FILENAME As Long = 32811
    Private Const ERROR_TMP_COPY As Long = 32812
    Private Const ERROR_EOF As Long = 32813
    Private Const ERROR_ADD_TO_LARC As Long = 32814
    Private Const ERROR_TMP_BACK_SPACE As Long = 32815
    Private Const ERROR_SHARING As Long = 32816
    Private Const ERROR_NOT_FIND_FILE As Long = 32817
    Private Const ERROR_LOG_FILE As Long = 32818
    Private Const ERROR_NO_DEVICE As Long = 32819
    Private Const ERROR_GET_ATTRIBUTES As Long = 32820
    Private Const ERROR_SET_ATTRIBUTES As Long = 32821
    Private Const ERROR_GET_INFORMATION As Long = 32822
    Private Const ERROR_GET_POINT As Long = 32823
    Private Const ERROR_SET_POINT As Long = 32824
    Private Const ERROR_CONVERT_TIME As Long = 32825
    Private Const ERROR_GET_TIME As Long = 32826
    Private Const ERROR_SET_TIME As Long = 32827
    Private Const ERROR_CLOSE_FILE As Long = 32828
    Private Const ERROR_HEAP_MEMORY As Long = 32829
    Private Const ERROR_HANDLE As Long = 32830
    Private Const ERROR_TIME_STAMP_RANGE As Long = 32831
    Private Const ERROR_MAKE_ARCHIVE As Long = 32832
    Private Const ERROR_NOT_CONFIRM_NAME As Long = 32833
    Private Const ERROR_UNEXPECTED_EOF As Long = 32834
    Private Const ERROR_INVALID_END_MARK As Long = 32835
    Private Const ERROR_INVOLVED_LZH As Long = 32836
    Private Const ERROR_NO_END_MARK As Long = 32837
    Private Const ERROR_HDR_INVALID_SIZE As Long = 32838
    Private Const ERROR_UNKNOWN_LEVEL As Long = 32839
    Private Const ERROR_BROKEN_DATA As Long = 32840
    Private Const ERROR_INVALID_PATH As Long = 32841
    Private Const ERROR_TOO_BIG As Long = 32842
    Private Const ERROR_EXECUTABLE_FILE As Long = 32843
    Private Const ERROR_INVALID_VALUE As Long = 32844
    Private Const ERROR_HDR_EXPLOIT As Long = 32845

    ' ============================================================================================================================ 
    '  エラーメッセージ変換
    ' ============================================================================================================================ 
    Public Shared Function ErrorMessage_Unlha32(ByVal errCode As Long) As String
        ' Turns an archiver exit code into a Japanese message by exact match. 0 gives the
        ' normal-completion text, and any value without a Case gives the unregistered-error text.
        ' That includes ERROR_METHOD, ERROR_PASSWORD_FILE, ERROR_VERSION and ERROR_TOO_MANY_FILES,
        ' which are declared but never matched. For example, 出力処理 receiving exit code 32800 shows
        ' the user-cancel message.
        Dim w_Return As String

        ' The Case values are all distinct, so the order of the branches does not change the
        ' result.
        Select Case errCode
            Case Is = ERROR_DISK_SPACE
                w_Return = "ディスクの空き容量が足りません。"
            Case Is = ERROR_READ_ONLY
                w_Return = "読込専用の同名ファイルが存在しています。"
            Case Is = ERROR_USER_SKIP
                w_Return = "ユーザによりディレクトリ作成がキャンセルされました。"
            Case Is = ERROR_UNKNOWN_TYPE
                w_Return = "特殊属性のファイルへ上書きできませんでした。"
            Case Is = ERROR_FILE_CRC
                w_Return = "ファイルのCRCが書庫の情報と異なっています。"
            Case Is = ERROR_FILE_OPEN
                w_Return = "ファイルの内部的なオープンエラーです。"
            Case Is = ERROR_MORE_FRESH
                w_Return = "展開先に同名のファイルが存在しています。"
            Case Is = ERROR_NOT_EXIST
                w_Return = "ファイルが展開先に存在しません｡"
            Case Is = ERROR_ALREADY_EXIST
                w_Return = "同名のファイルが展開先に既に存在しています｡"
            Case Is = ERROR_MAKEDIRECTORY
                w_Return = "ディレクトリの作成に失敗しました｡"
            Case Is = ERROR_CANNOT_WRITE
                w_Return = "ファイルの書き込みに失敗しました。"
            Case Is = ERROR_HUFFMAN_CODE
                w_Return = "書庫が壊れています｡"
            Case Is = ERROR_HEADER_CRC
                w_Return = "ヘッダのCRCが一致しません。"
            Case Is = ERROR_HEADER_BROKEN
                w_Return = "書庫のヘッダが破損しています｡"
            Case Is = ERROR_ARC_FILE_OPEN
                w_Return = "書庫のオープンに失敗しました。"
            Case Is = ERROR_NOT_ARC_FILE
                w_Return = "書庫が指定されていません。"
            Case Is = ERROR_CANNOT_READ
                w_Return = "ファイルの読み込みに失敗しました。"
            Case Is = ERROR_FILE_STYLE
                w_Return = "このファイルはLZH書庫ではありません。"
            Case Is = ERROR_COMMAND_NAME
                w_Return = "コマンドに誤りがあります。"
            Case Is = ERROR_MORE_HEAP_MEMORY
                w_Return = "作業メモリを確保できませんでした。"
            Case Is = ERROR_ENOUGH_MEMORY
                w_Return = "処理結果のバッファを確保できませんでした。"
            Case Is = ERROR_ALREADY_RUNNING
                w_Return = "UNLHA32.DLL が既に動作中です。"
            Case Is = ERROR_USER_CANCEL
                w_Return = "ユーザにより、処理がキャンセルされました。"
            Case Is = ERROR_HARC_ISNOT_OPENED
                w_Return = "HARCハンドルが不正です。"
            Case Is = ERROR_NOT_SEARCH_MODE
                w_Return = "書庫の検索に失敗しました。"
            Case Is = ERROR_NOT_SUPPORT
                w_Return = "サポートされていないAPIです。"
            Case Is = ERROR_TIME_STAMP
                w_Return = "日時指定に誤りがあります。"
            Case Is = ERROR_TMP_OPEN
                w_Return = "作業ファイルが開けません。"
            Case Is = ERROR_LONG_FILE_NAME
                w_Return = "パス名が長すぎます。"
            Case Is = ERROR_ARC_READ_ONLY
                w_Return = "読込専用の書庫です。"
            Case Is = ERROR_SAME_NAME_FILE
                w_Return = "書庫に同じ名前のファイルが存在しています。"
            Case Is = ERROR_NOT_FIND_ARC_FILE
                w_Return = "指定された書庫ファイルが見つかりません。"
            Case Is = ERROR_RESPONSE_READ
                w_Return = "レスポンスファイルからの読込に失敗しました。"
            Case Is = ERROR_NOT_FILENAME
                w_Return = "ファイルが指定されていません｡"
            Case Is = ERROR_TMP_COPY
                w_Return = "作業用書庫へコピーできません。"
            Case Is = ERROR_EOF
                w_Return = "予期しない箇所でファイルの終わりが検知されたました｡"
            Case Is = ERROR_ADD_TO_LARC
                w_Return = "この書庫は操作できません。"
            Case Is = ERROR_TMP_BACK_SPACE
                w_Return = "作業中にディスクの空き容量がなくなりました。"
            Case Is = ERROR_SHARING
                w_Return = "ファイルの共有エラーが発生しました。"
            Case Is = ERROR_NOT_FIND_FILE
                w_Return = "ファイルが見当たりません。"
            Case Is = ERROR_LOG_FILE
                w_Return = "ログファイルへの書き込みに失敗しました｡"
            Case Is = ERROR_NO_DEVICE
                w_Return = "デバイス(ドライブ) にアクセスできません。"
            Case Is = ERROR_GET_ATTRIBUTES
                w_Return = "ファイルの属性取得に失敗しました｡"
            Case Is = ERROR_SET_ATTRIBUTES
                w_Return = "ファイルの属性変更に失敗しました。"
            Case Is = ERROR_GET_INFORMATION
                w_Return = "ファイルの情報取得に失敗しました。"
            Case Is = ERROR_GET_POINT
                w_Return = "ファイル操作に失敗しました。"
            Case Is = ERROR_SET_POINT
                w_Return = "ファイル操作に失敗しました。"
            Case Is = ERROR_CONVERT_TIME
                w_Return = "タイムスタンプの変換に失敗しました。"
            Case Is = ERROR_GET_TIME
                w_Return = "タイムスタンプの取得に失敗しました。"
            Case Is = ERROR_SET_TIME
                w_Return = "タイムスタンプの設定に失敗しました。"
            Case Is = ERROR_CLOSE_FILE
                w_Return = "ファイルをクローズできませんでした。"
            Case Is = ERROR_HEAP_MEMORY
                w_Return = "ヒープメモリの解放に失敗しました。"
            Case Is = ERROR_HANDLE
                w_Return = "FindClose の呼び出しに失敗しました｡"
            Case Is = ERROR_TIME_STAMP_RANGE
                w_Return = "タイムスタンプが不正です。"
            Case Is = ERROR_MAKE_ARCHIVE
                w_Return = "書庫が正常に作成できませんでした。"
            Case Is = ERROR_NOT_CONFIRM_NAME
                w_Return = "パス名が正しく記録できませんでした。"
            Case Is = ERROR_UNEXPECTED_EOF
                w_Return = "ヘッダ読み込みに失敗しました｡"
            Case Is = ERROR_INVALID_END_MARK
                w_Return = "不正な終了情報が書庫のエンドマークとして記録されています。"
            Case Is = ERROR_INVOLVED_LZH
                w_Return = "他の書庫に格納されている LZH書庫です。"
            Case Is = ERROR_NO_END_MARK
                w_Return = "必要な終了情報が書庫のエンドマークとして記録されていません。"
            Case Is = ERROR_HDR_INVALID_SIZE
                w_Return = "不正なヘッダサイズです。"
            Case Is = ERROR_UNKNOWN_LEVEL
                w_Return = "unlha32.DLL で扱えないヘッダ形式です。"
            Case Is = ERROR_BROKEN_DATA
                w_Return = " 格納ファイルが壊れています。"
            Case Is = ERROR_INVALID_PATH
                w_Return = "パスが基準ディレクトリやルートディレクトリを越えています。"
            Case Is = ERROR_TOO_BIG
                w_Return = "ファイルサイズが大きすぎます。"
            Case Is = ERROR_EXECUTABLE_FILE
                w_Return = "この拡張子は抑止されています。"
            Case Is = ERROR_INVALID_VALUE
                w_Return = "パラメータの整合性がとれません。"
            Case Is = ERROR_HDR_EXPLOIT
                w_Return = "不正なヘッダが見つかりました。"
            Case Is = ERROR_FILE_NOTFOUND
                w_Return = "'ファイルが見つかりません"
            Case Is = ERROR_NOT_INSTALL
                w_Return = "Unlha32.dllがインストールされていません"
            Case Is = ERROR_PROSESS_DOING
                w_Return = "DLLが動作中"
            Case Is = ERROR_NOT_ARC
                w_Return = "対応書庫ではありません"
            Case Is = ERROR_NOT_CMD
                w_Return = "コマンド引数が正しくない"
            Case Is = 0
                w_Return = "正常に処理が終了しました。"
            Case Else
                w_Return = "登録されていないエラーが発生しました。"
        End Select

        Return w_Return

    End Function

    ' ============================================================================================================================
    '  ＳＱＬ文字列エスケープ
    ' ============================================================================================================================
    Private Shared Function SqlQuote(ByVal pValue As String) As String
        ' Doubles each single quote so the value can sit inside a '...' SQL literal. For example,
        ' O'X becomes O''X. A Nothing input becomes an empty string rather than throwing.
        If pValue Is Nothing Then
            Return ""
        End If
        Return pValue.Replace("'", "''")
    End Function

    ' ============================================================================================================================
    '  作業フォルダ内の出力ファイル判定
    ' ============================================================================================================================
    Private Shared Function IsWorkFile(ByVal pBase As String, ByVal pPath As String, ByVal pName As String) As Boolean
        ' Accepts a download only when the name is a bare file name, the path ends in that same
        ' name (ignoring case) and the fully resolved path lies under the work base folder.
        ' Example: with base C:\w, the path C:\w\OUT_1\a.lzh and name a.lzh pass, but
        ' C:\w\..\x\a.lzh resolves outside C:\w and fails.
        Try
            If String.IsNullOrEmpty(pPath) OrElse String.IsNullOrEmpty(pName) Then
                Return False
            End If
            ' Rejects a name carrying directory parts. For example, sub\a.lzh differs from its
            ' GetFileName result a.lzh.
            If pName <> IO.Path.GetFileName(pName) Then
                Return False
            End If
            If Not String.Equals(IO.Path.GetFileName(pPath), pName, StringComparison.OrdinalIgnoreCase) Then
                Return False
            End If
            ' The trailing separator makes the prefix test stop at a folder boundary, so C:\work
            ' does not also accept paths under C:\work2.
            Dim wBase As String = IO.Path.GetFullPath(pBase & IO.Path.DirectorySeparatorChar)
            Return IO.Path.GetFullPath(pPath).StartsWith(wBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' ============================================================================================================================
    '  初期処理
    ' ============================================================================================================================
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' All setup runs on first load only. On postbacks the controls keep their view state and
        ' the g fields stay at their defaults.
        If Not IsPostBack Then

            'Ｓｅｓｓｉｏｎ情報の判定
            If Session("Param") Is Nothing Then
                ' Without the session parameters there is nothing to work on, so the user is sent
                ' to the login page with mode=timeout. Redirect ends the request here.
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                ' From here on the page's pm is the session's own parameter object.
                pm = Session("Param")
            End If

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
            gopt2 = pm.gopt2
            gopt3 = pm.gopt3
            gikbn1 = pm.gikbn1


            ' Builds the initial screen before the session checks below, so those checks can
            ' overwrite 処理, MSG_STR and MSG_KBN that it set.
            MIENAI_SET_FIRST()

            ' A Session("NET読選") entry marks the return from NET読選.aspx. The entry is removed and
            ' 処理 is set to "読込処理", so the next Button3_Click runs 読込前_処理.
            If Session("NET読選") IsNot Nothing Then
                Session.Remove("NET読選")
                処理.Value = "読込処理"
            Else
                ' Otherwise any uploaded files still recorded in the session are leftovers. They
                ' are deleted from disk (PATH + "/" + FNAME) and the record is dropped.
                If Session("未FMENU1_FILE") IsNot Nothing Then

                    ky.UPFILE = Session("未FMENU1_FILE")
                    If ky.UPFILE IsNot Nothing Then
                        For i As Integer = 0 To ky.UPFILE.Length - 1
                            If File.Exists(ky.UPFILE(i).PATH & "/" & ky.UPFILE(i).FNAME) Then
                                File.Delete(ky.UPFILE(i).PATH & "/" & ky.UPFILE(i).FNAME)
                            End If
                        Next
                    End If
                    Session.Remove("未FMENU1_FILE")

                Else
                    ' A tag_FMENU1R left in the session supplies a message to show. The key is
                    ' removed so the message appears only once.
                    If Session("未FMENU1R") IsNot Nothing Then

                        Dim W_FMENU1R As New cls共有.tag_FMENU1R
                        W_FMENU1R = Session("未FMENU1R")

                        MSG_STR.Value = W_FMENU1R.MES
                        ' MSG_KBN "1" together with MSG_STR is the page-wide way of showing a
                        ' message to the user.
                        MSG_KBN.Value = "1"

                        Session.Remove("未FMENU1R")
                    End If
                End If
            End If

        End If

    End Sub

    ' ============================================================================================================================
    '  初期処理（ＭＥＮＵ格納） 
    ' ============================================================================================================================
    Private Sub MIENAI_SET_FIRST()

        ' Sets up the first screen. It reads the 運用環境 settings via cm.Refer, fills the display and
        ' hidden fields, and applies the defaults that depend on 運用. It then runs HOUKOKU_CHK,
        ' restores a saved state if there is one, and finally runs MES_DSP. MES_DSP comes last so
        ' that 処理1, HCD and HNAME match whatever radio state is in effect after the restore.
        Dim WW_INPUT As String = ""
        Dim WW_TXWK As String = ""
        Dim WW_FIELD As String = ""

        '■HTML共通ヘッダーを生成

        bodyid.Style("background-color") = "#F0F8F1"
        運用.Value = cm.Refer("運用環境", "SYSTEM", "", "")
        ﾈｯﾄ選択.Value = cm.Refer("運用環境", "NETSELECT", "", "")
        NETREPORT.Value = cm.Refer("運用環境", "NETREPORT", "", "")
        NETWORK.Value = cm.Refer("運用環境", "NETWORK", "", "")

        ' The hidden copies below carry the session values across postbacks, because the g fields
        ' are not reloaded there.
        userid.Value = guserid
        menu.Value = gmenu
        年度_SV.Value = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        TCD_SV.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        HCD_SV.Value = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        ' The insurer name is looked up by the numeric TCD and HCD. The HNM_SV result is reused by
        ' MES_DSP and in the redirect URL.
        HNM_SV.Value = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")

        ' Only for this one year-start value, the label date is moved forward 5 months (to the 1st
        ' of June) before GetWareki converts it. Every other year uses gﾈﾝﾄﾞ unchanged.
        If pm.gﾈﾝﾄﾞ = "2019/01/01" Then
            年度.Text = cm.GetWareki(DateAdd("M", 5, pm.gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
        Else
            年度.Text = cm.GetWareki(pm.gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
        End If

        ' Zero-padded to two digits (1 becomes "01"), and that padded text is then used as the
        ' numeric key in the prefecture name lookup.
        TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
        TNAME.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
        ' Only 運用 "1" fills HCD and HNAME here. MES_DSP later resets both from HCD_SV and HNM_SV
        ' anyway, or blanks them.
        If 運用.Value = "1" Then
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNAME.Text = HNM_SV.Value
        End If

        ' RITU2 takes gikbn1. Button1_Click treats RITU2 "1" in 運用 "1" as "errors remain" and
        ' changes its confirmation text.
        RITU2.Value = pm.gikbn1
        opt2.Value = gopt2
        opt3.Value = gopt3

        TNAME.ReadOnly = True
        HNAME.ReadOnly = True
        ﾈｯﾄﾜｰｸ報告.Visible = False

        ' In 運用 "1" the report button is shown with a client confirm, and the per-insurer upload
        ' control is used. Any other 運用 hides the report button and uses the 県 upload control
        ' instead.
        If 運用.Value = "1" Then
            報告ボタン.OnClientClick = "return confirm('実行してもよろしいですか？');"
            FileUp市.Visible = True
            FileUp県.Visible = False
            ' An empty 報告日付 for this year and insurer (DIV 'M') means no report has been made yet.
            ' In that case 終了 asks for confirmation before leaving.
            If cm.Refer("調状況Ｆ", "報告日付", "NENDO ='" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ &
                        " And HCD =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & " And DIV = 'M'", "") = "" Then
                終了.OnClientClick = "return confirm('「ネットワーク報告」を行っていません。\n終了しますか？');"
            Else
                終了.OnClientClick = ""
            End If
        Else
            報告ボタン.Visible = False
            FileUp市.Visible = False
            FileUp県.Visible = True
        End If

        SKIP_FLG = True

        圧縮ファイル.Checked = True
        圧縮ファイル.Enabled = False
        ﾈｯﾄﾜｰｸ報告.Checked = False
        ' 運用 "2" starts in read mode (入出2). Every other value starts in output mode (入出1).
        If 運用.Value = "2" Then
            入出1.Checked = False
            入出2.Checked = True
        Else
            入出1.Checked = True
            入出2.Checked = False
        End If
        出力先1.Checked = True
        出力先2.Checked = False

        ' In 運用 "2" the destination is fixed to 出力先2 and both options are locked.
        If 運用.Value = "2" Then
            出力先1.Checked = False
            出力先2.Checked = True
            出力先1.Enabled = False
            出力先2.Enabled = False
        End If

        種別1.Checked = True
        種別2.Checked = False
        ' Applies the enabling rules to the defaults just set. The saved state restored next can
        ' still override the checked values.
        Call HOUKOKU_CHK()

        ' A state saved by MIENAI_SAVE before leaving for NET読選.aspx or HK実行中.aspx is put back on
        ' return.
        If (Session("CkFDMENU1") IsNot Nothing) Then
            Call MIENAI_LOAD()
        End If

        SKIP_FLG = False

        Call MES_DSP()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Copies the full screen state into a Param_StructF under Session("CkFDMENU1"), replacing any
    ''' earlier copy. It is called just before Server.Transfer to NET読選.aspx and before the redirect
    ''' to HK実行中.aspx, so that MIENAI_SET_FIRST can restore the screen when the user comes back.
    ''' </summary>
    Private Sub MIENAI_SAVE()

        Dim W As New Param_StructF

        W.p圧縮ファイル = 圧縮ファイル.Checked
        W.pﾈｯﾄﾜｰｸ報告 = ﾈｯﾄﾜｰｸ報告.Checked
        W.p年度 = 年度.Text
        W.pTCD = TCD.Text
        W.pTNAME = TNAME.Text
        W.pHCD = HCD.Text
        W.pHNAME = HNAME.Text
        W.p処理1 = 処理1.Text
        W.p入出1 = 入出1.Checked
        W.p入出2 = 入出2.Checked
        W.p種別1 = 種別1.Checked
        W.p種別2 = 種別2.Checked
        W.p年度_SV = 年度_SV.Value
        W.pTCD_SV = TCD_SV.Value
        W.pHCD_SV = HCD_SV.Value
        W.pHNM_SV = HNM_SV.Value
        W.p運用 = 運用.Value
        W.pRITU2 = RITU2.Value
        W.pDWNAME = DWNAME.Value
        W.pDWPATH = DWPATH.Value
        W.p処理 = 処理.Value
        W.pYES処理 = YES処理.Value
        W.pNO処理 = NO処理.Value
        W.pupPATH = upPATH.Value
        W.pupNAME = upNAME.Value
        W.pﾈｯﾄ選択 = ﾈｯﾄ選択.Value
        W.pNETWORK = NETWORK.Value
        W.pNETREPORT = NETREPORT.Value
        W.p出力先1 = 出力先1.Checked
        W.p出力先2 = 出力先2.Checked

        If (Session("CkFDMENU1") IsNot Nothing) Then
            Session.Remove("CkFDMENU1")
        End If

        ' Param_StructF is a structure, so the session holds its own boxed copy of W.
        Session.Add("CkFDMENU1", W)
    End Sub

    ''' <summary>
    ''' The reverse of MIENAI_SAVE. It assumes Session("CkFDMENU1") holds a Param_StructF, which
    ''' MIENAI_SET_FIRST checks before calling it. The key is removed afterwards, so one save
    ''' restores only once.
    ''' </summary>
    Private Sub MIENAI_LOAD()
        Dim W As New Param_StructF

        W = Session("CkFDMENU1")


        圧縮ファイル.Checked = W.p圧縮ファイル
        ﾈｯﾄﾜｰｸ報告.Checked = W.pﾈｯﾄﾜｰｸ報告
        年度.Text = W.p年度
        TCD.Text = W.pTCD
        TNAME.Text = W.pTNAME
        ' Re-padded through Val. "7" and "007" both become "007", and an empty value becomes
        ' "000".
        HCD.Text = Val(W.pHCD).ToString("000")
        HNAME.Text = W.pHNAME
        処理1.Text = W.p処理1
        入出1.Checked = W.p入出1
        入出2.Checked = W.p入出2
        種別1.Checked = W.p種別1
        種別2.Checked = W.p種別2
        年度_SV.Value = W.p年度_SV
        TCD_SV.Value = W.pTCD_SV
        HCD_SV.Value = W.pHCD_SV
        HNM_SV.Value = W.pHNM_SV
        運用.Value = W.p運用
        RITU2.Value = W.pRITU2
        DWNAME.Value = W.pDWNAME
        DWPATH.Value = W.pDWPATH
        処理.Value = W.p処理
        YES処理.Value = W.pYES処理
        NO処理.Value = W.pNO処理
        upPATH.Value = W.pupPATH
        upNAME.Value = W.pupNAME
        ﾈｯﾄ選択.Value = W.pﾈｯﾄ選択
        NETWORK.Value = W.pNETWORK
        NETREPORT.Value = W.pNETREPORT
        出力先1.Checked = W.p出力先1
        出力先2.Checked = W.p出力先2

        If (Session("CkFDMENU1") IsNot Nothing) Then
            Session.Remove("CkFDMENU1")
        End If

    End Sub
    ' ============================================================================================================================
    '  終了ボタン押下時処理 
    ' ============================================================================================================================
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click

        ' menu.Value holds the calling menu page taken from the session. Any confirm attached to
        ' 終了.OnClientClick can cancel on the client before this postback happens.
        Response.Redirect(menu.Value)

    End Sub


    ' ============================================================================================================================
    '  サブルーチン共通
    ' ============================================================================================================================
    '*******************************************************************************************
    ' ＭＥＳ表示
    '*******************************************************************************************
    Private Sub MES_DSP()

        ' Derives the insurer display from the hidden HCD_SV and HNM_SV values and picks the
        ' single guidance message for 処理1 from 運用 and the chosen direction.
        Dim MES1 As String = ""
        Dim MES2 As String = ""
        Dim MES3 As String = ""
        Dim MES4 As String = ""
        ' Outside 運用 "1", read mode covers all insurers, so the code and name are blanked. For
        ' example, 運用 "2" with 入出2 checked leaves HCD and HNAME empty.
        If 運用.Value <> "1" And 入出2.Checked = True Then
            HCD.Text = ""
        Else
            ' Otherwise the code is rebuilt from HCD_SV. For example, "12" becomes "012".
            HCD.Text = Val(HCD_SV.Value).ToString("000")
        End If
        If 運用.Value <> "1" And 入出2.Checked = True Then
            HNAME.Text = ""
        Else
            HNAME.Text = HNM_SV.Value
        End If
        ' W is compared with the numbers 1 and 2, so the text is converted numerically. "1" and
        ' "01" both match 1.
        Dim W = 運用.Value
        If (W = 1) And 入出1.Checked Then
            MES1 = "都道府県への提出データを作成します。"
        End If
        If (W = 1) And 入出2.Checked Then
            MES2 = "データを読み込みます。"
        End If
        If (W = 2) And 入出1.Checked Then
            ' The output message in 運用 "2" includes HNAME.Text as set just above, which is the
            ' insurer name from HNM_SV.
            MES3 = HNAME.Text & "のデータを作成します。"
        End If
        If (W = 2) And 入出2.Checked Then
            MES4 = "保険者からの提出データを読み込みます。"
        End If
        ' The first non-empty message wins. If 運用 is neither 1 nor 2, or neither radio is checked,
        ' 処理1 is cleared.
        Select Case True
            Case Not MES1 = ""
                処理1.Text = MES1
            Case Not MES2 = ""
                処理1.Text = MES2
            Case Not MES3 = ""
                処理1.Text = MES3
            Case Not MES4 = ""
                処理1.Text = MES4
            Case Else
                処理1.Text = ""
        End Select

    End Sub

    '*******************************************************************************************
    ' 報告判定
    '*******************************************************************************************
    Private Sub HOUKOKU_CHK()
        ' Decides which 種別 and 出力先 options are checked and enabled. The inputs are the direction,
        ' the compression box, 運用, opt2, opt3 and the system lock. The blocks run in order, and
        ' later blocks override earlier ones. SKIP_FLG is cleared on exit even when the caller set
        ' it.
        SKIP_FLG = True


        ' The 種別 choice only matters when reading, so it is enabled only with 入出2.
        If 入出2.Checked = True Then
            種別1.Enabled = True
            種別2.Enabled = True
        Else
            種別1.Enabled = False
            種別2.Enabled = False
        End If

        ' In output mode with the compression box unchecked, only 出力先2 is allowed.
        ' MIENAI_SET_FIRST leaves the box checked, which leads to the else branch.
        If 入出1.Checked = True Then
            If 圧縮ファイル.Checked = False Then
                出力先1.Checked = False
                出力先2.Checked = True
                出力先1.Enabled = False
                出力先2.Enabled = False
            Else
                If 入出1.Checked = True Then
                    ' Only 運用 "1" may choose between a network report (出力先1) and creating a file.
                    ' Other modes are forced to 出力先2.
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

        ' opt2 "1" forces the download destination and removes the exit confirmation.
        If opt2.Value = "1" Then
            出力先1.Checked = False
            出力先2.Checked = True
            出力先1.Enabled = False
            出力先2.Enabled = False
            終了.OnClientClick = ""
        End If
        ' With opt3 "1" or "2" and a lock reported by SysLock_Get, the page is held to output mode
        ' with 出力先2 checked. 出力先2 is left enabled while 入出2 and 出力先1 are disabled.
        If opt3.Value = "1" Or opt3.Value = "2" Then
            ' SysLock_Get opens its own database connection on every call.
            If SysLock_Get() = 1 Then
                入出1.Checked = True
                入出2.Checked = False
                入出1.Enabled = True
                入出2.Enabled = False
                出力先1.Checked = False
                出力先2.Checked = True
                出力先1.Enabled = False
                出力先2.Enabled = True
            End If
        End If
        SKIP_FLG = False

    End Sub

    Protected Sub 圧縮ファイル_CheckedChanged(sender As Object, e As EventArgs) Handles 圧縮ファイル.CheckedChanged
    End Sub
    Protected Sub ﾈｯﾄﾜｰｸ報告_CheckedChanged(sender As Object, e As EventArgs) Handles ﾈｯﾄﾜｰｸ報告.CheckedChanged
    End Sub

    Protected Sub 入出1_CheckedChanged(sender As Object, e As EventArgs) Handles 入出1.CheckedChanged
        ' Returns while other code holds SKIP_FLG. Otherwise it recomputes the option states and
        ' the message from the new radio state.
        If SKIP_FLG = True Then Exit Sub
        SKIP_FLG = True
        Call HOUKOKU_CHK()
        Call MES_DSP()
        SKIP_FLG = False
    End Sub

    Protected Sub 入出2_CheckedChanged(sender As Object, e As EventArgs) Handles 入出2.CheckedChanged
        ' Switching the radio pair can raise both handlers in one postback. Each run recomputes
        ' from the current state, so a second run gives the same result.
        If SKIP_FLG = True Then Exit Sub
        SKIP_FLG = True
        Call HOUKOKU_CHK()
        Call MES_DSP()
        SKIP_FLG = False
    End Sub
    '**********************************************
    '**　ＡＰＬ名　：            ボタン            **
    '**********************************************
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 事業月報保険者.Click

        ' Validates the chosen action and opens a confirmation. In output mode, the year must be
        ' set and the progress flag in 調状況Ｆ must be non-zero: ﾌﾛｯﾋﾟｨＦ for 運用 "1", 印刷Ｆ for 運用 "2".
        ' The output itself runs later in Button2_Click. In read mode the upload check stores the
        ' file first, and only then is the YesNo confirmation shown.
        If 入出1.Checked = True Then
            ' An empty 年度_SV stops here, before any query is built from it.
            If 年度_SV.Value = "" Then
                MSG_STR.Value = "指定年度エラー" & vbCrLf & vbCrLf & "処理する年度を指定して下さい。"
                MSG_KBN.Value = "1"
                Exit Sub
            End If

            If 運用.Value = "1" And 入出1.Checked = True Then
                Dim CNT As Decimal
                ' Refer2 returns the flag for this year, prefecture and insurer with DIV 'M'. A
                ' value of 0 means the data is not finished, so output is refused.
                CNT = cm.Refer2("調状況Ｆ", "ﾌﾛｯﾋﾟｨＦ", "NENDO='" & SqlQuote(年度_SV.Value) & "' AND TCD=" & Val(TCD_SV.Value) & " AND HCD=" & Val(HCD_SV.Value) & " AND DIV='M'", "")
                If CNT = 0 Then
                    MSG_STR.Value = "処理対象年度の「未就学児均等割」は完成されていません。" & vbCrLf & vbCrLf & "「処理進行状況」を確認して下さい。"
                    MSG_KBN.Value = "1"
                    Exit Sub
                End If
            End If
            If 運用.Value = "2" And 入出1.Checked = True Then
                Dim CNT As Decimal
                CNT = cm.Refer2("調状況Ｆ", "印刷Ｆ", "NENDO='" & SqlQuote(年度_SV.Value) & "' AND TCD=" & Val(TCD_SV.Value) & " AND HCD=" & Val(HCD_SV.Value) & " AND DIV='M'", "")
                If CNT = 0 Then
                    MSG_STR.Value = "処理対象年度の「未就学児均等割」は完成されていません。" & vbCrLf & vbCrLf & "「処理進行状況」を確認して下さい。"
                    MSG_KBN.Value = "1"
                    Exit Sub
                End If
            End If

            処理.Value = ""
            ' In 運用 "1" with RITU2 "1" the wording warns that checking errors remain and asks the
            ' user. The second line depends on whether a network report (出力先1) or file creation
            ' was chosen.
            If 運用.Value = "1" And RITU2.Value = "1" Then
                YesNoMes21.Text = "チェック処理にてエラーが残っている状態です。"
                If 出力先1.Checked Then
                    YesNoMes22.Text = "未就学児データのネットワーク報告を行いますか？"
                Else
                    YesNoMes22.Text = "未就学児データの作成を行いますか？"
                End If
            Else
                If 出力先1.Checked Then
                    YesNoMes21.Text = "未就学児データのネットワーク報告を行います。"
                    YesNoMes22.Text = "　　　　実行してよろしいですか？"
                Else
                    YesNoMes21.Text = "　　　未就学児データの作成を行います。"
                    YesNoMes22.Text = "　　　　実行してよろしいですか？"
                End If
            End If

            ' Only the confirmation is shown here. Nothing has been written yet.
            YesNo2.Show()

        End If
        If 入出2.Checked = True Then
            If 運用.Value = "1" Then
                ' The upload check saves the file and records it in Session("未FMENU1_FILE"). On
                ' failure it has already set the message, so the handler just stops.
                If 市町村読込チェック() = False Then
                    Exit Sub
                End If
            End If
            If 運用.Value = "2" Then
                If 県読込チェック() = False Then
                    Exit Sub
                End If
            End If
            処理.Value = ""
            YesNoMes.Text = "「未就学児均等割」データの読み込みを行います。"
            YesNoMes2.Text = "実行してよろしいですか"
            ' Both checks set YES処理 to "読込選択". Button4_Click (go ahead) and Button5_Click (cancel)
            ' consume that value.
            YesNo.Show()
        End If

    End Sub

    ''' <summary>
    ''' Runs the output build. On success, 出力処理 sets 処理 to "ダウンロード" for the following Button3_Click.
    ''' The progress panel is hidden either way.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        出力処理()
        実行中.Hide()

    End Sub

    ''' <summary>
    ''' Acts as a small state machine on 処理. "ダウンロード" delivers the built archive. "読込処理" runs 読込前_処理
    ''' and, on success, moves to "読込後処理". "読込後処理" saves the screen and redirects. Each branch
    ''' clears 処理 first, so repeating a click does not repeat a step.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If 処理.Value = "ダウンロード" Then
            処理.Value = ""

            ' DWPATH and DWNAME come back from the client. They are used only if the file sits
            ' under WorkPath and the path ends in that name. Otherwise both are cleared.
            If Not IsWorkFile(System.Configuration.ConfigurationManager.AppSettings("WorkPath"), DWPATH.Value, DWNAME.Value) Then
                DWNAME.Value = ""
                DWPATH.Value = ""
                MSG_STR.Value = "出力ファイルが見つかりません。"
                MSG_KBN.Value = "1"
                Exit Sub
            End If

            ' Report destination: the archive is copied into the UpPath folder and the report
            ' status in 調状況Ｆ is updated.
            If 出力先1.Checked = True Then  ' 都道府県へ
                Dim CM_CLS As New ClsCommon
                Dim FD As New FPDCLASSck
                Dim WW_Day As String = Date.Now.ToString("yyyy/MM/dd")
                Dim FLG_F As Boolean = False

                Dim WW_WHERE As String = ""
                Dim WW_FIELD As String = ""
                Dim WW_FIELD1 As String = ""
                Dim WW_FIELD2 As String = ""
                Dim WW_DataTable As System.Data.DataTable
                Dim WW_DataView As DataView
                Dim HTUYA1 As String = ""
                Dim HTUYA2 As String = ""
                Dim HENKOU_TSUYA_DTS As DateTime
                Dim HENKOU_TSUYA_DTE As DateTime
                Dim WW_YYYY As String = ""
                Dim WW_TCD As Decimal = 0
                Dim WW_HCD As Decimal = 0
                Dim WW_NENDO As String = ""

                ' The keys are cut from the archive name, which is "chm" + two-digit TCD +
                ' three-digit HCD + four-digit year + ".lzh". For example, "chm01023" followed by
                ' the year gives TCD 1 and HCD 23, and WW_NENDO becomes that year + "/01/01".
                WW_TCD = DWNAME.Value.Substring(3, 2)
                WW_HCD = DWNAME.Value.Substring(5, 3)
                WW_YYYY = DWNAME.Value.Substring(8, 4)
                WW_NENDO = WW_YYYY & "/01/01"
                'チェック作成チェック processing ﾌﾛｯﾋﾟｨＦ
                If CM_CLS.Exist(1, 1, "調状況Ｆ", "ﾌﾛｯﾋﾟｨＦ", "TCD=" & Decimal.Parse(WW_TCD) & " AND HCD=" & Decimal.Parse(WW_HCD) & " AND NENDO = '" & SqlQuote(WW_NENDO) & "' AND DIV='M'") = False Then
                    MSG_STR.Value = "「チェック処理」を行っていません。"
                    MSG_KBN.Value = "1"
                    Exit Sub
                End If

                '***DBOPEN
                Try

                    ' FLG_F records that Open succeeded, so Finally closes only a connection that
                    ' was actually opened.
                    FD.Open()
                    FLG_F = True
                    '**ファイル
                    '****Newpath

                    Dim W_UP As String = System.Configuration.ConfigurationManager.AppSettings("UpPath")
                    ' An earlier report with the same name in UpPath is replaced.
                    If File.Exists(IO.Path.Combine(W_UP, DWNAME.Value)) Then
                        File.Delete(IO.Path.Combine(W_UP, DWNAME.Value))
                    End If
                    ' A copy, not a move, so the work copy stays at DWPATH.
                    File.Copy(DWPATH.Value, IO.Path.Combine(W_UP, DWNAME.Value))
                    MSG_STR.Value = "県への報告を行いました。"
                    MSG_KBN.Value = "1"

                    ' Logged before the status update, so an exception in 未SFPD1 below adds a
                    ' failure entry as well.
                    CM_CLS.CyouLog_Put(userid.Value, 年度_SV.Value, WW_Day, HNAME.Text, "未就学児", "都道府県への報告（成功）", "")

                    終了.OnClientClick = ""

                    ' When the Y07 column exists for these keys, 未SFPD1 also copies ﾌﾛｯﾋﾟｨＦ into
                    ' 完了Ｆ. Otherwise 未SFPD1_HYMD stamps only the report date and time.
                    If CM_CLS.Exist(1, 1, "未様式選択表", "Y07", "NENDO='" & SqlQuote(年度_SV.Value) & "' AND TCD=" & Val(TCD_SV.Value) & " AND HCD=" & Val(HCD_SV.Value)) Then
                        未SFPD1(FD, 年度_SV.Value, TCD_SV.Value, HCD_SV.Value)
                    Else
                        未SFPD1_HYMD(FD, 年度_SV.Value, TCD_SV.Value, HCD_SV.Value)
                    End If

                Catch ex As Exception
                    MSG_STR.Value = "県への報告に失敗しました。"
                    MSG_KBN.Value = "1"
                    CM_CLS.CyouLog_Put(userid.Value, 年度_SV.Value, WW_Day, HNAME.Text, "未就学児", "都道府県への報告（失敗）", "")
                Finally
                    ' Closes the connection opened by FD.Open, whether or not the report
                    ' succeeded.
                    If FLG_F = True Then
                        FD.Close()
                    End If
                End Try

            Else
                ' Download destination: the archive is streamed to the browser as an attachment.
                Dim CM_CLS As New ClsCommon
                Dim FD As New FPDCLASSck
                Dim WW_Day As String = Date.Now.ToString("yyyy/MM/dd")
                Dim FLG_F As Boolean = False

                Try

                    FD.Open()
                    FLG_F = True

                    Dim wFileName As String = DWNAME.Value
                    Dim wFilePath As String = DWPATH.Value
                    Dim WGyoumu As String = ""

                    ' Local copies keep the name and path for the transfer below, while the hidden
                    ' fields are emptied.
                    DWNAME.Value = ""
                    DWPATH.Value = ""


                    ' Clears any buffered page output and sends the file as an octet-stream
                    ' attachment under its URL-encoded name. TransmitFile writes the file straight
                    ' from disk. Flush then sends it, and SuppressContent stops the page markup
                    ' from being appended to the download.
                    With System.Web.HttpContext.Current.Response
                        .Clear()
                        .Buffer = True
                        .ContentType = "application/octet-stream"
                        .ContentEncoding = System.Text.Encoding.GetEncoding("shift_jis")
                        .AddHeader("content-disposition", "attachment; filename=" + System.Web.HttpUtility.UrlEncode(wFileName))
                        .TransmitFile(wFilePath)
                        .Flush()
                        .SuppressContent = True
                    End With
                    ' Only with opt2 "1" does a download count as a report. Only then is the
                    ' status updated and success logged.
                    If opt2.Value = "1" Then
                        If CM_CLS.Exist(1, 1, "未様式選択表", "Y07", "NENDO='" & SqlQuote(年度_SV.Value) & "' AND TCD=" & Val(TCD_SV.Value) & " AND HCD=" & Val(HCD_SV.Value)) Then
                            未SFPD1(FD, 年度_SV.Value, TCD_SV.Value, HCD_SV.Value)
                        Else
                            未SFPD1_HYMD(FD, 年度_SV.Value, TCD_SV.Value, HCD_SV.Value)
                        End If
                        CM_CLS.CyouLog_Put(userid.Value, 年度_SV.Value, WW_Day, HNAME.Text, "未就学児", "データ出力処理（成功）", "")
                    End If
                Catch trEx As Threading.ThreadAbortException
                Catch ex As Exception
                    ' Any other failure is logged. A ThreadAbortException from ending the response
                    ' is caught above and ignored.
                    CM_CLS.CyouLog_Put(userid.Value, 年度_SV.Value, WW_Day, HNAME.Text, "未就学児", "データ出力処理（失敗）", "")
                Finally
                    If FLG_F = True Then
                        FD.Close()
                    End If
                End Try

            End If

        End If
        If 処理.Value = "読込処理" Then
            処理.Value = ""
            ' On success the next stage is "読込後処理", and the method returns so the page can post
            ' back again. On failure 処理 is left empty and 読込前_処理 has already set the message.
            If 読込前_処理() = True Then
                処理.Value = "読込後処理"
                Exit Sub
            End If
        Else
            ' Final stage of the read: the screen is saved for the return, and the progress page
            ' receives the parameters in its query string.
            If 処理.Value = "読込後処理" Then
                処理.Value = ""
                実行中.Hide()
                Call MIENAI_SAVE()
                Dim WW_RTN_SV As String
                WW_RTN_SV = ""
                ' The query is P=I1 followed by comma-joined values. For example, 運用 "1", 種別1
                ' checked and insurer name X give "HK実行中.aspx?P=I1,1,0,0,X".
                WW_RTN_SV &= "HK実行中.aspx"
                WW_RTN_SV &= "?P=I1"
                WW_RTN_SV &= "," & 運用.Value      ' 運用環境
                ' The second value is always "0". The inline comment names it the 労災 data flag.
                WW_RTN_SV &= ",0"      ' 労災データ区分
                If 種別2.Checked Then
                    WW_RTN_SV &= ",1"
                Else
                    WW_RTN_SV &= ",0"
                End If
                If 運用.Value = "1" Then
                    WW_RTN_SV &= "," & HNM_SV.Value
                Else
                    WW_RTN_SV &= "," & TNAME.Text
                End If
                ' In 運用 "2" the read covers every insurer, so the log names "全保険者" instead of one
                ' insurer.
                If 運用.Value = "2" Then
                    cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, "全保険者", "未就学児", "読込処理", "")
                Else
                    cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, HNM_SV.Value, "未就学児", "読込処理", "")
                End If
                ' Redirect with endResponse True ends the request, so the Exit Sub after it is not
                ' reached.
                Response.Redirect(WW_RTN_SV, True)
                Exit Sub
            End If
            処理.Value = ""
        End If

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Acts only when an upload check has armed YES処理. The screen is saved before the transfer,
        ' and Page_Load treats Session("NET読選") as the sign of returning from NET読選.aspx.
        If YES処理.Value = "読込選択" Then
            YES処理.Value = ""
            Call MIENAI_SAVE()
            Server.Transfer("NET読選.aspx")
        End If
    End Sub
    ''' <summary>
    ''' Cancel of the read confirmation. The files recorded by the upload check are deleted from
    ''' disk, and the session record is dropped.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If YES処理.Value = "読込選択" Then
            If Session("未FMENU1_FILE") IsNot Nothing Then
                ky.UPFILE = Session("未FMENU1_FILE")
                If ky.UPFILE IsNot Nothing Then
                    For i As Integer = 0 To ky.UPFILE.Length - 1
                        If File.Exists(ky.UPFILE(i).PATH & "/" & ky.UPFILE(i).FNAME) Then
                            File.Delete(ky.UPFILE(i).PATH & "/" & ky.UPFILE(i).FNAME)
                        End If
                    Next
                End If
                Session.Remove("未FMENU1_FILE")
            End If
        End If
        ' Cleared whatever the state was, so a stale "読込選択" cannot reach Button4_Click later.
        YES処理.Value = ""

    End Sub


    ''' <summary>
    ''' Builds the output archive. It opens FDb, creates a timestamped folder under WorkPath, and
    ''' asks 様式選択 which forms apply. 出力市町村 then writes the control and form files. If FDb.CHKCNT
    ''' stays 0, nothing was produced. Otherwise LHA32.EXE packs the folder, and the archive name
    ''' and path go into DWNAME and DWPATH with 処理 "ダウンロード". The result is always False as written.
    ''' Callers see the outcome through MSG_STR and the hidden fields.
    ''' </summary>
    Private Function 出力処理() As Boolean
        Dim WW_Day As String = Date.Now.ToString("yyyy/MM/dd")

        Dim WW_NENDO As String = ""
        Dim WW_TCD As String = ""
        Dim WW_HCD As String = ""
        Dim FDb As New FPDCLASSck
        Dim FLG_FD As Boolean = False
        Dim WW_TRANS As Boolean = False
        Dim HTUYA1 As String = "'0'"
        Dim HTUYA2 As String = "'0'"
        Dim HTUYA3 As String = "'0'"
        Dim HENKOU_TSUYA_DTS As DateTime
        Dim HENKOU_TSUYA_DTE As DateTime

        出力処理 = False

        WW_NENDO = 年度_SV.Value
        ' The padded codes ("1" becomes "01", "23" becomes "023") are used both in the file names
        ' and as numeric SQL keys in the routines below.
        WW_TCD = Val(TCD_SV.Value).ToString("00")
        WW_HCD = Val(HCD_SV.Value).ToString("000")

        Dim PATH_Work As String
        Dim PATH_Folder As String
        PATH_Work = System.Configuration.ConfigurationManager.AppSettings("WorkPath")
        ' The folder name includes the time down to milliseconds: OUT_ + TCD + HCD +
        ' _yyyyMMdd_HHmmss + three-digit ms. Builds in different seconds therefore get separate
        ' folders.
        PATH_Folder = "OUT_" & WW_TCD & WW_HCD & "_" & Date.Now.ToString("yyyyMMdd") & "_" & Date.Now.ToString("HHmmss") & Date.Now.Millisecond.ToString("000")

        Try
            '***DBOPEN
            FDb.Open()
            FLG_FD = True

            '**ファイル
            '****Newpath
            Directory.CreateDirectory(IO.Path.Combine(PATH_Work, PATH_Folder))


            ' Reset before the output routines. It is read after them as the count of what was
            ' written.
            FDb.CHKCNT = 0
            ' Indexes 1 to 3 are used, for the three form groups. The other entries stay 0.
            Dim SELECT_ALL(20) As Integer
            Call 様式選択(FDb, WW_NENDO, WW_TCD, WW_HCD, SELECT_ALL)

            Call 出力市町村(FDb, WW_NENDO, WW_TCD, WW_HCD, IO.Path.Combine(PATH_Work, PATH_Folder), SELECT_ALL)

            ' Nothing was written, so packing is skipped and the user is told there was no data.
            If FDb.CHKCNT = 0 Then
                MSG_STR.Value = "出力対象のデータが有りませんでした。"
                MSG_KBN.Value = "1"
                出力処理 = False
                Exit Function
            End If

            '**zip
            Dim strZIP As String = "chm" & Integer.Parse(WW_TCD).ToString("00") & Integer.Parse(WW_HCD).ToString("000") & Date.Parse(WW_NENDO).ToString("yyyy") & ".lzh"

            ' 作業パスへ移動
            Dim SS0 As String = """a"""
            ' The archiver gets the "a" command, a fixed switch set, the archive path inside the
            ' same folder, and folder\*.* as the source. Each part is quoted because the paths may
            ' contain spaces.
            Dim SS1 As String = """-r1 -jp0 -c1 -m1 -n1"""
            Dim SS2 As String = """" & IO.Path.Combine(PATH_Work, PATH_Folder, strZIP) & """"
            Dim SS3 As String = ""
            SS3 = """" & IO.Path.Combine(PATH_Work, PATH_Folder) & "\*.*"""
            ' The executable is taken from bin under the page's directory. WaitForExit blocks the
            ' request until packing finishes, so the exit code can be read.
            Dim PRC As System.Diagnostics.Process = _
                                    System.Diagnostics.Process.Start(HttpContext.Current.Server.MapPath("./") + "/bin/LHA32.EXE", SS0 & " " & SS1 & " " & SS2 & " " & SS3)
            PRC.WaitForExit()
            Dim w_RTN As Long
            '終了コードを取得する
            w_RTN = PRC.ExitCode
            PRC.Dispose()

            ' A non-zero exit code is shown through ErrorMessage_Unlha32, and no download is
            ' offered.
            If Not w_RTN = 0 Then
                'LZH化エラー
                MSG_STR.Value = "ファイルの圧縮に失敗しました。" & "ERR:" & ErrorMessage_Unlha32(w_RTN).ToString
                MSG_KBN.Value = "1"
                出力処理 = False
                Exit Function
            End If

            ' These values, together with 処理 "ダウンロード", drive the next Button3_Click.
            DWNAME.Value = strZIP
            DWPATH.Value = IO.Path.Combine(PATH_Work, PATH_Folder, strZIP)
            処理.Value = "ダウンロード"

            cm.CyouLog_Put(userid.Value, WW_NENDO, WW_NENDO, HNAME.Text, "未就学児", "データ出力処理（正常終了）", "")

        Catch trEx As Threading.ThreadAbortException
        Catch ex As Exception
            ' Any exception is logged and its message is shown to the user.
            cm.CyouLog_Put(userid.Value, WW_NENDO, WW_NENDO, HNAME.Text, "未就学児", "データ出力処理（失敗）", "")
            If WW_TRANS Then
                WW_TRANS = False
                FDb.DBC.RollbackTransaction()
            End If
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            出力処理 = False
        Finally
            ' FLG_FD ensures that only a connection that was actually opened gets closed.
            If FLG_FD = True Then
                FDb.Close()
            End If
        End Try

    End Function
    '*************************************************************************************************************
    '* 国保調査連携　対象：市町村読込                             *　機能：全保険者向け　1.データ入力　2.データ出力　4.国保調査単独
    '        市町村読込　市町村の一括圧縮ファイルのサーバー保存
    '*************************************************************************************************************
    Private Function 市町村読込チェック() As Boolean
        ' Checks the archive chosen in FileUp市 and stores it under WorkPath with a generated name.
        ' It records the file in ky.UPFILE and Session("未FMENU1_FILE") and arms YES処理 with "読込選択".
        ' On any rejection it sets the message and returns False.
        Dim FLG_FD As Boolean = False
        Dim WW_NENDO As String = ""
        Dim WW_TCD As String = ""                                                       ' 処理用TCD
        Dim WW_HCD As String = ""
        Dim WW_IDX As Integer = -1
        Dim WW_FILENAME As String = ""
        Dim WW_FILENAME2 As String = ""

        Dim WW_RTN As String = ""
        Dim WW_ERR_SW As String = ""
        Dim WW_ERRCODE As String = ""
        Dim NOT_INSTL_FLG As Boolean = False
        Dim DIFF_DIR_FLG As Boolean = False
        Dim WW_ENDPATH As String = ""
        Dim WW_NEWPATH As String = ""
        Dim WW_NEWPATH1 As String = ""
        Dim WW_DIRECTRY As String = ""

        ' 初期化
        市町村読込チェック = False
        WW_NENDO = 年度_SV.Value
        WW_TCD = Val(TCD_SV.Value).ToString("00")
        WW_HCD = Val(HCD_SV.Value).ToString("000")

        ' Reset to a single empty entry, so no earlier upload list carries over.
        ReDim ky.UPFILE(0)                                              ' テーブルラインクリア
        ky.UPFILE(0).Initialize()

        ' The name rules, checked in order: not empty, at least 4 characters, ending in .lzh or
        ' .zip, starting with "chm" and exactly 16 characters long. "chm" + 9 characters + ".lzh"
        ' passes. "chm01023.zip" fails on length.
        If FileUp市.FileName.Length = 0 Then
            MSG_STR.Value = "入力ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            市町村読込チェック = False
            Exit Function
        End If
        If FileUp市.FileName.Length < 4 Then
            MSG_STR.Value = "正しい入力ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            市町村読込チェック = False
            Exit Function
        End If
        If (FileUp市.FileName.Substring(FileUp市.FileName.Length - 4, 4).ToLower <> ".lzh") And
            (FileUp市.FileName.Substring(FileUp市.FileName.Length - 4, 4).ToLower <> ".zip") Then
            MSG_STR.Value = "圧縮ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            市町村読込チェック = False
            Exit Function
        End If
        ' Substring(0, 3) is safe here because names shorter than 4 characters were already
        ' rejected.
        If FileUp市.FileName.Substring(0, 3).ToLower <> "chm" Then
            MSG_STR.Value = "正しいファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            市町村読込チェック = False
            Exit Function
        End If
        If FileUp市.FileName.Length <> 16 Then
            MSG_STR.Value = "正しいファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            市町村読込チェック = False
            Exit Function
        End If

        WW_FILENAME = ""
        WW_FILENAME2 = ""

        '***ファイル
        Dim PATH_Work As String
        Dim PATH_Folder As String
        PATH_Work = System.Configuration.ConfigurationManager.AppSettings("WorkPath")
        ' The generated name starts with "/" and gets "up.zip" or "up.lzh" appended. For example,
        ' /DATA_01023_yyyyMMdd_HHmmssfffup.lzh, saved as WorkPath & "/" & that name.
        PATH_Folder = "/DATA_" & WW_TCD & WW_HCD & "_" & Date.Now.ToString("yyyyMMdd") & "_" & Date.Now.ToString("HHmmss") & Date.Now.Millisecond.ToString("000")

        If FileUp市.FileName.Substring(FileUp市.FileName.Length - 4, 4).ToLower.Equals(".zip") Then
            PATH_Folder = PATH_Folder & "up.zip"
        Else

            PATH_Folder = PATH_Folder & "up.lzh"

        End If


        Try
            ' The saved file keeps the upload's extension in its generated name, and 読込前_処理 relies
            ' on that to choose LHA32 or ZIP extraction.
            FileUp市.PostedFile.SaveAs(PATH_Work & "/" & PATH_Folder)
            ' Only one file is stored, so the list ends with a single entry at index 0.
            WW_IDX += 1
            ReDim Preserve ky.UPFILE(WW_IDX)
            ky.UPFILE(WW_IDX).Initialize()
            ky.UPFILE(WW_IDX).PATH = PATH_Work
            ky.UPFILE(WW_IDX).FNAME = PATH_Folder
            ky.UPFILE(WW_IDX).MOTO = FileUp市.FileName
            ky.UPFILE(WW_IDX).CRDATE = ""
            ' Replaces any earlier record, so Button5_Click and Page_Load delete only this upload.
            If WW_IDX > -1 Then
                If Session("未FMENU1_FILE") IsNot Nothing Then
                    Session.Remove("未FMENU1_FILE")
                End If
                Session.Add("未FMENU1_FILE", ky.UPFILE)
            End If

        Catch ex As Exception
            MSG_STR.Value = "サーバーへのファイルアップロードに失敗しました。"
            MSG_KBN.Value = "1"
            市町村読込チェック = False
            Exit Function
        Finally
        End Try

        ' Arms the yes/no handlers. Button4_Click goes on to NET読選.aspx, and Button5_Click
        ' discards the file.
        YES処理.Value = "読込選択"
        市町村読込チェック = True

    End Function
    '*************************************************************************************************************
    '* 国保調査連携　対象：県読込                                  *　機能：全保険者向け　3.国保調査運用
    '*              県読込　チェックファイルサーバーコピー処理
    '*************************************************************************************************************
    Private Function 県読込チェック() As Boolean
        ' Stores the archives from FileUp県 in the UpPath folder under their own names. Every name
        ' must follow the same chm/16-character/.lzh-or-.zip rules. When no file was chosen,
        ' nothing is stored, but YES処理 is still armed and True is returned. 読込前_処理 then reads the
        ' archives named in ﾈｯﾄﾜｰｸＦ instead.
        Dim WW_IDX As Integer = -1

        県読込チェック = False
        ReDim ky.UPFILE(0)                                              ' テーブルラインクリア
        ky.UPFILE(0).Initialize()
        Dim PATH_Work As String
        PATH_Work = System.Configuration.ConfigurationManager.AppSettings("UpPath")

        ' An empty FileName means no upload. The method skips straight to arming YES処理.
        If FileUp県.FileName.Length <> 0 Then
            Try
                Dim upFile As HttpPostedFile
                For i As Integer = 0 To Request.Files.Count - 1
                    upFile = Request.Files(i)
                    ' Request.Files can include other file inputs, so only entries posted by
                    ' FileUp県 (matched by UniqueID at the same index) are handled.
                    If Request.Files.AllKeys(i) <> FileUp県.UniqueID Then Continue For
                    ' GetFileName drops any client-side folder part, so only the bare name is
                    ' checked and used.
                    Dim wUpName As String = IO.Path.GetFileName(upFile.FileName)
                    If wUpName.Length < 4 Then
                        MSG_STR.Value = "正しい入力ファイルを選択して下さい。"
                        MSG_KBN.Value = "1"
                        県読込チェック = False
                        Exit Function
                    End If
                    If (wUpName.Substring(wUpName.Length - 4, 4).ToLower <> ".lzh") And
                       (wUpName.Substring(wUpName.Length - 4, 4).ToLower <> ".zip") Then
                        MSG_STR.Value = "圧縮ファイルを選択して下さい。"
                        MSG_KBN.Value = "1"
                        県読込チェック = False
                        Exit Function
                    End If
                    If wUpName.Substring(0, 3).ToLower <> "chm" Then
                        MSG_STR.Value = "正しいファイルを選択して下さい。"
                        MSG_KBN.Value = "1"
                        県読込チェック = False
                        Exit Function
                    End If
                    If wUpName.Length <> 16 Then
                        MSG_STR.Value = "正しいファイルを選択して下さい。"
                        MSG_KBN.Value = "1"
                        県読込チェック = False
                        Exit Function
                    End If

                    ' Saved under its original name in UpPath. A file of the same name already
                    ' there is overwritten.
                    upFile.SaveAs(IO.Path.Combine(PATH_Work, IO.Path.GetFileName(upFile.FileName)))

                    WW_IDX += 1
                    ReDim Preserve ky.UPFILE(WW_IDX)
                    ky.UPFILE(WW_IDX).Initialize()
                    ky.UPFILE(WW_IDX).PATH = PATH_Work
                    ky.UPFILE(WW_IDX).FNAME = IO.Path.GetFileName(upFile.FileName)
                    ky.UPFILE(WW_IDX).MOTO = IO.Path.GetFileName(upFile.FileName)
                Next
                ' The session record is written only when at least one file was stored.
                If WW_IDX > -1 Then
                    If Session("未FMENU1_FILE") IsNot Nothing Then
                        Session.Remove("未FMENU1_FILE")
                    End If
                    Session.Add("未FMENU1_FILE", ky.UPFILE)
                End If
            Catch ex As Exception
                MSG_STR.Value = "サーバーへのファイルアップロードに失敗しました。"
                MSG_KBN.Value = "1"
                県読込チェック = False
                Exit Function
            Finally
            End Try
        End If

        YES処理.Value = "読込選択"
        県読込チェック = True

    End Function
    ''' <summary>
    ''' Prepares a read. It opens FD on the session DSN (default "kokuho") and starts a transaction.
    ''' For each selected ﾈｯﾄﾜｰｸＦ row it extracts an archive and merges the extracted files into one
    ''' IN_ folder. It loads CMCONTL from there through FD and checks each control entry's year and
    ''' prefecture. The result is handed to the next page in Session("未FMENU1R"). It returns True
    ''' only when at least one archive was extracted and the control file was accepted.
    ''' </summary>
    Private Function 読込前_処理() As Boolean
        Dim FD As New FPDCLASSck

        Dim FLG_F As Boolean = False
        Dim FLG_C As Boolean = False
        Dim SQL_Text As String = ""
        Dim SQL_Reader As OdbcDataReader = Nothing
        Dim PATH_Kokuho As String
        PATH_Kokuho = System.Configuration.ConfigurationManager.AppSettings("UpPath")
        Dim PATH_Work As String
        PATH_Work = System.Configuration.ConfigurationManager.AppSettings("WorkPath")

        Dim WW_TCD As String
        Dim WW_HCD As String
        WW_TCD = Val(TCD_SV.Value).ToString("00")
        WW_HCD = Val(HCD_SV.Value).ToString("000")

        ' The first archive extracts straight into this folder. Later archives use their own
        ' folders and are merged into it.
        Dim PATH_Folder1 As String = "IN_" & WW_TCD & WW_HCD & "_" & Date.Now.ToString("yyyyMMdd") & "_" & Date.Now.ToString("HHmmss") & Date.Now.Millisecond.ToString("000")
        ' Counts archives that failed to extract and control entries with a wrong year or
        ' prefecture.
        Dim WW_NoFile As Integer = 0
        Dim WW_DataC As String = ""
        Dim WW_DataN As String = ""

        ' Code page 932 is used to read and rewrite the files being merged.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim WW_ReadC As String = ""
        Dim WW_ReadN As String = ""
        Dim IX6 As Integer = 0
        Dim WFOLDER() As String = Nothing
        Dim IX7 As Integer = -1

        ReDim WFOLDER(0)

        '***CHK1
        読込前_処理 = False
        ' 運用 "1" reads only an uploaded file, so without the session record there is nothing to
        ' read.
        If Session("未FMENU1_FILE") Is Nothing And 運用.Value = "1" Then
            読込前_処理 = False
            Exit Function
        End If

        ' The list is taken and the key removed. The files themselves stay on disk.
        If Session("未FMENU1_FILE") IsNot Nothing Then
            ky.UPFILE = Session("未FMENU1_FILE")
            Session.Remove("未FMENU1_FILE")
        End If

        Try
            Dim W_DSN As String = "kokuho"
            If Session("DSN") IsNot Nothing Then
                W_DSN = Session("DSN")
            End If
            FD.Open(W_DSN)
            FLG_F = True
            FD.DBC.BeginTransaction()
            ' FLG_C records that the transaction started, so the Catch rolls back only in that
            ' case.
            FLG_C = True
            ' FD's control, control-work and input buffers are cleared before loading.
            FD.CONTLWK = Nothing
            FD.CONTL = Nothing
            FD.入力WK = Nothing
            SQL_Text = ""
            SQL_Text &= "SELECT * FROM ﾈｯﾄﾜｰｸＦ"
            SQL_Text &= " WHERE TCD = " & Val(TCD_SV.Value)
            ' Only rows with HCD from 1 to 887 inclusive are read.
            SQL_Text &= " AND HCD >= 1 AND HCD <= 887"
            SQL_Text &= " AND NENDO = '" & SqlQuote(年度_SV.Value) & "'"
            SQL_Text &= " AND DIV='M'"
            ' Only insurers flagged with 読込Ｆ = 1 are read. The ascending HCD order sets the order
            ' in which same-name files are concatenated.
            SQL_Text &= " AND 読込Ｆ = 1"
            SQL_Text &= " ORDER BY HCD ASC"
            SQL_Reader = FD.DBC.ExecuteSql2(SQL_Text)
            ' No selected row means there is nothing to read. The method stops with a prompt to
            ' choose insurers, and Finally still closes FD.
            If SQL_Reader.HasRows = False Then
                '***CHK0
                MSG_STR.Value = "保険者を選択して下さい。"
                MSG_KBN.Value = "1"
                読込前_処理 = False
                Exit Function
            End If
            WW_DataC = PATH_Folder1
            Do Until SQL_Reader.Read = False
                Dim WW_fName As String = ""

                ' 運用 "1" reads the single uploaded file for each row. Other modes read the archive
                ' named in the row's 圧縮ファイル column.
                If 運用.Value = "1" Then
                    WW_fName = ky.UPFILE(0).FNAME
                Else
                    WW_fName = SQL_Reader("圧縮ファイル")
                End If

                ' From the second archive on, a new folder name is built. The 100 ms pause makes
                ' its millisecond part differ from the previous one.
                If IX7 > -1 Then
                    System.Threading.Thread.Sleep(100)
                    WW_DataC = "IN_" & WW_TCD & WW_HCD & "_" & Date.Now.ToString("yyyyMMdd") & "_" & Date.Now.ToString("HHmmss") & Date.Now.Millisecond.ToString("000")
                End If

                ' The extension decides the extractor: LHA32.EXE for .lzh and ZipFile for .zip. A
                ' name shorter than 4 characters would throw here and be handled by the Catch.
                If WW_fName.Substring(WW_fName.Length - 4, 4).ToLower.Equals(".lzh") Then

                    ' 作業パスへ移動

                    Dim SS0 As String = """e"""                         ' XP用
                    Dim SS1 As String = """-a1 -r2 -jp0 -c1 -m1 -n1"""  ' 重複確認ONと一部確認OFF
                    Dim SS2 As String = ""

                    If 運用.Value = "1" Then
                        ' 運用 "1" extracts the upload saved under WorkPath. Other modes extract
                        ' from UpPath.
                        SS2 = """" & PATH_Work & "/" & ky.UPFILE(0).FNAME & """"
                    Else
                        SS2 = """" & IO.Path.Combine(PATH_Kokuho, SQL_Reader("圧縮ファイル")) & """"
                    End If

                    ' Extraction target: the IN_ folder for the first archive, or the per-archive
                    ' folder afterwards.
                    Dim SS3 As String = """" & IO.Path.Combine(PATH_Work, WW_DataC) & """"
                    Dim PRC As System.Diagnostics.Process = _
                                           System.Diagnostics.Process.Start(HttpContext.Current.Server.MapPath("./") + "/bin/LHA32.EXE", SS0 & " " & SS1 & " " & SS2 & " " & SS3)
                    PRC.WaitForExit()
                    Dim W_RTN As Long
                    '終了コードを取得する
                    W_RTN = PRC.ExitCode
                    PRC.Dispose()
                    ' A failed extraction is counted and logged, and the loop moves to the next
                    ' row. No folder is recorded, so IX7 does not advance.
                    If Not W_RTN = 0 Then
                        'LZH解凍エラー
                        WW_NoFile = WW_NoFile + 1
                        If 運用.Value = "1" Then
                            cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, HNAME.Text, "未就学児", "データ入力：LHA解凍エラー:" & SQL_Reader("圧縮ファイル"), "")
                        Else
                            cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, TNAME.Text, "未就学児", "データ入力：LHA解凍エラー:" & SQL_Reader("圧縮ファイル"), "")
                        End If
                        Continue Do
                    End If

                End If

                If WW_fName.Substring(WW_fName.Length - 4, 4).ToLower.Equals(".zip") Then
                    '解凍処理
                    Dim strZip As String = PATH_Kokuho & WW_fName

                    Dim strDir As String = IO.Path.Combine(PATH_Work, WW_DataC)
                    Dim WW_fName2 As String = ""


                    If 運用.Value = "1" Then
                        strZip = PATH_Work & "/" & ky.UPFILE(0).FNAME
                    Else
                        strZip = IO.Path.Combine(PATH_Kokuho, SQL_Reader("圧縮ファイル"))
                    End If

                    ' Entry names are decoded as Shift_JIS. ExtractToDirectory throws if a target
                    ' file already exists, which ends the whole read through the Catch.
                    System.IO.Compression.ZipFile.ExtractToDirectory(strZip, strDir, System.Text.Encoding.GetEncoding("shift_jis"))

                End If

                ' フォルダー格納
                IX7 += 1
                ' IX7 is the zero-based index of the last successful archive. WFOLDER keeps the
                ' archive names and is later handed on as KILLBUF.
                ReDim Preserve WFOLDER(IX7)
                If 運用.Value = "1" Then
                    WFOLDER(IX7) = ky.UPFILE(0).FNAME
                Else
                    WFOLDER(IX7) = SQL_Reader("圧縮ファイル")
                End If

                ' From the second archive on, each extracted file (searched in all subfolders,
                ' matched by name only) is appended to the file of the same name in the IN_
                ' folder, or copied there if it is new. The per-archive folder is then deleted.
                ' For example, CMCONTL from archives A and B ends up as A's text followed by B's.
                If IX7 > 0 Then
                    Dim di As DirectoryInfo = New DirectoryInfo(IO.Path.Combine(PATH_Work, WW_DataC))
                    Dim files As IEnumerable(Of System.IO.FileInfo) = di.EnumerateFiles("*.*", SearchOption.AllDirectories)

                    For Each fileItem As FileInfo In files
                        If File.Exists(IO.Path.Combine(PATH_Work, PATH_Folder1, fileItem.Name)) Then

                            ' The existing text is read and the file deleted, then the file is
                            ' written back as old text + new text. The append flag has no effect
                            ' because the file no longer exists.
                            Dim srC As StreamReader = New StreamReader(IO.Path.Combine(PATH_Work, PATH_Folder1, fileItem.Name), enc)
                            WW_ReadC = srC.ReadToEnd()
                            srC.Close()

                            File.Delete(IO.Path.Combine(PATH_Work, PATH_Folder1, fileItem.Name))

                            Dim srN As StreamReader = New StreamReader(IO.Path.Combine(PATH_Work, WW_DataC, fileItem.Name), enc)
                            WW_ReadN = srN.ReadToEnd()
                            srN.Close()

                            Dim sw As StreamWriter = New StreamWriter(IO.Path.Combine(PATH_Work, PATH_Folder1, fileItem.Name), True, enc)
                            sw.Write(WW_ReadC & WW_ReadN)
                            sw.Close()

                        Else
                            File.Copy(fileItem.FullName, IO.Path.Combine(PATH_Work, PATH_Folder1, fileItem.Name))
                        End If
                    Next
                    System.IO.Directory.Delete(IO.Path.Combine(PATH_Work, WW_DataC), True)
                End If

            Loop
            SQL_Reader.Dispose()

            ' At least one archive was extracted, so the merged control file can be loaded.
            If IX7 > -1 Then

                FD.WORK_SET("0")

                ' A False result means the merged data is not this kind of data, and the read
                ' stops with a message.
                If FD.未CNT1入(IO.Path.Combine(PATH_Work, PATH_Folder1, "CMCONTL")) = False Then
                    MSG_STR.Value = "未就学児均等割（市町村）のデータではありません。確認して下さい。"
                    MSG_KBN.Value = "1"
                    読込前_処理 = False
                    Exit Function
                End If
                FD.未CNT2入(IO.Path.Combine(PATH_Work, PATH_Folder1, "CMCONTL"))

                ' Control entries are read along the second dimension of row 0 until the first
                ' empty entry. Each entry holds a two-digit year at offset 5, TCD at offset 7 and
                ' HCD at offset 9.
                For ix As Integer = 0 To FD.CONTLWK.GetLength(1) - 1
                    If FD.CONTLWK(0, ix) = "" Then Exit For
                    Dim D_NM As String = ""
                    ' The two year digits yy are read as 2000 + yy and compared with the year of
                    ' 年度_SV. A mismatch is counted and logged with the insurer's name, but the
                    ' load continues.
                    If Date.Parse(年度_SV.Value).ToString("yyyy") <> CStr(2000 + Val(FD.CONTLWK(0, ix).Substring(5, 2))) Then
                        WW_NoFile = WW_NoFile + 1
                        SQL_Text = ""
                        SQL_Text &= "SELECT HNM FROM 保険者マスタ"
                        SQL_Text &= " WHERE TCD = " & Val(FD.CONTLWK(0, ix).Substring(7, 2))
                        SQL_Text &= "   AND HCD = " & Val(FD.CONTLWK(0, ix).Substring(9, 3))
                        SQL_Reader = FD.DBC.ExecuteSql2(SQL_Text)
                        If SQL_Reader.Read() Then
                            D_NM = SQL_Reader("HNM")
                        End If
                        SQL_Reader.Close()
                        SQL_Reader.Dispose()
                        cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, D_NM, "未就学児", "データ入力：年度エラー:" & FD.CONTLWK(0, ix), "")
                    End If
                    ' A string comparison, so this relies on WW_TCD being padded to two digits,
                    ' matching the two characters in the entry.
                    If WW_TCD <> FD.CONTLWK(0, ix).Substring(7, 2) Then
                        WW_NoFile = WW_NoFile + 1
                        cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, D_NM, "未就学児", "データ入力：都道府県番号エラー:" & FD.CONTLWK(0, ix), "")
                    End If

                Next
                FD.CNTWK更()

                ' IN_CNT is IX7, the zero-based count. Three extracted archives give 2. pPath and
                ' pFold1 locate the merged folder for the next page.
                ky.FMENU1R.Initialize()
                ky.FMENU1R.KILLBUF = WFOLDER
                ky.FMENU1R.IN_CNT = IX7
                ky.FMENU1R.pPath = PATH_Work
                ky.FMENU1R.pFold1 = PATH_Folder1
                ky.FMENU1R.CONTLWK = FD.CONTLWK

                If Session("未FMENU1R") IsNot Nothing Then
                    Session.Remove("未FMENU1R")
                End If

                Session.Add("未FMENU1R", ky.FMENU1R)

                読込前_処理 = True
            Else
                ' No archive was extracted. If failures were counted, a read-failure message is
                ' shown. Otherwise the read is reported as interrupted.
                If WW_NoFile > 0 Then

                    MSG_STR.Value = "読込に失敗しました。"

                    MSG_KBN.Value = "1"
                    読込前_処理 = False
                    Exit Function
                Else

                    MSG_STR.Value = "処理を中断しました。"
                    MSG_KBN.Value = "1"
                    読込前_処理 = False
                    Exit Function
                End If
            End If


        Catch ex As Exception
            ' On any exception the failure is logged, a started transaction is rolled back, the
            ' merged IN_ folder is deleted, and the exception text is shown.
            If 運用.Value = "1" Then
                cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, HNAME.Text, "未就学児", "データ入力処理（失敗）", "")
            Else
                cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, TNAME.Text, "未就学児", "データ入力処理（失敗）", "")
            End If
            If FLG_C = True Then
                FLG_C = False
                FD.DBC.RollbackTransaction()
            End If
            If Directory.Exists(IO.Path.Combine(PATH_Work, PATH_Folder1)) Then
                Directory.Delete(IO.Path.Combine(PATH_Work, PATH_Folder1), True)
            End If
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            読込前_処理 = False
            Exit Function
        Finally
            ' FD is closed and the progress panel hidden on every exit path, including the early
            ' returns inside the Try.
            If FLG_F = True Then
                FD.Close()
            End If
            実行中.Hide()
        End Try

    End Function

    ' **************************************************************************************************
    '* 処理名     *報告状況の更新
    '*            *
    '* 戻り値     *True  : 正常
    '*            *False : 異常
    '* 機能説明   *
    '**************************************************************************************************
    Private Function 未SFPD1(ByVal FD As FPDCLASSck _
                                ,ByVal NENDO As String _
                                ,ByVal TCD As String _
                                ,ByVal HCD As String _
                                ) As Boolean
        ' Marks the report as done in 調状況Ｆ using FD's open connection. Each row for the year, TCD
        ' and HCD with DIV 'M' gets 完了Ｆ set from its own ﾌﾛｯﾋﾟｨＦ, plus today's date and the
        ' current time. It returns True after the loop. Errors are re-thrown with the method name
        ' as a prefix, and the callers' Catch shows the failure message.
        Dim DBDR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim WW_ODBC_STR As String = ""
        Dim NOW_YEAR As String = ""
        Dim NOW_TIME As String = ""
        Dim WW_HIZUKE As String

        ' 初期化
        未SFPD1 = False
        NOW_YEAR = System.DateTime.Now.ToString("yyyy/MM/dd")
        NOW_TIME = System.DateTime.Now.ToString("HH:mm:ss")
        Try
            '****************************************************************************
            '* ステータス更新
            '****************************************************************************
            WW_ODBC_STR = ""
            WW_ODBC_STR &= "SELECT * FROM 調状況Ｆ"
            WW_ODBC_STR &= " WHERE NENDO = '" & SqlQuote(NENDO) & "'"
            WW_ODBC_STR &= "   AND TCD   =  " & Val(TCD)
            WW_ODBC_STR &= "   AND HCD   =  " & Val(HCD)
            WW_ODBC_STR &= "   AND DIV   =  'M'"
            DBDR = FD.DBC.ExecuteSql2(WW_ODBC_STR)
            If DBDR.HasRows = True Then
                Do Until DBDR.Read = False
                    WW_ODBC_STR = ""
                    WW_ODBC_STR &= "UPDATE 調状況Ｆ SET "
                    ' The row's ﾌﾛｯﾋﾟｨＦ is inserted unquoted, as a number.
                    WW_ODBC_STR &= " 完了Ｆ   = " & DBDR("ﾌﾛｯﾋﾟｨＦ")
                    ' Date.Today and ToLongTimeString are turned into text with the current
                    ' culture's formats.
                    WW_ODBC_STR &= ",報告日付 = '" & Date.Today & "'"
                    WW_ODBC_STR &= ",報告時間 = '" & System.DateTime.Now.ToLongTimeString & "'"
                    ' The UPDATE is keyed by the row's own NENDO, TCD, HCD and DIV, so it touches
                    ' only the row just read.
                    WW_ODBC_STR &= " WHERE NENDO = '" & DBDR("NENDO") & "'"
                    WW_ODBC_STR &= "   AND TCD = " & DBDR("TCD")
                    WW_ODBC_STR &= "   AND HCD = " & DBDR("HCD")
                    WW_ODBC_STR &= "   AND DIV = '" & DBDR("DIV") & "'"
                    Dim UPD_CNT As Integer = FD.DBC.ExecuteSql5(WW_ODBC_STR)
                Loop
            End If
            未SFPD1 = True

        Catch ex As Exception
            Throw New Exception("未SFPD1 " & ex.Message, ex)
        Finally
            If DBDR IsNot Nothing Then DBDR.Dispose()
        End Try

    End Function
    Private Function 未SFPD1_HYMD(ByVal FD As FPDCLASSck _
                                ,ByVal NENDO As String _
                                ,ByVal TCD As String _
                                ,ByVal HCD As String _
                                ) As Boolean
        ' Same as 未SFPD1, except that only 報告日付 and 報告時間 are stamped and 完了Ｆ is left unchanged.
        Dim DBDR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim WW_ODBC_STR As String = ""
        Dim NOW_YEAR As String = ""
        Dim NOW_TIME As String = ""
        Dim WW_HIZUKE As String

        ' 初期化
        未SFPD1_HYMD = False
        NOW_YEAR = System.DateTime.Now.ToString("yyyy/MM/dd")
        NOW_TIME = System.DateTime.Now.ToString("HH:mm:ss")
        Try
            '****************************************************************************
            '* ステータス更新
            '****************************************************************************
            WW_ODBC_STR = ""
            WW_ODBC_STR &= "SELECT * FROM 調状況Ｆ"
            WW_ODBC_STR &= " WHERE NENDO = '" & SqlQuote(NENDO) & "'"
            WW_ODBC_STR &= "   AND TCD   =  " & Val(TCD)
            WW_ODBC_STR &= "   AND HCD   =  " & Val(HCD)
            WW_ODBC_STR &= "   AND DIV   =  'M'"
            DBDR = FD.DBC.ExecuteSql2(WW_ODBC_STR)
            If DBDR.HasRows = True Then
                Do Until DBDR.Read = False
                    WW_ODBC_STR = ""
                    WW_ODBC_STR &= "UPDATE 調状況Ｆ SET "
                    WW_ODBC_STR &= " 報告日付 = '" & Date.Today & "'"
                    WW_ODBC_STR &= ",報告時間 = '" & System.DateTime.Now.ToLongTimeString & "'"
                    WW_ODBC_STR &= " WHERE NENDO = '" & DBDR("NENDO") & "'"
                    WW_ODBC_STR &= "   AND TCD = " & DBDR("TCD")
                    WW_ODBC_STR &= "   AND HCD = " & DBDR("HCD")
                    WW_ODBC_STR &= "   AND DIV = '" & DBDR("DIV") & "'"
                    Dim UPD_CNT As Integer = FD.DBC.ExecuteSql5(WW_ODBC_STR)
                Loop
            End If
            未SFPD1_HYMD = True

        Catch ex As Exception
            Throw New Exception("未SFPD1_HYMD " & ex.Message, ex)
        Finally
            If DBDR IsNot Nothing Then DBDR.Dispose()
        End Try

    End Function

    ' **************************************************************************************************
    '* 処理名     *様式選択処理
    '*            *
    '* 戻り値     *True  : 正常
    '*            *False : 異常
    '* 機能説明   *
    '**************************************************************************************************
    Private Function 様式選択(ByVal FD As FPDCLASSck _
                                , ByVal NENDO As String _
                                , ByVal TCD As String _
                                , ByVal HCD As String _
                                , ByRef 選択 As Integer() _
                            ) As Boolean
        ' Sets 選択(1), 選択(2) and 選択(3) to 1 when 未様式選択表 has the columns Y繰入金額, Y02 and Y07 for the
        ' year and codes. Entries it does not set keep their earlier values, so the caller passes
        ' a new zeroed array. TCD and HCD arrive as padded text such as "01" and go into the SQL
        ' as numeric literals.
        Dim KEY_HIT As Boolean = False                                      ' ﾌｧｲﾙｷｰ

        様式選択 = False
        Try

            If FD.Exist(1, 1, "未様式選択表", "Y繰入金額", "NENDO='" & SqlQuote(NENDO) & "' AND TCD=" & TCD & " AND HCD=" & HCD) Then
                選択(1) = 1
            End If
            If FD.Exist(1, 1, "未様式選択表", "Y02", "NENDO='" & SqlQuote(NENDO) & "' AND TCD=" & TCD & " AND HCD=" & HCD) Then
                選択(2) = 1
            End If
            If FD.Exist(1, 1, "未様式選択表", "Y07", "NENDO='" & SqlQuote(NENDO) & "' AND TCD=" & TCD & " AND HCD=" & HCD) Then
                選択(3) = 1
            End If
        Catch ex As Exception
            ' Re-thrown with the method name as a prefix. 出力処理 catches it and shows the message.
            Throw New Exception("様式選択 " & ex.Message, ex)
        End Try

    End Function
    '*************************************************************************************************************************
    '* データ出力 個別　3.国保調査運用 対象：県　　　1.データ入力 対象：市町村　
    '* ＣＳＶ形式にてデータを出力する
    '*************************************************************************************************************************
    Private Function 出力市町村(ByVal FD As FPDCLASSck _
             , ByVal NENDO As String _
             , ByVal TCD As String _
             , ByVal HCD As String _
             , ByVal gPATH As String _
             , ByVal 選択 As Integer() _
             ) As Boolean
        ' Writes the export files into gPATH. The control file CMCONTL comes first, through 未CNT1出
        ' and 未CNT2出. Then three routines run for each selected form group, writing CM00100,
        ' CM02000 and CM07000 respectively. If 未CNT1出 returns False, nothing further is written
        ' and the result stays False.
        Dim OK_FLAG As Boolean

        出力市町村 = False
        Try

            '初期処理
            If FD.未CNT1出(IO.Path.Combine(gPATH, "CMCONTL"), NENDO, TCD, HCD) Then
                FD.未CNT2出(IO.Path.Combine(gPATH, "CMCONTL"), NENDO, TCD, HCD)

                If 選択(1) = 1 Then
                    OK_FLAG = FD.未FD0101(IO.Path.Combine(gPATH, "CM00100"), NENDO, TCD, HCD)
                    OK_FLAG = FD.未FD0102(IO.Path.Combine(gPATH, "CM00100"), NENDO, TCD, HCD)
                    OK_FLAG = FD.未FD0103(IO.Path.Combine(gPATH, "CM00100"), NENDO, TCD, HCD)
                End If

                If 選択(2) = 1 Then
                    OK_FLAG = FD.未FD0201(IO.Path.Combine(gPATH, "CM02000"), NENDO, TCD, HCD)
                    OK_FLAG = FD.未FD0202(IO.Path.Combine(gPATH, "CM02000"), NENDO, TCD, HCD)
                    OK_FLAG = FD.未FD0203(IO.Path.Combine(gPATH, "CM02000"), NENDO, TCD, HCD)
                End If

                If 選択(3) = 1 Then
                    OK_FLAG = FD.未FD0701(IO.Path.Combine(gPATH, "CM07000"), NENDO, TCD, HCD)
                    OK_FLAG = FD.未FD0702(IO.Path.Combine(gPATH, "CM07000"), NENDO, TCD, HCD)
                    OK_FLAG = FD.未FD0703(IO.Path.Combine(gPATH, "CM07000"), NENDO, TCD, HCD)
                End If

                出力市町村 = True
            End If

        Catch ex As Exception
            Throw New Exception("出力市町村 " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Report action for 運用 "1". It checks the name of the uploaded archive, which must be 16
    ''' characters, .lzh, starting with "chm" and with 9 digits after that. Its TCD and HCD must
    ''' match the page's, and a check record must exist. The file is then saved into the UpPath
    ''' folder under its own name, the result is logged, and the report status is stamped.
    ''' </summary>
    Protected Sub 報告ボタン_Click(sender As Object, e As EventArgs) Handles 報告ボタン.Click
        Dim CM_CLS As New ClsCommon
        Dim FD As New FPDCLASSck
        Dim WW_Day As String = Date.Now.ToString("yyyy/MM/dd")
        Dim FLG_FD As Boolean = False

        If FileUp市.FileName.Length = 0 Then
            MSG_STR.Value = "報告ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If
        If FileUp市.FileName.Length <> 16 Then
            MSG_STR.Value = "正しい入力ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If
        If FileUp市.FileName.Substring(FileUp市.FileName.Length - 4, 4).ToLower <> ".lzh" Then
            MSG_STR.Value = "正しい報告ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If
        If FileUp市.FileName.Substring(0, 3).ToLower <> "chm" Then
            MSG_STR.Value = "正しい報告ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If
        ' Characters 3 to 11 (TCD, HCD and year) must be numeric, so the conversions to Decimal
        ' below cannot fail.
        If IsNumeric(FileUp市.FileName.Substring(3, 9)) = False Then
            MSG_STR.Value = "正しい報告ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        Dim WW_TCD As Decimal = 0
        Dim WW_HCD As Decimal = 0
        Dim WW_FILENAME As String = FileUp市.FileName
        Dim WW_YYYY As String = ""
        Dim WW_NENDO As String = ""
        WW_TCD = WW_FILENAME.Substring(3, 2)
        WW_HCD = WW_FILENAME.Substring(5, 3)
        WW_YYYY = WW_FILENAME.Substring(8, 4)
        WW_NENDO = WW_YYYY & "/01/01"
        ' Numeric comparison, so "01" from the name equals TCD_SV "1". A name for another
        ' prefecture or insurer is refused.
        If WW_TCD <> Val(TCD_SV.Value) OrElse WW_HCD <> Val(HCD_SV.Value) Then
            MSG_STR.Value = "正しい報告ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If
        'チェック作成チェック processing ﾌﾛｯﾋﾟｨＦ
        If CM_CLS.Exist(1, 1, "調状況Ｆ", "ﾌﾛｯﾋﾟｨＦ", "TCD=" & Decimal.Parse(WW_TCD) & " AND HCD=" & Decimal.Parse(WW_HCD) & " AND NENDO = '" & WW_NENDO & "' AND DIV='M'") = False Then
            MSG_STR.Value = "「チェック処理」を行っていません。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        Dim W_UP As String = System.Configuration.ConfigurationManager.AppSettings("UpPath")


        '***DBOPEN
        Try
            FD.Open()
            FLG_FD = True

            Dim up20 As String = FileUp市.FileName
            ' Saved as UpPath + "/" + the uploaded name. An earlier report of the same name is
            ' overwritten.
            WW_FILENAME = "/" & up20

            FileUp市.PostedFile.SaveAs(W_UP & WW_FILENAME)

            MSG_STR.Value = "県への報告を行いました。"
            MSG_KBN.Value = "1"

            CM_CLS.CyouLog_Put(userid.Value, 年度_SV.Value, WW_Day, HNAME.Text, "未就学児", "都道府県への報告（成功）", "")



            終了.OnClientClick = ""
            ' Same choice as in Button3_Click: with Y07 present, 完了Ｆ is also updated. Otherwise
            ' only the report date and time are stamped.
            If CM_CLS.Exist(1, 1, "未様式選択表", "Y07", "NENDO='" & SqlQuote(年度_SV.Value) & "' AND TCD=" & Val(TCD_SV.Value) & " AND HCD=" & Val(HCD_SV.Value)) Then
                未SFPD1(FD, 年度_SV.Value, TCD_SV.Value, HCD_SV.Value)
            Else
                未SFPD1_HYMD(FD, 年度_SV.Value, TCD_SV.Value, HCD_SV.Value)
            End If

        Catch ex As Exception
            ' Any exception from saving or from the status update shows the failure message.
            MSG_STR.Value = "県への報告に失敗しました。"
            MSG_KBN.Value = "1"
        Finally
            If FLG_FD = True Then
                FD.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Returns 1 when the KLSYSLOCK row for this TCD and the user's HCD (with ELNORIX = 1) has an
    ''' ELNORIX_YM that, read as that year's 1 January, is not earlier than gﾈﾝﾄﾞ. A missing row, a
    ''' null value or a value that is not a date gives 0. Example: ELNORIX_YM equal to gﾈﾝﾄﾞ's year
    ''' gives 1, and one year earlier gives 0.
    ''' </summary>
    Protected Function SysLock_Get() As Integer
        SysLock_Get = 0
        Dim DBA As New OdbcDbIf
        Dim DRA As OdbcDataReader = Nothing
        Dim SQL_Text As String = ""
        Dim SQL_Day As String = ""
        Try
            DBA.ConnectKyo("klkyo", "kokuho", "YOUR_DB_PASSWORD", -1)
            SQL_Text = ""
            SQL_Text &= " select"
            SQL_Text &= " ELNORIX_YM"
            SQL_Text &= " from KLSYSLOCK"
            SQL_Text &= " where ELNORIX = 1"
            SQL_Text &= "   and TCD = " & Val(TCD_SV.Value)
            ' The user's HCD is taken from KLUSER by guserid, so the lock follows the logged-in
            ' user rather than the page's HCD.
            SQL_Text &= "   and HCD = (select HCD from KLUSER where ID = '" & SqlQuote(guserid) & "')"
            SQL_Text &= ";"
            DRA = DBA.ExecuteSql2(SQL_Text, -1)
            If DRA.Read() Then
                If IsDBNull(DRA("ELNORIX_YM")) = False Then
                    SQL_Day = DRA("ELNORIX_YM") & "/01/01"
                Else
                    SQL_Day = ""
                End If
                If IsDate(SQL_Day) = False Then
                    SysLock_Get = 0
                Else
                    ' The comparison uses the field gﾈﾝﾄﾞ, which is filled only during the
                    ' first-load setup.
                    If Date.Parse(SQL_Day) >= gﾈﾝﾄﾞ Then
                        SysLock_Get = 1
                    Else

                        SysLock_Get = 0
                    End If
                End If
            Else
                SysLock_Get = 0
            End If
        Catch ex As Exception
            ' Any failure counts as locked, so a database error restricts the page to output mode.
            SysLock_Get = 1
        Finally
            If DRA IsNot Nothing Then DRA.Dispose()

            ' The separate connection is closed and disposed in Finally, whatever the outcome.
            DBA.Disconnect()
            DBA.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Shifts pDate by KAZU years, months or days, chosen by pYM being "Y", "M" or "D", and returns
    ''' the result as text. An empty pDate comes back unchanged. An 8-character value is read as
    ''' yyyyMMdd and split 4/2/2 with slashes before parsing. Parse or conversion errors are
    ''' re-thrown with a prefix.
    ''' </summary>
    Public Function HIdukeWA(ByVal pDate As String _
                            , ByVal KAZU As String _
                            , ByVal pYM As String _
                            ) As String

        Dim WW_HIZUKE As String = pDate

        Try

            If pDate = "" Then
                HIdukeWA = WW_HIZUKE
                ' Exit Try skips the rest of the block, and the empty input is returned as the
                ' result.
                Exit Try
            End If

            '8桁の場合は日付形式に変換
            If Len(pDate) = 8 Then
                pDate = modString.Mid(pDate, 1, 4) & "/" & modString.Mid(pDate, 5, 2) & "/" & modString.Mid(pDate, 7, 2)
            End If

            Dim HIZUKE As Date = Date.Parse(pDate)

            ' Only one unit applies. Any other pYM leaves the date as parsed, but it is still
            ' reformatted below.
            If pYM = "Y" Then
                HIZUKE = HIZUKE.AddYears(CInt(KAZU))
            End If

            If pYM = "M" Then
                HIZUKE = HIZUKE.AddMonths(CInt(KAZU))
            End If

            If pYM = "D" Then
                HIZUKE = HIZUKE.AddDays(CInt(KAZU))
            End If

            ' The default ToString uses the current culture and includes the time, so the returned
            ' text differs from the input's format.
            WW_HIZUKE = HIZUKE.ToString()
            HIdukeWA = WW_HIZUKE

        Catch ex As Exception
            Throw New Exception("HizukeWa " & ex.Message, ex)
        Finally

        End Try

    End Function
End Class
