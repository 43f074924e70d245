' Validates the figures entered on this page and builds the query that reads them back. Data_Check
' clears every error marker label, hands the page's prefecture number, insurer number, month, year
' and gdiv values to a ClsCheck instance, runs its check routines, then asks it, error code by
' error code, whether a row flagged '×' exists. Each such code turns one marker label to "ERR",
' and the first flagged input box in checking order gets focus. The method then opens the error
' print page. Sql_Select_Set builds a SELECT that joins the two form tables on year, prefecture
' number and insurer number.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports jecls
Imports CHKIB.common
Imports CHKIB.ClsCommon
Imports CHKIB.Constants

Partial Public Class 基023F1続画
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Returns True once the whole check sequence finishes, whether or not any label was marked. It
    ''' returns False only when an exception is caught. Callers therefore cannot use the return
    ''' value to tell whether errors were found; the results live in the "ERR" labels and in
    ''' whatever ClsCheck records.
    ''' </summary>
    Private Function Data_Check() As Boolean

        ' Sets the default result to False. Exit Function in the Catch block leaves this value in
        ' place, so a failed check reports False. Only the explicit Return True at the end of the
        ' Try block changes it.
        Data_Check = False


        Dim myCheck As New ClsCheck

        ' The instance is opened before any of its members are set or called. The Finally block
        ' closes it, so every path that gets past this line, including a caught exception, ends
        ' with Close.
        myCheck.Open()

        '年月をセット
        myCheck.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        ' These four values and gdiv are the page's own fields. They are copied onto the checker
        ' before any check routine runs, so each routine works on the same prefecture, insurer,
        ' month and year as the page.
        myCheck.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        myCheck.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        myCheck.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        myCheck.gdiv = gdiv
        ' Holds the first input box whose error code is found in the scan below. It stays Nothing
        ' when no code matches, and then no focus call is made.
        Dim focusTarget As TextBox = Nothing

        Try
            ' Every marker label is reset to empty before checking. Without this, an "ERR" left
            ' from an earlier postback would still show after the user corrected the value,
            ' because the scan below only ever sets labels and never clears them.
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

            focusTarget = Nothing

            ' ERRW削 is called before the check routines, and ERR作(50) after them. The Exist
            ' lookups below run only after that sequence completes, so reordering these calls
            ' changes what the lookups can see.
            myCheck.ERRW削()

            ' The check routines are called in a fixed order, each with argument 0. CHK2 and CHK3
            ' are not called here.
            myCheck.基023F1続CHK1(0)


            myCheck.基023F1続CHK4(0)
            myCheck.基023F1続CHK5(0)
            myCheck.基023F1続CHK6(0)
            myCheck.基023F1続CHK7(0)
            myCheck.基023F1続CHK8(0)

            ' Runs after all five numbered routines and before any Exist lookup. Its argument, 50,
            ' is passed as is.
            myCheck.ERR作(50)

            ' Each block asks whether an entry exists for one error code in CHERR's ERRCD with
            ' 正誤='×'. When it does, the block marks one label and may claim focus. The order of
            ' these blocks decides focus. For example, if both K3F1003 and K3F1130 are flagged,
            ' K041BMK and K053MK both show "ERR", but focus goes to H04103 because that code is
            ' tested first.
            If myCheck.Exist(1, "K3F1001", "CHERR", "ERRCD", "正誤='×' ") Then
                K041MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H04101
            End If
            If myCheck.Exist(1, "K3F1002", "CHERR", "ERRCD", "正誤='×' ") Then
                K041AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H04102
            End If
            If myCheck.Exist(1, "K3F1003", "CHERR", "ERRCD", "正誤='×' ") Then
                K041BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H04103
            End If
            If myCheck.Exist(1, "K3F1004", "CHERR", "ERRCD", "正誤='×' ") Then
                K041CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H04104
            End If
            ' K3F1008 to K3F1011 map to the four 022 column labels and inputs H02201–H02204.
            ' K3F1015 maps to the single K022IMK label and the H022I box.
            If myCheck.Exist(1, "K3F1008", "CHERR", "ERRCD", "正誤='×' ") Then
                K022MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H02201
            End If
            If myCheck.Exist(1, "K3F1009", "CHERR", "ERRCD", "正誤='×' ") Then
                K022AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H02202
            End If
            If myCheck.Exist(1, "K3F1010", "CHERR", "ERRCD", "正誤='×' ") Then
                K022BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H02203
            End If
            If myCheck.Exist(1, "K3F1011", "CHERR", "ERRCD", "正誤='×' ") Then
                K022CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H02204
            End If
            If myCheck.Exist(1, "K3F1015", "CHERR", "ERRCD", "正誤='×' ") Then
                K022IMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H022I
            End If

            If myCheck.Exist(1, "K3F1114", "CHERR", "ERRCD", "正誤='×' ") Then
                K011MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01101
            End If
            If myCheck.Exist(1, "K3F1116", "CHERR", "ERRCD", "正誤='×' ") Then
                K011AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01102
            End If
            If myCheck.Exist(1, "K3F1118", "CHERR", "ERRCD", "正誤='×' ") Then
                K011BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01103
            End If
            If myCheck.Exist(1, "K3F1120", "CHERR", "ERRCD", "正誤='×' ") Then
                K011CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01104
            End If
            ' From here the codes alternate between the 013/014/015 groups and the 053/054/055
            ' groups. For example, K3F1128 marks K013MK and K3F1130 marks K053MK. Focus order
            ' therefore alternates between H01301 and H05301 rather than finishing one group
            ' first.
            If myCheck.Exist(1, "K3F1128", "CHERR", "ERRCD", "正誤='×' ") Then
                K013MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01301
            End If
            If myCheck.Exist(1, "K3F1130", "CHERR", "ERRCD", "正誤='×' ") Then
                K053MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H05301
            End If
            If myCheck.Exist(1, "K3F1132", "CHERR", "ERRCD", "正誤='×' ") Then
                K013AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01302
            End If
            If myCheck.Exist(1, "K3F1134", "CHERR", "ERRCD", "正誤='×' ") Then
                K053AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H05302
            End If
            If myCheck.Exist(1, "K3F1136", "CHERR", "ERRCD", "正誤='×' ") Then
                K013BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01303
            End If
            If myCheck.Exist(1, "K3F1138", "CHERR", "ERRCD", "正誤='×' ") Then
                K053BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H05303
            End If
            If myCheck.Exist(1, "K3F1140", "CHERR", "ERRCD", "正誤='×' ") Then
                K013CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01304
            End If
            If myCheck.Exist(1, "K3F1142", "CHERR", "ERRCD", "正誤='×' ") Then
                K053CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H05304
            End If
            If myCheck.Exist(1, "K3F1156", "CHERR", "ERRCD", "正誤='×' ") Then
                K014MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01401
            End If
            If myCheck.Exist(1, "K3F1158", "CHERR", "ERRCD", "正誤='×' ") Then
                K054MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H05401
            End If
            If myCheck.Exist(1, "K3F1160", "CHERR", "ERRCD", "正誤='×' ") Then
                K014AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01402
            End If
            If myCheck.Exist(1, "K3F1162", "CHERR", "ERRCD", "正誤='×' ") Then
                K054AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H05402
            End If
            If myCheck.Exist(1, "K3F1164", "CHERR", "ERRCD", "正誤='×' ") Then
                K014BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01403
            End If
            If myCheck.Exist(1, "K3F1166", "CHERR", "ERRCD", "正誤='×' ") Then
                K054BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H05403
            End If
            If myCheck.Exist(1, "K3F1168", "CHERR", "ERRCD", "正誤='×' ") Then
                K014CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01404
            End If
            If myCheck.Exist(1, "K3F1170", "CHERR", "ERRCD", "正誤='×' ") Then
                K054CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H05404
            End If
            If myCheck.Exist(1, "K3F1184", "CHERR", "ERRCD", "正誤='×' ") Then
                K015MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01501
            End If
            If myCheck.Exist(1, "K3F1186", "CHERR", "ERRCD", "正誤='×' ") Then
                K055MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H05501
            End If
            If myCheck.Exist(1, "K3F1188", "CHERR", "ERRCD", "正誤='×' ") Then
                K015AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01502
            End If
            If myCheck.Exist(1, "K3F1190", "CHERR", "ERRCD", "正誤='×' ") Then
                K055AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H05502
            End If
            If myCheck.Exist(1, "K3F1192", "CHERR", "ERRCD", "正誤='×' ") Then
                K015BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01503
            End If
            If myCheck.Exist(1, "K3F1194", "CHERR", "ERRCD", "正誤='×' ") Then
                K055BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H05503
            End If
            If myCheck.Exist(1, "K3F1196", "CHERR", "ERRCD", "正誤='×' ") Then
                K015CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01504
            End If
            If myCheck.Exist(1, "K3F1198", "CHERR", "ERRCD", "正誤='×' ") Then
                K055CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H05504
            End If
            ' These codes mark labels already reachable from earlier codes. K3F1212 and K3F1128
            ' both mark K013MK and target H01301. Setting "ERR" twice has no further effect, and
            ' because focusTarget only fills while Nothing, a repeat never moves focus.
            If myCheck.Exist(1, "K3F1212", "CHERR", "ERRCD", "正誤='×' ") Then
                K013MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01301
            End If
            If myCheck.Exist(1, "K3F1214", "CHERR", "ERRCD", "正誤='×' ") Then
                K013AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01302
            End If
            If myCheck.Exist(1, "K3F1216", "CHERR", "ERRCD", "正誤='×' ") Then
                K013BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01303
            End If
            If myCheck.Exist(1, "K3F1218", "CHERR", "ERRCD", "正誤='×' ") Then
                K013CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01304
            End If
            If myCheck.Exist(1, "K3F1226", "CHERR", "ERRCD", "正誤='×' ") Then
                K014MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01401
            End If
            If myCheck.Exist(1, "K3F1228", "CHERR", "ERRCD", "正誤='×' ") Then
                K014AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01402
            End If
            If myCheck.Exist(1, "K3F1230", "CHERR", "ERRCD", "正誤='×' ") Then
                K014BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01403
            End If
            If myCheck.Exist(1, "K3F1232", "CHERR", "ERRCD", "正誤='×' ") Then
                K014CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01404
            End If
            If myCheck.Exist(1, "K3F1240", "CHERR", "ERRCD", "正誤='×' ") Then
                K015MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01501
            End If
            If myCheck.Exist(1, "K3F1242", "CHERR", "ERRCD", "正誤='×' ") Then
                K015AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01502
            End If
            If myCheck.Exist(1, "K3F1244", "CHERR", "ERRCD", "正誤='×' ") Then
                K015BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01503
            End If
            If myCheck.Exist(1, "K3F1246", "CHERR", "ERRCD", "正誤='×' ") Then
                K015CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01504
            End If
            ' The 017, 018 and 019 groups are reachable only through the codes from K3F1254
            ' onward. Each code maps its four columns to labels K0xxMK to K0xxCMK and inputs
            ' H0xx01 to H0xx04.
            If myCheck.Exist(1, "K3F1254", "CHERR", "ERRCD", "正誤='×' ") Then
                K017MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01701
            End If
            If myCheck.Exist(1, "K3F1256", "CHERR", "ERRCD", "正誤='×' ") Then
                K017AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01702
            End If
            If myCheck.Exist(1, "K3F1258", "CHERR", "ERRCD", "正誤='×' ") Then
                K017BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01703
            End If
            If myCheck.Exist(1, "K3F1260", "CHERR", "ERRCD", "正誤='×' ") Then
                K017CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01704
            End If
            If myCheck.Exist(1, "K3F1268", "CHERR", "ERRCD", "正誤='×' ") Then
                K018MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01801
            End If
            If myCheck.Exist(1, "K3F1270", "CHERR", "ERRCD", "正誤='×' ") Then
                K018AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01802
            End If
            If myCheck.Exist(1, "K3F1272", "CHERR", "ERRCD", "正誤='×' ") Then
                K018BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01803
            End If
            If myCheck.Exist(1, "K3F1274", "CHERR", "ERRCD", "正誤='×' ") Then
                K018CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01804
            End If
            If myCheck.Exist(1, "K3F1282", "CHERR", "ERRCD", "正誤='×' ") Then
                K019MK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01901
            End If
            If myCheck.Exist(1, "K3F1284", "CHERR", "ERRCD", "正誤='×' ") Then
                K019AMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01902
            End If
            If myCheck.Exist(1, "K3F1286", "CHERR", "ERRCD", "正誤='×' ") Then
                K019BMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01903
            End If
            If myCheck.Exist(1, "K3F1288", "CHERR", "ERRCD", "正誤='×' ") Then
                K019CMK.Text = "ERR"
                If focusTarget Is Nothing Then focusTarget = H01904
            End If
            ' Focus is applied once, after the full scan, so only the first flagged box in code
            ' order receives it.
            If Not (focusTarget Is Nothing) Then
                focusTarget.Focus()
            End If

            ' gskbn1 is set to "K" on pm, and pm is stored in session state under "Param" before
            ' the print window opens. The KPRINT.aspx request then runs after this value is in the
            ' session.
            pm.gskbn1 = "K"
            Session("Param") = pm

            ' The error print window is opened with P=ERR1 every time the scan completes,
            ' including when no label was marked.
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")
            ' Return True runs inside the Try block, so the Finally block still closes myCheck
            ' before the method returns.
            Return True

        Catch ex As Exception
            ' The exception message goes to JMsgBox, with "Data_Check" as its first argument. Exit
            ' Function then returns the False set at the start. Labels already marked before the
            ' failure keep their "ERR" text.
            JMsgBox("Data_Check", ex.Message)
            Exit Function
        Finally
            ' Close runs on the success, early-return and exception paths alike. This balances the
            ' Open call made before the Try block.
            myCheck.Close()
        End Try

    End Function


    ''' <summary>
    ''' Builds the SELECT text by appending one aliased column at a time. Each column is prefixed
    ''' tb1_ or tb2_ after its source table, so names present in both tables, such as UPDCHK, come
    ''' back as distinct result columns. The result ends with a semicolon and carries the page's
    ''' current year, prefecture number and insurer number in its WHERE clause.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        '-------------------------------
        'SQL SELECT文セット
        '-------------------------------
        Sql_Select_Set = ""

        ' Overwrites the empty string set just above. Every later line appends with a leading
        ' comma, so only this first column has no comma before it.
        Sql_Select_Set = "select "
        Sql_Select_Set += " tb1.年度 as tb1_年度"

        Sql_Select_Set += ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set += ",tb1.保険者番号 as tb1_保険者番号"

        ' The numbered columns come in groups of four, suffixes 01 to 04, that match the A/B/C
        ' label sets Data_Check marks. For example, H04101 to H04104 pair with the inputs H04101
        ' to H04104 that receive focus there.
        Sql_Select_Set += ",tb1.H04101 as tb1_H04101"
        Sql_Select_Set += ",tb1.H04102 as tb1_H04102"
        Sql_Select_Set += ",tb1.H04103 as tb1_H04103"
        Sql_Select_Set += ",tb1.H04104 as tb1_H04104"
        Sql_Select_Set += ",tb1.H01101 as tb1_H01101"
        Sql_Select_Set += ",tb1.H01102 as tb1_H01102"
        Sql_Select_Set += ",tb1.H01103 as tb1_H01103"
        Sql_Select_Set += ",tb1.H01104 as tb1_H01104"

        Sql_Select_Set += ",tb1.H01201 as tb1_H01201"
        Sql_Select_Set += ",tb1.H01202 as tb1_H01202"
        Sql_Select_Set += ",tb1.H01203 as tb1_H01203"
        Sql_Select_Set += ",tb1.H01204 as tb1_H01204"

        Sql_Select_Set += ",tb1.H01301 as tb1_H01301"
        Sql_Select_Set += ",tb1.H01302 as tb1_H01302"
        Sql_Select_Set += ",tb1.H01303 as tb1_H01303"
        Sql_Select_Set += ",tb1.H01304 as tb1_H01304"
        Sql_Select_Set += ",tb1.H01401 as tb1_H01401"
        Sql_Select_Set += ",tb1.H01402 as tb1_H01402"
        Sql_Select_Set += ",tb1.H01403 as tb1_H01403"
        Sql_Select_Set += ",tb1.H01404 as tb1_H01404"
        Sql_Select_Set += ",tb1.H01501 as tb1_H01501"
        Sql_Select_Set += ",tb1.H01502 as tb1_H01502"
        Sql_Select_Set += ",tb1.H01503 as tb1_H01503"
        Sql_Select_Set += ",tb1.H01504 as tb1_H01504"

        Sql_Select_Set += ",tb1.H01801 as tb1_H01801"
        Sql_Select_Set += ",tb1.H01802 as tb1_H01802"
        Sql_Select_Set += ",tb1.H01803 as tb1_H01803"
        Sql_Select_Set += ",tb1.H01804 as tb1_H01804"
        Sql_Select_Set += ",tb1.H01901 as tb1_H01901"
        Sql_Select_Set += ",tb1.H01902 as tb1_H01902"
        Sql_Select_Set += ",tb1.H01903 as tb1_H01903"
        Sql_Select_Set += ",tb1.H01904 as tb1_H01904"

        Sql_Select_Set += ",tb1.H01701 as tb1_H01701"
        Sql_Select_Set += ",tb1.H01702 as tb1_H01702"
        Sql_Select_Set += ",tb1.H01703 as tb1_H01703"
        Sql_Select_Set += ",tb1.H01704 as tb1_H01704"

        Sql_Select_Set += ",tb1.H01601 as tb1_H01601"
        Sql_Select_Set += ",tb1.H02001 as tb1_H02001"
        Sql_Select_Set += ",tb1.H02201 as tb1_H02201"
        Sql_Select_Set += ",tb1.H01001 as tb1_H01001"

        Sql_Select_Set += ",tb1.H01602 as tb1_H01602"
        Sql_Select_Set += ",tb1.H02002 as tb1_H02002"
        Sql_Select_Set += ",tb1.H02202 as tb1_H02202"
        Sql_Select_Set += ",tb1.H01002 as tb1_H01002"

        Sql_Select_Set += ",tb1.H01603 as tb1_H01603"
        Sql_Select_Set += ",tb1.H02003 as tb1_H02003"
        Sql_Select_Set += ",tb1.H02203 as tb1_H02203"
        Sql_Select_Set += ",tb1.H01003 as tb1_H01003"

        Sql_Select_Set += ",tb1.H01604 as tb1_H01604"
        Sql_Select_Set += ",tb1.H02004 as tb1_H02004"
        Sql_Select_Set += ",tb1.H02204 as tb1_H02204"
        Sql_Select_Set += ",tb1.H01004 as tb1_H01004"

        ' The single "I" columns, one per item number, are read from tb1 alongside 省令8条. Of these,
        ' only H022I has a matching error label and focus target in Data_Check.
        Sql_Select_Set += ",tb1.H011I as tb1_H011I"
        Sql_Select_Set += ",tb1.H012I as tb1_H012I"
        Sql_Select_Set += ",tb1.H013I as tb1_H013I"
        Sql_Select_Set += ",tb1.H014I as tb1_H014I"
        Sql_Select_Set += ",tb1.H015I as tb1_H015I"
        Sql_Select_Set += ",tb1.H016I as tb1_H016I"
        Sql_Select_Set += ",tb1.H017I as tb1_H017I"
        Sql_Select_Set += ",tb1.H018I as tb1_H018I"
        Sql_Select_Set += ",tb1.H019I as tb1_H019I"
        Sql_Select_Set += ",tb1.H020I as tb1_H020I"
        Sql_Select_Set += ",tb1.H022I as tb1_H022I"
        Sql_Select_Set += ",tb1.省令8条 as tb1_省令8条"

        ' The columns from here on come from the joined table and carry the tb2_ prefix, so
        ' readers must use tb2_H05301 and similar names, not tb1_.
        Sql_Select_Set += ",tb2.H05901 as tb2_H05901"
        Sql_Select_Set += ",tb2.H05902 as tb2_H05902"
        Sql_Select_Set += ",tb2.H05903 as tb2_H05903"
        Sql_Select_Set += ",tb2.H05904 as tb2_H05904"

        Sql_Select_Set += ",tb2.H05801 as tb2_H05801"
        Sql_Select_Set += ",tb2.H05802 as tb2_H05802"
        Sql_Select_Set += ",tb2.H05803 as tb2_H05803"
        Sql_Select_Set += ",tb2.H05804 as tb2_H05804"

        Sql_Select_Set += ",tb2.H05701 as tb2_H05701"
        Sql_Select_Set += ",tb2.H05702 as tb2_H05702"
        Sql_Select_Set += ",tb2.H05703 as tb2_H05703"
        Sql_Select_Set += ",tb2.H05704 as tb2_H05704"

        Sql_Select_Set += ",tb2.H05501 as tb2_H05501"
        Sql_Select_Set += ",tb2.H05502 as tb2_H05502"
        Sql_Select_Set += ",tb2.H05503 as tb2_H05503"
        Sql_Select_Set += ",tb2.H05504 as tb2_H05504"
        Sql_Select_Set += ",tb2.H05401 as tb2_H05401"
        Sql_Select_Set += ",tb2.H05402 as tb2_H05402"
        Sql_Select_Set += ",tb2.H05403 as tb2_H05403"
        Sql_Select_Set += ",tb2.H05404 as tb2_H05404"
        Sql_Select_Set += ",tb2.H05301 as tb2_H05301"
        Sql_Select_Set += ",tb2.H05302 as tb2_H05302"
        Sql_Select_Set += ",tb2.H05303 as tb2_H05303"
        Sql_Select_Set += ",tb2.H05304 as tb2_H05304"

        Sql_Select_Set += ",tb2.H05601 as tb2_H05601"
        Sql_Select_Set += ",tb2.H06001 as tb2_H06001"
        Sql_Select_Set += ",tb2.H05602 as tb2_H05602"
        Sql_Select_Set += ",tb2.H06002 as tb2_H06002"
        Sql_Select_Set += ",tb2.H05603 as tb2_H05603"
        Sql_Select_Set += ",tb2.H06003 as tb2_H06003"
        Sql_Select_Set += ",tb2.H05604 as tb2_H05604"
        Sql_Select_Set += ",tb2.H06004 as tb2_H06004"

        Sql_Select_Set += ",tb2.H053I as tb2_H053I"
        Sql_Select_Set += ",tb2.H054I as tb2_H054I"
        Sql_Select_Set += ",tb2.H055I as tb2_H055I"
        Sql_Select_Set += ",tb2.H056I as tb2_H056I"
        Sql_Select_Set += ",tb2.H057I as tb2_H057I"
        Sql_Select_Set += ",tb2.H058I as tb2_H058I"
        Sql_Select_Set += ",tb2.H059I as tb2_H059I"
        Sql_Select_Set += ",tb2.H060I as tb2_H060I"

        'チェック不要事項一覧対応
        Sql_Select_Set += ",tb1.UPDCHK as tb1_UPDCHK"
        Sql_Select_Set += ",tb2.UPDCHK as tb2_UPDCHK"

        ' The inner join keeps a row only when both tables hold a record with the same year,
        ' prefecture number and insurer number. If the second table lacks that record, the query
        ' returns no rows even when tb1 has one.
        Sql_Select_Set += " from 様式23HF01N as tb1"
        Sql_Select_Set += " inner join 様式23HF012N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        ' The filter is applied to tb1 only; the join keys carry it to tb2. 年度 is wrapped in
        ' quotes and compared as a string literal. The two numbers are inserted unquoted through
        ' ToString. For example, a prefecture number of 13 produces "tb1.都道府県番号 =  13".
        Sql_Select_Set += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & _
                            "  and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
                            "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        ' A semicolon is appended as the final character of the statement text.
        Sql_Select_Set = Sql_Select_Set & ";"

    End Function

End Class
