' Edits one row of 様式2M, keyed by 年度, 都道府県番号 and 保険者番号 from the session's Param_Struct. Page_Load
' copies those keys into fields. On first display, Data_Set runs Sql_Select_Set and Gamen_Set to
' fill the TextBoxes and store the row's UPDCHK stamp in the session array UpdChk. 登録ボタン_Click
' writes the edits back in one transaction through Data_Update, ClsKousin and a re-read, and the
' UPDATE only matches while UPDCHK still equals the stamp read earlier. ﾁｪｯｸボタン runs ClsCheck and
' opens an error print window, and 戻るボタン logs and returns to the menu.
Imports System.Data.Odbc
Imports System.Reflection
Imports System.Web.UI.WebControls
Public Class 未02画
    Inherits System.Web.UI.Page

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
    ''' <summary>
    ''' Slot 0 holds the new stamp being written and slot 1 the stamp last read from the row; once a
    ''' copy is saved, the session array replaces these empty strings on every request.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}

    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '　セッション情報があるか？
        If Session("Param") Is Nothing Then
            ' Without Param there are no keys to query with, so the user is sent to login, and
            ' Response.Redirect ends the response here.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' A new page instance serves each request, so these fields are refilled from the session
        ' every time; the handlers below mostly read them rather than pm.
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
        ' Builds a fixed-width key: the four-digit year of gﾈﾝﾄﾞ, year and month of gﾈﾝｹﾞﾂ, then
        ' the zero-padded numbers, so prefecture 5, insurer 7 and div 1 end it with "05", "007",
        ' "01", giving 17 characters in all.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Restores the stamps saved by Gamen_Set or Data_Update on an earlier request, so the
        ' UPDATE compares against the value the user actually saw.
        If Not Session("UpdChk") Is Nothing Then gupdchk = CType(Session("UpdChk"), String())

        ' Setup runs only on first display; the confirm text and ReadOnly flags stay on the
        ' controls across postbacks, and 戻るボタン_Click relies on OnClientClick staying non-empty
        ' until a save clears it. Read-only TextBoxes keep the text Gamen_Set wrote, since ASP.NET
        ' does not load posted text into them.
        If IsPostBack = False Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"    'データが登録されていない場合はコメント表示
            ' With gLock = 1 the page is view only: the save and check buttons are hidden and the
            ' back button skips its confirm.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            '初期処理
            M031.ReadOnly = True
            M032.ReadOnly = True
            都道府県番号.ReadOnly = True
            都道府県名.ReadOnly = True
            保険者番号.ReadOnly = True
            保険者名.ReadOnly = True
            省令8条.ReadOnly = True

            ' Selecting the whole content on focus lets typing replace a value instead of
            ' appending to it.
            M011.Attributes.Add("onfocus", "this.select();")
            M012.Attributes.Add("onfocus", "this.select();")
            M013.Attributes.Add("onfocus", "this.select();")
            M017.Attributes.Add("onfocus", "this.select();")
            M018.Attributes.Add("onfocus", "this.select();")
            M019.Attributes.Add("onfocus", "this.select();")
            M020.Attributes.Add("onfocus", "this.select();")
            M021.Attributes.Add("onfocus", "this.select();")
            M031.Attributes.Add("onfocus", "this.select();")
            M032.Attributes.Add("onfocus", "this.select();")
            都道府県番号.Attributes.Add("onfocus", "this.select();")
            都道府県名.Attributes.Add("onfocus", "this.select();")
            保険者番号.Attributes.Add("onfocus", "this.select();")
            保険者名.Attributes.Add("onfocus", "this.select();")
            省令8条.Attributes.Add("onfocus", "this.select();")

            Call Data_Set()

            ' Scans only the page's top-level controls and their direct children, and Exit For
            ' leaves only the inner loop, so the first visible, editable TextBox under each
            ' top-level control gets Focus; late binding on c2 reads Visible and ReadOnly without
            ' a cast.
            For Each Ctl As Object In Me.Page.Controls
                Dim c2
                For Each c2 In Ctl.Controls
                    If c2.GetType().ToString = "System.Web.UI.WebControls.TextBox" Then
                        If c2.Visible = True And c2.ReadOnly = False Then
                            c2.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
    End Sub
    'データセット
    Private Function Data_Set() As Boolean
        ' Opens its own connection, reads at most the first row and fills the screen from it; when
        ' no row matches, the controls and stamps stay as they were. Errors become an alert
        ' instead of an exception, and True is returned only when the read finished.
        Dim Rd As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim db As New OdbcDbIf
        Data_Set = False

        strSQL = Sql_Select_Set()
        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            Rd = db.ExecuteSql2(strSQL, -1)
            If Rd.HasRows Then
                Rd.Read()
                Call Gamen_Set(Rd)
            End If
            db.Disconnect()
            Rd.Dispose()
            Data_Set = True
        Catch ex As Exception
            Call JMsgBox("Data_Set", ex.Message)
            If Not Rd Is Nothing Then Rd.Dispose()
            db.Disconnect()
        End Try
    End Function

    ''' <summary>
    ''' Overload for use inside the caller's transaction: it reuses the open connection, so it
    ''' neither connects nor disconnects, and on failure it writes the error log and rethrows so the
    ''' caller can roll back.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim Rd As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Data_Set = False
        Dim strPname As String = MethodBase.GetCurrentMethod().Name

        strSQL = Sql_Select_Set()
        Try
            Rd = db.ExecuteSql2(strSQL, -1)
            If Rd.HasRows Then
                Rd.Read()
                Call Gamen_Set(Rd)
            End If
            Rd.Dispose()
            Data_Set = True
        Catch oExcept As Exception
            'SQLエラーログの出力――――――――――――――
            Dim strIPAddress As String = Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Me.Request.Browser.Browser & Me.Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strIPAddress, strBrowser, guserid, "未02画", strPname, oExcept.Source, oExcept.Message))
            Throw oExcept
        End Try
    End Function

    '更新処理
    Private Function Data_Update() As Boolean

        ' Self-contained update that owns its connection and transaction; after commit it copies
        ' the new stamp into slot 1 so the next save compares against the value just written.
        Dim strSQL As String = ""
        Dim db As New OdbcDbIf
        Data_Update = False
        Dim blnTran As Boolean = False
        Dim IX As Integer
        Dim SX As Date
        SX = Date.Now

        ' The stamp is "yyyy/MM/dd HH:mm:ss" (19 characters) followed by the millisecond count;
        ' cutting to 20 keeps only its first digit, so 5 ms and 523 ms both add "5".
        gupdchk(0) = SX.ToString("yyyy/MM/dd HH:mm:ss") & SX.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)
        'トップデータを更新
        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            blnTran = True
            db.BeginTransaction()
            strSQL = Sql_Update_Set_01()
            IX = db.ExecuteSql5(strSQL, -1)
            ' The WHERE clause requires UPDCHK to equal the stamp read earlier, so a zero result
            ' means the row changed or vanished since it was shown, and the Catch rolls the
            ' transaction back.
            If IX = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If
            db.CommitTransaction()
            db.Disconnect()

            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            Data_Update = True

        Catch ex As Exception
            ' blnTran is set only once Connect has returned, so a failed Connect skips the
            ' rollback and disconnect.
            If blnTran Then
                db.RollbackTransaction()
                db.Disconnect()
            End If
            Call JMsgBox("Data_Update", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same stamp-checked update inside the caller's transaction: no commit or disconnect here, and
    ''' any failure, the zero-row case included, is logged and rethrown so 登録ボタン_Click rolls back
    ''' and restores its snapshot.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim strSQL As String = ""
        Data_Update = False
        Dim strPname As String = MethodBase.GetCurrentMethod().Name
        Dim IX As Integer
        Dim SX As Date
        SX = Date.Now

        gupdchk(0) = SX.ToString("yyyy/MM/dd HH:mm:ss") & SX.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        'トップデータを更新
        Try
            strSQL = Sql_Update_Set_01()
            IX = db.ExecuteSql5(strSQL, -1)
            If IX = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If
            ' Saved to the session before the caller commits; if a later step fails, 登録ボタン_Click
            ' overwrites it with its snapshot.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            Data_Update = True
        Catch oExcept As Exception
            'SQLエラーログの出力――――――――――――――
            Dim strIPAddress As String = Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Me.Request.Browser.Browser & Me.Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strIPAddress, strBrowser, guserid, "未02画", strPname, oExcept.Source, oExcept.Message))
            Throw oExcept
        End Try
    End Function

    'チェック処理
    Private Function Data_Check() As Boolean
        ' Passes the keys to ClsCheck and runs ERRW削, 未02CHK and ERR作 in that order, then looks
        ' for code EM02001; when found, M0013MK shows "ERR" and focus moves to M013. The print
        ' window opens whether or not that code was found.
        Dim blnCheckErr As Boolean = False
        Dim clsCHK As New ClsCheck
        clsCHK.Open()
        clsCHK.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        clsCHK.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        clsCHK.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        clsCHK.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        clsCHK.gdiv = gdiv
        Dim SetTbx As TextBox = Nothing
        Try
            '---エラーチェック用ラベル---
            M0013MK.Text = ""
            SetTbx = Nothing

            clsCHK.ERRW削()
            clsCHK.未02CHK(0)
            clsCHK.ERR作(1)
            If clsCHK.Exist(1, "EM02001", "CHERR", "ERRCD", "正誤 = '×' ") Then
                M0013MK.Text = "ERR"
                If SetTbx Is Nothing Then SetTbx = M013
            End If
            If Not SetTbx Is Nothing Then
                SetTbx.Focus()
            End If
            ' pm goes back into Session("Param") so the "M" placed in gskbn1 outlasts this
            ' request, before the print page opens in a new window.
            pm.gskbn1 = "M"
            Session("Param") = pm
            Window_Open("MPRINT.aspx?P=ERR1", "エラー印刷")
            blnCheckErr = True
        Catch ex As Exception
            Call JMsgBox("Data_Check", ex.Message)
        Finally
            ' Close sits in Finally so ClsCheck is closed after both success and error.
            clsCHK.Close()
        End Try
        Return blnCheckErr
    End Function

    'SQL文（一覧取得用）
    Private Function Sql_Select_Set() As String
        ' Selects one row by 年度, 都道府県番号 and 保険者番号 and prefixes every column alias with tb1_, the
        ' names Gamen_Set reads; the WHERE clause matches the one in Sql_Update_Set_01.
        Dim strSELECT As String = ""
        strSELECT = "select "
        strSELECT = strSELECT & " tb1.年度 as tb1_年度"
        strSELECT = strSELECT & ",tb1.M011 as tb1_M011"
        strSELECT = strSELECT & ",tb1.M012 as tb1_M012"
        strSELECT = strSELECT & ",tb1.M013 as tb1_M013"
        strSELECT = strSELECT & ",tb1.M017 as tb1_M017"
        strSELECT = strSELECT & ",tb1.M018 as tb1_M018"
        strSELECT = strSELECT & ",tb1.M019 as tb1_M019"
        strSELECT = strSELECT & ",tb1.M020 as tb1_M020"
        strSELECT = strSELECT & ",tb1.M021 as tb1_M021"
        strSELECT = strSELECT & ",tb1.都道府県番号 as tb1_都道府県番号"
        strSELECT = strSELECT & ",tb1.保険者番号 as tb1_保険者番号"
        strSELECT = strSELECT & ",tb1.M031 as tb1_M031"
        strSELECT = strSELECT & ",tb1.M032 as tb1_M032"
        strSELECT = strSELECT & ",tb1.省令8条 as tb1_省令8条"
        strSELECT = strSELECT & ",tb1.UPDCHK as tb1_UPDCHK"
        strSELECT = strSELECT & " from 様式2M as tb1"
        strSELECT = strSELECT & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and " & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        strSELECT = strSELECT & ";"
        Return strSELECT
    End Function

    '値セット
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean
        ' NULL text columns become empty strings. 都道府県番号 and 保険者番号 are padded to 2 and 3 digits,
        ' and the name lookups parse them back, so "05" becomes TCD=5.
        M011.Text = IIf(Not IsDBNull(Rd("tb1_M011")) = True, Rd("tb1_M011"), "")
        M012.Text = IIf(Not IsDBNull(Rd("tb1_M012")) = True, Rd("tb1_M012"), "")
        M013.Text = IIf(Not IsDBNull(Rd("tb1_M013")) = True, Rd("tb1_M013"), "")
        M017.Text = IIf(Not IsDBNull(Rd("tb1_M017")) = True, Rd("tb1_M017"), "")
        M018.Text = IIf(Not IsDBNull(Rd("tb1_M018")) = True, Rd("tb1_M018"), "")
        M019.Text = IIf(Not IsDBNull(Rd("tb1_M019")) = True, Rd("tb1_M019"), "")
        M020.Text = IIf(Not IsDBNull(Rd("tb1_M020")) = True, Rd("tb1_M020"), "")
        M021.Text = IIf(Not IsDBNull(Rd("tb1_M021")) = True, Rd("tb1_M021"), "")
        ' A NULL amount shows "0", and other amounts get group separators, so 1234567 shows as
        ' "1,234,567".
        M031.Text = IIf(Not IsDBNull(Rd("tb1_M031")) = True, String.Format("{0:###,###,###,##0}", Rd("tb1_M031")), "0")
        M032.Text = IIf(Not IsDBNull(Rd("tb1_M032")) = True, String.Format("{0:###,###,###,##0}", Rd("tb1_M032")), "0")
        年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
        都道府県番号.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")) = True, String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD=" & Decimal.Parse(都道府県番号.Text), "")
        保険者番号.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")) = True, String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        保険者名.Text = cm.Refer("保険者マスタ", "HNM", "TCD=" & Decimal.Parse(都道府県番号.Text) & " And " & "HCD=" & Decimal.Parse(保険者番号.Text), "")
        省令8条.Text = cm.Refer("算定省令", "未就", "NENDO='" & gﾈﾝﾄﾞ & "' And " & "TCD=" & Decimal.Parse(都道府県番号.Text) & " And " & "HCD=" & Decimal.Parse(保険者番号.Text), "")
        見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度 国民健康保険未就学児均等割保険料負担金交付申請書"

        ' Slot 0 is cleared and slot 1 takes the row's current UPDCHK, so the next UPDATE only
        ' matches the row in exactly this state; the session carries it to the save postback.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")
        Session("UpdChk") = gupdchk
        Return True
    End Function

    '値チェック＆編集
    Private Function Gamen_Check() As Boolean
        ' Before saving, each free-text field is cut to its TextBox MaxLength through StrCut; M013
        ' is not cut here.
        Dim SetFcs As TextBox = Nothing
        '文字列長さセット
        M011.Text = cm.StrCut(M011.Text, M011.MaxLength)                                '補正
        M012.Text = cm.StrCut(M012.Text, M012.MaxLength)                                '主な校正
        M017.Text = cm.StrCut(M017.Text, M017.MaxLength)                                '所属
        M018.Text = cm.StrCut(M018.Text, M018.MaxLength)                                '職
        M019.Text = cm.StrCut(M019.Text, M019.MaxLength)                                '氏名
        M020.Text = cm.StrCut(M020.Text, M020.MaxLength)                                '電話
        M021.Text = cm.StrCut(M021.Text, M021.MaxLength)                                'E-Mail
        '---------------------------------------------
        Dim ERR As Integer = 0

        If ERR <> 0 Then
            Call JMsgBox("データチェック", "入力内容を確認して下さい。")
            SetFcs.Focus()
            Return False
        End If

        Return True
    End Function

    'SQL文（トップデータ更新）
    Private Function Sql_Update_Set_01() As String
        ' Text fields pass through SanitizeSQL and are quoted, and an empty M013 is stored as SQL
        ' null rather than an empty string. Decimal.Parse accepts the separators Gamen_Set added,
        ' so "1,234,567" is written as 1234567.
        Dim strUPDATE As String = "UPDATE 様式2M SET "

        strUPDATE = strUPDATE & " M011 = '" & cm.SanitizeSQL(M011.Text) & "'"
        strUPDATE = strUPDATE & ",M012 = '" & cm.SanitizeSQL(M012.Text) & "'"
        strUPDATE += ",M013 = " & IIf(M013.Text = "", "null", "'" & cm.SanitizeSQL(M013.Text) & "'")
        strUPDATE = strUPDATE & ",M017 = '" & cm.SanitizeSQL(M017.Text) & "'"
        strUPDATE = strUPDATE & ",M018 = '" & cm.SanitizeSQL(M018.Text) & "'"
        strUPDATE = strUPDATE & ",M019 = '" & cm.SanitizeSQL(M019.Text) & "'"
        strUPDATE = strUPDATE & ",M020 = '" & cm.SanitizeSQL(M020.Text) & "'"
        strUPDATE = strUPDATE & ",M021 = '" & cm.SanitizeSQL(M021.Text) & "'"
        strUPDATE = strUPDATE & ",M031 =  " & Decimal.Parse(M031.Text).ToString
        strUPDATE = strUPDATE & ",M032 =  " & Decimal.Parse(M032.Text).ToString
        strUPDATE = strUPDATE & ",省令8条 = '" & cm.SanitizeSQL(省令8条.Text) & "'"
        ' Writes the new stamp while the WHERE below requires the old one, so of two saves made
        ' from the same read, the later one matches no row.
        strUPDATE = strUPDATE & ",UPDCHK = '" & gupdchk(0) & "'"      '更新日時
        strUPDATE = strUPDATE & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " & " and " & " 都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and " & " 保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        strUPDATE = strUPDATE & " AND UPDCHK = '" & gupdchk(1) & "';"      '更新日時チェック
        Return strUPDATE
    End Function

    ''' <summary>
    ''' The result of Data_Check is not used; findings reach the user through its alert and the
    ''' print window.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        Call Data_Check()
    End Sub

    ''' <summary>
    ''' Order matters: the row is updated, ClsKousin's 未02更 runs on the same connection, and
    ''' Data_Set(db) re-reads the row so the fields and stamps match what was written; only then
    ''' does the commit happen.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        Dim db As New OdbcDbIf
        Dim tmpUpdChk() As String = {String.Empty, String.Empty, String.Empty}
        Dim strPname As String = MethodBase.GetCurrentMethod().Name

        'チェック処理
        If Gamen_Check() = False Then
            Exit Sub
        End If

        ' Snapshot taken before any change, so a failure can restore the session stamps; slot 0 is
        ' then cleared so no unwritten stamp remains.
        tmpUpdChk(0) = gupdchk(0)
        tmpUpdChk(1) = gupdchk(1)
        tmpUpdChk(2) = gupdchk(2)

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            db.BeginTransaction()

            'トップデータの更新
            Call Data_Update(db)

            '集計処理用排他制御
            Dim objKOUSIN As New ClsKousin(db)
            objKOUSIN.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            objKOUSIN.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            objKOUSIN.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Call objKOUSIN.未02更(0)

            '画面の再表示処理
            Call Data_Set(db)

            ' Once the commit succeeds, clearing OnClientClick removes the unsaved-data warning
            ' and signals 戻るボタン_Click to run the menu update.
            db.CommitTransaction()
            戻るボタン.OnClientClick = ""

            Call JMsgBox("データ登録", "入力したデータを登録しました。")

            戻るボタン.Focus()

        Catch oExcept As Exception
            gupdchk(0) = String.Empty
            gupdchk(1) = tmpUpdChk(1)
            gupdchk(2) = tmpUpdChk(2)
            Session("UpdChk") = gupdchk
            db.RollbackTransaction()

            'SQLエラーログの出力――――――――――――――
            Dim strIPAddress As String = Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Me.Request.Browser.Browser & Me.Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strIPAddress, strBrowser, guserid, "未02画", strPname, oExcept.Source, oExcept.Message))
            Call JMsgBox(strPname, oExcept.Message)

        Finally
            ' Disconnect in Finally runs after both commit and rollback.
            db.Disconnect()
        End Try
    End Sub

    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' The PDF is picked by the four-digit year of gﾈﾝﾄﾞ: PDF/M020000_, then that year, then
        ' .pdf.
        Window_Open("PDF/M020000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub

    ''' <summary>
    ''' With gLock set the user goes straight back, since Response.Redirect ends the response, so
    ''' neither log call runs. Otherwise an empty OnClientClick means a save succeeded earlier on
    ''' this page: ClsMan updates the menu state and a normal log entry is written, while a
    ''' non-empty one logs a cancel.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("未menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If
        If 戻るボタン.OnClientClick = "" Then
            'メニュー更新
            Dim objMAN As ClsMan = New ClsMan
            objMAN.未AN更新(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 1, 299)
            objMAN.未S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "未就学児", "入力処理（様式第２）", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "未就学児", "入力処理（様式第２）（キャンセル）", "")
        End If
        If gmenu = "" Then
            Response.Redirect("未MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub


    '別ウインドウで指定されたURLを開く
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        'ウィンドウを開く
        Dim rnd As New Random()
        ' The random suffix gives each call its own script key, so 42 becomes "Key00042" and two
        ' windows opened in one request are both registered; Next(99999) returns 0 to 99998, which
        ' fits five digits.
        Dim rNum As Integer
        rNum = rnd.Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & rNum.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    'メッセージボックス
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' CR, LF and both quote characters are stripped from the detail text so it cannot break
        ' the JavaScript string literal; with the fixed key "Mess1", only the first alert
        ' registered in a request is emitted.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub

End Class
