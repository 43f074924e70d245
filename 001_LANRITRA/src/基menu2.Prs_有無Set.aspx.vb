' Creates and then updates the flag store for the current year, prefecture number and insurer
' number through kan. It then reads one joined row of presence flags and form-selection values
' into the arrays g有無f and g選択f, which are not declared in this method. Each display label shows a
' red "無" when its form is selected (value 1) but its matching presence flag is 0, and is blanked
' otherwise. When no row matches, every label is blanked instead. Both arrays are zeroed before
' each read, so code that runs later sees only the values from this call.
Imports System.Data.Odbc

Partial Public Class 基menu2
    Inherits System.Web.UI.Page

    '***********************************************
    'プロシージャー名 : 有無Set
    '総称処理名       : FromDBセット処理
    'メソッド説明     :
    '***********************************************
    Private Sub Prs_有無Set()
        ' The reader stays Nothing until the query runs inside the Try block below.
        Dim rs As Odbc.OdbcDataReader = Nothing
        Dim w_SQL As String = ""
        ' odb is created before the Try so that the Finally block can dispose it once the query
        ' path has been entered.
        Dim odb As New OdbcDbIf

        '基盤有無ファイル作成
        If kan.基AN作成(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) = False Then
            ' A creation failure reports and returns before the arrays are reset or any query
            ' runs, so the arrays and labels keep whatever they held from an earlier call.
            Call JMsgBox("保険基盤有無ファイル", "作成に失敗しました。")
            Exit Sub
        End If
        '基盤有無ファイル有無更新
        If kan.基AN更新(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) = False Then
            ' An update failure also returns at once, after the creation step has already run, and
            ' the arrays and labels are again left untouched.
            Call JMsgBox("保険基盤有無ファイル", "更新に失敗しました。")
            Exit Sub
        End If

        'データの有無を見る
        w_SQL = "Select"
        w_SQL += " U.*"
        w_SQL += ",Y.*"
        w_SQL += " From 基盤有無表 As U"
        w_SQL += " Left Join 基様式選択表 As Y"
        w_SQL += " On U.NENDO = Y.NENDO And U.TCD = Y.TCD And  U.HCD = Y.HCD"
        w_SQL += " Where U.NENDO ='" & gﾈﾝﾄﾞ & "'"
        w_SQL += "   And U.TCD =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        w_SQL += "   And U.HCD =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        w_SQL += ";"

        ' Slots 0 to 99 are zeroed on every call, so any slot not filled below reads 0. Because
        ' every check requires a selection value of 1, a slot left at 0 in g選択f can never produce
        ' "無".
        For I As Integer = 0 To 99
            g有無f(I) = 0
            g選択f(I) = 0
        Next

        ' Connecting and querying happen inside Try, so a failure there is shown through JMsgBox
        ' with the exception text instead of escaping the page.
        Try
            odb.Connect("kokuho", "kokuho", "kokuho", -1)
            rs = odb.ExecuteSql2(w_SQL, -1)
            ' Only the first row is read. HasRows chooses between filling the arrays and clearing
            ' every label, and Read moves the reader onto that row before any column is accessed.
            If rs.HasRows = True Then
                rs.Read()
                '取り敢えず標準で想定されるレコードプロパティー格納
                g有無f(1) = rs("FLG01")
                g有無f(2) = rs("FLG02")
                g有無f(3) = rs("FLG03")
                g有無f(4) = rs("FLG04")
                g有無f(5) = rs("FLG05")
                g有無f(6) = rs("FLG06")
                g有無f(7) = rs("FLG07")
                g有無f(8) = rs("FLG08")
                g有無f(9) = rs("FLG09")
                g有無f(10) = rs("FLG10")
                g有無f(11) = rs("FLG11")
                g有無f(12) = rs("FLG12")
                g有無f(13) = rs("FLG13")
                g有無f(14) = rs("FLG14")
                g有無f(15) = rs("FLG15")
                g有無f(16) = rs("FLG16")
                g有無f(17) = rs("FLG17")
                g有無f(18) = rs("FLG18")
                g有無f(19) = rs("FLG19")
                g有無f(20) = rs("FLG20")
                g有無f(21) = rs("FLG21")
                g有無f(22) = rs("FLG22")
                g有無f(23) = rs("FLG23")
                g有無f(24) = rs("FLG24")
                g有無f(25) = rs("FLG25")
                g有無f(26) = rs("FLG26")
                g有無f(27) = rs("FLG27")
                g有無f(28) = rs("FLG28")
                g有無f(29) = rs("FLG29")
                g有無f(30) = rs("FLG30")
                g有無f(31) = rs("FLG31")
                g有無f(32) = rs("FLG32")
                g有無f(33) = rs("FLG33")
                g有無f(34) = rs("FLG34")
                g有無f(35) = rs("FLG35")
                g有無f(36) = rs("FLG36")
                g有無f(37) = rs("FLG37")
                g有無f(38) = rs("FLG38")
                g有無f(39) = rs("FLG39")
                g有無f(40) = rs("FLG40")
                g有無f(41) = rs("FLG41")
                g有無f(選択数) = rs("FLG42")
                g有無f(43) = rs("FLG43")
                g有無f(44) = rs("FLG44")
                g有無f(45) = rs("FLG45")
                g有無f(46) = rs("FLG46")
                g有無f(47) = rs("FLG47")
                g有無f(48) = rs("FLG48")
                g有無f(49) = rs("FLG49")
                g有無f(50) = rs("FLG50")
                '各様式毎選択値設定
                If Not IsDBNull(rs("Y021F")) Then
                    g選択f(1) = rs("Y021F")
                    g選択f(2) = rs("Y021F")
                    g選択f(3) = rs("Y021F")
                    g選択f(4) = rs("Y021F")
                End If
                If Not IsDBNull(rs("Y022F")) Then
                    g選択f(5) = rs("Y022F")
                    g選択f(6) = rs("Y022F")
                    g選択f(7) = rs("Y022F")
                    g選択f(8) = rs("Y022F")
                End If
                If Not IsDBNull(rs("Y023F")) Then
                    g選択f(9) = rs("Y023F")
                    g選択f(10) = rs("Y023F")
                    g選択f(11) = rs("Y023F")
                    g選択f(12) = rs("Y023F")
                End If
                ' Y024F fills only the even slots 34, 36, 38 and 40, and Y024FN further down fills
                ' the odd slots 35, 37, 39 and 41. Group 4 is therefore interleaved, unlike the
                ' contiguous blocks used by the Y021F to Y023F groups.
                If Not IsDBNull(rs("Y024F")) Then
                    g選択f(34) = rs("Y024F")
                    g選択f(36) = rs("Y024F")
                    g選択f(38) = rs("Y024F")
                    g選択f(40) = rs("Y024F")
                End If
                ' Y025F fills two slots, 13 and 14, but its N counterpart Y025FN fills only slot
                ' 33, so slot 14 has no N partner.
                If Not IsDBNull(rs("Y025F")) Then
                    g選択f(13) = rs("Y025F")
                    g選択f(14) = rs("Y025F")
                End If
                ' The single-value columns each fill one slot: Y02 goes to 15, Y022 to 16, Y023 to
                ' 17, Y025 to 18, Y01 to 19, Y03 to 20, and Y024 to 選択数. Each of these slot
                ' numbers matches the FLG column stored at the same index.
                If Not IsDBNull(rs("Y02")) Then
                    g選択f(15) = rs("Y02")
                End If
                If Not IsDBNull(rs("Y022")) Then
                    g選択f(16) = rs("Y022")
                End If
                If Not IsDBNull(rs("Y023")) Then
                    g選択f(17) = rs("Y023")
                End If
                If Not IsDBNull(rs("Y024")) Then
                    g選択f(選択数) = rs("Y024")
                End If
                If Not IsDBNull(rs("Y025")) Then
                    g選択f(18) = rs("Y025")
                End If
                If Not IsDBNull(rs("Y01")) Then
                    g選択f(19) = rs("Y01")
                End If
                If Not IsDBNull(rs("Y03")) Then
                    g選択f(20) = rs("Y03")
                End If
                ' The FN columns fill slots 21 to 33 in the same order that the F columns fill 1
                ' to 13. Each N slot is therefore 20 above its plain partner; for example, Y022FN
                ' fills 25 to 28 against 5 to 8 for Y022F. Group 4 is the exception and uses the
                ' interleaved slots.
                If Not IsDBNull(rs("Y021FN")) Then
                    g選択f(21) = rs("Y021FN")
                    g選択f(22) = rs("Y021FN")
                    g選択f(23) = rs("Y021FN")
                    g選択f(24) = rs("Y021FN")
                End If
                If Not IsDBNull(rs("Y022FN")) Then
                    g選択f(25) = rs("Y022FN")
                    g選択f(26) = rs("Y022FN")
                    g選択f(27) = rs("Y022FN")
                    g選択f(28) = rs("Y022FN")
                End If
                If Not IsDBNull(rs("Y023FN")) Then
                    g選択f(29) = rs("Y023FN")
                    g選択f(30) = rs("Y023FN")
                    g選択f(31) = rs("Y023FN")
                    g選択f(32) = rs("Y023FN")
                End If

                If Not IsDBNull(rs("Y024FN")) Then
                    g選択f(35) = rs("Y024FN")
                    g選択f(37) = rs("Y024FN")
                    g選択f(39) = rs("Y024FN")
                    g選択f(41) = rs("Y024FN")
                End If

                If Not IsDBNull(rs("Y025FN")) Then
                    g選択f(33) = rs("Y025FN")
                End If
                '****************未選択チェック
                If (g選択f(2) = 1 And g有無f(2) = 0) Then
                    有無Y02_1F2.Text = "無"
                    有無Y02_1F2.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F2.Text = ""
                End If
                ' Every check compares the same index in both arrays. For example, g選択f(22) = 1
                ' with g有無f(22) = 0 sets the label text to "無" in red, while g選択f(22) = 0, or
                ' g有無f(22) = 1, blanks it. The Else branch changes only the text and leaves
                ' ForeColor as it was.
                If (g選択f(22) = 1 And g有無f(22) = 0) Then
                    有無Y02_1F2N.Text = "無"
                    有無Y02_1F2N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F2N.Text = ""
                End If

                ' Group 1 plain labels read slots 1 to 4, and their N labels read slots 21 to 24.
                ' The F2 pair was checked first, then F1, F3 and F4.
                If (g選択f(1) = 1 And g有無f(1) = 0) Then
                    有無Y02_1F1.Text = "無"
                    有無Y02_1F1.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F1.Text = ""
                End If
                If (g選択f(21) = 1 And g有無f(21) = 0) Then
                    有無Y02_1F1N.Text = "無"
                    有無Y02_1F1N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F1N.Text = ""
                End If

                If (g選択f(3) = 1 And g有無f(3) = 0) Then
                    有無Y02_1F3.Text = "無"
                    有無Y02_1F3.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F3.Text = ""
                End If
                If (g選択f(23) = 1 And g有無f(23) = 0) Then
                    有無Y02_1F3N.Text = "無"
                    有無Y02_1F3N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F3N.Text = ""
                End If

                If (g選択f(4) = 1 And g有無f(4) = 0) Then
                    有無Y02_1F4.Text = "無"
                    有無Y02_1F4.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F4.Text = ""
                End If
                If (g選択f(24) = 1 And g有無f(24) = 0) Then
                    有無Y02_1F4N.Text = "無"
                    有無Y02_1F4N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F4N.Text = ""
                End If
                '2様式用
                If (g選択f(6) = 1 And g有無f(6) = 0) Then
                    有無Y02_2F2.Text = "無"
                    有無Y02_2F2.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F2.Text = ""
                End If
                ' Group 2 follows the same pattern, with plain labels on slots 5 to 8 and N labels
                ' on slots 25 to 28. For example, 有無Y02_2F2N reads slot 26, which is 20 above slot
                ' 6 read by 有無Y02_2F2.
                If (g選択f(26) = 1 And g有無f(26) = 0) Then
                    有無Y02_2F2N.Text = "無"
                    有無Y02_2F2N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F2N.Text = ""
                End If

                If (g選択f(5) = 1 And g有無f(5) = 0) Then
                    有無Y02_2F1.Text = "無"
                    有無Y02_2F1.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F1.Text = ""
                End If
                If (g選択f(25) = 1 And g有無f(25) = 0) Then
                    有無Y02_2F1N.Text = "無"
                    有無Y02_2F1N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F1N.Text = ""
                End If

                If (g選択f(7) = 1 And g有無f(7) = 0) Then
                    有無Y02_2F3.Text = "無"
                    有無Y02_2F3.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F3.Text = ""
                End If
                If (g選択f(27) = 1 And g有無f(27) = 0) Then
                    有無Y02_2F3N.Text = "無"
                    有無Y02_2F3N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F3N.Text = ""
                End If

                If (g選択f(8) = 1 And g有無f(8) = 0) Then
                    有無Y02_2F4.Text = "無"
                    有無Y02_2F4.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F4.Text = ""
                End If
                If (g選択f(28) = 1 And g有無f(28) = 0) Then
                    有無Y02_2F4N.Text = "無"
                    有無Y02_2F4N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F4N.Text = ""
                End If
                '3様式用
                If (g選択f(10) = 1 And g有無f(10) = 0) Then
                    有無Y02_3F2.Text = "無"
                    有無Y02_3F2.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F2.Text = ""
                End If
                ' Group 3 plain labels read slots 9 to 12 and N labels read slots 29 to 32, again
                ' pairing each N label with the slot 20 above its plain partner.
                If (g選択f(30) = 1 And g有無f(30) = 0) Then
                    有無Y02_3F2N.Text = "無"
                    有無Y02_3F2N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F2N.Text = ""
                End If

                If (g選択f(9) = 1 And g有無f(9) = 0) Then
                    有無Y02_3F1.Text = "無"
                    有無Y02_3F1.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F1.Text = ""
                End If
                If (g選択f(29) = 1 And g有無f(29) = 0) Then
                    有無Y02_3F1N.Text = "無"
                    有無Y02_3F1N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F1N.Text = ""
                End If
                If (g選択f(11) = 1 And g有無f(11) = 0) Then
                    有無Y02_3F3.Text = "無"
                    有無Y02_3F3.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F3.Text = ""
                End If
                If (g選択f(31) = 1 And g有無f(31) = 0) Then
                    有無Y02_3F3N.Text = "無"
                    有無Y02_3F3N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F3N.Text = ""
                End If
                If (g選択f(12) = 1 And g有無f(12) = 0) Then
                    有無Y02_3F4.Text = "無"
                    有無Y02_3F4.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F4.Text = ""
                End If
                If (g選択f(32) = 1 And g有無f(32) = 0) Then
                    有無Y02_3F4N.Text = "無"
                    有無Y02_3F4N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F4N.Text = ""
                End If
                '4様式用
                If (g選択f(36) = 1 And g有無f(36) = 0) Then
                    有無Y02_4F2.Text = "無"
                    有無Y02_4F2.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F2.Text = ""
                End If
                ' Group 4 follows the interleaved fill. 有無Y02_4F2 reads slot 36 and 有無Y02_4F2N
                ' reads 37, F1 reads 34 and F1N reads 35, F3 reads 38 and F3N reads 39, and F4
                ' reads 40 and F4N reads 41.
                If (g選択f(37) = 1 And g有無f(37) = 0) Then
                    有無Y02_4F2N.Text = "無"
                    有無Y02_4F2N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F2N.Text = ""
                End If

                If (g選択f(34) = 1 And g有無f(34) = 0) Then
                    有無Y02_4F1.Text = "無"
                    有無Y02_4F1.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F1.Text = ""
                End If
                If (g選択f(35) = 1 And g有無f(35) = 0) Then
                    有無Y02_4F1N.Text = "無"
                    有無Y02_4F1N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F1N.Text = ""
                End If

                If (g選択f(38) = 1 And g有無f(38) = 0) Then
                    有無Y02_4F3.Text = "無"
                    有無Y02_4F3.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F3.Text = ""
                End If
                If (g選択f(39) = 1 And g有無f(39) = 0) Then
                    有無Y02_4F3N.Text = "無"
                    有無Y02_4F3N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F3N.Text = ""
                End If

                If (g選択f(40) = 1 And g有無f(40) = 0) Then
                    有無Y02_4F4.Text = "無"
                    有無Y02_4F4.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F4.Text = ""
                End If
                If (g選択f(41) = 1 And g有無f(41) = 0) Then
                    有無Y02_4F4N.Text = "無"
                    有無Y02_4F4N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F4N.Text = ""
                End If

                ' Group 5 has three labels. 有無Y02_5F1 reads slot 13, 有無Y02_5F1N reads slot 33, and
                ' 有無Y02_5F2 reads slot 14, which has no N label.
                If (g選択f(13) = 1 And g有無f(13) = 0) Then
                    有無Y02_5F1.Text = "無"
                    有無Y02_5F1.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_5F1.Text = ""
                End If
                If (g選択f(33) = 1 And g有無f(33) = 0) Then
                    有無Y02_5F1N.Text = "無"
                    有無Y02_5F1N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_5F1N.Text = ""
                End If
                If (g選択f(14) = 1 And g有無f(14) = 0) Then
                    有無Y02_5F2.Text = "無"
                    有無Y02_5F2.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_5F2.Text = ""
                End If
                ' The single-form labels 有無Y02_1, _2, _3 and _5 read slots 15, 16, 17 and 18, each
                ' set from one Y column and the FLG column with the same number.
                If (g選択f(15) = 1 And g有無f(15) = 0) Then
                    有無Y02_1.Text = "無"
                    有無Y02_1.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1.Text = ""
                End If
                If (g選択f(16) = 1 And g有無f(16) = 0) Then
                    有無Y02_2.Text = "無"
                    有無Y02_2.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2.Text = ""
                End If
                If (g選択f(17) = 1 And g有無f(17) = 0) Then
                    有無Y02_3.Text = "無"
                    有無Y02_3.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3.Text = ""
                End If
                ' This check reads slot 選択数 in both arrays, the slot that received FLG42 and Y024
                ' above, rather than a fixed index.
                If (g選択f(選択数) = 1 And g有無f(選択数) = 0) Then
                    有無Y02_4.Text = "無"
                    有無Y02_4.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4.Text = ""
                End If
                If (g選択f(18) = 1 And g有無f(18) = 0) Then
                    有無Y02_5.Text = "無"
                    有無Y02_5.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_5.Text = ""
                End If
                ' 有無Y01 and 有無Y03 read slots 19 and 20, which were filled from Y01 and Y03.
                If (g選択f(19) = 1 And g有無f(19) = 0) Then
                    有無Y01.Text = "無"
                    有無Y01.ForeColor = Drawing.Color.Red
                Else
                    有無Y01.Text = ""
                End If
                If (g選択f(20) = 1 And g有無f(20) = 0) Then
                    有無Y03.Text = "無"
                    有無Y03.ForeColor = Drawing.Color.Red
                Else
                    有無Y03.Text = ""
                End If
            Else
                '該当データ無しの場合は表示クリア
                有無Y02_1F2.Text = ""
                有無Y02_1F2N.Text = ""
                有無Y02_1F1.Text = ""
                有無Y02_1F1N.Text = ""
                有無Y02_1F3.Text = ""
                有無Y02_1F3N.Text = ""
                有無Y02_1F4.Text = ""
                有無Y02_1F4N.Text = ""

                有無Y02_2F2.Text = ""
                有無Y02_2F2N.Text = ""
                有無Y02_2F1.Text = ""
                有無Y02_2F1N.Text = ""
                有無Y02_2F3.Text = ""
                有無Y02_2F3N.Text = ""
                有無Y02_2F4.Text = ""
                有無Y02_2F4N.Text = ""

                有無Y02_3F2.Text = ""
                有無Y02_3F2N.Text = ""
                有無Y02_3F1.Text = ""
                有無Y02_3F1N.Text = ""
                有無Y02_3F3.Text = ""
                有無Y02_3F3N.Text = ""
                有無Y02_3F4.Text = ""
                有無Y02_3F4N.Text = ""

                有無Y02_4F2.Text = ""
                有無Y02_4F2N.Text = ""
                有無Y02_4F1.Text = ""
                有無Y02_4F1N.Text = ""
                有無Y02_4F3.Text = ""
                有無Y02_4F3N.Text = ""
                有無Y02_4F4.Text = ""
                有無Y02_4F4N.Text = ""

                有無Y02_5F1.Text = ""
                有無Y02_5F1N.Text = ""
                有無Y02_5F2.Text = ""

                有無Y02_1.Text = ""
                有無Y02_2.Text = ""
                有無Y02_3.Text = ""
                有無Y02_4.Text = ""
                有無Y02_5.Text = ""

                有無Y01.Text = ""
                有無Y03.Text = ""
            End If
            ' Disconnect and the reader's Dispose run here only when nothing earlier in the Try
            ' block raised an exception. On an exception, control goes straight to the Catch
            ' block.
            odb.Disconnect()
            rs.Dispose()
        Catch ex As Exception
            '失敗ならメッセージ
            Call JMsgBox("有無Set", ex.Message)
        Finally
            ' The Finally block disposes odb after the Try block, whether the query succeeded or
            ' went to the Catch block.
            odb.Dispose()
        End Try
    End Sub

End Class
