Imports System.Web
Imports System.Web.UI.WebControls

Partial Public Class 報告選択
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Holds one report row for a group. The eight flag fields hold "1" for a checked box and "0"
    ''' for an unchecked one. Blank strings come only from Initialize.
    ''' </summary>
    Structure tag_HMST
        Dim eflg() As Boolean
        Dim tcd As String       '団体コード
        Dim hcd As String       '報告コード
        Dim hnm As String       '報告名
        Dim g_add As String     '合計_件数
        Dim g_fpd As String     '合計_頻度
        Dim n_add As String     '日計_件数
        Dim n_fpd As String     '日計_頻度
        Dim h_add As String     '計画_件数
        Dim h_fpd As String     '計画_頻度
        Dim j_add As String     '実績_件数
        Dim j_fpd As String     '実績_頻度

        ''' <summary>
        ''' Resets a row to blanks. ReDim eflg(8) gives nine Boolean slots, indices 0 to 8, all
        ''' False.
        ''' </summary>
        Public Sub Initialize()
            ReDim eflg(8)

            tcd = ""            '団体コード
            hcd = ""            '報告コード
            hnm = ""            '報告名
            g_add = ""          '合計_件数
            g_fpd = ""          '合計_頻度
            n_add = ""          '日計_件数
            n_fpd = ""          '日計_頻度
            h_add = ""          '計画_件数
            h_fpd = ""          '計画_頻度
            j_add = ""          '実績_件数
            j_fpd = ""          '実績_頻度
        End Sub
    End Structure

    ''' <summary>
    ''' Copies the checkbox and label values of the page now shown into the session row array, so
    ''' edits survive a page change or a save. It returns False without touching anything when the
    ''' session holds no array.
    ''' </summary>
    Private Function GAMEN_HOZON() As Boolean
        Dim i As Integer = 0
        Dim j As Integer = 0

        GAMEN_HOZON = False
        Try
            If Session("報告選択") Is Nothing Then
                GAMEN_HOZON = False
                Exit Function
            End If
            ReDim H_BUF(240)
            For i = 0 To 240
                H_BUF(i).Initialize()
            Next
            H_BUF = CType(Session("報告選択"), tag_HMST())

            With Me
                ' Each page shows 24 rows, so page KK maps to array indices (KK-1)*24 to
                ' (KK-1)*24+23; for KK=2 that is 24 to 47. The counter j runs 1 to 24 and picks
                ' controls "01" to "24".
                Dim KK As Integer = Integer.Parse(Me.NOW_PAGE.Value)
                Dim lbl As Label
                For i = (KK - 1) * 24 To ((KK - 1) * 24) + 23
                    j = j + 1
                    With H_BUF(i)
                        '報告コード
                        lbl = DirectCast(Me.Page.FindControl("HCD" & j.ToString("00")), Label)
                        ' A blank code label leaves hcd blank, which DT_UPDATE treats as an empty
                        ' row and skips.
                        If lbl.Text <> "" Then
                            .hcd = lbl.Text
                        Else
                            .hcd = ""
                        End If

                        '報告名
                        lbl = DirectCast(Me.Page.FindControl("HNM" & j.ToString("00")), Label)
                        .hnm = lbl.Text

                        If DirectCast(Me.Page.FindControl("G_ADD" & j.ToString("00")), CheckBox).Checked = True Then
                            .g_add = "1"
                        Else
                            .g_add = "0"
                        End If

                        If DirectCast(Me.Page.FindControl("G_FPD" & j.ToString("00")), CheckBox).Checked = True Then
                            .g_fpd = "1"
                        Else
                            .g_fpd = "0"
                        End If

                        If DirectCast(Me.Page.FindControl("N_ADD" & j.ToString("00")), CheckBox).Checked = True Then
                            .n_add = "1"
                        Else
                            .n_add = "0"
                        End If

                        If DirectCast(Me.Page.FindControl("N_FPD" & j.ToString("00")), CheckBox).Checked = True Then
                            .n_fpd = "1"
                        Else
                            .n_fpd = "0"
                        End If

                        If DirectCast(Me.Page.FindControl("H_ADD" & j.ToString("00")), CheckBox).Checked = True Then
                            .h_add = "1"
                        Else
                            .h_add = "0"
                        End If

                        If DirectCast(Me.Page.FindControl("H_FPD" & j.ToString("00")), CheckBox).Checked = True Then
                            .h_fpd = "1"
                        Else
                            .h_fpd = "0"
                        End If

                        If DirectCast(Me.Page.FindControl("J_ADD" & j.ToString("00")), CheckBox).Checked = True Then
                            .j_add = "1"
                        Else
                            .j_add = "0"
                        End If

                        If DirectCast(Me.Page.FindControl("J_FPD" & j.ToString("00")), CheckBox).Checked = True Then
                            .j_fpd = "1"
                        Else
                            .j_fpd = "0"
                        End If
                    End With
                Next
            End With

            ' The old entry is removed and the updated array is added back under the same key, so
            ' later reads see the saved page.
            If Session("報告選択") IsNot Nothing Then
                Session.Remove("報告選択")
            End If
            Session.Add("報告選択", H_BUF)


            GAMEN_HOZON = True
            Exit Function
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("GAMEN_HOZON" & ex.Message, ex)
        Finally
        End Try
    End Function

    '-----------------------------------------------------------------------------------
    '   データベース登録
    '-----------------------------------------------------------------------------------
    Private Function DT_UPDATE() As Boolean
        ' Replaces all report master rows of the group in TCD_INI with the session rows, inside
        ' one transaction. On any failure it sets MSG_STR and sets MSG_KBN to "1" and returns
        ' False.
        Dim w_buf As String = ""
        Dim cn As New OdbcDbIf

        Dim wConnect As Boolean = False, wBegin As Boolean = False
        Dim i As Integer = 0
        Dim wTCD As Integer = 0

        DT_UPDATE = False
        ' Val reads leading digits, so "12a" gives 12 for the DELETE. The INSERT uses
        ' Integer.Parse on the same value, which throws on such input and ends in the Catch block.
        wTCD = CInt(Val(Me.TCD_INI.Value))

        ' Without the session array there is nothing to save, so the method stops before
        ' connecting.
        If Session("報告選択") Is Nothing Then
            MSG_STR.Value = "Session無し 登録出来ませんでした。"
            MSG_KBN.Value = "1"
            DT_UPDATE = False
            Exit Function
        End If

        Try
            cn.Connect("kokuho", "kokuho", "<password>", -1)
            ' This flag tells the Finally block whether Disconnect is needed.
            wConnect = True
            ReDim H_BUF(240)
            For i = 0 To 240
                H_BUF(i).Initialize()
            Next
            H_BUF = CType(Session("報告選択"), tag_HMST())

            cn.BeginTransaction()
            ' This flag limits rollback to a transaction that has begun and has not yet been
            ' committed.
            wBegin = True

            w_buf = ""
            ' Every existing row of the group is deleted first, so a code left blank on screen
            ' disappears from the table after the save.
            w_buf = w_buf & "DELETE FROM 報告マスタ"
            w_buf = w_buf & " WHERE TCD = " & wTCD
            Call cn.ExecuteSql5(w_buf, -1)

            For i = 0 To 240
                With H_BUF(i)
                    ' The code blank is the only test for skipping a row. A non-blank code that is
                    ' not numeric makes Integer.Parse throw, which leads to rollback.
                    If .hcd = "" Then
                        '空白行は無視
                    Else
                        w_buf = ""
                        w_buf = w_buf & " INSERT INTO 報告マスタ("
                        w_buf = w_buf & "tcd,hcd,g_add,g_fpd,n_add,n_fpd,h_add,h_fpd,j_add,j_fpd"
                        w_buf = w_buf & ") VALUES ("
                        w_buf = w_buf & Integer.Parse(Me.TCD_INI.Value)
                        w_buf = w_buf & "," & Integer.Parse(.hcd)
                        ' A blank flag, as left by Initialize on a row never copied from the
                        ' screen, is written as 0; otherwise the stored "1" or "0" is parsed.
                        If .g_add <> "" Then
                            w_buf = w_buf & "," & Integer.Parse(.g_add)
                        Else
                            w_buf = w_buf & ",0"
                        End If
                        If .g_fpd <> "" Then
                            w_buf = w_buf & "," & Integer.Parse(.g_fpd)
                        Else
                            w_buf = w_buf & ",0"
                        End If
                        If .n_add <> "" Then
                            w_buf = w_buf & "," & Integer.Parse(.n_add)
                        Else
                            w_buf = w_buf & ",0"
                        End If
                        If .n_fpd <> "" Then
                            w_buf = w_buf & "," & Integer.Parse(.n_fpd)
                        Else
                            w_buf = w_buf & ",0"
                        End If
                        If .h_add <> "" Then
                            w_buf = w_buf & "," & Integer.Parse(.h_add)
                        Else
                            w_buf = w_buf & ",0"
                        End If
                        If .h_fpd <> "" Then
                            w_buf = w_buf & "," & Integer.Parse(.h_fpd)
                        Else
                            w_buf = w_buf & ",0"
                        End If
                        If .j_add <> "" Then
                            w_buf = w_buf & "," & Integer.Parse(.j_add)
                        Else
                            w_buf = w_buf & ",0"
                        End If
                        If .j_fpd <> "" Then
                            w_buf = w_buf & "," & Integer.Parse(.j_fpd)
                        Else
                            w_buf = w_buf & ",0"
                        End If
                        w_buf = w_buf & ")"

                        ' A return of 0 from ExecuteSql5 is treated as a failed insert. The method
                        ' then returns False with a message, and Finally still disconnects.
                        If cn.ExecuteSql5(w_buf, -1) = 0 Then
                            '更新処理失敗
                            MSG_STR.Value = "データ登録に失敗しました。(INSERT)"
                            MSG_KBN.Value = "1"

                            DT_UPDATE = False
                            Exit Function
                        End If
                    End If
                End With
            Next

            '// トランザクション終了
            cn.CommitTransaction()
            ' Clearing the flag after commit keeps a later exception from rolling back work that
            ' is already committed.
            wBegin = False

            DT_UPDATE = True
            Exit Function

        Catch ex As Exception
            If wBegin = True Then
                '//ロールバック
                Call cn.RollbackTransaction()
            End If
            MSG_STR.Value = "データ登録に失敗しました。" & vbCrLf & ex.Message
            MSG_KBN.Value = "1"
            DT_UPDATE = False
        Finally
            ' Disconnect runs on every path after a successful Connect, including the early Exit
            ' Function calls.
            If wConnect = True Then
                cn.Disconnect()
            End If
        End Try
    End Function

    Protected Sub 登録終了_Click(sender As Object, e As EventArgs) Handles 登録終了.Click
        ' The page on screen is saved into session first; without this, edits on the current page
        ' would not be written to the database.
        Call GAMEN_HOZON()
        If DT_UPDATE() = True Then
            ' The session array is cleared only after a successful save. On failure the page stays
            ' with the message set and the edits kept.
            If Session("報告選択") IsNot Nothing Then
                Session.Remove("報告選択")
            End If
            Response.Redirect("補助MENU.aspx")
        End If
    End Sub

    ''' <summary>
    ''' Discards all unsaved edits by dropping the session array before returning to the menu.
    ''' </summary>
    Protected Sub キャンセル_Click(sender As Object, e As EventArgs) Handles キャンセル.Click
        If Session("報告選択") IsNot Nothing Then
            Session.Remove("報告選択")
        End If
        Response.Redirect("補助MENU.aspx")
    End Sub

    Protected Sub 前頁_Click(sender As Object, e As EventArgs) Handles 前頁.Click
        ' Moving back is allowed only above page 1. The current page is saved before the page
        ' number changes, because GAMEN_HOZON uses NOW_PAGE to find the rows.
        If 1 < Integer.Parse(Me.NOW_PAGE.Value) Then
            Call GAMEN_HOZON()
            Me.NOW_PAGE.Value = (Integer.Parse(Me.NOW_PAGE.Value) - 1).ToString
            Call GAMEN_DISP()
        End If
    End Sub

    Protected Sub 次頁_Click(sender As Object, e As EventArgs) Handles 次頁.Click
        ' Page 10 is the highest page; it shows indices 216 to 239, so the pages together cover
        ' 240 rows.
        If 10 > Integer.Parse(Me.NOW_PAGE.Value) Then
            Call GAMEN_HOZON()
            Me.NOW_PAGE.Value = (Integer.Parse(Me.NOW_PAGE.Value) + 1).ToString
            ' GAMEN_DISP redraws the screen for the new page number.
            Call GAMEN_DISP()
        End If
    End Sub

End Class
