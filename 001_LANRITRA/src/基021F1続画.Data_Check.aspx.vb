' Checks the data entered on this page with a ClsCheck object, marks each field whose check
' failed, and opens the error print page. The checker is opened and given five page-level values.
' Its previous error work is then cleared, seven check routines are run, and it is asked to build
' its error output with a limit of 50. Each error code is then queried with the filter 正誤='×'. A
' hit writes "ERR" into that field's marker and remembers the field's input box if none is
' remembered yet. Afterwards the parameter object is stored in Session and the print window is
' opened.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports CHKIB.COM00

Partial Public Class 基021F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' 項目チェック 20210512
    ''' </summary>
    Private Function Data_Check() As Boolean
        ' The result stays False unless the Try block reaches the end, so any exception thrown
        ' during the checks makes the caller see False.
        Data_Check = False

        ' One checker instance serves the whole run: it is opened here, used for every check and
        ' lookup below, and closed in the Finally block.
        Dim clsChk As New ClsCheck

        ' Open is called outside the Try, so if it throws, the exception goes straight to the
        ' caller with no message box and the Finally block with Close does not run.
        clsChk.Open()
        ' The five page values are copied into the checker before any check routine is called, so
        ' every routine and lookup below runs with the same values.
        clsChk.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        clsChk.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        clsChk.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        clsChk.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        clsChk.gdiv = gdiv

        ' Holds the first input box whose check failed. The If-Nothing guard on every branch below
        ' means the earliest failing check in code order wins, not the earliest field on screen.
        Dim txtFocus As TextBox = Nothing
        Try
            ' Every marker is blanked before the checks run, so a field shows "ERR" only when it
            ' fails in this run and not because of an earlier one. Each row of fields has four
            ' markers (MK, AMK, BMK, CMK), and they line up with input boxes ending 01 to 04.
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

            ' The 093, 094 and 095 markers are cleared as a separate group, but the rule is the
            ' same as above: any marker not blanked here would keep its old text when its check
            ' passes.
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

            ' Focus tracking starts again from nothing here, so the first check below that hits
            ' sets the focus target.
            txtFocus = Nothing

            'ｴﾗｰﾜｰｸ削除
            clsChk.ERRW削()

            ' The seven routines run in this order, each with argument 0. They run after the error
            ' work is cleared and before ERR作, so the error output is built from this run's
            ' results only.
            clsChk.基021F1続CHK1(0)
            clsChk.基021F1続CHK4(0)
            clsChk.基021F1続CHK5(0)
            clsChk.基021F1続CHK6(0)
            clsChk.基021F1続CHK7(0)
            clsChk.基021F1続CHK8(0)
            clsChk.基021F1続CHK9(0)

            Const ERRSU = 50 'ERR作成時の限界値
            ' ERR作 is called once, after all check routines have finished, with the limit of 50
            ' passed in.
            clsChk.ERR作(ERRSU)

            ' Every check below has the same shape. Exist is asked about one error code, with
            ' "CHERR" and "ERRCD" as its table and column arguments and 正誤='×' as its filter. A
            ' hit sets one marker and may set the focus target. For example, if only K1F1003 hits,
            ' K041BMK shows "ERR" and focus goes to H04103.
            If clsChk.Exist(1, "K1F1001", "CHERR", "ERRCD", "正誤='×' ") Then
                K041MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H04101
            End If
            If clsChk.Exist(1, "K1F1002", "CHERR", "ERRCD", "正誤='×' ") Then
                K041AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H04102
            End If
            If clsChk.Exist(1, "K1F1003", "CHERR", "ERRCD", "正誤='×' ") Then
                K041BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H04103
            End If
            If clsChk.Exist(1, "K1F1004", "CHERR", "ERRCD", "正誤='×' ") Then
                K041CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H04104
            End If

            ' The 022 row follows the same A/B/C pattern. Codes K1F1008 to K1F1011 map to markers
            ' K022MK to K022CMK and to input boxes H02201 to H02204.
            If clsChk.Exist(1, "K1F1008", "CHERR", "ERRCD", "正誤='×' ") Then
                K022MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02201
            End If
            If clsChk.Exist(1, "K1F1009", "CHERR", "ERRCD", "正誤='×' ") Then
                K022AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02202
            End If
            If clsChk.Exist(1, "K1F1010", "CHERR", "ERRCD", "正誤='×' ") Then
                K022BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02203
            End If
            If clsChk.Exist(1, "K1F1011", "CHERR", "ERRCD", "正誤='×' ") Then
                K022CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02204
            End If

            ' K1F1015 maps to the single marker K022IMK and the input box H022I, which are outside
            ' the four-column pattern.
            If clsChk.Exist(1, "K1F1015", "CHERR", "ERRCD", "正誤='×' ") Then
                K022IMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H022I
            End If
            ' The 011 row uses every other code number (1156, 1158, 1160, 1162) for its four
            ' columns.
            If clsChk.Exist(1, "K1F1156", "CHERR", "ERRCD", "正誤='×' ") Then
                K011MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01101
            End If
            If clsChk.Exist(1, "K1F1158", "CHERR", "ERRCD", "正誤='×' ") Then
                K011AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01102
            End If
            If clsChk.Exist(1, "K1F1160", "CHERR", "ERRCD", "正誤='×' ") Then
                K011BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01103
            End If
            If clsChk.Exist(1, "K1F1162", "CHERR", "ERRCD", "正誤='×' ") Then
                K011CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01104
            End If
            ' From here the 013 and 053 rows are checked in alternating order, column by column.
            ' If both K1F1172 and K1F1174 hit, focus goes to H05301 because K1F1172 is checked
            ' first, even though H01302 belongs to the 013 row.
            If clsChk.Exist(1, "K1F1170", "CHERR", "ERRCD", "正誤='×' ") Then
                K013MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01301
            End If
            If clsChk.Exist(1, "K1F1172", "CHERR", "ERRCD", "正誤='×' ") Then
                K053MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H05301
            End If
            If clsChk.Exist(1, "K1F1174", "CHERR", "ERRCD", "正誤='×' ") Then
                K013AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01302
            End If
            If clsChk.Exist(1, "K1F1176", "CHERR", "ERRCD", "正誤='×' ") Then
                K053AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H05302
            End If
            If clsChk.Exist(1, "K1F1178", "CHERR", "ERRCD", "正誤='×' ") Then
                K013BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01303
            End If
            If clsChk.Exist(1, "K1F1180", "CHERR", "ERRCD", "正誤='×' ") Then
                K053BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H05303
            End If
            If clsChk.Exist(1, "K1F1182", "CHERR", "ERRCD", "正誤='×' ") Then
                K013CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01304
            End If
            If clsChk.Exist(1, "K1F1184", "CHERR", "ERRCD", "正誤='×' ") Then
                K053CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H05304
            End If
            ' The 014 and 054 rows alternate in the same way, with code numbers stepping by 2 from
            ' K1F1198 to K1F1212.
            If clsChk.Exist(1, "K1F1198", "CHERR", "ERRCD", "正誤='×' ") Then
                K014MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01401
            End If
            If clsChk.Exist(1, "K1F1200", "CHERR", "ERRCD", "正誤='×' ") Then
                K054MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H05401
            End If
            If clsChk.Exist(1, "K1F1202", "CHERR", "ERRCD", "正誤='×' ") Then
                K014AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01402
            End If
            If clsChk.Exist(1, "K1F1204", "CHERR", "ERRCD", "正誤='×' ") Then
                K054AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H05402
            End If
            If clsChk.Exist(1, "K1F1206", "CHERR", "ERRCD", "正誤='×' ") Then
                K014BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01403
            End If
            If clsChk.Exist(1, "K1F1208", "CHERR", "ERRCD", "正誤='×' ") Then
                K054BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H05403
            End If
            If clsChk.Exist(1, "K1F1210", "CHERR", "ERRCD", "正誤='×' ") Then
                K014CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01404
            End If
            If clsChk.Exist(1, "K1F1212", "CHERR", "ERRCD", "正誤='×' ") Then
                K054CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H05404
            End If
            ' The 015 and 055 rows alternate in the same way, with code numbers stepping by 2 from
            ' K1F1226 to K1F1240.
            If clsChk.Exist(1, "K1F1226", "CHERR", "ERRCD", "正誤='×' ") Then
                K015MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01501
            End If
            If clsChk.Exist(1, "K1F1228", "CHERR", "ERRCD", "正誤='×' ") Then
                K055MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H05501
            End If
            If clsChk.Exist(1, "K1F1230", "CHERR", "ERRCD", "正誤='×' ") Then
                K015AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01502
            End If
            If clsChk.Exist(1, "K1F1232", "CHERR", "ERRCD", "正誤='×' ") Then
                K055AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H05502
            End If
            If clsChk.Exist(1, "K1F1234", "CHERR", "ERRCD", "正誤='×' ") Then
                K015BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01503
            End If
            If clsChk.Exist(1, "K1F1236", "CHERR", "ERRCD", "正誤='×' ") Then
                K055BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H05503
            End If
            If clsChk.Exist(1, "K1F1238", "CHERR", "ERRCD", "正誤='×' ") Then
                K015CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01504
            End If
            If clsChk.Exist(1, "K1F1240", "CHERR", "ERRCD", "正誤='×' ") Then
                K055CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H05504
            End If
            ' A second set of codes starts here and lights markers already used above. K1F1254
            ' sets K013MK just as K1F1170 does, so either code makes that marker show "ERR".
            ' Setting it twice is harmless, because the text is the same and the focus guard
            ' ignores later hits.
            If clsChk.Exist(1, "K1F1254", "CHERR", "ERRCD", "正誤='×' ") Then
                K013MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01301
            End If
            If clsChk.Exist(1, "K1F1255", "CHERR", "ERRCD", "正誤='×' ") Then
                K023MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02301
            End If

            ' The 013, 023 and 093 rows are checked as triples per column, so code numbers are not
            ' in ascending order. If K1F1404 and K1F1258 both hit, focus goes to H09301 because
            ' K1F1404 is checked first.
            If clsChk.Exist(1, "K1F1404", "CHERR", "ERRCD", "正誤='×' ") Then
                K093MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H09301
            End If
            If clsChk.Exist(1, "K1F1258", "CHERR", "ERRCD", "正誤='×' ") Then
                K013AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01302
            End If
            If clsChk.Exist(1, "K1F1259", "CHERR", "ERRCD", "正誤='×' ") Then
                K023AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02302
            End If
            If clsChk.Exist(1, "K1F1406", "CHERR", "ERRCD", "正誤='×' ") Then
                K093AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H09302
            End If
            If clsChk.Exist(1, "K1F1262", "CHERR", "ERRCD", "正誤='×' ") Then
                K013BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01303
            End If
            If clsChk.Exist(1, "K1F1263", "CHERR", "ERRCD", "正誤='×' ") Then
                K023BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02303
            End If
            If clsChk.Exist(1, "K1F1408", "CHERR", "ERRCD", "正誤='×' ") Then
                K093BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H09303
            End If
            If clsChk.Exist(1, "K1F1266", "CHERR", "ERRCD", "正誤='×' ") Then
                K013CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01304
            End If
            If clsChk.Exist(1, "K1F1267", "CHERR", "ERRCD", "正誤='×' ") Then
                K023CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02304
            End If
            If clsChk.Exist(1, "K1F1410", "CHERR", "ERRCD", "正誤='×' ") Then
                K093CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H09304
            End If
            ' The 014, 024 and 094 rows repeat the triple pattern. K1F1282 relights K014MK, which
            ' K1F1198 can also set.
            If clsChk.Exist(1, "K1F1282", "CHERR", "ERRCD", "正誤='×' ") Then
                K014MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01401
            End If
            If clsChk.Exist(1, "K1F1283", "CHERR", "ERRCD", "正誤='×' ") Then
                K024MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02401
            End If
            If clsChk.Exist(1, "K1F1412", "CHERR", "ERRCD", "正誤='×' ") Then
                K094MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H09401
            End If
            If clsChk.Exist(1, "K1F1286", "CHERR", "ERRCD", "正誤='×' ") Then
                K014AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01402
            End If
            If clsChk.Exist(1, "K1F1287", "CHERR", "ERRCD", "正誤='×' ") Then
                K024AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02402
            End If
            If clsChk.Exist(1, "K1F1414", "CHERR", "ERRCD", "正誤='×' ") Then
                K094AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H09402
            End If
            If clsChk.Exist(1, "K1F1290", "CHERR", "ERRCD", "正誤='×' ") Then
                K014BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01403
            End If
            If clsChk.Exist(1, "K1F1291", "CHERR", "ERRCD", "正誤='×' ") Then
                K024BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02403
            End If
            If clsChk.Exist(1, "K1F1416", "CHERR", "ERRCD", "正誤='×' ") Then
                K094BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H09403
            End If
            If clsChk.Exist(1, "K1F1294", "CHERR", "ERRCD", "正誤='×' ") Then
                K014CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01404
            End If
            If clsChk.Exist(1, "K1F1295", "CHERR", "ERRCD", "正誤='×' ") Then
                K024CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02404
            End If
            If clsChk.Exist(1, "K1F1418", "CHERR", "ERRCD", "正誤='×' ") Then
                K094CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H09404
            End If
            ' The 015, 025 and 095 rows repeat the triple pattern. K1F1310 relights K015MK, which
            ' K1F1226 can also set.
            If clsChk.Exist(1, "K1F1310", "CHERR", "ERRCD", "正誤='×' ") Then
                K015MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01501
            End If
            If clsChk.Exist(1, "K1F1311", "CHERR", "ERRCD", "正誤='×' ") Then
                K025MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02501
            End If
            If clsChk.Exist(1, "K1F1420", "CHERR", "ERRCD", "正誤='×' ") Then
                K095MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H09501
            End If
            If clsChk.Exist(1, "K1F1314", "CHERR", "ERRCD", "正誤='×' ") Then
                K015AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01502
            End If
            If clsChk.Exist(1, "K1F1315", "CHERR", "ERRCD", "正誤='×' ") Then
                K025AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02502
            End If
            If clsChk.Exist(1, "K1F1422", "CHERR", "ERRCD", "正誤='×' ") Then
                K095AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H09502
            End If
            If clsChk.Exist(1, "K1F1318", "CHERR", "ERRCD", "正誤='×' ") Then
                K015BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01503
            End If
            If clsChk.Exist(1, "K1F1319", "CHERR", "ERRCD", "正誤='×' ") Then
                K025BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02503
            End If
            If clsChk.Exist(1, "K1F1424", "CHERR", "ERRCD", "正誤='×' ") Then
                K095BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H09503
            End If
            If clsChk.Exist(1, "K1F1322", "CHERR", "ERRCD", "正誤='×' ") Then
                K015CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01504
            End If
            If clsChk.Exist(1, "K1F1323", "CHERR", "ERRCD", "正誤='×' ") Then
                K025CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H02504
            End If
            If clsChk.Exist(1, "K1F1426", "CHERR", "ERRCD", "正誤='×' ") Then
                K095CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H09504
            End If
            ' The 017, 018 and 019 rows are checked one row at a time, each using every other code
            ' number for its four columns.
            If clsChk.Exist(1, "K1F1338", "CHERR", "ERRCD", "正誤='×' ") Then
                K017MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01701
            End If
            If clsChk.Exist(1, "K1F1340", "CHERR", "ERRCD", "正誤='×' ") Then
                K017AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01702
            End If
            If clsChk.Exist(1, "K1F1342", "CHERR", "ERRCD", "正誤='×' ") Then
                K017BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01703
            End If
            If clsChk.Exist(1, "K1F1344", "CHERR", "ERRCD", "正誤='×' ") Then
                K017CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01704
            End If
            If clsChk.Exist(1, "K1F1352", "CHERR", "ERRCD", "正誤='×' ") Then
                K018MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01801
            End If
            If clsChk.Exist(1, "K1F1354", "CHERR", "ERRCD", "正誤='×' ") Then
                K018AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01802
            End If
            If clsChk.Exist(1, "K1F1356", "CHERR", "ERRCD", "正誤='×' ") Then
                K018BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01803
            End If
            If clsChk.Exist(1, "K1F1358", "CHERR", "ERRCD", "正誤='×' ") Then
                K018CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01804
            End If
            If clsChk.Exist(1, "K1F1366", "CHERR", "ERRCD", "正誤='×' ") Then
                K019MK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01901
            End If
            If clsChk.Exist(1, "K1F1368", "CHERR", "ERRCD", "正誤='×' ") Then
                K019AMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01902
            End If
            If clsChk.Exist(1, "K1F1370", "CHERR", "ERRCD", "正誤='×' ") Then
                K019BMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01903
            End If
            If clsChk.Exist(1, "K1F1372", "CHERR", "ERRCD", "正誤='×' ") Then
                K019CMK.Text = "ERR"
                If txtFocus Is Nothing Then txtFocus = H01904
            End If

            ' Focus is set only once, after all checks have run, so it lands on the first failing
            ' field in check order. It is skipped when nothing hit.
            If txtFocus IsNot Nothing Then txtFocus.Focus()

            ' These steps run whether or not any marker was set. The print window is opened after
            ' every completed check run, and the function still returns True.
            pm.gskbn1 = "K"
            ' pm is stored in Session under "Param" after gskbn1 is set, so whatever reads "Param"
            ' for the print page gets the "K" value.
            Session("Param") = pm
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")

            ' True only means the run completed without an exception. Whether any field failed is
            ' shown by the markers, not by this result.
            Data_Check = True

            ' Leaving here still runs the Finally block, so the checker is closed after a
            ' successful run.
            Exit Function

        Catch ex As Exception
            ' Any failure from clearing, checking, lookup or opening the window is shown in a
            ' message box under the name "Data_Check". The result then stays False.
            JMsgBox("Data_Check", ex.Message)
            Exit Function
        Finally
            ' Close runs on both the success and the exception paths, so each run that got past
            ' Open closes the checker it opened.
            clsChk.Close()
        End Try

    End Function

End Class
