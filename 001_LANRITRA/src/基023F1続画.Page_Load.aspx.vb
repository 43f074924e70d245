' Fills and locks down a read-only summary screen for one prefecture, insurer and fiscal year, and
' persists its values. Page_Load copies the login parameters from session into page-level fields,
' builds a composite check key, and on first display makes the summary columns read-only, labels
' the header and calls Data_Set to fill the controls from one database row. The Data_Set overload
' that takes a connection and Data_Update work on a connection the caller supplies. Data_Update
' writes through two SQL statements and refreshes the update-check timestamps that Page_Load loads
' from session.
Imports System.Data.Odbc
Imports System.Reflection

Partial Public Class 基023F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, but only the first request configures the controls and loads data;
    ''' postbacks just refresh the session-derived fields so the other handlers see current values.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        'ログイン情報取得 
        If Session("Param") Is Nothing Then
            ' Without login parameters the user is sent to the login page in timeout mode; in
            ' ASP.NET Framework, Redirect with only a URL also ends the current response.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            '(2015/02/17 null例外が出るので追加)
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' These page-level fields are refreshed from the session structure on every request,
        ' including postbacks, so later handlers never rely on values kept between requests.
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
        ' For example, prefecture 7, insurer 12 and division 3 give the tail "07" "012" "03" after
        ' the four-digit year and the six-digit year-month, so the key is 17 characters while each
        ' number fits its width.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        '更新チェック用データ取得
        If Not Session("UpdChk") Is Nothing Then
            ' The array holds timestamps; Data_Update overwrites its first three entries and
            ' stores it back, so it must already exist in session before a save.
            gupdchk = CType(Session("UpdChk"), String())
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' 初期処理
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If IsPostBack = False Then

            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ' When the record is locked the save and check buttons are hidden, and the leave-page
            ' confirmation is cleared because nothing can be lost.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            '入力項目を表示項目のみにする
            NENDO.Visible = False

            ' Each four-column group starts with these six fields set read-only, so only the
            ' remaining fields in that group stay editable.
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


            '文字が選択されるアクションを設定
            H01101.Attributes.Add("onfocus", "this.select();")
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

            ' Read-only fields also get the select handler, so their text can be highlighted and
            ' copied without being edited.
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

            ' The hidden NENDO control keeps the fiscal-year date as text on the page, while the
            ' visible heading shows it as a Japanese era year via GetWareki.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表(介護分･不均一賦課)"

            ' The "00" and "000" formats pad the codes, for example prefecture 7 becomes "07", so
            ' the master lookups below get the same padded text.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00") '県番号
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000") '保険者番号

            ' The padded code text becomes part of the lookup condition passed to Refer.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " + HCD.Text, "")

            'データセットの呼び出し
            Data_Set()

            ' Late-bound Object variables let the loop read Visible, ReadOnly and Focus without
            ' casting to TextBox.
            Dim Contl As Object
            Dim Ctl As Object

            '起動時フォーカスセット
            For Each Contl In Me.Page.Controls
                ' Only the page's top-level controls and their direct children are searched.
                For Each Ctl In Contl.Controls
                    ' The exact type name is compared, so controls of a type derived from TextBox
                    ' are not matched.
                    If Ctl.GetType().ToString() = "System.Web.UI.WebControls.TextBox" Then
                        If Ctl.Visible = True And Ctl.ReadOnly = False Then
                            Ctl.Focus()
                            Exit For
                        End If
                    End If
                Next Ctl
            Next Contl

        End If

    End Sub

    ''' <summary>
    ''' データセット
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Data_Set() As Boolean

        ' Opens and closes its own connection, unlike the overload below, which reuses the
        ' caller's.
        Dim dbReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        Dim db As New OdbcDbIf
        ' Stays False if anything throws, so callers can tell a failed load from a successful one.
        Data_Set = False

        strSQL = Sql_Select_Set()

        Try

            ' A fresh connection is made for this single read.
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            dbReader = db.ExecuteSql2(strSQL, -1)
            ' Only the first row is used; with no rows the controls keep their defaults and the
            ' function still returns True.
            If dbReader.HasRows Then
                dbReader.Read()
                Gamen_Set(dbReader)
            End If

            ' The reader is disposed after the connection is closed.
            db.Disconnect()
            dbReader.Dispose()

            Data_Set = True

        Catch ex As Exception
            ' The reader may be Nothing if the query itself failed, so it is disposed only when it
            ' was created.
            If dbReader IsNot Nothing Then dbReader.Dispose()
            db.Disconnect()
            ' The error is only shown to the user, not rethrown, so Page_Load goes on to set the
            ' initial focus even when loading fails.
            JMsgBox("Data_Set", ex.Message)
            'exit sub はしない(2012/06/01)
        End Try

    End Function

    '-------------------------------------------------------------------------------
    '   ﾃﾞｰﾀセット
    '
    '   Private
    '   Param   : db    DBアクセスクラス
    '   〔戻り値〕
    '           : True=正常、False=異常
    '-------------------------------------------------------------------------------
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        ' Reuses the caller's open connection and leaves connecting and disconnecting to the
        ' caller.
        Dim dbReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        Dim Ret As Boolean = False
        Dim MethodName As String = MethodBase.GetCurrentMethod.Name        '2012/08/10ｴﾗｰ追加

        strSQL = Sql_Select_Set()

        Try
            ' Same single-row load as the parameterless version; an empty result leaves the screen
            ' unfilled and still returns True.
            dbReader = db.ExecuteSql2(strSQL, -1)

            If dbReader.HasRows Then
                dbReader.Read()
                Gamen_Set(dbReader)
            End If

            dbReader.Dispose()
            Ret = True

        Catch ex As Exception
            '必ず行う処理（ログ出力等々）
            Dim lastip As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim brow As String = Request.Browser.Browser + Request.Browser.Version
            ' Errors are logged with client address, browser, user and method name, then rethrown
            ' so the caller decides how to report them and what to do with the connection.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, lastip, brow, guserid, "基023F1続画", MethodName, ex.Source, ex.Message))   'ログ出力
            Throw ex                                                                                'エラーを上位へ通知
        End Try

        ' Reached only on success, because failures leave by the rethrow.
        Data_Set = Ret

    End Function

    '-------------------------------------------------------------------------------
    '   ﾃﾞｰﾀ更新
    '
    '   Private
    '   Param   : db    DBアクセスクラス
    '   〔戻り値〕
    '           : True=正常、False=異常
    '-------------------------------------------------------------------------------
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim strSQL As String = ""

        Dim Ret As Boolean = False
        Dim rtn As Integer
        Dim MethodName As String = MethodBase.GetCurrentMethod.Name    '2012/08/10ｴﾗｰ追加
        ' One timestamp is captured and reused so every update-check entry gets the identical
        ' value.
        Dim dtNow As DateTime = DateTime.Now

        '現在の日時取得
        gupdchk(0) = dtNow.ToString("yyyy/MM/dd HH:mm:ss") & dtNow.Millisecond
        ' The format gives 19 characters before the milliseconds, so cutting to 20 keeps only the
        ' first millisecond digit; for example 457 milliseconds keeps "4".
        gupdchk(0) = gupdchk(0).Substring(0, 20)
        Try
            ' The two statements run in order on the same connection, and each must report at
            ' least one affected row.
            strSQL = Sql_Update_Set_01()
            rtn = db.ExecuteSql5(strSQL, -1)
            ' A zero row count is treated as the data having been changed by another user, and the
            ' user is told to return to the menu.
            If rtn = 0 Then Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")

            strSQL = Sql_Update_Set_02()
            rtn = db.ExecuteSql5(strSQL, -1)
            If rtn = 0 Then Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")

            ' Only after both statements succeed are the other check entries set to the new
            ' timestamp and saved to session; a failure leaves the session copy unchanged.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            Session("UpdChk") = gupdchk
            Ret = True

        Catch ex As Exception
            '必ず行う処理（ログ出力等々）
            Dim lastip As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim brow As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, lastip, brow, guserid, "基023F1続画", MethodName, ex.Source, ex.Message))   'ログ出力
            ' As in Data_Set, the failure is logged and then passed to the caller, so Ret is
            ' returned only on success.
            Throw ex                                                                                'エラーを上位へ通知
        End Try

        Data_Update = Ret

    End Function


End Class
