' Builds PDF reports for the current login context and hands the merged file to the browser over
' two requests. The first request reads the report kind from the P query value, keeps it in
' session and emits script that posts the page back to itself. That postback takes the kind out of
' session, copies the session parameters into the ClsPrintk instance through Print_Main, and runs
' PrintK, PrintKK, PrintER1 or PrintER2. Each of those opens the printer object, collects one PDF
' path per report that produced output, merges them with Pdf_Add and closes the object. Their
' "code,text" answer, prefixed with a title, becomes either a redirect to the merged file or an
' alert.
Option Explicit On

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Web

''' <summary>
''' A new page instance serves each request, so the fields below hold nothing between requests and
''' are refilled from Session("Param") in every Page_Load.
''' </summary>
Public Class KPRINT
    Inherits System.Web.UI.Page

    Private guserid As String                       ' ログインユーザーＩＤ
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer
    Private gmenu As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    Private gchkkey As String                       ' 一括更新キーワード
    Private gupdchk(8) As String                ' 更新チェック（更新状態判定）

    Dim cm As New ClsCommon                         ' 共通クラス
    Private pm As ClsCommon.Param_Struct = Nothing  ' パラメータ
    Private pdfpath() As String
    Private cnt As Integer = 0
    ''' <summary>
    ''' Shared by Print_Main and the four Print functions: Print_Main loads its settings, and each
    ''' Print function wraps its use in Open and Close.
    ''' </summary>
    Dim pr1 As New ClsPrintk
    Dim gdsn As String
    ''' <summary>
    ''' Filled in PrintK from Session("PriSel"); an entry of Sel equal to 1 selects the report tied
    ''' to that index.
    ''' </summary>
    Dim Psel As ClsCommon.PriSel_Struct = Nothing  ' PAGE遷移パラメータ（印刷選択）

    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    '
    '   処理概要　：　画面初期処理
    '   機能　　　：
    '   備考　　　：
    '
    '   履歴　　　：　new  2012/08/01
    '                    /  /
    '
    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Without Session("Param") the user goes to the login page with mode=timeout;
        ' Response.Redirect ends the response, so the copy steps below do not run with an empty
        ' pm.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' These values are copied again on each request because the page instance is new each
        ' time; Print_Main later passes them on to pr1.
        guserid = pm.guserid                            ' ログインユーザーＩＤ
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

            ' The raw parameter box and the execute button stay on the page but are hidden from
            ' view.
            Param.Style.Add("visibility", "hidden")
            ExeBtn.Style.Add("visibility", "hidden")

            ' The expected kinds are K, KK, ERR1 and ERR2, the cases Print_Main handles. A missing
            ' P gives Nothing.
            Dim para As String = Me.Page.Request.QueryString.Get("P")

            Param.Text = para
            ' Kept in session because the form post built below does not carry the P query value;
            ' the postback branch reads it from here.
            Session("Para") = para

            ' Only ERR1 sets the status label; the other kinds leave it unchanged.
            If para = "ERR1" Then
                lbMess.Text = "ﾁｪｯｸ処理実行中"
            End If

            ' VB compares Nothing equal to an empty string, so a missing or empty P skips the
            ' automatic post, and nothing is printed.
            If para <> "" Then
                ' Drops any earlier result so the coming postback does not show an answer from a
                ' previous run.
                Session.Remove("Result")
                Dim frm As String = Form.ClientID
                ' With a form client id of form1 this gives form1.method = "post";form1.action =
                ' "KPRINT.aspx?subdisp=true";form1.submit(); which posts the page to itself and
                ' takes it into the Else branch below.
                Dim scriptstr As String = frm & ".method = ""post"";" & frm & ".action = ""KPRINT.aspx?subdisp=true"";" & frm & ".submit();"
                ClientScript.RegisterStartupScript(Page.GetType(), "startup", scriptstr, True)
                ClientScript.RegisterStartupScript(Page.GetType(), "timer", "exec_timer();", True)

            End If
        Else
            ' タイマーからのリクエスト
            Dim data As String = ""
            ' Result is set to an empty string instead of removed, so later postbacks find an
            ' empty value and skip this block.
            If Session("Result") IsNot Nothing Then
                data = CType(Session("Result"), String)
                Session.Item("Result") = ""
            End If

            If data <> "" Then
                Dim ar() As String = data.Split(",")
                ' Same parsing as the print result below: fewer than three comma pieces gives the
                ' fixed failure text, code "0" redirects, and any other code shows the third
                ' piece.
                If ar.Length < 3 Then
                    JMsgBox2(ar(0), "印刷処理に失敗しました。")
                Else
                    If ar(1) = "0" Then
                        Response.Redirect(ar(2))
                    Else
                        JMsgBox2(ar(0), ar(2))
                    End If
                End If

            End If

            Dim para As String = ""
            ' Para is cleared once read, so only the first postback prints; later postbacks from
            ' the timer find an empty value and skip the print.
            If Session("Para") IsNot Nothing Then
                para = CType(Session("Para"), String)
                Session.Item("Para") = ""
            End If

            If para <> "" Then
                ' "kokuho" is the data source name used when the session holds no DSN.
                gdsn = "kokuho"
                If Session("DSN") IsNot Nothing Then
                    gdsn = CType(Session("DSN"), String)
                End If
                ' Gives pr1 the physical folder of the application root. For example, an
                ' ApplicationPath of /app maps "/app/".
                pr1.gCurrentDir = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath & "/")

                Dim result As String = ""

                ' 非同期開始 .net4.5だと別に差がない気が？　5だといいかも。
                Dim task As System.Threading.Tasks.Task = System.Threading.Tasks.Task.Run(Sub()
                                                                                              ' The lambda assigns to the captured local result.
                                                                                              ' The Wait call below blocks this request until
                                                                                              ' Print_Main returns, so result is filled before it
                                                                                              ' is split.
                                                                                              result = Print_Main(para)
                                                                                          End Sub)
                task.Wait()
                ' The result is handled below on this request and is not stored, so the timer
                ' postback does not show it again.
                ' Results look like "title,code,text". For example, "エラー印刷,0,url" redirects to
                ' url, and "エラー印刷,1,印刷データが有りません。" shows an alert. Only the third comma piece is
                ' shown, so text after a further comma is dropped.
                Dim ar() As String = result.Split(",")
                If ar.Length < 3 Then
                    JMsgBox2(ar(0), "印刷処理に失敗しました。")
                Else
                    If ar(1) = "0" Then
                        ' Response.Redirect ends the response here, so on success the timer script
                        ' below is not sent.
                        Response.Redirect(ar(2))
                    Else
                        JMsgBox2(ar(0), ar(2))
                    End If
                End If

            End If
            ' Registered on each postback that reaches this line, including ones that printed
            ' nothing or showed an alert.
            ClientScript.RegisterStartupScript(Page.GetType(), "timer", "exec_timer();", True)

        End If
    End Sub

    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    '
    '   処理概要　：　印刷メイン処理
    '   機能　　　：
    '             ：　
    '   備考　　　：
    '   戻り値　　：
    '
    '   履歴　　　：　new 2022/2/21
    '
    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    Private Function Print_Main(pPara As String) As String

        Dim rtn As String = "" ' Error返却文字列

        ' The settings are copied before the Select so every report kind starts from the same
        ' values; gdsn was set in Page_Load just before this call.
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

        ' An unmatched kind leaves rtn empty. Splitting "" gives one empty piece, so Page_Load
        ' shows the fixed failure text with an empty title.
        Select Case pPara

            Case "K"
                ' The Print function returns "0,url", "1,message" or "9,exception text", so the
                ' full answer reads, for example, "保険基盤一括印刷,1,印刷データが有りません。".
                rtn = "保険基盤一括印刷," & PrintK()

            Case "KK"
                rtn = "保険基盤一括印刷," & PrintKK()

            Case "ERR1"
                rtn = "エラー印刷," & PrintER1

            Case "ERR2"
                rtn = "エラー印刷," & PrintER2

        End Select

        Return rtn

    End Function

    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    '
    '   処理概要　：　非表示データ一括作成
    '   機能　　　：
    '             ：　
    '   備考　　　：
    '   戻り値　　：
    '
    '   履歴　　　：　new 2022/2/21
    '
    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    Private Function PrintK()

        Dim rtn As String = "" ' Error返却文字列

        Try

            ' pie counts the files collected so far and is also the index of the next free slot in
            ' pdf.
            Dim pie As Integer = 0
            Dim pdf() As String
            ' pdf starts with one empty slot. Each ReDim Preserve pdf(pie) below grows it to pie +
            ' 1 slots before the new path is stored.
            ReDim pdf(0)

            ' Open is inside Try so that the Finally block closes pr1 even when Open itself
            ' throws.
            pr1.Open()

            Psel = CType(Session("PriSel"), ClsCommon.PriSel_Struct)

            ' Reports run in the order written, not in Sel index order. For 基021 this is F1 (3,
            ' 4), then F2 (1, 2), F3 (5, 6), F4 (7, 8). The order of pdf, and so the order passed
            ' to Pdf_Add, follows the same sequence.
            If Psel.Sel(3) = 1 Then
                If pr1.基021F1印_Print Then
                    ReDim Preserve pdf(pie)
                    ' gPdfFile is read right after the call that returned True, before the next
                    ' print call runs.
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(4) = 1 Then
                If pr1.基021F1続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(1) = 1 Then
                If pr1.基021F2印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(2) = 1 Then
                If pr1.基021F2続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(5) = 1 Then
                If pr1.基021F3印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(6) = 1 Then
                If pr1.基021F3続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(7) = 1 Then
                If pr1.基021F4印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(8) = 1 Then
                If pr1.基021F4続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(11) = 1 Then
                ' 基022 follows the same pattern as 基021 with indexes offset by eight: F1 uses 11
                ' and 12, F2 uses 9 and 10, F3 uses 13 and 14, F4 uses 15 and 16.
                If pr1.基022F1印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(12) = 1 Then
                If pr1.基022F1続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(9) = 1 Then
                If pr1.基022F2印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(10) = 1 Then
                If pr1.基022F2続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(13) = 1 Then
                If pr1.基022F3印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(14) = 1 Then
                If pr1.基022F3続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(15) = 1 Then
                If pr1.基022F4印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(16) = 1 Then
                If pr1.基022F4続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(19) = 1 Then
                ' 基023 again puts F1 (19, 20) ahead of F2 (17, 18), then F3 (21, 22) and F4 (23,
                ' 24).
                If pr1.基023F1印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(20) = 1 Then
                If pr1.基023F1続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(17) = 1 Then
                If pr1.基023F2印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(18) = 1 Then
                If pr1.基023F2続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(21) = 1 Then
                If pr1.基023F3印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(22) = 1 Then
                If pr1.基023F3続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(23) = 1 Then
                If pr1.基023F4印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(24) = 1 Then
                If pr1.基023F4続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If

            ' 基024 uses indexes 34 to 41 yet runs before 基025, which uses 25 to 27. Index order
            ' and print order differ here as well.
            If Psel.Sel(36) = 1 Then
                If pr1.基024F1印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(37) = 1 Then
                If pr1.基024F1続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(34) = 1 Then
                If pr1.基024F2印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(35) = 1 Then
                If pr1.基024F2続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(38) = 1 Then
                If pr1.基024F3印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(39) = 1 Then
                If pr1.基024F3続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(40) = 1 Then
                If pr1.基024F4印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(41) = 1 Then
                If pr1.基024F4続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If

            ' 基025 has only F1 and F2 reports: F1 uses 25 and 26, and F2 uses 27.
            If Psel.Sel(25) = 1 Then
                If pr1.基025F1印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(26) = 1 Then
                If pr1.基025F1続印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(27) = 1 Then
                If pr1.基025F2印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If

            ' The single-report forms of 基021 to 基023 use indexes 28 to 30; 基024 uses 42 and 基025
            ' uses 31.
            If Psel.Sel(28) = 1 Then
                If pr1.基021印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(29) = 1 Then
                If pr1.基022印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(30) = 1 Then
                If pr1.基023印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If

            If Psel.Sel(42) = 1 Then
                If pr1.基024印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If

            If Psel.Sel(31) = 1 Then
                If pr1.基025印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If

            ' 基01 and 基03 use indexes 32 and 33 and come last in the merged output.
            If Psel.Sel(32) = 1 Then
                If pr1.基01印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If
            If Psel.Sel(33) = 1 Then
                If pr1.基03印_Print Then
                    ReDim Preserve pdf(pie)
                    pdf(pie) = pr1.gPdfFile
                    pie += 1
                End If
            End If


            ' pie stays 0 when nothing was selected or no selected report returned True. Example:
            ' only Sel(3) and Sel(1) are 1 and both succeed, so pdf holds two paths, pie is 2, and
            ' Pdf_Add gets them in that order.
            If pie = 0 Then
                rtn = "1,印刷データが有りません。"
            Else
                ' If Pdf_Add returns False, rtn stays empty. Print_Main then returns "保険基盤一括印刷,",
                ' which splits into two pieces, and Page_Load shows the fixed failure text.
                If pr1.Pdf_Add(pdf) Then
                    rtn = "0," + pr1.gPdfFileUrl
                End If

            End If

        Catch ex As Exception
            ' Code 9 carries the exception message. Page_Load shows it as the third comma piece.
            rtn = "9," + ex.Message
        Finally
            ' Runs on success, on the no-data path and after an exception, so every Open above is
            ' matched by a Close.
            pr1.Close()
        End Try

        Return rtn

    End Function

    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    '
    '   処理概要　：　表示データPDF出力
    '   機能　　　：
    '             ：　
    '   備考　　　：
    '   戻り値　　：
    '
    '   履歴　　　：　new 2022/2/21
    '
    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    Private Function PrintKK()

        Dim rtn As String = "" ' Error返却文字列

        Try

            Dim pie As Integer = 0
            Dim pdf() As String
            ReDim pdf(0)

            pr1.Open()

            ' KK prints one fixed report with no selection check; the result codes are the same as
            ' in PrintK.
            If pr1.基安印_Print Then
                ReDim Preserve pdf(pie)
                pdf(pie) = pr1.gPdfFile
                pie += 1
            End If

            If pie = 0 Then
                rtn = "1,印刷データが有りません。"
            Else
                If pr1.Pdf_Add(pdf) Then
                    rtn = "0," + pr1.gPdfFileUrl
                End If

            End If

        Catch ex As Exception
            rtn = "9," + ex.Message
        Finally
            pr1.Close()
        End Try

        Return rtn

    End Function

    Private Function PrintER1()

        Dim rtn As String = "" ' Error返却文字列

        Try

            Dim pie As Integer = 0
            Dim pdf() As String
            ReDim pdf(0)

            pr1.Open()

            ' ERR1 prints one check-error report; its answer is built the same way as in PrintKK.
            If pr1.CHERR印_Print Then
                ReDim Preserve pdf(pie)
                pdf(pie) = pr1.gPdfFile
                pie += 1
            End If

            If pie = 0 Then
                rtn = "1,印刷データが有りません。"
            Else
                If pr1.Pdf_Add(pdf) Then
                    rtn = "0," + pr1.gPdfFileUrl
                End If

            End If

        Catch ex As Exception
            rtn = "9," + ex.Message
        Finally
            pr1.Close()
        End Try

        Return rtn

    End Function

    Private Function PrintER2()

        Dim rtn As String = "" ' Error返却文字列

        Try

            Dim pie As Integer = 0
            Dim pdf() As String
            ReDim pdf(0)

            pr1.Open()

            ' ERR2 differs from ERR1 only in the report it calls on pr1.
            If pr1.CHERR印2_Print Then
                ReDim Preserve pdf(pie)
                pdf(pie) = pr1.gPdfFile
                pie += 1
            End If

            If pie = 0 Then
                rtn = "1,印刷データが有りません。"
            Else
                If pr1.Pdf_Add(pdf) Then
                    rtn = "0," + pr1.gPdfFileUrl
                End If

            End If

        Catch ex As Exception
            rtn = "9," + ex.Message
        Finally
            pr1.Close()
        End Try

        Return rtn

    End Function


    '---------------------------------------------------------------------------------
    '　機能：子ウィンドウを起動する
    '　引数：  pName  - 遷移先ＵＲＬ
    '　　　：　pTitle - ウィンドウタイトル
    '　戻値：
    '---------------------------------------------------------------------------------
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        ' ウィンドウメイン
        ' ランダムな数でキーを作る（キーが固定だと何度も開けない）
        Dim rndInt As Integer = New Random().Next(99999)
        ' Next(99999) returns 0 through 99998, and the format pads to five digits, so 42 gives
        ' "Key00042".
        Dim key As String = "Key" + rndInt.ToString("00000")
        ' 遷移

        ClientScript.RegisterStartupScript(Me.GetType(), key, "<script type='text/javascript'>" & "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")

    End Sub

    '********************************************************************************
    '　機能：メッセージボックスを表示する（２行）
    '　引数：  pMsg1 - メッセージ１
    '　　　：　pMsg2 - メッセージ２
    '********************************************************************************
    Private Sub JMsgBox2(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' 改行を削除
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "")
        ' Quotes are removed because the text is placed inside a single-quoted JavaScript literal.
        ' Example: "a'b" plus CR LF plus "c" becomes "abc".
        pMsg2 = pMsg2.Replace("'", "")
        pMsg2 = pMsg2.Replace("""", "")

        ' The "\n" here is a literal backslash and n that JavaScript reads as a line break, so the
        ' title and message appear on two lines; the window closes after the alert is dismissed.
        Dim msg As String = "alert('" & pMsg1 & "\n" & pMsg2 & "');window.close();"

        ' A second block with the same type and key "Error" is ignored by ClientScriptManager, so
        ' only the first message registered in a request is shown.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Error", msg, True)

    End Sub

    '----------------------------------------------------------------------------------------------
    'ログにエラー内容を出力
    '　　ClassName：　クラス名(String)
    '　　FunctionName：　処理名(String)
    '　　ex：　例外(Exception)
    '----------------------------------------------------------------------------------------------
    Private Sub LogWrite(ClassName As String, FunctionName As String, ex As Exception)

        ' The client address and browser name plus version go into the log line together with the
        ' session id and user.
        Dim userHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim BrowserType As String = Request.Browser.[Browser] + Request.Browser.Version
        Dim sessionID As String = String.Empty
        Dim userId As String = guserid
        Dim format As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"

        ' When guserid is empty, the user id falls back to Session("USERID") if that is set.
        If String.Empty.Equals(userId) AndAlso Session("USERID") IsNot Nothing Then
            userId = CType(Session("USERID"), String)
        End If
        If Session IsNot Nothing Then
            sessionID = Session.SessionID
        End If
        ' ex.Source and ex.Message fill the last two slots; the stack trace is not included.
        cm.LogWrite(String.Format(format, userHostAddress, BrowserType, sessionID, userId, ClassName, FunctionName, ex.Source, ex.Message))

    End Sub

End Class
