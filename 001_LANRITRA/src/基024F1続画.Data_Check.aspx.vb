' Runs this page's data checks and marks each screen field whose check failed. Data_Check copies
' the page's key values onto a ClsCheck instance and blanks the error marker labels. The checker
' then resets its error work table and runs its check routines. The method asks it, code by code,
' whether a failed entry exists, and writes "ERR" into the matching marker label. The first
' failing field, in the order the codes are tested, gets input focus, and an error print window is
' opened. The checker is closed through the Finally block.
Imports System.Web.UI.WebControls

Partial Public Class 基024F1続画
    Inherits System.Web.UI.Page

    '   データチェック（キチッとカード）
    Private Function Data_Check() As Boolean

        ' The result starts as False and is switched to True only on the last step of the Try
        ' block, so any exception raised after this point makes the caller see False. True means
        ' the checks ran to completion, not that no field was marked: the number of "ERR" markers
        ' never affects the return value.
        Data_Check = False
        ' This one checker instance runs every check routine, answers every Exist query below and
        ' is closed in the Finally block.
        Dim cn As New ClsCheck '

        ' Open is called before the Try block, ahead of copying any value in or running any check.
        cn.Open()


        ' The page's key values are copied onto the checker here, so they are already set when the
        ' CHK routines and ERR作 are called further down.
        cn.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        cn.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        cn.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        cn.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        cn.gdiv = gdiv

        ' focusset holds the text box that will receive focus; the "If focusset Is Nothing" tests
        ' below rely on it being Nothing until the first failed check is found.
        Dim focusset As TextBox = Nothing

        Try

            ' Each marker label that the tests below can set is blanked first, so an "ERR" left by
            ' an earlier postback does not carry over into this result; only a failed test in this
            ' run can set a label back to "ERR".
            K041MK.Text = ""
            K041AMK.Text = ""
            K041BMK.Text = ""
            K041CMK.Text = ""
            K022MK.Text = ""
            K022AMK.Text = ""
            K022BMK.Text = ""
            K022CMK.Text = ""
            K022IMK.Text = ""

            ' The labels come in groups of four per item (no suffix, A, B, C), and each group
            ' pairs with the H text boxes ending 01 to 04 in the focus assignments below.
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

            ' focusset is reset to Nothing so that the first failed test below claims the focus
            ' slot.
            focusset = Nothing

            ' The work table is reset before any check routine runs; calling it after the checks
            ' would clear what they had just produced, and skipping it could let entries from an
            ' earlier run make Exist report a failure.
            cn.ERRW削()        'エラーワークテーブル初期化
            ' The check routines are called in a fixed order, each with argument 0, and ERR作 is
            ' called last with 50; every Exist query below is made only after all of these calls
            ' have returned.
            cn.基024F1続CHK1(0)
            cn.基024F1続CHK4(0)
            cn.基024F1続CHK5(0)
            cn.基024F1続CHK6(0)
            cn.基024F1続CHK7(0)
            cn.基024F1続CHK8(0)
            cn.基024F1続CHK9(0)
            cn.ERR作(50)
            'チェックリストへの書き込み処理は発生せず23.04.01

            'エラー値のセット
            If cn.Exist(1, "K1F1001", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' Each block has the same shape. Exist is given the code, the table name CHERR,
                ' the column ERRCD and the condition 正誤='×'. When it returns True, the paired
                ' marker shows "ERR" and, if no earlier block has set focusset, the paired text
                ' box becomes the focus target. For example, if K1F1002 and K1F1009 both fail,
                ' K041AMK and K022AMK both show "ERR", but focus goes to H04102 because its test
                ' runs first.
                K041MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H04101
            End If

            If cn.Exist(1, "K1F1002", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H04102
            End If
            If cn.Exist(1, "K1F1003", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H04103
            End If
            If cn.Exist(1, "K1F1004", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H04104
            End If

            ' The K022 group adds a fifth code, K1F1015, whose marker K022IMK pairs with text box
            ' H022I instead of a numbered box.
            If cn.Exist(1, "K1F1008", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02201
            End If
            If cn.Exist(1, "K1F1009", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02202
            End If
            If cn.Exist(1, "K1F1010", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02203
            End If
            If cn.Exist(1, "K1F1011", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02204
            End If
            If cn.Exist(1, "K1F1015", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022IMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H022I
            End If

            ' Within each run from here on, the codes rise in steps of two, one code per marker
            ' label.
            If cn.Exist(1, "K1F1156", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01101
            End If
            If cn.Exist(1, "K1F1158", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01102
            End If
            If cn.Exist(1, "K1F1160", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01103
            End If
            If cn.Exist(1, "K1F1162", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01104
            End If
            ' In this run the K013 and K053 tests alternate, so focus priority interleaves the two
            ' groups. A failure on K1F1172 (H05301) wins over one on K1F1174 (H01302), even though
            ' H01302 belongs to the group tested first in the pair before.
            If cn.Exist(1, "K1F1170", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01301
            End If
            If cn.Exist(1, "K1F1172", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H05301
            End If
            If cn.Exist(1, "K1F1174", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01302
            End If
            If cn.Exist(1, "K1F1176", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H05302
            End If
            If cn.Exist(1, "K1F1178", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01303
            End If
            If cn.Exist(1, "K1F1180", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H05303
            End If
            If cn.Exist(1, "K1F1182", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01304
            End If
            If cn.Exist(1, "K1F1184", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H05304
            End If
            ' The K014/K054 run here and the K015/K055 run below follow the same alternating
            ' pattern, four pairs each.
            If cn.Exist(1, "K1F1198", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01401
            End If
            If cn.Exist(1, "K1F1200", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H05401
            End If
            If cn.Exist(1, "K1F1202", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01402
            End If
            If cn.Exist(1, "K1F1204", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H05402
            End If
            If cn.Exist(1, "K1F1206", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01403
            End If
            If cn.Exist(1, "K1F1208", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H05403
            End If
            If cn.Exist(1, "K1F1210", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01404
            End If
            If cn.Exist(1, "K1F1212", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H05404
            End If
            If cn.Exist(1, "K1F1226", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01501
            End If
            If cn.Exist(1, "K1F1228", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H05501
            End If
            If cn.Exist(1, "K1F1230", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01502
            End If
            If cn.Exist(1, "K1F1232", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H05502
            End If
            If cn.Exist(1, "K1F1234", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01503
            End If
            If cn.Exist(1, "K1F1236", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H05503
            End If
            If cn.Exist(1, "K1F1238", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01504
            End If
            If cn.Exist(1, "K1F1240", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H05504
            End If

            ' Some markers are driven by more than one code: K013MK is set by K1F1170 above and
            ' again by K1F1254 here. Either code alone is enough, and a second hit leaves the
            ' label as "ERR". Because this test comes later, it takes focus only if every earlier
            ' test passed.
            If cn.Exist(1, "K1F1254", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01301
            End If
            If cn.Exist(1, "K1F1255", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02301
            End If


            ' Codes are not tested in numeric order. K1F1404 sits between K1F1255 and K1F1258, so
            ' the tests are grouped by item triplet (K013, K023, K093), and focus priority follows
            ' those triplets rather than the code numbers.
            If cn.Exist(1, "K1F1404", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H09301
            End If

            If cn.Exist(1, "K1F1258", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01302
            End If
            If cn.Exist(1, "K1F1259", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02302
            End If
            If cn.Exist(1, "K1F1406", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H09302
            End If

            If cn.Exist(1, "K1F1262", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01303
            End If
            If cn.Exist(1, "K1F1263", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02303
            End If
            If cn.Exist(1, "K1F1408", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H09303
            End If

            If cn.Exist(1, "K1F1266", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01304
            End If
            If cn.Exist(1, "K1F1267", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02304
            End If
            If cn.Exist(1, "K1F1410", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H09304
            End If

            ' Same triplet pattern for K014, K024 and K094; the K014 markers here are the same
            ' labels that K1F1198 to K1F1210 can already set.
            If cn.Exist(1, "K1F1282", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01401
            End If
            If cn.Exist(1, "K1F1283", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02401
            End If
            If cn.Exist(1, "K1F1412", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H09401
            End If

            If cn.Exist(1, "K1F1286", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01402
            End If
            If cn.Exist(1, "K1F1287", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02402
            End If
            If cn.Exist(1, "K1F1414", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H09402
            End If

            If cn.Exist(1, "K1F1290", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01403
            End If
            If cn.Exist(1, "K1F1291", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02403
            End If
            If cn.Exist(1, "K1F1416", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H09403
            End If

            If cn.Exist(1, "K1F1294", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01404
            End If
            If cn.Exist(1, "K1F1295", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02404
            End If
            If cn.Exist(1, "K1F1418", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H09404
            End If

            ' Same triplet pattern for K015, K025 and K095; the K015 markers repeat those set
            ' through K1F1226 to K1F1238.
            If cn.Exist(1, "K1F1310", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01501
            End If
            If cn.Exist(1, "K1F1311", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02501
            End If
            If cn.Exist(1, "K1F1420", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H09501
            End If

            If cn.Exist(1, "K1F1314", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01502
            End If
            If cn.Exist(1, "K1F1315", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02502
            End If
            If cn.Exist(1, "K1F1422", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H09502
            End If

            If cn.Exist(1, "K1F1318", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01503
            End If
            If cn.Exist(1, "K1F1319", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02503
            End If
            If cn.Exist(1, "K1F1424", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H09503
            End If

            If cn.Exist(1, "K1F1322", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01504
            End If
            If cn.Exist(1, "K1F1323", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H02504
            End If
            If cn.Exist(1, "K1F1426", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H09504
            End If


            ' The K017, K018 and K019 groups are each driven by a single set of four codes and are
            ' tested last, so they take focus only when every earlier test passed.
            If cn.Exist(1, "K1F1338", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01701
            End If
            If cn.Exist(1, "K1F1340", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01702
            End If
            If cn.Exist(1, "K1F1342", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01703
            End If
            If cn.Exist(1, "K1F1344", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01704
            End If

            If cn.Exist(1, "K1F1352", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01801
            End If
            If cn.Exist(1, "K1F1354", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01802
            End If
            If cn.Exist(1, "K1F1356", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01803
            End If
            If cn.Exist(1, "K1F1358", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01804
            End If

            If cn.Exist(1, "K1F1366", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019MK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01901
            End If
            If cn.Exist(1, "K1F1368", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019AMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01902
            End If
            If cn.Exist(1, "K1F1370", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019BMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01903
            End If
            If cn.Exist(1, "K1F1372", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019CMK.Text = "ERR"
                If focusset Is Nothing Then focusset = H01904
            End If

            ' Focus is requested only when at least one test failed; with no failures, the page's
            ' focus is left as it was.
            If focusset IsNot Nothing Then
                focusset.Focus()
            End If

            'エラー画面の前の画面から移動の場合も有効とする 20.9.24
            pm.gskbn1 = "K"
            ' gskbn1 is changed and the parameter object is written back to session state before
            ' the window is opened, so the updated object is already in session at that point.
            Session("Param") = pm

            ' The error print window is opened on every run that reaches this line, whether or not
            ' any marker was set; P=ERR1 is the only query value passed to KPRINT.aspx.
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")

            ' Leaving through Exit Function still runs the Finally block, so the checker is closed
            ' on this path too.
            Data_Check = True
            Exit Function

        Catch ex As Exception
            ' An exception from any step inside Try is reported through JMsgBox with the method
            ' name and the exception message. The function then returns False, because the result
            ' was never set to True. Marker labels keep whatever state they had when the exception
            ' was raised.
            JMsgBox("Data_Check", ex.Message)
        Finally
            ' Close runs after both the normal exit and the exception path, releasing the checker
            ' opened before the Try block.
            cn.Close()  '追加 2009.1.6
        End Try

    End Function


End Class
