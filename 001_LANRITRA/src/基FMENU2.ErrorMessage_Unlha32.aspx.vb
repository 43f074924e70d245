' Turns result codes from the Unlha32 archive library into Japanese messages, and on the first
' request of the menu page copies the session parameter block into page fields before acting on
' one pending session flag. ErrorMessage_Unlha32 is Shared and stands alone. The only other value
' it reads is the ERROR_DISK_SPACE constant, which is the base of its upper code range. Page_Load
' needs Session("Param") to exist, otherwise the user goes to the login page in timeout mode.
' After the fields are filled, MIENAI_SET_FIRST runs, then at most one of the HCD選択, 基FDMENU2_FILE
' or gCHK branches is taken.
Imports System.IO
Imports System.Web.UI

Partial Public Class 基FMENU2

    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The message is chosen by exact match on errCode: 0 to 5 have fixed cases, and the rest are
    ''' offsets from ERROR_DISK_SPACE. For example, 32795 is ERROR_DISK_SPACE + 22, so it returns
    ''' the not-an-LZH-archive text, while 6 or 32777 (+4) has no case and gets the
    ''' unregistered-error text.
    ''' </summary>
    Public Shared Function ErrorMessage_Unlha32(errCode As Long) As String

        ' Every branch assigns it, including Case Else, so the Return never sees an unassigned
        ' value.
        Dim strErr As String

        ' Exactly one case body runs. The offset cases are constant expressions, so they compare
        ' as plain numbers.
        Select Case errCode
            Case 0
                ' Code 0 means success, so a caller that passes every result through here also
                ' gets a message for the normal case.
                strErr = ("正常に処理が終了しました。")
                Exit Select
            Case 1
                strErr = ("'ファイルが見つかりません")
                Exit Select
            Case 2
                strErr = ("Unlha32.dllがインストールされていません")
                Exit Select
            Case 3
                strErr = ("DLLが動作中")
                Exit Select
            Case 4
                strErr = ("対応書庫ではありません")
                Exit Select
            Case 5
                strErr = ("コマンド引数が正しくない")
                Exit Select
            ' From here on, case values follow ERROR_DISK_SPACE. Offsets 4 to 6, 12 and 16 are
            ' skipped, so those codes reach Case Else.
            Case ERROR_DISK_SPACE
                strErr = ("ディスクの空き容量が足りません。")
                Exit Select
            Case ERROR_DISK_SPACE + 1
                strErr = ("読込専用の同名ファイルが存在しています。")
                Exit Select
            Case ERROR_DISK_SPACE + 2
                strErr = ("ユーザによりディレクトリ作成がキャンセルされました。")
                Exit Select
            Case ERROR_DISK_SPACE + 3
                strErr = ("特殊属性のファイルへ上書きできませんでした。")
                Exit Select
            Case ERROR_DISK_SPACE + 7
                strErr = ("ファイルのCRCが書庫の情報と異なっています。")
                Exit Select
            Case ERROR_DISK_SPACE + 8
                strErr = ("ファイルの内部的なオープンエラーです。")
                Exit Select
            Case ERROR_DISK_SPACE + 9
                strErr = ("展開先に同名のファイルが存在しています。")
                Exit Select
            Case ERROR_DISK_SPACE + 10
                strErr = ("ファイルが展開先に存在しません｡")
                Exit Select
            Case ERROR_DISK_SPACE + 11
                strErr = ("同名のファイルが展開先に既に存在しています｡")
                Exit Select
            Case ERROR_DISK_SPACE + 13
                strErr = ("ディレクトリの作成に失敗しました｡")
                Exit Select
            Case ERROR_DISK_SPACE + 14
                strErr = ("ファイルの書き込みに失敗しました。")
                Exit Select
            Case ERROR_DISK_SPACE + 15
                strErr = ("書庫が壊れています｡")
                Exit Select
            Case ERROR_DISK_SPACE + 17
                strErr = ("ヘッダのCRCが一致しません。")
                Exit Select
            Case ERROR_DISK_SPACE + 18
                strErr = ("書庫のヘッダが破損しています｡")
                Exit Select
            Case ERROR_DISK_SPACE + 19
                strErr = ("書庫のオープンに失敗しました。")
                Exit Select
            Case ERROR_DISK_SPACE + 20
                strErr = ("書庫が指定されていません。")
                Exit Select
            Case ERROR_DISK_SPACE + 21
                strErr = ("ファイルの読み込みに失敗しました。")
                Exit Select
            Case ERROR_DISK_SPACE + 22
                strErr = ("このファイルはLZH書庫ではありません。")
                Exit Select
            Case ERROR_DISK_SPACE + 23
                strErr = ("コマンドに誤りがあります。")
                Exit Select
            Case ERROR_DISK_SPACE + 24
                strErr = ("作業メモリを確保できませんでした。")
                Exit Select
            Case ERROR_DISK_SPACE + 25
                strErr = ("処理結果のバッファを確保できませんでした。")
                Exit Select
            Case ERROR_DISK_SPACE + 26
                strErr = ("UNLHA32.DLL が既に動作中です。")
                Exit Select
            Case ERROR_DISK_SPACE + 27
                strErr = ("ユーザにより、処理がキャンセルされました。")
                Exit Select
            Case ERROR_DISK_SPACE + 28
                strErr = ("HARCハンドルが不正です。")
                Exit Select
            Case ERROR_DISK_SPACE + 29
                strErr = ("書庫の検索に失敗しました。")
                Exit Select
            Case ERROR_DISK_SPACE + 30
                strErr = ("サポートされていないAPIです。")
                Exit Select
            Case ERROR_DISK_SPACE + 31
                strErr = ("日時指定に誤りがあります。")
                Exit Select
            Case ERROR_DISK_SPACE + 32
                strErr = ("作業ファイルが開けません。")
                Exit Select
            Case ERROR_DISK_SPACE + 33
                strErr = ("パス名が長すぎます。")
                Exit Select
            Case ERROR_DISK_SPACE + 34
                strErr = ("読込専用の書庫です。")
                Exit Select
            Case ERROR_DISK_SPACE + 35
                strErr = ("書庫に同じ名前のファイルが存在しています。")
                Exit Select
            Case ERROR_DISK_SPACE + 36
                strErr = ("指定された書庫ファイルが見つかりません。")
                Exit Select
            Case ERROR_DISK_SPACE + 37
                strErr = ("レスポンスファイルからの読込に失敗しました。")
                Exit Select
            Case ERROR_DISK_SPACE + 38
                strErr = ("ファイルが指定されていません｡")
                Exit Select
            Case ERROR_DISK_SPACE + 39
                strErr = ("作業用書庫へコピーできません。")
                Exit Select
            Case ERROR_DISK_SPACE + 40
                strErr = ("予期しない箇所でファイルの終わりが検知されたました｡")
                Exit Select
            Case ERROR_DISK_SPACE + 41
                strErr = ("この書庫は操作できません。")
                Exit Select
            Case ERROR_DISK_SPACE + 42
                strErr = ("作業中にディスクの空き容量がなくなりました。")
                Exit Select
            Case ERROR_DISK_SPACE + 43
                strErr = ("ファイルの共有エラーが発生しました。")
                Exit Select
            Case ERROR_DISK_SPACE + 44
                strErr = ("ファイルが見当たりません。")
                Exit Select
            Case ERROR_DISK_SPACE + 45
                strErr = ("ログファイルへの書き込みに失敗しました｡")
                Exit Select
            Case ERROR_DISK_SPACE + 46
                strErr = ("デバイス(ドライブ) にアクセスできません。")
                Exit Select
            Case ERROR_DISK_SPACE + 47
                strErr = ("ファイルの属性取得に失敗しました｡")
                Exit Select
            Case ERROR_DISK_SPACE + 48
                strErr = ("ファイルの属性変更に失敗しました。")
                Exit Select
            Case ERROR_DISK_SPACE + 49
                strErr = ("ファイルの情報取得に失敗しました。")
                Exit Select
            Case ERROR_DISK_SPACE + 50
                strErr = ("ファイル操作に失敗しました。")
                Exit Select
            ' Offsets 50 and 51 return the same text, so the message alone cannot tell them apart.
            Case ERROR_DISK_SPACE + 51
                strErr = ("ファイル操作に失敗しました。")
                Exit Select
            Case ERROR_DISK_SPACE + 52
                strErr = ("タイムスタンプの変換に失敗しました。")
                Exit Select
            Case ERROR_DISK_SPACE + 53
                strErr = ("タイムスタンプの取得に失敗しました。")
                Exit Select
            Case ERROR_DISK_SPACE + 54
                strErr = ("タイムスタンプの設定に失敗しました。")
                Exit Select
            Case ERROR_DISK_SPACE + 55
                strErr = ("ファイルをクローズできませんでした。")
                Exit Select
            Case ERROR_DISK_SPACE + 56
                strErr = ("ヒープメモリの解放に失敗しました。")
                Exit Select
            Case ERROR_DISK_SPACE + 57
                strErr = ("FindClose の呼び出しに失敗しました｡")
                Exit Select
            Case ERROR_DISK_SPACE + 58
                strErr = ("タイムスタンプが不正です。")
                Exit Select
            Case ERROR_DISK_SPACE + 59
                strErr = ("書庫が正常に作成できませんでした。")
                Exit Select
            Case ERROR_DISK_SPACE + 60
                strErr = ("パス名が正しく記録できませんでした。")
                Exit Select
            Case ERROR_DISK_SPACE + 61
                strErr = ("ヘッダ読み込みに失敗しました｡")
                Exit Select
            Case ERROR_DISK_SPACE + 62
                strErr = ("不正な終了情報が書庫のエンドマークとして記録されています。")
                Exit Select
            Case ERROR_DISK_SPACE + 63
                strErr = ("他の書庫に格納されている LZH書庫です。")
                Exit Select
            Case ERROR_DISK_SPACE + 64
                strErr = ("必要な終了情報が書庫のエンドマークとして記録されていません。")
                Exit Select
            Case ERROR_DISK_SPACE + 65
                strErr = ("不正なヘッダサイズです。")
                Exit Select
            Case ERROR_DISK_SPACE + 66
                strErr = ("unlha32.DLL で扱えないヘッダ形式です。")
                Exit Select
            Case ERROR_DISK_SPACE + 67
                strErr = (" 格納ファイルが壊れています。")
                Exit Select
            Case ERROR_DISK_SPACE + 68
                strErr = ("パスが基準ディレクトリやルートディレクトリを越えています。")
                Exit Select
            Case ERROR_DISK_SPACE + 69
                strErr = ("ファイルサイズが大きすぎます。")
                Exit Select
            Case ERROR_DISK_SPACE + 70
                strErr = ("この拡張子は抑止されています。")
                Exit Select
            Case ERROR_DISK_SPACE + 71
                strErr = ("パラメータの整合性がとれません。")
                Exit Select
            Case ERROR_DISK_SPACE + 72
                strErr = ("不正なヘッダが見つかりました。")
                Exit Select
            ' This covers negative codes, 6 through 32772, the skipped offsets, and anything above
            ' ERROR_DISK_SPACE + 72 (32845).
            Case Else
                strErr = ("登録されていないエラーが発生しました。")
                Exit Select
        End Select
        Return strErr
    End Function

    ''' <summary>
    ''' This is the base of the upper code block. Changing it shifts every case written as
    ''' ERROR_DISK_SPACE + n at once.
    ''' </summary>
    Private Const ERROR_DISK_SPACE As Long = 32773
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The session copy and flag handling run only on the first request of the page. Postbacks
        ' skip all of it.
        If IsPostBack = False Then
            If Session("Param") Is Nothing Then
                ' With its default end-response behaviour, Redirect stops the request here, so the
                ' copy from pm below runs only when Param is present.
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                ' pm is the source for all the page fields set next. The cast throws if the
                ' session holds a different type under Param.
                pm = CType(Session("Param"), ClsCommon.Param_Struct)                        'セッション情報取得
            End If

            ' Member values are copied from pm into the page fields of the same name, one to one.
            guserid = pm.guserid                                                       'ユーザーID（共通）
            gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
            gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
            gdiv = pm.gdiv
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            gmenu = pm.gmenu

            gikbn1 = pm.gikbn1       '2015.06.03
            gikbn2 = pm.gikbn2
            gikbn3 = pm.gikbn3

            gskbn1 = pm.gskbn1    '2015.06.03
            gskbn2 = pm.gskbn2
            gskbn3 = pm.gskbn3

            gopt3 = pm.gopt3
            gikbn1 = pm.gikbn1
            ' It is called after the fields are filled from pm and before the flag branches below.
            MIENAI_SET_FIRST()
            ' The ElseIf chain handles only one flag per load and HCD選択 wins, so a pending
            ' 基FDMENU2_FILE entry stays in the session until a later first load without HCD選択.
            If Not Session("HCD選択") Is Nothing Then
                ' The key is removed so the error-check mode is set once and not again on the next
                ' first load.
                Session.Remove("HCD選択")
                処理.Value = "ERR確認処理"
            ElseIf Not Session("基FDMENU2_FILE") Is Nothing Then
                ' The session entry is cast to a tag_FILE array, and each element gives a PATH
                ' folder and an FNAME file name.
                UPFILE = CType(Session("基FDMENU2_FILE"), tag_FILE())
                If Not UPFILE Is Nothing Then
                    ' An empty array skips the loop. Each file path is PATH and FNAME joined by
                    ' Path.Combine.
                    For i As Integer = 0 To UPFILE.Length - 1
                        ' Existence is checked first, so entries whose file is already gone are
                        ' skipped instead of being passed to Delete.
                        If System.IO.File.Exists(System.IO.Path.Combine(UPFILE(i).PATH, UPFILE(i).FNAME)) Then
                            System.IO.File.Delete(System.IO.Path.Combine(UPFILE(i).PATH, UPFILE(i).FNAME))
                        End If
                    Next
                End If
                ' The key is removed even when the array was Nothing, so the same file list is
                ' never processed on a later load.
                Session.Remove("基FDMENU2_FILE")
            ElseIf gCHK = "1" Then
                ' gCHK is cleared before the mode is set, so this branch does not run again while
                ' gCHK stays empty.
                gCHK = ""
                処理.Value = "チェック表示"
            End If
        End If

        If IsPostBack = True Then
        End If
    End Sub ' Page_Load

End Class
