Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基023F1画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs the screen's checks through a ClsCheck instance, marks each flagged item with ERR,
    ''' moves focus to the first flagged input box and opens the error print window. The result is
    ''' True whenever this whole sequence finishes, whether or not any item was marked. It is False
    ''' only when an exception was caught. The ERR labels, not the return value, show whether the
    ''' input passed.
    ''' </summary>
    Private Function Data_Check() As Boolean
        ' Assigning to the function name sets the default result, so an exit through the Catch
        ' block returns False.
        Data_Check = False

        ' Open and the property assignments below run before the Try. If any of them throws, the
        ' Finally block does not run, JMsgBox is not shown, and the exception goes straight to the
        ' caller.
        Dim CmCHK As New ClsCheck
        CmCHK.Open()

        ' The checker gets the same prefecture, insurer, month, fiscal year and div values that
        ' Page_Load copied from Session("Param"). It therefore works on the same keys the rest of
        ' this page uses.
        CmCHK.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        CmCHK.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        CmCHK.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        CmCHK.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        CmCHK.gdiv = gdiv
        ' aFocus holds the first input box whose check was flagged. It stays Nothing when no check
        ' is flagged.
        Dim aFocus As TextBox = Nothing

        ' Every mark label is blanked first because a Label keeps its Text across postbacks in
        ' view state. Without this, an ERR from an earlier run would still show after the user
        ' corrected the value.
        Try
            'エラーメッセージ初期化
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

            ' Reset just before the checks so the first-flag rule below always starts from an
            ' empty slot.
            aFocus = Nothing

            ' The clearing call, the six check routines (each given 0) and ERR作(50) all complete
            ' before any Exist query below runs. A new routine belongs in this run, ahead of the
            ' Exist blocks.
            CmCHK.ERRW削()
            CmCHK.基023F1CHK1(0)
            CmCHK.基023F1CHK4(0)
            CmCHK.基023F1CHK5(0)
            CmCHK.基023F1CHK6(0)
            CmCHK.基023F1CHK7(0)
            CmCHK.基023F1CHK8(0)
            CmCHK.ERR作(50)

            '入力チェック　枚数確認 資料２－４ H041
            If CmCHK.Exist(1, "K3F1001", "CHERR", "ERRCD", "正誤='×' ") Then
                ' Each block passes one error code to Exist, together with the names CHERR and
                ' ERRCD and the filter 正誤='×'. A True result writes ERR into the paired label.
                ' Only the first True block sets aFocus, so block order decides the focus. For
                ' example, if both K3F1009 and K3F1114 are flagged, focus goes to H02202 because
                ' that block comes first.
                Me.K041MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H04101
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1002", "CHERR", "ERRCD", "正誤='×' ") Then
                ' Within a group, the box suffixes 01 to 04 pair with the MK, AMK, BMK and CMK
                ' labels in that order. The same pairing is repeated in every group below.
                Me.K041AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H04102
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1003", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K041BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H04103
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1004", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K041CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H04104
                End If
            End If
            '入力チェック　矛盾チェック 資料２－４ H022
            If CmCHK.Exist(1, "K3F1008", "CHERR", "ERRCD", "正誤='×' ") Then
                ' The H022 row follows the same pattern. Each block names its label and its box as
                ' separate literals, so changing one without the other would mark one item while
                ' focusing another.
                Me.K022MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H02201
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1009", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K022AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H02202
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1010", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K022BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H02203
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1011", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K022CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H02204
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1015", "CHERR", "ERRCD", "正誤='×' ") Then
                ' Page_Load makes H022I read-only, so when this is the first flagged code, focus
                ' lands on a box the user cannot type in.
                Me.K022IMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H022I
                End If
            End If
            '要入力チェック 資料２－４ H011
            If CmCHK.Exist(1, "K3F1114", "CHERR", "ERRCD", "正誤='×' ") Then
                ' The H011 codes rise by 2 (K3F1114, 1116, 1118, 1120), one per column of the row.
                Me.K011MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01101
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1116", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K011AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01102
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1118", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K011BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01103
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1120", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K011CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01104
                End If
            End If
            '要入力チェック 資料２－４ H013
            If CmCHK.Exist(1, "K3F1128", "CHERR", "ERRCD", "正誤='×' ") Then
                ' From the H013 group on, the blocks alternate between a K01x label with an H01x
                ' box and a K05x label with an H05x box, and the codes rise by 2. For example,
                ' K3F1128 marks K013MK and focuses H01301, while K3F1130 marks K053MK and focuses
                ' H05301.
                Me.K013MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01301
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1130", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K053MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H05301
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1132", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K013AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01302
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1134", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K053AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H05302
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1136", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K013BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01303
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1138", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K053BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H05303
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1140", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K013CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01304
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1142", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K053CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H05304
                End If
            End If
            '要入力チェック 資料２－４ H014
            If CmCHK.Exist(1, "K3F1156", "CHERR", "ERRCD", "正誤='×' ") Then
                ' The H014 group pairs K014 and K054 labels in the same alternating order, with
                ' codes K3F1156 to K3F1170.
                Me.K014MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01401
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1158", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K054MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H05401
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1160", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K014AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01402
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1162", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K054AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H05402
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1164", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K014BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01403
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1166", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K054BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H05403
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1168", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K014CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01404
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1170", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K054CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H05404
                End If
            End If
            '要入力チェック 資料２－４ H015
            If CmCHK.Exist(1, "K3F1184", "CHERR", "ERRCD", "正誤='×' ") Then
                ' The H015 group pairs K015 and K055 labels in the same way, with codes K3F1184 to
                ' K3F1198.
                Me.K015MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01501
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1186", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K055MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H05501
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1188", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K015AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01502
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1190", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K055AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H05502
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1192", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K015BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01503
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1194", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K055BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H05503
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1196", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K015CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01504
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1198", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K055CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H05504
                End If
            End If
            '要入力チェック 資料２－４ H013
            If CmCHK.Exist(1, "K3F1212", "CHERR", "ERRCD", "正誤='×' ") Then
                ' The K013 labels and H013 boxes appear a second time here, with codes K3F1212 to
                ' K3F1218. A label shows ERR when either of its two codes is flagged. Because
                ' aFocus keeps only its first value, a second match for the same box never moves
                ' the focus.
                Me.K013MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01301
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1214", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K013AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01302
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1216", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K013BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01303
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1218", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K013CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01304
                End If
            End If
            '要入力チェック 資料２－４ H014
            If CmCHK.Exist(1, "K3F1226", "CHERR", "ERRCD", "正誤='×' ") Then
                ' A second set of codes for the K014 labels and H014 boxes follows the same rule
                ' as the repeated H013 group.
                Me.K014MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01401
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1228", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K014AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01402
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1230", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K014BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01403
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1232", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K014CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01404
                End If
            End If
            '要入力チェック 資料２－４ H015
            If CmCHK.Exist(1, "K3F1240", "CHERR", "ERRCD", "正誤='×' ") Then
                ' A second set of codes for the K015 labels and H015 boxes, again with no K055
                ' counterpart in this repeat.
                Me.K015MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01501
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1242", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K015AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01502
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1244", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K015BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01503
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1246", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K015CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01504
                End If
            End If
            '要入力チェック 資料２－４ H017
            If CmCHK.Exist(1, "K3F1254", "CHERR", "ERRCD", "正誤='×' ") Then
                ' The H017 group has K017 labels only, with no K05x pairing, so its codes step by
                ' 2 through a single row.
                Me.K017MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01701
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1256", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K017AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01702
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1258", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K017BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01703
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1260", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K017CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01704
                End If
            End If
            '要入力チェック 資料２－４ H018
            If CmCHK.Exist(1, "K3F1268", "CHERR", "ERRCD", "正誤='×' ") Then
                ' The H018 group is built like H017: four codes, four labels, four boxes.
                Me.K018MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01801
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1270", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K018AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01802
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1272", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K018BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01803
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1274", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K018CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01804
                End If
            End If
            '要入力チェック 資料２－４ H019
            If CmCHK.Exist(1, "K3F1282", "CHERR", "ERRCD", "正誤='×' ") Then
                ' H019 is the last group. A box flagged here gets focus only if no earlier block
                ' was flagged.
                Me.K019MK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01901
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1284", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K019AMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01902
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1286", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K019BMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01903
                End If
            End If
            'エラーメッセージ設定 
            If CmCHK.Exist(1, "K3F1288", "CHERR", "ERRCD", "正誤='×' ") Then
                Me.K019CMK.Text = "ERR"
                If aFocus Is Nothing Then
                    aFocus = H01904
                End If
            End If

            ' Focus is set once, after all blocks, so the box chosen is the earliest flagged one
            ' in block order. With nothing flagged, the current focus is left as it is.
            If aFocus IsNot Nothing Then aFocus.Focus()

            'エラー印刷 改善対応②
            pm.gskbn1 = "K"
            Session("Param") = pm
            ' The print window opens on every completed run, including runs where no item was
            ' marked.
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")

            ' This line is reached only if nothing above threw.
            Data_Check = True

        Catch ex As Exception
            ' Any exception from the checks, the label updates or Window_Open ends here. The
            ' message is shown and the function keeps its default result of False.
            JMsgBox("Data_Check", ex.Message)
        Finally
            ' Once the Try has been entered, Close runs on both success and failure.
            CmCHK.Close()
        End Try


    End Function


    ''' <summary>
    ''' Builds the single SELECT that loads this page. It joins 様式23HF01 (tb1) with 様式23HF012 (tb2)
    ''' on fiscal year, prefecture and insurer, and filters tb1 by the page's keys. Both Data_Set
    ''' overloads send this text to ExecuteSql2 and hand the first row to Gamen_Set.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Sql_Select_Set = ""

        Dim SSql As String = ""
        SSql = "select "
        ' Every column gets an alias that starts with its table prefix, which keeps the two UPDCHK
        ' columns at the end distinct in one result row. A column added here needs the same alias
        ' form to stay unambiguous.
        SSql = SSql & " tb1.年度 as tb1_年度"
        SSql = SSql & ",tb1.都道府県番号 as tb1_都道府県番号"
        SSql = SSql & ",tb1.保険者番号 as tb1_保険者番号"
        SSql = SSql & ",tb1.H04101 as tb1_H04101"
        SSql = SSql & ",tb1.H04102 as tb1_H04102"
        SSql = SSql & ",tb1.H04103 as tb1_H04103"
        SSql = SSql & ",tb1.H04104 as tb1_H04104"
        SSql = SSql & ",tb1.H01101 as tb1_H01101"
        SSql = SSql & ",tb1.H01102 as tb1_H01102"
        SSql = SSql & ",tb1.H01103 as tb1_H01103"
        SSql = SSql & ",tb1.H01104 as tb1_H01104"
        SSql = SSql & ",tb1.H01201 as tb1_H01201"
        SSql = SSql & ",tb1.H01202 as tb1_H01202"
        SSql = SSql & ",tb1.H01203 as tb1_H01203"
        SSql = SSql & ",tb1.H01204 as tb1_H01204"
        SSql = SSql & ",tb1.H01301 as tb1_H01301"
        SSql = SSql & ",tb1.H01302 as tb1_H01302"
        SSql = SSql & ",tb1.H01303 as tb1_H01303"
        SSql = SSql & ",tb1.H01304 as tb1_H01304"
        SSql = SSql & ",tb1.H01401 as tb1_H01401"
        SSql = SSql & ",tb1.H01402 as tb1_H01402"
        SSql = SSql & ",tb1.H01403 as tb1_H01403"
        SSql = SSql & ",tb1.H01404 as tb1_H01404"
        SSql = SSql & ",tb1.H01501 as tb1_H01501"
        SSql = SSql & ",tb1.H01502 as tb1_H01502"
        SSql = SSql & ",tb1.H01503 as tb1_H01503"
        SSql = SSql & ",tb1.H01504 as tb1_H01504"
        SSql = SSql & ",tb1.H01801 as tb1_H01801"
        SSql = SSql & ",tb1.H01802 as tb1_H01802"
        SSql = SSql & ",tb1.H01803 as tb1_H01803"
        SSql = SSql & ",tb1.H01804 as tb1_H01804"
        SSql = SSql & ",tb1.H01901 as tb1_H01901"
        SSql = SSql & ",tb1.H01902 as tb1_H01902"
        SSql = SSql & ",tb1.H01903 as tb1_H01903"
        SSql = SSql & ",tb1.H01904 as tb1_H01904"
        SSql = SSql & ",tb1.H01701 as tb1_H01701"
        SSql = SSql & ",tb1.H01702 as tb1_H01702"
        SSql = SSql & ",tb1.H01703 as tb1_H01703"
        SSql = SSql & ",tb1.H01704 as tb1_H01704"
        SSql = SSql & ",tb1.H01601 as tb1_H01601"
        SSql = SSql & ",tb1.H02001 as tb1_H02001"
        SSql = SSql & ",tb1.H02201 as tb1_H02201"
        SSql = SSql & ",tb1.H01001 as tb1_H01001"
        SSql = SSql & ",tb1.H01602 as tb1_H01602"
        SSql = SSql & ",tb1.H02002 as tb1_H02002"
        SSql = SSql & ",tb1.H02202 as tb1_H02202"
        SSql = SSql & ",tb1.H01002 as tb1_H01002"
        SSql = SSql & ",tb1.H01603 as tb1_H01603"
        SSql = SSql & ",tb1.H02003 as tb1_H02003"
        SSql = SSql & ",tb1.H02203 as tb1_H02203"
        SSql = SSql & ",tb1.H01003 as tb1_H01003"
        SSql = SSql & ",tb1.H01604 as tb1_H01604"
        SSql = SSql & ",tb1.H02004 as tb1_H02004"
        SSql = SSql & ",tb1.H02204 as tb1_H02204"
        SSql = SSql & ",tb1.H01004 as tb1_H01004"
        SSql = SSql & ",tb1.H011I as tb1_H011I"
        SSql = SSql & ",tb1.H012I as tb1_H012I"
        SSql = SSql & ",tb1.H013I as tb1_H013I"
        SSql = SSql & ",tb1.H014I as tb1_H014I"
        SSql = SSql & ",tb1.H015I as tb1_H015I"
        SSql = SSql & ",tb1.H016I as tb1_H016I"
        SSql = SSql & ",tb1.H017I as tb1_H017I"
        SSql = SSql & ",tb1.H018I as tb1_H018I"
        SSql = SSql & ",tb1.H019I as tb1_H019I"
        SSql = SSql & ",tb1.H020I as tb1_H020I"
        SSql = SSql & ",tb1.H022I as tb1_H022I"
        SSql = SSql & ",tb1.省令8条 as tb1_省令8条"
        ' From here on, the columns come from 様式23HF012 through the tb2 alias.
        SSql = SSql & ",tb2.H05901 as tb2_H05901"
        SSql = SSql & ",tb2.H05902 as tb2_H05902"
        SSql = SSql & ",tb2.H05903 as tb2_H05903"
        SSql = SSql & ",tb2.H05904 as tb2_H05904"
        SSql = SSql & ",tb2.H05801 as tb2_H05801"
        SSql = SSql & ",tb2.H05802 as tb2_H05802"
        SSql = SSql & ",tb2.H05803 as tb2_H05803"
        SSql = SSql & ",tb2.H05804 as tb2_H05804"
        SSql = SSql & ",tb2.H05701 as tb2_H05701"
        SSql = SSql & ",tb2.H05702 as tb2_H05702"
        SSql = SSql & ",tb2.H05703 as tb2_H05703"
        SSql = SSql & ",tb2.H05704 as tb2_H05704"
        SSql = SSql & ",tb2.H05501 as tb2_H05501"
        SSql = SSql & ",tb2.H05502 as tb2_H05502"
        SSql = SSql & ",tb2.H05503 as tb2_H05503"
        SSql = SSql & ",tb2.H05504 as tb2_H05504"
        SSql = SSql & ",tb2.H05401 as tb2_H05401"
        SSql = SSql & ",tb2.H05402 as tb2_H05402"
        SSql = SSql & ",tb2.H05403 as tb2_H05403"
        SSql = SSql & ",tb2.H05404 as tb2_H05404"
        SSql = SSql & ",tb2.H05301 as tb2_H05301"
        SSql = SSql & ",tb2.H05302 as tb2_H05302"
        SSql = SSql & ",tb2.H05303 as tb2_H05303"
        SSql = SSql & ",tb2.H05304 as tb2_H05304"
        SSql = SSql & ",tb2.H05601 as tb2_H05601"
        SSql = SSql & ",tb2.H06001 as tb2_H06001"
        SSql = SSql & ",tb2.H05602 as tb2_H05602"
        SSql = SSql & ",tb2.H06002 as tb2_H06002"
        SSql = SSql & ",tb2.H05603 as tb2_H05603"
        SSql = SSql & ",tb2.H06003 as tb2_H06003"
        SSql = SSql & ",tb2.H05604 as tb2_H05604"
        SSql = SSql & ",tb2.H06004 as tb2_H06004"
        SSql = SSql & ",tb2.H053I as tb2_H053I"
        SSql = SSql & ",tb2.H054I as tb2_H054I"
        SSql = SSql & ",tb2.H055I as tb2_H055I"
        SSql = SSql & ",tb2.H056I as tb2_H056I"
        SSql = SSql & ",tb2.H057I as tb2_H057I"
        SSql = SSql & ",tb2.H058I as tb2_H058I"
        SSql = SSql & ",tb2.H059I as tb2_H059I"
        SSql = SSql & ",tb2.H060I as tb2_H060I"
        ' UPDCHK is selected from both tables, one alias each, so both values arrive in the same
        ' row.
        SSql = SSql & ",tb1.UPDCHK as tb1_UPDCHK"
        SSql = SSql & ",tb2.UPDCHK as tb2_UPDCHK"
        SSql = SSql & " from 様式23HF01 as tb1"
        ' An inner join returns a row only when both tables hold the key. If either side is
        ' missing, Data_Set sees no rows and the controls keep their markup values.
        SSql = SSql & " inner join 様式23HF012 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' The fiscal year is inserted between quotes using Visual Basic's default Date-to-String
        ' conversion. Prefecture and insurer are inserted unquoted and unpadded, so prefecture 7
        ' and insurer 12 compare with 7 and 12, unlike the padded "TCD = 07" filter Page_Load uses
        ' for the master lookups. All three values are joined into the SQL text itself rather than
        ' passed as parameters.
        SSql = SSql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' The trailing semicolon is sent to ExecuteSql2 as part of the statement text.
        SSql = SSql & ";"
        Return SSql
    End Function

End Class
