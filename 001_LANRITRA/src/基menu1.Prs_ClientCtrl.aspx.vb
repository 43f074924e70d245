' Sets up this page's buttons and saves the user's chosen options. Prs_ClientCtrl decides which
' buttons show a browser confirm prompt, based on which processing option is checked. Prs_処理Ctrl
' copies the processing mode, flags and per-row SEL_ checkbox states into Mn and pm, then stores
' them in Session under "基menu1" and "Param". Both routines read the same 処理1–処理6 and 複保 controls,
' so they act on the same choice.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Public Class 基menu1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Every listed button's OnClientClick is first set to an empty string, and prompts are then
    ''' attached only for the checked option, so no prompt from an earlier postback survives once
    ''' its option is unchecked.
    ''' </summary>
    Private Sub Prs_ClientCtrl()

        Me.様02_1F2.OnClientClick = ""
        Me.様02_1F2N.OnClientClick = ""
        Me.様02_1F1.OnClientClick = ""
        Me.様02_1F1N.OnClientClick = ""
        Me.様02_1F3.OnClientClick = ""
        Me.様02_1F3N.OnClientClick = ""
        Me.様02_1F4.OnClientClick = ""
        Me.様02_1F4N.OnClientClick = ""
        Me.様02_2F2.OnClientClick = ""
        Me.様02_2F2N.OnClientClick = ""
        Me.様02_2F1.OnClientClick = ""
        Me.様02_2F1N.OnClientClick = ""
        Me.様02_2F3.OnClientClick = ""
        Me.様02_2F3N.OnClientClick = ""
        Me.様02_2F4.OnClientClick = ""
        Me.様02_2F4N.OnClientClick = ""
        Me.様02_3F2.OnClientClick = ""
        Me.様02_3F2N.OnClientClick = ""
        Me.様02_3F1.OnClientClick = ""
        Me.様02_3F1N.OnClientClick = ""
        Me.様02_3F3.OnClientClick = ""
        Me.様02_3F3N.OnClientClick = ""
        Me.様02_3F4.OnClientClick = ""
        Me.様02_3F4N.OnClientClick = ""
        Me.様02_4F2.OnClientClick = ""
        Me.様02_4F2N.OnClientClick = ""
        Me.様02_4F1.OnClientClick = ""
        Me.様02_4F1N.OnClientClick = ""
        Me.様02_4F3.OnClientClick = ""
        Me.様02_4F3N.OnClientClick = ""
        Me.様02_4F4.OnClientClick = ""
        Me.様02_4F4N.OnClientClick = ""
        Me.様02_5F1.OnClientClick = ""
        Me.様02_5F1N.OnClientClick = ""
        Me.様02_5F2.OnClientClick = ""

        Me.様02_1.OnClientClick = ""
        Me.様02_2.OnClientClick = ""
        Me.様02_3.OnClientClick = ""
        Me.様02_4.OnClientClick = ""
        Me.様02_5.OnClientClick = ""
        Me.様01.OnClientClick = ""
        Me.様03.OnClientClick = ""

        ' 一括処理 is cleared here, and only the 処理3 and 処理4 checks below give it a prompt.
        Me.一括処理.OnClientClick = ""

        If Me.処理3.Checked = True Then
            ' The script returns the confirm() result, so pressing Cancel returns false and the
            ' button does not post back.
            Me.一括処理.OnClientClick = "return confirm('一括チェック処理を行いますか？');"
        End If

        ' This check runs after the 処理3 check and assigns the same button, so if both were checked
        ' the 処理4 wording would be the one left.
        If Me.処理4.Checked = True Then
            ' SelStatus only chooses between the selection-print and bulk-print wording; the
            ' button that gets the prompt is the same either way.
            If SelStatus() = True Then
                Me.一括処理.OnClientClick = "return confirm('選択印刷処理を行いますか？');"
            Else
                Me.一括処理.OnClientClick = "return confirm('一括印刷処理を行いますか？');"
            End If
        End If

        ' Only under 処理5 do these form buttons get a CSV-output prompt; under any other option
        ' they keep the empty handler and post back with no dialog.
        If Me.処理5.Checked = True Then
            Me.様02_1F2.OnClientClick = "return confirm('「様式第２－１号附表（その２）」のＣＳＶ出力を行いますか？');"
            Me.様02_1F2N.OnClientClick = "return confirm('「様式第２－１号附表（その２）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_1F1.OnClientClick = "return confirm('「様式第２－１号附表（その１）」のＣＳＶ出力を行いますか？');"
            Me.様02_1F1N.OnClientClick = "return confirm('「様式第２－１号附表（その１）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_1F3.OnClientClick = "return confirm('「様式第２－１号附表（その３）」のＣＳＶ出力を行いますか？');"
            Me.様02_1F3N.OnClientClick = "return confirm('「様式第２－１号附表（その３）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_1F4.OnClientClick = "return confirm('「様式第２－１号附表（その４）」のＣＳＶ出力を行いますか？');"
            Me.様02_1F4N.OnClientClick = "return confirm('「様式第２－１号附表（その４）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_2F2.OnClientClick = "return confirm('「様式第２－２号附表（その２）」のＣＳＶ出力を行いますか？');"
            Me.様02_2F2N.OnClientClick = "return confirm('「様式第２－２号附表（その２）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_2F1.OnClientClick = "return confirm('「様式第２－２号附表（その１）」のＣＳＶ出力を行いますか？');"
            Me.様02_2F1N.OnClientClick = "return confirm('「様式第２－２号附表（その１）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_2F3.OnClientClick = "return confirm('「様式第２－２号附表（その３）」のＣＳＶ出力を行いますか？');"
            Me.様02_2F3N.OnClientClick = "return confirm('「様式第２－２号附表（その３）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_2F4.OnClientClick = "return confirm('「様式第２－２号附表（その４）」のＣＳＶ出力を行いますか？');"
            Me.様02_2F4N.OnClientClick = "return confirm('「様式第２－２号附表（その４）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_3F2.OnClientClick = "return confirm('「様式第２－３号附表（その２）」のＣＳＶ出力を行いますか？');"
            Me.様02_3F2N.OnClientClick = "return confirm('「様式第２－３号附表（その２）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_3F1.OnClientClick = "return confirm('「様式第２－３号附表（その１）」のＣＳＶ出力を行いますか？');"
            Me.様02_3F1N.OnClientClick = "return confirm('「様式第２－３号附表（その１）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_3F3.OnClientClick = "return confirm('「様式第２－３号附表（その３）」のＣＳＶ出力を行いますか？');"
            Me.様02_3F3N.OnClientClick = "return confirm('「様式第２－３号附表（その３）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_3F4.OnClientClick = "return confirm('「様式第２－３号附表（その４）」のＣＳＶ出力を行いますか？');"
            Me.様02_3F4N.OnClientClick = "return confirm('「様式第２－３号附表（その４）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_4F2.OnClientClick = "return confirm('「様式第２－４号附表（その２）」のＣＳＶ出力を行いますか？');"
            Me.様02_4F2N.OnClientClick = "return confirm('「様式第２－４号附表（その２）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_4F1.OnClientClick = "return confirm('「様式第２－４号附表（その１）」のＣＳＶ出力を行いますか？');"
            Me.様02_4F1N.OnClientClick = "return confirm('「様式第２－４号附表（その１）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_4F3.OnClientClick = "return confirm('「様式第２－４号附表（その３）」のＣＳＶ出力を行いますか？');"
            Me.様02_4F3N.OnClientClick = "return confirm('「様式第２－４号附表（その３）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_4F4.OnClientClick = "return confirm('「様式第２－４号附表（その４）」のＣＳＶ出力を行いますか？');"
            Me.様02_4F4N.OnClientClick = "return confirm('「様式第２－４号附表（その４）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_5F1.OnClientClick = "return confirm('「様式第２－５号附表（その１）」のＣＳＶ出力を行いますか？');"
            Me.様02_5F1N.OnClientClick = "return confirm('「様式第２－５号附表（その１）続き」のＣＳＶ出力を行いますか？');"
            Me.様02_5F2.OnClientClick = "return confirm('「様式第２－５号附表（その２）」のＣＳＶ出力を行いますか？');"

            ' The main form buttons get the same kind of per-button CSV prompt as the annex
            ' buttons above.
            Me.様02_1.OnClientClick = "return confirm('「様式第２－１号」のＣＳＶ出力を行いますか？');"
            Me.様02_2.OnClientClick = "return confirm('「様式第２－２号」のＣＳＶ出力を行いますか？');"
            Me.様02_3.OnClientClick = "return confirm('「様式第２－３号」のＣＳＶ出力を行いますか？');"
            Me.様02_4.OnClientClick = "return confirm('「様式第２－４号」のＣＳＶ出力を行いますか？');"
            Me.様02_5.OnClientClick = "return confirm('「様式第２－５号」のＣＳＶ出力を行いますか？');"
            Me.様01.OnClientClick = "return confirm('「様式第２」のＣＳＶ出力を行いますか？');"
            Me.様03.OnClientClick = "return confirm('「様式第７」のＣＳＶ出力を行いますか？');"

        End If

    End Sub

    ''' <summary>
    ''' Nothing is returned; the results are written into Mn and pm, and each is then put in
    ''' Session.
    ''' </summary>
    Private Sub Prs_処理Ctrl()

        ' 再設F is 1 when either 処理2 or 処理3 is checked, otherwise 0.
        If Me.処理2.Checked = True Or Me.処理3.Checked = True Then
            Mn.再設F = 1
        Else
            Mn.再設F = 0
        End If

        ' Each check overwrites 処理F, so if several were checked the highest number wins; if none
        ' is checked, 処理F keeps its previous value.
        If Me.処理1.Checked = True Then Mn.処理F = 1
        If Me.処理2.Checked = True Then Mn.処理F = 2
        If Me.処理3.Checked = True Then Mn.処理F = 3
        If Me.処理4.Checked = True Then Mn.処理F = 4
        If Me.処理5.Checked = True Then Mn.処理F = 5
        If Me.処理6.Checked = True Then Mn.処理F = 6

        If Me.複保.Checked = True Then
            Mn.複保F = 1
        Else
            Mn.複保F = 0
        End If

        ' The loop runs i from 1 to 選択数, and ReDim Preserve grows 選択F so index i exists while
        ' keeping earlier entries; index 0 is never written here. For example, 選択数 = 3 leaves
        ' slots 1 to 3 filled from SEL_001 to SEL_003, and 選択数 of 0 skips the loop.
        For i = 1 To 選択数
            ReDim Preserve Mn.選択F(i)
            ' The ID is zero-padded to three digits, so i = 7 looks up "SEL_007"; a CheckBox with
            ' each such ID must exist, because the lookup result is used directly. A checked box
            ' is stored as 1 and an unchecked one as 0.
            Mn.選択F(i) = IIf(CType(Page.FindControl("SEL_" & i.ToString("000")), CheckBox).Checked = True, 1, 0)
        Next
        ' This is stored only after the flags and every selection slot are set, so the session
        ' entry carries all of them.
        Session("基menu1") = Mn

        ' gikbn1 is 1 only when both 処理4 and 複保 are checked.
        If Me.処理4.Checked = True And Me.複保.Checked = True Then
            pm.gikbn1 = 1
        Else
            pm.gikbn1 = 0
        End If
        ' The remaining fields get fixed values on every call, so no earlier value of them reaches
        ' the "Param" session entry.
        pm.gmenu = "基menu1.aspx"
        pm.gikbn2 = 0
        pm.gikbn3 = 0
        pm.gskbn1 = ""
        pm.gskbn2 = ""
        pm.gskbn3 = ""
        Session("Param") = pm

    End Sub

End Class
