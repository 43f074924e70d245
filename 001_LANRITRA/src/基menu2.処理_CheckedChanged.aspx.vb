' Drives a menu page that, for the current year, prefecture and insurer number, sends each
' supplementary sheet of forms 2-1 and 2-2 to an edit screen, a print, a CSV export or a formula
' PDF. Every sheet button first calls Prs_処理Ctrl and then branches on which 処理 option is checked.
' In the edit branch, the handler may first run mae.KIB前 for the sheet's keys. It then refreshes
' the data through kou when gLock is 0 and redirects to the sheet's screen. The print branch
' selects the sheet with PriSelSet, opens KPRINT.aspx, runs kan.基S印, writes a log entry and
' refreshes the status label. Shared state is gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, which
' identify the data, plus the per-sheet slots of g有無f and g選択f; the insurer number is also kept in
' the session through pm.
Partial Public Class 基menu2
    Inherits System.Web.UI.Page

    ' -- Ver1.01 2022.05.21

    '-------------------------------------------------------------------------------
    '   処理選択が変わった時の処理
    '   <<< 引 数 >>>   sender : 
    '                   e : 
    '   <<< 戻り値 >>>  なし
    '-------------------------------------------------------------------------------
    Private Sub 処理_CheckedChanged(sender As Object, e As EventArgs) Handles 処理1.CheckedChanged, 処理2.CheckedChanged, 処理3.CheckedChanged, 処理4.CheckedChanged, 処理5.CheckedChanged, 処理6.CheckedChanged, 複保.CheckedChanged

        ' A change to any of the six processing options or to the 複保 checkbox only re-runs
        ' Prs_ボタンCtrl, so button availability follows the current selection; no data is read or
        ' written here.
        Call Prs_ボタンCtrl()

    End Sub

    '-------------------------------------------------------------------------------
    '   保険者番号が変わった時の処理
    '   <<< 引 数 >>>   sender : 
    '                   e : 
    '   <<< 戻り値 >>>  なし
    '-------------------------------------------------------------------------------
    Protected Sub HCD_TextChanged(sender As Object, e As EventArgs) Handles HCD.TextChanged

        ' Non-numeric input, including an empty box, is replaced by the last accepted insurer
        ' number, so the CInt conversions below work on the previous value instead of failing.
        If IsNumeric(HCD.Text) = False Then
            HCD.Text = CStr(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        End If

        ' The number is stored both in the page variable and in pm. Typing 7 stores 7 in both
        ' places.
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(HCD.Text)
        pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(HCD.Text)
        ' pm is written back to Session("Param") so that later requests see the new insurer
        ' number.
        Session("Param") = pm
        ' Redisplays the number zero-padded to at least three digits: 7 becomes "007", while 1234
        ' stays "1234" because "000" only sets a minimum width.
        HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")

        ' The lookup runs after padding, so for the example above the condition passed to cm.Refer
        ' reads "HCD = 007". Its result replaces the insurer name shown in HNM.
        HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

        ' 有無ラベルセット
        Call Prs_有無Set()
        ' 状況ラベルセット
        Call Prs_状況Set()

        ' The availability labels, then the status label, then the buttons are refreshed, all
        ' after the new number has been stored.
        Call Prs_ボタンCtrl()

    End Sub

    '-------------------------------------------------------------------------------
    '   様式第2-1号 附表(その2) のボタン処理
    '   <<< 引 数 >>>   sender : 
    '                   e : 
    '   <<< 戻り値 >>>  なし
    '-------------------------------------------------------------------------------
    Protected Sub 様02_1F2_Click(sender As Object, e As EventArgs) Handles 様02_1F2.Click

        ' プライオリティボタンコントロール
        Call Prs_処理Ctrl()

        ' その年度のデータがない時、ロックの場合前年度の呼び出しは出来ない
        If 処理2.Checked Then
            ' Each sheet has its own slot in g有無f and g選択f, and this one uses 2. When the year has
            ' no data (g有無f = 0) and gLock is 1, the click does nothing: no KIB前, no update and no
            ' redirect.
            If g有無f(2) = 0 And gLock = 1 Then
                Exit Sub
            End If

            ' 前期処理を通っていない場合 のチェック
            If g選択f(2) = 1 And g有無f(2) = 0 Then
                ' The mae step runs only when the sheet is marked in g選択f and has no data yet.
                ' Open and Close bracket the KIB前 calls, each of which gets a sheet key plus the
                ' year, prefecture, insurer, 複保F, the constant 1 and EdHcd市.
                mae.Open()

                mae.KIB前("様式21HF2", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)

                mae.Close()
            End If

            ' kou receives the three identifying values before 基021F2更(0) runs. When gLock is 1,
            ' this refresh is skipped but the edit screen still opens.
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基021F2更(0)
                kou.Close()
            End If
            ' Redirect without a second argument ends the response. Every path in the 処理2 block
            ' leaves through this or Exit Sub, so the 処理4, 処理5 and 処理6 checks only matter when 処理2
            ' is unchecked.
            Response.Redirect("基021F2画.aspx")
        End If

        If 処理4.Checked Then
            ' PriSelSet gets a sheet number from 1 to 10 across this class, in handler order: 2-1
            ' (2), its continuation, (1), continuation, (3), continuation, (4), continuation, 2-2
            ' (2), continuation. This sheet is 1.
            Call PriSelSet(1)
            ' The KPRINT.aspx window is requested before kan.基S印 runs, within the same request.
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その２）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            ' The log entry passes the user, the year as text twice, the insurer name currently
            ' shown in HNM and a description naming this sheet.
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その２））", "")
            ' 状況ラベルセット
            Call Prs_状況Set()
        End If

        If 処理5.Checked Then
            ' The CSV code marks continuation sheets with a Z suffix (K21F2Z), while the PDF names
            ' use N. 複保F is passed as text ahead of the code, title and file name.
            Call CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F2", "様式第２－１号附表（その２）", "基様2-1附(2).csv")
        End If

        If 処理6.Checked Then
            ' The PDF path joins the sheet code with gﾈﾝﾄﾞ formatted as "yyyy", giving
            ' PDF/K020102F_ followed by the four-digit year and .pdf.
            Call Window_Open("PDF/K020102F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '　続き用（様式第2-1号 附表(その2)続き） のボタン処理　　
    '   <<< 引 数 >>>   sender : 
    '                   e : 
    '   <<< 戻り値 >>>  なし
    '-------------------------------------------------------------------------------
    Protected Sub 様02_1F2N_Click(sender As Object, e As EventArgs) Handles 様02_1F2N.Click

        ' プライオリティボタンコントロール
        Call Prs_処理Ctrl()

        ' その年度のデータがない時、ロックの場合前年度の呼び出しは出来ない
        If 処理2.Checked Then
            ' Continuation sheets use slots 21 and up; this one uses 22, while its base sheet
            ' above uses 2.
            If g有無f(22) = 0 And gLock = 1 Then
                Exit Sub
            End If

            ' 前期処理を通っていない場合 のチェック
            If g選択f(22) = 1 And g有無f(22) = 0 Then
                mae.Open()

                ' Only the continuation key 様式21HF2N is passed, mirroring the single key of the
                ' base sheet.
                mae.KIB前("様式21HF2N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)

                mae.Close()
            End If

            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                ' 基021F2続更 is the continuation counterpart of the base update, and the redirect
                ' target likewise adds 続 to the base screen name.
                kou.基021F2続更(0)
                kou.Close()
            End If
            Response.Redirect("基021F2続画.aspx")
        End If

        If 処理4.Checked Then
            ' Sheet number 2. The window title and the log text add 続き to tell the print apart
            ' from the base sheet.
            Call PriSelSet(2)
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その２）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その２）続き）", "")
            ' 状況ラベルセット
            Call Prs_状況Set()
        End If

        If 処理5.Checked Then
            Call CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F2Z", "様式第２－１号附表（その２）続き", "基様2-1附(2)続.csv")
        End If

        If 処理6.Checked Then
            ' The continuation PDF inserts N before the underscore: K020102FN_ followed by the
            ' year.
            Call Window_Open("PDF/K020102FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '   様式第2-1号 附表(その1) のボタン処理
    '   <<< 引 数 >>>   sender : 
    '                   e : 
    '   <<< 戻り値 >>>  なし
    '-------------------------------------------------------------------------------
    Protected Sub 様02_1F1_Click(sender As Object, e As EventArgs) Handles 様02_1F1.Click

        ' プライオリティボタンコントロール
        Call Prs_処理Ctrl()

        ' その年度のデータがない時、ロックの場合前年度の呼び出しは出来ない
        If 処理2.Checked Then
            ' This sheet uses slot 1 in both flag arrays.
            If g有無f(1) = 0 And gLock = 1 Then
                Exit Sub
            End If

            ' 前期処理を通っていない場合 のチェック
            If g選択f(1) = 1 And g有無f(1) = 0 Then
                mae.Open()

                ' This sheet passes three keys, 様式21HF1, 様式21HF12 and 様式21HF13, as separate KIB前
                ' calls inside one Open/Close pair.
                mae.KIB前("様式21HF1", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式21HF12", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式21HF13", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)

                mae.Close()
            End If

            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基021F1更(0)
                kou.Close()
            End If
            Response.Redirect("基021F1画.aspx")
        End If

        If 処理4.Checked Then
            ' Sheet number 3.
            Call PriSelSet(3)
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その１）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その１））", "")
            ' 状況ラベルセット
            Call Prs_状況Set()
        End If

        If 処理5.Checked Then
            ' CSV code K21F1, with the file name 基様2-1附(1).csv.
            Call CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F1", "様式第２－１号附表（その１）", "基様2-1附(1).csv")
        End If

        If 処理6.Checked Then
            Call Window_Open("PDF/K020101F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '　続き用（様式第2-1号 附表(その1)続き） のボタン処理　　
    '   <<< 引 数 >>>   sender : 
    '                   e : 
    '   <<< 戻り値 >>>  なし
    '-------------------------------------------------------------------------------
    Protected Sub 様02_1F1N_Click(sender As Object, e As EventArgs) Handles 様02_1F1N.Click

        ' プライオリティボタンコントロール
        Call Prs_処理Ctrl()

        ' その年度のデータがない時、ロックの場合前年度の呼び出しは出来ない
        If 処理2.Checked Then
            ' Slot 21 is the continuation slot for this sheet.
            If g有無f(21) = 0 And gLock = 1 Then
                Exit Sub
            End If

            ' 前期処理を通っていない場合 のチェック
            If g選択f(21) = 1 And g有無f(21) = 0 Then
                mae.Open()

                ' The three continuation keys carry an N suffix on each base key, sharing one
                ' Open/Close pair.
                mae.KIB前("様式21HF1N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式21HF12N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式21HF13N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)

                mae.Close()
            End If

            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基021F1続更(0)
                kou.Close()
            End If
            Response.Redirect("基021F1続画.aspx")
        End If

        If 処理4.Checked Then
            ' Sheet number 4.
            Call PriSelSet(4)
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その１）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その１）続き）", "")
            ' 状況ラベルセット
            Call Prs_状況Set()
        End If

        If 処理5.Checked Then
            Call CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F1Z", "様式第２－１号附表（その１）続き", "基様2-1附(1)続.csv")
        End If

        If 処理6.Checked Then
            ' Continuation PDF K020101FN_ followed by the year.
            Call Window_Open("PDF/K020101FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '   様式第2-1号 附表(その3) のボタン処理
    '   <<< 引 数 >>>   sender : 
    '                   e : 
    '   <<< 戻り値 >>>  なし
    '-------------------------------------------------------------------------------
    Protected Sub 様02_1F3_Click(sender As Object, e As EventArgs) Handles 様02_1F3.Click

        ' プライオリティボタンコントロール
        Call Prs_処理Ctrl()

        ' その年度のデータがない時、ロックの場合前年度の呼び出しは出来ない
        If 処理2.Checked Then
            ' Slot 3 in both flag arrays.
            If g有無f(3) = 0 And gLock = 1 Then
                Exit Sub
            End If

            ' 前期処理を通っていない場合 のチェック
            If g選択f(3) = 1 And g有無f(3) = 0 Then
                mae.Open()

                ' This sheet passes two keys, 様式21HF3 and 様式21HF32, rather than one or three.
                mae.KIB前("様式21HF3", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式21HF32", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)

                mae.Close()
            End If

            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基021F3更(0)
                kou.Close()
            End If
            Response.Redirect("基021F3画.aspx")
        End If

        If 処理4.Checked Then
            ' Sheet number 5.
            Call PriSelSet(5)
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その３）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その３））", "")
            ' 状況ラベルセット
            Call Prs_状況Set()
        End If

        If 処理5.Checked Then
            Call CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F3", "様式第２－１号附表（その３）", "基様2-1附(3).csv")
        End If

        If 処理6.Checked Then
            Call Window_Open("PDF/K020103F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '　続き用（様式第2-1号 附表(その3)続き） のボタン処理　　
    '   <<< 引 数 >>>   sender : 
    '                   e : 
    '   <<< 戻り値 >>>  なし
    '-------------------------------------------------------------------------------
    Protected Sub 様02_1F3N_Click(sender As Object, e As EventArgs) Handles 様02_1F3N.Click

        ' プライオリティボタンコントロール
        Call Prs_処理Ctrl()

        ' その年度のデータがない時、ロックの場合前年度の呼び出しは出来ない
        If 処理2.Checked Then
            ' Slot 23 is the continuation slot for this sheet.
            If g有無f(23) = 0 And gLock = 1 Then
                Exit Sub
            End If

            ' 前期処理を通っていない場合 のチェック
            If g選択f(23) = 1 And g有無f(23) = 0 Then
                mae.Open()

                ' The two continuation keys mirror the base sheet's two, each with an N suffix.
                mae.KIB前("様式21HF3N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式21HF32N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)

                mae.Close()
            End If

            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基021F3続更(0)
                kou.Close()
            End If
            Response.Redirect("基021F3続画.aspx")
        End If

        If 処理4.Checked Then
            ' Sheet number 6.
            Call PriSelSet(6)
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その３）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その３）続き）", "")
            ' 状況ラベルセット
            Call Prs_状況Set()
        End If

        If 処理5.Checked Then
            Call CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F3Z", "様式第２－１号附表（その３）続き", "基様2-1附(3)続.csv")
        End If

        If 処理6.Checked Then
            Call Window_Open("PDF/K020103FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '   様式第2-1号 附表(その4) のボタン処理
    '   <<< 引 数 >>>   sender : 
    '                   e : 
    '   <<< 戻り値 >>>  なし
    '-------------------------------------------------------------------------------
    Protected Sub 様02_1F4_Click(sender As Object, e As EventArgs) Handles 様02_1F4.Click

        ' プライオリティボタンコントロール
        Call Prs_処理Ctrl()

        ' その年度のデータがない時、ロックの場合前年度の呼び出しは出来ない
        If 処理2.Checked Then
            ' Slot 4 in both flag arrays.
            If g有無f(4) = 0 And gLock = 1 Then
                Exit Sub
            End If

            ' 前期処理を通っていない場合 のチェック
            If g選択f(4) = 1 And g有無f(4) = 0 Then
                mae.Open()

                ' Three keys again: 様式21HF4, 様式21HF42 and 様式21HF43.
                mae.KIB前("様式21HF4", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式21HF42", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式21HF43", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)

                mae.Close()
            End If

            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基021F4更(0)
                kou.Close()
            End If
            Response.Redirect("基021F4画.aspx")
        End If

        If 処理4.Checked Then
            ' Sheet number 7.
            Call PriSelSet(7)
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その４）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その４））", "")
            ' 状況ラベルセット
            Call Prs_状況Set()
        End If

        If 処理5.Checked Then
            Call CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F4", "様式第２－１号附表（その４）", "基様2-1附(4).csv")
        End If

        If 処理6.Checked Then
            Call Window_Open("PDF/K020104F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '　続き用（様式第2-1号 附表(その4)続き） のボタン処理　　
    '   <<< 引 数 >>>   sender : 
    '                   e : 
    '   <<< 戻り値 >>>  なし
    '-------------------------------------------------------------------------------
    Protected Sub 様02_1F4N_Click(sender As Object, e As EventArgs) Handles 様02_1F4N.Click

        ' プライオリティボタンコントロール
        Call Prs_処理Ctrl()

        ' その年度のデータがない時、ロックの場合前年度の呼び出しは出来ない
        If 処理2.Checked Then
            ' Slot 24 is the continuation slot for this sheet.
            If g有無f(24) = 0 And gLock = 1 Then
                Exit Sub
            End If

            ' 前期処理を通っていない場合 のチェック
            If g選択f(24) = 1 And g有無f(24) = 0 Then
                mae.Open()

                ' Three continuation keys with N suffixes, in the same order as the base sheet.
                mae.KIB前("様式21HF4N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式21HF42N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式21HF43N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)

                mae.Close()
            End If

            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基021F4続更(0)
                kou.Close()
            End If
            Response.Redirect("基021F4続画.aspx")
        End If

        If 処理4.Checked Then
            ' Sheet number 8.
            Call PriSelSet(8)
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その４）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その４）続き）", "")
            ' 状況ラベルセット
            Call Prs_状況Set()
        End If

        If 処理5.Checked Then
            Call CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F4Z", "様式第２－１号附表（その４）続き", "基様2-1附(4)続.csv")
        End If

        If 処理6.Checked Then
            Call Window_Open("PDF/K020104FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '   様式第2-2号 附表(その2) のボタン処理
    '   <<< 引 数 >>>   sender : 
    '                   e : 
    '   <<< 戻り値 >>>  なし
    '-------------------------------------------------------------------------------
    Protected Sub 様02_2F2_Click(sender As Object, e As EventArgs) Handles 様02_2F2.Click

        ' プライオリティボタンコントロール
        Call Prs_処理Ctrl()

        ' その年度のデータがない時、ロックの場合前年度の呼び出しは出来ない
        If 処理2.Checked Then
            ' Form 2-2 uses slot 6 here and 26 for its continuation. No handler in this class
            ' reads slots 5 or 25.
            If g有無f(6) = 0 And gLock = 1 Then
                Exit Sub
            End If

            ' 前期処理を通っていない場合 のチェック
            If g選択f(6) = 1 And g有無f(6) = 0 Then
                mae.Open()

                mae.KIB前("様式22HF2", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)

                mae.Close()
            End If

            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                ' Only the form 2-2 handlers call a second kou method, and it runs before the
                ' update within the same Open/Close pair. Keep that order when changing either
                ' call.
                kou.基22F2転()
                kou.基022F2更(0)
                kou.Close()
            End If
            Response.Redirect("基022F2画.aspx")
        End If

        If 処理4.Checked Then
            ' Sheet number 9.
            Call PriSelSet(9)
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その２）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その２））", "")
            ' 状況ラベルセット
            Call Prs_状況Set()
        End If

        If 処理5.Checked Then
            ' Form 2-2 codes start with K22 rather than K21.
            Call CSVFILE_NAME_SET(CStr(Mn.複保F), "K22F2", "様式第２－２号附表（その２）", "基様2-2附(2).csv")
        End If

        If 処理6.Checked Then
            Call Window_Open("PDF/K020202F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '　続き用（様式第2-2号 附表(その2)続き） のボタン処理　　
    '   <<< 引 数 >>>   sender : 
    '                   e : 
    '   <<< 戻り値 >>>  なし
    '-------------------------------------------------------------------------------
    Protected Sub 様02_2F2N_Click(sender As Object, e As EventArgs) Handles 様02_2F2N.Click

        ' プライオリティボタンコントロール
        Call Prs_処理Ctrl()

        ' その年度のデータがない時、ロックの場合前年度の呼び出しは出来ない
        If 処理2.Checked Then
            ' Slot 26 is the continuation slot for form 2-2.
            If g有無f(26) = 0 And gLock = 1 Then
                Exit Sub
            End If

            ' 前期処理を通っていない場合 のチェック
            If g選択f(26) = 1 And g有無f(26) = 0 Then
                mae.Open()

                mae.KIB前("様式22HF2N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)

                mae.Close()
            End If

            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                ' The continuation version of the extra kou step, again placed before its update
                ' call.
                kou.基22F2続転()
                kou.基022F2続更(0)
                kou.Close()
            End If
            Response.Redirect("基022F2続画.aspx")
        End If

        If 処理4.Checked Then
            ' Sheet number 10, the last one used by this class.
            Call PriSelSet(10)
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その２）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その２）続き）", "")
            ' 状況ラベルセット
            Call Prs_状況Set()
        End If

        If 処理5.Checked Then
            Call CSVFILE_NAME_SET(CStr(Mn.複保F), "K22F2Z", "様式第２－２号附表（その２）続き", "基様2-2附(2)続.csv")
        End If

        If 処理6.Checked Then
            ' Continuation PDF K020202FN_ followed by the year, completing the N naming pattern.
            Call Window_Open("PDF/K020202FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

End Class
