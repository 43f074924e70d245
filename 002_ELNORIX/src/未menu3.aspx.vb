Imports System.Web
Imports System.Web.UI
Imports System.Drawing
Imports System.Data.Odbc
Imports GALDATEC.ClsCommon

Partial Public Class 未menu3
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' User ID from the first field of the decoded cookie, or from the session parameters. It is
    ''' also used in the SQL lock lookup and in log lines.
    ''' </summary>
    Dim guserid As String               ' ユーザＩＤ
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date                  '処理年月
    Dim gﾈﾝﾄﾞ As Date                  '処理年度
    Dim gdiv As Integer                 '0:後期高齢、1:国保、2:介護
    Dim gklpara As String = ""          '基幹からのパラメータ
    Dim gken As String = ""
    Dim ggap As String = ""
    Dim gopt3 As String = ""            '機能（menu3）
    Dim gLock As Integer = 0            'SysLock
    Dim gmenu As String                 '呼び元
    Dim gmenu1 As String                '呼び元
    Dim gmenu2 As String                '呼び元
    Dim gmenu3 As String                '呼び元
    Dim gikbn1 As Integer               '貼付け区分（0:データ化なし、1:バックアップデータから、2:前回データから、3:前年度データから）
    Dim gikbn2 As Integer               '貼付け区分（0:データ化なし、1:バックアップデータから、2:前回データから、3:前年度データから）
    Dim gikbn3 As Integer               '貼付け区分（0:データ化なし、1:バックアップデータから、2:前回データから、3:前年度データから）
    Dim gskbn1 As String                '決算区分（choice=2を設定して決算データ化する）
    Dim gskbn2 As String                '決算区分（choice=2を設定して決算データ化する）
    Dim gskbn3 As String                '決算区分（choice=2を設定して決算データ化する）
    Dim gchkkey As String               'シート非保護解除文字列
    ''' <summary>
    ''' Holds nine elements, indexes 0 to 8.
    ''' </summary>
    Dim gupdchk() As String = New String(8) {}  '配列値(0)は前回更新時の値とする4:なし、5:手直し、6:再点検・・．軸が0で値（列）が0は保険者計として使用する)
    Dim cm As New ClsCommon
    Dim pm As Param_Struct = Nothing
    Dim kan As New ClsMan
    Dim sm As New ClsSumm
    ''' <summary>
    ''' Holds one hundred elements, indexes 0 to 99.
    ''' </summary>
    Dim g有無f(99) As Integer
    ''' <summary>
    ''' Prs_状況Set zeroes all eleven elements and then sets only indexes 1 to 3, one index per stage
    ''' the prefecture has reached.
    ''' </summary>
    Dim g状況f(10) As Integer           '0:県システム完了　1:確定　2:フロッピィーデータ確定　3:データ化（手入力）済　4：各種データ取込済　5:集計済　6:印刷済（様式6号のみ）　7:点検済、8:要検討　9：手直し中
    ''' <summary>
    ''' True unless the prefecture row's 保険者Ｆ is 1. It selects the confirm text for 県01 and the last
    ''' value sent to MSUMM.aspx.
    ''' </summary>
    Dim 全保険者F As Boolean
    Dim Mn As MenuF = Nothing

    ''' <summary>
    ''' Walks the tree depth-first and puts each control before its own descendants. TopControl
    ''' itself is not in the returned flat list.
    ''' </summary>
    Public Function GetAllControlls(ByVal TopControl As Web.UI.Control) As List(Of Control)
        Dim controls As New List(Of Control)()
        For Each ctrl As Control In TopControl.Controls
            controls.Add(ctrl)
            controls.AddRange(GetAllControlls(ctrl))
        Next
        Return controls
    End Function

    ''' <summary>
    ''' The steps run in a fixed order: parse the cookie, restore from the session, copy into the
    ''' fields, do first-request setup, restore the menu state, read the lock, show the status, then
    ''' set the buttons. Later steps read fields set by earlier ones.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '引数情報取得(klparam=userid,tcd,hcd,nendo,saveym,div)
            If Request.Cookies("klparam") IsNot Nothing Then
                Dim klparam() As String
                ' The cookie value goes through ClsCommon2.引数確認 before it is split on commas. A
                ' value with fewer than nine fields is ignored, and the session must then already
                ' hold the parameters.
                Dim values As String = ClsCommon2.引数確認(Request.Cookies("klparam").Value)
                klparam = values.Split(","c)
                If klparam.Length >= 9 Then
                    Dim hKakuchoF As Integer = 0
                    ' In VB, a String compared with Nothing is compared with "". An empty first
                    ' field skips the parsing, but pm is still filled from the fields' current
                    ' values and stored.
                    If klparam(0) <> Nothing Then
                        guserid = klparam(0)
                        ' CType throws on non-numeric or non-date text. The Catch at the end of
                        ' the method then logs the error and shows it.
                        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = CType(klparam(1), Integer)
                        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CType(klparam(2), Integer)
                        gﾈﾝｹﾞﾂ = CType(klparam(3), Date)
                        gﾈﾝﾄﾞ = CType(klparam(4), Date)
                        gdiv = CType(klparam(5), Integer)
                        gken = klparam(6)
                        ggap = klparam(7)
                        hKakuchoF = CType(klparam(8), Integer)
                        ' gopt3 comes from the thirteenth field only. With 9 to 12 fields it stays
                        ' "", so SysLock_Get is never called.
                        If klparam.Length > 12 Then gopt3 = klparam(12)
                    End If
                    '引き渡されたパラメータのセット
                    pm.gklpara = values
                    pm.guserid = guserid
                    pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                    pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                    pm.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
                    pm.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                    pm.gdiv = gdiv
                    ' The gmenu fields have not been assigned yet at this point, so the
                    ' return-menu values in the session are cleared.
                    pm.gmenu = gmenu
                    pm.gmenu1 = gmenu1
                    pm.gmenu2 = gmenu2
                    pm.gmenu3 = gmenu3
                    pm.gken = gken
                    pm.ggap = ggap
                    pm.gopt3 = gopt3
                    ' A fresh cookie always resets the paste kinds to 0 and the settlement kinds
                    ' to empty.
                    pm.gikbn1 = 0
                    pm.gikbn2 = 0
                    pm.gikbn3 = 0
                    pm.gskbn1 = String.Empty
                    pm.gskbn2 = String.Empty
                    pm.gskbn3 = String.Empty
                    Session("Param") = pm
                    ' The ninth field picks the ODBC name, padded to three digits. For example, 5
                    ' gives "kl005".
                    Session("DSN") = "kl" + hKakuchoF.ToString("d3")
                End If
            End If
            ' With neither a usable cookie nor stored parameters, the request is logged and sent
            ' to login with mode=timeout.
            If Session("Param") Is Nothing Then
                Dim sUserIp As String = System.Web.HttpContext.Current.Request.UserHostAddress
                Dim sBrowser As String = Request.Browser.Browser + Request.Browser.Version
                Dim sUid As String = guserid
                If Session("USERID") IsNot Nothing Then sUid = Session("USERID")
                Dim sMsg As String = "USERIP=" + sUserIp + " BROWSER=" + sBrowser + " SSID=" + Session.SessionID + " USER=" + sUid
                cm.LogWrite(sMsg + " 未MENU3_timeout")
                ' Response.Redirect ends the request by raising ThreadAbortException. The first
                ' Catch below swallows it so that it is not logged as an error.
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                pm = CType(Session("Param"), Param_Struct)
            End If

            ' The fields are copied back from pm so they hold the same values whether they came
            ' from the cookie or from an earlier request.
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

            ' Runs on the first request only. Postbacks keep these control settings through view
            ' state.
            If Not IsPostBack Then
                NENDO.ReadOnly = True
                TCD.ReadOnly = True
                TNM.ReadOnly = True
                ' For one particular year value, the label is built from the date five months
                ' later. Otherwise it is built from gﾈﾝﾄﾞ itself.
                If gﾈﾝﾄﾞ = "2019/01/01" Then
                    NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) + "年度"
                Else
                    NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度"
                End If
                ' Two-digit code, so 5 shows as "05". The same text is also used in the Refer
                ' condition on the next statement.
                TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
                '保険者名称取得
                TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + TCD.Text, "")

                状況1.ReadOnly = True : 状況2.ReadOnly = True : 状況3.ReadOnly = True
                矢1.ReadOnly = True : 矢2.ReadOnly = True

                処理1.Checked = True

                ﾁｪｯｸ日時.ForeColor = Color.Black : 印刷日時.ForeColor = Color.Black

                処理1.AutoPostBack = True : 処理2.AutoPostBack = True : 処理3.AutoPostBack = True

                'KLSUMM.aspx用
                Dim odbc As OdbcDbIf = New OdbcDbIf
                ' Each first load sets 運用環境.SYSTEM to 2. Finally closes the connection even when
                ' the update fails.
                odbc.Connect("kokuho", "kokuho", "DB_PASSWORD", -1)
                Try
                    odbc.ExecuteSql("UPDATE 運用環境 SET SYSTEM = 2;", -1)
                Finally
                    odbc.Disconnect()
                    odbc.Dispose()
                End Try
            End If
            '戻り制御
            If Session("未menu3") Is Nothing Then
                Mn.処理F = 1
                Mn.県計F = 0
                Mn.複保F = 0
                Mn.継続F = ""
                Mn.再設F = 0
                Session("未menu3") = Mn
            Else
                Mn = CType(Session("未menu3"), MenuF)

                ' The saved radio choice is reapplied only when 再設F is 1. 再設F is then set back to
                ' 0, so the restore happens once.
                If Mn.再設F = 1 Then
                    Select Case Mn.処理F
                        Case 1
                            処理1.Checked = True
                            処理2.Checked = False
                            処理3.Checked = False
                        Case 2
                            処理1.Checked = False
                            処理2.Checked = True
                            処理3.Checked = False
                        Case 3
                            処理1.Checked = False
                            処理2.Checked = False
                            処理3.Checked = True
                    End Select
                End If
                Mn.再設F = 0
                ' Session is assigned again after Mn changes so that the stored state includes the
                ' reset 再設F.
                Session("未menu3") = Mn
            End If

            ' Only gopt3 values "1" and "2" read the lock. Any other value leaves gLock at its
            ' initial 0.
            If gopt3 = "1" Or gopt3 = "2" Then
                gLock = SysLock_Get()
            End If

            ' Prs_状況Set must run first, because Prs_ボタンCtrl calls Prs_ClientCtrl, which reads
            ' 全保険者F set by Prs_状況Set.
            Call Prs_状況Set()
            Call Prs_ボタンCtrl()

        Catch ex As Threading.ThreadAbortException
        Catch ex As Exception
            Dim sUserIp As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim sBrowser As String = Request.Browser.Browser + Request.Browser.Version
            Dim sUid As String = guserid
            ' guserid is empty when neither the cookie nor the session supplied it, so the
            ' session's USERID is tried instead.
            If sUid = "" Then
                If Session("USERID") IsNot Nothing Then sUid = Session("USERID")
            End If
            Dim sMsg As String = "USERIP=" + sUserIp + " BROWSER=" + sBrowser + " USER=" + sUid
            cm.LogWrite(sMsg + " 未MENU3_Page_Load  " + ex.Source + ":" + ex.Message)
            Call JMsgBox("未MENU3_Page_Load", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The confirm text is cleared first so that options 2 and 3 post back without a prompt.
    ''' Returning false from confirm cancels the click in the browser.
    ''' </summary>
    Private Sub Prs_ClientCtrl()
        県01.OnClientClick = ""
        If 処理1.Checked = True Then
            If 全保険者F = True Then
                県01.OnClientClick = "return confirm('全保険者のデータが完成していませんが集計処理を行いますか？');"
            Else
                県01.OnClientClick = "return confirm('集計処理を行いますか？');"
            End If
        End If
    End Sub

    ''' <summary>
    ''' The four kan steps must succeed in order. The first failure shows an alert and returns
    ''' before the status query, so 全保険者F and the status controls are not refreshed.
    ''' </summary>
    Private Sub Prs_状況Set()
        Dim dr As OdbcDataReader = Nothing
        Dim sqlstr As String = ""
        Dim odbc As New OdbcDbIf
        Dim ldbF As Boolean = False
        '・・・・・・・・・処理内容・・・・・・・・・・・・・・・・・・・
        '未調状選択Ｆを作成する（事業所が１以上あり有無がすべて0の保険者のみ）
        If kan.未集計選択作成(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾈﾝﾄﾞ) = False Then
            Call JMsgBox("選択ファイル", "作成に失敗しました。")
            Exit Sub
        End If
        '未処理と集計済の保険者は処理しない
        If kan.未SK作(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾈﾝﾄﾞ) = False Then
            Call JMsgBox("状況ファイル", "作成に失敗しました。")
            Exit Sub
        End If
        '件数（ﾌﾛｯﾋﾟｨ件)を更新する
        If kan.未SK件(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾈﾝﾄﾞ) = False Then
            Call JMsgBox("状況ファイル", "件数更新に失敗しました。")
            Exit Sub
        End If
        '入出力制御状況を更新する
        If kan.未SK更(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾈﾝﾄﾞ) = False Then
            Call JMsgBox("状況ファイル", "更新に失敗しました。")
            Exit Sub
        End If

        ' Reads the prefecture-level row (hcd 0, div M) for the current year and prefecture. The
        ' same filter is rebuilt in データ入出力_Click.
        sqlstr = "Select"
        sqlstr += " *"
        sqlstr += " From 調状県Ｆ"
        sqlstr += " Where nendo ='" & gﾈﾝﾄﾞ & "'"
        sqlstr += "   And tcd =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        sqlstr += "   And hcd = 0"
        sqlstr += "   And div ='" & "M" & "'"
        sqlstr += ";"
        ' Every element is cleared so that only the branch taken below decides which stages are
        ' marked.
        For ii = 0 To 10
            g状況f(ii) = 0
        Next
        Try
            odbc.Connect("kokuho", "kokuho", "DB_PASSWORD", -1)
            ldbF = True
            dr = odbc.ExecuteSql2(sqlstr, -1)
            ' Only the first matching row is read.
            If dr.HasRows Then
                dr.Read()
                ' For example, 保険者Ｆ = 0 gives 全保険者F True and the text "未完了". Only the value 1
                ' gives "完了".
                If dr("保険者Ｆ") = 1 Then
                    全保険者F = False
                Else
                    全保険者F = True
                End If
                保険者状況.Text = IIf(全保険者F = True, "未完了", "完了")
                ' A non-date value, such as a null column, blanks the label. Otherwise the label
                ' is the era year from GetWareki, then "年", the month and day, and the stored time
                ' text.
                If IsDate(dr("ﾁｪｯｸ日付")) Then
                    ﾁｪｯｸ日時.Text = cm.GetWareki(Format(dr("ﾁｪｯｸ日付"), "yyyyMMdd").ToString) +
                                    "年" + Format(dr("ﾁｪｯｸ日付"), "M月d日 ") + dr("ﾁｪｯｸ時間").ToString
                Else
                    ﾁｪｯｸ日時.Text = ""
                End If
                If IsDate(dr("印刷日付")) Then
                    印刷日時.Text = cm.GetWareki(Format(dr("印刷日付"), "yyyyMMdd").ToString) +
                                    "年" + Format(dr("印刷日付"), "M月d日 ") + dr("印刷時間").ToString
                Else
                    印刷日時.Text = ""
                End If
                '状態はすべての事業所の完了Ｆを集計（該当月が完了のときは1）
                If dr("完了Ｆ") = 1 Then           '全事業所が完了
                    状況1.BackColor = Color.FromArgb(255, 237, 169) : 状況2.BackColor = Color.FromArgb(255, 237, 169) : 状況3.BackColor = Color.FromArgb(135, 206, 235)
                    状況1.ForeColor = Color.FromArgb(128, 0, 0) : 状況2.ForeColor = Color.FromArgb(128, 0, 0) : 状況3.ForeColor = Color.FromArgb(0, 0, 255)
                    矢1.BackColor = Color.FromArgb(255, 237, 169) : 矢2.BackColor = Color.FromArgb(255, 237, 169)
                    矢1.ForeColor = Color.FromArgb(128, 0, 0) : 矢2.ForeColor = Color.FromArgb(128, 0, 0)
                    矢1.Text = "▼" : 矢2.Text = "▼"
                    ' All three stages are reached, so g状況f(1..3) are all 1.
                    g状況f(1) = 1 : g状況f(2) = 1 : g状況f(3) = 1
                ElseIf dr("ﾌﾛｯﾋﾟｨＦ") = 1 Then         'フロッピィー確定
                    状況1.BackColor = Color.FromArgb(255, 237, 169) : 状況2.BackColor = Color.FromArgb(135, 206, 235) : 状況3.BackColor = Color.FromArgb(255, 237, 169)
                    状況1.ForeColor = Color.FromArgb(128, 0, 0) : 状況2.ForeColor = Color.FromArgb(0, 0, 255) : 状況3.ForeColor = Color.FromArgb(0, 128, 0)
                    矢1.BackColor = Color.FromArgb(255, 237, 169) : 矢2.BackColor = Color.FromArgb(255, 237, 169)
                    矢1.ForeColor = Color.FromArgb(128, 0, 0) : 矢2.ForeColor = Color.FromArgb(0, 128, 0)
                    矢1.Text = "▼" : 矢2.Text = "▽"
                    ' Stages 1 and 2 are reached, so g状況f is 1, 1, 0.
                    g状況f(1) = 1 : g状況f(2) = 1 : g状況f(3) = 0
                ElseIf dr("集計Ｆ") = 1 Or dr("集計Ｆ") = 0 Then     '集計完
                    状況1.BackColor = Color.FromArgb(135, 206, 235) : 状況2.BackColor = Color.FromArgb(255, 237, 169) : 状況3.BackColor = Color.FromArgb(255, 237, 169)
                    状況1.ForeColor = Color.FromArgb(0, 0, 255) : 状況2.ForeColor = Color.FromArgb(0, 128, 0) : 状況3.ForeColor = Color.FromArgb(0, 128, 0)
                    矢1.BackColor = Color.FromArgb(255, 237, 169) : 矢2.BackColor = Color.FromArgb(255, 237, 169)
                    矢1.ForeColor = Color.FromArgb(0, 128, 0) : 矢2.ForeColor = Color.FromArgb(0, 128, 0)
                    矢1.Text = "▽" : 矢2.Text = "▽"
                    g状況f(1) = 1 : g状況f(2) = 0 : g状況f(3) = 0
                End If
            Else
                状況1.BackColor = Color.FromArgb(135, 206, 235) : 状況2.BackColor = Color.FromArgb(255, 237, 169) : 状況3.BackColor = Color.FromArgb(255, 237, 169)
                状況1.ForeColor = Color.FromArgb(0, 0, 255) : 状況2.ForeColor = Color.FromArgb(0, 128, 0) : 状況3.ForeColor = Color.FromArgb(0, 128, 0)
                矢1.BackColor = Color.FromArgb(255, 237, 169) : 矢2.BackColor = Color.FromArgb(255, 237, 169)
                矢1.ForeColor = Color.FromArgb(0, 128, 0) : 矢2.ForeColor = Color.FromArgb(0, 128, 0)
                矢1.Text = "▽" : 矢2.Text = "▽"
                g状況f(1) = 1 : g状況f(2) = 0 : g状況f(3) = 0
            End If
            ' ldbF is cleared after the normal close so that Finally does not disconnect a second
            ' time.
            odbc.Disconnect() : ldbF = False : dr.Dispose()
        Catch ex As Exception
            Call JMsgBox("状況Set", ex.Message)
        Finally
            ' Closes the connection only if it was opened and not already closed, including after
            ' an error in the query.
            If ldbF = True Then
                odbc.Disconnect()
                If dr IsNot Nothing Then dr.Dispose()
            End If
            odbc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Every 県 button is disabled first, then enabled case by case. Option 1 needs gLock 0, while
    ''' options 2 and 3 are enabled whatever the lock. For example, gLock 1 with option 1 leaves the
    ''' buttons grey and disabled.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()
        Call Prs_ボタンAllCtrl(False)
        Call Prs_ClientCtrl()
        If 処理1.Checked And gLock = 0 Then

            Call Prs_ボタンAllCtrl(True)

        End If
        If 処理2.Checked Then
            Call Prs_ボタンAllCtrl(True)
        End If
        If 処理3.Checked Then
            Call Prs_ボタンAllCtrl(True)
        End If
        ' A lock also hides the button that leads to 未集計選択.aspx.
        If gLock = 1 Then
            集計保険者選択.Visible = False
        Else
            集計保険者選択.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Affects every Button on the page whose ID contains 県, such as 県01. Enabled buttons get black
    ''' text and disabled ones grey.
    ''' </summary>
    Private Sub Prs_ボタンAllCtrl(Enable As Boolean)
        Dim conList As List(Of Control)
        conList = GetAllControlls(Page)
        For Each ctrl In conList
            If ctrl IsNot Nothing AndAlso TypeOf ctrl Is WebControls.Button Then
                If CType(ctrl, WebControls.Button).ID.Contains("県") Then
                    CType(ctrl, WebControls.Button).Enabled = Enable
                    CType(ctrl, WebControls.Button).ForeColor = IIf(Enable = True, System.Drawing.Color.Black, System.Drawing.Color.Gray)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stores the selected option and this page as the return target in the session. Pages reached
    ''' by redirect can then come back here.
    ''' </summary>
    Private Sub Prs_処理Ctrl()
        Mn.再設F = 0
        If 処理1.Checked = True Then Mn.処理F = 1
        If 処理2.Checked = True Then Mn.処理F = 2

        Session("未menu3") = Mn
        pm.gmenu = "未menu3.aspx"
        Session("Param") = pm
    End Sub

    ''' <summary>
    ''' AutoPostBack was set on first load, so each radio change posts back and the buttons are
    ''' recomputed for the new option.
    ''' </summary>
    Private Sub 処理_CheckedChanged(sender As Object, e As EventArgs) Handles 処理1.CheckedChanged, 処理2.CheckedChanged, 処理3.CheckedChanged
        Call Prs_ボタンCtrl()
    End Sub

    Protected Sub 県01_Click(sender As Object, e As EventArgs) Handles 県01.Click
        Call Prs_処理Ctrl()
        ' For option 1, the target becomes "MSUMM.aspx?P=M,0" while the prefecture is incomplete
        ' and ",1" once 保険者Ｆ is 1. The flag is the one read during this request's load.
        If 処理1.Checked = True Then            '集計処理
            Try
                Dim sendparam As String = ""
                sendparam += "MSUMM.aspx?P=M"
                sendparam += "," & If(全保険者F = True, 0, 1)

                cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, TNM.Text, "未就学児", "集計処理（繰入金額集計表）", "")

                ' The status is re-read before the redirect. The parameter string was already
                ' built, so this refresh does not change it.
                Call Prs_状況Set()
                Response.Redirect(sendparam)
            Catch ex As Exception
                Call JMsgBox("集計処理", ex.Message)
            Finally
            End Try
        End If
        If 処理2.Checked = True Then
            ' The print window opens through a startup script after the response reaches the
            ' browser, so kan.未SK印 and the log entry run before the window appears.
            Window_Open("MPRINT.aspx?P=MK", "繰入金額集計表")
            Call kan.未SK印(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾈﾝﾄﾞ)

            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, TNM.Text, "未就学児", "印刷処理（繰入金額集計表）", "")

            ' Re-reads the status row after kan.未SK印, so the labels reflect the state after
            ' printing.
            Call Prs_状況Set()
        End If
        If 処理3.Checked = True Then
            ' The file name ends with the four-digit year of gﾈﾝﾄﾞ.
            Window_Open("PDF/MK10000_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
        End If
    End Sub

    Protected Sub ヘルプ_Click(sender As Object, e As EventArgs) Handles ヘルプ.Click
        Window_Open("PDF/HELP_CHM2_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "ヘルプ")
    End Sub

    Protected Sub 保険者処理_Click(sender As Object, e As EventArgs) Handles 保険者処理.Click
        '戻り初期化
        pm.gmenu = "未menu3.aspx"
        ' The return-menu fields are cleared so that the next page starts with no nested return
        ' path. Only gmenu points back here.
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm

        ' Response.Redirect ends the request after the session has been saved.
        Response.Redirect("未MENU2.aspx")
    End Sub

    Protected Sub 集計保険者選択_Click(sender As Object, e As EventArgs) Handles 集計保険者選択.Click
        '戻り初期化
        pm.gmenu = "未menu3.aspx"
        ' The return fields are reset in the same way as for 保険者処理 before moving to insurer
        ' selection.
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm

        '集計処理保険者選択の場合は、未集計選択.aspxへ
        Response.Redirect("未集計選択.aspx")          '新規
    End Sub

    Protected Sub データ入出力_Click(sender As Object, e As EventArgs) Handles データ入出力.Click
        ' Saves the option first, then overwrites the return fields. gmenu3 names 未FMENU2.aspx so
        ' that the data screen can return through it.
        Call Prs_処理Ctrl()


        '帳票デ－タ処理
        '戻り再表示
        pm.gmenu = "未menu3.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = "未FMENU2.aspx"
        'ﾌﾛｯﾋﾟｨ作成に必要
        'ﾌﾛｯﾋﾟｨ選択Ｆが選択された保険者は、gikbn1=3として抽出する
        '抽出は、gikbn1=1,2,3に関係なく行う。通常のバックアップファイルが選択されていれば抽出を行う。
        'ここでは、ﾌﾛｯﾋﾟｨ作成の時に必要なデータ(ﾌﾛｯﾋﾟｨ指定)をあらかじめセットする
        'ﾌﾛｯﾋﾟｨ作成の時に必要な指定のデータをセットしておく
        Dim uch As String = "NENDO='" & gﾈﾝﾄﾞ & "'" & " AND TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=0" & " AND DIV='M'"
        ' Reads ﾌﾛｯﾋﾟｨＦ from the same prefecture row that Prs_状況Set shows. The value 1 sets gikbn1
        ' to 3, and anything else sets 0.
        Dim Blpcnt1 As Decimal = cm.Refer2("調状県Ｆ", "ﾌﾛｯﾋﾟｨＦ", uch, "")
        If Blpcnt1 = 1 Then
            pm.gikbn1 = 3
        Else
            pm.gikbn1 = 0
        End If

        Session("Param") = pm
        ' The stored HCD選択 entry is dropped so the data screen does not reuse a previous insurer
        ' selection.
        Session.Remove("HCD選択")
        Response.Redirect("未FMENU2.aspx")          'No.3154　調整○　2018/06/13
    End Sub

    Protected Sub 様式選択一覧_Click(sender As Object, e As EventArgs) Handles 様式選択一覧.Click
        Call Window_Open("未様印刷.aspx", "未就学児 保険者処理様式選択")
    End Sub

    Protected Sub 進行状況一覧_Click(sender As Object, e As EventArgs) Handles 進行状況一覧.Click
        Call Window_Open("進行状況保未.aspx", "未就学児 保険者処理進行状況")
    End Sub

    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        ' Writes back the decoded parameter string for one day so the main menu can read it.
        ' Redirect with False does not end the response, so no abort is raised.
        Response.Cookies("klparam").Value = gklpara
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)
        Response.Redirect("../KLKYO/KLMENU.aspx", False)
    End Sub

    ''' <summary>
    ''' Writes one line with the client IP, browser, session ID, user, the two given names and the
    ''' exception's source and message. It falls back to the session's USERID when guserid is empty.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        Dim sUserIp As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim sBrowser As String = Request.Browser.Browser + Request.Browser.Version
        Dim sSsid As String = String.Empty
        Dim sUid As String = guserid
        If String.Empty.Equals(sUid) Then
            If Session("USERID") IsNot Nothing Then sUid = Session("USERID")
        End If
        If Session IsNot Nothing Then sSsid = Session.SessionID
        cm.LogWrite(String.Format("USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}", _
                                  sUserIp, sBrowser, sSsid, sUid, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub

    ''' <summary>
    ''' The script key is always empty. The script manager keeps only the first script for a given
    ''' type and key, so only one Window_Open per request opens a window.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "", "window.open('" + pName + "','" + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)     'メッセージボックス表示
        ' Line breaks and both quote characters are removed so the message cannot end the
        ' JavaScript string literal early.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace(Chr(34), "")
        ' pMsg1 is also the script key, so alerts with different titles can appear in one
        ' response, but the same title is shown only once.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), pMsg1, "alert('" + pMsg1 + "\n" + pMsg2 + "');", True)
    End Sub

    ''' <summary>
    ''' Returns 1 when a lock row exists and its year is not before the processing year. The result
    ''' is also stored as pm.gLock in the session.
    ''' </summary>
    Protected Function SysLock_Get() As Integer
        Dim Rtn As Integer = 0
        Dim odbc As New OdbcDbIf
        Dim dr As OdbcDataReader = Nothing
        Dim WORK_SQL As String = ""
        Dim SHEET As String = ""

        Rtn = 0
        pm.gLock = 0
        Try
            odbc.ConnectKyo("klkyo", "kokuho", "DB_PASSWORD", -1)
            WORK_SQL = ""
            WORK_SQL += " select"
            WORK_SQL += " ELNORIX_YM"
            WORK_SQL += " from KLSYSLOCK"
            WORK_SQL += " where ELNORIX = 1"
            WORK_SQL += "   and TCD = " + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
            ' The user's HCD comes from a subquery, and single quotes in guserid are doubled to
            ' keep the string literal intact.
            WORK_SQL += "   and HCD = (select HCD from KLUSER where ID = '" + Replace(guserid, "'", "''") + "')"
            WORK_SQL += ";"
            dr = odbc.ExecuteSql2(WORK_SQL, -1)
            If dr.HasRows Then
                dr.Read()
                If Not IsDBNull(dr("ELNORIX_YM")) Then
                    ' The stored year value Y becomes the text "Y/01/01", which IsDate and
                    ' Date.Parse then read as January 1 of Y.
                    SHEET = dr("ELNORIX_YM") & "/01/01"
                Else
                    SHEET = ""
                End If
                If Not IsDate(SHEET) Then
                    Rtn = 0
                    pm.gLock = 0
                Else
                    ' The lock applies when that January 1 is on or after gﾈﾝﾄﾞ. An earlier year
                    ' unlocks.
                    If Date.Parse(SHEET) >= gﾈﾝﾄﾞ Then
                        Rtn = 1
                        pm.gLock = 1
                    Else
                        Rtn = 0
                        pm.gLock = 0
                    End If
                End If
            Else
                ' A missing row, a null year or text that is not a date all give 0.
                Rtn = 0
                pm.gLock = 0
            End If
            Session("Param") = pm

        Catch ex As Exception
            ' Any error here returns 1, which hides 集計保険者選択 and keeps option 1's buttons disabled.
            Rtn = 1
            pm.gLock = 1
            Session("Param") = pm
            Call JMsgBox("SysLock", ex.Message)
        Finally
            ' The reader and the connection are released on both the success path and the error
            ' path.
            If dr IsNot Nothing Then dr.Dispose()
            odbc.Disconnect()
            odbc.Dispose()
        End Try
        SysLock_Get = Rtn
    End Function

End Class
