' Sets browser-side confirmation prompts on the page's output buttons and copies the page's option
' selections into session state. Prs_ClientCtrl first clears OnClientClick on every form button
' and on 一括処理, so no stale prompt survives. It then assigns confirm() scripts according to which
' of 処理3, 処理4 and 処理5 is checked; when confirm returns false the click's postback is cancelled.
' The 処理4 check runs after the 処理3 check, so 処理4's message replaces 処理3's if both are checked, and
' the form buttons prompt only while 処理5 is checked. Prs_処理Ctrl writes flags into Mn and fields
' into pm, then stores them under the session keys "基menu2" and "Param"; both objects must already
' exist when it runs.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基menu2
    Inherits System.Web.UI.Page
    '共通クラス

    Private Sub Prs_ClientCtrl()
        '印刷ボタンコントロール
        '帳票出力
        様02_1F2.OnClientClick = ""
        様02_1F2N.OnClientClick = ""
        様02_1F1.OnClientClick = ""
        様02_1F1N.OnClientClick = ""
        様02_1F3.OnClientClick = ""
        様02_1F3N.OnClientClick = ""
        様02_1F4.OnClientClick = ""
        様02_1F4N.OnClientClick = ""
        様02_2F2.OnClientClick = ""
        様02_2F2N.OnClientClick = ""
        様02_2F1.OnClientClick = ""
        様02_2F1N.OnClientClick = ""
        様02_2F3.OnClientClick = ""
        様02_2F3N.OnClientClick = ""
        様02_2F4.OnClientClick = ""
        様02_2F4N.OnClientClick = ""
        様02_3F2.OnClientClick = ""
        様02_3F2N.OnClientClick = ""
        様02_3F1.OnClientClick = ""
        様02_3F1N.OnClientClick = ""
        様02_3F3.OnClientClick = ""
        様02_3F3N.OnClientClick = ""
        様02_3F4.OnClientClick = ""
        様02_3F4N.OnClientClick = ""
        様02_4F2.OnClientClick = ""
        様02_4F2N.OnClientClick = ""
        様02_4F1.OnClientClick = ""
        様02_4F1N.OnClientClick = ""
        様02_4F3.OnClientClick = ""
        様02_4F3N.OnClientClick = ""
        様02_4F4.OnClientClick = ""
        様02_4F4N.OnClientClick = ""
        様02_5F1.OnClientClick = ""
        様02_5F1N.OnClientClick = ""
        様02_5F2.OnClientClick = ""
        様02_1.OnClientClick = ""
        様02_2.OnClientClick = ""
        様02_3.OnClientClick = ""
        様02_4.OnClientClick = ""
        様02_5.OnClientClick = ""
        様01.OnClientClick = ""
        様03.OnClientClick = ""
        '一括処理
        一括処理.OnClientClick = ""

        'チェック処理
        If 処理3.Checked Then
            一括処理.OnClientClick = "return confirm('一括チェック処理を行いますか？');"
        End If

        '印刷
        If 処理4.Checked Then
            ' SelStatus chooses between the two wordings: True gives the selective-print prompt,
            ' False gives the bulk-print prompt. Either way the prompt lands on 一括処理 and
            ' overwrites any 処理3 prompt set above.
            If SelStatus() Then
                一括処理.OnClientClick = "return confirm('選択印刷処理を行いますか？');"
            Else
                一括処理.OnClientClick = "return confirm('一括印刷処理を行いますか？');"
            End If
        End If

        'ＣＳＶ出力
        If 処理5.Checked Then
            '別表
            '様式第２－１号附表（その２）
            様02_1F2.OnClientClick = "return confirm('「様式第２－１号附表（その２）」のＣＳＶ出力を行いますか？');"
            '様式第２－１号附表（その２）続き
            様02_1F2N.OnClientClick = "return confirm('「様式第２－１号附表（その２）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－１号附表（その１）
            様02_1F1.OnClientClick = "return confirm('「様式第２－１号附表（その１）」のＣＳＶ出力を行いますか？');"
            '様式第２－１号附表（その１）続き
            様02_1F1N.OnClientClick = "return confirm('「様式第２－１号附表（その１）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－１号附表（その３）
            様02_1F3.OnClientClick = "return confirm('「様式第２－１号附表（その３）」のＣＳＶ出力を行いますか？');"
            '様式第２－１号附表（その３）続き
            様02_1F3N.OnClientClick = "return confirm('「様式第２－１号附表（その３）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－１号附表（その４）
            様02_1F4.OnClientClick = "return confirm('「様式第２－１号附表（その４）」のＣＳＶ出力を行いますか？');"
            '様式第２－１号附表（その４）続き
            様02_1F4N.OnClientClick = "return confirm('「様式第２－１号附表（その４）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－２号附表（その２）
            様02_2F2.OnClientClick = "return confirm('「様式第２－２号附表（その２）」のＣＳＶ出力を行いますか？');"
            '様式第２－２号附表（その２）続き
            様02_2F2N.OnClientClick = "return confirm('「様式第２－２号附表（その２）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－２号附表（その１）
            様02_2F1.OnClientClick = "return confirm('「様式第２－２号附表（その１）」のＣＳＶ出力を行いますか？');"
            '様式第２－２号附表（その１）続き
            様02_2F1N.OnClientClick = "return confirm('「様式第２－２号附表（その１）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－２号附表（その３）
            様02_2F3.OnClientClick = "return confirm('「様式第２－２号附表（その３）」のＣＳＶ出力を行いますか？');"
            '様式第２－２号附表（その３）続き
            様02_2F3N.OnClientClick = "return confirm('「様式第２－２号附表（その３）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－２号附表（その４）
            様02_2F4.OnClientClick = "return confirm('「様式第２－２号附表（その４）」のＣＳＶ出力を行いますか？');"
            '様式第２－２号附表（その４）続き
            様02_2F4N.OnClientClick = "return confirm('「様式第２－２号附表（その４）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－３号附表（その２）
            様02_3F2.OnClientClick = "return confirm('「様式第２－３号附表（その２）」のＣＳＶ出力を行いますか？');"
            '様式第２－３号附表（その２）続き
            様02_3F2N.OnClientClick = "return confirm('「様式第２－３号附表（その２）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－３号附表（その１）
            様02_3F1.OnClientClick = "return confirm('「様式第２－３号附表（その１）」のＣＳＶ出力を行いますか？');"
            '様式第２－３号附表（その１）続き
            様02_3F1N.OnClientClick = "return confirm('「様式第２－３号附表（その１）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－３号附表（その３）
            様02_3F3.OnClientClick = "return confirm('「様式第２－３号附表（その３）」のＣＳＶ出力を行いますか？');"
            '様式第２－３号附表（その３）続き
            様02_3F3N.OnClientClick = "return confirm('「様式第２－３号附表（その３）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－３号附表（その４）
            様02_3F4.OnClientClick = "return confirm('「様式第２－３号附表（その４）」のＣＳＶ出力を行いますか？');"
            '様式第２－３号附表（その４）続き
            様02_3F4N.OnClientClick = "return confirm('「様式第２－３号附表（その４）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－４号附表（その２）
            様02_4F2.OnClientClick = "return confirm('「様式第２－４号附表（その２）」のＣＳＶ出力を行いますか？');"
            '様式第２－４号附表（その２）続き
            様02_4F2N.OnClientClick = "return confirm('「様式第２－４号附表（その２）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－４号附表（その１）
            様02_4F1.OnClientClick = "return confirm('「様式第２－４号附表（その１）」のＣＳＶ出力を行いますか？');"
            '様式第２－４号附表（その１）続き
            様02_4F1N.OnClientClick = "return confirm('「様式第２－４号附表（その１）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－４号附表（その３）
            様02_4F3.OnClientClick = "return confirm('「様式第２－４号附表（その３）」のＣＳＶ出力を行いますか？');"
            '様式第２－４号附表（その３）続き
            様02_4F3N.OnClientClick = "return confirm('「様式第２－４号附表（その３）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－４号附表（その４）
            様02_4F4.OnClientClick = "return confirm('「様式第２－４号附表（その４）」のＣＳＶ出力を行いますか？');"
            '様式第２－４号附表（その４）続き
            様02_4F4N.OnClientClick = "return confirm('「様式第２－４号附表（その４）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－５号附表（その１）
            様02_5F1.OnClientClick = "return confirm('「様式第２－５号附表（その１）」のＣＳＶ出力を行いますか？');"
            '様式第２－５号附表（その１）続き
            様02_5F1N.OnClientClick = "return confirm('「様式第２－５号附表（その１）続き」のＣＳＶ出力を行いますか？');"
            '様式第２－５号附表（その２）
            様02_5F2.OnClientClick = "return confirm('「様式第２－５号附表（その２）」のＣＳＶ出力を行いますか？');"
            '様式
            様02_1.OnClientClick = "return confirm('「様式第２－１号」のＣＳＶ出力を行いますか？');"
            様02_2.OnClientClick = "return confirm('「様式第２－２号」のＣＳＶ出力を行いますか？');"
            様02_3.OnClientClick = "return confirm('「様式第２－３号」のＣＳＶ出力を行いますか？');"
            様02_4.OnClientClick = "return confirm('「様式第２－４号」のＣＳＶ出力を行いますか？');"
            様02_5.OnClientClick = "return confirm('「様式第２－５号」のＣＳＶ出力を行いますか？');"
            様01.OnClientClick = "return confirm('「様式第２」のＣＳＶ出力を行いますか？');"
            様03.OnClientClick = "return confirm('「様式第７」のＣＳＶ出力を行いますか？');"
        End If
    End Sub

    'オプション処理コントロール
    Private Sub Prs_処理Ctrl()
        'フラグ初期化
        If 処理2.Checked Or 処理3.Checked Then
            ' 再設F is 1 when 処理2 or 処理3 is checked and 0 otherwise. Both branches assign it, so it
            ' never keeps a value from an earlier call.
            Mn.再設F = 1
        Else
            Mn.再設F = 0
        End If

        ' These Ifs have no Else and are checked in order 1 to 6, so the last checked option wins.
        ' For example, 処理2 and 処理5 both checked leaves 処理F = 5. If none is checked, 処理F keeps
        ' whatever value it already had.
        If 処理1.Checked Then
            Mn.処理F = 1
        End If
        If 処理2.Checked Then
            Mn.処理F = 2
        End If
        If 処理3.Checked Then
            Mn.処理F = 3
        End If
        If 処理4.Checked Then
            Mn.処理F = 4
        End If
        If 処理5.Checked Then
            Mn.処理F = 5
        End If
        If 処理6.Checked Then
            Mn.処理F = 6
        End If
        ' 複保F is assigned in both branches, so it always mirrors the 複保 checkbox.
        If 複保.Checked Then
            Mn.複保F = 1
        Else
            Mn.複保F = 0
        End If

        ' If 選択数 is 0 or less the loop body never runs and 選択F is not resized.
        For i = 1 To 選択数
            ' Growing the array to upper bound i on each pass keeps entries 1 to i-1 and leaves
            ' index 0 unused. The final upper bound equals 選択数, so an array that was larger before
            ' is shrunk. For 選択数 = 3 the bound ends at 3, with entries 1 to 3 filled.
            ReDim Preserve Mn.選択F(i)
            ' The control ID is "SEL_" plus i padded to three digits, e.g. i = 7 gives "SEL_007".
            ' Each ID from 1 to 選択数 must resolve to a CheckBox: a control of another type makes
            ' DirectCast throw, and a missing one yields Nothing, which makes .Checked throw.
            Mn.選択F(i) = IIf(DirectCast(Me.Page.FindControl("SEL_" & i.ToString("000")), CheckBox).Checked = True, 1, 0)
        Next

        ' Mn is saved to session only after all its flags and 選択F are filled, so the stored object
        ' carries this request's complete selection.
        Session("基menu2") = Mn

        ' gikbn1 is 1 only when 処理4 and 複保 are both checked. Any other combination, including 複保
        ' alone, gives 0.
        If 処理4.Checked And 複保.Checked Then
            pm.gikbn1 = 1
        Else
            pm.gikbn1 = 0
        End If
        ' gmenu records this page's file name in pm.
        pm.gmenu = "基menu2.aspx"
        ' The remaining numeric and string fields are reset here, so values left in pm from an
        ' earlier use are not carried over.
        pm.gikbn2 = 0
        pm.gikbn3 = 0
        pm.gskbn1 = ""
        pm.gskbn2 = ""
        pm.gskbn3 = ""

        ' pm is saved under "Param" after every field is set, so the session holds the finished
        ' values.
        Session("Param") = pm
    End Sub

End Class
