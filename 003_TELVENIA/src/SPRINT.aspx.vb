''' <summary>
''' 産前産後の印刷（MPRINT と同じ流れ）：?P= を受けて自分へポストし、ClsPrints で PDF を作ってそこへ移る。
''' P=S は Session("PriSel") で選んだ様式（1:繰入金額 2:様式第２ 3:様式第７）、P=SK は都道府県の繰入金額集計表（産繰印、
''' MPRINT の MK と同じ）、P=ERR1 はチェックリスト（CHERR）。
''' </summary>
Partial Public Class SPRINT
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Snapshot of Session("Param") taken in Page_Load on each request; Print_Main copies its year,
    ''' prefecture, insurer and the gikbn/gskbn flags into pr1 before any print call.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = Nothing
    Dim pr1 As New ClsPrints

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        End If
        pm = CType(Session("Param"), ClsCommon.Param_Struct)

        ' The first request only shows the message and queues a client-side post back to this
        ' page; the printing happens on that postback, which reads the code back from
        ' Session("Para").
        If IsPostBack = False Then
            Param.Style.Add("visibility", "hidden")
            ExeBtn.Style.Add("visibility", "hidden")
            Dim wstr As String = Request.QueryString.Get("P")
            Param.Text = wstr
            Session("Para") = wstr
            lbMess.Text = IIf(wstr = "ERR1", "ﾁｪｯｸ処理実行中", "印刷処理実行中")
            If wstr <> "" Then
                '画面を出してから自分へポストし、ポストバックで印刷する
                Page.ClientScript.RegisterStartupScript(Page.GetType(), "startup",
                    form1.ClientID & ".method = ""post"";" & form1.ClientID & ".action = ""SPRINT.aspx?subdisp=true"";" & form1.ClientID & ".submit();", True)
            End If
            Exit Sub
        End If

        Dim wPara As String = ""
        If Session("Para") IsNot Nothing Then wPara = Session("Para")
        ' The code is cleared before it is used, so a refresh or a second postback finds an empty
        ' value and exits without printing again.
        Session("Para") = ""
        If wPara = "" Then Exit Sub

        pr1.gdsn = "kokuho"
        If Session("DSN") IsNot Nothing Then pr1.gdsn = Session("DSN")
        pr1.gCurrentDir = Server.MapPath(Request.ApplicationPath & "/")
        ' Print_Main answers "title,status,text": status 0 means text is the PDF address, 1 means
        ' no data, 9 carries an exception message; a bare title means Pdf_Add did not succeed, and
        ' an unknown code gives an empty string, so rtns has one element and the generic failure
        ' text is shown.
        Dim rtns() As String = Print_Main(wPara).Split(",")
        If rtns.Length >= 3 AndAlso rtns(1) = "0" Then
            Response.Redirect(rtns(2))
        End If
        exeMess.Text = IIf(rtns.Length >= 3, rtns(2), "印刷処理に失敗しました。")
        JMsgBox2(rtns(0), exeMess.Text)
    End Sub

    Private Function Print_Main(ByVal pPara As String) As String
        pr1.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        pr1.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        pr1.gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        pr1.gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        pr1.gdiv = pm.gdiv
        pr1.gikbn1 = pm.gikbn1
        pr1.gikbn2 = pm.gikbn2
        pr1.gikbn3 = pm.gikbn3
        pr1.gskbn1 = pm.gskbn1
        pr1.gskbn2 = pm.gskbn2
        pr1.gskbn3 = pm.gskbn3

        ' wFiles starts with one slot and grows with ReDim Preserve only when a form prints, so
        ' wCnt equals the number of PDFs collected; for S with forms 1 and 3 selected and both
        ' printing, wCnt ends at 2.
        Dim wFiles(0) As String, wCnt As Integer = 0
        Try
            pr1.Open()
            Select Case pPara
                Case "S"
                    ' Psel.Sel is read at indexes 1 to 3, one per form; a form is added only when
                    ' its flag is 1 and its print call returns True.
                    Dim Psel As ClsCommon.PriSel_Struct = CType(Session("PriSel"), ClsCommon.PriSel_Struct)
                    If Psel.Sel(1) = 1 AndAlso pr1.産繰入金額印_Print() Then ReDim Preserve wFiles(wCnt) : wFiles(wCnt) = pr1.gPdfFile : wCnt += 1
                    If Psel.Sel(2) = 1 AndAlso pr1.産02印_Print() Then ReDim Preserve wFiles(wCnt) : wFiles(wCnt) = pr1.gPdfFile : wCnt += 1
                    If Psel.Sel(3) = 1 AndAlso pr1.産07印_Print() Then ReDim Preserve wFiles(wCnt) : wFiles(wCnt) = pr1.gPdfFile : wCnt += 1
                Case "SK"
                    If pr1.産繰印_Print() Then wFiles(0) = pr1.gPdfFile : wCnt = 1
                Case "ERR1"
                    If pr1.CHERR印_Print() Then wFiles(0) = pr1.gPdfFile : wCnt = 1
                Case Else
                    Return ""
            End Select
            If wCnt = 0 Then Return Title(pPara) & ",1,印刷データが有りません。"
            ' When Pdf_Add returns True, pr1.gPdfFileUrl is returned as the address to open.
            If pr1.Pdf_Add(wFiles) Then Return Title(pPara) & ",0," & pr1.gPdfFileUrl
            Return Title(pPara)
        Catch ex As Exception
            Return Title(pPara) & ",9," & ex.Message
        Finally
            ' Runs on every exit from the Try, including the early returns and the exception path.
            pr1.Close()
        End Try
    End Function

    Private Function Title(ByVal pPara As String) As String
        Return IIf(pPara = "ERR1", "エラー印刷", "産前産後印刷")
    End Function

    Private Sub JMsgBox2(pMsg1 As String, pMsg2 As String)
        ' Line breaks and quotes are removed from the second message so it stays inside the quoted
        ' alert string; after the alert the script closes the window.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ClientScript.RegisterClientScriptBlock(Me.GetType, "Error", "alert('" & pMsg1 & "\n" & pMsg2 & "');window.close();", True)
    End Sub

End Class
