' Produces printed PDF reports in two passes of one page. The first request stores the report code
' from the query string in the session and emits a script that posts the form straight back. The
' postback pulls that code from the session, runs Print_Main, and turns its comma-separated result
' into either a redirect to the merged PDF or a browser alert. Each Print* function opens pr1,
' collects one PDF per successful report call, merges them with Pdf_Add and always closes pr1.
' Session keys "Param", "Para", "Result", "DSN" and "PriSel" carry state between the passes.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Mail
Public Class MPRINT

    Inherits System.Web.UI.Page

    Dim guserid As String        'ユーザーID

    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Private gchkkey As String
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Session copy of the login parameters; Page_Load fills it before any g* field is read.
    ''' </summary>
    Private pm As ClsCommon.Param_Struct = Nothing
    Dim pdfpath() As String
    Dim cnt As Integer = 0
    ''' <summary>
    ''' Shared report generator; Print_Main pushes the page's parameters into it before any Print*
    ''' function calls Open.
    ''' </summary>
    Dim pr1 As New ClsPrintm
    Dim gdsn As String

    ''' <summary>
    ''' Report selection flags, read from Session("PriSel") only by PrintM.
    ''' </summary>
    Dim Psel As ClsCommon.PriSel_Struct = Nothing


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '未就学児一括ﾁｪｯｸﾘｽﾄを印刷します。

        If Session("Param") Is Nothing Then
            ' With no parameter block the page cannot run, so the user is sent to login with a
            ' timeout flag.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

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

        If IsPostBack = False Then
            Param.Style.Add("visibility", "hidden")
            ExeBtn.Style.Add("visibility", "hidden")

            ' The value of P is the report code that Print_Main dispatches on ("M", "MK", "ERR1",
            ' "ERR2").
            Dim wstr As String = Me.Page.Request.QueryString.Get("P")
            Param.Text = wstr
            ' Session("Para") carries the code to the postback, where it is consumed and cleared
            ' so a later postback does not print again.
            Session("Para") = wstr
            If wstr = "ERR1" Then
                lbMess.Text = "ﾁｪｯｸ処理実行中"
            End If


            '印刷中の場合再表示
            If wstr <> "" Then
                ' Clears any stale result so the coming postback does not replay an earlier alert
                ' or redirect.
                Session.Remove("Result")
                Dim fname As String = Form.ClientID

                Dim startupScript As String
                ' Builds a script that submits the page's own form to MPRINT.aspx?subdisp=true,
                ' which makes the next request a postback that reaches the printing branch.
                startupScript = fname & ".method = ""post"";"
                startupScript += fname & ".action = ""MPRINT.aspx?subdisp=true"";"
                startupScript += fname & ".submit();"


                Page.ClientScript.RegisterStartupScript(Page.GetType(),
                "startup", startupScript, True)

                Page.ClientScript.RegisterStartupScript(Me.GetType(), "timer", "exec_timer();", True)
                Exit Sub
            End If
        Else
            '印刷中
            Dim wBack As String = ""
            ' A result left in the session by an earlier print is shown once, then blanked.
            If Session("Result") IsNot Nothing Then
                wBack = Session("Result")
                Session("Result") = ""

            End If
            If wBack <> "" Then
                ' Results have the form "title,code,text"; "title,0,url" redirects to the PDF, and
                ' any other code shows the text as an alert.
                Dim rtns() = wBack.Split(",")
                If rtns.Length < 3 Then
                    JMsgBox2(rtns(0), "印刷処理に失敗しました。")
                Else
                    If rtns(1) = "0" Then
                        Response.Redirect(rtns(2))
                    Else
                        JMsgBox2(rtns(0), rtns(2))
                    End If

                End If
            End If

            '印刷開始
            Dim wPara As String = ""
            If Session("Para") IsNot Nothing Then
                wPara = Session("Para")
                Session("Para") = ""
            End If
            If wPara <> "" Then
                ' "kokuho" is the default data source name when the session gives none.
                gdsn = "kokuho"
                If Session("DSN") IsNot Nothing Then
                    gdsn = Session("DSN")
                End If
                pr1.gCurrentDir = HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

                Dim returnValue As String = ""
                ' The print runs on a pool thread, and Wait blocks this request until it finishes,
                ' so returnValue is set before it is read.
                Task.Run(Sub() returnValue = Print_Main(wPara)).Wait()

                Session("Result") = returnValue

                Dim rtns() = returnValue.Split(",")
                ' Fewer than three parts means the Print* function returned an empty string, for
                ' example when Pdf_Add failed: "エラー印刷," splits into two parts and gets the generic
                ' failure text.
                If rtns.Length < 3 Then
                    JMsgBox2(rtns(0), "印刷処理に失敗しました。")
                Else
                    If rtns(1) = "0" Then
                        Response.Redirect(rtns(2))
                    Else
                        JMsgBox2(rtns(0), rtns(2))
                    End If

                End If
            End If
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "timer", "exec_timer();", True)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Copies the page's parameters into pr1, then runs the report set chosen by pPara and prefixes
    ''' the result with a title. An unknown code returns "", which Page_Load reports as a failure.
    ''' </summary>
    Private Function Print_Main(ByVal pPara As String) As String
        Dim wRetVal As String = ""

        pr1.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        pr1.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        pr1.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        pr1.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        pr1.gdiv = gdiv
        pr1.gikbn1 = gikbn1
        pr1.gikbn2 = gikbn2
        pr1.gikbn3 = gikbn3
        pr1.gskbn1 = gskbn1
        pr1.gskbn2 = gskbn2
        pr1.gskbn3 = gskbn3
        pr1.gdsn = gdsn

        Select Case pPara
            Case "M"
                wRetVal = "未就学児一括印刷," & PrintM()
            Case "MK"
                wRetVal = "未就学児一括印刷," & PrintMK()
            Case "ERR1"
                wRetVal = "エラー印刷," & PrintER1()
            Case "ERR2"
                wRetVal = "エラー印刷," & PrintER2()
        End Select
        Return wRetVal
    End Function

    ''' <summary>
    ''' Prints up to three reports, chosen by Psel.Sel(1) to Sel(3) equal to 1. Each report that
    ''' succeeds adds its PDF to wFiles, for example Sel(1) and Sel(3) both succeeding give two
    ''' files to merge.
    ''' </summary>
    Private Function PrintM()
        Dim wRetVal As String = ""

        Try
            ' wFiles starts with one slot and ReDim Preserve grows it to wCnt+1 as each file is
            ' added.
            Dim wFiles(0) As String, wCnt As Integer
            wCnt = 0

            pr1.Open()

            Psel = CType(Session("PriSel"), ClsCommon.PriSel_Struct)


            If Psel.Sel(1) = 1 Then
                If pr1.未繰入金額印_Print() Then
                    ReDim Preserve wFiles(wCnt)
                    ' gPdfFile is read right after each successful print, before the next print
                    ' call runs.
                    wFiles(wCnt) = pr1.gPdfFile

                    wCnt += 1
                End If
            End If

            If Psel.Sel(2) = 1 Then

                If pr1.未02印_Print() Then
                    ReDim Preserve wFiles(wCnt)
                    wFiles(wCnt) = pr1.gPdfFile

                    wCnt += 1
                End If
            End If

            If Psel.Sel(3) = 1 Then

                If pr1.未07印_Print() Then
                    ReDim Preserve wFiles(wCnt)
                    wFiles(wCnt) = pr1.gPdfFile

                    wCnt += 1
                End If
            End If

            If wCnt = 0 Then
                ' Code 1 means no report produced data, so there is nothing to merge.
                wRetVal = "1,印刷データが有りません。"
            Else
                If pr1.Pdf_Add(wFiles) = True Then
                    wRetVal = "0," & pr1.gPdfFileUrl
                End If
            End If

        Catch ex As Exception
            ' Code 9 carries the exception text; Finally still closes pr1.
            wRetVal = "9," & ex.Message
        Finally
            pr1.Close()
        End Try

        Return wRetVal

    End Function

    ''' <summary>
    ''' Same pattern as PrintM, but runs only 未繰印_Print and does not read Psel.
    ''' </summary>
    Private Function PrintMK()
        Dim wRetVal As String = ""

        Try
            Dim wFiles(0) As String, wCnt As Integer
            wCnt = 0

            pr1.Open()

            If pr1.未繰印_Print() Then
                ReDim Preserve wFiles(wCnt)
                wFiles(wCnt) = pr1.gPdfFile

                wCnt += 1
            End If

            If wCnt = 0 Then
                wRetVal = "1,印刷データが有りません。"
            Else
                If pr1.Pdf_Add(wFiles) = True Then
                    wRetVal = "0," & pr1.gPdfFileUrl
                End If
            End If

        Catch ex As Exception
            wRetVal = "9," & ex.Message
        Finally
            pr1.Close()
        End Try

        Return wRetVal

    End Function


    ''' <summary>
    ''' Same pattern, running only CHERR印_Print.
    ''' </summary>
    Private Function PrintER1()
        Dim wRetVal As String = ""

        Try
            Dim wFiles(0) As String, wCnt As Integer
            wCnt = 0

            pr1.Open()

            If pr1.CHERR印_Print() Then
                ReDim Preserve wFiles(wCnt)
                wFiles(wCnt) = pr1.gPdfFile

                wCnt += 1
            End If

            If wCnt = 0 Then
                wRetVal = "1,印刷データが有りません。"
            Else
                If pr1.Pdf_Add(wFiles) = True Then
                    wRetVal = "0," & pr1.gPdfFileUrl
                End If
            End If

        Catch ex As Exception
            wRetVal = "9," & ex.Message
        Finally
            pr1.Close()
        End Try

        Return wRetVal

    End Function
    ''' <summary>
    ''' Same pattern, running only CHERR印2_Print.
    ''' </summary>
    Private Function PrintER2()
        Dim wRetVal As String = ""

        Try
            Dim wFiles(0) As String, wCnt As Integer
            wCnt = 0

            pr1.Open()

            If pr1.CHERR印2_Print() Then
                ReDim Preserve wFiles(wCnt)
                wFiles(wCnt) = pr1.gPdfFile

                wCnt += 1
            End If

            If wCnt = 0 Then
                wRetVal = "1,印刷データが有りません。"
            Else
                If pr1.Pdf_Add(wFiles) = True Then
                    wRetVal = "0," & pr1.gPdfFileUrl
                End If
            End If

        Catch ex As Exception
            wRetVal = "9," & ex.Message
        Finally
            pr1.Close()
        End Try

        Return wRetVal

    End Function


#Region "関数群"

    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        'ポップアップブロックの抑制
        Dim rnd As New Random
        ' A random suffix in the range 00000 to 99998 gives each registration its own key, so
        ' several windows can be opened in one response.
        Dim num As Integer = rnd.Next(99999)
        Page.ClientScript.RegisterStartupScript(Me.GetType(), _
        "Key" & num.ToString("00000"), _
        "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    ''' <summary>
    ''' Shows pMsg1 and pMsg2 in an alert, then closes the window.
    ''' </summary>
    Private Sub JMsgBox2(pMsg1 As String, pMsg2 As String)
        '改行コード、引用符を削除
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        'メッセージ文字列作成
        Dim msg As String = "alert('" & pMsg1 & "\n" & pMsg2 & "');window.close();"
        ' All calls use the key "Error", and ClientScriptManager ignores a second block with the
        ' same type and key, so only the first alert of a request is emitted.
        ClientScript.RegisterClientScriptBlock(Me.GetType, "Error", msg, True)
    End Sub

    'ログ作成
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        Dim ipaddress As String = HttpContext.Current.Request.UserHostAddress
        Dim broser As String = Request.Browser.Browser & Request.Browser.Version
        Dim ssid As String = String.Empty
        Dim userid As String = guserid
        ' The session user is used only when guserid is an empty string; a Nothing guserid does
        ' not equal String.Empty and is logged as it is.
        If String.Empty.Equals(userid) AndAlso Session("USERID") IsNot Nothing Then
            userid = Session("USERID")
        End If
        If Session IsNot Nothing Then
            ssid = Session.SessionID
        End If
        ' Writes one line holding client IP, browser, session id, user, class_function, the
        ' exception source and the message.
        cm.LogWrite(String.Format("USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}",
                                  ipaddress, broser, ssid, userid, ClassName, FunctionName,
                                  ex.Source, ex.Message))

    End Sub
#End Region
End Class
