' Handles the click events of a menu page. Each form button acts on every one of 処理2, 処理4, 処理5 and
' 処理6 that is checked: it opens an entry screen, a print window, a CSV export setup or a
' year-specific PDF. Every form handler first calls Prs_処理Ctrl and then reads the per-form flags
' g有無f, g選択f and gLock. It passes the keys gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ to mae and kan,
' and copies them onto kou before an update. Navigation handlers store pm in Session("Param")
' before redirecting, the bulk handler gates the check run and picks the print routine, and
' LogWrite formats request details into one log line.
Imports System.Data.SqlClient

Partial Public Class 基menu1
    Inherits System.Web.UI.Page

    '===様式第２－５号附表（その１）
    Protected Sub 様02_5F1_Click(sender As Object, e As EventArgs) Handles 様02_5F1.Click
        ' Runs before any checkbox branch in every form handler of this page, so whatever it
        ' prepares is in place before the branches are evaluated.
        Prs_処理Ctrl()
        ' Entry branch. Response.Redirect with one argument ends the response, so once this branch
        ' reaches its redirect, the print, CSV and PDF branches below do not run for this click.
        If 処理2.Checked = True Then
            ' Flag slot 13 belongs to this form. When g有無f(13) is 0 and gLock is 1, the click does
            ' nothing at all: no pre-processing, no update and no redirect.
            If g有無f(13) = 0 And gLock = 1 Then
                Exit Sub
            End If
            ' Pre-processing runs only when the form is selected (g選択f = 1) and g有無f is 0. Because
            ' of the exit above, this point is reached with g有無f = 0 only when gLock is not 1.
            If g選択f(13) = 1 And g有無f(13) = 0 Then
                '入力時前処理
                mae.Open()
                ' The first argument names the form for mae.KIB前. The rest are the same year,
                ' prefecture code, insurer code, Mn.複保F, literal 1 and EdHcd市 that the print call
                ' below receives.
                mae.KIB前("様式24HF1", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            ' The update runs only when gLock is 0. Example: with gLock = 1 and g有無f(13) = 1, both
            ' pre-processing and update are skipped and the user goes straight to the entry
            ' screen.
            If gLock = 0 Then
                kou.Open()
                ' The three keys are copied onto kou before 基025F1更 is called with 0 as its only
                ' argument.
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基025F1更(0)
                kou.Close()
            End If
            ' Reached in every entry case that did not exit above, whether or not the update ran.
            Response.Redirect("基025F1画.aspx")
        End If
        ' Print branch. PriSelSet receives this form's print number, 25, which differs from its
        ' flag slot, 13. Window_Open is called before kan.基S印, and the action is then logged.
        If 処理4.Checked = True Then
            PriSelSet(25)
            Window_Open("KPRINT.aspx?P=K", "様式第２－５号附表（その１）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            ' Both year arguments are gﾈﾝﾄﾞ, and HNM.Text is the shown name. Only the action text
            ' changes between handlers.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－５号附表（その１））", "")
            ' The status refresh comes last, after the log entry is written.
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            ' Passes Mn.複保F, a short code, the display title and the CSV file name. The code and
            ' file name are different for each form.
            CSVFILE_NAME_SET(Mn.複保F, "K25F1", "様式第２－５号附表（その１）", "基様2-5附(1).csv")
        End If
        If 処理6.Checked = True Then
            ' The PDF name ends with gﾈﾝﾄﾞ formatted as a four-digit year, so each year needs its
            ' own K020501F_ file under PDF.
            Window_Open("PDF/K020501F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    '===様式第２－５号附表（その１）続き
    Protected Sub 様02_5F1N_Click(sender As Object, e As EventArgs) Handles 様02_5F1N.Click
        ' Same flow as 様02_5F1_Click, but with flag slot 33, pre-processing key 様式24HF1N, update
        ' 基025F1続更 and print number 26. Only these values, the titles and the file names differ.
        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(33) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(33) = 1 And g有無f(33) = 0 Then
                '入力時前処理
                mae.Open()
                mae.KIB前("様式24HF1N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基025F1続更(0)
                kou.Close()
            End If
            Response.Redirect("基025F1続画.aspx")
        End If
        If 処理4.Checked = True Then
            PriSelSet(26)
            Window_Open("KPRINT.aspx?P=K", "様式第２－５号附表（その１）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－５号附表（その１）続き）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K25F1Z", "様式第２－５号附表（その１）続き", "基様2-5附(1)続.csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020501FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    '===様式第２－５号附表（その２）
    Protected Sub 様02_5F2_Click(sender As Object, e As EventArgs) Handles 様02_5F2.Click
        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' Flag slot 14, print number 27 and update 基025F2更; otherwise the same flow as the
            ' handlers above.
            If g有無f(14) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(14) = 1 And g有無f(14) = 0 Then
                '入力時前処理
                mae.Open()
                mae.KIB前("様式24HF2", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基025F2更(0)
                kou.Close()
            End If
            Response.Redirect("基025F2画.aspx")
        End If
        If 処理4.Checked = True Then
            PriSelSet(27)
            Window_Open("KPRINT.aspx?P=K", "様式第２－５号附表（その２）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－５号附表（その２））", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K25F2", "様式第２－５号附表（その２）", "基様2-5附(2).csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020502F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    '===様式第２－１号
    Protected Sub 様02_1_Click(sender As Object, e As EventArgs) Handles 様02_1.Click
        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' Flag slot 15, print number 28 and update 基021更.
            If g有無f(15) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(15) = 1 And g有無f(15) = 0 Then
                '入力時前処理
                mae.Open()
                mae.KIB前("様式2H", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基021更(0)
                kou.Close()
            End If
            Response.Redirect("基021画.aspx")
        End If
        If 処理4.Checked = True Then
            PriSelSet(28)
            Window_Open("KPRINT.aspx?P=K", "様式第２－１号印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－１号）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K21", "様式第２－１号", "基様2-1.csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020100_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    '===様式第２－２号
    Protected Sub 様02_2_Click(sender As Object, e As EventArgs) Handles 様02_2.Click
        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' Flag slot 16, print number 29 and update 基022更.
            If g有無f(16) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(16) = 1 And g有無f(16) = 0 Then
                '入力時前処理
                mae.Open()
                mae.KIB前("様式22H", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基022更(0)
                kou.Close()
            End If
            Response.Redirect("基022画.aspx")
        End If
        If 処理4.Checked = True Then
            PriSelSet(29)
            Window_Open("KPRINT.aspx?P=K", "様式第２－２号印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K22", "様式第２－２号", "基様2-2.csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020200_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    '===様式第２－３号
    Protected Sub 様02_3_Click(sender As Object, e As EventArgs) Handles 様02_3.Click
        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' Flag slot 17, print number 30 and update 基023更.
            If g有無f(17) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(17) = 1 And g有無f(17) = 0 Then
                '入力時前処理
                mae.Open()
                mae.KIB前("様式23H0", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基023更(0)
                kou.Close()
            End If
            Response.Redirect("基023画.aspx")
        End If
        If 処理4.Checked = True Then
            PriSelSet(30)
            Window_Open("KPRINT.aspx?P=K", "様式第２－３号印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K23", "様式第２－３号", "基様2-3.csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020300_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    '===様式第２－４号
    Protected Sub 様02_4_Click(sender As Object, e As EventArgs) Handles 様02_4.Click
        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' This form uses 選択数 both as its flag slot and as its PriSelSet number. Unlike the
            ' other forms, the two values match, and both depend on whatever 選択数 holds at click
            ' time.
            If g有無f(選択数) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(選択数) = 1 And g有無f(選択数) = 0 Then
                '入力時前処理
                mae.Open()
                mae.KIB前("様式24H0", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024更(0)
                kou.Close()
            End If
            Response.Redirect("基024画.aspx")
        End If
        If 処理4.Checked = True Then
            PriSelSet(選択数)
            Window_Open("KPRINT.aspx?P=K", "様式第２－４号印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－４号）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K24", "様式第２－４号", "基様2-4.csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020400_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub


    '===様式第２－５号
    Protected Sub 様02_5_Click(sender As Object, e As EventArgs) Handles 様02_5.Click
        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' Flag slot 18, print number 31 and update 基025更.
            If g有無f(18) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(18) = 1 And g有無f(18) = 0 Then
                '入力時前処理
                mae.Open()
                mae.KIB前("様式24H", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基025更(0)
                kou.Close()
            End If
            Response.Redirect("基025画.aspx")
        End If
        If 処理4.Checked = True Then
            PriSelSet(31)
            Window_Open("KPRINT.aspx?P=K", "様式第２－５号印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－５号）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K25", "様式第２－５号", "基様2-5.csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020500_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub


    '===様式第２
    Protected Sub 様01_Click(sender As Object, e As EventArgs) Handles 様01.Click
        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' Flag slot 19, print number 32 and update 基01更.
            If g有無f(19) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(19) = 1 And g有無f(19) = 0 Then
                '入力時前処理
                mae.Open()
                mae.KIB前("様式1H", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基01更(0)
                kou.Close()
            End If
            Response.Redirect("基01画.aspx")
        End If
        If 処理4.Checked = True Then
            PriSelSet(32)
            Window_Open("KPRINT.aspx?P=K", "様式第２印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K02", "様式第２", "基様2.csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K020000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    '===様式第７
    Protected Sub 様03_Click(sender As Object, e As EventArgs) Handles 様03.Click
        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' Flag slot 20, print number 33 and update 基03更.
            If g有無f(20) = 0 And gLock = 1 Then
                Exit Sub
            End If
            If g選択f(20) = 1 And g有無f(20) = 0 Then
                '入力時前処理
                mae.Open()
                mae.KIB前("様式3H", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基03更(0)
                kou.Close()
            End If
            Response.Redirect("基03画.aspx")
        End If


        If 処理4.Checked = True Then
            PriSelSet(33)
            Window_Open("KPRINT.aspx?P=K", "様式第７印刷")
            ' This form prints through kan.基SFPD1 instead of 基S印. 一括処理 makes the same choice
            ' whenever g有無f(20), this form's slot, is nonzero.
            kan.基SFPD1(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第７）", "")
            ' A second log entry is written only when g状況f(4) is 1 after the print call, and
            ' before Prs_状況Set runs.
            If g状況f(4) = 1 Then
                cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "都道府県への報告（成功）", "")
            End If
            Prs_状況Set()
        End If


        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K07", "様式第７", "基様7.csv")
        End If
        If 処理6.Checked = True Then
            Window_Open("PDF/K070000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub


    Protected Sub ヘルプ_Click(sender As Object, e As EventArgs) Handles ヘルプ.Click
        ' The help PDF is picked by year, the same way as the form PDFs.
        Window_Open("PDF/HELP_CHK1_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "ヘルプ")
    End Sub

    '===様式選択
    Protected Sub 様式選択_Click(sender As Object, e As EventArgs) Handles 様式選択.Click

        ' Names this page as the return point and clears the three sub-menu fields before pm is
        ' stored in the session for the next page.
        pm.gmenu = "基menu1.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""

        Session("Param") = pm

        ' False keeps the request running after the redirect; no code follows it here.
        Response.Redirect("基様選画.aspx", False)
    End Sub

    Private Sub データ入出力_Click(sender As Object, e As EventArgs) Handles データ入出力.Click
        ' Control preparation runs before pm is filled, unlike in 様式選択_Click.
        Prs_処理Ctrl()

        pm.gmenu = "基menu1.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""

        ' gikbn1 is the integer form of ﾁｪｯｸ未Ｆ from 調状況Ｆ for this year, prefecture, insurer and
        ' DIV 'K'. The year goes into the condition quoted, the two codes unquoted. It must be set
        ' before pm is stored below.
        pm.gikbn1 = Convert.ToInt32(cm.Refer2("調状況Ｆ", "ﾁｪｯｸ未Ｆ", "NENDO='" & gﾈﾝﾄﾞ & "' AND TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & " AND DIV='K'", ""))

        Session("Param") = pm
        Response.Redirect("基FMENU1.aspx")
    End Sub

    Protected Sub 選択一覧画面_Click(sender As Object, e As EventArgs) Handles 様式選択一覧.Click
        Window_Open("基様印刷.aspx", "保険基盤 保険者処理様式選択")
    End Sub

    Private Sub 進行状況一覧_Click(sender As Object, e As EventArgs) Handles 進行状況一覧.Click
        Window_Open("進行状況保基.aspx", "保険基盤 保険者処理進行状況")
    End Sub

    Protected Sub 複数保険者設定_Click(sender As Object, e As EventArgs) Handles 複数保険者設定.Click
        Prs_処理Ctrl()

        pm.gmenu = "基menu1.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""

        Session("Param") = pm

        ' Both pm and Mn, with 再設F set to 1, are in the session before the redirect to the
        ' selection page.
        Mn.再設F = 1
        Session("基menu1") = Mn

        Response.Redirect("複数選択.aspx")
    End Sub

    Private Sub 一括処理_Click(sender As Object, e As EventArgs) Handles 一括処理.Click
        ' s is 1 when 複保 is checked and 0 otherwise. It gates the check below and is appended to
        ' the check URL.
        Dim s As Integer
        s = 0
        If 複保.Checked = True Then
            s = 1
        End If
        ' With 処理3 checked, g状況f(3) = 0 and 複保 unchecked, the check never starts, because every
        ' Case shows a message and exits. Example: 最終様式 Y03 asks for 様式第７, Y01 for 様式第２, and any
        ' other value for the last selected form.
        If 処理3.Checked AndAlso (g状況f(3) = 0 And s = 0) Then
            Dim saisyu As String
            saisyu = cm.Refer("基様式選択表", "最終様式", "NENDO='" & gﾈﾝﾄﾞ & "' AND TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
            Select Case saisyu
                Case "Y03"
                    JMsgBox("入力処理が終了していません！", "「様式第７」の入力処理を行って下さい。")
                    Exit Sub
                Case "Y01"
                    JMsgBox("入力処理が終了していません！", "「様式第２」の入力処理を行って下さい。")
                    Exit Sub
                Case Else
                    JMsgBox("入力処理が終了していません！", "最終選択様式の入力処理を行って下さい。")
                    Exit Sub
            End Select
        End If
        ' Called only after the gate, so a blocked check returns without calling it.
        Prs_処理Ctrl()
        If 処理3.Checked = True Then       '3:チェック
            Dim url As String
            url = ""
            ' Example: with 複保 checked the target is KCHECK.aspx?P=K1,1, otherwise
            ' KCHECK.aspx?P=K1,0. The one-argument redirect ends the response, so the print branch
            ' does not also run in the same click.
            url = url & "KCHECK.aspx?P=K1"
            url = url & "," & s.ToString
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "チェック処理（一括）", "")
            Response.Redirect(url)
        End If
        If 処理4.Checked = True Then    '4:印刷
            ' PriSelSet gets 999 when SelStatus returns True and 0 otherwise, instead of the
            ' per-form numbers used above.
            If SelStatus() Then
                PriSelSet(999)
            Else
                PriSelSet(0)
            End If
            Window_Open("KPRINT.aspx?P=K", "一括印刷")
            ' The print routine follows slot 20: 基S印 when g有無f(20) is 0, and 基SFPD1 otherwise,
            ' matching the call in 様03_Click.
            If g有無f(20) = 0 Then
                kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Else
                kan.基SFPD1(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            End If
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（一括）", "")
            Prs_状況Set()
        End If
    End Sub


    Private Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        ' Writes gklpara back to the klparam cookie with a one-day expiry before leaving for the
        ' outer menu.
        Response.Cookies("klparam").Value = gklpara
        ' cookieの有効期限を1日後に設定
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)

        ' False avoids ending the request early; nothing runs after it.
        Response.Redirect("../KLKYO/KLMENU.aspx", False)
    End Sub
    Private Sub LogWrite(ClassName As String, FunctionName As String, ex As Exception)
        ' Builds one log line from the client IP, the browser name and version joined with no
        ' separator, the session ID, the user, the given class and function names, and the
        ' exception's Source and Message.
        Dim userIp As String = System.Web.HttpContext.Current.Request.UserHostAddress              'ユーザーPCのIP
        Dim brower As String = Request.Browser.Browser + Request.Browser.Version                  'ブラウザとバージョン
        Dim sessionID As String = String.Empty
        Dim userID As String = guserid

        ' guserid is used unless it is the empty string. Only then is Session("USERID") used, and
        ' only if that entry exists.
        If String.Empty.Equals(userID) AndAlso Session("USERID") IsNot Nothing Then
            userID = Session("USERID")       'USER_ID
        End If

        If Session IsNot Nothing Then
            sessionID = Session.SessionID                 'セッションID
        End If
        ' Placeholders 4 and 5 are joined by an underscore; for example, ClassName 基menu1 and
        ' FunctionName Load give 基menu1_Load.
        Dim MSG = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"
        cm.LogWrite(String.Format(MSG, userIp, brower, sessionID, userID,
                                        ClassName, FunctionName, ex.Source, ex.Message))
    End Sub

End Class
