' Runs the menu page for one group of forms, with one button handler per form. Each form handler
' calls Prs_処理Ctrl and then acts on the checked options. For 処理2 it may run mae.KIB前, then, when
' gLock is 0, it copies the three key values onto kou, runs that form's update and redirects to
' the form's screen. For 処理4 it sets a print index, opens KPRINT.aspx, prints through kan, logs
' the action and calls Prs_状況Set. 処理5 sets the CSV name and 処理6 opens a PDF for the year. The
' navigation handlers write pm into Session("Param") before they redirect.
Imports System.Web
Imports System.Web.UI

Partial Public Class 基menu2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' 様式入力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 様02_5F1_Click(sender As Object, e As EventArgs) Handles 様02_5F1.Click
        ' Called first in every form handler, before any 処理 option is read, so its effects come
        ' before every branch below, including the early Exit Sub.
        Prs_処理Ctrl()
        '入力処理
        If 処理2.Checked = True Then
            ' Slot 13 of g有無f and g選択f belongs to this form. When g有無f(13) is 0 and gLock is 1,
            ' Exit Sub leaves the whole handler, so the print, CSV and PDF branches are skipped as
            ' well.
            If g有無f(13) = 0 And gLock = 1 Then
                Exit Sub
            ElseIf g選択f(13) = 1 And g有無f(13) = 0 Then
                ' mae is opened only around the KIB前 call, and only when the form is selected
                ' (g選択f = 1) and g有無f is 0. The string names the form, and the trailing 1 and
                ' EdHcd市 are passed unchanged by every handler.
                mae.Open()
                mae.KIB前("様式24HF1", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            '更新選択
            If gLock = 0 Then
                ' 基025F1更 takes no key arguments, so gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ have
                ' to be copied onto kou before the call runs.
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基025F1更(0)
                kou.Close()
            End If
            ' Response.Redirect with one argument ends the response. So when 処理2 is checked, the
            ' print, CSV and PDF branches never run in the same click.
            Call Response.Redirect("基025F1画.aspx")
        End If
        '印刷(kan.vb)
        If 処理4.Checked = True Then
            ' Each form passes its own fixed print index to PriSelSet; this one is 25, while its
            ' input slot above is 13.
            PriSelSet(25)
            ' All forms use the same KPRINT.aspx?P=K target, and only the window title differs.
            ' The window is opened before kan.基S印 and the log call.
            Window_Open("KPRINT.aspx?P=K", "様式第２－５号附表（その１）印刷")
            Call kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            ' The log entry records guserid, gﾈﾝﾄﾞ twice and HNM.Text, with a fixed label naming
            ' the printed form.
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－５号附表（その１））", "")

            ' Runs only after a print, as the last step of this branch.
            Prs_状況Set()
        End If
        'CSV
        If 処理5.Checked = True Then
            ' Neither the print branch nor the CSV branch redirects, so both can run in one click
            ' when 処理4 and 処理5 are both checked.
            CSVFILE_NAME_SET(Mn.複保F, "K25F1", _
                          "様式第２－５号附表（その１）", "基様2-5附(1).csv")
        End If
        'pdf
        If 処理6.Checked = True Then
            ' gﾈﾝﾄﾞ is formatted as "yyyy", so a gﾈﾝﾄﾞ in 2023 opens PDF/K020501F_2023.pdf, and
            ' each year reads its own file.
            Window_Open("PDF/K020501F_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
        End If
    End Sub

    ''' <summary>
    ''' 様式入力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 様02_5F1N_Click(sender As Object, e As EventArgs) Handles 様02_5F1N.Click
        Prs_処理Ctrl()
        '入力処理
        If 処理2.Checked = True Then
            ' Same flow as 様02_5F1, with slot 33, form string 様式24HF1N, update 基025F1続更, print
            ' index 26 and CSV code K25F1Z.
            If g有無f(33) = 0 And gLock = 1 Then
                Exit Sub
            ElseIf g選択f(33) = 1 And g有無f(33) = 0 Then
                mae.Open()
                mae.KIB前("様式24HF1N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            '更新選択
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基025F1続更(0)
                kou.Close()
            End If
            ' Goes to the continuation screen, not the screen 様02_5F1 opens.
            Call Response.Redirect("基025F1続画.aspx")
        End If
        '印刷(kan.vb)
        If 処理4.Checked = True Then
            PriSelSet(26)
            Window_Open("KPRINT.aspx?P=K", "様式第２－５号附表（その１）続き印刷")
            Call kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－５号附表（その１）続き）", "")

            Prs_状況Set()
        End If
        'CSV
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K25F1Z", _
                          "様式第２－５号附表（その１）続き", "基様2-5附(1)続.csv")
        End If
        'pdf
        If 処理6.Checked = True Then
            ' The N suffix of the button shows up as FN in the PDF name, for example
            ' PDF/K020501FN_2023.pdf.
            Window_Open("PDF/K020501FN_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
        End If
    End Sub

    ''' <summary>
    ''' 様式入力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 様02_5F2_Click(sender As Object, e As EventArgs) Handles 様02_5F2.Click
        Prs_処理Ctrl()
        '入力処理
        If 処理2.Checked = True Then
            ' This form uses slot 14, form string 様式24HF2, update 基025F2更 and print index 27.
            If g有無f(14) = 0 And gLock = 1 Then
                Exit Sub
            ElseIf g選択f(14) = 1 And g有無f(14) = 0 Then
                mae.Open()
                mae.KIB前("様式24HF2", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            '更新選択
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基025F2更(0)
                kou.Close()
            End If
            ' Like the other input branches, this redirect ends the response, so the later
            ' branches are skipped.
            Call Response.Redirect("基025F2画.aspx")
        End If
        '印刷(kan.vb)
        If 処理4.Checked = True Then
            PriSelSet(27)
            Window_Open("KPRINT.aspx?P=K", "様式第２－５号附表（その２）印刷")
            Call kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－５号附表（その２））", "")
            Prs_状況Set()
        End If
        'CSV
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K25F2", _
                                      "様式第２－５号附表（その２）", "基様2-5附(2).csv")
        End If
        'pdf
        If 処理6.Checked = True Then
            Window_Open("PDF/K020502F_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
        End If
    End Sub
    ''' <summary>
    ''' 様式入力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 様02_1_Click(sender As Object, e As EventArgs) Handles 様02_1.Click
        Prs_処理Ctrl()
        '入力処理
        If 処理2.Checked = True Then
            ' This form uses slot 15 and form string 様式2H; it updates through 基021更 and prints
            ' with index 28.
            If g有無f(15) = 0 And gLock = 1 Then
                Exit Sub
            ElseIf g選択f(15) = 1 And g有無f(15) = 0 Then
                mae.Open()
                mae.KIB前("様式2H", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            '更新選択
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基021更(0)
                kou.Close()
            End If
            Call Response.Redirect("基021画.aspx")
        End If
        '印刷(kan.vb)
        If 処理4.Checked = True Then
            PriSelSet(28)
            Window_Open("KPRINT.aspx?P=K", "様式第２－１号印刷")
            Call kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－１号）", "")
            Prs_状況Set()
        End If
        'CSV
        If 処理5.Checked = True Then
            ' The CSV code K21 and file 基様2-1.csv follow the same pattern as the other forms:
            ' short code, title, download name.
            CSVFILE_NAME_SET(Mn.複保F, "K21", "様式第２－１号", "基様2-1.csv")
        End If
        'pdf
        If 処理6.Checked = True Then
            Window_Open("PDF/K020100_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
        End If
    End Sub
    ''' <summary>
    ''' 様式入力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 様02_2_Click(sender As Object, e As EventArgs) Handles 様02_2.Click
        Prs_処理Ctrl()
        '入力処理
        If 処理2.Checked = True Then
            ' This form uses slot 16, form string 様式22H, update 基022更 and print index 29.
            If g有無f(16) = 0 And gLock = 1 Then
                Exit Sub
            ElseIf g選択f(16) = 1 And g有無f(16) = 0 Then
                mae.Open()
                mae.KIB前("様式22H", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            '更新選択
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基022更(0)
                kou.Close()
            End If
            Call Response.Redirect("基022画.aspx")
        End If
        '印刷(kan.vb)
        If 処理4.Checked = True Then
            PriSelSet(29)
            Window_Open("KPRINT.aspx?P=K", "様式第２－２号印刷")
            Call kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号）", "")
            Prs_状況Set()
        End If
        'CSV
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K22", "様式第２－２号", "基様2-2.csv")
        End If
        'pdf
        If 処理6.Checked = True Then
            Window_Open("PDF/K020200_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
        End If
    End Sub
    ''' <summary>
    ''' 様式入力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 様02_3_Click(sender As Object, e As EventArgs) Handles 様02_3.Click
        Prs_処理Ctrl()
        '入力処理
        If 処理2.Checked = True Then
            ' This form uses slot 17, form string 様式23H0, update 基023更 and print index 30.
            If g有無f(17) = 0 And gLock = 1 Then
                Exit Sub
            ElseIf g選択f(17) = 1 And g有無f(17) = 0 Then
                mae.Open()
                mae.KIB前("様式23H0", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            '更新選択
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基023更(0)
                kou.Close()
            End If
            Call Response.Redirect("基023画.aspx")
        End If
        '印刷(kan.vb)
        If 処理4.Checked = True Then
            PriSelSet(30)
            Window_Open("KPRINT.aspx?P=K", "様式第２－３号印刷")
            Call kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号）", "")
            Prs_状況Set()
        End If
        'CSV
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K23", "様式第２－３号", "基様2-3.csv")
        End If
        'pdf
        If 処理6.Checked = True Then
            Window_Open("PDF/K020300_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
        End If
    End Sub
    ''' <summary>
    ''' 様式入力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 様02_4_Click(sender As Object, e As EventArgs) Handles 様02_4.Click
        Prs_処理Ctrl()
        '入力処理
        If 処理2.Checked = True Then
            ' Unlike the other forms, this test uses 選択数 rather than a fixed slot, so the slot
            ' checked is whatever 選択数 holds at click time.
            If g有無f(選択数) = 0 And gLock = 1 Then
                Exit Sub
            ElseIf g選択f(選択数) = 1 And g有無f(選択数) = 0 Then
                mae.Open()
                mae.KIB前("様式24H0", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            '更新選択
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基024更(0)
                kou.Close()
            End If
            Call Response.Redirect("基024画.aspx")
        End If
        '印刷(kan.vb)
        If 処理4.Checked = True Then
            ' The print index is also 選択数, so the input slot and the print index are always the
            ' same number here, unlike the fixed pairs such as 13 and 25 above.
            PriSelSet(選択数)
            Window_Open("KPRINT.aspx?P=K", "様式第２－４号印刷")
            Call kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－４号）", "")
            Prs_状況Set()
        End If
        'CSV
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K24", "様式第２－４号", "基様2-4.csv")
        End If
        'pdf
        If 処理6.Checked = True Then
            Window_Open("PDF/K020400_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
        End If
    End Sub
    ''' <summary>
    ''' 様式入力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 様02_5_Click(sender As Object, e As EventArgs) Handles 様02_5.Click
        Prs_処理Ctrl()
        '入力処理
        If 処理2.Checked = True Then
            ' This form uses slot 18, form string 様式24H, update 基025更 and print index 31.
            If g有無f(18) = 0 And gLock = 1 Then
                Exit Sub
            ElseIf g選択f(18) = 1 And g有無f(18) = 0 Then
                mae.Open()
                mae.KIB前("様式24H", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            '更新選択
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基025更(0)
                kou.Close()
            End If
            Call Response.Redirect("基025画.aspx")
        End If
        '印刷(kan.vb)
        If 処理4.Checked = True Then
            PriSelSet(31)
            Window_Open("KPRINT.aspx?P=K", "様式第２－５号印刷")
            Call kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－５号）", "")
            Prs_状況Set()
        End If
        'CSV
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K25", _
                                      "様式第２－５号", "基様2-5.csv")
        End If
        'pdf
        If 処理6.Checked = True Then
            Window_Open("PDF/K020500_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
        End If
    End Sub


    ''' <summary>
    ''' Same flow as the 様02 handlers, with slot 19, form string 様式1H, update 基01更, screen 基01画.aspx
    ''' and print index 32. Its labels name 様式第２.
    ''' </summary>
    Protected Sub 様01_Click(sender As Object, e As EventArgs) Handles 様01.Click
        Prs_処理Ctrl()
        '入力処理
        If 処理2.Checked = True Then
            If g有無f(19) = 0 And gLock = 1 Then
                Exit Sub
            ElseIf g選択f(19) = 1 And g有無f(19) = 0 Then
                mae.Open()
                mae.KIB前("様式1H", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            '更新選択
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基01更(0)
                kou.Close()
            End If
            Call Response.Redirect("基01画.aspx")
        End If
        '印刷(kan.vb)
        If 処理4.Checked = True Then
            PriSelSet(32)
            Window_Open("KPRINT.aspx?P=K", "様式第２印刷")
            Call kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２）", "")
            Prs_状況Set()
        End If
        'CSV
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K02", "様式第２", "基様2.csv")
        End If
        'pdf
        If 処理6.Checked = True Then
            Window_Open("PDF/K020000_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
        End If
    End Sub

    ''' <summary>
    ''' 様03入力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 様03_Click(sender As Object, e As EventArgs) Handles 様03.Click
        Prs_処理Ctrl()
        '入力処理
        If 処理2.Checked = True Then
            ' Slot 20 is tested here, and also by 一括処理 when it chooses the print routine.
            If g有無f(20) = 0 And gLock = 1 Then
                Exit Sub
            ElseIf g選択f(20) = 1 And g有無f(20) = 0 Then
                mae.Open()
                mae.KIB前("様式3H", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
                mae.Close()
            End If
            '更新選択
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.基03更(0)
                kou.Close()
            End If
            Call Response.Redirect("基03画.aspx")
        End If
        '印刷(kan.vb)
        If 処理4.Checked = True Then
            PriSelSet(33)
            Window_Open("KPRINT.aspx?P=K", "様式第７印刷")
            ' The only per-form handler that prints through kan.基SFPD1 instead of kan.基S印. Its
            ' print index is 33 and its labels name 様式第７.
            Call kan.基SFPD1(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第７）", "")
            Prs_状況Set()
        End If
        'CSV
        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "K07", "様式第７", "基様7.csv")
        End If
        'pdf
        If 処理6.Checked = True Then
            Window_Open("PDF/K070000_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
        End If
    End Sub


    Protected Sub ヘルプ_Click(sender As Object, e As EventArgs) Handles ヘルプ.Click
        ' Opens the help PDF for the year in gﾈﾝﾄﾞ without calling Prs_処理Ctrl or reading any
        ' option.
        Window_Open("PDF/HELP_CHK1_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "ヘルプ")

    End Sub

    Protected Sub 様式選択_Click(sender As Object, e As EventArgs) Handles 様式選択.Click
        ' pm records this page as gmenu, and the three sub-menu fields are cleared. It is stored
        ' in Session("Param") only after these fields are set.
        pm.gmenu = "基menu2.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session.Item("Param") = pm

        ' Redirect with False does not end the response. Nothing follows in this method, so
        ' control simply returns.
        Call Response.Redirect("基様選画.aspx", False)
    End Sub
    ''' <summary>
    ''' バッチ処理に進む
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub データ入出力_Click(sender As Object, e As EventArgs) Handles データ入出力.Click

        ' Unlike 様式選択, this handler calls Prs_処理Ctrl first, and it also resets pm.gikbn1 to 0
        ' before storing pm.
        Prs_処理Ctrl()
        pm.gmenu = "基menu2.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        pm.gikbn1 = 0

        Session.Item("Param") = pm

        Call Response.Redirect("基FMENU1.aspx")
    End Sub

    ''' <summary>
    ''' 様式選択一覧
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 選択一覧画面_Click(sender As Object, e As EventArgs) Handles 様式選択一覧.Click

        ' Opens a pop-up only; no session value changes.
        Window_Open("基様印刷.aspx", "保険基盤 保険者処理様式選択")
    End Sub

    ''' <summary>
    ''' 進行状況一覧
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub 進行状況一覧_Click(sender As Object, e As EventArgs) Handles 進行状況一覧.Click

        ' Also a pop-up with no session changes.
        Window_Open("進行状況保基.aspx", "保険基盤 保険者処理進行状況")
    End Sub

    ''' <summary>
    ''' 複数保険者設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 複数保険者設定_Click(sender As Object, e As EventArgs) Handles 複数保険者設定.Click

        Prs_処理Ctrl()
        pm.gmenu = "基menu2.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session.Item("Param") = pm

        ' Mn.再設F is set to 1, and Mn is stored under Session("基menu2") before the redirect, so the
        ' next page can read that flag.
        Mn.再設F = 1
        Session.Item("基menu2") = Mn

        Call Response.Redirect("複数選択.aspx")
    End Sub

    ''' <summary>
    ''' 一括処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub 一括処理_Click(sender As Object, e As EventArgs) Handles 一括処理.Click

        ' seq becomes the flag appended to the check URL: 0 normally, 1 when 複保 is checked.
        Dim seq As Integer
        seq = 0
        If 複保.Checked = True Then
            seq = 1
        End If

        '１．様式第７チェック
        If 処理3.Checked = True AndAlso (g状況f(3) = 0 And seq = 0) Then
            Dim iret As String
            ' cm.Refer reads 最終様式 from 基様式選択表 for the row matching gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and
            ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. The year is quoted in the condition and the two numbers are not.
            iret = cm.Refer("基様式選択表", "最終様式", "NENDO='" & gﾈﾝﾄﾞ & "' AND TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
            ' "Y03" leads to the 様式第７ message and "Y01" to the 様式第２ message; any other value gets
            ' the generic last-selected-form message.
            If iret = "Y03" Then
                Call JMsgBox("入力処理が終了していません！", "「様式第７」の入力処理を行って下さい。")
            ElseIf iret = "Y01" Then
                Call JMsgBox("入力処理が終了していません！", "「様式第２」の入力処理を行って下さい。")
            Else
                Call JMsgBox("入力処理が終了していません！", "最終選択様式の入力処理を行って下さい。")
            End If
            ' Stops the whole handler, so neither the check nor the print branch runs after the
            ' message.
            Exit Sub
        End If

        Prs_処理Ctrl()
        'チェック処理
        If 処理3.Checked = True Then
            ' Builds the check URL. With 複保 checked it becomes KCHECK.aspx?P=K2,1, and without it
            ' KCHECK.aspx?P=K2,0.
            Dim wkpara As String = ""
            wkpara = wkpara + "KCHECK.aspx?P=K2"
            wkpara = wkpara + "," + seq.ToString

            ' The log call comes before the redirect because the one-argument redirect ends the
            ' response, and nothing after it runs.
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "チェック処理（一括）", "")

            ' When both 処理3 and 処理4 are checked, only the check runs, because this redirect stops
            ' the print branch.
            Call Response.Redirect(wkpara)
        End If
        '印刷(kan.vb)
        If 処理4.Checked = True Then
            ' The bulk print passes 999 when SelStatus is True and 0 otherwise, instead of a
            ' per-form index.
            If SelStatus() = True Then
                PriSelSet(999)
            Else
                PriSelSet(0)
            End If
            Window_Open("KPRINT.aspx?P=K", "一括印刷")
            ' When g有無f(20) is 0, printing uses kan.基S印. Otherwise it uses kan.基SFPD1, the routine
            ' 様03 prints with.
            If g有無f(20) = 0 Then
                Call kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            Else
                Call kan.基SFPD1(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市)
            End If
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（一括）", "")

            Prs_状況Set()
        End If
    End Sub

    ''' <summary>
    ''' 終了ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click

        ' The klparam cookie gets gklpara and expires one day after the server's current local
        ' time. The redirect passes False, so the response is not ended here.
        Response.Cookies("klparam").Value = gklpara
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1) '1日後に期限切れ
        Call Response.Redirect("基menu3.aspx", False)

    End Sub

    ''' <summary>
    ''' エラーログの出力
    ''' IP、OS、ブラウザのバージョン、SessionID、ユーザーID、エラーソース(クラス、関数)、エラーメッセージ
    ''' </summary>
    ''' <param name="ClassName">クラス名</param>
    ''' <param name="FunctionName">関数名</param>
    ''' <param name="ex">Exception</param>
    ''' <remarks></remarks>
    Private Sub LogWrite(ClassName As String, FunctionName As String, ex As System.Exception)
        ' Builds one log line from the request, the session and the exception, then passes it to
        ' cm.LogWrite.
        Dim strIP As String = HttpContext.Current.Request.UserHostAddress
        Dim strBrowser As String = Me.Request.Browser.Browser & Me.Request.Browser.Version
        Dim strSessionId As String = String.Empty
        ' strUserID starts as guserid. When that is empty and Session("USERID") exists, the
        ' session value replaces it.
        Dim strUserID As String = guserid

        'セッション情報の取得
        If String.Empty.Equals(strUserID) AndAlso Session("USERID") IsNot Nothing Then strUserID = CType(Session("USERID"), String)
        ' The SessionID is read only when Session is present; otherwise SSID stays empty in the
        ' message.
        If Session IsNot Nothing Then strSessionId = Session.SessionID

        Dim strMsg As String
        ' The fields follow a fixed order, for example USERIP=… BROWSER=… SSID=… USER=…
        ' Class_Function  Source: Message, with the class and function names joined by an
        ' underscore.
        strMsg = String.Format("USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}", _
                               strIP, strBrowser, strSessionId, strUserID, ClassName, FunctionName, ex.Source, ex.Message)
        cm.LogWrite(strMsg)
    End Sub

    ''' <summary>
    ''' Walks the tree depth-first and adds each child before its own descendants; TopControl itself
    ''' is not included. For a top control holding A and B, where B holds C, the result is A, B, C.
    ''' A control with no children gives an empty list.
    ''' </summary>
    Public Function GetAllControlls(TopControl As Control) As List(Of Control)
        Dim parentlist As New List(Of Control)
        For Each c As Control In TopControl.Controls
            parentlist.Add(c)
            parentlist.AddRange(GetAllControlls(c))
        Next
        Return parentlist
    End Function
End Class
