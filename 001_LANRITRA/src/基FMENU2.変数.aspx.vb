Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.OleDb
Imports System.IO                                     'ディレクトリー情報

Partial Public Class 基FMENU2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' A new page object is built for every request, so this flag and every g field below start
    ''' again at their initial values on each postback. Only the hidden fields at the end carry
    ''' values from one request to the next.
    ''' </summary>
    Dim SKIP_FLG As Boolean = False

    Dim guserid As String = ""

    ''' <summary>
    ''' Zero doubles as the not-yet-set value for these numbers, so a real value of 0 cannot be told
    ''' apart from one never assigned.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer = 0
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer = 0
    ''' <summary>
    ''' New Date() is the smallest Date value, so an unset year-month or year compares earlier than
    ''' any real one.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date = New Date()
    Dim gﾈﾝﾄﾞ As Date = New Date()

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
    Dim gchkkey As String = ""
    ''' <summary>
    ''' The declared bound is the top index, so this holds nine entries, 0 through 8, each Nothing
    ''' until set.
    ''' </summary>
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct
    Dim gCHK As String = ""
    Dim gopt3 As String = ""
    ''' <summary>
    ''' This is declared without bounds, so it is Nothing until ReDim sizes it. Reading its length
    ''' or an element before that throws.
    ''' </summary>
    Dim UPFILE() As tag_FILE

    Const ERROR_READ_ONLY As Long = 32774   ' 読み取り専用ファイルです。
    Const ERROR_USER_SKIP As Long = 32775   ' ユーザが中止しました。
    Const ERROR_UNKNOWN_TYPE As Long = 32776    ' 未知の圧縮方式です。
    Const ERROR_METHOD As Long = 32777  ' このメソッドは未対応です。
    Const ERROR_PASSWORD_FILE As Long = 32778   ' パスワードファイルを読み込めません。
    Const ERROR_VERSION As Long = 32779 ' バージョンが正しくありません。
    Const ERROR_FILE_CRC As Long = 32780    ' CRC チェックでエラーが発生しました。
    Const ERROR_FILE_OPEN As Long = 32781   ' ファイルを開くことが出来ません。
    Const ERROR_MORE_FRESH As Long = 32782  ' より新しいファイルが存在します。
    Const ERROR_NOT_EXIST As Long = 32783   ' 対象ファイルがありません。
    Const ERROR_ALREADY_EXIST As Long = 32784   ' すでに同じ名前のファイルがあります。
    Const ERROR_TOO_MANY_FILES As Long = 32785  ' ファイル数が多すぎます。

    ''' <summary>
    ''' This small block uses its own values 1 to 5 and does not overlap the 32773 run. The &amp;
    ''' suffix makes each one a Long literal, so these have the same type as the codes declared As
    ''' Long.
    ''' </summary>
    Const ERROR_FILE_NOTFOUND = 1&      ' 必要なファイルが見つかりません。
    Const ERROR_NOT_INSTALL = 2&        ' 正しくインストールされていません。
    Const ERROR_PROSESS_DOING = 3&      ' すでに起動しています。
    Const ERROR_NOT_ARC = 4&            ' 書庫名を指定してください。
    Const ERROR_NOT_CMD = 5&            ' コマンド名を指定してください。

    ''' <summary>
    ''' The run picks up at 32786, right after ERROR_TOO_MANY_FILES, so the block above does not
    ''' break it.
    ''' </summary>
    Const ERROR_MAKEDIRECTORY As Long = 32786   ' ディレクトリを作成できません。
    Const ERROR_CANNOT_WRITE As Long = 32787    ' ファイルに書き込めません。
    Const ERROR_HUFFMAN_CODE As Long = 32788    ' Huffman Code が正しくありません。
    Const ERROR_COMMENT_HEADER As Long = 32789  ' コメントヘッダが正しくありません。
    Const ERROR_HEADER_CRC As Long = 32790  ' ヘッダに CRC エラーが発生しました。
    Const ERROR_HEADER_BROKEN As Long = 32791   ' ヘッダ部分が壊れています。
    Const ERROR_ARC_FILE_OPEN As Long = 32792   ' 書庫を開くことが出来ません。対象ファイルが見つかりません。
    Const ERROR_NOT_ARC_FILE As Long = 32793    ' 書庫ではないか壊れたアーカイブファイルです。
    Const ERROR_CANNOT_READ As Long = 32794 ' 読み込みエラーです。
    Const ERROR_FILE_STYLE As Long = 32795  ' ファイル形式が違います。
    Const ERROR_COMMAND_NAME As Long = 32796    ' コマンド名が正しくありません。
    Const ERROR_MORE_HEAP_MEMORY As Long = 32797    ' ヒープメモリが不足しています。
    Const ERROR_ENOUGH_MEMORY As Long = 32798   ' メモリを確保できませんでした。
    Const ERROR_ALREADY_RUNNING As Long = 32799 ' Harc は既に起動しています。この SFX の処理は中止します。
    Const ERROR_USER_CANCEL As Long = 32800 ' ユーザが中止しました。
    Const ERROR_HARC_ISNOT_OPENED As Long = 32801   ' Harc を初期化していません。
    Const ERROR_NOT_SEARCH_MODE As Long = 32802 ' 検索モードではありません。
    Const ERROR_NOT_SUPPORT As Long = 32803 ' 未対応の機能です。
    Const ERROR_TIME_STAMP As Long = 32804  ' 時刻情報が異常です。
    Const ERROR_TMP_OPEN As Long = 32805    ' 一時ファイルが開けません。
    Const ERROR_LONG_FILE_NAME As Long = 32806  ' ファイル名が長すぎます。
    Const ERROR_ARC_READ_ONLY As Long = 32807   ' 書庫が読み込み専用です。
    Const ERROR_SAME_NAME_FILE As Long = 32808  ' 同名ファイルが存在します。
    Const ERROR_NOT_FIND_ARC_FILE As Long = 32809   ' 書庫が見つかりません。
    Const ERROR_RESPONSE_READ As Long = 32810   ' レスポンスファイルが読み込めません。
    Const ERROR_NOT_FILENAME As Long = 32811    ' ファイル名を指定してください。
    Const ERROR_TMP_COPY As Long = 32812    ' 一時ファイルからのコピーに失敗しました。
    Const ERROR_EOF As Long = 32813 ' End of File の検出
    Const ERROR_ADD_TO_LARC As Long = 32814 ' Add mode でテンポラリファイルにコピーできない時
    Const ERROR_TMP_BACK_SPACE As Long = 32815  ' テンポラリファイルがバックアップの途中で終了した時
    Const ERROR_SHARING As Long = 32816 ' 指定したファイルがほかのプロセスで使われている時
    Const ERROR_NOT_FIND_FILE As Long = 32817   ' 指定したファイルが見つかりません。
    Const ERROR_LOG_FILE As Long = 32818    ' LOG ファイル書き込みでエラーが発生
    Const ERROR_NO_DEVICE As Long = 32819   ' 指定したデバイスが見つかりません。
    Const ERROR_GET_ATTRIBUTES As Long = 32820  ' 属性が取得できない場合エラー
    Const ERROR_SET_ATTRIBUTES As Long = 32821  ' 属性が設定できない場合エラー
    Const ERROR_GET_INFORMATION As Long = 32822 ' ファイル情報が取得できない場合エラー
    Const ERROR_GET_POINT As Long = 32823   ' ファイルポインタが取得できない場合エラー
    Const ERROR_SET_POINT As Long = 32824   ' ファイルポインタが設定できない場合エラー
    Const ERROR_CONVERT_TIME As Long = 32825    ' ファイル時刻入力でエラーが発生
    Const ERROR_GET_TIME As Long = 32826    ' ファイル時刻が取得できない場合エラー
    Const ERROR_SET_TIME As Long = 32827    ' ファイル時刻が設定できない場合エラー
    Const ERROR_CLOSE_FILE As Long = 32828  ' ファイルがクローズできない場合エラー
    Const ERROR_HEAP_MEMORY As Long = 32829 ' ヒープメモリが確保できない場合エラー
    Const ERROR_HANDLE As Long = 32830  ' ファイルハンドルが取得できない場合エラー
    Const ERROR_TIME_STAMP_RANGE As Long = 32831    ' ファイル時刻が限界を越えました
    Const ERROR_MAKE_ARCHIVE As Long = 32832    ' 書庫の作成に失敗しました
    Const ERROR_NOT_CONFIRM_NAME As Long = 32833    ' 作成する書庫名が間違っています
    Const ERROR_UNEXPECTED_EOF As Long = 32834  ' 予期しない入力の終わり
    Const ERROR_INVALID_END_MARK As Long = 32835    ' 正しくない終了マークです
    Const ERROR_INVOLVED_LZH As Long = 32836    ' LZH 書庫が含まれています
    Const ERROR_NO_END_MARK As Long = 32837 ' 書庫の終了マークがありません
    Const ERROR_HDR_INVALID_SIZE As Long = 32838   ' ヘッダのサイズが異常です
    Const ERROR_UNKNOWN_LEVEL As Long = 32839   ' 未知のレベルのヘッダです
    Const ERROR_BROKEN_DATA As Long = 32840 ' データが壊れています
    Const ERROR_INVALID_PATH As Long = 32841    ' 相対パスが無効です
    Const ERROR_TOO_BIG As Long = 32842 ' ヘッダの大きさが限界を越えました
    Const ERROR_EXECUTABLE_FILE As Long = 32843 ' 実行可能ファイル（LHX）です
    Const ERROR_INVALID_VALUE As Long = 32844   ' パラメータが有効な範囲にありません
    ''' <summary>
    ''' This is the last code in the run, so the next new code would take 32846.
    ''' </summary>
    Const ERROR_HDR_EXPLOIT As Long = 32845


    '''<summary>
    '''HTMLコントロール bodyid フィールド。
    '''</summary>
    Protected WithEvents bodyid As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''form1 コントロール。
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Label1 コントロール。
    '''</summary>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label5 コントロール。
    '''</summary>
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''年度 コントロール。
    '''</summary>
    Protected WithEvents 年度 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label6 コントロール。
    '''</summary>
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TCD コントロール。
    '''</summary>
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TNAME コントロール。
    '''</summary>
    Protected WithEvents TNAME As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ScriptManager1 コントロール。
    '''</summary>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''UpdatePanel1 コントロール。
    '''</summary>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''Label20 コントロール。
    '''</summary>
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''FileUp市 コントロール。
    '''</summary>
    Protected WithEvents FileUp市 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''FileUp県 コントロール。
    '''</summary>
    Protected WithEvents FileUp県 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''UpdatePanel3 コントロール。
    '''</summary>
    Protected WithEvents UpdatePanel3 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''Label12 コントロール。
    '''</summary>
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''圧縮ファイル コントロール。
    '''</summary>
    Protected WithEvents 圧縮ファイル As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''ﾈｯﾄﾜｰｸ報告 コントロール。
    '''</summary>
    Protected WithEvents ﾈｯﾄﾜｰｸ報告 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Label4 コントロール。
    '''</summary>
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label7 コントロール。
    '''</summary>
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''処理1 コントロール。
    '''</summary>
    Protected WithEvents 処理1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label13 コントロール。
    '''</summary>
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''入出1 コントロール。
    '''</summary>
    Protected WithEvents 入出1 As Global.System.Web.UI.WebControls.RadioButton

    '''<summary>
    '''入出2 コントロール。
    '''</summary>
    Protected WithEvents 入出2 As Global.System.Web.UI.WebControls.RadioButton

    '''<summary>
    '''事業月報保険者 コントロール。
    '''</summary>
    Protected WithEvents 事業月報保険者 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''終了 コントロール。
    '''</summary>
    Protected WithEvents 終了 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''UpdatePanel2 コントロール。
    '''</summary>
    Protected WithEvents UpdatePanel2 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''DummyButton コントロール。
    '''</summary>
    Protected WithEvents DummyButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''確認YesNo コントロール。
    '''</summary>
    Protected WithEvents 確認YesNo As Global.AjaxControlToolkit.ModalPopupExtender

    '''<summary>
    '''実行中 コントロール。
    '''</summary>
    Protected WithEvents 実行中 As Global.AjaxControlToolkit.ModalPopupExtender

    '''<summary>
    '''pnl確認YesNo コントロール。
    '''</summary>
    Protected WithEvents pnl確認YesNo As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Panel9 コントロール。
    '''</summary>
    Protected WithEvents Panel9 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Panel5 コントロール。
    '''</summary>
    Protected WithEvents Panel5 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Label3 コントロール。
    '''</summary>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Panel7 コントロール。
    '''</summary>
    Protected WithEvents Panel7 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''確認MES1 コントロール。
    '''</summary>
    Protected WithEvents 確認MES1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''確認MES2 コントロール。
    '''</summary>
    Protected WithEvents 確認MES2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''確認YES コントロール。
    '''</summary>
    Protected WithEvents 確認YES As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''確認NO コントロール。
    '''</summary>
    Protected WithEvents 確認NO As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''実行中Dialog コントロール。
    '''</summary>
    Protected WithEvents 実行中Dialog As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''panel99 コントロール。
    '''</summary>
    Protected WithEvents panel99 As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Image2 コントロール。
    '''</summary>
    Protected WithEvents Image2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Label2 コントロール。
    '''</summary>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label8 コントロール。
    '''</summary>
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''実行MES コントロール。
    '''</summary>
    Protected WithEvents 実行MES As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Button2 コントロール。
    '''</summary>
    Protected WithEvents Button2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button3 コントロール。
    '''</summary>
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button4 コントロール。
    '''</summary>
    Protected WithEvents Button4 As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' These fields bind by ID to controls in the page markup. One with no matching control stays
    ''' Nothing and throws on first use.
    ''' </summary>
    Protected WithEvents userid As HiddenField
    Protected WithEvents menu As HiddenField
    Protected WithEvents 年度_SV As HiddenField
    Protected WithEvents TCD_SV As HiddenField
    Protected WithEvents opt3 As HiddenField
    Protected WithEvents 運用 As HiddenField
    Protected WithEvents LV As HiddenField
    Protected WithEvents DWNAME As HiddenField
    Protected WithEvents DWPATH As HiddenField

    ''' <summary>
    ''' Values here reach the browser with the page and come back with the next post as text.
    ''' Numbers kept in them must be parsed again on every request and may arrive empty.
    ''' </summary>
    Protected WithEvents 処理 As HiddenField
    Protected WithEvents 確認番号 As HiddenField
    Protected WithEvents YES処理 As HiddenField
    Protected WithEvents NO処理 As HiddenField
    Protected WithEvents 継続番号 As HiddenField
    Protected WithEvents upPATH As HiddenField
    Protected WithEvents upNAME As HiddenField

    Protected WithEvents ﾈｯﾄ選択 As HiddenField
    Protected WithEvents NETWORK As HiddenField      'ﾈｯﾄﾜｰｸ報告状況(1:単票,2:バッチ,0:ﾁｪｯｸしない)
    Protected WithEvents NETREPORT As HiddenField    'ﾈｯﾄﾜｰｸ報告画面設定

    ''' <summary>
    ''' These make the same round trip as the fields above. Whatever is left in them is posted again
    ''' with every later request until it is cleared.
    ''' </summary>
    Protected WithEvents MSG_STR As HiddenField
    Protected WithEvents MSG_KBN As HiddenField
End Class
