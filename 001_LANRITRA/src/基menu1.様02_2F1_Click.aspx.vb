' Handles the click events for eleven buttons on a Web Forms menu page, each running the same
' routine for one sheet or its continuation variant. Every handler first calls Prs_処理Ctrl, then
' tests 処理2, 処理4, 処理5 and 処理6 in that order. 処理2 may run mae.KIB前 for the sheet's stored names,
' copies the three key fields onto kou, calls its update method and redirects to the sheet's edit
' page. 処理4 prints through kan and writes a log entry, 処理5 sets a CSV name, and 処理6 opens a PDF.
' The handlers share the private fields below, plus g有無f, g選択f and gLock, which they read at a
' slot number fixed per sheet.
Partial Public Class 基menu1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' User id, passed as the first argument to cm.CyouLog_Put in every print branch.
    ''' </summary>
    Private guserid As String
    ''' <summary>
    ''' Passed with gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and gﾈﾝﾄﾞ to mae.KIB前 and kan.基S印, and copied onto kou before each
    ''' update call. These three fields are the key that every handler in this file works on.
    ''' </summary>
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Besides being a key value, its four-digit year from ToString("yyyy") is built into each PDF
    ''' path, and it is passed twice to cm.CyouLog_Put.
    ''' </summary>
    Private gﾈﾝﾄﾞ As Date     '##MOD00 退避しとく
    ''' <summary>
    ''' Fixed last argument to every mae.KIB前 and kan.基S印 call here, so changing it affects all
    ''' eleven handlers at once.
    ''' </summary>
    Private Const EdHcd市 As Integer = 299

    ''' <summary>
    ''' Handler for slot 05. Response.Redirect with one argument ends the response, so when 処理2 is
    ''' checked, the later 処理4 to 処理6 tests are not reached in that click.
    ''' </summary>
    Protected Sub 様02_2F1_Click(sender As Object, e As EventArgs) Handles 様02_2F1.Click

        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' Skip rule: with gLock = 1 and g有無f(05) = 0, the GoTo jumps past every remaining
            ' branch. The click then does nothing further, not even print, CSV or PDF.
            If g有無f(05) = 0 And gLock = 1 Then GoTo Lbl_Return
            ' Case table for slot 05: g選択f 1 with g有無f 0 runs the KIB前 calls. g有無f 1 skips them
            ' whatever gLock is. g選択f 0 with g有無f 0 skips them too, and that case only gets here
            ' when gLock is not 1.
            If g選択f(05) = 1 And g有無f(05) = 0 Then
                mae.Open()
                ' The three names differ only in their suffix (none, 2, 3). Each call gets the
                ' same key fields, Mn.複保F, 1 and EdHcd市, inside one Open/Close pair that ends
                ' before kou is opened.
                mae.KIB前("様式22HF1", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式22HF12", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式22HF13", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            ' Only gLock = 0 reaches the update. With gLock = 1, the only way past the skip rule
            ' is g有無f(05) not 0, and then the page just redirects without updating.
            If gLock = 0 Then
                kou.Open()
                ' The update call below takes only the literal 0 and none of the key values, so
                ' the key is handed over through these three assignments, made after Open and
                ' before the call.
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

                kou.基022F1更(0)
                kou.Close()

            End If
            ' Reached whether or not the update ran, so the edit page opens in both the gLock = 0
            ' and gLock = 1 cases.
            Response.Redirect("基022F1画.aspx")

        End If
        If 処理4.Checked = True Then
            ' Print index 11. The handlers pass 11 through 21 in declaration order, one per sheet.
            PriSelSet(11)
            ' Window_Open is called before kan.基S印 in the same request. The print branches all use
            ' the same order: index, window, kan.基S印, log, Prs_状況Set.
            Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その１）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            ' gﾈﾝﾄﾞ fills both the second and third arguments, HNM.Text supplies the screen's
            ' current text, and the literal names the sheet that was printed.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その１））", "")
            Prs_状況Set()
        End If
        ' 処理4, 処理5 and 処理6 are separate If tests, so if more than one reads Checked, they all run
        ' in this order within one click.
        If 処理5.Checked = True Then CSVFILE_NAME_SET(Mn.複保F, "K22F1", "様式第２－２号附表（その１）", "基様2-2附(1).csv")
        ' The path is the sheet code, an underscore and the four-digit year of gﾈﾝﾄﾞ, so each year
        ' needs its own file. The N handlers insert N before the underscore, for example
        ' K020201FN_ versus K020201F_.
        If 処理6.Checked = True Then Window_Open("PDF/K020201F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        ' Return keeps the normal path from falling onto the label. Both routes end the Sub the
        ' same way.
        Return
Lbl_Return:

    End Sub

    ''' <summary>
    ''' Continuation variant of 様02_2F1 with the same flow, using slot 25. Every N handler here
    ''' reads its base slot plus 20: 05→25, 07→27, 08→28, 10→30, 09→29.
    ''' </summary>
    Protected Sub 様02_2F1N_Click(sender As Object, e As EventArgs) Handles 様02_2F1N.Click

        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(25) = 0 And gLock = 1 Then GoTo Lbl_Return
            If g選択f(25) = 1 And g有無f(25) = 0 Then
                mae.Open()
                ' Same three names as the base handler, each with an N suffix.
                mae.KIB前("様式22HF1N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式22HF12N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式22HF13N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

                ' Continuation update. The redirect below opens the matching 続 edit page.
                kou.基022F1続更(0)
                kou.Close()

            End If
            Response.Redirect("基022F1続画.aspx")

        End If
        If 処理4.Checked = True Then
            ' Print index 12, one above the base handler's 11.
            PriSelSet(12)
            Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その１）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その１）続き）", "")
            Prs_状況Set()
        End If
        ' The CSV code takes a Z suffix for the continuation sheet, while the file name gets 続.
        If 処理5.Checked = True Then CSVFILE_NAME_SET(Mn.複保F, "K22F1Z", "様式第２－２号附表（その１）続き", "基様2-2附(1)続.csv")
        If 処理6.Checked = True Then Window_Open("PDF/K020201FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        Return
Lbl_Return:

    End Sub

    ''' <summary>
    ''' Handler for slot 07. It makes two KIB前 calls instead of three and otherwise follows 様02_2F1
    ''' step for step.
    ''' </summary>
    Protected Sub 様02_2F3_Click(sender As Object, e As EventArgs) Handles 様02_2F3.Click

        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(07) = 0 And gLock = 1 Then GoTo Lbl_Return
            If g選択f(07) = 1 And g有無f(07) = 0 Then
                mae.Open()
                mae.KIB前("様式22HF3", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式22HF32", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

                kou.基022F3更(0)
                kou.Close()

            End If
            Response.Redirect("基022F3画.aspx")

        End If
        If 処理4.Checked = True Then
            ' Print index 13.
            PriSelSet(13)
            Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その３）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その３））", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then CSVFILE_NAME_SET(Mn.複保F, "K22F3", "様式第２－２号附表（その３）", "基様2-2附(3).csv")
        If 処理6.Checked = True Then Window_Open("PDF/K020203F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        Return
Lbl_Return:

    End Sub

    ''' <summary>
    ''' Slot 27 (07 + 20), print index 14, two KIB前 names with an N suffix.
    ''' </summary>
    Protected Sub 様02_2F3N_Click(sender As Object, e As EventArgs) Handles 様02_2F3N.Click

        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(27) = 0 And gLock = 1 Then GoTo Lbl_Return
            If g選択f(27) = 1 And g有無f(27) = 0 Then
                mae.Open()
                mae.KIB前("様式22HF3N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式22HF32N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

                kou.基022F3続更(0)
                kou.Close()

            End If
            Response.Redirect("基022F3続画.aspx")

        End If
        If 処理4.Checked = True Then
            PriSelSet(14)
            Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その３）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その３）続き）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then CSVFILE_NAME_SET(Mn.複保F, "K22F3Z", "様式第２－２号附表（その３）続き", "基様2-2附(3)続.csv")
        If 処理6.Checked = True Then Window_Open("PDF/K020203FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        Return
Lbl_Return:

    End Sub

    ''' <summary>
    ''' Handler for slot 08, with three KIB前 names like 様02_2F1, and print index 15.
    ''' </summary>
    Protected Sub 様02_2F4_Click(sender As Object, e As EventArgs) Handles 様02_2F4.Click

        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(08) = 0 And gLock = 1 Then GoTo Lbl_Return
            If g選択f(08) = 1 And g有無f(08) = 0 Then
                mae.Open()
                mae.KIB前("様式22HF4", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式22HF42", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式22HF43", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

                kou.基022F4更(0)
                kou.Close()

            End If
            Response.Redirect("基022F4画.aspx")

        End If
        If 処理4.Checked = True Then
            PriSelSet(15)
            Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その４）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その４））", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then CSVFILE_NAME_SET(Mn.複保F, "K22F4", "様式第２－２号附表（その４）", "基様2-2附(4).csv")
        If 処理6.Checked = True Then Window_Open("PDF/K020204F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        Return
Lbl_Return:

    End Sub

    ''' <summary>
    ''' Slot 28 (08 + 20), print index 16.
    ''' </summary>
    Protected Sub 様02_2F4N_Click(sender As Object, e As EventArgs) Handles 様02_2F4N.Click

        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(28) = 0 And gLock = 1 Then GoTo Lbl_Return
            If g選択f(28) = 1 And g有無f(28) = 0 Then
                mae.Open()
                mae.KIB前("様式22HF4N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式22HF42N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式22HF43N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

                kou.基022F4続更(0)
                kou.Close()

            End If
            Response.Redirect("基022F4続画.aspx")

        End If
        If 処理4.Checked = True Then
            PriSelSet(16)
            Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その４）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その４）続き）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then CSVFILE_NAME_SET(Mn.複保F, "K22F4Z", "様式第２－２号附表（その４）続き", "基様2-2附(4)続.csv")
        If 処理6.Checked = True Then Window_Open("PDF/K020204FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        Return
Lbl_Return:

    End Sub

    ''' <summary>
    ''' Handler for slot 10. It makes a single KIB前 call, and its update branch calls two kou
    ''' methods instead of one.
    ''' </summary>
    Protected Sub 様02_3F2_Click(sender As Object, e As EventArgs) Handles 様02_3F2.Click

        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(10) = 0 And gLock = 1 Then GoTo Lbl_Return
            If g選択f(10) = 1 And g有無f(10) = 0 Then
                mae.Open()
                mae.KIB前("様式23HF02", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

                ' 基23F2転 runs before 基023F2更(0) on the same open kou, with the key fields already
                ' set. Only this handler and its continuation make a second kou call.
                kou.基23F2転()
                kou.基023F2更(0)
                kou.Close()

            End If
            Response.Redirect("基023F2画.aspx")

        End If
        If 処理4.Checked = True Then
            PriSelSet(17)
            Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その２）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その２））", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then CSVFILE_NAME_SET(Mn.複保F, "K23F2", "様式第２－３号附表（その２）", "基様2-3附(2).csv")
        If 処理6.Checked = True Then Window_Open("PDF/K020302F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        Return
Lbl_Return:

    End Sub

    ''' <summary>
    ''' Slot 30 (10 + 20), print index 18.
    ''' </summary>
    Protected Sub 様02_3F2N_Click(sender As Object, e As EventArgs) Handles 様02_3F2N.Click

        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(30) = 0 And gLock = 1 Then GoTo Lbl_Return
            If g選択f(30) = 1 And g有無f(30) = 0 Then
                mae.Open()
                mae.KIB前("様式23HF02N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

                ' Same two-step sequence as the base handler, using the continuation pair of
                ' methods.
                kou.基23F2続転()
                kou.基023F2続更(0)
                kou.Close()

            End If
            Response.Redirect("基023F2続画.aspx")

        End If
        If 処理4.Checked = True Then
            PriSelSet(18)
            Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その２）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その２）続き）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then CSVFILE_NAME_SET(Mn.複保F, "K23F2Z", "様式第２－３号附表（その２）続き", "基様2-3附(2)続.csv")
        If 処理6.Checked = True Then Window_Open("PDF/K020302FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        Return
Lbl_Return:

    End Sub

    ''' <summary>
    ''' Handler for slot 09. It is declared after slot 10, so slot order and print index order
    ''' differ: slot 09 gets print index 19, while slot 10 got 17.
    ''' </summary>
    Protected Sub 様02_3F1_Click(sender As Object, e As EventArgs) Handles 様02_3F1.Click

        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(09) = 0 And gLock = 1 Then GoTo Lbl_Return
            If g選択f(09) = 1 And g有無f(09) = 0 Then
                mae.Open()
                mae.KIB前("様式23HF01", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式23HF012", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

                kou.基023F1更(0)
                kou.Close()

            End If
            Response.Redirect("基023F1画.aspx")

        End If
        If 処理4.Checked = True Then
            PriSelSet(19)
            Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その１）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その１））", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then CSVFILE_NAME_SET(Mn.複保F, "K23F1", "様式第２－３号附表（その１）", "基様2-3附(1).csv")
        If 処理6.Checked = True Then Window_Open("PDF/K020301F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        Return
Lbl_Return:

    End Sub

    ''' <summary>
    ''' Slot 29 (09 + 20), print index 20.
    ''' </summary>
    Protected Sub 様02_3F1N_Click(sender As Object, e As EventArgs) Handles 様02_3F1N.Click

        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(29) = 0 And gLock = 1 Then GoTo Lbl_Return
            If g選択f(29) = 1 And g有無f(29) = 0 Then
                mae.Open()
                mae.KIB前("様式23HF01N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式23HF012N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

                kou.基023F1続更(0)
                kou.Close()

            End If
            Response.Redirect("基023F1続画.aspx")

        End If
        If 処理4.Checked = True Then
            PriSelSet(20)
            Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その１）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その１）続き）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then CSVFILE_NAME_SET(Mn.複保F, "K23F1Z", "様式第２－３号附表（その１）続き", "基様2-3附(1)続.csv")
        If 処理6.Checked = True Then Window_Open("PDF/K020301FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        Return
Lbl_Return:

    End Sub

    ''' <summary>
    ''' Handler for slot 11, with no continuation handler here. It makes one KIB前 call and uses
    ''' print index 21, the highest in this file.
    ''' </summary>
    Protected Sub 様02_3F3_Click(sender As Object, e As EventArgs) Handles 様02_3F3.Click

        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(11) = 0 And gLock = 1 Then GoTo Lbl_Return
            If g選択f(11) = 1 And g有無f(11) = 0 Then
                mae.Open()
                mae.KIB前("様式23HF03", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

                kou.基023F3更(0)
                kou.Close()

            End If
            Response.Redirect("基023F3画.aspx")

        End If
        If 処理4.Checked = True Then
            PriSelSet(21)
            Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その３）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その３））", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then CSVFILE_NAME_SET(Mn.複保F, "K23F3", "様式第２－３号附表（その３）", "基様2-3附(3).csv")
        ' Same PDF naming as the other handlers: K020303F_ followed by the four-digit year of
        ' gﾈﾝﾄﾞ.
        If 処理6.Checked = True Then Window_Open("PDF/K020303F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        Return
Lbl_Return:

    End Sub

End Class
