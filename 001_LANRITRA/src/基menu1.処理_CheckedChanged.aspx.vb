' Handles the 基menu1 page, where the user picks an operation with the 処理 options and then clicks
' one form button; each form has a button and an N variant whose titles and pages carry 続. Every
' click handler first calls Prs_処理Ctrl and then branches on the options: 処理2 prepares data,
' updates it and redirects to the form's page; 処理4 prints and logs; 処理5 sets up a CSV name; 処理6
' opens a formula PDF for the current gﾈﾝﾄﾞ. The handlers share gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gLock and the g有無f and g選択f arrays, and each form reads the arrays at its own
' index. HCD_TextChanged changes gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and stores it in the session, so later clicks act on
' the newly chosen number.
Partial Public Class 基menu1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' One handler serves all six 処理 options and 複保, so toggling any of them re-runs Prs_ボタンCtrl
    ''' against the current set of choices on that postback.
    ''' </summary>
    Private Sub 処理_CheckedChanged(sender As Object, e As EventArgs) Handles 処理1.CheckedChanged, 処理2.CheckedChanged, 処理3.CheckedChanged, 処理4.CheckedChanged, 処理5.CheckedChanged, 処理6.CheckedChanged, 複保.CheckedChanged
        Prs_ボタンCtrl()
    End Sub

    '***********************************************************
    '*  処理名      :  HCD_TextChanged                         *
    '*  機能        :  HCD変更処理                             *
    '*  引数        :  なし                                    *
    '*  戻り値      :  なし                                    *
    '*  機能説明    :                                          *
    '*  備考        :                                          *
    '***********************************************************
    Protected Sub HCD_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles HCD.TextChanged
        ' A non-numeric entry, including an empty box, is replaced by the last accepted
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, so the conversion below only ever sees text that IsNumeric accepts.
        If IsNumeric(HCD.Text) = False Then
            HCD.Text = CStr(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        End If

        ' CInt rounds fractional text to the nearest integer, with halves going to the even
        ' neighbour, so "12.5" is stored as 12 and "13.5" as 14.
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(HCD.Text)
        pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(HCD.Text)
        ' pm carries the same number and is written back to Session("Param"), so other requests
        ' that read the session pick up the new value rather than the old one.
        Session("Param") = pm

        ' The number is written back with at least three digits: 7 becomes "007" and 1234 stays
        ' "1234". The HNM lookup that follows builds its condition from this padded text.
        HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
        HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

        ' The three refresh calls come only after the field, pm and the session are updated, so
        ' they run against the new number. Prs_ボタンCtrl runs last, after 有無 and 状況 have been set.
        Call Prs_有無Set()
        Call Prs_状況Set()
        Call Prs_ボタンCtrl()

    End Sub

    '***********************************************************
    '*  処理名      :  様02_1F2_Click                          *
    '*  機能        :  様02_1F2_Click処理                      *
    '*  引数        :  なし                                    *
    '*  戻り値      :  なし                                    *
    '*  機能説明    :                                          *
    '*  備考        :                                          *
    '***********************************************************
    Protected Sub 様02_1F2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 様02_1F2.Click
        ' Prs_処理Ctrl is called on every click before any option is checked, whichever option is
        ' chosen.
        Call Prs_処理Ctrl()

        ' Index 2 of g有無f and g選択f belongs to this form. Each N variant uses its base form's index
        ' plus 20; here that is 22.
        If 処理2.Checked = True Then
            ' Cases: with gLock = 1 and g有無f(2) = 0 the handler stops here. With gLock = 1 and
            ' g有無f(2) = 1, both blocks below are skipped and only the redirect runs. With gLock =
            ' 0 the kou update always runs, and the KIB前 step runs before it when g選択f(2) = 1 and
            ' g有無f(2) = 0.
            If g有無f(2) = 0 And gLock = 1 Then Exit Sub

            If g選択f(2) = 1 And g有無f(2) = 0 Then
                ' mae is opened once around all KIB前 calls for the form and closed before kou is
                ' opened, so in these handlers the two are never open together.
                mae.Open()
                mae.KIB前("様式21HF2", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If

            ' gLock = 0 is the only case in which kou is opened. With gLock = 1 the user is still
            ' redirected, but the update call is skipped.
            If gLock = 0 Then
                kou.Open()
                ' The three key values are copied onto kou before the update call. Every handler
                ' here calls its update with 0.
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基021F2更(0)
                kou.Close()
            End If

            ' Response.Redirect ends the current response by default, so when 処理2 is checked the
            ' print, CSV and PDF branches below are not reached.
            Response.Redirect("基021F2画.aspx")
        End If

        ' The print, CSV and PDF branches are separate If blocks. If more than one of 処理4, 処理5 and
        ' 処理6 is checked, each checked branch runs, in that order.
        If 処理4.Checked = True Then
            ' Each form button passes its own PriSelSet number, from 1 to 10 in the order the
            ' handlers appear, and the N variant gets the number after its base form.
            Call PriSelSet(1)
            Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その２）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            ' The log entry passes CStr(gﾈﾝﾄﾞ) twice plus HNM.Text. That is the name currently on
            ' screen, which HCD_TextChanged keeps in step with the number.
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その２））", "")
            ' Only the print branch refreshes 状況; the CSV and PDF branches leave it as it was.
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            ' The CSV key is the form code with a K prefix, and the N variants append Z (K21F2
            ' here, K21F2Z in 様02_1F2N). The first argument is 複保F converted to a string.
            CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F2", "様式第２－１号附表（その２）", "基様2-1附(2).csv")
        End If
        If 処理6.Checked = True Then
            ' The PDF path joins the form code with gﾈﾝﾄﾞ formatted by the yyyy pattern, so each
            ' gﾈﾝﾄﾞ needs its own file. N variants add N before the underscore, as in K020102FN_.
            Window_Open("PDF/K020102F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    '***********************************************************
    '*  処理名      :  様02_1F2N_Click                         *
    '*  機能        :  様02_1F2N_Click処理                     *
    '*  引数        :  なし                                    *
    '*  戻り値      :  なし                                    *
    '*  機能説明    :                                          *
    '*  備考        :                                          *
    '***********************************************************
    Protected Sub 様02_1F2N_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 様02_1F2N.Click
        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            ' Same flow as 様02_1F2 but on index 22, with KIB前 key 様式21HF2N, update 基021F2続更 and
            ' redirect to 基021F2続画.aspx.
            If g有無f(22) = 0 And gLock = 1 Then Exit Sub

            If g選択f(22) = 1 And g有無f(22) = 0 Then
                mae.Open()
                mae.KIB前("様式21HF2N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If

            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基021F2続更(0)
                kou.Close()
            End If

            Response.Redirect("基021F2続画.aspx")
        End If
        If 処理4.Checked = True Then
            ' PriSelSet(2) and the 続き title are what set this print apart from the one in 様02_1F2;
            ' the 基S印 call takes identical arguments.
            Call PriSelSet(2)
            Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その２）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その２）続き）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F2Z", "様式第２－１号附表（その２）続き", "基様2-1附(2)続.csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020102FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    '***********************************************************
    '*  処理名      :  様02_1F1_Click                          *
    '*  機能        :  様02_1F1_Click処理                      *
    '*  引数        :  なし                                    *
    '*  戻り値      :  なし                                    *
    '*  機能説明    :                                          *
    '*  備考        :                                          *
    '***********************************************************
    Protected Sub 様02_1F1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 様02_1F1.Click
        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            ' Index 1 is this form's slot; its N variant uses 21.
            If g有無f(1) = 0 And gLock = 1 Then Exit Sub

            If g選択f(1) = 1 And g有無f(1) = 0 Then
                mae.Open()
                ' This form prepares with three KIB前 keys, run in order 様式21HF1, 様式21HF12,
                ' 様式21HF13, inside one Open and Close of mae.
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
            ' Reached whenever the lock check above did not exit, whether or not the update ran.
            Response.Redirect("基021F1画.aspx")
        End If

        If 処理4.Checked = True Then
            Call PriSelSet(3)
            Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その１）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その１））", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F1", "様式第２－１号附表（その１）", "基様2-1附(1).csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020101F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    '***********************************************************
    '*  処理名      :  様02_1F1N_Click                         *
    '*  機能        :  様02_1F1N_Click処理                     *
    '*  引数        :  なし                                    *
    '*  戻り値      :  なし                                    *
    '*  機能説明    :                                          *
    '*  備考        :                                          *
    '***********************************************************
    Protected Sub 様02_1F1N_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 様02_1F1N.Click
        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            ' Index 21 (1 + 20); the three KIB前 keys are the 様02_1F1 keys with N appended, in the
            ' same order.
            If g有無f(21) = 0 And gLock = 1 Then Exit Sub

            If g選択f(21) = 1 And g有無f(21) = 0 Then
                mae.Open()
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

        If 処理4.Checked = True Then
            ' Print selection 4 separates this from 様02_1F1's selection 3.
            Call PriSelSet(4)
            Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その１）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その１）続き）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F1Z", "様式第２－１号附表（その１）続き", "基様2-1附(1)続.csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020101FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    '***********************************************************
    '*  処理名      :  様02_1F3_Click                          *
    '*  機能        :  様02_1F3_Click処理                      *
    '*  引数        :  なし                                    *
    '*  戻り値      :  なし                                    *
    '*  機能説明    :                                          *
    '*  備考        :                                          *
    '***********************************************************
    Protected Sub 様02_1F3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 様02_1F3.Click
        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            ' Index 3; this form prepares with two KIB前 keys, whereas the 附表（その２） forms use one
            ' and 附表（その１） and （その４） use three.
            If g有無f(3) = 0 And gLock = 1 Then Exit Sub

            If g選択f(3) = 1 And g有無f(3) = 0 Then
                mae.Open()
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

        If 処理4.Checked = True Then
            Call PriSelSet(5)
            Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その３）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その３））", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F3", "様式第２－１号附表（その３）", "基様2-1附(3).csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020103F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    '***********************************************************
    '*  処理名      :  様02_1F3N_Click                         *
    '*  機能        :  様02_1F3N_Click処理                     *
    '*  引数        :  なし                                    *
    '*  戻り値      :  なし                                    *
    '*  機能説明    :                                          *
    '*  備考        :                                          *
    '***********************************************************
    Protected Sub 様02_1F3N_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 様02_1F3N.Click
        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            ' Index 23 (3 + 20); two N keys, then 基021F3続更 and the 続画 page, mirroring 様02_1F3.
            If g有無f(23) = 0 And gLock = 1 Then Exit Sub

            If g選択f(23) = 1 And g有無f(23) = 0 Then
                mae.Open()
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

        If 処理4.Checked = True Then
            ' Selection 6 follows 様02_1F3's selection 5.
            Call PriSelSet(6)
            Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その３）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その３）続き）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F3Z", "様式第２－１号附表（その３）続き", "基様2-1附(3)続.csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020103FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    '***********************************************************
    '*  処理名      :  様02_1F4_Click                          *
    '*  機能        :  様02_1F4_Click処理                      *
    '*  引数        :  なし                                    *
    '*  戻り値      :  なし                                    *
    '*  機能説明    :                                          *
    '*  備考        :                                          *
    '***********************************************************
    Protected Sub 様02_1F4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 様02_1F4.Click
        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            ' Index 4, with three KIB前 keys, as in 様02_1F1.
            If g有無f(4) = 0 And gLock = 1 Then Exit Sub

            If g選択f(4) = 1 And g有無f(4) = 0 Then
                mae.Open()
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

        If 処理4.Checked = True Then
            Call PriSelSet(7)
            Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その４）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その４））", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F4", "様式第２－１号附表（その４）", "基様2-1附(4).csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020104F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    '***********************************************************
    '*  処理名      :  様02_1F4N_Click                         *
    '*  機能        :  様02_1F4N_Click処理                     *
    '*  引数        :  なし                                    *
    '*  戻り値      :  なし                                    *
    '*  機能説明    :                                          *
    '*  備考        :                                          *
    '***********************************************************
    Protected Sub 様02_1F4N_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 様02_1F4N.Click
        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            ' Index 24; mirrors 様02_1F4 with N keys, 基021F4続更 and print selection 8.
            If g有無f(24) = 0 And gLock = 1 Then Exit Sub

            If g選択f(24) = 1 And g有無f(24) = 0 Then
                mae.Open()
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

        If 処理4.Checked = True Then
            Call PriSelSet(8)
            Window_Open("KPRINT.aspx?P=K", "様式第２－１号附表（その４）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－１号附表（その４）続き）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(CStr(Mn.複保F), "K21F4Z", "様式第２－１号附表（その４）続き", "基様2-1附(4)続.csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020104FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    '***********************************************************
    '*  処理名      :  様02_2F2_Click                          *
    '*  機能        :  様02_2F2_Click処理                      *
    '*  引数        :  なし                                    *
    '*  戻り値      :  なし                                    *
    '*  機能説明    :                                          *
    '*  備考        :                                          *
    '***********************************************************
    Protected Sub 様02_2F2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 様02_2F2.Click
        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            ' This form uses index 6, and its N variant uses 26, which keeps the plus-20 rule.
            If g有無f(6) = 0 And gLock = 1 Then Exit Sub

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
                ' Only the 様式第２－２号 handlers call a 転 step on kou. It runs after the three key
                ' fields are set and before the update, so the update sees both the keys and
                ' whatever the 転 step left.
                kou.基22F2転()
                kou.基022F2更(0)
                kou.Close()
            End If
            Response.Redirect("基022F2画.aspx")
        End If
        If 処理4.Checked = True Then
            Call PriSelSet(9)
            Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その２）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その２））", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            ' K22F2 keeps the CSV key rule, with the 様式第２－２号 forms under K22.
            CSVFILE_NAME_SET(CStr(Mn.複保F), "K22F2", "様式第２－２号附表（その２）", "基様2-2附(2).csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020202F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    '***********************************************************
    '*  処理名      :  様02_2F2N_Click                         *
    '*  機能        :  様02_2F2N_Click処理                     *
    '*  引数        :  なし                                    *
    '*  戻り値      :  なし                                    *
    '*  機能説明    :                                          *
    '*  備考        :                                          *
    '***********************************************************
    Protected Sub 様02_2F2N_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 様02_2F2N.Click
        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            ' Index 26 (6 + 20).
            If g有無f(26) = 0 And gLock = 1 Then Exit Sub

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
                ' 基22F2続転 comes before 基022F2続更, in the same order as in 様02_2F2.
                kou.基22F2続転()
                kou.基022F2続更(0)
                kou.Close()
            End If

            Response.Redirect("基022F2続画.aspx")
        End If

        If 処理4.Checked = True Then
            ' Selection 10 is the highest PriSelSet number used in this class.
            Call PriSelSet(10)
            Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その２）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その２）続き）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            ' K22F2Z follows the Z rule for N variants, and the file name carries 続 before .csv.
            CSVFILE_NAME_SET(CStr(Mn.複保F), "K22F2Z", "様式第２－２号附表（その２）続き", "基様2-2附(2)続.csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020202FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

End Class
