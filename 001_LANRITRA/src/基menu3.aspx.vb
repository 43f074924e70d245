Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class 基menu3
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Fields hold the login context. They are parsed from the klparam cookie when it is present,
    ''' otherwise taken from the Param_Struct in Session("Param"). Page_Load copies them back out of
    ''' pm on every request, so pm carries them across postbacks.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gklpara As String = ""
    Dim gken As String = ""
    Dim ggap As String = ""
    Dim gopt3 As String = ""
    ''' <summary>
    ''' Stays 0 unless SysLock_Get sets it, which happens only when gopt3 is "1" or "2". A value of
    ''' 1 keeps the 県 buttons disabled for 処理1 and hides 集計保険者選択.
    ''' </summary>
    Dim gLock As Integer = 0
    Dim gmenu As String
    Dim gmenu1 As String
    Dim gmenu2 As String
    Dim gmenu3 As String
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
    Dim kan As New ClsKan
    Dim sm As New ClsSumm
    Dim g有無f(99) As Integer
    ''' <summary>
    ''' Only indices 1 to 3 are used, as step flags set by Prs_状況Set. All eleven slots are zeroed
    ''' before each read.
    ''' </summary>
    Dim g状況f(10) As Integer
    ''' <summary>
    ''' Set from 保険者Ｆ in Prs_状況Set. It picks the confirm text in Prs_ClientCtrl and the flag passed
    ''' to KSUMM.aspx, which is 0 when this is True and 1 when it is False.
    ''' </summary>
    Dim 全保険者F As Boolean
    ''' <summary>
    ''' Radio state kept in Session("基menu3"). 処理F remembers the chosen action, and 再設F = 1 asks the
    ''' next load to re-select it.
    ''' </summary>
    Dim Mn As New ClsCommon.MenuF

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            'クッキー情報取得
            If Request.Cookies("klparam") IsNot Nothing Then
                ' The cookie value is passed through ClsCommon2.引数確認 before it is split. Fields
                ' are positional, so at least nine are required, and index 12 is read only when
                ' more than twelve exist. CInt or CDate on a bad field throws to the outer Catch.
                Dim klpara As String = ClsCommon2.引数確認(Request.Cookies("klparam").Value)
                Dim fld As String() = klpara.Split(","c)

                If fld.Length >= 9 Then
                    Dim KAIID As Integer = 0
                    ' When the first field is empty nothing is parsed, but pm is still built from
                    ' the fields' current values and saved below.
                    If fld(0) <> Nothing Then
                        guserid = fld(0)
                        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = CInt(fld(1))
                        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(fld(2))
                        gﾈﾝｹﾞﾂ = CDate(fld(3))
                        gﾈﾝﾄﾞ = CDate(fld(4))
                        gdiv = CInt(fld(5))
                        gken = fld(6)
                        ggap = fld(7)
                        KAIID = CInt(fld(8))
                        If fld.Length > 12 Then gopt3 = fld(12)
                    End If
                    pm.gklpara = klpara
                    pm.guserid = guserid
                    pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                    pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                    pm.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
                    pm.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                    pm.gdiv = gdiv
                    ' gmenu through gmenu3 have not been assigned yet on this path, and the kbn
                    ' selections are reset.
                    pm.gmenu = gmenu
                    pm.gmenu1 = gmenu1
                    pm.gmenu2 = gmenu2
                    pm.gmenu3 = gmenu3
                    pm.gken = gken
                    pm.ggap = ggap
                    pm.gopt3 = gopt3

                    pm.gikbn1 = 0
                    pm.gikbn2 = 0
                    pm.gikbn3 = 0
                    pm.gskbn1 = String.Empty
                    pm.gskbn2 = String.Empty
                    pm.gskbn3 = String.Empty

                    Session("Param") = pm
                    ' The DSN is "kl" followed by KAIID padded to three digits, so KAIID 7 gives
                    ' "kl007".
                    Session("DSN") = "kl" + KAIID.ToString("d3")
                End If
            End If
            ' With neither a cookie nor a session parameter, the visit is logged with client
            ' details and the user is sent to login. Redirect ends the request with a
            ' ThreadAbortException, which the empty Catch below absorbs.
            If Session("Param") Is Nothing Then

                Dim IPAdress = System.Web.HttpContext.Current.Request.UserHostAddress
                Dim BROWSER = Request.Browser.Browser + Request.Browser.Version
                Dim USERID As String = guserid
                If Session("USERID") IsNot Nothing Then
                    USERID = Session("USERID")
                End If
                Dim Msg As String = "USERIP=" & IPAdress & " BROWSER=" & BROWSER & " SSID=" & Session.SessionID & " USER=" & USERID
                cm.LogWrite(Msg & " 基MENU3_timeout")
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")

            Else
                pm = Session("Param")

            End If


            gklpara = pm.gklpara
            guserid = pm.guserid
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
            gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
            gdiv = pm.gdiv
            gken = pm.gken
            ggap = pm.ggap
            gopt3 = pm.gopt3
            gmenu = pm.gmenu
            gmenu1 = pm.gmenu1
            gmenu2 = pm.gmenu2
            gmenu3 = pm.gmenu3
            gikbn1 = pm.gikbn1
            gikbn2 = pm.gikbn2
            gikbn3 = pm.gikbn3
            gskbn1 = pm.gskbn1
            gskbn2 = pm.gskbn2
            gskbn3 = pm.gskbn3

            ' Display setup and the 運用環境 update run on the first load only, not on postbacks.
            If Not IsPostBack Then
                NENDO.ReadOnly = True
                TCD.ReadOnly = True
                TNM.ReadOnly = True
                ' Only the exact date 2019/01/01 is shifted five months, to 2019/06/01, before era
                ' conversion. Any other date converts as is.
                If gﾈﾝﾄﾞ = CDate("2019/01/01") Then    '2019/03/20 ST
                    NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) + "年度"
                Else
                    NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度"
                End If
                ' Formatted as two digits, so 3 becomes "03". The same text is the TCD condition
                ' for the master lookup.
                TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
                TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")

                状況1.ReadOnly = True
                状況2.ReadOnly = True
                状況3.ReadOnly = True
                矢1.ReadOnly = True
                矢2.ReadOnly = True
                処理1.Checked = True                                                'Default(印刷)
                ﾁｪｯｸ日時.ForeColor = Color.Black
                印刷日時.ForeColor = Color.Black
                処理1.AutoPostBack = True
                処理2.AutoPostBack = True
                処理3.AutoPostBack = True

                ' Sets SYSTEM = 2 in 運用環境 on every first load. Finally closes and disposes the
                ' connection even when the update fails.
                Dim dba As New OdbcDbIf
                Try
                    dba.Connect("kokuho", "kokuho", "kokuho", -1)
                    dba.ExecuteSql("UPDATE 運用環境 SET SYSTEM = 2;", -1)
                Finally
                    dba.Disconnect()
                    dba.Dispose()
                End Try
            End If

            ' On the first visit in a session the menu state starts with 処理F = 1. Later, when 再設F
            ' is 1, the saved 処理F re-selects its radio. 再設F is then reset to 0 and stored, so the
            ' restore happens once.
            If Session("基menu3") Is Nothing Then

                Mn.処理F = 1
                Mn.県計F = 0
                Mn.複保F = 0
                Mn.継続F = ""
                Mn.再設F = 0
                Session("基menu3") = Mn
            Else
                Mn = Session("基menu3")
                If Mn.再設F = 1 Then
                    Select Case Mn.処理F
                        Case 1
                            処理1.Checked = True                                                'Default(印刷)
                            処理2.Checked = False
                            処理3.Checked = False
                        Case 2
                            処理1.Checked = False
                            処理2.Checked = True                                                'Default(印刷)
                            処理3.Checked = False
                        Case 3
                            処理1.Checked = False
                            処理2.Checked = False
                            処理3.Checked = True                                                'Default(印刷)
                    End Select

                End If
                Mn.再設F = 0
                Session("基menu3") = Mn

            End If
            ' The lock check runs only for options "1" and "2". Otherwise gLock stays 0 and
            ' nothing is locked.
            If gopt3 = "1" Or gopt3 = "2" Then
                gLock = SysLock_Get()
            End If

            '状況設定
            Prs_状況Set()
            ' Must follow Prs_状況Set, because Prs_ClientCtrl reads 全保険者F, which that call sets.
            Prs_ボタンCtrl()

        Catch ex As Threading.ThreadAbortException
            '処理なし
        Catch ex As Exception
            ' Any other failure is logged and shown as a browser alert. The ThreadAbortException
            ' from redirects is handled above, so redirects are not reported as errors.
            Dim IPAdress = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim BROWSER = Request.Browser.Browser + Request.Browser.Version
            Dim USERID As String = guserid
            If USERID = "" AndAlso Session("USERID") IsNot Nothing Then
                USERID = Session("USERID")
            End If
            cm.LogWrite("USERIP=" & IPAdress & " BROWSER=" & BROWSER & " USER=" & USERID & " " & "基MENU3_Page_Load" & "  " & ex.Source & ":" & ex.Message)
            JMsgBox("基MENU3_Page_Load", ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first, pre-order walk: each control is added before its descendants, recursing through
    ''' every container. TopControl itself is not in the list.
    ''' </summary>
    Public Function GetAllControlls(ByVal TopControl As Control) As List(Of Control)

        Dim lstControls As New List(Of Control)
        For Each Entry As Control In TopControl.Controls

            lstControls.Add(Entry)
            lstControls.AddRange(GetAllControlls(Entry))

        Next

        Return lstControls

    End Function

    ''' <summary>
    ''' Only 処理1 gets a browser confirm on 県01. Cancelling returns false and stops the postback. For
    ''' 処理2 and 処理3 the script is cleared, so the click posts straight back.
    ''' </summary>
    Private Sub Prs_ClientCtrl()
        県01.OnClientClick = ""
        If 処理1.Checked = True Then
            If 全保険者F = True Then
                県01.OnClientClick = "return confirm('" & "全保険者のデータが完成していませんが集計処理を行いますか？" & "');"
            Else
                県01.OnClientClick = "return confirm('" & "集計処理を行いますか？" & "');"
            End If
        End If

    End Sub
    '***
    Private Sub Prs_状況Set()
        ' Four ClsKan steps run in order (selection file, status create, counts, status update).
        ' The first failure shows an alert and stops. Afterwards the prefecture-level row of 調状県Ｆ
        ' (hcd 0, div 'K') is read to colour the three step boxes.
        Dim dr As OdbcDataReader = Nothing
        Dim sSQL As String = ""
        Dim dba As New OdbcDbIf
        Dim bcn As Boolean = False
        Dim i As Integer

        If kan.基集計選択作成(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾈﾝﾄﾞ) = False Then                                '202003
            JMsgBox("選択ファイル", "作成に失敗しました。")
            Exit Sub
        End If

        '状況ファイル
        If kan.基SK作(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾈﾝﾄﾞ) = False Then
            JMsgBox("状況ファイル", "作成に失敗しました。")
            Exit Sub
        End If

        '状況ファイルより件数を更新
        If kan.基SK件(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾈﾝﾄﾞ) = False Then
            JMsgBox("状況ファイル", "件数更新に失敗しました。")
            Exit Sub
        End If

        '状況ファイルより状況を更新
        If kan.基SK更(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾈﾝﾄﾞ) = False Then
            JMsgBox("状況ファイル", "更新に失敗しました。")
            Exit Sub
        End If

        sSQL = "Select"
        sSQL = sSQL & " *"
        sSQL = sSQL & " From 調状県Ｆ"
        sSQL = sSQL & " Where nendo ='" & gﾈﾝﾄﾞ & "'"
        sSQL = sSQL & "   And tcd =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        sSQL = sSQL & "   And hcd = 0"
        sSQL = sSQL & "   And div ='K'"
        sSQL = sSQL & ";"
        ' Clearing first means an empty, failed or unmatched read leaves every flag at 0.
        For i = 0 To 10
            g状況f(i) = 0
        Next


        Try

            dba.Connect("kokuho", "kokuho", "kokuho", -1)
            bcn = True

            dr = dba.ExecuteSql2(sSQL, -1)

            '***
            If dr.HasRows = True Then
                dr.Read()

                ' 保険者Ｆ = 1 means every insurer is done, giving False and 完了. Any other value gives
                ' True and 未完了.
                If dr("保険者Ｆ") = 1 Then
                    全保険者F = False
                Else
                    全保険者F = True
                End If
                保険者状況.Text = IIf(全保険者F = True, "未完了", "完了")
                ' The date is shown as the era year from GetWareki, then "年", then month and day,
                ' then the stored time text. For example, 2020/04/05 contributes "年4月5日 " after
                ' the era year. A value that is not a date leaves the label empty.
                If IsDate(dr("ﾁｪｯｸ日付")) = True Then
                    ﾁｪｯｸ日時.Text = cm.GetWareki(Format(dr("ﾁｪｯｸ日付"), "yyyyMMdd").ToString) + "年" + Format(dr("ﾁｪｯｸ日付"), "M月d日 ") + dr("ﾁｪｯｸ時間").ToString
                Else
                    ﾁｪｯｸ日時.Text = ""
                End If
                If IsDate(dr("印刷日付")) = True Then
                    印刷日時.Text = cm.GetWareki(Format(dr("印刷日付"), "yyyyMMdd").ToString) + "年" + Format(dr("印刷日付"), "M月d日 ") + dr("印刷時間").ToString
                Else
                    印刷日時.Text = ""
                End If

                ' Precedence is 完了Ｆ = 1 (all three steps flagged, box 3 highlighted), then ﾌﾛｯﾋﾟｨＦ
                ' = 1 (steps 1 and 2, box 2), then 集計Ｆ 0 or 1 (step 1 only, box 1). Exit Try skips
                ' the Disconnect below, and Finally closes the connection because bcn is still
                ' True.
                If dr("完了Ｆ") = 1 Then
                    状況1.BackColor = Color.FromArgb(255, 237, 169)
                    状況2.BackColor = Color.FromArgb(255, 237, 169)
                    状況3.BackColor = Color.FromArgb(135, 206, 235)
                    状況1.ForeColor = Color.FromArgb(128, 0, 0)
                    状況2.ForeColor = Color.FromArgb(128, 0, 0)
                    状況3.ForeColor = Color.FromArgb(0, 0, 255)
                    矢1.BackColor = Color.FromArgb(255, 237, 169)
                    矢2.BackColor = Color.FromArgb(255, 237, 169)
                    矢1.ForeColor = Color.FromArgb(128, 0, 0)
                    矢2.ForeColor = Color.FromArgb(128, 0, 0)
                    矢1.Text = "▼"
                    矢2.Text = "▼"

                    '****
                    g状況f(1) = 1
                    g状況f(2) = 1
                    g状況f(3) = 1
                    Exit Try
                Else
                    If dr("ﾌﾛｯﾋﾟｨＦ") = 1 Then
                        状況1.BackColor = Color.FromArgb(255, 237, 169)
                        状況2.BackColor = Color.FromArgb(135, 206, 235)
                        状況3.BackColor = Color.FromArgb(255, 237, 169)
                        状況1.ForeColor = Color.FromArgb(128, 0, 0)
                        状況2.ForeColor = Color.FromArgb(0, 0, 255)
                        状況3.ForeColor = Color.FromArgb(0, 128, 0)
                        矢1.BackColor = Color.FromArgb(255, 237, 169)
                        矢2.BackColor = Color.FromArgb(255, 237, 169)
                        矢1.ForeColor = Color.FromArgb(128, 0, 0)
                        矢2.ForeColor = Color.FromArgb(0, 128, 0)
                        矢1.Text = "▼"
                        矢2.Text = "▽"

                        '****
                        g状況f(1) = 1
                        g状況f(2) = 1
                        g状況f(3) = 0
                        Exit Try
                    Else
                        ' A 集計Ｆ value other than 0 or 1 matches no branch, so the boxes keep their
                        ' existing colours and all flags stay 0.
                        If dr("集計Ｆ") = 1 Or dr("集計Ｆ") = 0 Then
                            状況1.BackColor = Color.FromArgb(135, 206, 235)
                            状況2.BackColor = Color.FromArgb(255, 237, 169)
                            状況3.BackColor = Color.FromArgb(255, 237, 169)
                            状況1.ForeColor = Color.FromArgb(0, 0, 255)
                            状況2.ForeColor = Color.FromArgb(0, 128, 0)
                            状況3.ForeColor = Color.FromArgb(0, 128, 0)
                            矢1.BackColor = Color.FromArgb(255, 237, 169)
                            矢2.BackColor = Color.FromArgb(255, 237, 169)
                            矢1.ForeColor = Color.FromArgb(0, 128, 0)
                            矢2.ForeColor = Color.FromArgb(0, 128, 0)
                            矢1.Text = "▽"
                            矢2.Text = "▽"

                            '****
                            g状況f(1) = 1
                            g状況f(2) = 0
                            g状況f(3) = 0
                            Exit Try
                        End If
                    End If
                End If
            Else
                状況1.BackColor = Color.FromArgb(135, 206, 235)
                状況2.BackColor = Color.FromArgb(255, 237, 169)
                状況3.BackColor = Color.FromArgb(255, 237, 169)
                状況1.ForeColor = Color.FromArgb(0, 0, 255)
                状況2.ForeColor = Color.FromArgb(0, 128, 0)
                状況3.ForeColor = Color.FromArgb(0, 128, 0)
                矢1.BackColor = Color.FromArgb(255, 237, 169)
                矢2.BackColor = Color.FromArgb(255, 237, 169)
                矢1.ForeColor = Color.FromArgb(0, 128, 0)
                矢2.ForeColor = Color.FromArgb(0, 128, 0)
                矢1.Text = "▽"
                矢2.Text = "▽"

                '****
                g状況f(1) = 1
                ' With no status row, the display matches the 集計Ｆ 0 or 1 case: step 1 is current.
                g状況f(2) = 0
                g状況f(3) = 0
            End If
            ' On the normal path the connection is closed here and bcn cleared, so Finally only
            ' disposes dba.
            dba.Disconnect()
            bcn = False
            dr.Dispose()
        Catch ex As Exception
            ' An error after connecting reaches Finally with bcn True, which closes the connection
            ' and disposes the reader.
            JMsgBox("状況Set", ex.Message)
        Finally
            If bcn = True Then
                dba.Disconnect()
                If dr IsNot Nothing Then
                    dr.Dispose()
                End If
            End If
            dba.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Every 県 button starts disabled and grey. 処理2 and 処理3 re-enable them regardless of the lock;
    ''' 処理1 does so only while gLock is 0. For example, 処理1 with gLock 1 leaves them disabled.
    ''' 集計保険者選択 is hidden whenever gLock is 1.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()
        Prs_ボタンAllCtrl(False)
        Prs_ClientCtrl()
        If 処理1.Checked = True And gLock = 0 Then
            Prs_ボタンAllCtrl(True)
        End If
        If 処理2.Checked = True Then
            Prs_ボタンAllCtrl(True)
        End If
        If 処理3.Checked = True Then
            Prs_ボタンAllCtrl(True)
        End If
        If gLock = 1 Then
            集計保険者選択.Visible = False
        Else
            集計保険者選択.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Buttons are matched by type and by "県" in the ID, so 県01 and any other such button toggle
    ''' together. Enabled state and colour always change as a pair.
    ''' </summary>
    Private Sub Prs_ボタンAllCtrl(ByVal Enable As Boolean)
        Dim lstC As List(Of Control) = GetAllControlls(Me.Page)

        For Each oControl As Control In lstC
            If Not oControl Is Nothing AndAlso
                        TypeOf oControl Is Button AndAlso
                           CType(oControl, Button).ID.Contains("県") Then
                CType(oControl, Button).Enabled = Enable
                CType(oControl, Button).ForeColor = IIf(Enable = True, Color.Black, Color.Gray)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Saves the selected radio as 処理F before leaving; with 処理3 checked the previous value is kept.
    ''' It also clears 再設F and records this page in gmenu so the next page can return here.
    ''' </summary>
    Private Sub Prs_処理Ctrl()
        Mn.再設F = 0
        If 処理1.Checked = True Then
            Mn.処理F = 1
        End If
        If 処理2.Checked = True Then
            Mn.処理F = 2
        End If
        Session("基menu3") = Mn
        pm.gmenu = "基menu3.aspx"
        Session("Param") = pm

    End Sub

    ''' <summary>
    ''' The radios post back on change, and this recomputes which 県 buttons are enabled and the
    ''' confirm script on 県01.
    ''' </summary>
    Private Sub 処理_CheckedChanged(sender As Object, e As EventArgs) Handles 処理1.CheckedChanged, 処理2.CheckedChanged, 処理3.CheckedChanged
        Prs_ボタンCtrl()
    End Sub


    ''' <summary>
    ''' One button performs the action chosen by the radio. 処理1 logs and redirects to aggregation,
    ''' 処理2 opens the print window and records printing, and 処理3 opens the year's formula PDF.
    ''' </summary>
    Protected Sub 県01_Click(sender As Object, e As EventArgs) Handles 県01.Click

        Prs_処理Ctrl()

        If 処理1.Checked = True Then
            Try

                Dim msg As String

                msg = ""
                ' Builds the aggregation query, for example KSUMM.aspx?P=K,1 when insurers are
                ' complete and P=K,0 when they are not.
                msg = msg & "KSUMM.aspx?P=K"
                msg = msg & "," & If(全保険者F = True, 0, 1)


                cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, TNM.Text, "保険基盤", "集計処理（安定負担金　繰入金額集計表）", "")
                Prs_状況Set()
                Response.Redirect(msg)
            Catch ex As Exception
                JMsgBox("集計処理", ex.Message)
            Finally
            End Try
        End If

        '***

        If 処理2.Checked = True Then
            Window_Open("KPRINT.aspx?P=KK", "安定負担金　繰入金額集計表")
            ' The print window opens from startup script after this postback. Meanwhile 基SK印
            ' records the print on the server, and Prs_状況Set redraws the status to include it.
            kan.基SK印(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾈﾝﾄﾞ)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, TNM.Text, "保険基盤", "印刷処理（安定負担金　繰入金額集計表）", "")
            Prs_状況Set()
        End If
        '***

        If 処理3.Checked = True Then
            ' The file name uses the four-digit year of gﾈﾝﾄﾞ, so a 2020 date opens
            ' PDF/KK10000_2020.pdf.
            Window_Open("PDF/KK10000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub
    Protected Sub ヘルプ_Click(sender As Object, e As EventArgs) Handles ヘルプ.Click
        Window_Open("PDF/HELP_CHK2_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "ヘルプ")
    End Sub

    ''' <summary>
    ''' Clears the sub-menu trail and records this page as gmenu before leaving, so the target can
    ''' return here.
    ''' </summary>
    Protected Sub 保険者処理_Click(sender As Object, e As EventArgs) Handles 保険者処理.Click
        pm.gmenu = "基menu3.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        Response.Redirect("基MENU2.aspx")
    End Sub
    Protected Sub 集計保険者選択_Click(sender As Object, e As EventArgs) Handles 集計保険者選択.Click
        pm.gmenu = "基menu3.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        Response.Redirect("基集計選択.aspx")

    End Sub

    Protected Sub データ入出力_Click(sender As Object, e As EventArgs) Handles データ入出力.Click

        Prs_処理Ctrl()

        pm.gmenu = "基menu3.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = "基FMENU2.aspx"
        ' When the prefecture row's ﾌﾛｯﾋﾟｨＦ is 1 the next menu receives gikbn1 = 3; otherwise it
        ' receives 0.
        If cm.Refer2("調状県Ｆ", "ﾌﾛｯﾋﾟｨＦ", "NENDO='" & gﾈﾝﾄﾞ & "' AND TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=0 AND DIV='K'", "") = 1 Then
            pm.gikbn1 = 3
        Else
            pm.gikbn1 = 0
        End If
        Session("Param") = pm
        ' Removing HCD選択 makes the data menu start without an earlier insurer selection.
        Session.Remove("HCD選択")
        Response.Redirect("基FMENU2.aspx")

    End Sub

    Protected Sub 様式選択一覧_Click(sender As Object, e As EventArgs) Handles 様式選択一覧.Click
        Window_Open("基様印刷.aspx", "保険基盤 保険者処理様式選択")

    End Sub
    Protected Sub 進行状況一覧_Click(sender As Object, e As EventArgs) Handles 進行状況一覧.Click

        '***
        Window_Open("進行状況保基.aspx", "保険基盤 保険者処理進行状況")

    End Sub
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        'クッキー情報書き込み
        Response.Cookies("klparam").Value = gklpara                         '有効期間
        ' Writes the parameter string back to the klparam cookie, valid for one day, so the main
        ' menu can rebuild the context. Passing False to Redirect lets the response finish without
        ' a ThreadAbortException.
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)       'クッキーを返す

        Response.Redirect("../KLKYO/KLMENU.aspx", False)

    End Sub

    ''' <summary>
    ''' Uses the same fields as Page_Load's log line, with class and function joined by "_". The
    ''' session ID is blank when no session exists.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ex As System.Exception)
        Dim IPAdress As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim BROWSER As String = Request.Browser.Browser & Request.Browser.Version
        Dim SSID As String = String.Empty
        Dim USERID As String = guserid
        If String.Empty.Equals(USERID) AndAlso Session("USERID") IsNot Nothing Then
            USERID = Session("USERID")
        End If
        If Session IsNot Nothing Then
            SSID = Session.SessionID
        End If

        Dim msg = String.Format("USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}", IPAdress, BROWSER, SSID, USERID, ClassName, FunctionName, ex.Source, ex.Message)
        cm.LogWrite(msg)
    End Sub

    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        ' Only registers the script, so the window opens when the browser runs the response. The
        ' window is placed top-left at 900×750 with scrollbars and resizing.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)       '***
    End Sub
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and quotes are removed from pMsg2 so it cannot end the JavaScript string
        ' literal early. pMsg1 also serves as the script key, so a second alert with the same
        ' title in one response is not added.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ScriptManager.RegisterStartupScript(Me, Me.GetType, pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)

    End Sub
    ''' <summary>
    ''' Reads the CHKIB lock row for this prefecture and the user's HCD. CHKIB_YM with "/01/01"
    ''' appended must parse as a date; 2020 gives 2020/01/01, which locks (1) when it is on or after
    ''' gﾈﾝﾄﾞ. A null, unparsable or missing value gives 0. The result is also stored in pm.gLock
    ''' and the session.
    ''' </summary>
    Protected Function SysLock_Get() As Integer
        Dim dba As New OdbcDbIf
        Dim dr As OdbcDataReader = Nothing
        Dim sSQL As String = ""
        Dim sDate As String = ""

        SysLock_Get = 0
        pm.gLock = 0


        Try
            dba.ConnectKyo("klkyo", "kokuho", "kokuho", -1)

            sSQL = ""
            sSQL += " select"
            sSQL += " CHKIB_YM"
            sSQL += " from KLSYSLOCK"
            sSQL += " where CHKIB = 1"
            sSQL += "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' The user ID is embedded with its single quotes doubled.
            sSQL += "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            sSQL += ";"

            dr = dba.ExecuteSql2(sSQL, -1)

            If dr.HasRows Then
                dr.Read()
                If IsDBNull(dr("CHKIB_YM")) = False Then
                    sDate = dr("CHKIB_YM") & "/01/01"
                Else
                    sDate = ""
                End If
                If IsDate(sDate) = False Then
                    SysLock_Get = 0
                    pm.gLock = 0
                Else
                    If Date.Parse(sDate) >= gﾈﾝﾄﾞ Then
                        SysLock_Get = 1
                        pm.gLock = 1
                    Else
                        SysLock_Get = 0
                        pm.gLock = 0
                    End If
                End If
            Else
                SysLock_Get = 0
                pm.gLock = 0
            End If
            Session("Param") = pm

        Catch ex As Exception
            ' Any failure counts as locked, so 処理1 stays disabled and the selection button is
            ' hidden.
            SysLock_Get = 1
            pm.gLock = 1
            Session("Param") = pm
            JMsgBox("SysLock_Get", ex.Message)
        Finally
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
            dba.Dispose()
            dba.Disconnect()
        End Try

    End Function

End Class
