Imports System.IO
Imports System.Web.HttpContext

Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.Web.UI
Imports System.Configuration
Imports System.Web

Partial Public Class 未FMENU2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' While SKIP_FLG is True, the 入出1/入出2 change handlers return at once. MIENAI_SET_FIRST sets it
    ''' while it sets up the radio buttons, and each handler sets it around its own MES_DSP call, so
    ''' a change made in code does not trigger the handler again.
    ''' </summary>
    Private SKIP_FLG As Boolean = False

    ''' <summary>
    ''' Holds every form field plus gCHK. MIENAI_SAVE stores it under session key "CkFDMENU2" before
    ''' the page is left for the check page or HCD選択, and MIENAI_LOAD reads it back once when the
    ''' page opens again, so the user finds the screen as they left it.
    ''' </summary>
    Structure Param_StructF
        Public p年度 As String
        Public pTCD As String
        Public pTNAME As String
        Public p圧縮ファイル As Boolean
        Public pﾈｯﾄﾜｰｸ報告 As Boolean
        Public p処理1 As String
        Public p入出1 As Boolean
        Public p入出2 As Boolean
        Public p年度_SV As String
        Public pTCD_SV As String
        Public p運用 As String
        Public pLV As String
        Public pDWNAME As String
        Public pDWPATH As String
        Public p処理 As String
        Public pYES処理 As String
        Public pNO処理 As String
        Public pupPATH As String
        Public pupNAME As String
        Public pﾈｯﾄ選択 As String
        Public pNETWORK As String
        Public pNETREPORT As String
        Public pCHK As String
        Public pUSERID As String
        Public pOPT3 As String
    End Structure

    ''' <summary>
    ''' Location of one uploaded file on the server. Arrays of these are kept in session so a later
    ''' request can delete the files with Path.Combine(PATH, FNAME).
    ''' </summary>
    Private Structure tag_FILE
        Public PATH As String
        Public FNAME As String

        ''' <summary>
        ''' A newly dimensioned structure element has Nothing in its string fields; this sets both
        ''' to empty strings so Path.Combine and comparisons get a real string.
        ''' </summary>
        Public Sub Initialize()
            PATH = ""
            FNAME = ""
        End Sub
    End Structure

    ''' <summary>
    ''' State that the staged output keeps in session key "clsFpdck" from one postback to the next:
    ''' the work folder root and name, and the running CHKCNT. The last stage uses CHKCNT to decide
    ''' whether anything was written.
    ''' </summary>
    Private Structure tag_FD
        Public gFold As String
        Public gPath As String
        Public CHKCNT As Integer
    End Structure

    ''' <summary>
    ''' The g-prefixed fields are copied from the session login parameters in Page_Load on the first
    ''' request only; on postbacks they keep their initial values because the page object is rebuilt
    ''' for each request.
    ''' </summary>
    Private guserid As String = ""
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer = 0
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer = 0
    Private gﾈﾝｹﾞﾂ As DateTime = Nothing
    Private gﾈﾝﾄﾞ As DateTime = Nothing
    Private gｽｳﾁ1 As Integer = 0
    Private gｽｳﾁ16 As Integer = 0

    Private gｽｳﾁ21 As Integer = 0
    Private gdiv As Integer = 0
    Private gmenu As String = ""
    Private gikbn1 As Integer = 0
    Private gikbn2 As Integer = 0
    Private gikbn3 As Integer = 0
    Private gskbn1 As String = ""
    Private gskbn2 As String = ""
    Private gskbn3 As String = ""
    Private gchkkey As String = ""
    Private gupdchk(8) As String
    ''' <summary>
    ''' Shared helper used for configuration lookups (Refer), existence checks (Exist), era
    ''' conversion (GetWareki) and operation logging (CyouLog_Put).
    ''' </summary>
    Private cm As New ClsCommon
    ''' <summary>
    ''' Login parameters taken from session "Param". The confirmation handler for 確認番号 9 also
    ''' changes this structure and writes it back before transferring to another page.
    ''' </summary>
    Private pm As ClsCommon.Param_Struct = Nothing
    ''' <summary>
    ''' "1" marks that the batch check page was opened from here. Because page fields are reset on
    ''' each request, the value survives the round trip only through the Param_StructF snapshot that
    ''' MIENAI_LOAD restores.
    ''' </summary>
    Private gCHK As String = ""  'チェック処理フラグ
    Private gopt3 As String = ""            'ｵﾌﾟｼｮﾝ運用 add 2020/02/20

#Region "エラーメッセージ出力"
    'Unlha32.dllで発生する可能性のあるエラー
    Private Const ERROR_DISK_SPACE As Long = 32773     'ディスクの空き容量が足りない
    Private Const ERROR_READ_ONLY As Long = 32774              '読込専用の同名ファイルが存在する
    Private Const ERROR_USER_SKIP As Long = 32775              'ユーザがスキップを指定
    Private Const ERROR_UNKNOWN_TYPE As Long = 32776           '不明な圧縮タイプ
    Private Const ERROR_METHOD As Long = 32777                 '対応していない圧縮形式
    Private Const ERROR_PASSWORD_FILE As Long = 32778          'パスワードファイルの不一致
    Private Const ERROR_VERSION As Long = 32779                'ヘッダのバージョンエラー
    Private Const ERROR_FILE_CRC As Long = 32780               'ファイルのCRCエラー
    Private Const ERROR_FILE_OPEN As Long = 32781              '内部的なオープンエラー
    Private Const ERROR_MORE_FRESH As Long = 32782             'より新しいファイルが存在する
    Private Const ERROR_NOT_EXIST As Long = 32783              '展開先にファイルが存在しない
    Private Const ERROR_ALREADY_EXIST As Long = 32784          '展開先にファイルが存在する
    Private Const ERROR_TOO_MANY_FILES As Long = 32785         '対象ファイル数が多すぎる
    Private Const ERROR_FILE_NOTFOUND As Long = 1              '対象ファイルが見つからない
    Private Const ERROR_NOT_INSTALL As Long = 2                'DLL がインストールされていない
    Private Const ERROR_PROSESS_DOING As Long = 3              'すでに DLL が動作中
    Private Const ERROR_NOT_ARC As Long = 4                    '書庫が見つからない
    Private Const ERROR_NOT_CMD As Long = 5                    'すべてのコマンドラインが不正
    Private Const ERROR_MAKEDIRECTORY As Long = 32786          'ディレクトリの作成に失敗した
    Private Const ERROR_CANNOT_WRITE As Long = 32787           'ファイルの書き込みに失敗した
    Private Const ERROR_HUFFMAN_CODE As Long = 32788           '展開時に書庫が壊れている
    Private Const ERROR_COMMENT_HEADER As Long = 32789         'コメントヘッダが壊れている
    Private Const ERROR_HEADER_CRC As Long = 32790             'ヘッダのCRCが一致しない
    Private Const ERROR_HEADER_BROKEN As Long = 32791          'ヘッダが壊れている
    Private Const ERROR_ARC_FILE_OPEN As Long = 32792          '書庫ファイルのオープン失敗
    Private Const ERROR_NOT_ARC_FILE As Long = 32793           '書庫ファイルではない ERROR_NO_ARC_FILE
    Private Const ERROR_CANNOT_READ As Long = 32794            'ファイルの読み込みに失敗
    Private Const ERROR_FILE_STYLE As Long = 32795             '未知のファイル名の形式
    Private Const ERROR_COMMAND_NAME As Long = 32796           'コマンドラインでのコマンド名指定が不正
    Private Const ERROR_MORE_HEAP_MEMORY As Long = 32797       'ヒープメモリの不足
    Private Const ERROR_ENOUGH_MEMORY As Long = 32798          'メモリキャシュへ書き込み不可能
    Private Const ERROR_ALREADY_RUNNING As Long = 32799        '既に UNLHA32.DLL が動作中
    Private Const ERROR_USER_CANCEL As Long = 32800            'ユーザによるキャンセル
    Private Const ERROR_HARC_ISNOT_OPENED As Long = 32801      'HARC のオープン失敗
    Private Const ERROR_NOT_SEARCH_MODE As Long = 32802        'HARC が検索モードでオープンされていない
    Private Const ERROR_NOT_SUPPORT As Long = 32803            'サポートされていない機能
    Private Const ERROR_TIME_STAMP As Long = 32804             'タイムスタンプの書式が不正
    Private Const ERROR_TMP_OPEN As Long = 32805               '一時ファイルのオープン失敗
    Private Const ERROR_LONG_FILE_NAME As Long = 32806         'ファイル名が長すぎる
    Private Const ERROR_ARC_READ_ONLY As Long = 32807          '読み込み専用の書庫への書き込み
    Private Const ERROR_SAME_NAME_FILE As Long = 32808         '同名のファイルが存在する
    Private Const ERROR_NOT_FIND_ARC_FILE As Long = 32809      '書庫が見つからない
    Private Const ERROR_RESPONSE_READ As Long = 32810          'レスポンスファイルオープン失敗
    Private Const ERROR_NOT_FILENAME As Long = 32811           'UNLHA32.DLLに渡すファイルが未指定
    Private Const ERROR_TMP_COPY As Long = 32812               'テンポラリファイルへのコピー失敗
    Private Const ERROR_EOF As Long = 32813                    'ファイル終端記号の後ろにデータがある
    Private Const ERROR_ADD_TO_LARC As Long = 32814            'LARC モード動作中のファイル追加の失敗
    Private Const ERROR_TMP_BACK_SPACE As Long = 32815         'テンポラリファイルの容量不足
    Private Const ERROR_SHARING As Long = 32816                'ファイルの共有違反
    Private Const ERROR_NOT_FIND_FILE As Long = 32817          'ファイルが見つからない
    Private Const ERROR_LOG_FILE As Long = 32818               'ログファイルへの書き込み失敗
    Private Const ERROR_NO_DEVICE As Long = 32819              'ドライブにアクセスできない
    Private Const ERROR_GET_ATTRIBUTES As Long = 32820         'ファイル属性が取得できない
    Private Const ERROR_SET_ATTRIBUTES As Long = 32821         'ファイル属性が設定できない
    Private Const ERROR_GET_INFORMATION As Long = 32822        'ファイル情報が取得できない
    Private Const ERROR_GET_POINT As Long = 32823              'ファイル読み込みポインタが取得できない
    Private Const ERROR_SET_POINT As Long = 32824              'ファイル読み込みポインタが設定できない
    Private Const ERROR_CONVERT_TIME As Long = 32825           'タイムフォーマットの変換が失敗
    Private Const ERROR_GET_TIME As Long = 32826               '時刻情報が取得できない
    Private Const ERROR_SET_TIME As Long = 32827               '時刻情報が設定できない
    Private Const ERROR_CLOSE_FILE As Long = 32828             'ファイルのクローズ失敗
    Private Const ERROR_HEAP_MEMORY As Long = 32829            'ヒープメモリの開放失敗
    Private Const ERROR_HANDLE As Long = 32830                 'ファイル検索用ハンドルの開放失敗
    Private Const ERROR_TIME_STAMP_RANGE As Long = 32831       'タイムスタンプの設定可能範囲を越えている
    Private Const ERROR_MAKE_ARCHIVE As Long = 32832           '書庫ファイル作成の失敗
    Private Const ERROR_NOT_CONFIRM_NAME As Long = 32833       'ユーザによりファイル名が指定されなかった
    Private Const ERROR_UNEXPECTED_EOF As Long = 32834         '書庫ファイル END_MARK の前に EOF を発見
    Private Const ERROR_INVALID_END_MARK As Long = 32835       '不正な END_MARK を検出
    Private Const ERROR_INVOLVED_LZH As Long = 32836           'LZH または LHA ファイルの関連付けの失敗
    Private Const ERROR_NO_END_MARK As Long = 32837            '書庫ファイルの終了マークが検出出来ない
    Private Const ERROR_HDR_INVALID_SIZE As Long = 32838       '無効なヘッダサイズを指定
    Private Const ERROR_UNKNOWN_LEVEL As Long = 32839          '未知のヘッダーレベルを検出
    Private Const ERROR_BROKEN_DATA As Long = 32840            'データの破壊を検出
    Private Const ERROR_INVALID_PATH As Long = 32841           'ベースディレクトリ、ルートディレクトリを越えるパスを検出
    Private Const ERROR_TOO_BIG As Long = 32842                'ファイルサイズが大きすぎる(2G・4G以上)
    Private Const ERROR_EXECUTABLE_FILE As Long = 32843        '自己実行ファイルが含まれている
    Private Const ERROR_INVALID_VALUE As Long = 32844          'パラメータの不整合
    Private Const ERROR_HDR_EXPLOIT As Long = 32845            '不正なヘッダを検出

    ''' <summary>
    ''' Turns an exit code from the LHA32.EXE process into a Japanese message for MSG_STR. Codes 0
    ''' to 5 are matched as literals and the rest through the constants above.
    ''' </summary>
    Public Shared Function ErrorMessage_Unlha32(ByVal errCode As Long) As String
        Dim sErr As String
        Select Case errCode
            ' Zero is success. The output and restore routines only call this function when the
            ' code is not zero, so this text does not normally reach the user.
            Case 0
                sErr = "正常に処理が終了しました。"
            Case 1
                sErr = "'ファイルが見つかりません"
            Case 2
                sErr = "Unlha32.dllがインストールされていません"
            Case 3
                sErr = "DLLが動作中"
            Case 4
                sErr = "対応書庫ではありません"
            Case 5
                sErr = "コマンド引数が正しくない"
            Case ERROR_DISK_SPACE
                'ERROR_DISK_SPACE
                sErr = "ディスクの空き容量が足りません。"
            Case ERROR_READ_ONLY
                'ERROR_READ_ONLY
                sErr = "読込専用の同名ファイルが存在しています。"
            Case ERROR_USER_SKIP
                'ERROR_USER_SKIP
                sErr = "ユーザによりディレクトリ作成がキャンセルされました。"
            Case ERROR_UNKNOWN_TYPE
                'ERROR_UNKNOWN_TYPE
                sErr = "特殊属性のファイルへ上書きできませんでした。"
            Case ERROR_FILE_CRC
                'ERROR_FILE_CRC
                sErr = "ファイルのCRCが書庫の情報と異なっています。"
            Case ERROR_FILE_OPEN
                'ERROR_FILE_OPEN
                sErr = "ファイルの内部的なオープンエラーです。"
            Case ERROR_MORE_FRESH
                'ERROR_MORE_FRESH
                sErr = "展開先に同名のファイルが存在しています。"
            Case ERROR_NOT_EXIST
                'ERROR_NOT_EXIST
                sErr = "ファイルが展開先に存在しません｡"
            Case ERROR_ALREADY_EXIST
                'ERROR_ALREADY_EXIST
                sErr = "同名のファイルが展開先に既に存在しています｡"
            Case ERROR_MAKEDIRECTORY
                'ERROR_MAKEDIRECTORY
                sErr = "ディレクトリの作成に失敗しました｡"
            Case ERROR_CANNOT_WRITE
                'ERROR_CANNOT_WRITE
                sErr = "ファイルの書き込みに失敗しました。"
            Case ERROR_HUFFMAN_CODE
                'ERROR_HUFFMAN_CODE
                sErr = "書庫が壊れています｡"
            Case ERROR_HEADER_CRC
                'ERROR_HEADER_CRC
                sErr = "ヘッダのCRCが一致しません。"
            Case ERROR_HEADER_BROKEN
                'ERROR_HEADER_BROKEN
                sErr = "書庫のヘッダが破損しています｡"
            Case ERROR_ARC_FILE_OPEN
                'ERROR_ARC_FILE_OPEN
                sErr = "書庫のオープンに失敗しました。"
            Case ERROR_NOT_ARC_FILE
                'ERROR_NOT_ARC_FILE
                sErr = "書庫が指定されていません。"
            Case ERROR_CANNOT_READ
                'ERROR_CANNOT_READ
                sErr = "ファイルの読み込みに失敗しました。"
            Case ERROR_FILE_STYLE
                'ERROR_FILE_STYLE
                sErr = "このファイルはLZH書庫ではありません。"
            Case ERROR_COMMAND_NAME
                'ERROR_COMMAND_NAME
                sErr = "コマンドに誤りがあります。"
            Case ERROR_MORE_HEAP_MEMORY
                'ERROR_MORE_HEAP_MEMORY
                sErr = "作業メモリを確保できませんでした。"
            Case ERROR_ENOUGH_MEMORY
                'ERROR_ENOUGH_MEMORY
                sErr = "処理結果のバッファを確保できませんでした。"
            Case ERROR_ALREADY_RUNNING
                'ERROR_ALREADY_RUNNING
                sErr = "UNLHA32.DLL が既に動作中です。"
            Case ERROR_USER_CANCEL
                'ERROR_USER_CANCEL
                sErr = "ユーザにより、処理がキャンセルされました。"
            Case ERROR_HARC_ISNOT_OPENED
                'ERROR_HARC_ISNOT_OPENED
                sErr = "HARCハンドルが不正です。"
            Case ERROR_NOT_SEARCH_MODE
                'ERROR_NOT_SEARCH_MODE
                sErr = "書庫の検索に失敗しました。"
            Case ERROR_NOT_SUPPORT
                'ERROR_NOT_SUPPORT
                sErr = "サポートされていないAPIです。"
            Case ERROR_TIME_STAMP
                'ERROR_TIME_STAMP
                sErr = "日時指定に誤りがあります。"
            Case ERROR_TMP_OPEN
                'ERROR_TMP_OPEN
                sErr = "作業ファイルが開けません。"
            Case ERROR_LONG_FILE_NAME
                'ERROR_LONG_FILE_NAME
                sErr = "パス名が長すぎます。"
            Case ERROR_ARC_READ_ONLY
                'ERROR_ARC_READ_ONLY
                sErr = "読込専用の書庫です。"
            Case ERROR_SAME_NAME_FILE
                'ERROR_SAME_NAME_FILE
                sErr = "書庫に同じ名前のファイルが存在しています。"
            Case ERROR_NOT_FIND_ARC_FILE
                'ERROR_NOT_FIND_ARC_FILE
                sErr = "指定された書庫ファイルが見つかりません。"
            Case ERROR_RESPONSE_READ
                'ERROR_RESPONSE_READ
                sErr = "レスポンスファイルからの読込に失敗しました。"
            Case ERROR_NOT_FILENAME
                'ERROR_NOT_FILENAME
                sErr = "ファイルが指定されていません｡"
            Case ERROR_TMP_COPY
                'ERROR_TMP_COPY
                sErr = "作業用書庫へコピーできません。"
            Case ERROR_EOF
                'ERROR_EOF
                sErr = "予期しない箇所でファイルの終わりが検知されたました｡"
            Case ERROR_ADD_TO_LARC
                'ERROR_ADD_TO_LARC
                sErr = "この書庫は操作できません。"
            Case ERROR_TMP_BACK_SPACE
                'ERROR_TMP_BACK_SPACE
                sErr = "作業中にディスクの空き容量がなくなりました。"
            Case ERROR_SHARING
                'ERROR_SHARING
                sErr = "ファイルの共有エラーが発生しました。"
            Case ERROR_NOT_FIND_FILE
                'ERROR_NOT_FIND_FILE
                sErr = "ファイルが見当たりません。"
            Case ERROR_LOG_FILE
                'ERROR_LOG_FILE
                sErr = "ログファイルへの書き込みに失敗しました｡"
            Case ERROR_NO_DEVICE
                'ERROR_NO_DEVICE
                sErr = "デバイス(ドライブ) にアクセスできません。"
            Case ERROR_GET_ATTRIBUTES
                'ERROR_GET_ATTRIBUTES
                sErr = "ファイルの属性取得に失敗しました｡"
            Case ERROR_SET_ATTRIBUTES
                'ERROR_SET_ATTRIBUTES
                sErr = "ファイルの属性変更に失敗しました。"
            Case ERROR_GET_INFORMATION
                'ERROR_GET_INFORMATION
                sErr = "ファイルの情報取得に失敗しました。"
            Case ERROR_GET_POINT
                'ERROR_GET_POINT
                sErr = "ファイル操作に失敗しました。"
            Case ERROR_SET_POINT
                'ERROR_SET_POINT
                sErr = "ファイル操作に失敗しました。"
            Case ERROR_CONVERT_TIME
                'ERROR_CONVERT_TIME
                sErr = "タイムスタンプの変換に失敗しました。"
            Case ERROR_GET_TIME
                'ERROR_GET_TIME
                sErr = "タイムスタンプの取得に失敗しました。"
            Case ERROR_SET_TIME
                'ERROR_SET_TIME
                sErr = "タイムスタンプの設定に失敗しました。"
            Case ERROR_CLOSE_FILE
                'ERROR_CLOSE_FILE
                sErr = "ファイルをクローズできませんでした。"
            Case ERROR_HEAP_MEMORY
                'ERROR_HEAP_MEMORY
                sErr = "ヒープメモリの解放に失敗しました。"
            Case ERROR_HANDLE
                'ERROR_HANDLE
                sErr = "FindClose の呼び出しに失敗しました｡"
            Case ERROR_TIME_STAMP_RANGE
                'ERROR_TIME_STAMP_RANGE
                sErr = "タイムスタンプが不正です。"
            Case ERROR_MAKE_ARCHIVE
                'ERROR_MAKE_ARCHIVE
                sErr = "書庫が正常に作成できませんでした。"
            Case ERROR_NOT_CONFIRM_NAME
                'ERROR_NOT_CONFIRM_NAME
                sErr = "パス名が正しく記録できませんでした。"
            Case ERROR_UNEXPECTED_EOF
                'ERROR_UNEXPECTED_EOF
                sErr = "ヘッダ読み込みに失敗しました｡"
            Case ERROR_INVALID_END_MARK
                'ERROR_INVALID_END_MARK
                sErr = "不正な終了情報が書庫のエンドマークとして記録されています。"
            Case ERROR_INVOLVED_LZH
                'ERROR_INVOLVED_LZH
                sErr = "他の書庫に格納されている LZH書庫です。"
            Case ERROR_NO_END_MARK
                'ERROR_NO_END_MARK
                sErr = "必要な終了情報が書庫のエンドマークとして記録されていません。"
            Case ERROR_HDR_INVALID_SIZE
                'ERROR_HDR_INVALID_SIZE
                sErr = "不正なヘッダサイズです。"
            Case ERROR_UNKNOWN_LEVEL
                'ERROR_UNKNOWN_LEVEL
                sErr = "unlha32.DLL で扱えないヘッダ形式です。"
            Case ERROR_BROKEN_DATA
                'ERROR_BROKEN_DATA
                sErr = " 格納ファイルが壊れています。"
            Case ERROR_INVALID_PATH
                'ERROR_INVALID_PATH
                sErr = "パスが基準ディレクトリやルートディレクトリを越えています。"
            Case ERROR_TOO_BIG
                'ERROR_TOO_BIG
                sErr = "ファイルサイズが大きすぎます。"
            Case ERROR_EXECUTABLE_FILE
                'ERROR_EXECUTABLE_FILE
                sErr = "この拡張子は抑止されています。"
            Case ERROR_INVALID_VALUE
                'ERROR_INVALID_VALUE
                sErr = "パラメータの整合性がとれません。"
            Case ERROR_HDR_EXPLOIT
                'ERROR_HDR_EXPLOIT
                sErr = "不正なヘッダが見つかりました。"
            ' Any code without its own Case falls here, including several constants declared above
            ' that have no message of their own, and yields the generic "unregistered error" text.
            Case Else
                sErr = "登録されていないエラーが発生しました。"
        End Select
        Return (sErr)
    End Function
#End Region

    ''' <summary>
    ''' 県読込チェック fills this array. Page_Load and 確認NO処理 read it back from session to delete the
    ''' uploaded files, because the field itself starts empty on every request.
    ''' </summary>
    Private UPFILE() As tag_FILE
    ''' <summary>
    ''' Setup runs only on the first request. On postbacks nothing happens here and all actions are
    ''' handled by the button and checkbox event handlers.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If IsPostBack = False Then
            ' With no login parameters in session, the user goes back to the login page in timeout
            ' mode. Response.Redirect ends the request here, so the copying below never runs with
            ' an empty pm.
            If Session("Param") Is Nothing Then
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                pm = DirectCast(Session.Item("Param"), ClsCommon.Param_Struct)
            End If

            ' Copies the login parameters into page fields. TCD_SV, 年度_SV, LV and opt3 are filled
            ' from these in MIENAI_SET_FIRST, and later handlers read those hidden fields because
            ' the g-fields are empty on postbacks.
            guserid = pm.guserid            'ユーザーID
            gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                '年度
            gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ              '年月
            gdiv = pm.gdiv                  '１：保険者　2：都道府県

            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ '都道府県番号
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ      '保険者番号
            gmenu = pm.gmenu              'Menu
            gikbn1 = pm.gikbn1            '法処理区分
            gikbn2 = pm.gikbn2            '歯処理区分
            gikbn3 = pm.gikbn3            '療養供養区分
            gskbn1 = pm.gskbn1            '総データ区分
            gskbn2 = pm.gskbn2            '総データ区分
            gskbn3 = pm.gskbn3            '年度末統計区分

            gopt3 = pm.gopt3              'ｵﾌﾟｼｮﾝ運用 add 2020/02/20

            gikbn1 = pm.gikbn1            '運用LEVEL

            ' This call must come before the branches below. It may restore gCHK and 処理 from the
            ' "CkFDMENU2" snapshot, and the gCHK = "1" test depends on that value being restored.
            MIENAI_SET_FIRST()

            ' A "HCD選択" marker means the user is returning from the HCD selection reached through
            ' confirmation 9. The marker is removed so it applies only once, and 処理 is set so that
            ' the next Button3 postback asks whether to output as is.
            If Session("HCD選択") Is Nothing = False Then
                Session.Remove("HCD選択")
                処理.Value = "ERR確認処理"
            ElseIf Session("未FMENU2_FILE") Is Nothing = False Then
                '未FDMENU2.aspxアップロードファイル後処理
                UPFILE = DirectCast(Session.Item("未FMENU2_FILE"), tag_FILE())
                ' Deletes any uploaded files recorded under "未FMENU2_FILE" that still exist, then
                ' drops the key so the cleanup runs only once.
                If UPFILE Is Nothing = False Then
                    For i As Integer = 0 To UPFILE.Length - 1
                        If System.IO.File.Exists(IO.Path.Combine(UPFILE(i).PATH, UPFILE(i).FNAME)) = True Then
                            System.IO.File.Delete(IO.Path.Combine(UPFILE(i).PATH, UPFILE(i).FNAME))
                        End If
                    Next
                End If
                Session.Remove("未FMENU2_FILE")
            ElseIf gCHK = "1" Then
                'チェック処理から戻り
                gCHK = ""
                処理.Value = "チェック表示"
            End If

        ElseIf IsPostBack = True Then

        End If

    End Sub

#Region "サブルーチン"
    'データ設定
    ' 入力データの設定
    Private Sub MIENAI_SET_FIRST()
        ' Fills the screen from configuration, the login parameters and an optional saved
        ' snapshot, then sets the radio buttons and shows the matching message. SKIP_FLG stays
        ' True for the whole setup so the change handlers do nothing.
        bodyid.Style.Item("background-color") = "#F0F8F1"
        運用.Value = cm.Refer("運用環境", "SYSTEM", "", "")           '運用モード(H:本番,T0～9:各種テスト)
        ﾈｯﾄ選択.Value = cm.Refer("運用環境", "NETSELECT", "", "")    'ﾈｯﾄワーク選択(ONLY:ネット報告利用可 notOFF:ネット報告利用不可) 1:コントロール所に依存
        NETREPORT.Value = cm.Refer("運用環境", "NETREPORT", "", "")   '事業月報保険者
        NETWORK.Value = cm.Refer("運用環境", "NETWORK", "", "")       'ネットワーク対象ドライブ

        userid.Value = guserid                    'ログインID
        menu.Value = gmenu                        'MENU
        年度_SV.Value = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        TCD_SV.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        ' 年度の表示は16～15に変更する add 2019/04/09
        If pm.gﾈﾝﾄﾞ = "2019/01/01" Then
            年度.Text = cm.GetWareki(DateAdd("M", 5, pm.gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
        Else
            年度.Text = cm.GetWareki(pm.gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
        End If
        ' A prefecture number of 7 becomes "07". The padded text is both shown and used as the key
        ' for the prefecture name lookup on the next line.
        TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
        ' Reads TNM from the prefecture master where TCD equals the padded number. TNAME is then
        ' used as the display name in every log entry this page writes.
        TNAME.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")

        ' LV carries the operating level. Button1_Click refuses the output path when this value
        ' compares below "3".
        LV.Value = pm.gikbn1                      '運用LEVEL
        opt3.Value = gopt3                        'ｵﾌﾟｼｮﾝ運用 add 2020/02/20
        TNAME.ReadOnly = True                     '都道府県名入力禁止 '2020/06/10

        ﾈｯﾄﾜｰｸ報告.Visible = False
        ' The upload control stays visible because the restore path (入出2) reads the uploaded
        ' archive from it in 県読込チェック.
        FileUp県.Visible = True

        ' From here until SKIP_FLG is cleared, the radio and checkbox values are set in code, and
        ' the change handlers must not react to them.
        SKIP_FLG = True
        圧縮ファイル.Checked = True
        圧縮ファイル.Enabled = False

        ﾈｯﾄﾜｰｸ報告.Checked = False

        入出1.Checked = True
        入出2.Checked = False

        ' When returning from the check page or HCD選択, the saved snapshot overrides all defaults
        ' set above, including 処理 and gCHK, and is removed from session when read.
        If Not Session("CkFDMENU2") Is Nothing Then
            MIENAI_LOAD()
        End If

        ' Only when opt3 is "1" or "2" and SysLock_Get reports a lock is restore turned off:
        ' output is forced on and 入出2 is disabled.
        If opt3.Value = "1" Or opt3.Value = "2" Then        '2020/03/10
            If SysLock_Get() = 1 Then                      'add 2020/12/24
                入出1.Checked = True
                入出2.Checked = False
                入出1.Enabled = True
                入出2.Enabled = False
            End If
        End If

        SKIP_FLG = False

        ' Sets the message line to match the radio state decided above, including a state restored
        ' from the snapshot.
        MES_DSP()
    End Sub

    ''' <summary>
    ''' Saves every field into a Param_StructF under "CkFDMENU2". The local pm hides the class field
    ''' of the same name. Any older snapshot is removed first, so Session.Add never meets an
    ''' existing key.
    ''' </summary>
    Private Sub MIENAI_SAVE()
        Dim pm As Param_StructF = Nothing

        pm.p圧縮ファイル = 圧縮ファイル.Checked              '圧縮ファイルを作成する。'2020/06/10
        pm.pﾈｯﾄﾜｰｸ報告 = ﾈｯﾄﾜｰｸ報告.Checked
        pm.p年度 = 年度.Text
        pm.pTCD = TCD.Text
        pm.pTNAME = TNAME.Text
        pm.p処理1 = 処理1.Text
        pm.p入出1 = 入出1.Checked
        pm.p入出2 = 入出2.Checked
        pm.p年度_SV = 年度_SV.Value
        pm.pTCD_SV = TCD_SV.Value
        pm.p運用 = 運用.Value
        pm.pLV = LV.Value
        pm.pDWNAME = DWNAME.Value
        pm.pDWPATH = DWPATH.Value
        pm.p処理 = 処理.Value
        pm.pYES処理 = YES処理.Value
        pm.pNO処理 = NO処理.Value
        pm.pupPATH = upPATH.Value
        pm.pupNAME = upNAME.Value
        pm.pﾈｯﾄ選択 = ﾈｯﾄ選択.Value
        pm.pNETWORK = NETWORK.Value
        pm.pNETREPORT = NETREPORT.Value
        pm.pCHK = gCHK
        pm.pUSERID = userid.Value
        pm.pOPT3 = opt3.Value               '2020/02/20

        If Not Session("CkFDMENU2") Is Nothing Then
            Session.Remove("CkFDMENU2")
        End If
        ' MIENAI_LOAD reads this on the next first request, in MIENAI_SET_FIRST.
        Session.Add("CkFDMENU2", pm)

    End Sub

    ''' <summary>
    ''' Restores all fields from "CkFDMENU2" and then removes the key, so the snapshot is used only
    ''' once. The only caller checks first that the key exists, because DirectCast of Nothing to a
    ''' structure would fail.
    ''' </summary>
    Private Sub MIENAI_LOAD()
        Dim pm As Param_StructF = Nothing

        pm = DirectCast(Session.Item("CkFDMENU2"), Param_StructF)

        圧縮ファイル.Checked = pm.p圧縮ファイル              '圧縮ファイルを作成する。'2020/06/10
        ﾈｯﾄﾜｰｸ報告.Checked = pm.pﾈｯﾄﾜｰｸ報告
        年度.Text = pm.p年度
        TCD.Text = pm.pTCD
        TNAME.Text = pm.pTNAME
        処理1.Text = pm.p処理1
        入出1.Checked = pm.p入出1
        入出2.Checked = pm.p入出2
        年度_SV.Value = pm.p年度_SV
        TCD_SV.Value = pm.pTCD_SV
        運用.Value = pm.p運用
        LV.Value = pm.pLV
        DWNAME.Value = pm.pDWNAME
        DWPATH.Value = pm.pDWPATH
        処理.Value = pm.p処理
        YES処理.Value = pm.pYES処理
        NO処理.Value = pm.pNO処理
        upPATH.Value = pm.pupPATH
        upNAME.Value = pm.pupNAME
        ﾈｯﾄ選択.Value = pm.pﾈｯﾄ選択
        NETWORK.Value = pm.pNETWORK
        NETREPORT.Value = pm.pNETREPORT
        ' Restoring gCHK here is what lets Page_Load see "1" after the batch check page sends the
        ' user back.
        gCHK = pm.pCHK
        userid.Value = pm.pUSERID
        opt3.Value = pm.pOPT3       '2020/02/20

        If Not Session("CkFDMENU2") Is Nothing Then
            Session.Remove("CkFDMENU2")
        End If
    End Sub

    '終了
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        ' menu.Value was filled from pm.gmenu on the first request, so 終了 returns to whichever
        ' menu opened this page.
        Response.Redirect(menu.Value)
    End Sub

    ''' <summary>
    ''' Sets 処理1 to the output message when 入出1 is checked, otherwise to the restore message when
    ''' 入出2 is checked. If neither is checked, 処理1 keeps its current text.
    ''' </summary>
    Private Sub MES_DSP()
        Dim msg1 As String = ""
        Dim msg2 As String = ""
        Dim msg3 As String = ""
        Dim 運用 As String = Me.運用.Value

        If Me.入出1.Checked = True Then
            msg1 = "国への提出データを作成します。"
        End If

        If Me.入出2.Checked = True Then
            msg2 = "国への提出データを復元します。"
        End If

        If msg1 <> "" Then
            処理1.Text = msg1
        ElseIf msg2 <> "" Then
            処理1.Text = msg2
        End If
    End Sub
    Protected Sub 圧縮ファイル_CheckedChanged(sender As Object, e As EventArgs) Handles 圧縮ファイル.CheckedChanged

    End Sub
    Protected Sub ﾈｯﾄﾜｰｸ報告_CheckedChanged(sender As Object, e As EventArgs) Handles ﾈｯﾄﾜｰｸ報告.CheckedChanged

    End Sub
    ''' <summary>
    ''' Shows the message for the newly chosen direction. The SKIP_FLG guard makes the call a no-op
    ''' while setup or another handler is already running.
    ''' </summary>
    Protected Sub 入出1_CheckedChanged(sender As Object, e As EventArgs) Handles 入出1.CheckedChanged
        If SKIP_FLG = True Then Exit Sub
        SKIP_FLG = True
        MES_DSP()
        SKIP_FLG = False
    End Sub

    Protected Sub 入出2_CheckedChanged(sender As Object, e As EventArgs) Handles 入出2.CheckedChanged
        If SKIP_FLG = True Then Exit Sub
        SKIP_FLG = True
        MES_DSP()
        SKIP_FLG = False
    End Sub
    ''' <summary>
    ''' Starts the selected direction. Output checks the year, the level and the aggregation state,
    ''' then opens a Yes/No dialog. Restore first uploads and validates the archive, then opens the
    ''' confirmation dialog. The answer arrives in 確認処理 or 確認NO処理, keyed by 確認番号.
    ''' </summary>
    Protected Sub Button1_Click(sender As Object, e As EventArgs) Handles 事業月報保険者.Click
        Dim msg1 As String = ""
        Dim msg2 As String = ""
        Dim msg3 As String = ""



        If 入出1.Checked = True Then
            ' An empty 年度_SV means no year was carried in from the login parameters. MSG_KBN "1"
            ' makes the page show MSG_STR as an error, and nothing else runs.
            If 年度_SV.Value = "" Then
                MSG_STR.Value = "指定年度エラー" & ControlChars.CrLf & ControlChars.CrLf & "処理する年度を指定して下さい。"
                MSG_KBN.Value = "1"
                Exit Sub
            End If
            ' The comparison is between strings, so LV values whose text sorts before "3" stop the
            ' output with the "aggregation not finished" message.
            If LV.Value < "3" Then
                MSG_STR.Value = "集計処理が完了していませんのでデータ出力は行なえません。"
                MSG_KBN.Value = "1"
                Exit Sub
            End If
            ' If a row exists in 県集計保険者 for this year, prefecture and DIV 'M', the user is warned
            ' that not every insurer has been aggregated and asked to continue (確認番号 1). Otherwise
            ' the user goes straight to the create-data question (確認番号 2).
            If cm.Exist(1, 0L, "県集計保険者", "集計SEL01", "NENDO='" & (年度_SV.Value.Replace("'", "''")) & "' AND TCD=" & Val(TCD_SV.Value) & " AND DIV='M'") = True Then
                確認MES1.Text = "　全保険者での「集計」がされていませんが"
                確認MES2.Text = "　データ出力処理を行いますか？"
                確認番号.Value = "1"
                確認YesNo.Show()
                ' The dialog is asynchronous. The flow continues only when the user answers and
                ' 確認処理 runs with the stored 確認番号.
                Exit Sub
            Else
                確認MES1.Text = "　　　　　　　未就学児均等割データの作成を行います。"
                確認MES2.Text = "　　　　　　　実行してよろしいですか？"
                確認番号.Value = "2"
                確認YesNo.Show()
            End If
        End If

        ' The restore question (確認番号 50) appears only if the archive was uploaded and passed the
        ' file name check; otherwise 県読込チェック has already set the error message.
        If 入出2.Checked = True Then
            If 県読込チェック() = True Then

                確認MES1.Text = "　　　　　　　未就学児均等割の読み込みを行います。"
                確認MES2.Text = "　　　　　　　実行してよろしいですか？"
                確認番号.Value = "50"
                確認YesNo.Show()

            End If
        End If

    End Sub
    ''' <summary>
    ''' Yes answers, dispatched on 確認番号: 1 asks the create question (2); 2 starts the batch check; 9
    ''' goes to HCD選択 to view errors; 10 starts the staged output at stage "000"; 50 starts the
    ''' restore. Steps that do real work only set 処理, and the work itself runs in Button3_Click.
    ''' </summary>
    Protected Sub 確認処理(sender As Object, e As EventArgs) Handles Button2.Click
        If 確認番号.Value = 1 Then
            確認MES1.Text = "　　　　　　　未就学児均等割データの作成を行います。"
            確認MES2.Text = "　　　　　　　実行してよろしいですか？"
            確認番号.Value = "2"
            確認YesNo.Show()
        ElseIf 確認番号.Value = 2 Then                            'チェック処理
            処理.Value = "チェック処理"
        ElseIf 確認番号.Value = 9 Then                            '未診ERRよりジャンプ
            ' The form is saved before leaving, so that MIENAI_SET_FIRST restores it when HCD選択
            ' sends the user back here.
            MIENAI_SAVE()
            If Not Session("HCD選択") Is Nothing Then
                Session.Remove("HCD選択")
            End If
            ' This marker tells Page_Load on the return trip to go on with the "output anyway?"
            ' question instead of starting over.
            Session.Add("HCD選択", New Object)
            ' The login parameters are rewritten so the pages reached next know the year, the
            ' prefecture and the page to come back to (gmenu3 is this page). Session "Param" is
            ' updated before the transfer so those pages read the new values.
            pm = DirectCast(Session.Item("Param"), ClsCommon.Param_Struct)
            pm.gﾈﾝﾄﾞ = 年度_SV.Value
            pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = TCD_SV.Value
            pm.gmenu = "未MENU3.aspx"    'Menu
            pm.gmenu1 = "HCD選択.aspx"   'Menu
            pm.gmenu2 = "ERR様.aspx"     '帳票印刷
            pm.gmenu3 = "未FMENU2.aspx"  '国EXCEL
            pm.gskbn1 = "M"              '保険者or県
            pm.gskbn2 = "F"              '月報or年報
            Session.Item("Param") = pm
            ' Server.Transfer hands the current request to the HCD selection page, and execution
            ' of this handler ends here.
            Server.Transfer(pm.gmenu1)
        ElseIf 確認番号.Value = 10 Then                           '出力処理
            処理.Value = "出力処理"
            継続番号.Value = "000"
            実行MES.Text = "進達情報"
        ElseIf 確認番号.Value = 50 Then                           '国データより復元
            処理.Value = "読込処理"
        End If

    End Sub
    ''' <summary>
    ''' No answers. For 9 (view errors?) No asks whether to output anyway (10). For 50 (restore?) No
    ''' deletes the uploaded archive. Every path except the 9 branch clears 処理, so nothing is left
    ''' pending.
    ''' </summary>
    Protected Sub 確認NO処理(sender As Object, e As EventArgs) Handles Button4.Click

        If 確認番号.Value = 9 Then
            確認MES1.Text = "　　　　　　　このまま出力を行いますか？"
            確認MES2.Text = ""
            確認番号.Value = "10"
            確認YesNo.Show()
            ' Returns before 処理 is cleared, because the new dialog is now pending.
            Exit Sub
        ElseIf 確認番号.Value = 50 Then                           '国データより復元
            '▲▼▲▼ 2020/09/09
            If Not Session("未FDMENU2_FILE") Is Nothing Then          '読込データを削除
                ' The files recorded by 県読込チェック are removed from the upload folder, so a cancelled
                ' restore leaves nothing behind.
                UPFILE = DirectCast(Session.Item("未FDMENU2_FILE"), tag_FILE())
                If UPFILE Is Nothing = False Then
                    For i As Integer = 0 To UPFILE.Length - 1
                        If System.IO.File.Exists(IO.Path.Combine(UPFILE(i).PATH, UPFILE(i).FNAME)) = True Then
                            System.IO.File.Delete(IO.Path.Combine(UPFILE(i).PATH, UPFILE(i).FNAME))
                        End If
                    Next
                End If
                Session.Remove("未FDMENU2_FILE")
            End If
            '▲▲▲▲ 2020/09/09
        End If

        処理.Value = ""
    End Sub
    ''' <summary>
    ''' Runs the step named in 処理, one step per postback. Each branch clears 処理 before doing its
    ''' work, so a repeated postback does not run it again. The one exception is "出力処理": its branch
    ''' leaves the value set so that the next postback continues with the next output stage.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If 処理.Value = "ダウンロード" Then
            処理.Value = ""
            ' The name and path are taken into locals and the hidden fields are cleared before any
            ' check, so the download link can be used only once.
            Dim strFileName As String = DWNAME.Value
            Dim strFilePath As String = DWPATH.Value

            Try
                DWNAME.Value = ""
                DWPATH.Value = ""
                ' The file must exist and lie under the configured WorkPath. A path outside that
                ' folder gets the same "not found" message as a missing file.
                If File.Exists(strFilePath) = False _
                   OrElse IsInFolder(ConfigurationManager.AppSettings("WorkPath"), strFilePath) = False Then
                    MSG_STR.Value = "ダウンロードファイルが見つかりませんでした。"
                    MSG_KBN.Value = "1"
                    Exit Sub
                End If
                ' The response is replaced by the raw file as an attachment. The file name is
                ' URL-encoded for the header, and TransmitFile streams the file from disk without
                ' loading it into memory.
                With HttpContext.Current.Response
                    .Clear()
                    .Buffer = True
                    .ContentType = "application/octet-stream"
                    .ContentEncoding = System.Text.Encoding.GetEncoding("shift_jis")
                    .AddHeader("content-disposition", "attachment; filename=" & HttpUtility.UrlEncode(strFileName))
                    .TransmitFile(strFilePath)
                    .Flush()
                    ' After the file has been flushed, SuppressContent stops the rest of the page
                    ' markup from being added to the downloaded bytes.
                    .SuppressContent = True
                End With
            Catch ex As System.Threading.ThreadAbortException
                ' A ThreadAbortException from the response pipeline is caught here. Any other
                ' exception is also caught, without setting a message.
                Dim x As System.Threading.ThreadAbortException = ex
            Catch ex As Exception
            End Try
        End If

        ' Restore runs entirely inside 読込処理. That method sets its own messages and hides the
        ' progress dialog when it finishes.
        If 処理.Value = "読込処理" Then
            処理.Value = ""
            読込処理()
            実行中.Hide()
        ElseIf 処理.Value = "出力処理" Then                     '出力処理
            ' Each postback runs one output stage. On failure the progress dialog closes and 処理 is
            ' cleared; on success 処理 stays "出力処理" (or becomes "ダウンロード" after the last stage), so
            ' the next postback continues.
            If 出力処理_切断対策() = False Then
                実行中.Hide()
                処理.Value = ""
            End If
            ' Leaving early also skips the final line that would clear 処理, which is what lets the
            ' staged output go on.
            Exit Sub
        ElseIf 処理.Value = "ERR確認処理" Then
            処理.Value = ""
            確認MES1.Text = "　　　　　　　このまま出力を行いますか？"
            確認MES2.Text = ""
            確認番号.Value = "10"
            確認YesNo.Show()
        ElseIf 処理.Value = "チェック処理" Then                 'チェック処理
            処理.Value = ""
            ' gCHK is set before saving, so that when MCHECK returns the user here the restored
            ' snapshot sends Page_Load to the "チェック表示" branch.
            gCHK = "1"
            MIENAI_SAVE()
            Dim prgid As String = ""
            ' This builds the query string "MCHECK.aspx?P=F2,1" that opens the batch check page.
            prgid += "MCHECK.aspx?P=F2"
            prgid += "," & "1".ToString

            ' The log entry is written before the redirect, because Response.Redirect ends the
            ' request.
            cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, "全保険者", "未就学児", "チェック処理（一括）", "")  'ログ出力
            Response.Redirect(prgid)
        ElseIf 処理.Value = "チェック表示" Then 'Jump
            処理.Value = ""
            ' Looks for rows in CHERR marked "×" in 正誤 for this year and prefecture. If any exist,
            ' the user is asked to view them (9); otherwise the user is asked to create the data
            ' (10).
            If cm.Exist(1, "×", "CHERR", "正誤", "NENDO='" & (年度_SV.Value.Replace("'", "''")) & "' And TCD=" & Val(TCD_SV.Value)) = True Then
                確認MES1.Text = "保険者様式のチェック処理にてエラーが残っている状態です。"
                確認MES2.Text = "チェック内容を表示しますか？"
                確認番号.Value = "9"
                確認YesNo.Show()
            Else
                確認MES1.Text = "　　　　　　　未就学児均等割データの作成を行います。"
                確認MES2.Text = "　　　　　　　実行してよろしいですか？"
                確認番号.Value = "10"
                確認YesNo.Show()
            End If
        End If
        処理.Value = ""
    End Sub

    ''' <summary>
    ''' Returns True when filePath resolves to a location under basePath. A separator is appended to
    ''' the base first, so "C:\work" becomes "C:\work\", and "C:\work2\x.lzh" does not match while
    ''' "C:\work\sub\x.lzh" does. GetFullPath resolves ".." segments before the comparison.
    ''' </summary>
    Private Shared Function IsInFolder(ByVal basePath As String, ByVal filePath As String) As Boolean
        Dim baseFull As String = System.IO.Path.GetFullPath(basePath & System.IO.Path.DirectorySeparatorChar)
        Dim fileFull As String = System.IO.Path.GetFullPath(filePath)
        ' The comparison ignores case, as Windows paths do.
        Return fileFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Writes the submission files one stage per call, so that no single request runs too long.
    ''' 継続番号 moves through "000" (set up the folder) and "001" to "005" (one or two files each) to
    ''' "END" (compress and offer the download). State between calls is kept in session "clsFpdck".
    ''' Returns False after showing an error.
    ''' </summary>
    Private Function 出力処理_切断対策() As Boolean
        Dim HtuNo As String = ""
        Dim HtuName As String = ""
        Dim KenNo As String = ""
        Dim FDC As New FPDCLASSck
        Dim bOpen As Boolean = False
        Dim bBegin As Boolean = False
        Dim FD As New tag_FD

        出力処理_切断対策 = False

        ' HtuNo is the year text and KenNo the zero-padded prefecture number; a TCD_SV of "7"
        ' gives "07". Both are passed to every FDC writer.
        HtuNo = 年度_SV.Value
        KenNo = Val(TCD_SV.Value).ToString("00")

        Dim gPath As String = ""
        Dim gFold As String = ""

        ' Stage "000" resets the counters and makes a new work folder, then falls through to stage
        ' "001" in the same call. Every later stage reloads the folder and CHKCNT saved by the
        ' previous call.
        Select Case 継続番号.Value
            Case "000"                  '入力ワーク初期処理
                '入力パスワーク初期処理
                FDC.CHKCNT = 0
                FDC.OUTCNT = 0

                継続番号.Value = "001"
                ' The folder name is "OUT_", the prefecture number, then the current date, time
                ' and milliseconds, so repeated runs get separate folders. HtuName is empty, so it
                ' adds nothing to the name.
                Dim OutPath As String = ConfigurationManager.AppSettings("WorkPath")
                Dim InFold As String = "OUT_" & KenNo & HtuName & "_" & System.DateTime.Now.ToString("yyyyMMdd") & "_" & System.DateTime.Now.ToString("HHmmss") & System.DateTime.Now.Millisecond.ToString("000")
                Directory.CreateDirectory(IO.Path.Combine(OutPath, InFold))
                gPath = OutPath
                gFold = InFold
            Case Else
                ' Without the saved state, a later stage cannot know which folder to write into,
                ' so the run stops.
                If Session.Item("clsFpdck") Is Nothing = True Then
                    MSG_STR.Value = "セッション異常。処理を中止します。"
                    MSG_KBN.Value = "1"
                    出力処理_切断対策 = False
                    Exit Function
                End If
                ' The state is removed once it has been read; it is saved again below only if more
                ' stages remain.
                FD = DirectCast(Session.Item("clsFpdck"), tag_FD)
                FDC.CHKCNT = FD.CHKCNT
                gFold = FD.gFold
                gPath = FD.gPath
                Session.Remove("clsFpdck")

        End Select

        ' bOpen records whether Open succeeded, so that the Finally block closes only a connection
        ' that was actually opened.
        Try
            FDC.Open()
            bOpen = True

            ' Each stage writes one fixed-name .KEN file into the same folder. 実行MES is set to the
            ' label of the next stage, so the progress dialog shows what runs next.
            Select Case 継続番号.Value
                Case "001"
                '進達
                    FDC.進達国出(IO.Path.Combine(gPath, gFold, "CMSINTAT.KEN"), HtuNo, KenNo)
                    ' CHKCNT still at zero after 進達国出 is treated as a missing prefecture master,
                    ' and the throw ends the whole run with that message.
                    If FDC.CHKCNT = 0 Then
                        Throw New Exception("進達国出 当道府県マスタが設定されていません。", New Exception)
                    Else
                        実行MES.Text = "繰入金額算出基礎表"
                    End If

                Case "002"
                    FDC.未FD001国(IO.Path.Combine(gPath, gFold, "CM00100.KEN"), HtuNo, KenNo)
                    実行MES.Text = "様式第２"

                Case "003"
                    FDC.未FD02国(IO.Path.Combine(gPath, gFold, "CM02000.KEN"), HtuNo, KenNo)
                    実行MES.Text = "様式第７"

                Case "004"
                    FDC.未FD07国(IO.Path.Combine(gPath, gFold, "CM07000.KEN"), HtuNo, KenNo)
                    実行MES.Text = "繰入金額集計表"

                Case "005"
                    ' Both calls write to the same file path, CMK1000.KEN. This stage then marks
                    ' the run as finished.
                    FDC.未FD繰国(IO.Path.Combine(gPath, gFold, "CMK1000.KEN"), HtuNo, KenNo)
                    FDC.未FD繰計国(IO.Path.Combine(gPath, gFold, "CMK1000.KEN"), HtuNo, KenNo)
                    継続番号.Value = "END"
            End Select

            ' The first character is kept and the two-digit number is incremented: "003" becomes
            ' "0" & (3 + 1).ToString("00") = "004". The folder and CHKCNT are saved so that the
            ' next postback can continue.
            If 継続番号.Value <> "END" Then
                継続番号.Value = 継続番号.Value.Substring(0, 1) & (Val(継続番号.Value.Substring(1, 2)) + 1).ToString("00")
                If Session.Item("clsFpdck") Is Nothing = False Then
                    Session.Remove("clsFpdck")
                End If
                FD.CHKCNT = FDC.CHKCNT
                FD.gFold = gFold
                FD.gPath = gPath
                Session.Add("clsFpdck", FD)
            End If

            ' Stage 005 has just run in this same call, so compression follows straight away.
            If 継続番号.Value = "END" Then
                ' A CHKCNT of zero after all stages means nothing was written, and the user is
                ' asked to start again.
                If FDC.CHKCNT = 0 Then
                    MSG_STR.Value = "データの出力に失敗しました。" & ControlChars.CrLf & ControlChars.CrLf & "再度、やり直して下さい。"
                    MSG_KBN.Value = "1"
                    出力処理_切断対策 = False
                    Exit Function
                End If
                'LHAMAKE
                Dim LHAFile As String = ""
                ' The archive name is "CM" plus the four-digit year from 年度_SV plus the two-digit
                ' prefecture number plus ".lzh". 県読込チェック checks an uploaded file against the same
                ' pattern, in upper case, when data is restored.
                LHAFile = "CM" & System.DateTime.Parse(年度_SV.Value).ToString("yyyy") & Integer.Parse(KenNo).ToString("00") & ".lzh"
                Dim exec As String = ""
                Dim exp_file As String = ""

                ' LHA32.EXE is run with command "a" (add) and the option string, with the archive
                ' path and the folder's "*.*" as input. Each argument is wrapped in double quotes
                ' so paths with spaces survive.
                exec = """" & "a" & """"
                exp_file = """" & "-r1 -jp0 -c1 -m1 -n1" & """"
                Dim CompFile As String = """" & IO.Path.Combine(gPath, gFold, LHAFile) & """"
                Dim InFiles As String = ""
                InFiles = """" & IO.Path.Combine(gPath, gFold) & "\*.*" & """"

                ' The tool is started from the bin folder of the application and blocks this
                ' request until it exits.
                Dim p As Process = Process.Start(HttpContext.Current.Server.MapPath("./") + "/bin/LHA32.EXE", exec + " " + exp_file + " " + CompFile + " " + InFiles)

                'コマンドの終了を待機
                p.WaitForExit()
                ' The exit code is read before Dispose, and any code other than zero is turned
                ' into a message through ErrorMessage_Unlha32.
                Dim rtc As Long = p.ExitCode()
                p.Dispose()

                'エラー
                If rtc <> 0 Then
                    MSG_STR.Value = "ファイルの圧縮に失敗しました。" & "ERR:" & ErrorMessage_Unlha32(rtc)
                    MSG_KBN.Value = "1"
                    出力処理_切断対策 = False
                    Exit Function
                End If
                '○進達
                未SKFD(FDC, 年度_SV.Value, KenNo)

                'ﾀﾞｳﾝﾛｰﾄﾞ
                DWNAME.Value = LHAFile
                ' The archive's name and path go into hidden fields and 処理 becomes "ダウンロード", so
                ' the next Button3 postback sends the file after IsInFolder has checked it.
                DWPATH.Value = IO.Path.Combine(gPath, gFold, LHAFile)
                処理.Value = "ダウンロード"
                cm.CyouLog_Put(userid.Value, HtuNo, HtuNo, TNAME.Text, "未就学児", "データ出力処理　都道府県レイアウト", "")  'ログ出力
            End If

            出力処理_切断対策 = True

        Catch ex As Exception
            'ログ出力
            cm.CyouLog_Put(userid.Value, HtuNo, HtuNo, TNAME.Text, "未就学児", "データ出力処理（失敗）都道府県レイアウト", "")  'ログ出力
            If bBegin = True Then
                bBegin = False
                FDC.DBC.RollbackTransaction()
            End If
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            出力処理_切断対策 = False
        Finally
            ' The connection opened for this stage is always closed, whether the stage succeeded
            ' or failed.
            If bOpen = True Then FDC.Close()
        End Try

    End Function
    ''' <summary>
    ''' Saves the file posted by FileUp県 into UpPath after checking its name against the expected
    ''' archive name. The saved files are recorded in session "未FDMENU2_FILE". Returns True only
    ''' when no check failed; the name read from the file is left in upNAME for 読込処理.
    ''' </summary>
    Private Function 県読込チェック() As Boolean
        Dim retCode As Integer = -1
        Dim TBLNAME As String = ""
        Dim errmsg As String = ""

        県読込チェック = False

        ' The array starts with one empty element, so that even with no matching files it is not
        ' Nothing. The first saved file then overwrites index 0 (retCode goes from -1 to 0).
        ReDim UPFILE(0)
        UPFILE(0).Initialize()
        Dim strPathUP As String = ConfigurationManager.AppSettings("UpPath")

        'ファイルを選んでいなければ、エラー
        If FileUp県.FileName.Length = 0 Then
            Me.MSG_STR.Value = "入力ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            県読込チェック = False
            Exit Function
        Else

            'アップロードされたファイルの各々に対する処理
            If FileUp県.FileName.Length <> 0 Then
                Try

                    ' Request.Files may hold files from other inputs; only entries whose key
                    ' matches this control's UniqueID are processed.
                    For i As Integer = 0 To Request.Files.Count - 1
                        'ファイルをワークフォルダに保存
                        Dim postedFile As HttpPostedFile = Request.Files(i)
                        If Request.Files.AllKeys(i) <> FileUp県.UniqueID Then Continue For

                        ' The file name, upper-cased, must equal "CM" + year + two-digit
                        ' prefecture + ".LZH". A prefecture of 7 expects "CM…07.LZH", so a file
                        ' for another year or prefecture is rejected before it is saved.
                        If "CM" & System.DateTime.Parse(年度_SV.Value).ToString("yyyy") &
                           Val(TCD.Text).ToString("00") & ".LZH" <> System.IO.Path.GetFileName(postedFile.FileName).ToUpper Then

                            Me.MSG_STR.Value = System.DateTime.Parse(年度_SV.Value).ToString("yyyy") & "年度の未就学児均等割データではありません。"
                            Me.MSG_KBN.Value = "1"
                            県読込チェック = False
                            Exit Function
                        End If
                        ' Only the bare file name is kept, so a client that sends a full path
                        ' cannot choose another folder.
                        postedFile.SaveAs(IO.Path.Combine(strPathUP, System.IO.Path.GetFileName(postedFile.FileName)))

                        upNAME.Value = System.IO.Path.GetFileName(postedFile.FileName)

                        ' retCode counts saved files from -1; ReDim Preserve grows the array to
                        ' retCode + 1 elements while keeping the ones already filled.
                        retCode += 1
                        ReDim Preserve UPFILE(retCode)
                        UPFILE(retCode).Initialize()
                        UPFILE(retCode).PATH = strPathUP
                        UPFILE(retCode).FNAME = System.IO.Path.GetFileName(postedFile.FileName)
                    Next
                    ' The list is stored only if at least one file was saved. It replaces any
                    ' earlier list, so 確認NO処理 deletes only the files from this upload.
                    If retCode > -1 Then
                        If Session.Item("未FDMENU2_FILE") Is Nothing = False Then
                            Session.Remove("未FDMENU2_FILE")
                        End If
                        Session.Add("未FDMENU2_FILE", UPFILE)
                    End If
                Catch ex As Exception
                    Me.MSG_STR.Value = "サーバーへのファイルアップロードに失敗しました。"
                    Me.MSG_KBN.Value = "1"
                    県読込チェック = False
                    Exit Function
                End Try
            End If

            End If
            県読込チェック = True

    End Function
    ''' <summary>
    ''' Restores the submission data from the uploaded archive inside one transaction. The steps
    ''' are: unpack into a new IN_ folder, validate the 進達 file, load the KEN files into work
    ''' arrays, build the control table, then rewrite the status and selection tables. The
    ''' transaction is committed only when 未SK国作 updates at least one prefecture row; every other
    ''' path rolls back.
    ''' </summary>
    Private Function 読込処理() As Boolean
        Dim FDC As New FPDCLASSck
        Dim bOpen As Boolean = False
        Dim bBegin As Boolean = False

        Dim UpDir As String = ConfigurationManager.AppSettings("UpPath")
        Dim gWorkPath As String = ConfigurationManager.AppSettings("WorkPath")

        Dim HtuNo As String = ""
        Dim HtuName As String = ""
        Dim KenNo As String = ""
        Dim gFold1 As String = ""
        Dim gFold2 As String = ""

        KenNo = Val(TCD_SV.Value).ToString("00")
        ' The extraction folder is "IN_", the prefecture number, and the current date and time
        ' with milliseconds, so each run unpacks into a new folder.
        gFold1 = "IN_" & KenNo & "_" & System.DateTime.Now.ToString("yyyyMMdd") & "_" & System.DateTime.Now.ToString("HHmmss") & System.DateTime.Now.Millisecond.ToString("000")

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim delData() As String = Nothing
        Dim strDAT As String = ""
        Dim OutCnt As Integer = 0
        Dim Files() As String = Nothing
        Dim fIDX As Integer = -1
        Dim REC(40) As Integer
        Dim recidx As Integer = 0

        読込処理 = False

        FDC.Open()
        bOpen = True

        ' The transaction starts before the Try block; every exit from the block ends in the
        ' Finally below, which rolls back unless the commit already cleared bBegin.
        FDC.DBC.BeginTransaction()
        bBegin = True

        Try
            'ワーク削除
            ワーク削除(FDC)

            'ファイル解凍
            Dim exec As String = ""
            Dim exp_file As String = ""

            ' LHA32.EXE is run with command "e" (extract) and its own option string, reading the
            ' uploaded archive from UpDir and writing into the new work folder.
            exec = """" & "e" & """"
            exp_file = """" & "-a1 -r2 -jp0 -c1 -m1 -n1" & """"
            Dim CompFile As String = """" & IO.Path.Combine(UpDir, System.IO.Path.GetFileName(upNAME.Value)) & """"
            Dim ExpPath As String = """" & IO.Path.Combine(gWorkPath, gFold1) & """"
            Dim p As Process = Process.Start(HttpContext.Current.Server.MapPath("./") + "/bin/LHA32.EXE", exec + " " + exp_file + " " + CompFile + " " + ExpPath)

            'コマンドの終了を待機
            p.WaitForExit()
            Dim rtc As Long = p.ExitCode()
            p.Dispose()

            ' A non-zero exit code is logged with the file name and thrown; the catch below rolls
            ' back and shows the message.
            If rtc <> 0 Then
                OutCnt += 1
                cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, TNAME.Text, "未就学児", "データ入力：LHA解凍エラー:" & upNAME.Value, "")  'ログ出力
                Throw New Exception("LHAの解凍に失敗しました。", New Exception)
            End If

            ' Files lists the uploaded archive, so that after a successful restore it can be
            ' copied to CompPath and removed from UpDir.
            fIDX += 1
            ReDim Preserve Files(fIDX)
            Files(fIDX) = System.IO.Path.GetFileName(upNAME.Value)

            If fIDX > -1 Then
                ' CMSINTAT.KEN must exist among the extracted files. Its contents identify the
                ' year and prefecture of the data.
                If IO.File.Exists(IO.Path.Combine(gWorkPath, gFold1, "CMSINTAT.KEN")) = False Then
                    MSG_STR.Value = "進達情報が有りません。"
                    MSG_KBN.Value = "1"
                    読込処理 = False
                    Exit Function
                End If
                '新しい進達ファイルの読み込み文字列
                Dim sr As New StreamReader(IO.Path.Combine(gWorkPath, gFold1, "CMSINTAT.KEN"), enc)
                strDAT = sr.ReadToEnd()
                sr.Close()

                ' The text is read as code page 932 (Shift_JIS) and must be at least two
                ' characters long before the year prefix can be taken.
                If strDAT.Length < 2 Then
                    MSG_STR.Value = "進達情報の内容が正しくありません。"
                    MSG_KBN.Value = "1"
                    読込処理 = False
                    Exit Function
                End If
                ' The first two characters must equal the last two digits of the year from 年度_SV;
                ' for year 2021 that is "21". Data from another year is refused.
                If strDAT.Substring(0, 2) <> System.DateTime.Parse(年度_SV.Value).ToString("yyyy").Substring(2, 2) Then        '年度が違う場合は、読み込ませない
                    MSG_STR.Value = "報告データの年度が違います。年度=" & strDAT.Substring(0, 2)
                    MSG_KBN.Value = "1"
                    読込処理 = False
                    Exit Function
                End If
                ' The file is split on commas; field 1 is compared numerically with the screen's
                ' prefecture, so "07" and "7" are the same.
                delData = strDAT.Split(",")
                If delData.Length < 2 Then
                    MSG_STR.Value = "進達情報の内容が正しくありません。"
                    MSG_KBN.Value = "1"
                    読込処理 = False
                    Exit Function
                End If

                If Val(delData(1)) <> Val(TCD.Text) Then
                    MSG_STR.Value = "報告データの都道府県が違います。都道府県=" & Val(delData(1))
                    MSG_KBN.Value = "1"
                    読込処理 = False
                    Exit Function
                End If

                ' This builds a selection table with one column: row 0 is the year start "20" + yy
                ' + "0101" in yyyyMMdd form, row 1 is the two-digit prefecture, and row 2 is the
                ' selected flag "1". Every later step filters on this table.
                FDC.読込選択表 = Nothing
                ReDim FDC.読込選択表(3, 0)
                FDC.読込選択表(0, 0) = "20" & Val(delData(0)).ToString("00") & "0101"
                FDC.読込選択表(1, 0) = Val(delData(1)).ToString("00")
                FDC.読込選択表(2, 0) = "1"

                'ﾜｰｸの設定
                FDC.WORK_SET("0")

                'ワークに入力
                入力処理(FDC, gWorkPath, gFold1)

                未FCNTL2(FDC)
                未FCNTL3(FDC)

                ' CNTLフラグ sets the selection flag on the matching CONTL records and returns a
                ' count in recidx. Zero means there is nothing to restore, and the run falls
                ' through to the rollback.
                recidx = 0
                CNTLフラグ(FDC, recidx)

                ' The order matters: the pre-processing, deletion and expansion steps run first,
                ' then status rows for the insurers, then the presence flags, which are created
                ' before they are filled from the data.
                If recidx > 0 Then
                    '前処理
                    入前処理(FDC, 年度_SV.Value, KenNo)
                    '入力削除
                    入力削除(FDC, 年度_SV.Value, KenNo)
                    '入力展開
                    入力展開(FDC, 年度_SV.Value, KenNo)

                    未国FPD2(FDC, 年度_SV.Value, KenNo)
                    未AN国作(FDC, 年度_SV.Value, KenNo)
                    未AN国更(FDC)
                    未様国作(FDC, 年度_SV.Value, KenNo)
                    未様国更(FDC, 年度_SV.Value)

                    ' recidx is reused as the number of prefecture status rows that 未SK国作 updated
                    ' or inserted; only a positive count leads to the commit.
                    recidx = 0
                    未SK国作(FDC, 年度_SV.Value, recidx)
                    If recidx > 0 Then
                        'ログ出力
                        未FPDLOG(FDC, 年度_SV.Value, 2)

                        ' The uploaded archive is copied to CompPath, overwriting any earlier
                        ' copy, and is deleted from UpDir only after the copy succeeds.
                        Dim CompPath As String = ConfigurationManager.AppSettings("CompPath")
                        For i As Integer = 0 To fIDX
                            Dim temp As String = Files(i)

                            'オリジナルファイル移動
                            IO.File.Copy(IO.Path.Combine(UpDir, temp), IO.Path.Combine(CompPath, temp), True)
                            'バックアップ成功したのでオリジナルファイル削除
                            IO.File.Delete(IO.Path.Combine(UpDir, temp))
                        Next

                        ' The commit clears bBegin, so the rollback checks below and in Finally
                        ' are skipped.
                        If bBegin = True Then
                            bBegin = False
                            FDC.DBC.CommitTransaction()
                        End If

                        cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, TNAME.Text, "未就学児", "データ入力処理　都道府県レイアウト（正常終了）", "")  'ログ出力
                        MSG_STR.Value = "「未就学児均等割」データ入力処理が完了しました。"
                        MSG_KBN.Value = "1"
                    End If
                End If
                'ワーク消し
                IO.Directory.Delete(IO.Path.Combine(gWorkPath, gFold1), True)
            End If

            ' Reaching here with bBegin still True means no records were processed, and the
            ' changes are undone without an error message.
            If bBegin = True Then
                bBegin = False
                FDC.DBC.RollbackTransaction()
            End If


        Catch ex As Exception
            ' Every failure, including those rethrown by the helper steps with their step-name
            ' prefix, is logged, rolled back and shown through MSG_STR.
            cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, TNAME.Text, "未就学児", "データ入力処理　都道府県レイアウト（失敗）", "")  'ログ出力
            If bBegin = True Then
                bBegin = False
                FDC.DBC.RollbackTransaction()
            End If
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            読込処理 = False

        Finally
            ' This rollback also covers the early Exit Function returns on validation errors,
            ' which leave the Try block with the transaction still open.
            If bBegin = True Then
                bBegin = False
                FDC.DBC.RollbackTransaction()
            End If
            ' The work folder may already have been deleted on the success path, so the existence
            ' check avoids a second delete.
            If IO.Directory.Exists(IO.Path.Combine(gWorkPath, gFold1)) Then IO.Directory.Delete(IO.Path.Combine(gWorkPath, gFold1), True)
            If bOpen = True Then FDC.Close()
            実行中.Hide()

        End Try
    End Function
    ''' <summary>
    ''' Runs the FD expansion calls in a fixed order: the three form inputs, then the
    ''' transfer-amount input and its two totals. Any failure is rethrown with "入力展開" in front of
    ''' the message, so the caller can report which step failed.
    ''' </summary>
    Private Function 入力展開(FD As FPDCLASSck, NENDO As String, TCD As String) As Boolean
        入力展開 = False
        Try
            Call FD.未001国入(NENDO)
            Call FD.未02国入(NENDO)
            Call FD.未07国入(NENDO)

            Call FD.未繰入国入(NENDO)
            Call FD.F未繰入計1(NENDO)
            Call FD.F未繰入計2(NENDO, TCD)

            入力展開 = True
        Catch ex As Exception
            Throw New Exception("入力展開 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Clears every work array on FD, so a restore never mixes rows left from an earlier load into
    ''' the new one.
    ''' </summary>
    Private Function ワーク削除(FD As FPDCLASSck) As Boolean
        ワーク削除 = False
        FD.CONTL = Nothing
        FD.様式2MWK = Nothing
        FD.様式7MWK = Nothing
        FD.繰入金額 = Nothing
        FD.繰入金額WK = Nothing
        FD.繰入金額表WK = Nothing
        FD.読込選択表 = Nothing
        FD.保険者マスタ = Nothing

        ワーク削除 = True
    End Function

    ''' <summary>
    ''' Writes one log row to 未選択表ログ for each 未様式選択表 row of the year whose NENDO, TCD and HCD match
    ''' a CONTL record through FD.ワーク有. 区分 is '読込' when 新規 is 1 and '復元' otherwise; 読込処理 passes 2.
    ''' </summary>
    Private Function 未FPDLOG(FD As FPDCLASSck, NENDO As String, 新規 As Integer) As Boolean
        Dim sql As String = ""
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim 年度 As Date = Date.Parse(NENDO)
        Dim 処理日付 As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim 処理時刻 As String = DateTime.Now.ToString("HH:mm:ss")

        未FPDLOG = False

        Try

            sql = ""
            sql += "SELECT *"
            sql += " FROM  未様式選択表"
            sql += " WHERE NENDO = '" & 年度 & "'"

            dr = FD.DBC.ExecuteSql2(sql)
            If (dr.HasRows) Then
                Do Until dr.Read = False
                    ' The lookup key is built from the row: NENDO as yyyyMMdd, TCD padded to two
                    ' digits and HCD to three, matching how 未FCNTL2 formats the CONTL fields.
                    If FD.ワーク有("1", "CONTL", "SEL", "NENDO=" & Date.Parse(dr("NENDO")).ToString("yyyyMMdd") &
                                                 " AND TCD=" & Integer.Parse(dr("TCD")).ToString("00") &
                                                 " AND HCD=" & Integer.Parse(dr("hCD")).ToString("000")) = True Then

                        sql = ""
                        sql += "INSERT INTO 未選択表ログ("
                        sql += " 区分"
                        sql += ",処理日付"
                        sql += ",処理時刻"
                        sql += ",NENDO"
                        sql += ",TCD"
                        sql += ",HCD"
                        sql += ",Y繰入金額"
                        sql += ",Y02"
                        sql += ",Y07"
                        sql += ",様式合計"
                        sql += ",最終様式"
                        sql += ") Values ("
                        ' With 新規 = 2, as 読込処理 passes, the 区分 written is '復元'.
                        sql += If(新規 = 1, "'読込'", "'復元'")
                        sql += ",'" & 処理日付 & "'"
                        sql += ",'" & 処理時刻 & "'"
                        sql += ",'" & dr("NENDO") & "'"
                        sql += "," & dr("TCD")
                        sql += "," & dr("HCD")
                        sql += "," & dr("Y繰入金額")
                        sql += "," & dr("Y02")
                        sql += "," & dr("Y07")
                        sql += "," & dr("様式合計")
                        sql += ",'" & dr("最終様式") & "'"
                        sql += ")"
                        If CInt(FD.DBC.ExecuteSql5(sql)) > 0 Then

                        End If
                    End If
                Loop
            End If

        Catch ex As Exception
            Throw New Exception("未FPDLOG " & ex.Message, ex)
        Finally
            dr.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' For every selected year and prefecture, finds each insurer in 保険者マスタ other than HCD 0, 888
    ''' and 999 that has a CONTL record. It upserts a DIV 'M' row in 調状況Ｆ, setting the check, print,
    ''' floppy and completion flags to 1 and the others to 0, with today's date and time.
    ''' </summary>
    Private Function 未国FPD2(FD As FPDCLASSck, NENDO As String, TCD As String) As Boolean
        Dim sql As String
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim flg As Boolean = False
        Dim ユーザー As String = ""
        Dim 処理日付 As String = ""
        Dim 処理時刻 As String = ""

        未国FPD2 = False

        処理日付 = DateTime.Now.ToString("yyyy/MM/dd")
        処理時刻 = DateTime.Now.ToString("HH:mm:ss")

        Try
            ' Only columns of 読込選択表 whose year prefix equals the year of NENDO and whose flag is
            ' "1" are processed; 読込処理 builds exactly one such column.
            For i As Integer = 0 To FD.読込選択表.GetLength(1) - 1
                '○年度、保険者の抽出
                If FD.読込選択表(0, i).Substring(0, 4) = System.DateTime.Parse(NENDO).ToString("yyyy") _
                And FD.読込選択表(2, i) = "1" Then
                    'マスタより保険者のHCDを取得
                    sql = ""

                    sql += "SELECT * FROM 保険者マスタ As H"
                    sql += " WHERE TCD = " & Decimal.Parse(FD.読込選択表(1, i))
                    '国データのときは、すべての保険者を対象にする。
                    sql += "   AND HCD<>0"
                    sql += "   AND HCD<>888"
                    sql += "   AND HCD<>999"
                    dr = FD.DBC.ExecuteSql2(sql)
                    If dr.HasRows Then

                        Do Until dr.Read = False

                            ' An insurer that appears in the master but not in the uploaded
                            ' control data is skipped, so its status row is left unchanged.
                            If FD.ワーク有(Integer.Parse(dr("HCD")).ToString("000"), "CONTL", "HCD", "NENDO=" & Date.Parse(NENDO).ToString("yyyyMMdd") &
                                                       " AND TCD=" & Integer.Parse(dr("TCD")).ToString("00")) = True Then
                                '○調状況Ｆ更新
                                sql = ""
                                sql += "UPDATE 調状況Ｆ SET"
                                sql += " 選択Ｆ   = 1"
                                sql += ",前処理Ｆ = 0"
                                sql += ",画面Ｆ   = 1"
                                sql += ",更新Ｆ   = 0"
                                sql += ",ﾁｪｯｸＦ   = 1"
                                sql += ",ﾁｪｯｸ未Ｆ = 0"

                                sql += ",印刷Ｆ   = 1"
                                sql += ",集計Ｆ   = 0"
                                sql += ",ﾌﾛｯﾋﾟｨＦ = 1"
                                sql += ",完了Ｆ   = 1"


                                sql += ",ﾁｪｯｸ日付 = '" & 処理日付 & "'"
                                sql += ",ﾁｪｯｸ時間 = '" & 処理時刻 & "'"

                                sql += ",印刷日付 = '" & 処理日付 & "'"
                                sql += ",印刷時間 = '" & 処理時刻 & "'"

                                sql += " WHERE nendo = '" & NENDO & "'"
                                sql += "   AND tcd   = " & dr("TCD")
                                sql += "   AND hcd   = " & dr("HCD")
                                sql += "   AND DIV   = 'M'"

                                ' This is an upsert: when the UPDATE reports no affected rows, the
                                ' same flag values are inserted as a new row.
                                If CInt(FD.DBC.ExecuteSql5(sql)) <= 0 Then
                                    sql = ""
                                    sql += "INSERT INTO 調状況Ｆ("
                                    sql += "nendo"
                                    sql += ",tcd"
                                    sql += ",hcd"
                                    sql += ",div"
                                    sql += ",選択Ｆ"
                                    sql += ",前処理Ｆ"
                                    sql += ",画面Ｆ"
                                    sql += ",更新Ｆ"
                                    sql += ",ﾁｪｯｸＦ"
                                    sql += ",ﾁｪｯｸ未Ｆ"
                                    sql += ",印刷Ｆ"
                                    sql += ",集計Ｆ"
                                    sql += ",ﾌﾛｯﾋﾟｨＦ"
                                    sql += ",完了Ｆ"
                                    sql += ",ﾁｪｯｸ日付"
                                    sql += ",ﾁｪｯｸ時間"
                                    sql += ",印刷日付"
                                    sql += ",印刷時間"
                                    sql += ") Values ("
                                    sql += "'" & NENDO & "'"
                                    sql += "," & dr("TCD")
                                    sql += "," & dr("HCD")
                                    sql += ",'M'"
                                    sql += ",1"
                                    sql += ",0"
                                    sql += ",1"
                                    sql += ",0"
                                    sql += ",1"
                                    sql += ",0"
                                    sql += ",1"
                                    sql += ",0"
                                    sql += ",1"
                                    sql += ",1"
                                    sql += ",'" & 処理日付 & "'"
                                    sql += ",'" & 処理時刻 & "'"
                                    sql += ",'" & 処理日付 & "'"
                                    sql += ",'" & 処理時刻 & "'"
                                    sql += ")"

                                    If CInt(FD.DBC.ExecuteSql5(sql)) > 0 Then

                                    End If
                                End If
                            End If
                        Loop
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("未国FPD2 " & ex.Message, New Exception)
        Finally
            dr.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Runs the pre-processing for forms 001, 02 and 07 in that order, each for the same year and
    ''' prefecture. A failure is rethrown with "入前処理" in front of the message.
    ''' </summary>
    Private Function 入前処理(FD As FPDCLASSck, NENDO As String, TCD As String) As Boolean
        入前処理 = False
        Try
            Call FD.未FD001前(NENDO, TCD)   'Fの初期設定
            Call FD.未FD02前(NENDO, TCD)
            Call FD.未FD07前(NENDO, TCD)
            入前処理 = True
        Catch ex As Exception
            Throw New Exception("入前処理 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Runs the delete step for forms 001, 02 and 07. 読込処理 calls it after the pre-processing and
    ''' before the expansion, so old rows are cleared before new ones are expanded.
    ''' </summary>
    Private Function 入力削除(FD As FPDCLASSck, NENDO As String, TCD As String) As Boolean
        入力削除 = False

        Try
            FD.未FD001削()
            FD.未FD02削()
            FD.未FD07削()
            入力削除 = True
        Catch ex As Exception
            Throw New Exception("入力削除 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Looks at the file names in the extracted folder, including subfolders, and loads into the
    ''' work arrays only the KEN files that are present. A missing form file is not an error.
    ''' </summary>
    Private Function 入力処理(FD As FPDCLASSck, wPath As String, gFold1 As String) As Boolean
        入力処理 = False
        Try
            Dim warf4 As Integer = 0
            Dim warf6 As Integer = 0
            Dim warf7 As Integer = 0
            Dim warf50 As Integer = 0

            Dim files() As String = IO.Directory.GetFiles(IO.Path.Combine(wPath, gFold1), "*", IO.SearchOption.AllDirectories)
            'OUTファイル数分ループ（振分処理ループ）CMF.ERR
            For f As Integer = 0 To files.Length - 1

                ' The file name alone decides which loader runs; names other than these four are
                ' ignored.
                Select Case IO.Path.GetFileName(files(f))
                    Case "CM00100.KEN"
                        warf4 = 1
                    Case "CM02000.KEN"
                        warf6 = 1
                    Case "CM07000.KEN"
                        warf7 = 1
                    Case "CMK1000.KEN"
                        warf50 = 1
                End Select
            Next

            ' The loaders run in a fixed order; the control table built later reads 繰入金額WK, so
            ' CMK1000.KEN is what defines the insurers.
            If warf4 = 1 Then
                Call FD.未001国WKIN(IO.Path.Combine(wPath, gFold1, "CM00100.KEN"))
            End If
            If warf6 = 1 Then
                Call FD.未02国WKIN(IO.Path.Combine(wPath, gFold1, "CM02000.KEN"))
            End If
            If warf7 = 1 Then
                Call FD.未07国WKIN(IO.Path.Combine(wPath, gFold1, "CM07000.KEN"))
            End If
            If warf50 = 1 Then
                Call FD.未繰入国WKIN(IO.Path.Combine(wPath, gFold1, "CMK1000.KEN"))
            End If
            入力処理 = True
            'OUTファイル数分ループ（振分処理ループ）エンド

        Catch ex As Exception
            Throw New Exception("入力処理 " & ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Builds FD.CONTL with one record per distinct insurer number (column 2) found in 繰入金額WK.
    ''' Reading stops at the first row whose prefecture column (1) is empty. Each record gets its
    ''' key, year, prefecture, insurer, zeroed flags 6 to 104 and selection flag 106 = "0".
    ''' </summary>
    Private Function 未FCNTL2(ByRef FD As FPDCLASSck) As Boolean
        Dim gCNTL As Integer = 0

        Dim datMax As Integer = 500
        Dim dat(datMax) As String

        未FCNTL2 = False

        FD.CONTL = Nothing
        Try

            For i As Integer = 0 To FD.繰入金額WK.GetLength(1) - 1
                If FD.繰入金額WK(1, i) = Nothing _
                   OrElse FD.繰入金額WK(1, i) = "" Then Exit For

                '○重複のチェック
                Dim okCHK As Boolean = False
                Dim CHK As Integer = 0

                ' dat lists the insurer numbers seen so far, with up to 501 entries. A match sets
                ' okCHK; otherwise the first empty slot takes the new number and the row is added
                ' as a new record.
                Do Until 1 = 2
                    If dat(CHK) = FD.繰入金額WK(2, i) Then
                        okCHK = True
                        Exit Do
                    ElseIf dat(CHK) = "" Then
                        dat(CHK) = FD.繰入金額WK(2, i)
                        Exit Do
                    End If
                    CHK += 1
                    If CHK > datMax Then Exit Do
                Loop
                '○重複なし
                If okCHK = False Then
                    ' The first record uses column 0. Later ones grow the second dimension by one,
                    ' because ReDim Preserve can change only the last dimension; so fields run
                    ' along the first index and records along the second.
                    If FD.CONTL Is Nothing Then
                        ReDim FD.CONTL(200, 0)
                    Else
                        ReDim Preserve FD.CONTL(200, FD.CONTL.GetLength(1))
                        gCNTL += 1
                    End If
                    ' The key is "CTL01" + two-digit year + two-digit prefecture + three-digit
                    ' insurer; prefecture 7 and insurer 12 give "CTL01" & yy & "07012".
                    FD.CONTL(0, gCNTL) = "CTL01" & System.DateTime.Parse(年度_SV.Value).ToString("yy") & Val(FD.繰入金額WK(1, i)).ToString("00") & Val(FD.繰入金額WK(2, i)).ToString("000")
                    FD.CONTL(1, gCNTL) = System.DateTime.Parse(年度_SV.Value).ToString("yyyyMMdd")
                    FD.CONTL(2, gCNTL) = Val(FD.繰入金額WK(1, i)).ToString("00")
                    FD.CONTL(3, gCNTL) = Val(FD.繰入金額WK(2, i)).ToString("000")

                    FD.CONTL(4, gCNTL) = ""
                    FD.CONTL(5, gCNTL) = ""
                    ' Fields 6 to 104 start at "0". 未FCNTL3 later sets 6, 7 and 8 to "1" for the
                    ' forms present, and 106 is the selection flag that CNTLフラグ sets.
                    For j As Integer = 6 To 104
                        FD.CONTL(j, gCNTL) = "0"
                    Next
                    FD.CONTL(105, gCNTL) = ""
                    FD.CONTL(106, gCNTL) = "0"
                End If
            Next
            'CTL01==========================================================================

        Catch ex As Exception
            Throw New Exception("未FCNTL2" & " " & ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' For each CONTL record, sets field 6, 7 or 8 to "1" when the transfer-amount, form 2 or form
    ''' 7 work data holds rows for that insurer and prefecture.
    ''' </summary>
    Private Function 未FCNTL3(ByRef FD As FPDCLASSck) As Boolean
        未FCNTL3 = False

        Try
            For i As Integer = 0 To FD.CONTL.GetLength(1) - 1
                If FD.CONTL(1, i) = Nothing _
                   OrElse FD.CONTL(1, i) = "" Then Exit For

                With FD
                    ' ワーク有 is passed the insurer number, a work table, the field to match and a
                    ' prefecture condition; a True result records that this form was supplied.
                    If .ワーク有(.CONTL(3, i), "繰入金額WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, i)) = True Then
                        FD.CONTL(6, i) = "1"
                    End If
                    If .ワーク有(.CONTL(3, i), "様式2MWK", "保険者番号", "都道府県番号=" & FD.CONTL(2, i)) = True Then
                        FD.CONTL(7, i) = "1"
                    End If
                    If .ワーク有(.CONTL(3, i), "様式7MWK", "保険者番号", "都道府県番号=" & FD.CONTL(2, i)) = True Then
                        FD.CONTL(8, i) = "1"
                    End If
                End With
            Next
            未FCNTL3 = True
            'CTL01==========================================================================

        Catch ex As Exception
            Throw New Exception("未FCNTL3" & " " & ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Takes the year, prefecture and flag from the first column of 読込選択表 and copies the flag into
    ''' field 106 of every CONTL record with that year and prefecture. 処理件数 grows by one per CONTL
    ''' record whenever the flag is "1", so with the flag 読込処理 sets it equals the number of records.
    ''' </summary>
    Private Function CNTLフラグ(ByRef FD As FPDCLASSck, ByRef 処理件数 As Integer) As Boolean
        CNTLフラグ = False

        Dim NENDO As String = FD.読込選択表(0, 0)
        Dim TCD As String = FD.読込選択表(1, 0)
        Dim flg As String = FD.読込選択表(2, 0)
        処理件数 = 0
        Try
            For i As Integer = 0 To FD.CONTL.GetLength(1) - 1
                ' The year in 読込選択表 (yyyyMMdd) and CONTL field 1 share the same format, and both
                ' prefectures are padded to two digits, so a plain string comparison works.
                If FD.CONTL(1, i) = NENDO And
                   FD.CONTL(2, i) = TCD Then

                    FD.CONTL(106, i) = flg
                End If
                If flg = "1" Then
                    処理件数 += 1
                End If
            Next

            CNTLフラグ = True
        Catch ex As Exception
            Throw New Exception("CNTLフラグ " & ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' After output, copies the floppy flag into 完了Ｆ on the prefecture's own status row (HCD 0, DIV
    ''' 'M') in 調状県Ｆ for the year.
    ''' </summary>
    Private Function 未SKFD(FD As FPDCLASSck, NENDO As String, TCD As String) As Boolean
        Dim sql As String
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing

        未SKFD = False

        Dim 処理日付 As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim 処理時刻 As String = DateTime.Now.ToString("HH:mm:ss")

        Try
            '調Ｆ存在チェック
            sql = ""
            sql += "SELECT * FROM 調状県Ｆ"
            sql += " WHERE NENDO = '" & NENDO & "'"
            sql += "   AND TCD   =  " & Val(TCD)
            sql += "   AND HCD   =  0"
            sql += "   AND DIV   =  'M'"
            dr = FD.DBC.ExecuteSql2(sql)
            If dr.HasRows Then
                Do Until dr.Read = False
                    sql = ""
                    sql += "UPDATE 調状県Ｆ SET "
                    ' 完了Ｆ takes the value of ﾌﾛｯﾋﾟｨＦ read from the same row, so a row is marked
                    ' complete only if its floppy output flag is already set.
                    sql += " 完了Ｆ   = " & dr("ﾌﾛｯﾋﾟｨＦ")
                    sql += " WHERE NENDO = '" & dr("NENDO") & "'"
                    sql += "   AND TCD   =  " & dr("TCD")
                    sql += "   AND HCD   =  " & dr("HCD")
                    sql += "   AND DIV   =  'M'"

                    FD.DBC.ExecuteSql5(sql)

                Loop
            End If

            未SKFD = True
        Catch ex As Exception
            Throw New Exception("未SKFD " & ex.Message, ex)
        Finally
            dr.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' For each selected CONTL record, resets the 未就有無表 row of that year, prefecture and insurer
    ''' (FLG01 to FLG50 and TOTAL to 0), or inserts a zeroed row when none exists, so 未AN国更 always
    ''' has a row to update.
    ''' </summary>
    Private Function 未AN国作(FD As FPDCLASSck, NENDO As String, TCD As String) As Boolean
        Dim sql As String = ""

        未AN国作 = False

        Dim 処理日付 As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim 処理時刻 As String = DateTime.Now.ToString("HH:mm:ss")

        Try
            For i As Integer = 0 To FD.読込選択表.GetLength(1) - 1
                If FD.読込選択表(0, i) = Nothing _
                OrElse FD.読込選択表(0, i) = "" Then Exit For

                If FD.読込選択表(0, i).Substring(0, 4) = System.DateTime.Parse(NENDO).ToString("yyyy") And
                   FD.読込選択表(2, i) = "1" Then

                    For j As Integer = 0 To FD.CONTL.GetLength(1) - 1
                        If FD.読込選択表(0, i) = Nothing _
                        OrElse FD.読込選択表(0, i) = "" Then Exit For

                        If FD.読込選択表(0, i) = FD.CONTL(1, j) And
                            FD.読込選択表(1, i) = FD.CONTL(2, j) And
                            FD.CONTL(106, j) = "1" Then
                            '地域形態Ｆ
                            sql = ""
                            ' The SET list starts with FLG01 and the loop adds FLG02 to FLG50,
                            ' each with a leading comma.
                            sql += "UPDATE 未就有無表 SET"
                            sql += " FLG01 = 0"
                            For a As Integer = 2 To 50
                                sql += ",FLG" & a.ToString("00") & "=0"
                            Next

                            sql += ",TOTAL = 0"

                            sql += " WHERE NENDO = '" & NENDO & "'"
                            sql += "   AND tcd   = " & Decimal.Parse(FD.CONTL(2, j))
                            sql += "   AND hcd   = " & Decimal.Parse(FD.CONTL(3, j))
                            ' When the UPDATE affects no rows, the row is inserted with the same
                            ' 50 zero flags and a zero TOTAL.
                            If CInt(FD.DBC.ExecuteSql5(sql)) <= 0 Then
                                sql = ""
                                sql += "INSERT INTO 未就有無表("
                                sql += "nendo"
                                sql += ",tcd"
                                sql += ",hcd"
                                For a As Integer = 1 To 50
                                    sql += ",FLG" & a.ToString("00")
                                Next
                                sql += ",TOTAL"
                                sql += ") Values ("
                                sql += "'" & NENDO & "'"
                                sql += "," & Decimal.Parse(FD.CONTL(2, j))
                                sql += "," & Decimal.Parse(FD.CONTL(3, j))
                                For a As Integer = 1 To 50
                                    sql += ",0"
                                Next
                                sql += ",0)"

                                If CInt(FD.DBC.ExecuteSql5(sql)) > 0 Then

                                End If


                            End If
                        End If
                    Next

                End If
            Next
            未AN国作 = True
        Catch ex As Exception
            Throw New Exception("未AN国作 " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Works out the positions of NENDO, TCD, HCD and SEL in the CONTL layout from FD.FDWFLD. Then,
    ''' for each selected record, it sets FLG01 to FLG03 in 未就有無表 to whether 繰入金額, 様式2M and 様式7M
    ''' hold rows for that insurer, clears FLG04 to FLG50, and sets TOTAL to their sum.
    ''' </summary>
    Private Function 未AN国更(FD As FPDCLASSck) As Boolean
        Dim sql As String
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim cntlFld(4) As Integer
        Dim ctlW As Integer = 0
        Dim delData() As String = Nothing
        Dim datSearch(4) As String
        Dim wkDate As String = ""

        未AN国更 = False

        Dim 処理日付 As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim 処理時刻 As String = DateTime.Now.ToString("HH:mm:ss")

        datSearch(0) = "NENDO"
        datSearch(1) = "TCD"
        datSearch(2) = "HCD"
        datSearch(3) = "SEL"

        ' FDWFLD row with "CONTL" in column 0 holds the comma-separated field list for the CONTL
        ' work table in column 1. If no row matches, ctlW stays 0.
        For z As Integer = 0 To FD.FDWFLD.GetLength(0) - 1
            If FD.FDWFLD(z, 0) = "CONTL" Then
                ctlW = z
                Exit For
            End If
        Next
        ' Quotes are removed from each field name before matching. A name that is not found leaves
        ' its cntlFld entry at 0.
        delData = Split(FD.FDWFLD(ctlW, 1), ",")
        For y As Integer = 0 To delData.Length - 1
            delData(y) = delData(y).Replace("""", "")   'ダブルクォート""削除
            For cnt As Integer = 0 To 3
                If delData(y) = datSearch(cnt) Then
                    cntlFld(cnt) = y
                End If
            Next

        Next

        Try
            ' Stops at the first record with an empty key, since the array may be larger than the
            ' part that was filled.
            For i As Integer = 0 To FD.CONTL.GetLength(1) - 1
                If FD.CONTL(0, i) Is Nothing _
                   OrElse FD.CONTL(0, i) = "" Then Exit For
                If FD.CONTL(cntlFld(3), i) = "1" Then
                    sql = ""
                    sql += "SELECT "
                    ' Each EXISTS subquery is correlated with the outer 未就有無表 row through its
                    ' NENDO, TCD and HCD columns and gives 1 or 0 per form.
                    sql += " CASE (EXISTS(SELECT 保険者番号 FROM 繰入金額 " &
                                       " WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG01"
                    sql += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式2M   " &
                                       " WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG02"
                    sql += ",CASE (EXISTS(SELECT 保険者番号 FROM 様式7M   " &
                                       " WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG03"
                    sql += " FROM 未就有無表"
                    ' The yyyyMMdd year is turned into yyyy/MM/dd, so "20210101" becomes
                    ' "2021/01/01", the form stored in NENDO.
                    wkDate = FD.CONTL(cntlFld(0), i).Substring(0, 4) & "/" & FD.CONTL(cntlFld(0), i).Substring(4, 2) & "/" & FD.CONTL(cntlFld(0), i).Substring(6, 2)
                    sql += " WHERE NENDO = '" & wkDate & "'"
                    sql += "   AND TCD   =  " & FD.CONTL(cntlFld(1), i)
                    sql += "   AND HCD   =  " & FD.CONTL(cntlFld(2), i)

                    ' The previous reader is closed before the next query opens a new one on the
                    ' same connection.
                    If dr IsNot Nothing Then dr.Dispose()
                    dr = FD.DBC.ExecuteSql2(sql)
                    If dr.HasRows Then
                        Do Until dr.Read = False
                            sql = ""
                            sql += "UPDATE 未就有無表 SET "
                            sql += " FLG01 = " & dr("FLG01")
                            sql += ",FLG02 = " & dr("FLG02")
                            sql += ",FLG03 = " & dr("FLG03")
                            sql += ",FLG04 = 0"
                            sql += ",FLG05 = 0"
                            sql += ",FLG06 = 0"
                            sql += ",FLG07 = 0"
                            sql += ",FLG08 = 0"
                            sql += ",FLG09 = 0"
                            sql += ",FLG10 = 0"
                            sql += ",FLG11 = 0"
                            sql += ",FLG12 = 0"
                            sql += ",FLG13 = 0"
                            sql += ",FLG14 = 0"
                            sql += ",FLG15 = 0"
                            sql += ",FLG16 = 0"
                            sql += ",FLG17 = 0"
                            sql += ",FLG18 = 0"
                            sql += ",FLG19 = 0"
                            sql += ",FLG20 = 0"
                            sql += ",FLG21 = 0"
                            sql += ",FLG22 = 0"
                            sql += ",FLG23 = 0"
                            sql += ",FLG24 = 0"
                            sql += ",FLG25 = 0"
                            sql += ",FLG26 = 0"
                            sql += ",FLG27 = 0"
                            sql += ",FLG28 = 0"
                            sql += ",FLG29 = 0"
                            sql += ",FLG30 = 0"
                            sql += ",FLG31 = 0"
                            sql += ",FLG32 = 0"
                            sql += ",FLG33 = 0"
                            sql += ",FLG34 = 0"
                            sql += ",FLG35 = 0"
                            sql += ",FLG36 = 0"
                            sql += ",FLG37 = 0"
                            sql += ",FLG38 = 0"
                            sql += ",FLG39 = 0"
                            sql += ",FLG40 = 0"
                            sql += ",FLG41 = 0"
                            sql += ",FLG42 = 0"
                            sql += ",FLG43 = 0"
                            sql += ",FLG44 = 0"
                            sql += ",FLG45 = 0"
                            sql += ",FLG46 = 0"
                            sql += ",FLG47 = 0"
                            sql += ",FLG48 = 0"
                            sql += ",FLG49 = 0"
                            sql += ",FLG50 = 0"
                            ' In VB, + binds tighter than &, so the three flags are added before
                            ' being appended: flags 1, 0, 1 give "TOTAL = 2".
                            sql += ",TOTAL  = " & dr("FLG01") + dr("FLG02") + dr("FLG03")

                            wkDate = FD.CONTL(cntlFld(0), i).Substring(0, 4) & "/" & FD.CONTL(cntlFld(0), i).Substring(4, 2) & "/" & FD.CONTL(cntlFld(0), i).Substring(6, 2)

                            sql += " WHERE NENDO = '" & wkDate & "'"

                            sql += "   AND TCD   =  " & FD.CONTL(cntlFld(1), i)
                            sql += "   AND HCD   =  " & FD.CONTL(cntlFld(2), i)

                            If CInt(FD.DBC.ExecuteSql5(sql)) > 0 Then

                            End If
                        Loop
                    End If
                End If
            Next

        Catch ex As Exception
            Throw New Exception("未AN国更 " & ex.Message, ex)
        Finally
            dr.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as 未AN国作, for 未様式選択表: for each selected CONTL record, the three form flags,
    ''' 様式合計 and 最終様式 are reset, or a zeroed row is inserted when the UPDATE affects nothing.
    ''' </summary>
    Private Function 未様国作(FD As FPDCLASSck, NENDO As String, TCD As String) As Boolean
        Dim sql As String = ""
        未様国作 = False

        Dim 処理日付 As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim 処理時刻 As String = DateTime.Now.ToString("HH:mm:ss")

        Try
            For i As Integer = 0 To FD.読込選択表.GetLength(1) - 1
                If FD.読込選択表(0, i) = Nothing _
                OrElse FD.読込選択表(0, i) = "" Then Exit For

                If FD.読込選択表(0, i).Substring(0, 4) = System.DateTime.Parse(NENDO).ToString("yyyy") And
                   FD.読込選択表(2, i) = "1" Then

                    For j As Integer = 0 To FD.CONTL.GetLength(1) - 1
                        If FD.読込選択表(0, i) = Nothing _
                        OrElse FD.読込選択表(0, i) = "" Then Exit For

                        If FD.読込選択表(0, i) = FD.CONTL(1, j) And
                            FD.読込選択表(1, i) = FD.CONTL(2, j) And
                            FD.CONTL(106, j) = "1" Then
                            '地域形態Ｆ
                            sql = ""
                            sql += "UPDATE 未様式選択表 SET"

                            sql += " Y繰入金額 = 0"
                            sql += ",Y02       = 0"
                            sql += ",Y07       = 0"

                            sql += ",様式合計 = 0"
                            sql += ",最終様式 = ''"

                            sql += " WHERE NENDO = '" & NENDO & "'"
                            sql += "   AND tcd   = " & Decimal.Parse(FD.CONTL(2, j))
                            sql += "   AND hcd   = " & Decimal.Parse(FD.CONTL(3, j))
                            ' A zero or negative affected-row count means no row existed for this
                            ' insurer, so a zeroed one is inserted.
                            If CInt(FD.DBC.ExecuteSql5(sql)) <= 0 Then
                                sql = ""
                                sql += "INSERT INTO 未様式選択表("
                                sql += "nendo"
                                sql += ",tcd"
                                sql += ",hcd"

                                sql += ",Y繰入金額"
                                sql += ",Y02"
                                sql += ",Y07"
                                sql += ",様式合計"
                                sql += ",最終様式"
                                sql += ") Values ("
                                sql += "'" & NENDO & "'"
                                sql += "," & Decimal.Parse(FD.CONTL(2, j))
                                sql += "," & Decimal.Parse(FD.CONTL(3, j))

                                sql += ",0"
                                sql += ",0"
                                sql += ",0"
                                sql += ",0"
                                sql += ",'')"
                                If CInt(FD.DBC.ExecuteSql5(sql)) > 0 Then

                                End If


                            End If
                        End If
                    Next

                End If
            Next
            未様国作 = True
        Catch ex As Exception
            Throw New Exception("未様国作 " & ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Copies every 未就有無表 row of the year into 未様式選択表: FLG01 to FLG03 become Y繰入金額, Y02 and Y07,
    ''' their sum becomes 様式合計, and 最終様式 names the highest form present.
    ''' </summary>
    Private Function 未様国更(FD As FPDCLASSck, NENDO As String) As Boolean
        Dim sql As String
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing

        未様国更 = False

        Dim 処理日付 As String = DateTime.Now.ToString("yyyy/MM/dd")
        Dim 処理時刻 As String = DateTime.Now.ToString("HH:mm:ss")

        Try
            sql = ""
            sql += "SELECT * FROM 未就有無表"
            sql += " WHERE NENDO = '" & NENDO & "'"

            dr = FD.DBC.ExecuteSql2(sql)
            If dr.HasRows Then
                Do Until dr.Read = False
                    sql = ""
                    sql += "UPDATE 未様式選択表 SET "
                    sql += " Y繰入金額 = " & dr("FLG01")
                    sql += ",Y02       = " & dr("FLG02")
                    sql += ",Y07       = " & dr("FLG03")
                    ' The flags are added before being appended, as in 未AN国更; flags 1, 1, 0 give
                    ' 様式合計 2.
                    sql += ",様式合計  = " & dr("FLG01") + dr("FLG02") + dr("FLG03")
                    ' Form 7 takes precedence over form 2, which takes precedence over the
                    ' transfer amount: flags 1, 1, 0 give 'Y02', 1, 0, 1 give 'Y07', and all zero
                    ' give an empty string.
                    sql += ",最終様式  = " & If(dr("FLG03") = 1, "'Y07'", If(dr("FLG02") = 1, "'Y02'", If(dr("FLG01") = 1, "'Y繰'", "''")))
                    sql += " WHERE NENDO = '" & dr("NENDO") & "'"
                    sql += "   AND TCD   =  " & dr("TCD")
                    sql += "   AND HCD   =  " & dr("HCD")

                    If CInt(FD.DBC.ExecuteSql5(sql)) > 0 Then

                    End If
                Loop
            End If

            未様国更 = True
        Catch ex As Exception
            Throw New Exception("未様国更 " & ex.Message, ex)
        Finally
            dr.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' For each selected year and prefecture, sets every flag on the prefecture's own row in 調状県Ｆ
    ''' (HCD 0, DIV 'M') to 1 with today's date and time, inserting the row if missing. 処理件数 counts
    ''' the rows updated or inserted, and 読込処理 commits only when it is positive.
    ''' </summary>
    Private Function 未SK国作(FD As FPDCLASSck, NENDO As String, ByRef 処理件数 As Integer) As Boolean
        Dim sql As String = ""
        Dim 処理日付 As String = ""
        Dim 処理時刻 As String = ""

        未SK国作 = False
        処理日付 = DateTime.Now.ToString("yyyy/MM/dd")
        処理時刻 = DateTime.Now.ToString("HH:mm:ss")

        処理件数 = 0
        Try
            For i As Integer = 0 To FD.読込選択表.GetLength(1) - 1
                If FD.読込選択表(0, i) = Nothing _
                OrElse FD.読込選択表(0, i) = "" Then Exit For

                If FD.読込選択表(0, i).Substring(0, 4) = System.DateTime.Parse(NENDO).ToString("yyyy") And
                   FD.読込選択表(2, i) = "1" Then
                    '○調状県Ｆの更新（集計ﾌﾗｸﾞ以外をON
                    sql = ""
                    sql += "UPDATE 調状県Ｆ SET "
                    sql += " 保険者Ｆ = 1"
                    sql += ",ﾁｪｯｸＦ   = 1"
                    sql += ",集計Ｆ   = 1"
                    sql += ",印刷Ｆ   = 1"
                    sql += ",ﾌﾛｯﾋﾟｨＦ = 1"
                    sql += ",完了Ｆ   = 1"

                    sql += ",ﾁｪｯｸ日付  = '" & 処理日付 & "'"
                    sql += ",ﾁｪｯｸ時間  = '" & 処理時刻 & "'"
                    sql += ",印刷日付  = '" & 処理日付 & "'"
                    sql += ",印刷時間  = '" & 処理時刻 & "'"

                    sql += " WHERE NENDO = '" & NENDO & "'"
                    sql += "   AND TCD   =  " & Decimal.Parse(FD.読込選択表(1, i))
                    sql += "   AND HCD   =  0"
                    sql += "   AND DIV   =  'M'"

                    ' A positive count means an existing row was updated; otherwise the row is
                    ' inserted, and the count grows only if the insert affects a row.
                    Dim retCode As Integer = FD.DBC.ExecuteSql5(sql)
                    If retCode > 0 Then
                        処理件数 += 1
                    End If
                    If retCode <= 0 Then
                        sql = ""
                        sql += "INSERT INTO 調状県Ｆ ("
                        sql += " NENDO"
                        sql += ",TCD"
                        sql += ",HCD"
                        sql += ",DIV"
                        sql += ",保険者Ｆ"
                        sql += ",ﾁｪｯｸＦ"
                        sql += ",集計Ｆ"
                        sql += ",印刷Ｆ"
                        sql += ",ﾌﾛｯﾋﾟｨＦ"
                        sql += ",完了Ｆ"
                        sql += ",ﾁｪｯｸ日付"
                        sql += ",ﾁｪｯｸ時間"
                        sql += ",印刷日付"
                        sql += ",印刷時間"
                        sql += ") Values ("
                        sql += " '" & NENDO & "'"
                        sql += "," & Decimal.Parse(FD.読込選択表(1, i))
                        sql += ",0"
                        sql += ",'M'"
                        sql += ",1"
                        sql += ",1"
                        sql += ",1"
                        sql += ",1"
                        sql += ",1"
                        sql += ",1"
                        sql += ",'" & 処理日付 & "'"
                        sql += ",'" & 処理時刻 & "'"
                        sql += ",'" & 処理日付 & "'"
                        sql += ",'" & 処理時刻 & "'"
                        sql += ")"

                        If CInt(FD.DBC.ExecuteSql5(sql)) > 0 Then
                            処理件数 += 1
                        End If

                    End If
                End If
            Next

            未SK国作 = True
        Catch ex As Exception
            Throw New Exception("未SK国作 " & ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Returns 1 when the system lock table holds, for this prefecture and the logged-in user's
    ''' HCD, a lock year whose 1 January is on or after the login year. MIENAI_SET_FIRST then
    ''' disables restore. Any exception also returns 1, so restore is disabled whenever the lock
    ''' cannot be read.
    ''' </summary>
    Protected Function SysLock_Get() As Integer     'add 2020/12/24
        Dim CmDB As New OdbcDbIf
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strYM As String = ""

        SysLock_Get = 0

        Try
            CmDB.ConnectKyo("klkyo", "<db-user>", "<db-password>", -1)
            strSQL = ""
            strSQL += " select"
            strSQL += " ELNORIX_YM"
            strSQL += " from KLSYSLOCK"
            strSQL += " where ELNORIX = 1"
            strSQL += "   and TCD = " & Val(TCD_SV.Value)
            ' The user's HCD is found by a subquery on KLUSER by login ID. Single quotes in the ID
            ' are doubled so they stay inside the string literal.
            strSQL += "   and HCD = (select HCD from KLUSER where ID = '" & userid.Value.Replace("'", "''") & "')"
            strSQL += ";"

            dr = CmDB.ExecuteSql2(strSQL, -1)

            If dr.HasRows Then
                dr.Read()
                If Not IsDBNull(dr.Item("ELNORIX_YM")) Then
                    ' The column holds a year; "/01/01" is appended to make a date to compare with
                    ' gﾈﾝﾄﾞ. A NULL or unparsable value gives 0.
                    strYM = dr.Item("ELNORIX_YM") & "/01/01"
                Else
                    strYM = ""
                End If
                If Not IsDate(strYM) Then
                    SysLock_Get = 0
                ElseIf Date.Parse(strYM) >= gﾈﾝﾄﾞ Then
                    SysLock_Get = 1
                Else
                    SysLock_Get = 0
                End If
            Else
                SysLock_Get = 0
            End If

        Catch ex As Exception
            ' On any exception the function returns 1, so a database error counts as locked.
            SysLock_Get = 1
        Finally
            If dr IsNot Nothing Then dr.Dispose()
            CmDB.Dispose()
            CmDB.Disconnect()
        End Try
    End Function
    ''' <summary>
    ''' Adds KAZU years, months or days to pDate, as chosen by pYM ("Y", "M" or "D"), and returns
    ''' the result as DateTime.ToString text in the current culture, time included. An empty pDate
    ''' is returned unchanged, and any other pYM returns the parsed date unshifted.
    ''' </summary>
    Public Function HIdukeWA(pDate As String, KAZU As String, pYM As String) As String
        HIdukeWA = pDate
        Try
            If pDate = "" Then Exit Function
            ' Exactly eight characters are taken as yyyyMMdd, and slashes are inserted so
            ' DateTime.Parse can read the value.
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If
            Dim NewDATE As DateTime = DateTime.Parse(pDate)
            ' KAZU is a string and is converted to a number for AddYears and AddMonths; a
            ' non-numeric value throws and is rethrown with the "HizukeWa" prefix.
            If pYM = "Y" Then NewDATE = NewDATE.AddYears(KAZU)
            If pYM = "M" Then NewDATE = NewDATE.AddMonths(KAZU)
            If pYM = "D" Then NewDATE = NewDATE.AddDays(CInt(KAZU))
            pDate = NewDATE.ToString
            HIdukeWA = pDate
        Catch ex As Exception
            Throw New Exception("HizukeWa " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Runs the check routine of ClsCheck for one year and prefecture: the error work table is
    ''' cleared first, the year and prefecture are set, and SELSET runs before Close. Failures are
    ''' rethrown with the method name in front.
    ''' </summary>
    Private Function 全保チェック(ByVal NENDO As String, ByVal TCD As String, Fuk As Integer) As Boolean
        Dim blnKubun As String = Nothing
        Dim ErrCode As String = Nothing
        Dim ErrMsg As String = ""
        Dim DB As New OdbcDbIf
        Dim strSQL As String = Nothing
        Dim dt As New DataTable("errmast")
        Dim bOpen As Boolean = False

        全保チェック = False

        Try
            Dim CHK As New ClsCheck
            CHK.Open()
            '共通ワーク：ＥＲＲＯＲワーク削除
            CHK.ERRW削()

            CHK.gﾈﾝﾄﾞ = NENDO
            CHK.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = TCD

            ' SELSET runs only after gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ are set, since those two values
            ' define what it works on.
            Call CHK.SELSET()

            Call CHK.Close()

            全保チェック = True
        Catch ex As Exception
            Throw New Exception("全保チェック " & ex.Message, ex)
        Finally
            If bOpen = True Then
                DB.Disconnect()
            End If
        End Try

    End Function

#End Region


End Class
