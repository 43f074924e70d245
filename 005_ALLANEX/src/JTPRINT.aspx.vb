' Handles one print request for the page. The first GET reads the mode from query parameter P,
' keeps it in Session("Para") and emits script that posts the form back to itself. That postback
' runs the print through ClsPrintJT and then either redirects the browser to the produced PDF or
' shows an alert. Every request rebuilds the module fields from the ClsCommon.Param_Struct in
' Session("Param") and copies them into pr1 before printing. Results travel as a comma-separated
' "title,code,text" string, also kept in Session("Result"), where code 0 means the text is the PDF
' URL.
Option Strict Off
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Threading

Public Class JTPRINT
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' These fields are refilled on every request from Session("Param"), because each request is
    ''' served by a new page object.
    ''' </summary>
    Dim guserid As String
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
    Dim gchkkey As String
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct
    Dim pdfpath As String()
    Dim cnt As Integer = 0

    Dim pr1 As New ClsPrintJT
    Dim gdsn As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '----<< セッションタイムアウトはログインへ >>----
        If Session("Param") Is Nothing Then
            ' Redirect ends the response, so the session parameters below are read only when
            ' Session("Param") exists.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        '----<< データをモジュール変数に再現 >>----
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

        If Not IsPostBack Then
            Param.Style.Add("visibility", "hidden")
            ExeBtn.Style.Add("visibility", "hidden")
            ' P is kept in the session so that the automatic postback, whose URL carries only
            ' subdisp, still knows the mode.
            Dim para As String = Page.Request.QueryString.Get("P")
            Param.Text = para
            Session("Para") = para
            If para = "ERR1" Then
                lbMess.Text = "ﾁｪｯｸ処理実行中"
            End If
            ' With an empty P nothing is submitted and the page just renders. Otherwise the old
            ' result is dropped, and the startup script posts the form back at once, so the next
            ' request is the postback that prints.
            If para <> "" Then
                '処理結果をクリア
                Session.Remove("Result")
                Dim pstr As String = Form.ClientID
                '呼び出し先からのパラメータで指定されたモードで開始（submit）
                Dim script As String = pstr & ".method = ""post"";" & pstr & ".action = ""JTPRINT.aspx?subdisp=true"";" & pstr & ".submit();"
                ClientScript.RegisterStartupScript(Me.GetType(), "startup", script, True)
                ClientScript.RegisterStartupScript(Me.GetType(), "timer", "exec_timer();", True)
                Exit Sub
            End If
        Else

            '----<< アクション後のリロード >>-----
            '実行結果を取得
            Dim msg As String = ""
            If Session("Result") IsNot Nothing Then
                msg = CStr(Session("Result"))
                '結果をクリア
                Session("Result") = ""
            End If
            If msg <> "" Then
                ' With fewer than three parts, the title is shown with the generic failure text.
                ' Code 0 redirects to the text, and any other code shows the text in an alert.
                Dim outp() As String = msg.Split(",")
                If outp.Length < 3 Then
                    JMsgBox2(outp(0), "印刷処理に失敗しました。")
                Else
                    If outp(1) = "0" Then
                        Response.Redirect(outp(2))
                    Else
                        JMsgBox2(outp(0), outp(2))
                    End If
                End If

            End If

            Dim Para As String = ""
            ' Para is cleared once read, so a later postback does not print again.
            If Session("Para") IsNot Nothing Then
                Para = CStr(Session("Para"))
                '呼出しパラメータをクリア
                Session("Para") = ""
            End If

            If Para <> "" Then
                'DB再読込
                gdsn = "kokuho"
                If Session("DSN") IsNot Nothing Then
                    gdsn = CStr(Session("DSN"))
                End If

                '一覧表データ取得

                pr1.gCurrentDir = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")
                Dim execmsg As String = ""
                ' Print_Main runs on a thread-pool thread while this request blocks in Wait, and
                ' execmsg is read only after Wait returns.
                Task.Run(Sub() execmsg = Print_Main(Para)).Wait()
                Session("Result") = execmsg

                Dim outp() As String = execmsg.Split(",")
                ' For example, if Pdf_Add returns False, Print01 gives an empty string and execmsg
                ' is the title plus a trailing comma. Split then yields two parts, so the failure
                ' alert is shown.
                If outp.Length < 3 Then
                    JMsgBox2(outp(0), "印刷処理に失敗しました。")
                Else
                    If outp(1) = "0" Then
                        ' The print succeeded: 状況F records its date for the insurers printed (the
                        ' one insurer, or with gikbn1 = 1 those ticked in 複数選択; HCD 1 to 299 as printed).
                        Dim db As New OdbcDbIf
                        db.Connect("kokuho", "kokuho", "kokuho", -1)
                        Call New JCMENU2().UpdateJyokyouF_Print(db, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gikbn1, 1, 299)
                        db.Disconnect()
                        Response.Redirect(outp(2))
                    Else
                        JMsgBox2(outp(0), outp(2))
                    End If
                End If

            End If
            ClientScript.RegisterStartupScript(Me.GetType(), "timer", "exec_timer();", True)
        End If

    End Sub

    ''' <summary>
    ''' A mode other than J returns an empty string, which splits to one part and so ends in the
    ''' failure alert.
    ''' </summary>
    Private Function Print_Main(ByVal pPara As String) As String
        Dim rstr As String = ""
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
            Case "J"
                rstr = "保険者票印刷," & Print01()

        End Select
        Return rstr
    End Function

    ''' <summary>
    ''' Returns 0 with the PDF URL, 1 when JC01印_Print finds no data, 9 with the exception message,
    ''' or an empty string when merging fails. pr1 is closed in every case.
    ''' </summary>
    Private Function Print01() As Object
        Dim rstr As String = ""
        Try
            Dim pdfpath(0) As String  'PDF出力一覧表ファイル格納用
            Dim cnt As Integer = 0
            pr1.Open()

            If pr1.JC01印_Print() = True Then
                ' With cnt at 0 this keeps the array at one slot, so the report's file goes into
                ' pdfpath(0).
                ReDim Preserve pdfpath(cnt)
                pdfpath(cnt) = pr1.gPdfFile
                cnt += 1
            End If
            ' With no data Pdf_Add is not called: it would read the empty first slot of pdfpath.
            If cnt = 0 Then
                rstr = "1,印刷データが有りません。"
            ElseIf pr1.Pdf_Add(pdfpath) = True Then
                rstr = "0," & pr1.gPdfFileUrl
            End If
        Catch ex As Exception
            rstr = "9," & ex.Message
        Finally
            pr1.Close()
        End Try
        Return rstr
    End Function


    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim r As New Random
        ' The random suffix from 0 to 99998 gives most calls a distinct key, because ClientScript
        ' ignores a second script registered under the same type and key.
        Dim i As Integer = r.Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & i.ToString("00000"), _
                   "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub
    '
    Private Sub JMsgBox2(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and quotes are removed from the second message so it cannot end the
        ' single-quoted JavaScript string. The window closes after the alert.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        Dim msg = "alert('" & pMsg1 & "\n" & pMsg2 & "');window.close();"
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Error", msg, True)
    End Sub
End Class
