' Edits one row of 様式2S, keyed by the fiscal year, prefecture number and insurer number taken from
' the session parameter structure. On the first request the page reads that row into text boxes.
' Registration truncates the input and writes it back under a concurrency token, then runs a
' follow-up update and reloads the row, all inside one transaction. The check button runs ClsCheck
' validation and opens an error-print window. The return button runs ClsSan updates and logs the
' visit before it redirects. State survives postbacks only through Session("Param") and
' Session("UpdChk").
Imports System.Data.Odbc

Public Class 産02画
    Inherits System.Web.UI.Page

    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String '③帳票選択へ戻る時のメニュー
    Dim Gikbn1 As Integer
    Dim Gikbn2 As Integer
    Dim Gikbn3 As Integer
    Dim Gskbn1 As String
    Dim Gskbn2 As String
    Dim Gskbn3 As String

    Dim Gchkkey As String
    ''' <summary>
    ''' Concurrency token slots: index 0 holds the new token being written and index 1 holds the
    ''' token last read from the row, which the UPDATE must match. Index 2 is only saved and
    ''' restored here. The array is reloaded from Session("UpdChk") on every request, because page
    ''' fields are rebuilt each time.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Dim cm As New ClsCommon

    ''' <summary>
    ''' Filled from Session("Param") on each load. Data_Check changes gskbn1 on it and writes it
    ''' back to the session for the print page.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Without the session structure none of the key fields can be set, so the user is sent to
        ' the login page in timeout mode.
        If Session("Param") Is Nothing Then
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
        Gikbn1 = pm.gikbn1
        Gikbn2 = pm.gikbn2
        Gikbn3 = pm.gikbn3
        Gskbn1 = pm.gskbn1
        Gskbn2 = pm.gskbn2
        Gskbn3 = pm.gskbn3
        Gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        '更新チェック
        If (Session("UpdChk") IsNot Nothing) Then gupdchk = CType(Session("UpdChk"), String())


        ' Control setup and the database read happen only on the first GET. Later postbacks keep
        ' the text box values through view state, so a reload would overwrite the user's edits.
        If Not IsPostBack Then

            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"   '2016 4/15

            'データ年度ロック用
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            '個人情報マスクのためのリード属性付加２
            S031.ReadOnly = True
            S032.ReadOnly = True

            '都道府県と保険者はﾘｰﾄﾞのみとする 20161021
            都道府県番号.ReadOnly = True
            都道府県名.ReadOnly = True
            保険者番号.ReadOnly = True
            保険者名.ReadOnly = True
            省令8条.ReadOnly = True
            'ﾌｫｰｶｽ選択
            S011.Attributes.Add("onfocus", "this.select();")
            S012.Attributes.Add("onfocus", "this.select();")
            S013.Attributes.Add("onfocus", "this.select();")
            S017.Attributes.Add("onfocus", "this.select();")
            S018.Attributes.Add("onfocus", "this.select();")
            S019.Attributes.Add("onfocus", "this.select();")
            S020.Attributes.Add("onfocus", "this.select();")
            S021.Attributes.Add("onfocus", "this.select();")
            S031.Attributes.Add("onfocus", "this.select();")
            S032.Attributes.Add("onfocus", "this.select();")
            '都道府県と保険者はﾘｰﾄﾞのみとする 20161021
            都道府県番号.Attributes.Add("onfocus", "this.select();")
            都道府県名.Attributes.Add("onfocus", "this.select();")
            保険者番号.Attributes.Add("onfocus", "this.select();")
            保険者名.Attributes.Add("onfocus", "this.select();")
            省令8条.Attributes.Add("onfocus", "this.select();")

            ' Fills the text boxes and stores the row's UPDCHK token as the expected value for the
            ' later update.
            Call Data_Set()


            'ﾌｫｰｶｽ選択（ATOK制御）20161014
            Dim cCtrl
            Dim dCtrl
            ' Exit For leaves only the inner loop. Each top-level container therefore focuses its
            ' first visible, editable text box, and a later container's Focus call can follow an
            ' earlier one. The type test compares the exact type name, so TextBox subclasses are
            ' not matched.
            For Each cCtrl In Page.Controls
                For Each dCtrl In cCtrl.Controls
                    If dCtrl.GetType().ToString = "System.Web.UI.WebControls.TextBox" AndAlso (dCtrl.Visible = True And dCtrl.ReadOnly = False) Then
                        dCtrl.Focus()
                        Exit For
                    End If
                Next
            Next

        End If


    End Sub

    ''' <summary>
    ''' Uses its own connection and reads only the first row. It returns True even when the key
    ''' matches no row, which leaves the boxes empty. On any error it shows an alert and returns
    ''' False.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim rs As OdbcDataReader = Nothing
        Dim strSQLa As String = ""
        Dim db As New OdbcDbIf
        Data_Set = False

        strSQLa = Sql_Select_Set()
        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            rs = db.ExecuteSql2(strSQLa, -1)
            If rs.HasRows Then
                rs.Read()
                Call Gamen_Set(rs)
            End If
            db.Disconnect()
            rs.Dispose()

            Return True

        Catch ex As Exception
            If rs IsNot Nothing Then rs.Dispose()
            db.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try

    End Function


    ''' <summary>
    ''' Runs on the caller's connection and transaction so it sees the row just updated. Errors are
    ''' logged and rethrown, so the caller decides on rollback.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim rs As OdbcDataReader = Nothing
        Dim strSQLa As String = ""

        Data_Set = False
        Dim clsname As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        strSQLa = Sql_Select_Set()
        Try
            rs = db.ExecuteSql2(strSQLa, -1)
            If rs.HasRows Then
                rs.Read()
                Call Gamen_Set(rs)
            End If
            rs.Dispose()
            Return True
        Catch ex As Exception
            Dim hostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser() + Request.Browser.Version()
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, hostAddress, browser, guserid, "産02画", clsname, ex.Source, ex.Message))
            Throw ex
        End Try

    End Function


    Private Function Data_Update() As Boolean
        Dim strSQL As String = ""
        Dim db As New OdbcDbIf
        Dim bStartTrans As Boolean = False
        Dim rc As Integer
        Data_Update = False

        '更新チェックの為の更新用キー作成
        Dim ct As Date = Date.Now
        gupdchk(0) = ct.ToString("yyyy/MM/dd HH:mm:ss") & ct.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            bStartTrans = True
            db.BeginTransaction()

            strSQL = Sql_Update_Set_01()
            rc = db.ExecuteSql5(strSQL, -1)   'UPDCHK対応 2017/04/05
            If rc = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。") 'UPDCHK対応 2017/04/05
            End If

            db.CommitTransaction()
            db.Disconnect()

            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            Return True
        Catch ex As Exception
            If bStartTrans Then
                db.RollbackTransaction()
                db.Disconnect()
            End If
            JMsgBox("Data_Update", ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Runs inside the caller's transaction. The WHERE clause from Sql_Update_Set_01 includes the
    ''' old token, so a count of zero means the row changed or vanished after this page read it.
    ''' That case is raised as an error so the caller rolls back.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim strSQL As String = ""
        Dim rc As Integer = 0

        Data_Update = False
        Dim clsname As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        '更新チェックの為の更新用キー作成
        Dim ct As Date = Date.Now
        ' The "yyyy/MM/dd HH:mm:ss" part is 19 characters, and Substring(0, 20) keeps only the
        ' first digit of the milliseconds. For example, millisecond 457 adds "4" and millisecond 7
        ' adds "7". Two saves within the same tenth of a second can therefore produce the same
        ' token.
        gupdchk(0) = ct.ToString("yyyy/MM/dd HH:mm:ss") & ct.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            strSQL = Sql_Update_Set_01()
            rc = db.ExecuteSql5(strSQL, -1)   'UPDCHK対応 2017/04/05
            If rc = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。") 'UPDCHK対応 2017/04/05
            End If

            ' The new token becomes the expected one for the next save. Session is written before
            ' the caller commits, so the caller's Catch restores the old value if the transaction
            ' fails.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk
            Return True
        Catch ex As Exception
            Dim hostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser() + Request.Browser.Version()
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, hostAddress, browser, guserid, "産02画", clsname, ex.Source, ex.Message))
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Sets the key values on ClsCheck, clears its error work area, runs the full check (argument
    ''' 0) and builds the error list for slot 1. Cleanup happens in Finally whether or not the check
    ''' throws.
    ''' </summary>
    Private Function Data_Check() As Boolean
        Data_Check = False
        Dim cCHK As New ClsCheck
        cCHK.Open()
        cCHK.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        cCHK.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        cCHK.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        cCHK.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        cCHK.gdiv = gdiv

        Dim FocusCtrl As TextBox = Nothing
        Try

            S0013MK.Text = ""
            FocusCtrl = Nothing

            cCHK.ERRW削()
            cCHK.産02CHK(0)  'A=0 ALLCHK 
            cCHK.ERR作(1)

            'エラー部へのセット　CHERR.seq　単位
            If cCHK.Exist(1, "ES02001", "CHERR", "ERRCD", "正誤 = '×' ") Then
                S0013MK.Text = "ERR"
                If FocusCtrl Is Nothing Then FocusCtrl = S013
            End If

            If FocusCtrl IsNot Nothing Then
                FocusCtrl.Focus()
            End If
            ' The print page reads its mode from Session("Param"), so the changed structure must
            ' be stored before the window opens.
            pm.gskbn1 = "S"
            Session("Param") = pm
            Window_Open("SPRINT.aspx?P=ERR1", "エラー印刷")

            Return True

        Catch ex As Exception
            JMsgBox("Data_Check", ex.Message)
        Finally
            cCHK.Close()
        End Try

    End Function


    ''' <summary>
    ''' Selects the row by the same three key columns that Sql_Update_Set_01 uses in its WHERE
    ''' clause. gﾈﾝﾄﾞ is concatenated as its default string form. The UPDCHK column supplies the
    ''' concurrency token.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim PSQL As String = ""
        PSQL = "select "
        PSQL += " tb1.年度 as tb1_年度"
        PSQL += ",tb1.S011 as tb1_S011"
        PSQL += ",tb1.S012 as tb1_S012"
        PSQL += ",tb1.S013 as tb1_S013"
        PSQL += ",tb1.S017 as tb1_S017"
        PSQL += ",tb1.S018 as tb1_S018"
        PSQL += ",tb1.S019 as tb1_S019"
        PSQL += ",tb1.S020 as tb1_S020"
        PSQL += ",tb1.S021 as tb1_S021"
        PSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        PSQL += ",tb1.保険者番号 as tb1_保険者番号"
        PSQL += ",tb1.S031 as tb1_S031"
        PSQL += ",tb1.S032 as tb1_S032"
        PSQL += ",tb1.省令8条 as tb1_省令8条"
        PSQL += ",tb1.UPDCHK as tb1_UPDCHK"
        PSQL += " from 様式2S as tb1"
        PSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
               & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
               & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        PSQL += ";"
        Return PSQL
    End Function


    ''' <summary>
    ''' Expects the reader to be positioned on a row. Null text columns become empty strings, and
    ''' null amounts become "0".
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean
        S011.Text = IIf(Not IsDBNull(Rd("tb1_S011")), Rd("tb1_S011"), "")
        S012.Text = IIf(Not IsDBNull(Rd("tb1_S012")), Rd("tb1_S012"), "")
        S013.Text = IIf(Not IsDBNull(Rd("tb1_S013")), Rd("tb1_S013"), "")
        S017.Text = IIf(Not IsDBNull(Rd("tb1_S017")), Rd("tb1_S017"), "")
        S018.Text = IIf(Not IsDBNull(Rd("tb1_S018")), Rd("tb1_S018"), "")
        S019.Text = IIf(Not IsDBNull(Rd("tb1_S019")), Rd("tb1_S019"), "")
        S020.Text = IIf(Not IsDBNull(Rd("tb1_S020")), Rd("tb1_S020"), "")
        S021.Text = IIf(Not IsDBNull(Rd("tb1_S021")), Rd("tb1_S021"), "")
        ' Amounts are shown with group separators, so 1234567 appears as "1,234,567".
        ' Sql_Update_Set_01 relies on Decimal.Parse accepting that form, which turns it back into
        ' 1234567.
        S031.Text = IIf(Not IsDBNull(Rd("tb1_S031")), String.Format("{0:###,###,###,##0}", Rd("tb1_S031")), "0")
        S032.Text = IIf(Not IsDBNull(Rd("tb1_S032")), String.Format("{0:###,###,###,##0}", Rd("tb1_S032")), "0")

        年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度"
        '都道府県と保険者はﾘｰﾄﾞのみとする 20161021
        都道府県番号.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD=" & Decimal.Parse(都道府県番号.Text))
        保険者番号.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        保険者名.Text = cm.Refer("保険者マスタ", "HNM", "TCD=" & Decimal.Parse(都道府県番号.Text) & " And HCD=" & Decimal.Parse(保険者番号.Text))
        省令8条.Text = cm.Refer("算定省令", "産前", "NENDO='" & gﾈﾝﾄﾞ & "' And TCD=" & Decimal.Parse(都道府県番号.Text) & " And HCD=" & Decimal.Parse(保険者番号.Text))
        '都道府県と保険者はﾘｰﾄﾞのみとする 20161021
        見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度 国民健康保険産前産後保険料負担金交付申請書"

        ' Slot 0 is cleared because no write is pending. Slot 1 takes the row's current token,
        ' which the next UPDATE must match.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")
        Session("UpdChk") = gupdchk
        Return True
    End Function


    ''' <summary>
    ''' Cuts each editable text field to its control's MaxLength before the values go into the
    ''' UPDATE.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        Dim errFlg As Integer = 0 'チェックエラーフラグ
        Dim FocusCtrl As TextBox = Nothing 'チェックエラーのフォーカスコントロール

        '２．文字数制限
        S011.Text = cm.StrCut(S011.Text, S011.MaxLength)
        S012.Text = cm.StrCut(S012.Text, S012.MaxLength)
        S017.Text = cm.StrCut(S017.Text, S017.MaxLength)
        S018.Text = cm.StrCut(S018.Text, S018.MaxLength)
        S019.Text = cm.StrCut(S019.Text, S019.MaxLength)
        S020.Text = cm.StrCut(S020.Text, S020.MaxLength)
        S021.Text = cm.StrCut(S021.Text, S021.MaxLength)

        If errFlg <> 0 Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            FocusCtrl.Focus()
            Return False
        End If
        Return True

    End Function


    ''' <summary>
    ''' Text fields are passed through SanitizeSQL and quoted. An empty S013 is stored as null,
    ''' while other empty text fields are stored as ''. S031 and S032 are re-parsed as decimals, so
    ''' their display commas do not reach the SQL.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim strSQL As String

        strSQL = "UPDATE 様式2S SET "

        strSQL += " S011 = '" & cm.SanitizeSQL(S011.Text) & "'"
        strSQL += ",S012 = '" & cm.SanitizeSQL(S012.Text) & "'"
        strSQL += ",S013 = " & IIf(S013.Text = "", "null", "'" & cm.SanitizeSQL(S013.Text) & "'")
        strSQL += ",S017 = '" & cm.SanitizeSQL(S017.Text) & "'"
        strSQL += ",S018 = '" & cm.SanitizeSQL(S018.Text) & "'"
        strSQL += ",S019 = '" & cm.SanitizeSQL(S019.Text) & "'"
        strSQL += ",S020 = '" & cm.SanitizeSQL(S020.Text) & "'"
        strSQL += ",S021 = '" & cm.SanitizeSQL(S021.Text) & "'"
        strSQL += ",S031 =  " & Decimal.Parse(S031.Text).ToString()
        strSQL += ",S032 =  " & Decimal.Parse(S032.Text).ToString()
        strSQL += ",省令8条 = '" & cm.SanitizeSQL(省令8条.Text) & "'"
        strSQL += ",UPDCHK = '" & gupdchk(0) & "'"
        strSQL += "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " _
                         & " and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                         & " and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        ' Matching the token read at load time is what makes a concurrent change show up as zero
        ' updated rows.
        strSQL += " AND UPDCHK = '" & gupdchk(1) & "'" 'UPDCHK対応 2017/04/05

        strSQL += ";"
        Return strSQL
    End Function


    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click

        Call Data_Check()

    End Sub

    ''' <summary>
    ''' Runs the update, ClsKousin's 産02更, and the reload in a single transaction. A failure in any
    ''' step rolls back all of them.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        Dim db As New OdbcDbIf
        Dim upd(2) As String

        Dim clsname As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' データチェック
        If Gamen_Check() = False Then Return

        '更新チェックの為一時退避
        upd(0) = gupdchk(0)
        upd(1) = gupdchk(1)
        upd(2) = gupdchk(2)

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            db.BeginTransaction()


            Data_Update(db)
            '戻るボタンの変更
            戻るボタン.OnClientClick = ""

            Dim CKK As New ClsKousin(db)

            CKK.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            CKK.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            CKK.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            CKK.産02更(0)

            ' Re-reading inside the transaction refreshes the screen with saved values and sets
            ' slot 1 to the token just written.
            Data_Set(db)

            db.CommitTransaction()

            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch ex As Exception
            ' After rollback the row still holds the old token. Restoring slot 1 from the copy
            ' lets the user retry without a false conflict.
            gupdchk(0) = String.Empty
            gupdchk(1) = upd(1)
            gupdchk(2) = upd(2)
            Session("UpdChk") = gupdchk

            db.RollbackTransaction()
            Dim hostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser() + Request.Browser.Version()
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, hostAddress, browser, guserid, "産02画", clsname, ex.Source, ex.Message))
            JMsgBox(clsname, ex.Message)
        Finally
            db.Disconnect()
        End Try

    End Sub

    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        Call Window_Open("PDF/S020000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub

    ''' <summary>
    ''' When the year is locked, Response.Redirect ends the request, so no ClsSan update or log
    ''' entry runs.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        '---------------------------------------------------------------------------
        'データ年度ロック用
        If pm.gLock = 1 Then '読込専用でOPEN
            If gmenu = "" Then '通常はメニューに戻す
                Response.Redirect("産menu1.aspx")
            Else   'ロックの際元のメニュー
                Response.Redirect(gmenu)
            End If
        End If


        ' OnClientClick is empty only after a successful save in this page's life or in lock mode,
        ' which has already redirected. Only after a save are the ClsSan updates run and the
        ' completed-input log written. Otherwise the visit is logged as a cancellation.
        If 戻るボタン.OnClientClick = "" Then
            Dim ClsSan As New ClsSan
            ClsSan.産AN更新(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 1, 299)
            ClsSan.産S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1, 0, 1, 299)

            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "産前産後", "入力処理（様式第２）")
        Else
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "産前産後", "入力処理（様式第２）（キャンセル）")
        End If

        ' gmenu is set only when the page was opened from a different menu, and it is the page's
        ' way back there.
        If gmenu = "" Then '通常はメニューに戻す
            Response.Redirect("産MENU1.aspx")
        Else   'ロックの際元のメニュー
            Response.Redirect(gmenu)
        End If

    End Sub

    ''' <summary>
    ''' A random key keeps several startup scripts in one response from replacing each other. The
    ''' key is "Key" plus a five-digit number from 00000 to 99998.
    ''' </summary>
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        Dim rndm As New Random()
        Dim n As Integer = rndm.Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" + n.ToString("00000"), "<script type='text/javascript'>window.open('" + pName + "','" + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    ''' <summary>
    ''' Line breaks and both quote characters are removed so the text cannot end the single-quoted
    ''' JavaScript string. The fixed key "Mess1" means only the first alert registered in a response
    ''' is emitted.
    ''' </summary>
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        pMsg2 = pMsg2.Replace(ControlChars.CrLf, "").Replace(ControlChars.Cr, "").Replace(ControlChars.Lf, "") 'CRLF削除
        pMsg2 = pMsg2.Replace("'", "").Replace("""", "")
        ClientScript.RegisterClientScriptBlock(Me.GetType, "Mess1", "<script type='text/javascript'>alert('" + pMsg1 + "\n" + pMsg2 + "'); </script>")
    End Sub

End Class
