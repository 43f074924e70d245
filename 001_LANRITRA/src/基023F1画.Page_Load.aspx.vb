' Code-behind for an ASP.NET page that shows and saves one record of a calculation sheet, keyed by
' year, month, prefecture code, insurer code and division. Page_Load copies the session's
' Param_Struct into page fields, builds gchkkey and restores the gupdchk timestamp array from
' Session("UpdChk"). On the first load it locks the total fields, sets select-on-focus, fills the
' header and names, and calls Data_Set to load the screen. Both Data_Set overloads run the SQL
' from Sql_Select_Set and hand the first row to Gamen_Set. Data_Update runs two UPDATEs on the
' caller's connection and then writes a new timestamp back to the session.
Imports GALDATEC.ClsCommon
Imports System.Data.Odbc

Partial Public Class 基023F1画
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Runs on every request, including postbacks. The field copying and gchkkey happen every time,
    ''' while control setup and loading the data happen only on the first request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session("Param") Is Nothing Then
            ' With no Param in the session, the user goes back to login in timeout mode.
            ' Response.Redirect with one argument ends the response, so the lines that read pm are
            ' not reached.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            Me.pm = CType(Session("Param"), Param_Struct)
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

        ' Concatenates the year of gﾈﾝﾄﾞ (4 digits), gﾈﾝｹﾞﾂ as year and month (6 digits), and the
        ' codes zero-padded to 2, 3 and 2 digits. For example, prefecture 5, insurer 7 and
        ' division 1 add "05", "007" and "01", giving a key of 17 characters when each value fits
        ' its width.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        If Not Session("UpdChk") Is Nothing Then
            ' gupdchk holds the timestamps that Data_Update reads and replaces. It keeps its
            ' earlier value when the session has none.
            gupdchk = CType(Session("UpdChk"), String())
        End If

        If Not Page.IsPostBack Then


            '戻るボタン確認処理
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' When the record is locked (gLock = 1), registering and checking are hidden and the
            ' back button skips its unsaved-data prompt, so the page is view-only.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If


            '年度非表示
            NENDO.Visible = False
            'TextBox Readonly
            H01601.ReadOnly = True
            H02001.ReadOnly = True
            H02201.ReadOnly = True
            H01001.ReadOnly = True
            H05601.ReadOnly = True
            H06001.ReadOnly = True

            H01602.ReadOnly = True
            H02002.ReadOnly = True
            H02202.ReadOnly = True
            H01002.ReadOnly = True
            H05602.ReadOnly = True
            H06002.ReadOnly = True

            H01603.ReadOnly = True
            H02003.ReadOnly = True
            H02203.ReadOnly = True
            H01003.ReadOnly = True
            H05603.ReadOnly = True
            H06003.ReadOnly = True

            H01604.ReadOnly = True
            H02004.ReadOnly = True
            H02204.ReadOnly = True
            H01004.ReadOnly = True
            H05604.ReadOnly = True
            H06004.ReadOnly = True

            H011I.ReadOnly = True
            H012I.ReadOnly = True
            H013I.ReadOnly = True
            H014I.ReadOnly = True
            H015I.ReadOnly = True
            H016I.ReadOnly = True
            H017I.ReadOnly = True
            H018I.ReadOnly = True
            H019I.ReadOnly = True
            H020I.ReadOnly = True
            H022I.ReadOnly = True
            H053I.ReadOnly = True
            H054I.ReadOnly = True
            H055I.ReadOnly = True
            H056I.ReadOnly = True
            H057I.ReadOnly = True
            H058I.ReadOnly = True
            H059I.ReadOnly = True
            H060I.ReadOnly = True


            'フォーカス時全選択
            H01101.Attributes.Add("onfocus", "this.select();")
            ' Selecting the whole value on focus lets typing overwrite it. The same handler is
            ' added to every input and total box in each column group.
            H01201.Attributes.Add("onfocus", "this.select();")
            H01301.Attributes.Add("onfocus", "this.select();")
            H01401.Attributes.Add("onfocus", "this.select();")
            H01501.Attributes.Add("onfocus", "this.select();")
            H01601.Attributes.Add("onfocus", "this.select();")
            H01701.Attributes.Add("onfocus", "this.select();")
            H01801.Attributes.Add("onfocus", "this.select();")
            H01901.Attributes.Add("onfocus", "this.select();")
            H02001.Attributes.Add("onfocus", "this.select();")
            H02201.Attributes.Add("onfocus", "this.select();")
            H04101.Attributes.Add("onfocus", "this.select();")

            H01001.Attributes.Add("onfocus", "this.select();")
            H05301.Attributes.Add("onfocus", "this.select();")
            H05401.Attributes.Add("onfocus", "this.select();")
            H05501.Attributes.Add("onfocus", "this.select();")
            H05601.Attributes.Add("onfocus", "this.select();")
            H05701.Attributes.Add("onfocus", "this.select();")
            H05801.Attributes.Add("onfocus", "this.select();")
            H05901.Attributes.Add("onfocus", "this.select();")
            H06001.Attributes.Add("onfocus", "this.select();")

            H01102.Attributes.Add("onfocus", "this.select();")
            H01202.Attributes.Add("onfocus", "this.select();")
            H01302.Attributes.Add("onfocus", "this.select();")
            H01402.Attributes.Add("onfocus", "this.select();")
            H01502.Attributes.Add("onfocus", "this.select();")
            H01602.Attributes.Add("onfocus", "this.select();")
            H01702.Attributes.Add("onfocus", "this.select();")
            H01802.Attributes.Add("onfocus", "this.select();")
            H01902.Attributes.Add("onfocus", "this.select();")
            H02002.Attributes.Add("onfocus", "this.select();")
            H02202.Attributes.Add("onfocus", "this.select();")
            H04102.Attributes.Add("onfocus", "this.select();")

            H01002.Attributes.Add("onfocus", "this.select();")
            H05302.Attributes.Add("onfocus", "this.select();")
            H05402.Attributes.Add("onfocus", "this.select();")
            H05502.Attributes.Add("onfocus", "this.select();")
            H05602.Attributes.Add("onfocus", "this.select();")
            H05702.Attributes.Add("onfocus", "this.select();")
            H05802.Attributes.Add("onfocus", "this.select();")
            H05902.Attributes.Add("onfocus", "this.select();")
            H06002.Attributes.Add("onfocus", "this.select();")

            H01103.Attributes.Add("onfocus", "this.select();")
            H01203.Attributes.Add("onfocus", "this.select();")
            H01303.Attributes.Add("onfocus", "this.select();")
            H01403.Attributes.Add("onfocus", "this.select();")
            H01503.Attributes.Add("onfocus", "this.select();")
            H01603.Attributes.Add("onfocus", "this.select();")
            H01703.Attributes.Add("onfocus", "this.select();")
            H01803.Attributes.Add("onfocus", "this.select();")
            H01903.Attributes.Add("onfocus", "this.select();")
            H02003.Attributes.Add("onfocus", "this.select();")
            H02203.Attributes.Add("onfocus", "this.select();")
            H04103.Attributes.Add("onfocus", "this.select();")

            H01003.Attributes.Add("onfocus", "this.select();")
            H05303.Attributes.Add("onfocus", "this.select();")
            H05403.Attributes.Add("onfocus", "this.select();")
            H05503.Attributes.Add("onfocus", "this.select();")
            H05603.Attributes.Add("onfocus", "this.select();")
            H05703.Attributes.Add("onfocus", "this.select();")
            H05803.Attributes.Add("onfocus", "this.select();")
            H05903.Attributes.Add("onfocus", "this.select();")
            H06003.Attributes.Add("onfocus", "this.select();")

            H01104.Attributes.Add("onfocus", "this.select();")
            H01204.Attributes.Add("onfocus", "this.select();")
            H01304.Attributes.Add("onfocus", "this.select();")
            H01404.Attributes.Add("onfocus", "this.select();")
            H01504.Attributes.Add("onfocus", "this.select();")
            H01604.Attributes.Add("onfocus", "this.select();")
            H01704.Attributes.Add("onfocus", "this.select();")
            H01804.Attributes.Add("onfocus", "this.select();")
            H01904.Attributes.Add("onfocus", "this.select();")
            H02004.Attributes.Add("onfocus", "this.select();")
            H02204.Attributes.Add("onfocus", "this.select();")
            H04104.Attributes.Add("onfocus", "this.select();")

            H01004.Attributes.Add("onfocus", "this.select();")
            H05304.Attributes.Add("onfocus", "this.select();")
            H05404.Attributes.Add("onfocus", "this.select();")
            H05504.Attributes.Add("onfocus", "this.select();")
            H05604.Attributes.Add("onfocus", "this.select();")
            H05704.Attributes.Add("onfocus", "this.select();")
            H05804.Attributes.Add("onfocus", "this.select();")
            H05904.Attributes.Add("onfocus", "this.select();")
            H06004.Attributes.Add("onfocus", "this.select();")

            H011I.Attributes.Add("onfocus", "this.select();")
            H012I.Attributes.Add("onfocus", "this.select();")
            H013I.Attributes.Add("onfocus", "this.select();")
            H014I.Attributes.Add("onfocus", "this.select();")
            H015I.Attributes.Add("onfocus", "this.select();")
            H016I.Attributes.Add("onfocus", "this.select();")
            H017I.Attributes.Add("onfocus", "this.select();")
            H018I.Attributes.Add("onfocus", "this.select();")
            H019I.Attributes.Add("onfocus", "this.select();")
            H020I.Attributes.Add("onfocus", "this.select();")
            H022I.Attributes.Add("onfocus", "this.select();")
            H053I.Attributes.Add("onfocus", "this.select();")
            H054I.Attributes.Add("onfocus", "this.select();")
            H055I.Attributes.Add("onfocus", "this.select();")
            H056I.Attributes.Add("onfocus", "this.select();")
            H057I.Attributes.Add("onfocus", "this.select();")
            H058I.Attributes.Add("onfocus", "this.select();")
            H059I.Attributes.Add("onfocus", "this.select();")
            H060I.Attributes.Add("onfocus", "this.select();")

            '画面項目設定
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' The heading year comes from cm.GetWareki, given gﾈﾝﾄﾞ as yyyyMMdd, followed by the
            ' fixed sheet title.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(介護分･不均一賦課)"
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The names are looked up by placing the padded code text directly into the condition,
            ' for example "TCD = 05". This is why TCD and HCD must be set before these two lines.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")


            'データセット処理
            Call Data_Set()

            'フォーカス処理
            For Each MySCA In Me.Page.Controls
                ' Walks one level of child controls under each top-level page control and focuses
                ' the first visible, editable TextBox. Exit For leaves only the inner loop, so the
                ' outer loop moves on to the next top-level control.
                For Each MySC In MySCA.Controls
                    If MySC.GetType.ToString = "System.Web.UI.WebControls.TextBox" Then
                        If MySC.Visible = True And _
                          MySC.ReadOnly = False Then
                            MySC.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next

        End If

    End Sub

    ''' <summary>
    ''' Standalone loader with its own connection. It returns True when the query runs, even if no
    ''' row is found, and in that case the screen keeps its default values. It returns False after
    ''' any exception, which is shown to the user with JMsgBox rather than rethrown.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim odr As OdbcDataReader = Nothing
        Dim errMessage As String = ""
        Dim db As New OdbcDbIf
        Dim ret As Boolean = False

        ' errMessage carries the SELECT text from Sql_Select_Set into ExecuteSql2 at this point.
        errMessage = Sql_Select_Set()

        Try
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            odr = db.ExecuteSql2(errMessage, -1)

            ' Only the first row is used. Any further rows are ignored.
            If odr.HasRows = True Then
                '①データがある場合
                odr.Read()
                Gamen_Set(odr)
            End If

            ' The connection is closed before the reader is disposed. The Catch block does the
            ' same cleanup, so the connection is released on both paths.
            db.Disconnect()
            odr.Dispose()

            ret = True
        Catch ex As Exception
            If odr IsNot Nothing Then odr.Dispose()
            db.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try


        Return ret
    End Function

    ''' <summary>
    ''' Overload for callers that already hold an open OdbcDbIf. It neither connects nor
    ''' disconnects, and leaves the connection's lifetime to the caller.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim odr As OdbcDataReader = Nothing
        Dim errMessage As String = ""
        Dim ret As Boolean = False
        ' The method name is captured up front so the error log can say which step failed.
        Dim logMsg As String = Reflection.MethodBase.GetCurrentMethod().Name()

        errMessage = Sql_Select_Set()

        Try
            odr = db.ExecuteSql2(errMessage, -1)

            If odr.HasRows = True Then
                '①データがある場合
                odr.Read()
                Gamen_Set(odr)
            End If

            odr.Dispose()

            ret = True
        Catch ex As Exception

            Dim usrHostIp As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim usrBrowser As String = Me.Request.Browser.Browser + Me.Request.Browser.Version

            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, usrHostIp,
                                      usrBrowser, Me.guserid, "基023F1画",
                                      logMsg, ex.Source, ex.Message))
            ' Unlike the standalone overload, this one logs the client address, browser, user,
            ' screen and method, then passes the exception to the caller.
            Throw ex
        End Try


        Return ret
    End Function

    ''' <summary>
    ''' Runs two UPDATE statements on the caller's connection. It throws if either one matches no
    ''' rows, and only after both succeed does it refresh all three timestamps and the session copy.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim errMessage As String = ""
        Dim ret As Boolean = False
        Dim logMsg As String = Reflection.MethodBase.GetCurrentMethod().Name()
        Dim time_stmp As Date = Date.Now

        ' The timestamp is "yyyy/MM/dd HH:mm:ss" (19 characters) followed by the millisecond count
        ' without padding. Cutting it to 20 characters keeps only the first digit of that count.
        ' For example, 457 ms leaves "4", and 57 ms leaves "5".
        gupdchk(0) = time_stmp.ToString("yyyy/MM/dd HH:mm:ss") & time_stmp.Millisecond
        ' gupdchk(0) is set before Sql_Update_Set_01 and _02 build their statements.
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            '更新処理
            errMessage = Sql_Update_Set_01()
            ' A result of 0 from ExecuteSql5 is treated as the row having been changed by someone
            ' else. The user sees a message to return to the menu, and the second UPDATE is not
            ' attempted.
            If db.ExecuteSql5(errMessage, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            errMessage = Sql_Update_Set_02()
            If db.ExecuteSql5(errMessage, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' The later entries are copied only after both updates succeed. If either update
            ' throws, entries 1 and 2 and Session("UpdChk") keep their earlier values, while entry
            ' 0 already holds the new timestamp.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)

            ' The array is stored back in the session so the next request's Page_Load picks up the
            ' new timestamps.
            Session("UpdChk") = gupdchk

            ret = True
        Catch ex As Exception
            Dim usrHostIp As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim usrBrowser As String = Me.Request.Browser.Browser + Me.Request.Browser.Version

            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, usrHostIp,
                                      usrBrowser, Me.guserid, "基023F1画",
                                      logMsg, ex.Source, ex.Message))
            ' Each failure, including the "another user" case, is logged and then rethrown, so the
            ' caller decides what to do with its connection.
            Throw ex
        End Try

        Return ret
    End Function


End Class
