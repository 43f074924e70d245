' Handles the menu buttons for the supplementary tables of forms 2-3 and 2-4, including their
' continuation sheets. Every handler first runs Prs_処理Ctrl, then checks 処理2, 処理4, 処理5 and 処理6 in
' that order. 処理2 prepares and updates data, then redirects to the sheet's entry page. 処理4 prints
' and writes a log line, 処理5 sets a CSV export name, and 処理6 opens a formula PDF for the year. All
' handlers share the page-level gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ keys, the gLock flag, and
' the g有無f/g選択f arrays, which each handler reads at its own fixed index.
Imports System.Web.UI

Partial Public Class 基menu1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Handler for the continuation sheet of form 2-3 table 3. It uses index 31 in the flag arrays
    ''' and print selection 22. The two numberings are separate, so a copied handler needs both
    ''' values changed.
    ''' </summary>
    Protected Sub 様02_3F3N_Click(sender As Object, e As EventArgs) Handles 様02_3F3N.Click
        'ファンクションキー処理
        Prs_処理Ctrl()

        ' Because Response.Redirect without a second argument ends the response, the 処理4, 処理5 and
        ' 処理6 blocks below never run once this branch is taken.
        If 処理2.Checked Then
            ' When nothing is recorded at index 31 and the data is locked, the handler stops with
            ' no redirect and no preparation, so the user stays on the menu. VB's And evaluates
            ' both sides here, which is harmless because both are plain reads.
            If g有無f(31) = 0 And gLock = 1 Then
                Exit Sub
            End If
            ' Preparation runs only when the sheet is selected and nothing is recorded at its
            ' index yet. For example, with g選択f(31)=1 and g有無f(31)=0, KIB前 runs; with g有無f(31)=1
            ' it is skipped and the existing data is kept.
            If g選択f(31) = 1 And g有無f(31) = 0 Then
                mae.Open()
                ' KIB前 is called between Open and Close, with the year, prefecture number, insurer
                ' number, the Mn.複保F flag, the constant 1 and the municipal code. Each handler
                ' passes its own sheet keys in the first argument.
                mae.KIB前("様式23HF03N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            ' The update runs only when gLock is 0. With gLock=1 and data already present, the
            ' handler skips both steps and redirects straight to the page.
            If gLock = 0 Then
                kou.Open()
                ' The three keys are copied onto kou before the update call, which is given only
                ' the argument 0, so this assignment order must stay ahead of it.
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基023F3続更(0)
                kou.Close()
            End If
            ' The redirect is reached in every case except the early exit, whether or not
            ' preparation or update ran.
            Response.Redirect("基023F3続画.aspx")
        End If

        If 処理4.Checked Then
            ' PriSelSet must run before the print window opens and before 基S印, so the print page
            ' picks up this sheet's selection number.
            PriSelSet(22)
            ' The query string P=K is the same for every sheet in this file. The sheet is told
            ' apart only by the PriSelSet value and the window title.
            Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その３）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            ' The log entry passes gﾈﾝﾄﾞ in two argument positions and takes the name shown in
            ' HNM. Only the final descriptive text differs between sheets.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その３）続き）", "")
            ' Prs_状況Set runs after printing and logging, at the end of the print branch.
            Prs_状況Set()
        End If

        If 処理5.Checked Then
            ' CSV codes for continuation sheets end in Z (K23F3Z here versus K23F3 for a main
            ' sheet), and the file name ends in 続.
            CSVFILE_NAME_SET(Mn.複保F, "K23F3Z", "様式第２－３号附表（その３）続き", "基様2-3附(3)続.csv")
        End If

        If 処理6.Checked Then
            ' The PDF name joins the sheet code, an underscore and the four-digit year formatted
            ' from gﾈﾝﾄﾞ, giving PDF/K020303FN_yyyy.pdf. The file must exist for each year served.
            Window_Open("PDF/K020303FN" & "_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    ''' <summary>
    ''' Handler for form 2-3 table 4, using flag index 12 and print selection 23. Its flag index
    ''' falls outside the 31–41 range the other handlers use.
    ''' </summary>
    Protected Sub 様02_3F4_Click(sender As Object, e As EventArgs) Handles 様02_3F4.Click
        'ファンクションキー処理
        Prs_処理Ctrl()

        If 処理2.Checked Then
            If g有無f(12) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(12) = 1 And g有無f(12) = 0 Then
                mae.Open()
                ' This sheet prepares two key sets, 様式23HF04 and 様式23HF042, in sequence within one
                ' Open/Close pair.
                mae.KIB前("様式23HF04", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式23HF042", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基023F4更(0)
                kou.Close()
            End If
            Response.Redirect("基023F4画.aspx")
        End If

        If 処理4.Checked Then
            ' Print selections 22 through 24 cover the form 2-3 sheets in this file, and 34
            ' through 41 cover the form 2-4 sheets.
            PriSelSet(23)
            Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その４）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その４））", "")
            Prs_状況Set()

        End If

        If 処理5.Checked Then
            CSVFILE_NAME_SET(Mn.複保F, "K23F4", "様式第２－３号附表（その４）", "基様2-3附(4).csv")
        End If

        If 処理6.Checked Then
            Window_Open("PDF/K020304F" & "_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    ''' <summary>
    ''' Handler for the continuation of form 2-3 table 4, using flag index 32 and print selection
    ''' 24. It mirrors the main-sheet handler, with N-suffixed keys.
    ''' </summary>
    Protected Sub 様02_3F4N_Click(sender As Object, e As EventArgs) Handles 様02_3F4N.Click
        'ファンクションキー処理
        Prs_処理Ctrl()

        If 処理2.Checked Then
            If g有無f(32) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(32) = 1 And g有無f(32) = 0 Then
                mae.Open()
                mae.KIB前("様式23HF04N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式23HF042N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基023F4続更(0)
                kou.Close()
            End If
            Response.Redirect("基023F4続画.aspx")
        End If

        If 処理4.Checked Then
            PriSelSet(24)
            Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その４）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その４）続き）", "")
            Prs_状況Set()
        End If

        If 処理5.Checked Then
            CSVFILE_NAME_SET(Mn.複保F, "K23F4Z", "様式第２－３号附表（その４）続き", "基様2-3附(4)続.csv")
        End If

        If 処理6.Checked Then
            Window_Open("PDF/K020304FN" & "_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    ''' <summary>
    ''' Handler for form 2-4 table 2, using flag index 36 and print selection 34. Here the two
    ''' numberings differ, whereas for tables 3 and 4 of form 2-4 they coincide.
    ''' </summary>
    Protected Sub 様02_4F2_Click(sender As Object, e As EventArgs) Handles 様02_4F2.Click
        'ファンクションキー処理
        Prs_処理Ctrl()

        If 処理2.Checked Then
            If g有無f(36) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(36) = 1 And g有無f(36) = 0 Then
                mae.Open()
                mae.KIB前("様式24HF02", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                ' Only table 2 and its continuation call a transfer method before the update. The
                ' transfer runs first, on the same open kou, after the keys are set.
                kou.基24F2転()
                kou.基024F2更(0)
                kou.Close()
            End If
            Response.Redirect("基024F2画.aspx")
        End If

        If 処理4.Checked Then
            PriSelSet(34)
            Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その２）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その２））", "")
            Prs_状況Set()
        End If

        If 処理5.Checked Then
            CSVFILE_NAME_SET(Mn.複保F, "K24F2", "様式第２－４号附表（その２）", "基様2-4附(2).csv")
        End If

        If 処理6.Checked Then
            Window_Open("PDF/K020402F" & "_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    ''' <summary>
    ''' Handler for the continuation of form 2-4 table 2, using flag index 37 and print selection
    ''' 35.
    ''' </summary>
    Protected Sub 様02_4F2N_Click(sender As Object, e As EventArgs) Handles 様02_4F2N.Click
        'ファンクションキー処理
        Prs_処理Ctrl()

        If 処理2.Checked Then
            If g有無f(37) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(37) = 1 And g有無f(37) = 0 Then
                mae.Open()
                mae.KIB前("様式24HF02N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                ' 基24F2続転 has to precede 基024F2続更, just as 基24F2転 precedes the update in the
                ' main-sheet handler.
                kou.基24F2続転()
                kou.基024F2続更(0)
                kou.Close()
            End If
            Response.Redirect("基024F2続画.aspx")
        End If

        If 処理4.Checked Then
            PriSelSet(35)
            Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その２）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その２）続き）", "")
            Prs_状況Set()
        End If

        If 処理5.Checked Then
            CSVFILE_NAME_SET(Mn.複保F, "K24F2Z", "様式第２－４号附表（その２）続き", "基様2-4附(2)続.csv")
        End If

        If 処理6.Checked Then
            Window_Open("PDF/K020402FN" & "_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    ''' <summary>
    ''' Handler for form 2-4 table 1, using flag index 34 and print selection 36. Its indices are
    ''' swapped relative to table 2, whose handler uses 36 and 34.
    ''' </summary>
    Protected Sub 様02_4F1_Click(sender As Object, e As EventArgs) Handles 様02_4F1.Click
        'ファンクションキー処理
        Prs_処理Ctrl()

        If 処理2.Checked Then
            If g有無f(34) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(34) = 1 And g有無f(34) = 0 Then
                mae.Open()
                ' Three key sets are prepared in order for this sheet: 様式24HF01, then the 2 and 3
                ' suffixes.
                mae.KIB前("様式24HF01", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF012", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF013", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024F1更(0)
                kou.Close()
            End If
            ' The main-sheet entry page is named after its update method without 更; the
            ' continuation page adds 続.
            Response.Redirect("基024F1画.aspx")
        End If

        If 処理4.Checked Then
            PriSelSet(36)
            Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その１）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その１））", "")
            Prs_状況Set()
        End If

        If 処理5.Checked Then
            CSVFILE_NAME_SET(Mn.複保F, "K24F1", "様式第２－４号附表（その１）", "基様2-4附(1).csv")
        End If

        If 処理6.Checked Then
            Window_Open("PDF/K020401F" & "_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    ''' <summary>
    ''' Handler for the continuation of form 2-4 table 1, using flag index 35 and print selection
    ''' 37. It prepares the N-suffixed counterparts of the three main-sheet keys.
    ''' </summary>
    Protected Sub 様02_4F1N_Click(sender As Object, e As EventArgs) Handles 様02_4F1N.Click
        'ファンクションキー処理
        Prs_処理Ctrl()

        If 処理2.Checked Then
            If g有無f(35) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(35) = 1 And g有無f(35) = 0 Then
                mae.Open()
                mae.KIB前("様式24HF01N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF012N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF013N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024F1続更(0)
                kou.Close()
            End If
            Response.Redirect("基024F1続画.aspx")
        End If

        If 処理4.Checked Then
            PriSelSet(37)
            Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その１）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その１）続き）", "")
            Prs_状況Set()
        End If

        If 処理5.Checked Then
            CSVFILE_NAME_SET(Mn.複保F, "K24F1Z", "様式第２－４号附表（その１）続き", "基様2-4附(1)続.csv")
        End If

        If 処理6.Checked Then
            Window_Open("PDF/K020401FN" & "_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    ''' <summary>
    ''' Handler for form 2-4 table 3, using flag index 38 for both the flag arrays and the print
    ''' selection.
    ''' </summary>
    Protected Sub 様02_4F3_Click(sender As Object, e As EventArgs) Handles 様02_4F3.Click
        'ファンクションキー処理
        Prs_処理Ctrl()

        If 処理2.Checked Then
            If g有無f(38) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(38) = 1 And g有無f(38) = 0 Then
                mae.Open()
                mae.KIB前("様式24HF03", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF032", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024F3更(0)
                kou.Close()
            End If
            Response.Redirect("基024F3画.aspx")
        End If

        If 処理4.Checked Then
            PriSelSet(38)
            Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その３）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その３））", "")
            Prs_状況Set()
        End If

        If 処理5.Checked Then
            CSVFILE_NAME_SET(Mn.複保F, "K24F3", "様式第２－４号附表（その３）", "基様2-4附(3).csv")
        End If

        If 処理6.Checked Then
            Window_Open("PDF/K020403F" & "_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    ''' <summary>
    ''' Handler for the continuation of form 2-4 table 3, using index 39 for both flags and print
    ''' selection.
    ''' </summary>
    Protected Sub 様02_4F3N_Click(sender As Object, e As EventArgs) Handles 様02_4F3N.Click
        'ファンクションキー処理
        Prs_処理Ctrl()

        If 処理2.Checked Then
            If g有無f(39) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(39) = 1 And g有無f(39) = 0 Then
                mae.Open()
                mae.KIB前("様式24HF03N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF032N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024F3続更(0)
                kou.Close()
            End If
            Response.Redirect("基024F3続画.aspx")
        End If

        If 処理4.Checked Then
            PriSelSet(39)
            Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その３）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その３）続き）", "")
            Prs_状況Set()
        End If

        If 処理5.Checked Then
            CSVFILE_NAME_SET(Mn.複保F, "K24F3Z", "様式第２－４号附表（その３）続き", "基様2-4附(3)続.csv")
        End If

        If 処理6.Checked Then
            Window_Open("PDF/K020403FN" & "_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    ''' <summary>
    ''' Handler for form 2-4 table 4, using index 40 for both. Like table 1, it prepares three key
    ''' sets.
    ''' </summary>
    Protected Sub 様02_4F4_Click(sender As Object, e As EventArgs) Handles 様02_4F4.Click
        'ファンクションキー処理
        Prs_処理Ctrl()

        If 処理2.Checked Then
            If g有無f(40) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(40) = 1 And g有無f(40) = 0 Then
                mae.Open()
                ' The key order 様式24HF04, 042, 043 matches the pattern used for table 1.
                mae.KIB前("様式24HF04", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF042", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF043", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024F4更(0)
                kou.Close()
            End If
            Response.Redirect("基024F4画.aspx")
        End If

        If 処理4.Checked Then
            PriSelSet(40)
            Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その４）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その４））", "")
            Prs_状況Set()
        End If

        If 処理5.Checked Then
            CSVFILE_NAME_SET(Mn.複保F, "K24F4", "様式第２－４号附表（その４）", "基様2-4附(4).csv")
        End If

        If 処理6.Checked Then
            Window_Open("PDF/K020404F" & "_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    ''' <summary>
    ''' Handler for the continuation of form 2-4 table 4, using index 41 for both the flags and the
    ''' print selection.
    ''' </summary>
    Protected Sub 様02_4F4N_Click(sender As Object, e As EventArgs) Handles 様02_4F4N.Click
        'ファンクションキー処理
        Prs_処理Ctrl()

        If 処理2.Checked Then
            If g有無f(41) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(41) = 1 And g有無f(41) = 0 Then
                mae.Open()
                mae.KIB前("様式24HF04N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF042N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF043N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024F4続更(0)
                kou.Close()
            End If
            Response.Redirect("基024F4続画.aspx")
        End If

        If 処理4.Checked Then
            PriSelSet(41)
            Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その４）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その４）続き）", "")
            Prs_状況Set()
        End If

        If 処理5.Checked Then
            CSVFILE_NAME_SET(Mn.複保F, "K24F4Z", "様式第２－４号附表（その４）続き", "基様2-4附(4)続.csv")
        End If

        If 処理6.Checked Then
            ' Continuation PDFs add N after the F in the code, so this opens
            ' PDF/K020404FN_yyyy.pdf.
            Window_Open("PDF/K020404FN" & "_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub
End Class
