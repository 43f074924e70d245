' Runs the data check for the 基024F1画 page: a ClsCheck instance is opened, given the page's five
' context values, made to run its check routines, and then asked code by code whether each error
' code is flagged. Each flagged code turns on one "ERR" marker label, and the input box tied to
' the first flagged code in source order receives focus. Afterwards the page parameters go into
' Session("Param") and an error print window is opened on KPRINT.aspx. ClsCheck is opened at the
' start and closed in Finally, so one instance serves the whole check.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Public Class 基024F1画
    Inherits System.Web.UI.Page


#Region " DATA Check"
    ''' <summary>
    ''' Returns True whenever the whole sequence finishes without an exception, whether or not any
    ''' error was found; only a caught exception leaves it False. Callers cannot use the result to
    ''' tell whether the input passed, since only the "ERR" labels show that.
    ''' </summary>
    Private Function Data_Check() As Boolean
        Dim RET As Boolean = False

        ' WW holds the check state for this call only; every check, every lookup and the final
        ' Close go through this one instance.
        Dim WW As New ClsCheck

        ' Open sits outside the Try, so if it throws, the exception leaves this method directly,
        ' with no JMsgBox and no Close.
        WW.Open()

        ' The five context values are copied onto WW here, ahead of the CHK calls, because the
        ' checks are run on WW rather than on the page and these calls must come first for the
        ' checks to see the values.
        WW.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        WW.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        WW.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        WW.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        WW.gdiv = gdiv

        ' t will hold the input box of the first flagged code met in the scan below; if it is
        ' still Nothing after the scan, no code was flagged and focus is not changed.
        Dim t As TextBox = Nothing
        ' Every marker label that the scan below can set to "ERR" is blanked here first, so a
        ' field that now passes loses a marker left from an earlier check. A new marker added to
        ' the scan needs its own clearing line here too, or its "ERR" will stay once shown.
        Try
            '再チェックの為エラーコードクリア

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

            ' Reset right before the scan so that only the first flagged code chooses the focus
            ' target.
            t = Nothing

            ' ERRW削 runs before the check routines, ERR作(50) runs after them, and all Exist
            ' lookups come only after ERR作(50); the lookups read whatever WW holds at that point,
            ' so this order has to be kept.
            Call WW.ERRW削()

            Call WW.基024F1CHK1(0)
            Call WW.基024F1CHK4(0)
            Call WW.基024F1CHK5(0)
            Call WW.基024F1CHK6(0)
            Call WW.基024F1CHK7(0)
            Call WW.基024F1CHK8(0)
            Call WW.基024F1CHK9(0)
            Call WW.ERR作(50)

            ' Each line asks WW.Exist whether the given error code is flagged, passing 1, the
            ' code, "CHERR", "ERRCD" and the condition 正誤='×'. On True it writes "ERR" into the
            ' marker label and, if no box has been picked yet, picks the matching H input box.
            ' Because of the "If t Is Nothing" guard, later lines never move focus away from an
            ' earlier hit.
            If WW.Exist(1, "K1F1001", "CHERR", "ERRCD", "正誤='×' ") = True Then K041MK.Text = "ERR" : If t Is Nothing Then t = H04101
            If WW.Exist(1, "K1F1002", "CHERR", "ERRCD", "正誤='×' ") = True Then K041AMK.Text = "ERR" : If t Is Nothing Then t = H04102
            If WW.Exist(1, "K1F1003", "CHERR", "ERRCD", "正誤='×' ") = True Then K041BMK.Text = "ERR" : If t Is Nothing Then t = H04103
            If WW.Exist(1, "K1F1004", "CHERR", "ERRCD", "正誤='×' ") = True Then K041CMK.Text = "ERR" : If t Is Nothing Then t = H04104

            ' Within each group the plain, A, B and C markers map to the boxes ending 01, 02, 03
            ' and 04 in that order; keep label and box in step when adding a line.
            If WW.Exist(1, "K1F1008", "CHERR", "ERRCD", "正誤='×' ") = True Then K022MK.Text = "ERR" : If t Is Nothing Then t = H02201
            If WW.Exist(1, "K1F1009", "CHERR", "ERRCD", "正誤='×' ") = True Then K022AMK.Text = "ERR" : If t Is Nothing Then t = H02202
            If WW.Exist(1, "K1F1010", "CHERR", "ERRCD", "正誤='×' ") = True Then K022BMK.Text = "ERR" : If t Is Nothing Then t = H02203
            If WW.Exist(1, "K1F1011", "CHERR", "ERRCD", "正誤='×' ") = True Then K022CMK.Text = "ERR" : If t Is Nothing Then t = H02204

            If WW.Exist(1, "K1F1015", "CHERR", "ERRCD", "正誤='×' ") = True Then K022IMK.Text = "ERR" : If t Is Nothing Then t = H022I

            If WW.Exist(1, "K1F1156", "CHERR", "ERRCD", "正誤='×' ") = True Then K011MK.Text = "ERR" : If t Is Nothing Then t = H01101
            If WW.Exist(1, "K1F1158", "CHERR", "ERRCD", "正誤='×' ") = True Then K011AMK.Text = "ERR" : If t Is Nothing Then t = H01102
            If WW.Exist(1, "K1F1160", "CHERR", "ERRCD", "正誤='×' ") = True Then K011BMK.Text = "ERR" : If t Is Nothing Then t = H01103
            If WW.Exist(1, "K1F1162", "CHERR", "ERRCD", "正誤='×' ") = True Then K011CMK.Text = "ERR" : If t Is Nothing Then t = H01104

            ' Here codes alternate between the K013 and K053 markers, and below between K014/K054
            ' and K015/K055, two code numbers apart. Focus follows this interleaved order, so a
            ' K053 hit on K1F1172 wins over a K013A hit on K1F1174.
            If WW.Exist(1, "K1F1170", "CHERR", "ERRCD", "正誤='×' ") = True Then K013MK.Text = "ERR" : If t Is Nothing Then t = H01301
            If WW.Exist(1, "K1F1172", "CHERR", "ERRCD", "正誤='×' ") = True Then K053MK.Text = "ERR" : If t Is Nothing Then t = H05301
            If WW.Exist(1, "K1F1174", "CHERR", "ERRCD", "正誤='×' ") = True Then K013AMK.Text = "ERR" : If t Is Nothing Then t = H01302
            If WW.Exist(1, "K1F1176", "CHERR", "ERRCD", "正誤='×' ") = True Then K053AMK.Text = "ERR" : If t Is Nothing Then t = H05302
            If WW.Exist(1, "K1F1178", "CHERR", "ERRCD", "正誤='×' ") = True Then K013BMK.Text = "ERR" : If t Is Nothing Then t = H01303
            If WW.Exist(1, "K1F1180", "CHERR", "ERRCD", "正誤='×' ") = True Then K053BMK.Text = "ERR" : If t Is Nothing Then t = H05303
            If WW.Exist(1, "K1F1182", "CHERR", "ERRCD", "正誤='×' ") = True Then K013CMK.Text = "ERR" : If t Is Nothing Then t = H01304
            If WW.Exist(1, "K1F1184", "CHERR", "ERRCD", "正誤='×' ") = True Then K053CMK.Text = "ERR" : If t Is Nothing Then t = H05304

            If WW.Exist(1, "K1F1198", "CHERR", "ERRCD", "正誤='×' ") = True Then K014MK.Text = "ERR" : If t Is Nothing Then t = H01401
            If WW.Exist(1, "K1F1200", "CHERR", "ERRCD", "正誤='×' ") = True Then K054MK.Text = "ERR" : If t Is Nothing Then t = H05401
            If WW.Exist(1, "K1F1202", "CHERR", "ERRCD", "正誤='×' ") = True Then K014AMK.Text = "ERR" : If t Is Nothing Then t = H01402
            If WW.Exist(1, "K1F1204", "CHERR", "ERRCD", "正誤='×' ") = True Then K054AMK.Text = "ERR" : If t Is Nothing Then t = H05402
            If WW.Exist(1, "K1F1206", "CHERR", "ERRCD", "正誤='×' ") = True Then K014BMK.Text = "ERR" : If t Is Nothing Then t = H01403
            If WW.Exist(1, "K1F1208", "CHERR", "ERRCD", "正誤='×' ") = True Then K054BMK.Text = "ERR" : If t Is Nothing Then t = H05403
            If WW.Exist(1, "K1F1210", "CHERR", "ERRCD", "正誤='×' ") = True Then K014CMK.Text = "ERR" : If t Is Nothing Then t = H01404
            If WW.Exist(1, "K1F1212", "CHERR", "ERRCD", "正誤='×' ") = True Then K054CMK.Text = "ERR" : If t Is Nothing Then t = H05404

            If WW.Exist(1, "K1F1226", "CHERR", "ERRCD", "正誤='×' ") = True Then K015MK.Text = "ERR" : If t Is Nothing Then t = H01501
            If WW.Exist(1, "K1F1228", "CHERR", "ERRCD", "正誤='×' ") = True Then K055MK.Text = "ERR" : If t Is Nothing Then t = H05501
            If WW.Exist(1, "K1F1230", "CHERR", "ERRCD", "正誤='×' ") = True Then K015AMK.Text = "ERR" : If t Is Nothing Then t = H01502
            If WW.Exist(1, "K1F1232", "CHERR", "ERRCD", "正誤='×' ") = True Then K055AMK.Text = "ERR" : If t Is Nothing Then t = H05502
            If WW.Exist(1, "K1F1234", "CHERR", "ERRCD", "正誤='×' ") = True Then K015BMK.Text = "ERR" : If t Is Nothing Then t = H01503
            If WW.Exist(1, "K1F1236", "CHERR", "ERRCD", "正誤='×' ") = True Then K055BMK.Text = "ERR" : If t Is Nothing Then t = H05503
            If WW.Exist(1, "K1F1238", "CHERR", "ERRCD", "正誤='×' ") = True Then K015CMK.Text = "ERR" : If t Is Nothing Then t = H01504
            If WW.Exist(1, "K1F1240", "CHERR", "ERRCD", "正誤='×' ") = True Then K055CMK.Text = "ERR" : If t Is Nothing Then t = H05504

            ' The K013, K014 and K015 markers are set again from this second run of codes; writing
            ' "ERR" twice is harmless, so a marker shows if either of its codes is flagged. Inside
            ' each triple the codes are not in numeric order (K1F1255, then K1F1404, then
            ' K1F1258), and the scan order, not the code number, decides focus.
            If WW.Exist(1, "K1F1254", "CHERR", "ERRCD", "正誤='×' ") = True Then K013MK.Text = "ERR" : If t Is Nothing Then t = H01301
            If WW.Exist(1, "K1F1255", "CHERR", "ERRCD", "正誤='×' ") = True Then K023MK.Text = "ERR" : If t Is Nothing Then t = H02301
            If WW.Exist(1, "K1F1404", "CHERR", "ERRCD", "正誤='×' ") = True Then K093MK.Text = "ERR" : If t Is Nothing Then t = H09301
            If WW.Exist(1, "K1F1258", "CHERR", "ERRCD", "正誤='×' ") = True Then K013AMK.Text = "ERR" : If t Is Nothing Then t = H01302
            If WW.Exist(1, "K1F1259", "CHERR", "ERRCD", "正誤='×' ") = True Then K023AMK.Text = "ERR" : If t Is Nothing Then t = H02302
            If WW.Exist(1, "K1F1406", "CHERR", "ERRCD", "正誤='×' ") = True Then K093AMK.Text = "ERR" : If t Is Nothing Then t = H09302
            If WW.Exist(1, "K1F1262", "CHERR", "ERRCD", "正誤='×' ") = True Then K013BMK.Text = "ERR" : If t Is Nothing Then t = H01303
            If WW.Exist(1, "K1F1263", "CHERR", "ERRCD", "正誤='×' ") = True Then K023BMK.Text = "ERR" : If t Is Nothing Then t = H02303
            If WW.Exist(1, "K1F1408", "CHERR", "ERRCD", "正誤='×' ") = True Then K093BMK.Text = "ERR" : If t Is Nothing Then t = H09303
            If WW.Exist(1, "K1F1266", "CHERR", "ERRCD", "正誤='×' ") = True Then K013CMK.Text = "ERR" : If t Is Nothing Then t = H01304
            If WW.Exist(1, "K1F1267", "CHERR", "ERRCD", "正誤='×' ") = True Then K023CMK.Text = "ERR" : If t Is Nothing Then t = H02304
            If WW.Exist(1, "K1F1410", "CHERR", "ERRCD", "正誤='×' ") = True Then K093CMK.Text = "ERR" : If t Is Nothing Then t = H09304

            If WW.Exist(1, "K1F1282", "CHERR", "ERRCD", "正誤='×' ") = True Then K014MK.Text = "ERR" : If t Is Nothing Then t = H01401
            If WW.Exist(1, "K1F1283", "CHERR", "ERRCD", "正誤='×' ") = True Then K024MK.Text = "ERR" : If t Is Nothing Then t = H02401
            If WW.Exist(1, "K1F1412", "CHERR", "ERRCD", "正誤='×' ") = True Then K094MK.Text = "ERR" : If t Is Nothing Then t = H09401
            If WW.Exist(1, "K1F1286", "CHERR", "ERRCD", "正誤='×' ") = True Then K014AMK.Text = "ERR" : If t Is Nothing Then t = H01402
            If WW.Exist(1, "K1F1287", "CHERR", "ERRCD", "正誤='×' ") = True Then K024AMK.Text = "ERR" : If t Is Nothing Then t = H02402
            If WW.Exist(1, "K1F1414", "CHERR", "ERRCD", "正誤='×' ") = True Then K094AMK.Text = "ERR" : If t Is Nothing Then t = H09402
            If WW.Exist(1, "K1F1290", "CHERR", "ERRCD", "正誤='×' ") = True Then K014BMK.Text = "ERR" : If t Is Nothing Then t = H01403
            If WW.Exist(1, "K1F1291", "CHERR", "ERRCD", "正誤='×' ") = True Then K024BMK.Text = "ERR" : If t Is Nothing Then t = H02403
            If WW.Exist(1, "K1F1416", "CHERR", "ERRCD", "正誤='×' ") = True Then K094BMK.Text = "ERR" : If t Is Nothing Then t = H09403
            If WW.Exist(1, "K1F1294", "CHERR", "ERRCD", "正誤='×' ") = True Then K014CMK.Text = "ERR" : If t Is Nothing Then t = H01404
            If WW.Exist(1, "K1F1295", "CHERR", "ERRCD", "正誤='×' ") = True Then K024CMK.Text = "ERR" : If t Is Nothing Then t = H02404
            If WW.Exist(1, "K1F1418", "CHERR", "ERRCD", "正誤='×' ") = True Then K094CMK.Text = "ERR" : If t Is Nothing Then t = H09404

            If WW.Exist(1, "K1F1310", "CHERR", "ERRCD", "正誤='×' ") = True Then K015MK.Text = "ERR" : If t Is Nothing Then t = H01501
            If WW.Exist(1, "K1F1311", "CHERR", "ERRCD", "正誤='×' ") = True Then K025MK.Text = "ERR" : If t Is Nothing Then t = H02501
            If WW.Exist(1, "K1F1420", "CHERR", "ERRCD", "正誤='×' ") = True Then K095MK.Text = "ERR" : If t Is Nothing Then t = H09501
            If WW.Exist(1, "K1F1314", "CHERR", "ERRCD", "正誤='×' ") = True Then K015AMK.Text = "ERR" : If t Is Nothing Then t = H01502
            If WW.Exist(1, "K1F1315", "CHERR", "ERRCD", "正誤='×' ") = True Then K025AMK.Text = "ERR" : If t Is Nothing Then t = H02502
            If WW.Exist(1, "K1F1422", "CHERR", "ERRCD", "正誤='×' ") = True Then K095AMK.Text = "ERR" : If t Is Nothing Then t = H09502
            If WW.Exist(1, "K1F1318", "CHERR", "ERRCD", "正誤='×' ") = True Then K015BMK.Text = "ERR" : If t Is Nothing Then t = H01503
            If WW.Exist(1, "K1F1319", "CHERR", "ERRCD", "正誤='×' ") = True Then K025BMK.Text = "ERR" : If t Is Nothing Then t = H02503
            If WW.Exist(1, "K1F1424", "CHERR", "ERRCD", "正誤='×' ") = True Then K095BMK.Text = "ERR" : If t Is Nothing Then t = H09503
            If WW.Exist(1, "K1F1322", "CHERR", "ERRCD", "正誤='×' ") = True Then K015CMK.Text = "ERR" : If t Is Nothing Then t = H01504
            If WW.Exist(1, "K1F1323", "CHERR", "ERRCD", "正誤='×' ") = True Then K025CMK.Text = "ERR" : If t Is Nothing Then t = H02504
            If WW.Exist(1, "K1F1426", "CHERR", "ERRCD", "正誤='×' ") = True Then K095CMK.Text = "ERR" : If t Is Nothing Then t = H09504

            ' The K017, K018 and K019 groups come last, so their boxes get focus only when no
            ' earlier code was flagged.
            If WW.Exist(1, "K1F1338", "CHERR", "ERRCD", "正誤='×' ") = True Then K017MK.Text = "ERR" : If t Is Nothing Then t = H01701
            If WW.Exist(1, "K1F1340", "CHERR", "ERRCD", "正誤='×' ") = True Then K017AMK.Text = "ERR" : If t Is Nothing Then t = H01702
            If WW.Exist(1, "K1F1342", "CHERR", "ERRCD", "正誤='×' ") = True Then K017BMK.Text = "ERR" : If t Is Nothing Then t = H01703
            If WW.Exist(1, "K1F1344", "CHERR", "ERRCD", "正誤='×' ") = True Then K017CMK.Text = "ERR" : If t Is Nothing Then t = H01704

            If WW.Exist(1, "K1F1352", "CHERR", "ERRCD", "正誤='×' ") = True Then K018MK.Text = "ERR" : If t Is Nothing Then t = H01801
            If WW.Exist(1, "K1F1354", "CHERR", "ERRCD", "正誤='×' ") = True Then K018AMK.Text = "ERR" : If t Is Nothing Then t = H01802
            If WW.Exist(1, "K1F1356", "CHERR", "ERRCD", "正誤='×' ") = True Then K018BMK.Text = "ERR" : If t Is Nothing Then t = H01803
            If WW.Exist(1, "K1F1358", "CHERR", "ERRCD", "正誤='×' ") = True Then K018CMK.Text = "ERR" : If t Is Nothing Then t = H01804

            If WW.Exist(1, "K1F1366", "CHERR", "ERRCD", "正誤='×' ") = True Then K019MK.Text = "ERR" : If t Is Nothing Then t = H01901
            If WW.Exist(1, "K1F1368", "CHERR", "ERRCD", "正誤='×' ") = True Then K019AMK.Text = "ERR" : If t Is Nothing Then t = H01902
            If WW.Exist(1, "K1F1370", "CHERR", "ERRCD", "正誤='×' ") = True Then K019BMK.Text = "ERR" : If t Is Nothing Then t = H01903
            If WW.Exist(1, "K1F1372", "CHERR", "ERRCD", "正誤='×' ") = True Then K019CMK.Text = "ERR" : If t Is Nothing Then t = H01904

            ' Worked example: if only K1F1009 and K1F1172 are flagged, K022AMK and K053MK read
            ' "ERR" and t is H02202, because the K1F1009 check comes first in the scan. With no
            ' flags, t stays Nothing and focus is left as it was.
            If Not t Is Nothing Then t.Focus()
            ' pm.gskbn1 is set to "K" right before pm is stored, so the value goes into Session
            ' with it.
            pm.gskbn1 = "K"

            ' Session("Param") is written before Window_Open so the parameters are already in
            ' place when the print page is requested.
            Session("Param") = pm
            ' The error print window is opened on every run that gets this far, not only when a
            ' marker was set.
            Call Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")    'エラー印刷
            ' Reaching this line means no exception occurred, which is the only condition for a
            ' True result.
            RET = True

        Catch ex As Exception
            ' Any exception from the checks, lookups or window call is shown through JMsgBox with
            ' its message, and RET stays False. The Session write and the print window are skipped
            ' if the failure came before them.
            Call JMsgBox("Data_Check", ex.Message)

        Finally
            ' Close runs on success and on a caught exception alike, pairing with the Open above.
            WW.Close()

        End Try
        Return RET
    End Function
#End Region

End Class
