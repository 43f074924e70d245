' Handles eleven menu buttons, each tied to one attached-table sheet of form 2-2 or 2-3, and each
' running the same sequence against that sheet's own slot in the shared g有無f and g選択f arrays.
' Every handler first calls Prs_処理Ctrl, then acts on whichever of the 処理2, 処理4, 処理5 and 処理6 boxes
' are checked. Update ends in a redirect to the sheet's entry page, print opens KPRINT.aspx and
' writes a log entry, CSV passes a file name on, and formula opens a PDF named by year. Buttons
' whose names end in N use the base sheet's slot plus 20, so 2F1 uses slot 5 and 2F1N uses 25.
' Every branch reads the shared values gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gLock, Mn.複保F and
' EdHcd市.
Partial Public Class 基menu2

    Inherits System.Web.UI.Page

    '制御フラグ

    Protected Sub 様02_2F1_Click(sender As Object, e As EventArgs) Handles 様02_2F1.Click

        ' Runs before any Checked test, so whatever it sets is in place before the branches read
        ' it. The four tests below are separate If blocks, not ElseIf, so one click can run more
        ' than one branch.
        Call Prs_処理Ctrl()

        ' Slot 5 of g有無f and g選択f belongs to this sheet, and every test in this branch must use
        ' the same index.
        If 処理2.Checked = True Then
            '入力、更新
            '１月に前年度管内最終があればロック（前年度管内があればロック）
            If g有無f(5) = 0 And gLock = 1 Then 'ロック中は更新廻らない 前年度管内があればロック
                ' Reached only when g有無f(5) is 0 and gLock is 1. The jump to W_END also bypasses
                ' the print, CSV and formula blocks, even when their boxes are checked. With gLock
                ' 1 and g有無f(5) 1, neither update step runs, but the redirect still happens.
                GoTo W_END
            End If

            '選択されていれば前段を更新 + 保険者を更新

            If g選択f(5) = 1 And g有無f(5) = 0 Then
                ' The lock case above has already left, so this block runs only when gLock is not
                ' 1, g選択f(5) is 1 and g有無f(5) is 0. All three KIB前 calls share one Open/Close pair
                ' and differ only in their first key string.
                mae.Open()

                mae.KIB前("様式22HF1", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.KIB前("様式22HF12", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.KIB前("様式22HF13", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.Close()

            End If
            '５月時に該当保険者を前年度兼用
            If gLock = 0 Then
                ' This test does not depend on the selection flag. With gLock 0, g選択f(5) 1 and
                ' g有無f(5) 0, both the KIB前 calls and this update run, in that order. With gLock 0
                ' and g選択f(5) 0, only this update runs.
                kou.Open()
                ' The three key fields are assigned after Open and before the update call. That
                ' call receives only 0, so keep these assignments ahead of it.
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ '002A
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ '002A
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ '002A
                kou.基022F1更(0) 'L_ID3316 2F1
                kou.Close()
            End If
            ' Response.Redirect with only a URL ends the current response. When 処理2 is checked,
            ' the print, CSV and formula blocks of this handler are never reached.
            Response.Redirect("基022F1画.aspx")
        End If
        ' PriSelSet gets a number unique to each handler: 11 here, then 12 through 21 for the
        ' handlers that follow in this class.
        If 処理4.Checked = True Then
            '印刷・出力
            Call PriSelSet(11)     '年月日記入欄制御 2017/01/06
            ' The page and the query string P=K are identical in every handler. Only the window
            ' title, which names the sheet, differs.
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その１）印刷")
            ' Takes the same six trailing arguments as the KIB前 calls, without a key string.
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F
            ' The log entry carries gﾈﾝﾄﾞ in both the second and third positions and the screen
            ' name from HNM.Text. It also carries a message naming the sheet, followed by an empty
            ' string.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その１））", "")

            ' Runs only in the print branch, after the log entry has been written.
            Call Prs_状況Set()  '状態セット

        End If
        ' The second argument is the sheet code. Handlers ending in N add Z to it, so K22F1
        ' becomes K22F1Z. The fourth argument is the CSV file name given to the download.
        If 処理5.Checked = True Then
            'CSV
            Call CSVFILE_NAME_SET(Mn.複保F, "K22F1", "様式第２－２号附表（その１）", "基様2-2附(1).csv") 'CSVファイル名をサーバーへ渡す 2016/02/29

        End If
        ' Builds a relative path from a fixed prefix, the four-digit year of gﾈﾝﾄﾞ and .pdf.
        ' Handlers ending in N insert N before the underscore, so K020201F_ becomes K020201FN_.
        If 処理6.Checked = True Then
            '計算式
            Call Window_Open("PDF/K020201F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

        End If
' Target of the lock jump. No code follows it, so the jump simply ends the handler.
W_END:

    End Sub

    ''' <summary>
    ''' Same flow as 様02_2F1_Click, using slot 25 (5 + 20) and KIB前 keys ending in N. It differs in
    ''' its update method 基022F1続更, its redirect page, print setting 12, CSV code K22F1Z and PDF
    ''' prefix K020201FN.
    ''' </summary>
    Protected Sub 様02_2F1N_Click(sender As Object, e As EventArgs) Handles 様02_2F1N.Click

        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            '入力、更新
            '１月に前年度管内最終があればロック（前年度管内があればロック）
            If g有無f(25) = 0 And gLock = 1 Then 'ロック中は更新廻らない 前年度管内があればロック
                ' Same exit as the base sheet, but tested on slot 25, so locking follows this
                ' sheet's own g有無f entry.
                GoTo W_END
            End If

            '選択されていれば前段を更新 + 保険者を更新

            If g選択f(25) = 1 And g有無f(25) = 0 Then
                mae.Open()

                mae.KIB前("様式22HF1N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.KIB前("様式22HF12N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.KIB前("様式22HF13N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.Close()

            End If
            '５月時に該当保険者を前年度兼用
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ '002A
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ '002A
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ '002A
                ' The base sheet calls 基022F1更. This handler calls the 続 variant with the same 0
                ' argument, after the same three key assignments.
                kou.基022F1続更(0) 'L_ID3317 最終
                kou.Close()
            End If
            Response.Redirect("基022F1続画.aspx")
        End If
        If 処理4.Checked = True Then
            '印刷・出力
            Call PriSelSet(12)     '年月日記入欄制御 2017/01/06
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その１）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その１）続き）", "")

            Call Prs_状況Set()  '状態セット

        End If
        If 処理5.Checked = True Then
            'CSV
            Call CSVFILE_NAME_SET(Mn.複保F, "K22F1Z", "様式第２－２号附表（その１）続き", "基様2-2附(1)続.csv") 'CSVファイル名をサーバーへ渡す 2016/02/29

        End If
        If 処理6.Checked = True Then
            '計算式
            Call Window_Open("PDF/K020201FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

        End If
W_END:

    End Sub

    ''' <summary>
    ''' Same flow for the 2-2 sheet 3, using slot 7. It makes only two KIB前 calls (keys 様式22HF3 and
    ''' 様式22HF32), then uses update 基022F3更, print setting 13, CSV code K22F3 and PDF prefix
    ''' K020203F.
    ''' </summary>
    Protected Sub 様02_2F3_Click(sender As Object, e As EventArgs) Handles 様02_2F3.Click

        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            '入力、更新
            '１月に前年度管内最終があればロック（前年度管内があればロック）
            If g有無f(7) = 0 And gLock = 1 Then 'ロック中は更新廻らない 前年度管内があればロック
                GoTo W_END
            End If

            '選択されていれば前段を更新 + 保険者を更新

            If g選択f(7) = 1 And g有無f(7) = 0 Then
                ' Only two keys here, where sheets 1 and 4 of form 2-2 use three. The closing
                ' Close must stay after the last KIB前 call.
                mae.Open()

                mae.KIB前("様式22HF3", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.KIB前("様式22HF32", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.Close()

            End If
            '５月時に該当保険者を前年度兼用
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ '002A
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ '002A
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ '002A
                kou.基022F3更(0) 'L_ID3318 3F
                kou.Close()
            End If
            Response.Redirect("基022F3画.aspx")
        End If
        If 処理4.Checked = True Then
            '印刷・出力
            Call PriSelSet(13)     '年月日記入欄制御 2017/01/06
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その３）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その３））", "")

            Call Prs_状況Set()  '状態セット

        End If
        If 処理5.Checked = True Then
            'CSV
            Call CSVFILE_NAME_SET(Mn.複保F, "K22F3", "様式第２－２号附表（その３）", "基様2-2附(3).csv") 'CSVファイル名をサーバーへ渡す 2016/02/29

        End If
        If 処理6.Checked = True Then
            '計算式
            Call Window_Open("PDF/K020203F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

        End If
W_END:
    End Sub

    ''' <summary>
    ''' Continuation of 2-2 sheet 3, using slot 27 (7 + 20), N keys, update 基022F3続更, print setting
    ''' 14, CSV code K22F3Z and PDF prefix K020203FN.
    ''' </summary>
    Protected Sub 様02_2F3N_Click(sender As Object, e As EventArgs) Handles 様02_2F3N.Click

        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            '入力、更新
            '１月に前年度管内最終があればロック（前年度管内があればロック）
            If g有無f(27) = 0 And gLock = 1 Then 'ロック中は更新廻らない 前年度管内があればロック
                GoTo W_END
            End If

            '選択されていれば前段を更新 + 保険者を更新
            If g選択f(27) = 1 And g有無f(27) = 0 Then
                mae.Open()

                mae.KIB前("様式22HF3N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.KIB前("様式22HF32N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.Close()
            End If
            '５月時に該当保険者を前年度兼用
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ '002A
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ '002A
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ '002A
                ' Same position as the other update calls. It runs only when gLock is 0, after the
                ' key fields are set.
                kou.基022F3続更(0) '最終
                kou.Close()
            End If
            Response.Redirect("基022F3続画.aspx")
        End If
        If 処理4.Checked = True Then
            '印刷・出力
            Call PriSelSet(14)     '年月日記入欄制御 2017/01/06
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その３）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その３）続き）", "")

            Call Prs_状況Set()  '状態セット

        End If
        If 処理5.Checked = True Then
            'CSV
            Call CSVFILE_NAME_SET(Mn.複保F, "K22F3Z", "様式第２－２号附表（その３）続き", "基様2-2附(3)続.csv") 'CSVファイル名をサーバーへ渡す 2016/02/29

        End If
        If 処理6.Checked = True Then
            '計算式
            Call Window_Open("PDF/K020203FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

        End If
W_END:
    End Sub

    ''' <summary>
    ''' Same flow for the 2-2 sheet 4, using slot 8, three KIB前 keys, update 基022F4更, print setting
    ''' 15, CSV code K22F4 and PDF prefix K020204F.
    ''' </summary>
    Protected Sub 様02_2F4_Click(sender As Object, e As EventArgs) Handles 様02_2F4.Click

        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            '入力、更新
            '１月に前年度管内最終があればロック（前年度管内があればロック）
            If g有無f(8) = 0 And gLock = 1 Then 'ロック中は更新廻らない 前年度管内があればロック
                GoTo W_END
            End If

            '選択されていれば前段を更新 + 保険者を更新
            If g選択f(8) = 1 And g有無f(8) = 0 Then
                ' Runs only for a selected sheet 4 whose g有無f(8) is 0. The three keys run in the
                ' order 様式22HF4, 様式22HF42, 様式22HF43.
                mae.Open()

                mae.KIB前("様式22HF4", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.KIB前("様式22HF42", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.KIB前("様式22HF43", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.Close()

            End If
            '５月時に該当保険者を前年度兼用
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ '002A
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ '002A
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ '002A
                kou.基022F4更(0) 'L_ID3319 4F
                kou.Close()
            End If

            Response.Redirect("基022F4画.aspx")
        End If
        If 処理4.Checked = True Then
            '印刷・出力
            Call PriSelSet(15)     '年月日記入欄制御 2017/01/06
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その４）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その４））", "")

            Call Prs_状況Set()  '状態セット

        End If
        If 処理5.Checked = True Then
            'CSV
            Call CSVFILE_NAME_SET(Mn.複保F, "K22F4", "様式第２－２号附表（その４）", "基様2-2附(4).csv") 'CSVファイル名をサーバーへ渡す 2016/02/29

        End If
        If 処理6.Checked = True Then
            '計算式
            Call Window_Open("PDF/K020204F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

        End If
W_END:
    End Sub

    ''' <summary>
    ''' Continuation of 2-2 sheet 4, using slot 28 (8 + 20), N keys, update 基022F4続更, print setting
    ''' 16, CSV code K22F4Z and PDF prefix K020204FN.
    ''' </summary>
    Protected Sub 様02_2F4N_Click(sender As Object, e As EventArgs) Handles 様02_2F4N.Click

        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            '入力、更新
            '１月に前年度管内最終があればロック（前年度管内があればロック）
            If g有無f(28) = 0 And gLock = 1 Then 'ロック中は更新廻らない 前年度管内があればロック
                GoTo W_END
            End If

            '選択されていれば前段を更新 + 保険者を更新
            If g選択f(28) = 1 And g有無f(28) = 0 Then
                mae.Open()

                mae.KIB前("様式22HF4N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.KIB前("様式22HF42N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.KIB前("様式22HF43N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.Close()

            End If
            '５月時に該当保険者を前年度兼用
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ '002A
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ '002A
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ '002A
                kou.基022F4続更(0) 'L_ID3320 最終
                kou.Close()
            End If
            Response.Redirect("基022F4続画.aspx")
        End If
        If 処理4.Checked = True Then
            '印刷・出力
            Call PriSelSet(16)     '年月日記入欄制御 2017/01/06
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－２号附表（その４）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－２号附表（その４）続き）", "")

            Call Prs_状況Set()  '状態セット

        End If
        If 処理5.Checked = True Then
            'CSV
            Call CSVFILE_NAME_SET(Mn.複保F, "K22F4Z", "様式第２－２号附表（その４）続き", "基様2-2附(4)続.csv") 'CSVファイル名をサーバーへ渡す 2016/02/29

        End If
        If 処理6.Checked = True Then
            '計算式
            Call Window_Open("PDF/K020204FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

        End If
W_END:
    End Sub

    ''' <summary>
    ''' Same flow for the 2-3 sheet 2, using slot 10 and a single KIB前 key 様式23HF02. Its update step
    ''' adds a 基23F2転 call before 基023F2更. It uses print setting 17, CSV code K23F2 and PDF prefix
    ''' K020302F.
    ''' </summary>
    Protected Sub 様02_3F2_Click(sender As Object, e As EventArgs) Handles 様02_3F2.Click

        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            '入力、更新
            '１月に前年度管内最終があればロック（前年度管内があればロック）
            If g有無f(10) = 0 And gLock = 1 Then 'ロック中は更新廻らない 前年度管内があればロック
                GoTo W_END
            End If

            '選択されていれば前段を更新 + 保険者を更新
            If g選択f(10) = 1 And g有無f(10) = 0 Then
                mae.Open()

                mae.KIB前("様式23HF02", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.Close()

            End If
            '５月時に該当保険者を前年度兼用
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ '002A
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ '002A
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ '002A
                ' Called after the key fields are set and before the update, inside the same
                ' Open/Close pair. Among these handlers, only this sheet and its continuation have
                ' a call between the assignments and the update.
                kou.基23F2転() '002A
                kou.基023F2更(0) 'L_ID3323
                kou.Close()
            End If
            Response.Redirect("基023F2画.aspx")
        End If
        If 処理4.Checked = True Then
            '印刷・出力
            Call PriSelSet(17)     '年月日記入欄制御 2017/01/06
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その２）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その２））", "")

            Call Prs_状況Set()  '状態セット

        End If
        If 処理5.Checked = True Then
            'CSV
            Call CSVFILE_NAME_SET(Mn.複保F, "K23F2", "様式第２－３号附表（その２）", "基様2-3附(2).csv") 'CSVファイル名をサーバーへ渡す 2016/02/29

        End If
        If 処理6.Checked = True Then
            '計算式
            Call Window_Open("PDF/K020302F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

        End If
W_END:

    End Sub

    ''' <summary>
    ''' Continuation of 2-3 sheet 2, using slot 30 (10 + 20) and the single key 様式23HF02N. It calls
    ''' 基23F2続転 before 基023F2続更, then uses print setting 18, CSV code K23F2Z and PDF prefix
    ''' K020302FN.
    ''' </summary>
    Protected Sub 様02_3F2N_Click(sender As Object, e As EventArgs) Handles 様02_3F2N.Click

        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            '入力、更新
            '１月に前年度管内最終があればロック（前年度管内があればロック）
            If g有無f(30) = 0 And gLock = 1 Then 'ロック中は更新廻らない 前年度管内があればロック
                GoTo W_END
            End If

            '選択されていれば前段を更新 + 保険者を更新
            If g選択f(30) = 1 And g有無f(30) = 0 Then
                mae.Open()

                mae.KIB前("様式23HF02N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.Close()

            End If
            '５月時に該当保険者を前年度兼用
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ '002A
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ '002A
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ '002A
                ' Keeps the base sheet's order: the 転 call first, then the 更 call, both after the
                ' key assignments.
                kou.基23F2続転() '002A
                kou.基023F2続更(0) '最終
                kou.Close()
            End If
            Response.Redirect("基023F2続画.aspx")
        End If
        If 処理4.Checked = True Then
            '印刷・出力
            Call PriSelSet(18)     '年月日記入欄制御 2017/01/06
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その２）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その２）続き）", "")

            Call Prs_状況Set()  '状態セット

        End If
        If 処理5.Checked = True Then
            'CSV
            Call CSVFILE_NAME_SET(Mn.複保F, "K23F2Z", "様式第２－３号附表（その２）続き", "基様2-3附(2)続.csv") 'CSVファイル名をサーバーへ渡す 2016/02/29

        End If
        If 処理6.Checked = True Then
            '計算式
            Call Window_Open("PDF/K020302FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

        End If
W_END:

    End Sub

    ''' <summary>
    ''' Same flow for the 2-3 sheet 1, using slot 9 and keys 様式23HF01 and 様式23HF012. It uses update
    ''' 基023F1更, print setting 19, CSV code K23F1 and PDF prefix K020301F. Unlike sheet 2, it has no
    ''' 転 call.
    ''' </summary>
    Protected Sub 様02_3F1_Click(sender As Object, e As EventArgs) Handles 様02_3F1.Click

        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            '入力、更新
            '１月に前年度管内最終があればロック（前年度管内があればロック）
            If g有無f(9) = 0 And gLock = 1 Then 'ロック中は更新廻らない 前年度管内があればロック
                ' Exits on slot 9. The slot numbers follow the sheet, not the order of handlers in
                ' this class: sheet 1 uses 9 and sheet 2 uses 10.
                GoTo W_END
            End If

            '選択されていれば前段を更新 + 保険者を更新
            If g選択f(9) = 1 And g有無f(9) = 0 Then
                mae.Open()

                mae.KIB前("様式23HF01", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.KIB前("様式23HF012", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.Close()

            End If
            '５月時に該当保険者を前年度兼用
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ '002A
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ '002A
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ '002A
                kou.基023F1更(0) 'L_ID3322 3F1
                kou.Close()
            End If
            Response.Redirect("基023F1画.aspx")
        End If
        If 処理4.Checked = True Then
            '印刷・出力
            Call PriSelSet(19)     '年月日記入欄制御 2017/01/06
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その１）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その１））", "")

            Call Prs_状況Set()  '状態セット

        End If
        If 処理5.Checked = True Then
            'CSV
            Call CSVFILE_NAME_SET(Mn.複保F, "K23F1", "様式第２－３号附表（その１）", "基様2-3附(1).csv") 'CSVファイル名をサーバーへ渡す 2016/02/29

        End If
        If 処理6.Checked = True Then
            '計算式
            Call Window_Open("PDF/K020301F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

        End If
W_END:

    End Sub

    ''' <summary>
    ''' Continuation of 2-3 sheet 1, using slot 29 (9 + 20), N keys, update 基023F1続更, print setting
    ''' 20, CSV code K23F1Z and PDF prefix K020301FN.
    ''' </summary>
    Protected Sub 様02_3F1N_Click(sender As Object, e As EventArgs) Handles 様02_3F1N.Click

        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            '入力、更新
            '１月に前年度管内最終があればロック（前年度管内があればロック）
            If g有無f(29) = 0 And gLock = 1 Then 'ロック中は更新廻らない 前年度管内があればロック
                GoTo W_END
            End If

            '選択されていれば前段を更新 + 保険者を更新
            If g選択f(29) = 1 And g有無f(29) = 0 Then
                mae.Open()

                mae.KIB前("様式23HF01N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.KIB前("様式23HF012N", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.Close()

            End If
            '５月時に該当保険者を前年度兼用
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ '002A
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ '002A
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ '002A
                ' Called with 0 like every other update here, and only when gLock is 0.
                kou.基023F1続更(0) '23F1最終
                kou.Close()
            End If
            Response.Redirect("基023F1続画.aspx")
        End If
        If 処理4.Checked = True Then
            '印刷・出力
            Call PriSelSet(20)     '年月日記入欄制御 2017/01/06
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その１）続き印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その１）続き）", "")

            Call Prs_状況Set()  '状態セット

        End If
        If 処理5.Checked = True Then
            'CSV
            Call CSVFILE_NAME_SET(Mn.複保F, "K23F1Z", "様式第２－３号附表（その１）続き", "基様2-3附(1)続.csv") 'CSVファイル名をサーバーへ渡す 2016/02/29

        End If
        If 処理6.Checked = True Then
            '計算式
            Call Window_Open("PDF/K020301FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

        End If
W_END:

    End Sub

    ''' <summary>
    ''' Same flow for the 2-3 sheet 3, using slot 11 and the single key 様式23HF03. It uses update
    ''' 基023F3更, print setting 21, CSV code K23F3 and PDF prefix K020303F. No N handler for this
    ''' sheet appears in this class.
    ''' </summary>
    Protected Sub 様02_3F3_Click(sender As Object, e As EventArgs) Handles 様02_3F3.Click

        Call Prs_処理Ctrl()

        If 処理2.Checked = True Then
            '入力、更新
            '１月に前年度管内最終があればロック（前年度管内があればロック）
            If g有無f(11) = 0 And gLock = 1 Then 'ロック中は更新廻らない 前年度管内があればロック
                GoTo W_END
            End If

            '選択されていれば前段を更新 + 保険者を更新
            If g選択f(11) = 1 And g有無f(11) = 0 Then
                mae.Open()

                ' One key, as for sheet 2 of this form. It runs only when g選択f(11) is 1 and
                ' g有無f(11) is 0.
                mae.KIB前("様式23HF03", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F

                mae.Close()

            End If
            '５月時に該当保険者を前年度兼用
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ '002A
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ '002A
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ '002A
                ' Runs only when gLock is 0, after Open and the three key assignments, and before
                ' Close.
                kou.基023F3更(0) 'L_ID3321 3F3
                kou.Close()
            End If
            ' Ends the response, so the print, CSV and formula checks below apply only when 処理2 is
            ' not checked.
            Response.Redirect("基023F3画.aspx")
        End If
        If 処理4.Checked = True Then
            '印刷・出力
            Call PriSelSet(21)     '年月日記入欄制御 2017/01/06
            Call Window_Open("KPRINT.aspx?P=K", "様式第２－３号附表（その３）印刷")
            kan.基S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, 1, EdHcd市) '001F
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "印刷処理（様式第２－３号附表（その３））", "")

            Call Prs_状況Set()  '状態セット

        End If
        If 処理5.Checked = True Then
            'CSV
            Call CSVFILE_NAME_SET(Mn.複保F, "K23F3", "様式第２－３号附表（その３）", "基様2-3附(3).csv") 'CSVファイル名をサーバーへ渡す 2016/02/29

        End If
        ' With gﾈﾝﾄﾞ formatted as yyyy, the path is PDF/K020303F_ followed by that four-digit year
        ' and .pdf.
        If 処理6.Checked = True Then
            '計算式
            Call Window_Open("PDF/K020303F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

        End If
W_END:
    End Sub

End Class
