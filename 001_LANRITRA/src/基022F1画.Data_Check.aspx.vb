' Validates the inputs on this page through a ClsCheck instance and marks each field that failed.
' The checker gets the page's five g-values, clears its working data with ERRW削, runs the
' 基022F1CHK routines and builds with ERR作(50). For each check code, Exist is then asked whether
' the code matches under the condition 正誤='×'. On a match, the matching label shows "ERR" and, if
' it is the first failure, its textbox is kept for focus. Afterwards pm is stored in
' Session("Param") and an error print window is opened, whether or not any field failed.
Option Strict Off
Option Explicit On
Imports CHKIB.ModHanyo
Imports CHKIB.ModKyoutuu
Imports CHKIB.ClsParam

Partial Public Class 基022F1画
    Inherits System.Web.UI.Page

    ''' <summary>データチェック</summary>
    Private Function Data_Check() As Boolean

        ' The checker is local to this call. It is opened on the next line and closed in Finally,
        ' so nothing from one validation carries into the next through this object.
        Dim clsCHK As New ClsCheck
        ' Open is called before Try. If it throws, the exception goes straight to the caller:
        ' JMsgBox is not shown, and Close in Finally is not reached, because Finally only covers
        ' the Try block.
        clsCHK.Open()
        ' Copies the page's five g-values onto the checker. They are set once, before ERRW削 and
        ' every check call, and this method does not change them later. Any value a check or Exist
        ' lookup needs from them must therefore already be set on the page when Data_Check runs.
        clsCHK.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        clsCHK.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        clsCHK.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        clsCHK.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        clsCHK.gdiv = gdiv

        ' Holds the first textbox whose check matched, in the order of the If statements below.
        ' Nothing means no failure has been seen yet. Each block assigns it only while it is still
        ' Nothing, so the earliest matching block wins.
        Dim pFocus As System.Web.UI.WebControls.TextBox

        ' Everything from clearing the markers through opening the print window is inside Try. An
        ' exception at any step skips the remaining steps and goes to Catch, which leaves the
        ' function returning False.
        Try
            'データチェック

            K041MK.Text = ""
            ' Every marker label that a block below can set to "ERR" is cleared first. Without
            ' this, an "ERR" left over from an earlier postback would still show after the user
            ' corrected that field, because the blocks below only set markers and never clear
            ' them.
            K041AMK.Text = ""
            K041BMK.Text = ""
            K041CMK.Text = ""

            '項目位置情報（補助　名称　位置情報）
            K022MK.Text = ""            '		種類
            ' Each row uses a four-label pattern: the MK, AMK, BMK and CMK labels pair with
            ' textboxes ending 01, 02, 03 and 04 in the checks below. For example, K022BMK pairs
            ' with H02203.
            K022AMK.Text = ""           '		上段　大分類
            K022BMK.Text = ""           '		下段　中分類
            K022CMK.Text = ""           '		左側　分類
            ' K022IMK is the one marker outside the four-label pattern. It pairs with textbox
            ' H022I and check code K1F1015.
            K022IMK.Text = ""           '		ｽｸﾘｰﾝｼｮｯﾄ
            '①必須　項目位置情報（②項目位置情報用）
            K011MK.Text = ""        '		種類
            K011AMK.Text = ""       '		上段　大分類
            K011BMK.Text = ""       '		下段　中分類
            K011CMK.Text = ""       '		左側　分類

            K012MK.Text = ""        '		種類
            K012AMK.Text = ""       '		上段　大分類
            K012BMK.Text = ""       '		下段　中分類
            K012CMK.Text = ""       '		左側　分類

            K013MK.Text = ""        '		種類
            K013AMK.Text = ""       '		上段　大分類
            K013BMK.Text = ""       '		下段　中分類
            K013CMK.Text = ""       '		左側　分類

            K014MK.Text = ""        '		種類
            K014AMK.Text = ""       '		上段　大分類
            K014BMK.Text = ""       '		下段　中分類
            K014CMK.Text = ""       '		左側　分類

            K015MK.Text = ""        '		種類
            K015AMK.Text = ""       '		上段　大分類
            K015BMK.Text = ""       '		下段　中分類
            K015CMK.Text = ""       '		左側　分類

            K017MK.Text = ""        '		種類
            K017AMK.Text = ""       '		上段　大分類
            K017BMK.Text = ""       '		下段　中分類
            K017CMK.Text = ""       '		左側　分類

            K018MK.Text = ""        '		種類
            K018AMK.Text = ""       '		上段　大分類
            K018BMK.Text = ""       '		下段　中分類
            K018CMK.Text = ""       '		左側　分類

            K019MK.Text = ""        '		種類
            K019AMK.Text = ""       '		上段　大分類
            K019BMK.Text = ""       '		下段　中分類
            K019CMK.Text = ""       '		左側　分類


            'サービス　種類
            K023MK.Text = ""    '	種類
            K023AMK.Text = ""   '	上段　大分類
            K023BMK.Text = ""   '	下段　中分類
            K023CMK.Text = ""   '	左側　分類

            K024MK.Text = ""    '	種類
            K024AMK.Text = ""   '	上段　大分類
            K024BMK.Text = ""   '	下段　中分類
            K024CMK.Text = ""   '	左側　分類

            K025MK.Text = ""    '	種類
            K025AMK.Text = ""   '	上段　大分類
            K025BMK.Text = ""   '	下段　中分類
            K025CMK.Text = ""   '	左側　分類

            'サービス　支給決定
            K053MK.Text = ""    '	種類
            K053AMK.Text = ""
            K053BMK.Text = ""
            K053CMK.Text = ""

            K054MK.Text = ""    '	種類
            K054AMK.Text = ""
            K054BMK.Text = ""
            K054CMK.Text = ""

            K055MK.Text = ""    '	種類
            K055AMK.Text = ""
            K055BMK.Text = ""
            K055CMK.Text = ""


            'サービス　契約有無
            K093MK.Text = ""    '	種類
            K093AMK.Text = ""
            K093BMK.Text = ""
            K093CMK.Text = ""

            K094MK.Text = ""    '	種類
            K094AMK.Text = ""
            K094BMK.Text = ""
            K094CMK.Text = ""

            K095MK.Text = ""    '	種類
            K095AMK.Text = ""
            K095BMK.Text = ""
            K095CMK.Text = ""


            ' Set explicitly just before the checks run. The first-wins test in every block relies
            ' on this starting at Nothing.
            pFocus = Nothing


            ' ERRW削 runs before any check routine, and ERR作 runs after all of them. The Exist
            ' lookups come only after this whole sequence, so moving a lookup above these calls
            ' would query the checker before the checks had run.
            clsCHK.ERRW削()
            ' Each routine is called with 0 and its result is discarded, so only its side effects
            ' matter here. Routines 2 and 3 are not called in this sequence.
            clsCHK.基022F1CHK1(0)
            clsCHK.基022F1CHK4(0)
            clsCHK.基022F1CHK5(0)
            clsCHK.基022F1CHK6(0)
            clsCHK.基022F1CHK7(0)
            clsCHK.基022F1CHK8(0)
            clsCHK.基022F1CHK9(0)

            '**********   ＥＲＲＷテーブル情報作成START   **********
            clsCHK.ERR作(50)
            '**********   ＥＲＲＷテーブル情報作成END   **********

            '***項目位置情報ー自立支援***
            '①安定　項目位置情報（②項目位置情報用）
            If clsCHK.Exist(1, "K1F1001", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' Shows the pattern every block follows: ask Exist about one code, mark one label,
                ' and claim focus only if no earlier block did. For example, if K1F1002 and
                ' K1F1004 both match, K041AMK and K041CMK both show "ERR", but focus goes to
                ' H04102 because its block comes first.
                K041MK.Text = "ERR"        ' 種類
                ' Keeps the first failure as the focus target. Later failures still set their
                ' labels but never replace pFocus.
                If pFocus Is Nothing Then
                    pFocus = H04101
                End If
            End If
            If clsCHK.Exist(1, "K1F1002", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041AMK.Text = "ERR"       ' 上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H04102
                End If
            End If
            If clsCHK.Exist(1, "K1F1003", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041BMK.Text = "ERR"       ' 下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H04103
                End If
            End If
            If clsCHK.Exist(1, "K1F1004", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041CMK.Text = "ERR"       ' 左側　分類
                If pFocus Is Nothing Then
                    pFocus = H04104
                End If
            End If

            '項目位置情報（補助　名称　位置情報）
            If clsCHK.Exist(1, "K1F1008", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' The K022 row follows the same pattern with codes K1F1008 to K1F1011, mapped to
                ' textboxes H02201 to H02204.
                K022MK.Text = "ERR"        '		種類
                If pFocus Is Nothing Then
                    pFocus = H02201
                End If
            End If
            If clsCHK.Exist(1, "K1F1009", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022AMK.Text = "ERR"      '		上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H02202
                End If
            End If
            If clsCHK.Exist(1, "K1F1010", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022BMK.Text = "ERR"      '		下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H02203
                End If
            End If
            If clsCHK.Exist(1, "K1F1011", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022CMK.Text = "ERR"       '		左側　分類
                If pFocus Is Nothing Then
                    pFocus = H02204
                End If
            End If
            If clsCHK.Exist(1, "K1F1015", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022IMK.Text = "ERR"      '       スクリーンショット
                If pFocus Is Nothing Then
                    ' This sets focus to H022I only when no K041 or K022 check above has matched.
                    pFocus = H022I
                End If
            End If

            '①必須　項目位置情報（②項目位置情報用）
            If clsCHK.Exist(1, "K1F1156", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' The K011 row uses every second code, from K1F1156 to K1F1162.
                K011MK.Text = "ERR"       ' 種類
                If pFocus Is Nothing Then
                    pFocus = H01101
                End If
            End If
            If clsCHK.Exist(1, "K1F1158", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011AMK.Text = "ERR"       ' 上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H01102
                End If
            End If
            If clsCHK.Exist(1, "K1F1160", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011BMK.Text = "ERR"       ' 下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H01103
                End If
            End If
            If clsCHK.Exist(1, "K1F1162", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011CMK.Text = "ERR"       ' 左側　分類
                If pFocus Is Nothing Then
                    pFocus = H01104
                End If
            End If
            ' From here on, codes alternate between two rows. K1F1170 goes to K013MK, K1F1172 to
            ' K053MK, K1F1174 to K013AMK, and so on. Focus order therefore zigzags between rows:
            ' if both K053MK and K013AMK match, focus goes to H05301, because the K1F1172 block
            ' runs before the K1F1174 block.
            If clsCHK.Exist(1, "K1F1170", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H01301
                End If
            End If
            If clsCHK.Exist(1, "K1F1172", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H05301
                End If
            End If
            If clsCHK.Exist(1, "K1F1174", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H01302
                End If
            End If
            If clsCHK.Exist(1, "K1F1176", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H05302
                End If
            End If
            If clsCHK.Exist(1, "K1F1178", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H01303
                End If
            End If
            If clsCHK.Exist(1, "K1F1180", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H05303
                End If
            End If
            If clsCHK.Exist(1, "K1F1182", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H01304
                End If
            End If
            If clsCHK.Exist(1, "K1F1184", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H05304
                End If
            End If
            ' The K014 and K054 rows alternate in the same way over codes K1F1198 to K1F1212.
            If clsCHK.Exist(1, "K1F1198", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H01401
                End If
            End If
            If clsCHK.Exist(1, "K1F1200", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H05401
                End If
            End If
            If clsCHK.Exist(1, "K1F1202", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H01402
                End If
            End If
            If clsCHK.Exist(1, "K1F1204", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H05402
                End If
            End If
            If clsCHK.Exist(1, "K1F1206", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H01403
                End If
            End If
            If clsCHK.Exist(1, "K1F1208", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H05403
                End If
            End If
            If clsCHK.Exist(1, "K1F1210", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H01404
                End If
            End If
            If clsCHK.Exist(1, "K1F1212", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H05404
                End If
            End If
            ' The K015 and K055 rows alternate over codes K1F1226 to K1F1240.
            If clsCHK.Exist(1, "K1F1226", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H01501
                End If
            End If
            If clsCHK.Exist(1, "K1F1228", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H05501
                End If
            End If
            If clsCHK.Exist(1, "K1F1230", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H01502
                End If
            End If
            If clsCHK.Exist(1, "K1F1232", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H05502
                End If
            End If
            If clsCHK.Exist(1, "K1F1234", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H01503
                End If
            End If
            If clsCHK.Exist(1, "K1F1236", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H05503
                End If
            End If
            If clsCHK.Exist(1, "K1F1238", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H01504
                End If
            End If
            If clsCHK.Exist(1, "K1F1240", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H05504
                End If
            End If
            ' Starts a second set of codes for the K013 row, now interleaved with K023 and K093.
            ' K013MK can be set by either K1F1170 or K1F1254. Setting "ERR" again has no further
            ' effect, and H01301 is only a focus candidate here if nothing earlier has matched.
            If clsCHK.Exist(1, "K1F1254", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H01301
                End If
            End If
            If clsCHK.Exist(1, "K1F1255", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H02301
                End If
            End If
            ' The K09x codes (K1F1404 onward) are checked between the K1F12xx codes, not after
            ' them in numeric order. Focus follows the order of these If statements, not the order
            ' of the code numbers.
            If clsCHK.Exist(1, "K1F1404", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H09301
                End If
            End If
            If clsCHK.Exist(1, "K1F1258", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H01302
                End If
            End If
            If clsCHK.Exist(1, "K1F1259", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H02302
                End If
            End If
            If clsCHK.Exist(1, "K1F1406", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H09302
                End If
            End If
            If clsCHK.Exist(1, "K1F1262", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H01303
                End If
            End If
            If clsCHK.Exist(1, "K1F1263", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H02303
                End If
            End If
            If clsCHK.Exist(1, "K1F1408", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H09303
                End If
            End If
            If clsCHK.Exist(1, "K1F1266", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H01304
                End If
            End If
            If clsCHK.Exist(1, "K1F1267", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H02304
                End If
            End If
            If clsCHK.Exist(1, "K1F1410", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H09304
                End If
            End If
            ' The K014, K024 and K094 rows are interleaved three ways. The K014 labels and
            ' textboxes are reached here for the second time, after codes K1F1198 to K1F1212
            ' above.
            If clsCHK.Exist(1, "K1F1282", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H01401
                End If
            End If
            If clsCHK.Exist(1, "K1F1283", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H02401
                End If
            End If
            If clsCHK.Exist(1, "K1F1412", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H09401
                End If
            End If
            If clsCHK.Exist(1, "K1F1286", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H01402
                End If
            End If
            If clsCHK.Exist(1, "K1F1287", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H02402
                End If
            End If
            If clsCHK.Exist(1, "K1F1414", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H09402
                End If
            End If
            If clsCHK.Exist(1, "K1F1290", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H01403
                End If
            End If
            If clsCHK.Exist(1, "K1F1291", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H02403
                End If
            End If
            If clsCHK.Exist(1, "K1F1416", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H09403
                End If
            End If
            If clsCHK.Exist(1, "K1F1294", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H01404
                End If
            End If
            If clsCHK.Exist(1, "K1F1295", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H02404
                End If
            End If
            If clsCHK.Exist(1, "K1F1418", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H09404
                End If
            End If
            ' The K015, K025 and K095 rows are interleaved the same way. The K015 row is also
            ' reached for the second time.
            If clsCHK.Exist(1, "K1F1310", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H01501
                End If
            End If
            If clsCHK.Exist(1, "K1F1311", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H02501
                End If
            End If
            If clsCHK.Exist(1, "K1F1420", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H09501
                End If
            End If
            If clsCHK.Exist(1, "K1F1314", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H01502
                End If
            End If
            If clsCHK.Exist(1, "K1F1315", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H02502
                End If
            End If
            If clsCHK.Exist(1, "K1F1422", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H09502
                End If
            End If
            If clsCHK.Exist(1, "K1F1318", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H01503
                End If
            End If
            If clsCHK.Exist(1, "K1F1319", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H02503
                End If
            End If
            If clsCHK.Exist(1, "K1F1424", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H09503
                End If
            End If
            If clsCHK.Exist(1, "K1F1322", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H01504
                End If
            End If
            If clsCHK.Exist(1, "K1F1323", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H02504
                End If
            End If
            If clsCHK.Exist(1, "K1F1426", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H09504
                End If
            End If
            ' The K017 row stands alone, using every second code from K1F1338 to K1F1344.
            If clsCHK.Exist(1, "K1F1338", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H01701
                End If
            End If
            If clsCHK.Exist(1, "K1F1340", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H01702
                End If
            End If
            If clsCHK.Exist(1, "K1F1342", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H01703
                End If
            End If
            If clsCHK.Exist(1, "K1F1344", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H01704
                End If
            End If
            ' The K018 row uses codes K1F1352 to K1F1358.
            If clsCHK.Exist(1, "K1F1352", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H01801
                End If
            End If
            If clsCHK.Exist(1, "K1F1354", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H01802
                End If
            End If
            If clsCHK.Exist(1, "K1F1356", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H01803
                End If
            End If
            If clsCHK.Exist(1, "K1F1358", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H01804
                End If
            End If
            ' The K019 row uses codes K1F1366 to K1F1372. It is the last group, so its textboxes
            ' get focus only when no earlier block matched.
            If clsCHK.Exist(1, "K1F1366", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019MK.Text = "ERR"       ' 　種類
                If pFocus Is Nothing Then
                    pFocus = H01901
                End If
            End If
            If clsCHK.Exist(1, "K1F1368", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019AMK.Text = "ERR"       ' 　上段　大分類
                If pFocus Is Nothing Then
                    pFocus = H01902
                End If
            End If
            If clsCHK.Exist(1, "K1F1370", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019BMK.Text = "ERR"       ' 　下段　中分類
                If pFocus Is Nothing Then
                    pFocus = H01903
                End If
            End If
            If clsCHK.Exist(1, "K1F1372", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019CMK.Text = "ERR"       ' 　左側　分類
                If pFocus Is Nothing Then
                    pFocus = H01904
                End If
            End If

            ' Focus is requested once, after all blocks, so it lands on the first match only. If
            ' nothing matched, pFocus is still Nothing and no focus change is requested. After
            ' this, pm.gskbn1 becomes "K", pm is stored in Session("Param"), and KPRINT.aspx with
            ' P=ERR1 is opened.
            If pFocus IsNot Nothing Then pFocus.Focus()

            '**********   ＥＲＲＷテーブル情報チェックEND   **********

            pm.gskbn1 = "K"

            'セッションセット
            Session("Param") = pm

            'ウインドウオープン
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")
            ' This is reached whenever no exception occurred, so True means the checks and the
            ' print request completed, not that the input is free of errors. The "ERR" labels are
            ' the only signal of failed fields. Finally still runs after Exit Function.
            Data_Check = True
            Exit Function
        Catch ex As Exception
            ' The message shows this method's name and the exception text. The function then
            ' returns the Boolean default, False. Any labels already set to "ERR" and any focus
            ' target chosen before the failure stay as they are.
            JMsgBox("Data_Check", ex.Message)
        Finally
            ' Runs on every exit from Try, including Exit Function and the Catch path, so the
            ' checker opened above is closed before Data_Check returns.
            clsCHK.Close()
        End Try
    End Function
End Class
