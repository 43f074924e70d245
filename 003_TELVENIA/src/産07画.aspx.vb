Partial Class 産07画
    Inherits System.Web.UI.Page

    '/***************************************************************************************************/
    '/*   Grobals                                                                                       */
    '/***************************************************************************************************/

#Region "フィールド"
    Private guserid As String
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
    ''' <summary>
    ''' Built in Page_Load as fixed-width text: year of gﾈﾝﾄﾞ (4 chars), gﾈﾝｹﾞﾂ as yyyyMM (6),
    ''' prefecture code padded to 2, insurer code padded to 3 and gdiv padded to 2; e.g. codes 7, 12
    ''' and 1 contribute "07", "012" and "01", giving 17 characters in total.
    ''' </summary>
    Private gchkkey As String
    ''' <summary>
    ''' Concurrency stamp slots: index 0 holds the stamp being written by an update, index 1 holds
    ''' the stamp last read from or written to the row, and index 2 is saved and restored around
    ''' registration; only these three indexes are touched here.
    ''' </summary>
    Private gupdchk() As String = {"", "", "", "", "", "", "", "", ""}

    Private cm As New ClsCommon
    ''' <summary>
    ''' Replaced by the session copy in Page_Load; Data_Check writes its changed copy back to
    ''' Session("Param").
    ''' </summary>
    Private pm As New ClsCommon.Param_Struct
#End Region


    '/***************************************************************************************************/
    '/*   Public Functions                                                                              */
    '/***************************************************************************************************/

#Region "メインルーチン"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Without a session parameter the user is sent to the login page in timeout mode;
        ' otherwise the structure stored by an earlier screen supplies every key this page uses.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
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

        ' Example: prefecture 7, insurer 12 and gdiv 1 produce "07", "012" and "01", appended
        ' after the 4-digit year and the 6-digit year-month.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        ' The session copy replaces the field's initial empty strings, so the stamps read at first
        ' load survive later postbacks that create a new page instance.
        If Session("UpdChk") IsNot Nothing Then gupdchk = CType(Session("UpdChk"), String())

        ' Setup runs only on the first request; later postbacks rely on the state the controls
        ' carry themselves, including the cleared OnClientClick used as a saved flag by
        ' 戻るボタン_Click.
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' When gLock is 1 the screen is view-only: editing buttons are hidden and the
            ' unsaved-data prompt is removed, and 戻るボタン_Click also checks gLock to leave
            ' immediately.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                転記ボタン.Visible = False
                Label2.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            ' These fields are display-only; S037 is filled by 転記ボタン_Click as S035 minus S036, and
            ' the header fields come from lookups in Gamen_Set.
            S034.ReadOnly = True
            S035.ReadOnly = True
            S037.ReadOnly = True
            都道府県番号.ReadOnly = True
            都道府県名.ReadOnly = True
            保険者番号.ReadOnly = True
            保険者名.ReadOnly = True
            省令8条.ReadOnly = True

            ' Selecting the whole value on focus lets typing replace the existing content.
            S011.Attributes.Add("onfocus", "this.select();")
            S012.Attributes.Add("onfocus", "this.select();")
            S013.Attributes.Add("onfocus", "this.select();")
            S017.Attributes.Add("onfocus", "this.select();")
            S018.Attributes.Add("onfocus", "this.select();")
            S019.Attributes.Add("onfocus", "this.select();")
            S020.Attributes.Add("onfocus", "this.select();")
            S021.Attributes.Add("onfocus", "this.select();")
            S031.Attributes.Add("onfocus", "this.select();")
            S034.Attributes.Add("onfocus", "this.select();")
            S035.Attributes.Add("onfocus", "this.select();")
            S036.Attributes.Add("onfocus", "this.select();")
            S037.Attributes.Add("onfocus", "this.select();")
            都道府県番号.Attributes.Add("onfocus", "this.select();")
            都道府県名.Attributes.Add("onfocus", "this.select();")
            保険者番号.Attributes.Add("onfocus", "this.select();")
            保険者名.Attributes.Add("onfocus", "this.select();")
            省令8条.Attributes.Add("onfocus", "this.select();")

            ' If no row matches, Data_Set leaves the controls at their markup values and the
            ' concurrency slots unchanged.
            Call Data_Set()

            ' Only the direct children of each top-level page control are inspected, and within
            ' each such container the first visible, editable TextBox receives focus.
            For Each ctl In Me.Page.Controls
                For Each c In ctl.Controls
                    ' The type is compared by full type name, so subclasses of TextBox do not
                    ' match; AndAlso keeps the late-bound Visible and ReadOnly reads from running
                    ' on controls that lack those properties.
                    If c.GetType().ToString() = "System.Web.UI.WebControls.TextBox" AndAlso (c.Visible = True And c.ReadOnly = False) Then
                        c.Focus()
                        Exit For
                    End If
                Next
            Next
        End If

    End Sub
#End Region

#Region "データ制御関数"
    ''' <summary>
    ''' Opens its own connection, reads only the first matching row into the screen and returns
    ''' True; any failure is shown as a browser alert and False is returned.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim Rd As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim db As New OdbcDbIf
        Dim RtnCode As Boolean = False

        strSQL = Sql_Select_Set()

        Try
            db.Connect()
            Rd = db.ExecuteSql2(strSQL, -1)
            If Rd.HasRows = True Then
                Rd.Read()
                Gamen_Set(Rd)
            End If

            db.Disconnect()

            Rd.Dispose()
            RtnCode = True
        Catch ex As Exception
            If Rd IsNot Nothing Then Rd.Dispose()
            db.Disconnect()
            Call JMsgBox("Data_Set", ex.Message)
        End Try
        Return RtnCode
    End Function
    ''' <summary>
    ''' Runs on the caller's open connection and transaction, so it sees uncommitted changes;
    ''' failures are logged and rethrown so the caller can roll back instead of getting an alert.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim Rd As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim RtnCode As Boolean = False
        Dim strMETHOD_NAME As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        strSQL = Sql_Select_Set()

        Try
            ' After an update this rereads the row, putting the newly written UPDCHK into slot 1
            ' through Gamen_Set.
            Rd = db.ExecuteSql2(strSQL, -1)
            If Rd.HasRows = True Then
                Rd.Read()
                Gamen_Set(Rd)
            End If

            Rd.Dispose()
            RtnCode = True
        Catch oExcept As Exception
            Dim clientIP = System.Web.HttpContext.Current.Request.UserHostAddress   ' クライアント端末のIP
            Dim userAgent = Request.Browser.Browser + Request.Browser.Version       ' クライアント端末のBraowser情報

            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, clientIP, userAgent, guserid, "産07画", strMETHOD_NAME, oExcept.Source, oExcept.Message))
            Throw oExcept
        End Try
        Return RtnCode
    End Function
    ''' <summary>
    ''' Opens its own connection and transaction around one conditional update; an exception at any
    ''' step after connecting rolls back and is reported as an alert, returning False.
    ''' </summary>
    Private Function Data_Update() As Boolean
        Dim strSQL As String = ""
        Dim db As New OdbcDbIf
        Dim dbo_open As Boolean = False
        Dim RtnCode As Boolean = False

        Dim dtDate As DateTime = DateTime.Now
        ' A 19-character "yyyy/MM/dd HH:mm:ss" text plus the millisecond digits, cut to 20
        ' characters, so only the first millisecond digit remains: 457 keeps "4", 7 keeps "7".
        gupdchk(0) = dtDate.ToString("yyyy/MM/dd HH:mm:ss") & dtDate.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)
        Try
            db.Connect()
            dbo_open = True
            db.BeginTransaction()

            strSQL = Sql_Update_Set_01()
            ' The UPDATE matches only when the stored UPDCHK still equals slot 1; a result of 0
            ' means the row changed since it was read, and throwing forces the rollback.
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            db.CommitTransaction()
            db.Disconnect()
            ' The stamp just written becomes the expected value for the next save and is stored in
            ' session so the next postback compares against it.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk
            RtnCode = True
        Catch ex As Exception
            If dbo_open = True Then
                db.RollbackTransaction()
                db.Disconnect()
            End If
            Call JMsgBox("Data_Update", ex.Message)
        End Try

        Return RtnCode
    End Function
    ''' <summary>
    ''' Same conditional update as the standalone version but inside the caller's transaction
    ''' without committing; the session stamps are updated before the caller commits, which is why
    ''' 登録ボタン_Click restores them on failure.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim strSQL As String = ""
        Dim RtnCode As Boolean = False
        Dim strMETHOD_NAME As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        Dim dtDate As DateTime = DateTime.Now
        gupdchk(0) = dtDate.ToString("yyyy/MM/dd HH:mm:ss") & dtDate.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            strSQL = Sql_Update_Set_01()
            ' Zero means no row still held the stamp in slot 1; the exception makes the caller
            ' roll back.
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk
            RtnCode = True

        Catch oExcept As Exception

            Dim clientIP = System.Web.HttpContext.Current.Request.UserHostAddress   ' クライアント端末のIP
            Dim userAgent = Request.Browser.Browser + Request.Browser.Version       ' クライアント端末のBraowser情報

            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, clientIP, userAgent, guserid, "産07画", strMETHOD_NAME, oExcept.Source, oExcept.Message))
            Throw oExcept

        End Try
        Return RtnCode
    End Function
    ''' <summary>
    ''' Copies the page's key values into a ClsCheck instance, runs its three steps in fixed order,
    ''' then looks up each error code flagged '×' to set marker labels and pick a focus target; the
    ''' checker is closed in Finally even on failure.
    ''' </summary>
    Private Function Data_Check() As Boolean
        Dim RtnCode As Boolean = False
        Dim ChkSln As New ClsCheck

        ChkSln.Open()
        ChkSln.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        ChkSln.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        ChkSln.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        ChkSln.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        ChkSln.gdiv = gdiv
        Dim wk_obj As TextBox = Nothing

        Try
            ' Markers are cleared first so only errors from this run remain shown.
            S0013MK.Text = ""
            S0031MK.Text = ""
            S0037MK.Text = ""
            wk_obj = Nothing

            ChkSln.ERRW削()
            ChkSln.産07CHK(0)
            ChkSln.ERR作(4)

            ' In a single-line If everything after Then, including the nested If after the colon,
            ' runs only when the code exists; the first error found fixes the focus target, and
            ' ES07002 and ES07004 both mark S031.
            If ChkSln.Exist(1, "ES07001", "CHERR", "ERRCD", "正誤 = '×' ") = True Then S0013MK.Text = "ERR" : If wk_obj Is Nothing Then wk_obj = S013
            If ChkSln.Exist(1, "ES07002", "CHERR", "ERRCD", "正誤 = '×' ") = True Then S0031MK.Text = "ERR" : If wk_obj Is Nothing Then wk_obj = S031
            ' ES07003 only sets its marker and never chooses a focus target.
            If ChkSln.Exist(1, "ES07003", "CHERR", "ERRCD", "正誤 = '×' ") = True Then S0037MK.Text = "ERR"
            If ChkSln.Exist(1, "ES07004", "CHERR", "ERRCD", "正誤 = '×' ") = True Then S0031MK.Text = "ERR" : If wk_obj Is Nothing Then wk_obj = S031

            If wk_obj IsNot Nothing Then wk_obj.Focus()

            ' The parameter change is saved to session before the popup opens, and the error print
            ' window opens whether or not any error was found.
            pm.gskbn1 = "S"
            Session("Param") = pm
            Call Window_Open("SPRINT.aspx?P=ERR1", "エラー印刷")

            RtnCode = True
        Catch ex As Exception
            Call JMsgBox("Data_Check", ex.Message)
        Finally
            ChkSln.Close()
        End Try

        Return RtnCode

    End Function
    ''' <summary>
    ''' Selects the single row keyed by gﾈﾝﾄﾞ, prefecture code and insurer code; gﾈﾝﾄﾞ is embedded
    ''' through VB's default Date-to-string conversion, the same form Sql_Update_Set_01 uses, so
    ''' both statements target the same row.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim strSQL As String = ""
        strSQL = "select "
        strSQL &= " tb1.年度 as tb1_年度"
        strSQL &= ",tb1.S011 as tb1_S011"
        strSQL &= ",tb1.S012 as tb1_S012"
        strSQL &= ",tb1.S013 as tb1_S013"
        strSQL &= ",tb1.S017 as tb1_S017"
        strSQL &= ",tb1.S018 as tb1_S018"
        strSQL &= ",tb1.S019 as tb1_S019"
        strSQL &= ",tb1.S020 as tb1_S020"
        strSQL &= ",tb1.S021 as tb1_S021"
        strSQL &= ",tb1.S036 as tb1_S036"
        strSQL &= ",tb1.S031 as tb1_S031"
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"
        strSQL &= ",tb1.S034 as tb1_S034"
        strSQL &= ",tb1.S035 as tb1_S035"
        strSQL &= ",tb1.S037 as tb1_S037"
        strSQL &= ",tb1.省令8条 as tb1_省令8条"
        ' UPDCHK is read for the concurrency check in Sql_Update_Set_01.
        strSQL &= ",tb1.UPDCHK as tb1_UPDCHK"
        strSQL &= " from 様式7S as tb1"
        strSQL &= "  where tb1.年度 =  " & "'" & gﾈﾝﾄﾞ & "'"
        strSQL &= "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        strSQL &= "  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        strSQL &= ";"

        Return strSQL

    End Function
#End Region

#Region "画面項目制御関数"
    ''' <summary>
    ''' Fills the screen from the current reader row: null text columns become empty strings, null
    ''' amount columns become "0", and the row's UPDCHK is stored for the later conditional update.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As Odbc.OdbcDataReader) As Boolean

        ' IIf evaluates both branches before choosing, which is harmless here because each branch
        ' only reads the same column.
        S011.Text = IIf(Not IsDBNull(Rd("tb1_S011")), Rd("tb1_S011"), "")
        S012.Text = IIf(Not IsDBNull(Rd("tb1_S012")), Rd("tb1_S012"), "")
        S013.Text = IIf(Not IsDBNull(Rd("tb1_S013")), Rd("tb1_S013"), "")
        S017.Text = IIf(Not IsDBNull(Rd("tb1_S017")), Rd("tb1_S017"), "")
        S018.Text = IIf(Not IsDBNull(Rd("tb1_S018")), Rd("tb1_S018"), "")
        S019.Text = IIf(Not IsDBNull(Rd("tb1_S019")), Rd("tb1_S019"), "")
        S020.Text = IIf(Not IsDBNull(Rd("tb1_S020")), Rd("tb1_S020"), "")
        S021.Text = IIf(Not IsDBNull(Rd("tb1_S021")), Rd("tb1_S021"), "")
        S031.Text = IIf(Not IsDBNull(Rd("tb1_S031")), Rd("tb1_S031"), "")
        ' The trailing 0 in the pattern keeps zero visible: 1234567 becomes "1,234,567" and 0
        ' becomes "0"; Sql_Update_Set_01 later parses this grouped text back.
        S034.Text = IIf(Not IsDBNull(Rd("tb1_S034")), String.Format("{0:###,###,###,##0}", Rd("tb1_S034")), "0")
        S035.Text = IIf(Not IsDBNull(Rd("tb1_S035")), String.Format("{0:###,###,###,##0}", Rd("tb1_S035")), "0")
        S036.Text = IIf(Not IsDBNull(Rd("tb1_S036")), String.Format("{0:###,###,###,##0}", Rd("tb1_S036")), "0")
        S037.Text = IIf(Not IsDBNull(Rd("tb1_S037")), String.Format("{0:###,###,###,##0}", Rd("tb1_S037")), "0")

        年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
#Region "(共通)保険者マスタ項目複写"

        都道府県番号.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD=" & Decimal.Parse(都道府県番号.Text), "")
        保険者番号.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        保険者名.Text = cm.Refer("保険者マスタ", "HNM", "TCD=" & Decimal.Parse(都道府県番号.Text) & " And HCD=" & Decimal.Parse(保険者番号.Text), "")
#End Region
#Region "算定省令"
        省令8条.Text = cm.Refer("算定省令", "産前", "NENDO='" & gﾈﾝﾄﾞ & "' And TCD=" & Decimal.Parse(都道府県番号.Text) & " And HCD=" & Decimal.Parse(保険者番号.Text), "")
#End Region


        見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度 国民健康保険産前産後保険料負担金に関する事業実績報告書"

#Region "排他制御用"
        ' Slot 0 is cleared because no write is pending; slot 1 takes the stored stamp that the
        ' next update must match.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")
        Session("UpdChk") = gupdchk
#End Region

        Return True

    End Function
    ''' <summary>
    ''' Cuts text fields to their MaxLength, and validates and reformats S036, the only editable
    ''' amount; returns False and focuses the bad field when validation fails.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        Dim RtnCode As Boolean
        Dim ErrFlg As Boolean = False
        Dim wkTarget As TextBox = Nothing

        S011.Text = cm.StrCut(S011.Text, S011.MaxLength)
        S012.Text = cm.StrCut(S012.Text, S012.MaxLength)
        S017.Text = cm.StrCut(S017.Text, S017.MaxLength)
        S018.Text = cm.StrCut(S018.Text, S018.MaxLength)
        S019.Text = cm.StrCut(S019.Text, S019.MaxLength)
        S020.Text = cm.StrCut(S020.Text, S020.MaxLength)
        S021.Text = cm.StrCut(S021.Text, S021.MaxLength)

        ' Full-width input is narrowed before parsing, e.g. "１，２００" becomes "1,200", parses to
        ' 1200 and is rewritten as "1,200".
        S036.Text = StrConv(S036.Text, vbNarrow) '半角変換
        ' NumberStyles.Any accepts group separators and signs; an unparsable value is reset to 0
        ' so Sql_Update_Set_01 can still parse it, and the field is marked for focus.
        If Not Decimal.TryParse(S036.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            S036.Text = 0
            If ErrFlg = False Then ErrFlg = True : wkTarget = S036
        Else
            S036.Text = String.Format("{0:###,###,###,##0}", CDec(S036.Text))
        End If

        If ErrFlg = True Then
            Call JMsgBox("データチェック", "入力内容を確認して下さい。")
            wkTarget.Focus()
            RtnCode = False
        Else
            RtnCode = True
        End If

        Return RtnCode
    End Function
    ''' <summary>
    ''' Each call registers its script under a random key from 0 to 99998, because a second
    ''' registration with a key already used in the same request would be skipped.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim iKey As Integer = New Random().Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & iKey.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub
    ''' <summary>
    ''' Removes line breaks and both quote characters from the detail text so it fits inside the
    ''' single-quoted JavaScript string; the fixed key "Mess1" lets only the first alert of a
    ''' request be emitted.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub
#End Region

#Region "Sql文生成関数"
    ''' <summary>
    ''' Writes all editable values plus a new UPDCHK in one statement, guarded by the old stamp in
    ''' the WHERE clause so a concurrent save makes it match no row.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim strSQL As String = "UPDATE 様式7S SET "
        strSQL &= " S011 = '" & cm.SanitizeSQL(S011.Text) & "'"
        strSQL &= ",S012 = '" & cm.SanitizeSQL(S012.Text) & "'"
        ' An empty S013 or S031 is stored as null rather than as an empty string.
        strSQL &= ",S013 = " & IIf(S013.Text = "", "null", "'" & cm.SanitizeSQL(S013.Text) & "'")
        strSQL &= ",S017 = '" & cm.SanitizeSQL(S017.Text) & "'"
        strSQL &= ",S018 = '" & cm.SanitizeSQL(S018.Text) & "'"
        strSQL &= ",S019 = '" & cm.SanitizeSQL(S019.Text) & "'"
        strSQL &= ",S020 = '" & cm.SanitizeSQL(S020.Text) & "'"
        strSQL &= ",S021 = '" & cm.SanitizeSQL(S021.Text) & "'"
        strSQL &= ",S031 = " & IIf(S031.Text = "", "null", "'" & cm.SanitizeSQL(S031.Text) & "'")
        ' Decimal.Parse with its default style accepts the grouped text produced by Gamen_Set,
        ' Gamen_Check and 転記ボタン_Click, e.g. "1,200" becomes 1200.
        strSQL &= ",S034 =  " & (Decimal.Parse(S034.Text)).ToString
        strSQL &= ",S035 =  " & (Decimal.Parse(S035.Text)).ToString
        strSQL &= ",S036 =  " & (Decimal.Parse(S036.Text)).ToString
        strSQL &= ",S037 =  " & (Decimal.Parse(S037.Text)).ToString
        strSQL &= ",省令8条 = '" & cm.SanitizeSQL(省令8条.Text) & "'"
        ' Slot 0 must already hold the new stamp, which is why Data_Update sets it before building
        ' this statement.
        strSQL &= ",UPDCHK = '" & gupdchk(0) & "'"
        strSQL &= "  where 年度 =  " & "'" & gﾈﾝﾄﾞ & "'"
        strSQL &= "  and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        strSQL &= "  and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' Slot 1 holds the stamp last read, which is the optimistic lock condition.
        strSQL &= " AND UPDCHK = " & "'" & gupdchk(1) & "'"
        strSQL &= ";"

        Return strSQL

    End Function
#End Region

#Region "ボタンクリック"
    ''' <summary>
    ''' The check result is shown through markers, focus and the error print popup, so the return
    ''' value is not needed here.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ﾁｪｯｸボタン.Click
        Call Data_Check()
    End Sub
    ''' <summary>
    ''' Runs the update, the ClsKousin call and the reread in one transaction, so the screen shows
    ''' post-processing values and the new stamp; on any failure everything rolls back and the
    ''' stamps revert.
    ''' </summary>
    Protected Sub 登録ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 登録ボタン.Click
        Dim db As New OdbcDbIf
        Dim Old_gupdchk() As String = {String.Empty, String.Empty, String.Empty}
        Dim strMETHOD_NAME As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        If Gamen_Check() = True Then
            ' Stamps are saved before the transaction because Data_Update(db) changes them in
            ' session before the commit.
            Old_gupdchk(0) = gupdchk(0)
            Old_gupdchk(1) = gupdchk(1)
            Old_gupdchk(2) = gupdchk(2)

            Try
                db.Connect()
                db.BeginTransaction()

                ' The return value is ignored because this overload signals failure only by
                ' throwing.
                Data_Update(db)
                戻るボタン.OnClientClick = ""
                Dim oK As New ClsKousin(db)
                oK.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                oK.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                oK.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                oK.産07更(0)

                Call Data_Set(db)
                db.CommitTransaction()

                Call JMsgBox("データ登録", "入力したデータを登録しました。")
                戻るボタン.Focus()

            Catch ex As Exception
                ' Slot 0 is cleared and slots 1 and 2 are restored, so a retry compares against
                ' the stamp still in the database after rollback.
                gupdchk(0) = String.Empty
                gupdchk(1) = Old_gupdchk(1)
                gupdchk(2) = Old_gupdchk(2)
                Session("UpdChk") = gupdchk                     ' セッションステート情報を更新
                db.RollbackTransaction()

                Dim clientIP = System.Web.HttpContext.Current.Request.UserHostAddress   ' クライアント端末のIP
                Dim userAgent = Request.Browser.Browser + Request.Browser.Version       ' クライアント端末のBraowser情報

                cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, clientIP, userAgent, guserid, "産07画", strMETHOD_NAME, ex.Source, ex.Message))
                Call JMsgBox(strMETHOD_NAME, ex.Message)
            Finally
                ' Disconnect runs on both success and failure, after commit or rollback.
                db.Disconnect()
            End Try

        End If

    End Sub
    ''' <summary>
    ''' The file name uses the four-digit year of gﾈﾝﾄﾞ; e.g. year 2023 opens
    ''' "PDF/S070000_2023.pdf".
    ''' </summary>
    Protected Sub 仕様ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 仕様ボタン.Click
        Call Window_Open("PDF/S070000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub
    ''' <summary>
    ''' Fills S017 to S021 from the 様式2S row with the same keys, fills S036 through Refer2, then
    ''' recomputes S037; nothing is stored until registration.
    ''' </summary>
    Protected Sub 転記ボタン_Click(sender As Object, e As EventArgs) Handles 転記ボタン.Click
        S017.Text = cm.Refer("様式2S", "S017", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        S018.Text = cm.Refer("様式2S", "S018", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        S019.Text = cm.Refer("様式2S", "S019", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        S020.Text = cm.Refer("様式2S", "S020", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        S021.Text = cm.Refer("様式2S", "S021", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")

        S036.Text = String.Format("{0:###,###,###,##0}", cm.Refer2("繰入金額S", "S051", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""))
        ' S037 = S035 − S036, e.g. "500,000" minus "120,000" gives "380,000"; both texts must
        ' parse as decimals or this throws.
        S037.Text = String.Format("{0:###,###,###,##0}", Decimal.Subtract(Decimal.Parse(S035.Text), Decimal.Parse(S036.Text)))
    End Sub
    Protected Sub 戻るボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 戻るボタン.Click
        '集計3のCSV出力メニューから来た時 のために追加
        If pm.gLock = 1 Then
            ' In view-only mode the redirect ends processing before any update or usage log below.
            If gmenu = "" Then
                Response.Redirect("産menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick means data was registered in this session, so the ClsSan calls
        ' run before the usage log; otherwise a cancel entry is logged.
        If 戻るボタン.OnClientClick = "" Then
            Dim sn As New ClsSan
            '産AN更新
            sn.産AN更新(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 1, 299)

            '産S画更新
            sn.産S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1, 0, 1, 299)

            '利用履歴の書き込み
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "産前産後", "入力処理（様式第７）", "")
        Else
            '利用履歴の書き込み
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "産前産後", "入力処理（様式第７）（キャンセル）", "")
        End If

        ' An empty gmenu falls back to the fixed menu page; otherwise the page recorded in the
        ' session parameter is reopened.
        If gmenu = "" Then
            Response.Redirect("産MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub
#End Region

End Class
