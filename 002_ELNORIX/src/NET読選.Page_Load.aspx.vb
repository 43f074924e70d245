' Lets the user choose, on a grid of two columns by twenty rows, which entries of a list kept in
' the session under "NETWK_SAVE" get their 読込Ｆ flag set, then writes those flags to the ﾈｯﾄﾜｰｸＦ
' table. Page_Load checks the session, clears the grid, calls FSEARCH3 or FSEARCH2 according to 運用
' and draws page one. The page-turn and execute buttons first call GAMEN_UPDATE to copy the shown
' checkboxes back into the session list, since the grid holds only 40 entries at a time.
' GAMEN_DISP and ITEM_DSP draw a page, and the hidden fields NOW_PAGE, TOP_HCD and LAST_HCD carry
' the paging position between postbacks.
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Globalization.DateTimeStyles
Imports System.ComponentModel
Imports System.Web.UI.WebControls.GridView
Partial Public Class NET読選
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim LOOP1 As Integer = 0
        Dim LOOP2 As Integer = 0


        ' Setup runs only on the first request; postbacks rely on the hidden fields and the
        ' session list it leaves behind.
        If Not IsPostBack Then

            ' PreviousPage is set only when this page was reached by a cross-page post or
            ' Server.Transfer; the copied 運用 value decides below whether FSEARCH3 or FSEARCH2
            ' runs.
            If Not Me.Page.PreviousPage Is Nothing Then
                Dim p_運用 As HiddenField = PreviousPage.FindControl("運用")
                If Not p_運用 Is Nothing Then
                    運用.Value = p_運用.Value
                End If
            End If


            If Session("Param") Is Nothing Then
                ' Response.Redirect with one argument ends the response, so nothing below runs
                ' when the session has no "Param".
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                '保険者情報を取得
                pm = Session("Param")
            End If

            'セッションの展開
            guserid = pm.guserid
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
            gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
            gdiv = pm.gdiv
            gmenu = pm.gmenu
            gikbn1 = pm.gikbn1
            gikbn2 = pm.gikbn2
            gikbn3 = pm.gikbn3
            gskbn1 = pm.gskbn1
            gskbn2 = pm.gskbn2
            gskbn3 = pm.gskbn3
            ' Joins fixed-width parts, e.g. prefecture 7, insurer 12 and div 3 give "07", "012"
            ' and "03" after the four-digit year and the six-digit year-month.
            gchkkey = "" + gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")


            NENDO.Value = pm.gﾈﾝﾄﾞ
            userid.Value = pm.guserid

            bodyid.Style("background-color") = "#F0F8F1"


            '各画面項目の初期値設定

            For LOOP1 = 1 To 2
                ' Control names join a prefix, the column (LOOP1) and a two-digit row (LOOP2), so
                ' column 1 row 5 is "HCD105"; the text boxes are made read-only so only the
                ' checkbox takes input.
                For LOOP2 = 1 To 20

                    CType(Me.Page.FindControl("読込Ｆ" & LOOP1 & LOOP2.ToString("00")), CheckBox).Checked = False

                    With CType(Me.Page.FindControl("SELNM" & LOOP1 & LOOP2.ToString("00")), TextBox)
                        .ReadOnly = True
                        .Text = ""
                    End With

                    With CType(Me.Page.FindControl("HCD" & LOOP1 & LOOP2.ToString("00")), TextBox)
                        .ReadOnly = True
                        .Text = ""
                    End With

                    With CType(Me.Page.FindControl("HNAME" & LOOP1 & LOOP2.ToString("00")), TextBox)
                        .ReadOnly = True
                        .Text = ""
                    End With

                    With CType(Me.Page.FindControl("存在有無" & LOOP1 & LOOP2.ToString("00")), TextBox)
                        .ReadOnly = True
                        .Text = ""
                    End With

                    With CType(Me.Page.FindControl("圧縮有無" & LOOP1 & LOOP2.ToString("00")), TextBox)
                        .ReadOnly = True
                        .Text = ""
                    End With

                Next
            Next

            ' TCD_INI keeps the two-digit prefecture code, which GAMEN_DISP and GAMEN_UPDATE read
            ' back into FIN_TCD.
            TCD_INI.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00").ToUpper
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            '画面データ表示
            NOW_PAGE.Value = "1"
            ' An empty LAST_HCD means there is no later page; GAMEN_DISP sets it only when a page
            ' is filled to all 40 slots.
            LAST_HCD.Value = ""
            If 運用.Value = "1" Then
                FSEARCH3()
            Else
                FSEARCH2()
            End If

            ' GAMEN_DISP(0) reads the NETWK_SV field as it stands, without reloading it from the
            ' session, and draws nothing unless "NETWK_SAVE" is in the session.
            GAMEN_DISP(0)

            実行ボタン.OnClientClick = "return confirm('実行してもよろしいですか？');"
        End If

    End Sub

    Protected Sub 実行ボタン_Click(sender As Object, e As EventArgs) Handles 実行ボタン.Click
        Dim Updstring As String = ""
        Dim LOOP1 As Integer = 0

        Dim dbAccess As New OdbcDbIf
        Dim DB_OPENED_FLG As Boolean = False

        dbAccess.Connect("kokuho", "kokuho", "kokuho", -1)
        ' All rows are written inside one transaction so they commit together.
        dbAccess.BeginTransaction()
        DB_OPENED_FLG = True

        ' GAMEN_UPDATE first stores the checkboxes of the page now shown, so changes made on it
        ' since the last page turn are included; on a False result nothing is written.
        If GAMEN_UPDATE() = False Then
            '画面更新エラーの場合は何もしない
        Else
            If Session("NETWK_SAVE") Is Nothing Then
                MSG_STR.Value = "選択情報 異常"
                MSG_KBN.Value = "1"
                Exit Sub
            End If
            NETWK_SV = Session("NETWK_SAVE")
            ' Every entry gets an UPDATE, not only changed ones, so a flag cleared on any page is
            ' written back as 0. Rows match on NENDO, TCD, HCD and the class-level 読込DIV; NENDO
            ' has its quotes doubled, while TCD and HCD go in unquoted as numbers.
            For LOOP1 = 0 To NETWK_SV.Length - 1
                If NETWK_SV(LOOP1).読込Ｆ = "1" Then
                    Updstring = ""
                    Updstring += "UPDATE ﾈｯﾄﾜｰｸＦ"
                    Updstring += "   SET 読込Ｆ = 1"
                    Updstring += " WHERE NENDO = '" & Replace(NETWK_SV(LOOP1).NENDO, "'", "''") & "'"
                    Updstring += "   AND TCD = " & NETWK_SV(LOOP1).TCD
                    Updstring += "   AND HCD = " & NETWK_SV(LOOP1).HCD
                    Updstring += "   AND DIV = '" & 読込DIV & "'"

                    dbAccess.ExecuteSql5(Updstring, -1)

                Else
                    Updstring = ""
                    Updstring += "UPDATE ﾈｯﾄﾜｰｸＦ"
                    Updstring += "   SET 読込Ｆ = 0"
                    Updstring += " WHERE NENDO = '" & Replace(NETWK_SV(LOOP1).NENDO, "'", "''") & "'"
                    Updstring += "   AND TCD = " & NETWK_SV(LOOP1).TCD
                    Updstring += "   AND HCD = " & NETWK_SV(LOOP1).HCD
                    Updstring += "   AND DIV = '" & 読込DIV & "'"

                    dbAccess.ExecuteSql5(Updstring, -1)
                End If
            Next
            dbAccess.CommitTransaction()

            If DB_OPENED_FLG = True Then
                DB_OPENED_FLG = False
                dbAccess.Disconnect()
            End If

            ' The list is dropped once saved, and "NET読選" is set to "OK" in the session before
            ' control passes to 戻り画面.
            Session.Remove("NETWK_SAVE")
            Session.Add("NET読選", "OK")
            Server.Transfer(戻り画面)
        End If


    End Sub


    ''' <summary>
    ''' Drops the list without writing anything, so checkbox changes not yet saved are lost.
    ''' </summary>
    Protected Sub 中断ボタン_Click(sender As Object, e As EventArgs) Handles 中断ボタン.Click
        '入力画面メニューにもどる

        If Not Session("NETWK_SAVE") Is Nothing Then
            Session.Remove("NETWK_SAVE")
        End If

        Server.Transfer(戻り画面)
    End Sub

    Protected Sub 前頁ボタン_Click(sender As Object, e As EventArgs) Handles 前頁ボタン.Click

        ' GAMEN_UPDATE must run before GAMEN_DISP, because it maps slots to list indexes through
        ' NOW_PAGE, which GAMEN_DISP then changes.
        GAMEN_UPDATE()
        GAMEN_DISP(2)

    End Sub

    Protected Sub 次頁ボタン_Click(sender As Object, e As EventArgs) Handles 次頁ボタン.Click

        GAMEN_UPDATE()
        GAMEN_DISP(1)

    End Sub

    ''' <summary>
    ''' ZENGO 0 draws the first page, 1 the next and 2 the previous. The result is True only when
    ''' asked for the previous page while already on page one; the callers here ignore it.
    ''' </summary>
    Private Function GAMEN_DISP(ByVal ZENGO As Integer) As Boolean

        Dim XPOS As Integer = 0
        Dim YPOS As Integer = 0
        Dim LP1 As Integer = 0
        Dim FIN_TCD As Integer = 0

        Dim i As Integer = 0

        GAMEN_DISP = False

        FIN_TCD = Val(TCD_INI.Value)
        Dim now_hcd As Integer = Val(LAST_HCD.Value)

        If Not Session("NETWK_SAVE") Is Nothing Then
            Try
                If ZENGO = 0 Then
                    NOW_PAGE.Value = "1"
                    LAST_HCD.Value = ""
                    XPOS = 1 : YPOS = 0
                    For LP1 = 0 To NETWK_SV.Length - 1
                        ' An entry with an empty HCD marks the end of the list.
                        If NETWK_SV(LP1).HCD = "" Then Exit For
                        If XPOS = 1 And YPOS = 0 Then
                            TOP_HCD.Value = NETWK_SV(LP1).HCD
                        End If
                        ' After row 20 of column 1 the position moves to row 1 of column 2;
                        ' reaching row 20 of column 2 records LAST_HCD and stops.
                        If YPOS >= 20 Then YPOS = 0 : XPOS += 1
                        YPOS += 1
                        Call ITEM_DSP(XPOS, YPOS, LP1)
                        If XPOS >= 2 And YPOS >= 20 Then
                            LAST_HCD.Value = NETWK_SV(LP1).HCD.ToString
                            Exit For
                        End If
                    Next
                    ' Blanks and disables every slot after the last drawn entry; with 5 entries it
                    ' clears rows 06–20 of column 1 and all of column 2, stopping once the column
                    ' reaches 3.
                    While XPOS <= 2 And YPOS <= 20
                        YPOS += 1
                        If YPOS > 20 Then XPOS += 1 : YPOS = 1
                        If XPOS <= 2 And YPOS <= 20 Then
                            Dim p_読込Ｆ As CheckBox = CType(Me.Page.FindControl("読込Ｆ" & XPOS & YPOS.ToString("00")), CheckBox)
                            p_読込Ｆ.Checked = False
                            p_読込Ｆ.Enabled = False

                            CType(Me.Page.FindControl("HCD" & XPOS & YPOS.ToString("00")), TextBox).Text = ""
                            CType(Me.Page.FindControl("HNAME" & XPOS & YPOS.ToString("00")), TextBox).Text = ""
                            CType(Me.Page.FindControl("存在有無" & XPOS & YPOS.ToString("00")), TextBox).Text = ""
                            CType(Me.Page.FindControl("圧縮有無" & XPOS & YPOS.ToString("00")), TextBox).Text = ""
                        End If
                    End While
                End If
                If ZENGO = 2 Then
                    If NOW_PAGE.Value = "1" Then
                        GAMEN_DISP = True
                        Exit Function
                    Else
                        NETWK_SV = Session("NETWK_SAVE")
                        ' Scans back for the last entry whose HCD is below the current page's
                        ' first HCD; this and the forward scan below assume HCD rises through the
                        ' array.
                        For LP1 = NETWK_SV.Length - 1 To 0 Step -1
                            If NETWK_SV(LP1).HCD < Integer.Parse(TOP_HCD.Value) Then
                                Exit For
                            End If
                        Next
                        ' Goes back two pages because the ZENGO 1 branch below adds one again.
                        NOW_PAGE.Value = (Integer.Parse(NOW_PAGE.Value) - 2).ToString
                        XPOS = 0
                        ' Counting 40 entries back from LP1 reaches the first entry of the
                        ' previous page; LAST_HCD is set one below its HCD so that the forward
                        ' scan's "greater than" test stops on it. Example: page 2 starts at index
                        ' 40, so LP1 is 39, the count hits 40 at index 0, and LAST_HCD becomes
                        ' HCD(0) − 1.
                        For i = LP1 To 0 Step -1
                            XPOS = XPOS + 1
                            If XPOS = 40 Then
                                LAST_HCD.Value = (NETWK_SV(i).HCD - 1)
                                ZENGO = 1
                                Exit For
                            End If
                        Next
                    End If
                End If
                If ZENGO = 1 Then
                    ' An empty LAST_HCD means the current page was not full, so the page stays as
                    ' it is.
                    If LAST_HCD.Value = "" Then
                        GAMEN_DISP = False
                        Exit Function
                    Else
                        NETWK_SV = Session("NETWK_SAVE")
                        ' Finds the first entry whose HCD is above LAST_HCD, which starts the page
                        ' to draw.
                        For LP1 = 0 To NETWK_SV.Length - 1
                            If NETWK_SV(LP1).HCD > Integer.Parse(LAST_HCD.Value) Then
                                Exit For
                            End If
                        Next
                        NOW_PAGE.Value = (Integer.Parse(NOW_PAGE.Value) + 1).ToString
                        LAST_HCD.Value = ""
                        XPOS = 1 : YPOS = 0
                        For i = LP1 To NETWK_SV.Length - 1
                            If XPOS = 1 And YPOS = 0 Then
                                TOP_HCD.Value = NETWK_SV(i).HCD
                            End If
                            If NETWK_SV(i).HCD = "" Then Exit For
                            If YPOS >= 20 Then YPOS = 0 : XPOS += 1
                            YPOS += 1
                            Call ITEM_DSP(XPOS, YPOS, i)
                            If XPOS >= 2 And YPOS >= 20 Then
                                LAST_HCD.Value = NETWK_SV(i).HCD
                                Exit For
                            End If
                        Next
                        While XPOS <= 2 And YPOS <= 20
                            YPOS += 1
                            If YPOS > 20 Then XPOS += 1 : YPOS = 1
                            If XPOS <= 2 And YPOS <= 20 Then
                                Dim p_読込Ｆ As CheckBox = CType(Me.Page.FindControl("読込Ｆ" & XPOS & YPOS.ToString("00")), CheckBox)
                                p_読込Ｆ.Checked = False
                                p_読込Ｆ.Enabled = False

                                CType(Me.Page.FindControl("HCD" & XPOS & YPOS.ToString("00")), TextBox).Text = ""
                                CType(Me.Page.FindControl("HNAME" & XPOS & YPOS.ToString("00")), TextBox).Text = ""
                                CType(Me.Page.FindControl("存在有無" & XPOS & YPOS.ToString("00")), TextBox).Text = ""
                                CType(Me.Page.FindControl("圧縮有無" & XPOS & YPOS.ToString("00")), TextBox).Text = ""
                            End If
                        End While
                    End If
                End If

            Catch ex As Exception
                MSG_STR.Value = "GAMEN_DISP " & ex.Message
                MSG_KBN.Value = "1"
            Finally
            End Try
        End If

    End Function

    ''' <summary>
    ''' Draws list entry LP1 into slot column X, row Y, and returns True unless a control or
    ''' conversion fails, in which case the error goes to MSG_STR.
    ''' </summary>
    Private Function ITEM_DSP(ByVal X As Integer, ByVal Y As Integer, ByVal LP1 As Integer) As Boolean

        ITEM_DSP = False
        Try
            With NETWK_SV(LP1)
                Dim p1 As CheckBox = CType(Me.Page.FindControl("読込Ｆ" & X & Y.ToString("00")), CheckBox)
                Dim p2 As TextBox = CType(Me.Page.FindControl("SELNM" & X & Y.ToString("00")), TextBox)
                p1.Enabled = True
                If .読込Ｆ = "1" Then
                    p1.Checked = True
                    p2.Text = "選択"
                Else
                    p1.Checked = False
                    p2.Text = ""
                End If
                ' The enabled state depends on 圧縮有無 alone and overrides the earlier True, so an
                ' entry without 圧縮有無 "1" cannot be changed even when shown checked.
                If .圧縮有無 = "1" Then
                    p1.Enabled = True
                Else
                    p1.Enabled = False
                End If

                p2 = CType(Me.Page.FindControl("HCD" & X & Y.ToString("00")), TextBox)
                ' The HCD is shown as three digits, e.g. "7" becomes "007".
                p2.Text = Integer.Parse(.HCD).ToString("000")
                p2 = CType(Me.Page.FindControl("HNAME" & X & Y.ToString("00")), TextBox)
                p2.Text = .HNM

                p2 = CType(Me.Page.FindControl("存在有無" & X & Y.ToString("00")), TextBox)
                If .存在有無 = "1" Then
                    p2.Text = "済"
                    p2.Style("color") = "#0000FF"
                Else
                    p2.Text = "未"
                    p2.Style("color") = "#FF0000"
                End If
                p2 = CType(Me.Page.FindControl("圧縮有無" & X & Y.ToString("00")), TextBox)
                If .圧縮有無 = "1" Then
                    p2.Text = "有"
                    p2.Style("color") = "#0000FF"
                Else
                    p2.Text = ""
                    p2.Style("color") = "#FF0000"
                End If
            End With

            ITEM_DSP = True
        Catch ex As Exception
            MSG_STR.Value = "ITEM_DSP " & ex.Message
            MSG_KBN.Value = "1"
        End Try

    End Function

    ''' <summary>
    ''' Copies the checkbox state of the page shown into the session list and returns True; it
    ''' returns False when the session holds no list or the copy fails.
    ''' </summary>
    Private Function GAMEN_UPDATE() As Boolean
        Dim XPOS As Integer = 0
        Dim YPOS As Integer = 0
        Dim FIN_TCD As Integer = 0
        Dim LP1 As Integer = 0
        Dim ENDFLG As Boolean = False

        GAMEN_UPDATE = False

        FIN_TCD = Val(TCD_INI.Value)

        If Not Session("NETWK_SAVE") Is Nothing Then
            NETWK_SV = Session("NETWK_SAVE")
            Try
                For XPOS = 1 To 2
                    For YPOS = 1 To 20
                        ' The first blank HCD slot ends the page, and ENDFLG makes the outer loop
                        ' stop as well.
                        If CType(Me.Page.FindControl("HCD" & XPOS & YPOS.ToString("00")), TextBox).Text = "" Then
                            ENDFLG = True
                            Exit For
                        Else
                            With CType(Me.Page.FindControl("読込Ｆ" & XPOS & YPOS.ToString("00")), CheckBox)
                                ' Maps the slot back to its list index, e.g. page 2, column 2, row
                                ' 5 gives 40 + 20 + 4 = 64; this holds only because GAMEN_DISP
                                ' lays out each page from index (NOW_PAGE − 1) × 40 in order.
                                LP1 = (NOW_PAGE.Value - 1) * 40 + (XPOS - 1) * 20 + YPOS - 1
                                If .Checked = True Then
                                    NETWK_SV(LP1).読込Ｆ = "1"
                                Else
                                    NETWK_SV(LP1).読込Ｆ = "0"
                                End If
                            End With
                        End If
                    Next
                    If ENDFLG = True Then
                        Exit For
                    End If
                Next

                If Not Session("NETWK_SAVE") Is Nothing Then
                    Session.Remove("NETWK_SAVE")
                End If
                ' Storing the list back lets later page turns and 実行ボタン see the updated flags.
                Session.Add("NETWK_SAVE", NETWK_SV)
                GAMEN_UPDATE = True
            Catch ex As Exception
                MSG_STR.Value = "入力情報の更新に失敗しました。"
                MSG_KBN.Value = "1"
            Finally
            End Try
        End If
    End Function

End Class
