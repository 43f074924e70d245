' Runs the server-side checks for this page's entries and marks each failing field on screen.
' Data_Check opens a ClsCheck helper and hands it the page's g-values. It then clears every error
' marker and has the helper clear old errors, run its CHK steps and build errors. After that it
' queries one error code at a time with Exist; each hit writes "ERR" into a marker and, if no
' field is held yet, picks the matching H-textbox for focus. At the end the page's pm goes into
' session, an error print window opens, and the helper is closed whether or not an exception
' occurred.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Public Class 基021F1画
    Inherits System.Web.UI.Page

    '---------------------------------------------------------------------------
    '       DATA_CHECK　()
    '---------------------------------------------------------------------------
    Private Function Data_Check() As Boolean

        ' The result stays False unless the whole Try body completes, and the Catch path exits
        ' with this value, so a caller can tell an exception from a finished run. True does not
        ' mean the data passed: errors found are reported through the markers and focus, not
        ' through the return value.
        Data_Check = False

        ' The helper is opened before the Try and closed in its Finally, so the one opened
        ' instance serves every ERRW, CHK, ERR and Exist call below within this request.
        Dim CheckDB As New ClsCheck
        CheckDB.Open()
        ' The five g-values are copied onto the helper right after Open and before any check call,
        ' so every CHK step and Exist query below works on the same values the page currently
        ' holds.
        CheckDB.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        CheckDB.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        CheckDB.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        CheckDB.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        CheckDB.gdiv = gdiv

        ' SetFocus keeps the first textbox whose check failed. The Nothing test in each block
        ' stops later hits from replacing it, so focus follows the order of the If blocks as
        ' written, not the numbering of the markers.
        Dim SetFocus As TextBox = Nothing

        Try
            ' Every marker is blanked first so one set to "ERR" by an earlier run does not stay
            ' lit once that error is gone. Every marker a block below can write is in this list; a
            ' new marker must be added here too, or its old text may carry over into a corrected
            ' postback.
            K041MK.Text = ""
            K041AMK.Text = ""
            K041BMK.Text = ""
            K041CMK.Text = ""
            K022MK.Text = ""
            K022AMK.Text = ""
            K022BMK.Text = ""
            K022CMK.Text = ""
            K022IMK.Text = ""
            K011MK.Text = ""
            K011AMK.Text = ""
            K011BMK.Text = ""
            K011CMK.Text = ""
            K012MK.Text = ""
            K012AMK.Text = ""
            K012BMK.Text = ""
            K012CMK.Text = ""
            K013MK.Text = ""
            K013AMK.Text = ""
            K013BMK.Text = ""
            K013CMK.Text = ""
            K014MK.Text = ""
            K014AMK.Text = ""
            K014BMK.Text = ""
            K014CMK.Text = ""
            K015MK.Text = ""
            K015AMK.Text = ""
            K015BMK.Text = ""
            K015CMK.Text = ""
            K017MK.Text = ""
            K017AMK.Text = ""
            K017BMK.Text = ""
            K017CMK.Text = ""
            K018MK.Text = ""
            K018AMK.Text = ""
            K018BMK.Text = ""
            K018CMK.Text = ""
            K019MK.Text = ""
            K019AMK.Text = ""
            K019BMK.Text = ""
            K019CMK.Text = ""
            K023MK.Text = ""
            K023AMK.Text = ""
            K023BMK.Text = ""
            K023CMK.Text = ""
            K024MK.Text = ""
            K024AMK.Text = ""
            K024BMK.Text = ""
            K024CMK.Text = ""
            K025MK.Text = ""
            K025AMK.Text = ""
            K025BMK.Text = ""
            K025CMK.Text = ""
            K053MK.Text = ""
            K053AMK.Text = ""
            K053BMK.Text = ""
            K053CMK.Text = ""
            K054MK.Text = ""
            K054AMK.Text = ""
            K054BMK.Text = ""
            K054CMK.Text = ""
            K055MK.Text = ""
            K055AMK.Text = ""
            K055BMK.Text = ""
            K055CMK.Text = ""
            K093MK.Text = ""
            K093AMK.Text = ""
            K093BMK.Text = ""
            K093CMK.Text = ""
            K094MK.Text = ""
            K094AMK.Text = ""
            K094BMK.Text = ""
            K094CMK.Text = ""
            K095MK.Text = ""
            K095AMK.Text = ""
            K095BMK.Text = ""
            K095CMK.Text = ""
            SetFocus = Nothing

            '====================================================
            'ERRWの削除
            '====================================================
            CheckDB.ERRW削()

            '====================================================
            'チェック情報テーブル情報を読み込み
            '====================================================
            CheckDB.基021F1CHK1(0)
            ' All CHK steps take 0 and run in a fixed sequence after the ERRW削 cleanup and before
            ' ERR作. A new step belongs in this group so it runs at the same point as the others.
            CheckDB.基021F1CHK4(0)
            CheckDB.基021F1CHK5(0)
            CheckDB.基021F1CHK6(0)
            CheckDB.基021F1CHK7(0)
            CheckDB.基021F1CHK8(0)
            ' ERR作(50) is called once, after the last CHK step and before the first Exist query,
            ' so every query below runs against whatever it produces.
            CheckDB.基021F1CHK9(0)
            '====================================================
            CheckDB.ERR作(50)

            '氏名
            If CheckDB.Exist(1, "K1F1001", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' Every block has the same shape. Exist is passed 1, an error code, "CHERR",
                ' "ERRCD" and the filter 正誤='×'. When it returns True, the marker beside the field
                ' shows "ERR" and that field's H-textbox becomes the focus target if none is
                ' chosen yet. Example: if K1F1001 hits first, K041MK shows ERR and focus lands on
                ' H04101, even when later codes also hit.
                K041MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H04101
            End If
            If CheckDB.Exist(1, "K1F1002", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H04102
            End If
            If CheckDB.Exist(1, "K1F1003", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H04103
            End If
            If CheckDB.Exist(1, "K1F1004", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H04104
            End If
            '氏名－10円
            If CheckDB.Exist(1, "K1F1008", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' The four 022 markers take consecutive codes K1F1008 to K1F1011, one per suffix
                ' (none, A, B, C), unlike the 041 group above, which uses K1F1001 to K1F1004.
                K022MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02201
            End If
            If CheckDB.Exist(1, "K1F1009", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02202
            End If
            If CheckDB.Exist(1, "K1F1010", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02203
            End If
            If CheckDB.Exist(1, "K1F1011", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02204
            End If
            '氏名－10円計
            If CheckDB.Exist(1, "K1F1015", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' K022IMK has no A/B/C siblings. Its single code K1F1015 is queried on its own,
                ' right after the four 022 codes, and it pairs with the H022I textbox.
                K022IMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H022I
            End If
            '全着_納品日
            If CheckDB.Exist(1, "K1F1156", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' In this group the codes step by two (1156, 1158, 1160, 1162), one per marker
                ' suffix. The odd codes between them are not queried anywhere in this method.
                K011MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01101
            End If
            If CheckDB.Exist(1, "K1F1158", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01102
            End If
            If CheckDB.Exist(1, "K1F1160", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01103
            End If
            If CheckDB.Exist(1, "K1F1162", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01104
            End If
            '発生日
            If CheckDB.Exist(1, "K1F1170", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' From here the codes alternate between the 013 and 053 families. K1F1170 sets
                ' K013MK and the next even code, K1F1172, sets K053MK. The focus candidates
                ' alternate the same way, so H01301 wins over H05301 when both hit.
                K013MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01301
            End If
            If CheckDB.Exist(1, "K1F1172", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H05301
            End If
            If CheckDB.Exist(1, "K1F1174", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01302
            End If
            If CheckDB.Exist(1, "K1F1176", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H05302
            End If
            If CheckDB.Exist(1, "K1F1178", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01303
            End If
            If CheckDB.Exist(1, "K1F1180", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H05303
            End If
            If CheckDB.Exist(1, "K1F1182", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01304
            End If
            If CheckDB.Exist(1, "K1F1184", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H05304
            End If
            '修理終了
            If CheckDB.Exist(1, "K1F1198", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' Same interleaving for the 014 and 054 markers: each 014 code is followed two
                ' numbers later by the code for the matching 054 marker, from K1F1198 to K1F1212.
                K014MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01401
            End If
            If CheckDB.Exist(1, "K1F1200", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H05401
            End If
            If CheckDB.Exist(1, "K1F1202", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01402
            End If
            If CheckDB.Exist(1, "K1F1204", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H05402
            End If
            If CheckDB.Exist(1, "K1F1206", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01403
            End If
            If CheckDB.Exist(1, "K1F1208", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H05403
            End If
            If CheckDB.Exist(1, "K1F1210", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01404
            End If
            If CheckDB.Exist(1, "K1F1212", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H05404
            End If
            '再発生日
            If CheckDB.Exist(1, "K1F1226", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' Same interleaving again for the 015 and 055 markers, with codes K1F1226 to
                ' K1F1240.
                K015MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01501
            End If
            If CheckDB.Exist(1, "K1F1228", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H05501
            End If
            If CheckDB.Exist(1, "K1F1230", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01502
            End If
            If CheckDB.Exist(1, "K1F1232", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H05502
            End If
            If CheckDB.Exist(1, "K1F1234", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01503
            End If
            If CheckDB.Exist(1, "K1F1236", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H05503
            End If
            If CheckDB.Exist(1, "K1F1238", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01504
            End If
            If CheckDB.Exist(1, "K1F1240", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H05504
            End If

            '発生日_納品日
            If CheckDB.Exist(1, "K1F1254", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' K013MK and H01301 are written a second time here, so ERR on that marker can come
                ' from K1F1170 or from K1F1254. Because a marker is only ever set to "ERR",
                ' hitting both codes looks the same as hitting one. The 023 marker that follows
                ' has no other source.
                K013MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01301
            End If
            If CheckDB.Exist(1, "K1F1255", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02301
            End If
            '発生日－納品日（再発生以外）
            If CheckDB.Exist(1, "K1F1404", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' Each row of these date comparisons has a third marker in the 09x family. It is
                ' read from a code in the 14xx range, K1F1404 here, which the comments label as
                ' the variant other than 再発生.
                K093MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H09301
            End If
            '修理完了－納品日
            If CheckDB.Exist(1, "K1F1258", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' The same three-way split repeats for A, B and C. A 12xx code sets the 013
                ' marker, the next 12xx code sets the 023 marker, and a 14xx code sets the 093
                ' marker.
                K013AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01302
            End If
            If CheckDB.Exist(1, "K1F1259", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02302
            End If
            '修理完了－納品日（再発生以外）
            If CheckDB.Exist(1, "K1F1406", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H09302
            End If
            '修理完了－発生日
            If CheckDB.Exist(1, "K1F1262", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01303
            End If
            If CheckDB.Exist(1, "K1F1263", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02303
            End If
            '修理完了－発生日（再発生以外）
            If CheckDB.Exist(1, "K1F1408", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H09303
            End If
            '修理終了－再発生日
            If CheckDB.Exist(1, "K1F1266", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01304
            End If
            If CheckDB.Exist(1, "K1F1267", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02304
            End If
            '修理終了－再発生日）（再発生以外）
            If CheckDB.Exist(1, "K1F1410", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H09304
            End If
            '再発生完了－発生日
            If CheckDB.Exist(1, "K1F1282", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' The 014 markers are shared in the same way as 013. The 修理終了 codes K1F1198 to
                ' K1F1212 and the codes K1F1282 to K1F1294 in this section can each set them, and
                ' the 024 and 094 markers take the partner codes.
                K014MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01401
            End If
            If CheckDB.Exist(1, "K1F1283", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02401
            End If
            '再発生完了－発生日
            If CheckDB.Exist(1, "K1F1412", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' The 094 markers are fed only by codes K1F1412 to K1F1418, one per suffix,
                ' matching the 14xx pattern used for the 093 row.
                K094MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H09401
            End If
            '再発生完了－納品日
            If CheckDB.Exist(1, "K1F1286", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01402
            End If
            If CheckDB.Exist(1, "K1F1287", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02402
            End If
            '再発生完了－納品日
            If CheckDB.Exist(1, "K1F1414", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H09402
            End If
            '再発生チェック
            If CheckDB.Exist(1, "K1F1290", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01403
            End If
            If CheckDB.Exist(1, "K1F1291", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02403
            End If
            '再発生チェック
            If CheckDB.Exist(1, "K1F1416", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H09403
            End If
            '再発生チェック
            If CheckDB.Exist(1, "K1F1294", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01404
            End If
            If CheckDB.Exist(1, "K1F1295", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02404
            End If
            '再発生チェック
            If CheckDB.Exist(1, "K1F1418", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H09404
            End If
            '再発生再発生－発生日
            If CheckDB.Exist(1, "K1F1310", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' The 015 markers are likewise shared. They can be set by the 再発生日 codes K1F1226
                ' to K1F1238 or by K1F1310 to K1F1322 here. The 025 and 095 markers take the
                ' partner codes, ending at K1F1426.
                K015MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01501
            End If
            If CheckDB.Exist(1, "K1F1311", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02501
            End If
            '再発生再発生－発生日
            If CheckDB.Exist(1, "K1F1420", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H09501
            End If
            '再発生再発生－納品日
            If CheckDB.Exist(1, "K1F1314", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01502
            End If
            If CheckDB.Exist(1, "K1F1315", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02502
            End If
            '再発生再発生－納品日
            If CheckDB.Exist(1, "K1F1422", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H09502
            End If
            'チェック再発生チェック
            If CheckDB.Exist(1, "K1F1318", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01503
            End If
            If CheckDB.Exist(1, "K1F1319", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02503
            End If
            'チェック再発生チェック
            If CheckDB.Exist(1, "K1F1424", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H09503
            End If
            '再発生再発生－再発生日
            If CheckDB.Exist(1, "K1F1322", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01504
            End If
            If CheckDB.Exist(1, "K1F1323", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H02504
            End If
            '再発生再発生－再発生日
            If CheckDB.Exist(1, "K1F1426", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H09504
            End If
            '修理－再発生日
            If CheckDB.Exist(1, "K1F1338", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' The 017, 018 and 019 groups each use only their own codes, stepping by two, with
                ' no partner marker family. They are queried last, so their fields get focus only
                ' when no earlier block failed.
                K017MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01701
            End If
            If CheckDB.Exist(1, "K1F1340", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01702
            End If
            If CheckDB.Exist(1, "K1F1342", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01703
            End If
            If CheckDB.Exist(1, "K1F1344", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01704
            End If
            '再発生　発生日
            If CheckDB.Exist(1, "K1F1352", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01801
            End If
            If CheckDB.Exist(1, "K1F1354", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01802
            End If
            If CheckDB.Exist(1, "K1F1356", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01803
            End If
            If CheckDB.Exist(1, "K1F1358", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01804
            End If
            '別修理－発生日
            If CheckDB.Exist(1, "K1F1366", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019MK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01901
            End If
            If CheckDB.Exist(1, "K1F1368", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019AMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01902
            End If
            If CheckDB.Exist(1, "K1F1370", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019BMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01903
            End If
            If CheckDB.Exist(1, "K1F1372", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019CMK.Text = "ERR"
                If SetFocus Is Nothing Then SetFocus = H01904
            End If

            ' Focus is moved once, after every block has run, so the textbox chosen is the first
            ' failing one in block order. If nothing hit, no control is focused.
            If SetFocus IsNot Nothing Then SetFocus.Focus()

            ' The print window opens whether or not any marker was set. pm gets gskbn1 "K" and is
            ' stored under session key "Param" before Window_Open is called, so the value is
            ' already in session when the opened KPRINT.aspx request with P=ERR1 arrives.
            pm.gskbn1 = "K"
            Session.Item("Param") = pm
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")

            ' This point is reached only if nothing above threw. Markers, focus and the print
            ' window are all in place by now.
            Data_Check = True

        Catch ex As Exception
            ' An exception from any helper call or control update lands here. The message is shown
            ' through JMsgBox with the method name as the first argument, and Exit Function leaves
            ' the result False. Markers written before the failure keep their values.
            JMsgBox("Data_Check", ex.Message)
            Exit Function
        Finally
            ' Finally runs after both the normal path and Exit Function, so the helper opened
            ' before the Try is closed on every path that enters the Try.
            CheckDB.Close()
        End Try

    End Function


End Class
