' Handles the buttons of an error page. The exit button picks which menu page to return to from
' the page recorded in gmenu. For the first-level menus, it also checks whether a status record's
' print flag equals 1. The two print buttons store parameters in Session("Param") and open
' MPRINT.aspx in a new window through a startup script.
Partial Public Class ERR様
    Inherits System.Web.UI.Page


    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        Dim wW1 As String

        ' A gmenu value matching no Case causes no redirect, so the page stays shown.
        Select Case gmenu
            Case "未MENU1.aspx", "基MENU1.aspx"
                ' The filter uses year, prefecture and insurer numbers; only the DIV text has its
                ' single quotes doubled, while TCD and HCD go in unquoted.
                wW1 = "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & " And DIV = '" + Replace(gskbn1, "'", "''") + "'"
                ' A result of 1 returns to gmenu; any other result goes to gmenu3.
                If cm.Refer2("調状況Ｆ", "印刷Ｆ", wW1, "") = 1 Then
                    Response.Redirect(gmenu)
                Else
                    Response.Redirect(gmenu3)
                End If
            Case "未MENU2.aspx", "基MENU2.aspx"
                ' An empty gskbn2 repeats the first-level check; any other value returns to
                ' gmenu1.
                If gskbn2 = "" Then
                    wW1 = "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & " And DIV = '" + Replace(gskbn1, "'", "''") + "'"
                    If cm.Refer2("調状況Ｆ", "印刷Ｆ", wW1, "") = 1 Then
                        Response.Redirect(gmenu)
                    Else
                        Response.Redirect(gmenu3)
                    End If
                Else
                    Response.Redirect(gmenu1)
                End If
            Case "未MENU3.aspx", "基MENU3.aspx"
                Response.Redirect(gmenu1)
            Case "未FMENU2.aspx"
                Response.Redirect(gmenu1)
        End Select
    End Sub

    Protected Sub 全エラー1_Click(sender As Object, e As EventArgs) Handles 全エラー1.Click
        pm.gskbn1 = gskbn1
        pm.gikbn2 = 0
        pm.gskbn3 = ""
        Session("Param") = pm
        Call Window_Open("MPRINT.aspx?P=ERR2", "エラー印刷")
    End Sub

    Protected Sub 全エラー2_Click(sender As Object, e As EventArgs) Handles 全エラー2.Click
        pm.gskbn1 = gskbn1
        pm.gikbn2 = 0
        ' The "×" value is the only difference from the other print button, which sends an empty
        ' gskbn3.
        pm.gskbn3 = "×"
        Session("Param") = pm
        Call Window_Open("MPRINT.aspx?P=ERR2", "エラー印刷")
    End Sub

    '別ウィンドウで起動
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(),
                "", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub

    '---- MsgBOX処理 ----
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Removing line breaks and quotes keeps the text from ending the JavaScript string literal
        ' early.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), pMsg1, "alert('" & pMsg1 + "\n" + pMsg2 + "');", True)
    End Sub
End Class
