Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft


Partial Public Class 基menu2
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' User id, passed as the first argument of every print log entry written by these handlers.
    ''' </summary>
    Private guserid As String
    ''' <summary>
    ''' Prefecture number. It goes to seeding and printing, and is copied into kou before each
    ''' update; this file uses it nowhere else.
    ''' </summary>
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Insurer number, used in the same three places as the prefecture number: seeding, printing
    ''' and the copy into kou.
    ''' </summary>
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer

    ''' <summary>
    ''' Year of the figures, kept as a Date and passed as a Date to seeding, printing and kou; only
    ''' the formula PDF branch formats it.
    ''' </summary>
    Private gﾈﾝﾄﾞ As Date

    ''' <summary>
    ''' Passed unchanged as the last argument to every seeding and print call on this page.
    ''' </summary>
    Private Const EdHcd市 As Integer = 299

    ''' <summary>
    ''' Its Text is the fourth argument of every print log entry, after the user id and the two
    ''' copies of the year.
    ''' </summary>
    Protected WithEvents HNM As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Edit option. It gates seeding, the update and the redirect to the form's edit page.
    ''' </summary>
    Protected WithEvents 処理2 As Global.System.Web.UI.WebControls.RadioButton
    ''' <summary>
    ''' Print option. It picks a print number, opens KPRINT.aspx?P=K, calls 基S印, writes a log entry
    ''' and calls Prs_状況Set, in that order.
    ''' </summary>
    Protected WithEvents 処理4 As Global.System.Web.UI.WebControls.RadioButton
    ''' <summary>
    ''' CSV option. It passes a key, a title and a file name to CSVFILE_NAME_SET.
    ''' </summary>
    Protected WithEvents 処理5 As Global.System.Web.UI.WebControls.RadioButton
    ''' <summary>
    ''' Formula option. It opens the PDF for the year under PDF/.
    ''' </summary>
    Protected WithEvents 処理6 As Global.System.Web.UI.WebControls.RadioButton


    ''' <summary>
    ''' Handles one appendix form. The options are tested one by one in the order edit, print, CSV,
    ''' formula PDF. The edit branch always ends in a redirect, so the later branches run only when
    ''' edit is not checked.
    ''' </summary>
    Protected Sub 様02_3F3N_Click(sender As Object, e As EventArgs) Handles 様02_3F3N.Click

        ' Runs first on every click, before any option is read, even on clicks that then leave
        ' through Nexts.
        Call Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' Locked and no stored data for this form means the handler jumps to Nexts and does
            ' nothing, without a message. The print, CSV and PDF branches are skipped as well.
            If g有無f(31) = 0 And Me.gLock = 1 Then GoTo Nexts
            ' Seeding from earlier figures runs only when it was chosen for this form and no data
            ' exists yet. The locked-and-empty case has already left, so this only happens when
            ' gLock is not 1.
            If g選択f(31) = 1 And g有無f(31) = 0 Then
                'maekinputへ
                mae.Open()
                ' The form name is the only argument that changes between forms; the rest are this
                ' page's fields, Mn.複保F, the literal 1 and EdHcd市.
                mae.KIB前("様式23HF03N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            ' Any gLock other than 0 skips the update. With gLock 1 and data present, the edit
            ' page opens without seeding or update.
            If Me.gLock = 0 Then
                ' kou is opened only when the update will run, and separately from mae, which has
                ' already been closed by this point.
                kou.Open()
                ' The update call takes only a flag, so year, prefecture and insurer reach it only
                ' through these fields. Assign them after Open and before the call.
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基023F3続更(0)
                kou.Close()
            End If
            ' Response.Redirect(url) ends the response with a ThreadAbortException, so nothing
            ' below runs for this click.
            Response.Redirect("基023F3続画.aspx")
        End If

        If 処理4.Checked = True Then
            ' The print number here is 22, while the flag slot above is 31. Each form keeps its
            ' own pair, so copy both when adding a form.
            Call PriSelSet(22)

            Call Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その３）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            ' The year goes in twice as CStr of a Date. That gives the full date text in the
            ' current culture, not just the year.
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その３）続き）", "")
            Call Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            ' The continuation form uses the Z-suffixed key and the 続 file name, in step with the
            ' FN suffix of its PDF.
            Call CSVFILE_NAME_SET(Mn.複保F, "K23F3Z", "様式第２－３号附表（その３）続き", "基様2-3附(3)続.csv")
        End If
        If 処理6.Checked = True Then
            ' For a date in 2023 this opens PDF/K020303FN_2023.pdf. Only the year of gﾈﾝﾄﾞ picks
            ' the file.
            Call Window_Open("PDF/K020303FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

' Target of the locked-and-empty jump, falling straight through to End Sub.
Nexts:

    End Sub

    ''' <summary>
    ''' Same flow as 様02_3F3N_Click, for appendix その4 of form 2-3: flag slot 12, print number 23,
    ''' two seeded sheets and update 基023F4更.
    ''' </summary>
    Protected Sub 様02_3F4_Click(sender As Object, e As EventArgs) Handles 様02_3F4.Click

        Call Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' Slot 12 for the flags but print number 23 below; the two series do not line up.
            If g有無f(12) = 0 And Me.gLock = 1 Then GoTo Nexts
            If g選択f(12) = 1 And g有無f(12) = 0 Then
                'maekinputへ
                mae.Open()
                ' A form with several sheets seeds each sheet in turn under one Open/Close, main
                ' sheet first.
                mae.KIB前("様式23HF04", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式23HF042", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            ' Worked case: gLock 0, g選択f(12) 1 and g有無f(12) 0 seed 様式23HF04 then 様式23HF042, run
            ' 基023F4更(0) and redirect. With g有無f(12) 1 instead, seeding is skipped but the update
            ' still runs.
            If Me.gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基023F4更(0)
                kou.Close()
            End If
            ' The main form goes to 基023F4画.aspx, and the continuation handler below goes to the 続
            ' page.
            Response.Redirect("基023F4画.aspx")
        End If

        If 処理4.Checked = True Then
            ' Print number 23 sits between 22 for the その3 continuation above and 24 for the その4
            ' continuation below.
            Call PriSelSet(23)

            Call Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その４）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その４））", "")
            Call Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            ' Main forms use keys without the Z suffix, here K23F4, and file names without 続.
            Call CSVFILE_NAME_SET(Mn.複保F, "K23F4", "様式第２－３号附表（その４）", "基様2-3附(4).csv")
        End If

        If 処理6.Checked = True Then
            ' For a year in 2024 this opens PDF/K020304F_2024.pdf. The main form ends in F and its
            ' continuation in FN.
            Call Window_Open("PDF/K020304F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If


Nexts:
    End Sub
    ''' <summary>
    ''' Continuation of appendix その4 of form 2-3: slot 32, print 24, sheets 様式23HF04N and
    ''' 様式23HF042N, update 基023F4続更.
    ''' </summary>
    Protected Sub 様02_3F4N_Click(sender As Object, e As EventArgs) Handles 様02_3F4N.Click

        Call Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' Slot 32 follows 31 of the その3 continuation, while the main その4 form uses slot 12, so
            ' a main form and its continuation need not hold adjacent slots.
            If g有無f(32) = 0 And Me.gLock = 1 Then GoTo Nexts
            If g選択f(32) = 1 And g有無f(32) = 0 Then
                'maekinputへ
                mae.Open()
                mae.KIB前("様式23HF04N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式23HF042N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If Me.gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基023F4続更(0)
                kou.Close()
            End If
            Response.Redirect("基023F4続画.aspx")
        End If

        If 処理4.Checked = True Then
            Call PriSelSet(24)

            Call Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その４）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その４）続き）", "")
            Call Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            Call CSVFILE_NAME_SET(Mn.複保F, "K23F4Z", "様式第２－３号附表（その４）続き", "基様2-3附(4)続.csv")
        End If

        If 処理6.Checked = True Then
            Call Window_Open("PDF/K020304FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
Nexts:
    End Sub

    ''' <summary>
    ''' Appendix その2 of form 2-4: slot 36, print 34, one seeded sheet, and a 転 call before the
    ''' update.
    ''' </summary>
    Protected Sub 様02_4F2_Click(sender As Object, e As EventArgs) Handles 様02_4F2.Click

        Call Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' With gLock 1 and g有無f(36) 1, nothing is seeded, 転 and the update are both skipped,
            ' and the click only redirects to 基024F2画.aspx.
            If g有無f(36) = 0 And Me.gLock = 1 Then GoTo Nexts
            If g選択f(36) = 1 And g有無f(36) = 0 Then
                'maekinputへ
                mae.Open()
                mae.KIB前("様式24HF02", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If Me.gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                ' The 転 call runs before the update on the same open kou. Only the 2-4 appendix
                ' (その2) pair does this step.
                kou.基24F2転()
                kou.基024F2更(0)
                kou.Close()
            End If
            Response.Redirect("基024F2画.aspx")
        End If

        If 処理4.Checked = True Then
            ' Here 34 is a print number. In 様02_4F1 the same value is the flag slot, so values
            ' from the two series cannot be matched to each other.
            Call PriSelSet(34)

            Call Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その２）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その２））", "")
            Call Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            Call CSVFILE_NAME_SET(Mn.複保F, "K24F2", "様式第２－４号附表（その２）", "基様2-4附(2).csv")
        End If

        If 処理6.Checked = True Then
            Call Window_Open("PDF/K020402F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If


Nexts:
    End Sub
    ''' <summary>
    ''' Continuation of 様02_4F2: slot 37, print 35, sheet 様式24HF02N, then 基24F2続転 before 基024F2続更.
    ''' </summary>
    Protected Sub 様02_4F2N_Click(sender As Object, e As EventArgs) Handles 様02_4F2N.Click

        Call Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(37) = 0 And Me.gLock = 1 Then GoTo Nexts
            If g選択f(37) = 1 And g有無f(37) = 0 Then
                'maekinputへ
                mae.Open()
                mae.KIB前("様式24HF02N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If Me.gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                ' Same order as in 様02_4F2: 転 first, then the update with flag 0.
                kou.基24F2続転()
                kou.基024F2続更(0)
                kou.Close()
            End If
            Response.Redirect("基024F2続画.aspx")
        End If

        If 処理4.Checked = True Then
            ' 35 follows the main その2 print number 34, even though the flag slots of this pair are
            ' 36 and 37.
            Call PriSelSet(35)

            Call Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その２）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その２）続き）", "")
            Call Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            Call CSVFILE_NAME_SET(Mn.複保F, "K24F2Z", "様式第２－４号附表（その２）続き", "基様2-4附(2)続.csv")
        End If

        If 処理6.Checked = True Then
            Call Window_Open("PDF/K020402FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
Nexts:
    End Sub

    ''' <summary>
    ''' Appendix その1 of form 2-4: slot 34, print 36, three seeded sheets, update 基024F1更. It is
    ''' declared after its その2 neighbours, but only the Handles clause ties it to a button.
    ''' </summary>
    Protected Sub 様02_4F1_Click(sender As Object, e As EventArgs) Handles 様02_4F1.Click

        Call Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(34) = 0 And Me.gLock = 1 Then GoTo Nexts
            If g選択f(34) = 1 And g有無f(34) = 0 Then
                'maekinputへ
                mae.Open()
                mae.KIB前("様式24HF01", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                ' This form seeds three sheets, main, 2 and 3, in that order before Close.
                mae.KIB前("様式24HF012", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF013", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If Me.gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024F1更(0)
                kou.Close()
            End If
            Response.Redirect("基024F1画.aspx")
        End If

        If 処理4.Checked = True Then
            ' The print number is 36 while the flag slot is 34. From the その3 forms on, both series
            ' use the same value.
            Call PriSelSet(36)

            Call Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その１）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その１））", "")
            Call Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            ' Key K24F1 and file 基様2-4附(1).csv. The digits in both match form 2-4, appendix 1.
            Call CSVFILE_NAME_SET(Mn.複保F, "K24F1", "様式第２－４号附表（その１）", "基様2-4附(1).csv")
        End If

        If 処理6.Checked = True Then
            Call Window_Open("PDF/K020401F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If


Nexts:
    End Sub
    ''' <summary>
    ''' Continuation of その1: slot 35, print 37, sheets 様式24HF01N, 様式24HF012N and 様式24HF013N, update
    ''' 基024F1続更.
    ''' </summary>
    Protected Sub 様02_4F1N_Click(sender As Object, e As EventArgs) Handles 様02_4F1N.Click

        Call Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' Slot 35 lies between the main その1 slot 34 and the main その2 slot 36.
            If g有無f(35) = 0 And Me.gLock = 1 Then GoTo Nexts
            If g選択f(35) = 1 And g有無f(35) = 0 Then
                'maekinputへ
                mae.Open()
                mae.KIB前("様式24HF01N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF012N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF013N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If Me.gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024F1続更(0)
                kou.Close()
            End If
            ' The continuation of その1 goes to 基024F1続画.aspx, with the same 続 infix used in its
            ' update method name.
            Response.Redirect("基024F1続画.aspx")
        End If

        If 処理4.Checked = True Then
            Call PriSelSet(37)

            Call Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その１）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その１）続き）", "")
            Call Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            Call CSVFILE_NAME_SET(Mn.複保F, "K24F1Z", "様式第２－４号附表（その１）続き", "基様2-4附(1)続.csv")
        End If

        If 処理6.Checked = True Then
            ' Example: a year in 2025 gives PDF/K020401FN_2025.pdf.
            Call Window_Open("PDF/K020401FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
Nexts:
    End Sub

    ''' <summary>
    ''' Appendix その3 of form 2-4: slot 38 and print 38, two seeded sheets, update 基024F3更.
    ''' </summary>
    Protected Sub 様02_4F3_Click(sender As Object, e As EventArgs) Handles 様02_4F3.Click

        Call Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' Worked case: gLock 2 with g有無f(38) 0 passes this test, because only 1 jumps. Seeding
            ' runs if g選択f(38) is 1, the update is skipped, and the redirect follows.
            If g有無f(38) = 0 And Me.gLock = 1 Then GoTo Nexts
            If g選択f(38) = 1 And g有無f(38) = 0 Then
                'maekinputへ
                mae.Open()
                mae.KIB前("様式24HF03", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF032", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If Me.gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024F3更(0)
                kou.Close()
            End If
            Response.Redirect("基024F3画.aspx")
        End If

        If 処理4.Checked = True Then
            ' From here on the print number equals the flag slot: 38, 39, 40 and 41.
            Call PriSelSet(38)

            Call Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その３）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その３））", "")
            Call Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            Call CSVFILE_NAME_SET(Mn.複保F, "K24F3", "様式第２－４号附表（その３）", "基様2-4附(3).csv")
        End If

        If 処理6.Checked = True Then
            Call Window_Open("PDF/K020403F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

Nexts:
    End Sub
    ''' <summary>
    ''' Continuation of その3: slot 39, print 39, sheets 様式24HF03N and 様式24HF032N, update 基024F3続更.
    ''' </summary>
    Protected Sub 様02_4F3N_Click(sender As Object, e As EventArgs) Handles 様02_4F3N.Click

        Call Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(39) = 0 And Me.gLock = 1 Then GoTo Nexts
            If g選択f(39) = 1 And g有無f(39) = 0 Then
                'maekinputへ
                mae.Open()
                mae.KIB前("様式24HF03N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF032N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If Me.gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024F3続更(0)
                kou.Close()
            End If
            Response.Redirect("基024F3続画.aspx")
        End If

        If 処理4.Checked = True Then
            Call PriSelSet(39)

            Call Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その３）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その３）続き）", "")
            Call Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            ' Key K24F3Z and file 基様2-4附(3)続.csv, following the Z and 続 pattern of the other
            ' continuations.
            Call CSVFILE_NAME_SET(Mn.複保F, "K24F3Z", "様式第２－４号附表（その３）続き", "基様2-4附(3)続.csv")
        End If

        If 処理6.Checked = True Then
            Call Window_Open("PDF/K020403FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

Nexts:
    End Sub

    ''' <summary>
    ''' Appendix その4 of form 2-4: slot 40, print 40, three seeded sheets, update 基024F4更.
    ''' </summary>
    Protected Sub 様02_4F4_Click(sender As Object, e As EventArgs) Handles 様02_4F4.Click

        Call Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(40) = 0 And Me.gLock = 1 Then GoTo Nexts
            If g選択f(40) = 1 And g有無f(40) = 0 Then
                'maekinputへ
                mae.Open()
                ' These sheet names share their endings with the two-sheet 様式23HF04 form above.
                ' The 24 prefix is what keeps them apart, so copy names with care.
                mae.KIB前("様式24HF04", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF042", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF043", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If Me.gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024F4更(0)
                kou.Close()
            End If
            Response.Redirect("基024F4画.aspx")
        End If

        If 処理4.Checked = True Then
            Call PriSelSet(40)

            Call Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その４）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その４））", "")
            Call Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            Call CSVFILE_NAME_SET(Mn.複保F, "K24F4", "様式第２－４号附表（その４）", "基様2-4附(4).csv")
        End If

        If 処理6.Checked = True Then
            ' For a year in 2024 this opens PDF/K020404F_2024.pdf.
            Call Window_Open("PDF/K020404F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

Nexts:
    End Sub

    ''' <summary>
    ''' Continuation of その4: slot 41, print 41, three N-suffixed sheets, update 基024F4続更. A new form
    ''' needs its own slot, print number, sheet names, update method, pages, key, file names and PDF
    ''' name, kept in step.
    ''' </summary>
    Protected Sub 様02_4F4N_Click(sender As Object, e As EventArgs) Handles 様02_4F4N.Click

        Call Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(41) = 0 And Me.gLock = 1 Then GoTo Nexts
            If g選択f(41) = 1 And g有無f(41) = 0 Then
                'maekinputへ
                mae.Open()
                mae.KIB前("様式24HF04N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF042N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.KIB前("様式24HF043N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If Me.gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024F4続更(0)
                kou.Close()
            End If
            Response.Redirect("基024F4続画.aspx")
        End If

        If 処理4.Checked = True Then
            Call PriSelSet(41)

            Call Window_Open("KPRINT.aspx?P=K", "様式第２－４号附表（その４）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "保険基盤", "印刷処理（様式第２－４号附表（その４）続き）", "")
            Call Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            Call CSVFILE_NAME_SET(Mn.複保F, "K24F4Z", "様式第２－４号附表（その４）続き", "基様2-4附(4)続.csv")
        End If

        If 処理6.Checked = True Then
            Call Window_Open("PDF/K020404FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If


' Each handler has its own Nexts label. VB labels are scoped to their procedure, so the same name
' can repeat.
Nexts:
    End Sub

End Class
