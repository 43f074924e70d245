' Validates the figures entered on the 基022F1続画 page by running a fixed series of checks through a
' ClsCheck object, then flags each input group whose check failed. Data_Check copies the page's
' g-prefixed context values onto the checker and clears every marker label. It then runs ERRW削,
' the 基022F1続CHK calls and ERR作, in that order, and asks Exist about one check code at a time. A
' hit writes "ERR" into the matching label and, if no field has been chosen yet, records the
' matching text box for focus. Afterwards it stores pm in session, opens KPRINT.aspx with P=ERR1,
' and closes the checker in every case.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports AjaxControlToolkit

Partial Public Class 基022F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns True once the checks, the marker updates and the print window call all finish
    ''' without an exception, whether or not any check failed. It returns False only when an
    ''' exception is caught. The result therefore does not tell valid input from invalid input; the
    ''' "ERR" labels carry that.
    ''' </summary>
    Private Function Data_Check() As Boolean
        ' Stays False unless the Try block reaches its last statement, so an exception thrown
        ' anywhere inside it leaves the method returning False.
        Dim dataCheck As Boolean = False
        Dim cCHK As New ClsCheck
        ' Open is called before the Try, so an exception from Open or from the property copies
        ' below goes to the caller without passing through JMsgBox and without reaching the Close
        ' in Finally.
        cCHK.Open()
        ' The checker is given the page's current context values before any check runs; the check
        ' calls below take only a numeric argument, so these properties are what this method hands
        ' over from the page.
        cCHK.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        cCHK.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        cCHK.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        cCHK.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        ' gdiv is copied along with the other context values; all five must be assigned before
        ' ERRW削 and the check calls.
        cCHK.gdiv = gdiv
        ' Holds the first text box whose check failed, in the order the tests run below; Nothing
        ' means no failure has been found yet.
        Dim setFocus As TextBox = Nothing

        Try

            ' Every marker label is blanked first, so a label still showing "ERR" from an earlier
            ' run is cleared when its field now passes; only labels whose test fails below are set
            ' again.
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

            ' Reset right before testing, so the focus candidate comes only from the Exist tests
            ' that follow.
            setFocus = Nothing

            ' The order matters here: ERRW削 runs before the checks and ERR作(50) runs after them.
            ' The Exist tests read the outcome only after all of these calls have completed.
            cCHK.ERRW削()
            ' An exception from any check routine skips the remaining routines and every marker
            ' update, and is reported through JMsgBox.
            cCHK.基022F1続CHK1(0)
            cCHK.基022F1続CHK4(0)
            cCHK.基022F1続CHK5(0)
            cCHK.基022F1続CHK6(0)
            cCHK.基022F1続CHK7(0)
            cCHK.基022F1続CHK8(0)
            cCHK.基022F1続CHK9(0)
            cCHK.ERR作(50)


            ' Each test passes 1, a check code, "CHERR", "ERRCD" and the condition 正誤='×' to
            ' Exist, and a True result marks the label tied to that code. The tests do not depend
            ' on each other, so a failure never stops later tests and several labels can show
            ' "ERR" at once.
            If cCHK.Exist(1, "K1F1001", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041MK.Text = "ERR"
                ' Focus goes only to the first failing field in test order, not in screen order;
                ' later failures set their labels but leave setFocus alone. Example: if K1F1172
                ' and K1F1008 both fail, K1F1008 is tested earlier, so H02201 gets focus and
                ' H05301 does not.
                If setFocus Is Nothing Then
                    setFocus = H04101
                End If
            End If
            If cCHK.Exist(1, "K1F1002", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H04102
                End If
            End If
            If cCHK.Exist(1, "K1F1003", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H04103
                End If
            End If
            If cCHK.Exist(1, "K1F1004", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H04104
                End If
            End If
            ' The K022 group uses five codes: K1F1008 to K1F1011 for the plain, A, B and C labels,
            ' and K1F1015 for K022IMK with H022I.
            If cCHK.Exist(1, "K1F1008", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02201
                End If
            End If
            If cCHK.Exist(1, "K1F1009", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02202
                End If
            End If
            If cCHK.Exist(1, "K1F1010", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02203
                End If
            End If
            If cCHK.Exist(1, "K1F1011", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02204
                End If
            End If
            If cCHK.Exist(1, "K1F1015", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022IMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H022I
                End If
            End If
            ' From here the codes step by two, so K1F1156, K1F1158, K1F1160 and K1F1162 map in
            ' turn to the K011 labels and to H01101 through H01104.
            If cCHK.Exist(1, "K1F1156", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01101
                End If
            End If
            If cCHK.Exist(1, "K1F1158", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01102
                End If
            End If
            If cCHK.Exist(1, "K1F1160", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01103
                End If
            End If
            If cCHK.Exist(1, "K1F1162", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01104
                End If
            End If
            ' The K013 and K053 codes alternate: K1F1170 goes to K013MK, K1F1172 to K053MK,
            ' K1F1174 to K013AMK and so on. The two groups are tested interleaved, so the first
            ' failure can land on either an H013 or an H053 box.
            If cCHK.Exist(1, "K1F1170", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01301
                End If
            End If
            If cCHK.Exist(1, "K1F1172", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H05301
                End If
            End If
            If cCHK.Exist(1, "K1F1174", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01302
                End If
            End If
            If cCHK.Exist(1, "K1F1176", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H05302
                End If
            End If
            If cCHK.Exist(1, "K1F1178", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01303
                End If
            End If
            If cCHK.Exist(1, "K1F1180", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H05303
                End If
            End If
            If cCHK.Exist(1, "K1F1182", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01304
                End If
            End If
            If cCHK.Exist(1, "K1F1184", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K053CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H05304
                End If
            End If
            ' K014 and K054 follow the same alternating order, with K1F1198 to K1F1212 in steps of
            ' two.
            If cCHK.Exist(1, "K1F1198", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01401
                End If
            End If
            If cCHK.Exist(1, "K1F1200", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H05401
                End If
            End If
            If cCHK.Exist(1, "K1F1202", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01402
                End If
            End If
            If cCHK.Exist(1, "K1F1204", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H05402
                End If
            End If
            If cCHK.Exist(1, "K1F1206", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01403
                End If
            End If
            If cCHK.Exist(1, "K1F1208", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H05403
                End If
            End If
            If cCHK.Exist(1, "K1F1210", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01404
                End If
            End If
            If cCHK.Exist(1, "K1F1212", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K054CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H05404
                End If
            End If
            ' K015 and K055 alternate the same way, with K1F1226 to K1F1240.
            If cCHK.Exist(1, "K1F1226", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01501
                End If
            End If
            If cCHK.Exist(1, "K1F1228", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H05501
                End If
            End If
            If cCHK.Exist(1, "K1F1230", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01502
                End If
            End If
            If cCHK.Exist(1, "K1F1232", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H05502
                End If
            End If
            If cCHK.Exist(1, "K1F1234", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01503
                End If
            End If
            If cCHK.Exist(1, "K1F1236", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H05503
                End If
            End If
            If cCHK.Exist(1, "K1F1238", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01504
                End If
            End If
            If cCHK.Exist(1, "K1F1240", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K055CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H05504
                End If
            End If

            ' A second set of codes feeds labels already handled above: K1F1254 sets K013MK again
            ' and points to H01301, as K1F1170 does. A label already showing "ERR" simply keeps
            ' it. Because setFocus keeps the earliest failure, a failure from here on moves focus
            ' only when nothing above failed.
            If cCHK.Exist(1, "K1F1254", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01301
                End If
            End If
            If cCHK.Exist(1, "K1F1255", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02301
                End If
            End If
            ' Codes from K1F1404 upward are tested between the K1F125x codes, so the K013, K023
            ' and K093 labels are checked in rotating triples: K1F1254, K1F1255, K1F1404, then
            ' K1F1258, K1F1259, K1F1406, and so on.
            If cCHK.Exist(1, "K1F1404", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H09301
                End If
            End If
            If cCHK.Exist(1, "K1F1258", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01302
                End If
            End If
            If cCHK.Exist(1, "K1F1259", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02302
                End If
            End If
            If cCHK.Exist(1, "K1F1406", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H09302
                End If
            End If
            If cCHK.Exist(1, "K1F1262", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01303
                End If
            End If
            If cCHK.Exist(1, "K1F1263", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02303
                End If
            End If
            If cCHK.Exist(1, "K1F1408", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H09303
                End If
            End If
            If cCHK.Exist(1, "K1F1266", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01304
                End If
            End If
            If cCHK.Exist(1, "K1F1267", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02304
                End If
            End If
            If cCHK.Exist(1, "K1F1410", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K093CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H09304
                End If
            End If
            ' The same triple rotation covers K014, K024 and K094; K1F1282 again reaches K014MK
            ' and H01401, which K1F1198 already targets.
            If cCHK.Exist(1, "K1F1282", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01401
                End If
            End If
            If cCHK.Exist(1, "K1F1283", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02401
                End If
            End If
            If cCHK.Exist(1, "K1F1412", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H09401
                End If
            End If
            If cCHK.Exist(1, "K1F1286", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01402
                End If
            End If
            If cCHK.Exist(1, "K1F1287", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02402
                End If
            End If
            If cCHK.Exist(1, "K1F1414", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H09402
                End If
            End If
            If cCHK.Exist(1, "K1F1290", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01403
                End If
            End If
            If cCHK.Exist(1, "K1F1291", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02403
                End If
            End If
            If cCHK.Exist(1, "K1F1416", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H09403
                End If
            End If
            If cCHK.Exist(1, "K1F1294", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01404
                End If
            End If
            If cCHK.Exist(1, "K1F1295", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02404
                End If
            End If
            If cCHK.Exist(1, "K1F1418", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H09404
                End If
            End If

            ' Triples for K015, K025 and K095 follow; K1F1310 shares K015MK and H01501 with
            ' K1F1226.
            If cCHK.Exist(1, "K1F1310", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01501
                End If
            End If
            If cCHK.Exist(1, "K1F1311", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02501
                End If
            End If
            If cCHK.Exist(1, "K1F1420", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H09501
                End If
            End If
            If cCHK.Exist(1, "K1F1314", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01502
                End If
            End If
            If cCHK.Exist(1, "K1F1315", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02502
                End If
            End If
            If cCHK.Exist(1, "K1F1422", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H09502
                End If
            End If
            If cCHK.Exist(1, "K1F1318", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01503
                End If
            End If
            If cCHK.Exist(1, "K1F1319", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02503
                End If
            End If
            If cCHK.Exist(1, "K1F1424", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H09503
                End If
            End If
            If cCHK.Exist(1, "K1F1322", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01504
                End If
            End If
            If cCHK.Exist(1, "K1F1323", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H02504
                End If
            End If
            If cCHK.Exist(1, "K1F1426", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H09504
                End If
            End If

            ' The K017 group uses K1F1338 to K1F1344 in steps of two, with one code per label and
            ' no second code feeding these labels.
            If cCHK.Exist(1, "K1F1338", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01701
                End If
            End If
            If cCHK.Exist(1, "K1F1340", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01702
                End If
            End If
            If cCHK.Exist(1, "K1F1342", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01703
                End If
            End If
            If cCHK.Exist(1, "K1F1344", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01704
                End If
            End If
            ' K018 uses K1F1352 to K1F1358 in the same one-code-per-label way.
            If cCHK.Exist(1, "K1F1352", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01801
                End If
            End If
            If cCHK.Exist(1, "K1F1354", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01802
                End If
            End If
            If cCHK.Exist(1, "K1F1356", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01803
                End If
            End If
            If cCHK.Exist(1, "K1F1358", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01804
                End If
            End If

            ' K019 uses K1F1366 to K1F1372. These are the last tests, so one of its boxes gets
            ' focus only when every earlier test passed.
            If cCHK.Exist(1, "K1F1366", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019MK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01901
                End If
            End If
            If cCHK.Exist(1, "K1F1368", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019AMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01902
                End If
            End If
            If cCHK.Exist(1, "K1F1370", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019BMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01903
                End If
            End If
            If cCHK.Exist(1, "K1F1372", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019CMK.Text = "ERR"
                If setFocus Is Nothing Then
                    setFocus = H01904
                End If
            End If

            ' Focus is set once, after all tests, so it lands on the earliest failure in test
            ' order; when every test passes, no control is focused here.
            If setFocus IsNot Nothing Then
                setFocus.Focus()
            End If

            ' pm is updated and stored in session state under "Param" before the window call, so
            ' the session entry already holds gskbn1 = "K" when Window_Open runs.
            pm.gskbn1 = "K"
            Session("Param") = pm
            ' Window_Open is called whether or not any test failed, with the query value P=ERR1
            ' and the title エラー印刷; it is skipped only when an exception occurred earlier in the
            ' Try.
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")

            ' Set only after every step above has completed, which makes this the single path to a
            ' True result.
            dataCheck = True

        Catch ex As Exception
            ' The exception is not rethrown: the method name and the message go to JMsgBox, and
            ' any markers set before the failure keep their current text.
            JMsgBox(NameOf(Data_Check), ex.Message)
        Finally
            ' Close runs on both the normal and the exception path, so the checker opened above is
            ' closed before the method returns.
            cCHK.Close()
        End Try
        Return dataCheck
    End Function

End Class
