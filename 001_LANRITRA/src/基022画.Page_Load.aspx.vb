' Loads and saves one screen of a fiscal-year amount table for a prefecture, insurer, period and
' division taken from the session parameter. Page_Load copies that parameter into page-level
' fields, builds the check key and restores the update-check array from the session. On the first
' request it also prepares the controls and calls Data_Set to fill them. Data_Set builds its query
' with Sql_Select_Set and passes the first row to Gamen_Set: one overload opens its own ODBC
' connection, the other uses the caller's. Data_Update stamps gupdchk(0) with the current time,
' runs Sql_Update_Set_01, and on success copies the stamp into gupdchk(1) and back into the
' session.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Reflection
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基022画
    Inherits System.Web.UI.Page



#Region "ページロード"

    ''' <summary>
    ''' ページロードです
    ''' </summary>
    ''' <param name="sender">呼出し元</param>
    ''' <param name="e">イベントクラス</param>
    ''' <remarks>初期処理を実装</remarks>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Without the session parameter the user is sent back to the login page in timeout mode.
        ' Response.Redirect with one argument ends the request, so the copying below runs only
        ' when pm was filled from the session.
        If (Session("Param") Is Nothing) Then  ' パラメータ情報チェック
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' The cast needs the session value to be a ClsCommon.Param_Struct; any other type
            ' raises an InvalidCastException here.
            pm = DirectCast(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' These copies run on every request, postbacks included, so the page-level fields always
        ' match the current session parameter before any handler reads them.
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

        ' チェック文字列の設定
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") _
            + gﾈﾝｹﾞﾂ.ToString("yyyyMM") _
            + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") _
            + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") _
            + gdiv.ToString("d2")

        ' 更新チェック用値の取得
        If (Not Session("UpdChk") Is Nothing) Then
            ' gupdchk is the two-slot array that Data_Update fills and writes back to the session.
            ' Reloading it here lets each request see the stamp left by the last successful
            ' update.
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' Control setup and the data load run only on the first request. Postbacks keep the values
        ' the user has typed in, through the controls' own state.
        If (Not IsPostBack) Then

            ' 戻るボタンにスクリプトを仕込む
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ' ロック中の場合は、更新系ボタンを使用不可にする
            If (pm.gLock = 1) Then
                登録ボタン.Visible = False

                ﾁｪｯｸボタン.Visible = False

                ' 戻るボタンのスクリプトを空にする
                戻るボタン.OnClientClick = ""
            End If

            ' These boxes can't be edited but still show data. NENDO is hidden, yet its Text is
            ' still set further down.
            NENDO.Visible = False
            H016.ReadOnly = True
            H022.ReadOnly = True
            H016A.ReadOnly = True
            H020.ReadOnly = True
            H016B.ReadOnly = True
            H026.ReadOnly = True
            H026A.ReadOnly = True
            H030.ReadOnly = True
            H026B.ReadOnly = True
            H100.ReadOnly = True
            H093.ReadOnly = True
            H096.ReadOnly = True
            H099.ReadOnly = True
            H120.ReadOnly = True
            H113.ReadOnly = True
            H116.ReadOnly = True
            H119.ReadOnly = True
            H078.ReadOnly = True
            H079.ReadOnly = True
            H080.ReadOnly = True
            H088.ReadOnly = True
            H089.ReadOnly = True
            H090.ReadOnly = True
            H088A.ReadOnly = True
            H089A.ReadOnly = True
            H090A.ReadOnly = True
            H088B.ReadOnly = True
            H089B.ReadOnly = True
            H090B.ReadOnly = True
            H091.ReadOnly = True
            H092.ReadOnly = True
            H092A.ReadOnly = True
            H092B.ReadOnly = True
            H094.ReadOnly = True
            H095.ReadOnly = True
            H095A.ReadOnly = True
            H095B.ReadOnly = True
            H097.ReadOnly = True
            H098.ReadOnly = True
            H098A.ReadOnly = True
            H098B.ReadOnly = True
            H111.ReadOnly = True
            H112.ReadOnly = True
            H112A.ReadOnly = True
            H112B.ReadOnly = True
            H114.ReadOnly = True
            H115.ReadOnly = True
            H115A.ReadOnly = True
            H115B.ReadOnly = True
            H117.ReadOnly = True
            H118.ReadOnly = True
            H118A.ReadOnly = True
            H118B.ReadOnly = True

            転記フラグ.ReadOnly = True
            入力フラグ.ReadOnly = True
            入力フラグ２.ReadOnly = True
            入力フラグ３.ReadOnly = True

            転記フラグ.Visible = False
            入力フラグ.Visible = False
            入力フラグ２.Visible = False
            入力フラグ３.Visible = False

            ' Selecting the whole text on focus lets a typed value replace the old one instead of
            ' being added to it. Both editable and read-only boxes are in this list.
            H013.Attributes.Add("onfocus", "this.select();")
            H014.Attributes.Add("onfocus", "this.select();")
            H015.Attributes.Add("onfocus", "this.select();")
            H016.Attributes.Add("onfocus", "this.select();")
            H022.Attributes.Add("onfocus", "this.select();")
            H011.Attributes.Add("onfocus", "this.select();")
            H012.Attributes.Add("onfocus", "this.select();")
            H013A.Attributes.Add("onfocus", "this.select();")
            H014A.Attributes.Add("onfocus", "this.select();")
            H015A.Attributes.Add("onfocus", "this.select();")
            H016A.Attributes.Add("onfocus", "this.select();")
            H017.Attributes.Add("onfocus", "this.select();")
            H018.Attributes.Add("onfocus", "this.select();")
            H019.Attributes.Add("onfocus", "this.select();")
            H020.Attributes.Add("onfocus", "this.select();")
            H013B.Attributes.Add("onfocus", "this.select();")
            H014B.Attributes.Add("onfocus", "this.select();")
            H015B.Attributes.Add("onfocus", "this.select();")
            H016B.Attributes.Add("onfocus", "this.select();")
            H041.Attributes.Add("onfocus", "this.select();")
            H023.Attributes.Add("onfocus", "this.select();")
            H024.Attributes.Add("onfocus", "this.select();")
            H025.Attributes.Add("onfocus", "this.select();")
            H026.Attributes.Add("onfocus", "this.select();")
            H023A.Attributes.Add("onfocus", "this.select();")
            H024A.Attributes.Add("onfocus", "this.select();")
            H025A.Attributes.Add("onfocus", "this.select();")
            H026A.Attributes.Add("onfocus", "this.select();")
            H027.Attributes.Add("onfocus", "this.select();")
            H028.Attributes.Add("onfocus", "this.select();")
            H029.Attributes.Add("onfocus", "this.select();")
            H030.Attributes.Add("onfocus", "this.select();")
            H023B.Attributes.Add("onfocus", "this.select();")
            H024B.Attributes.Add("onfocus", "this.select();")
            H025B.Attributes.Add("onfocus", "this.select();")
            H026B.Attributes.Add("onfocus", "this.select();")
            H056.Attributes.Add("onfocus", "this.select();")
            H057.Attributes.Add("onfocus", "this.select();")
            H058.Attributes.Add("onfocus", "this.select();")
            H059.Attributes.Add("onfocus", "this.select();")
            H060.Attributes.Add("onfocus", "this.select();")
            H071.Attributes.Add("onfocus", "this.select();")
            H078.Attributes.Add("onfocus", "this.select();")
            H079.Attributes.Add("onfocus", "this.select();")
            H080.Attributes.Add("onfocus", "this.select();")
            H081.Attributes.Add("onfocus", "this.select();")
            H088.Attributes.Add("onfocus", "this.select();")
            H089.Attributes.Add("onfocus", "this.select();")
            H090.Attributes.Add("onfocus", "this.select();")
            H081A.Attributes.Add("onfocus", "this.select();")
            H088A.Attributes.Add("onfocus", "this.select();")
            H089A.Attributes.Add("onfocus", "this.select();")
            H090A.Attributes.Add("onfocus", "this.select();")
            H081B.Attributes.Add("onfocus", "this.select();")
            H088B.Attributes.Add("onfocus", "this.select();")
            H089B.Attributes.Add("onfocus", "this.select();")
            H090B.Attributes.Add("onfocus", "this.select();")
            H091.Attributes.Add("onfocus", "this.select();")
            H092.Attributes.Add("onfocus", "this.select();")
            H092A.Attributes.Add("onfocus", "this.select();")
            H092B.Attributes.Add("onfocus", "this.select();")
            H094.Attributes.Add("onfocus", "this.select();")
            H095.Attributes.Add("onfocus", "this.select();")
            H095A.Attributes.Add("onfocus", "this.select();")
            H095B.Attributes.Add("onfocus", "this.select();")
            H097.Attributes.Add("onfocus", "this.select();")
            H098.Attributes.Add("onfocus", "this.select();")
            H098A.Attributes.Add("onfocus", "this.select();")
            H098B.Attributes.Add("onfocus", "this.select();")
            H100.Attributes.Add("onfocus", "this.select();")
            H093.Attributes.Add("onfocus", "this.select();")
            H096.Attributes.Add("onfocus", "this.select();")
            H099.Attributes.Add("onfocus", "this.select();")
            H111.Attributes.Add("onfocus", "this.select();")
            H112.Attributes.Add("onfocus", "this.select();")
            H112A.Attributes.Add("onfocus", "this.select();")
            H112B.Attributes.Add("onfocus", "this.select();")
            H114.Attributes.Add("onfocus", "this.select();")
            H115.Attributes.Add("onfocus", "this.select();")
            H115A.Attributes.Add("onfocus", "this.select();")
            H115B.Attributes.Add("onfocus", "this.select();")
            H117.Attributes.Add("onfocus", "this.select();")
            H118.Attributes.Add("onfocus", "this.select();")
            H118A.Attributes.Add("onfocus", "this.select();")
            H118B.Attributes.Add("onfocus", "this.select();")
            H120.Attributes.Add("onfocus", "this.select();")
            H113.Attributes.Add("onfocus", "this.select();")
            H116.Attributes.Add("onfocus", "this.select();")
            H119.Attributes.Add("onfocus", "this.select();")

            ' The full fiscal-year date goes into the hidden NENDO box, while the heading shows
            ' only its converted year.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")

            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表（後期高齢者支援金分）"
            '都道府県コード/名
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            ' The "000" format pads the insurer number to three digits, so 5 becomes "005". TCD
            ' gets two digits in the same way.
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The lookup condition is built from the padded text. For example, prefecture 7 gives
            ' "TCD = 07", and insurer 5 gives "HCD = 005" on the next line.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")


            ' The return value is ignored here. This overload reports its own errors with JMsgBox,
            ' so the page still renders if the load fails.
            Data_Set()

            ' Only the page's top-level controls and their direct children are searched, so a text
            ' box nested deeper is never focused by this loop.
            For Each ct As Object In Page.Controls
                For Each ctl As Object In ct.Controls
                    ' The type name must match exactly, so a subclass of TextBox is skipped. The
                    ' members are late-bound on Object, so a control without a ReadOnly property
                    ' fails at run time only if it gets past the type check.
                    If ctl.GetType().ToString = "System.Web.UI.WebControls.TextBox" AndAlso (ctl.Visible = True And ctl.ReadOnly = False) Then
                        ctl.Focus()  '最初の入力項目にフォーカスをあてる
                        ' Exit For leaves only the inner loop, so the search goes on in the next
                        ' top-level control.
                        Exit For
                    End If
                Next
            Next

        End If

    End Sub
#End Region

#Region "画面表示設定処理"

    ''' <summary>
    ''' 画面表示設定処理
    ''' </summary>
    ''' <returns>画面情報取得成否(True:成功 False:失敗）</returns>
    ''' <remarks>画面表示に必要な情報をDBへクエリーし設定を行う</remarks>
    Private Function Data_Set() As Boolean

        ' This overload opens and closes its own connection, so it can run on its own, as it does
        ' from Page_Load.
        Dim dr As OdbcDataReader = Nothing    ' DataReader
        Dim strSQL As String = ""                   ' SQL文
        Dim db As OdbcDbIf = New OdbcDbIf()          ' 処理クラスの設定
        Dim ret As Boolean = False

        ' 画面表示データ取得SQL設定
        strSQL = Sql_Select_Set()

        ' Any failure is shown to the user and gives False, instead of passing the exception to
        ' the caller.
        Try
            ' DB接続
            db.Connect("kokuho", "kokuho", "DB_PASSWORD", -1)   'ODBC用
            dr = db.ExecuteSql2(strSQL, -1)       ' クエリーの実行
            ' Only the first row is used. With no rows, the controls keep their current values and
            ' the function still returns True.
            If (dr.HasRows) Then
                dr.Read()

                ' クエリー抽出データにてコントロールへのデータセット実行
                Gamen_Set(dr)
            End If

            ' DB切断
            db.Disconnect()

            ' メモリの解放
            dr.Dispose()
            ' True means the query ran, not that a row was found.
            ret = True

        Catch ex As Exception
            ' メモリの解放・DB切断
            If (Not dr Is Nothing) Then dr.Dispose()
            ' The disconnect runs on the error path too, so the connection is released before the
            ' message is shown.
            db.Disconnect()
            JMsgBox("Data_Set", ex.Message)

            Return ret
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 画面表示設定処理
    ''' </summary>
    ''' <returns>画面情報取得成否(True:成功 False:失敗）</returns>
    ''' <remarks>画面表示に必要な情報をDBへクエリーし設定を行う</remarks>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean

        ' This overload runs on a connection the caller has already opened, so it leaves
        ' connecting and disconnecting to the caller.
        Dim dr As OdbcDataReader = Nothing    ' DataReader
        Dim strSQL As String = ""                   ' SQL文
        Dim ret As Boolean = False
        ' The method's own name is put in the error log entry.
        Dim strMSG As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' 画面表示データ取得SQL設定
        strSQL = Sql_Select_Set()

        ' Here errors are logged and then thrown again, so the caller can stop its own work on the
        ' same connection.
        Try
            dr = db.ExecuteSql2(strSQL, -1)       ' クエリーの実行
            If (dr.HasRows) Then
                dr.Read()

                ' クエリー抽出データにてコントロールへのデータセット実行
                Gamen_Set(dr)
            End If

            ' メモリの解放
            dr.Dispose()
            ret = True

        Catch ex As Exception
            ' The client address, browser name and version, user id and screen id are written to
            ' the log together with the exception's source and message.
            Dim UserAddress As String = Web.HttpContext.Current.Request.UserHostAddress
            Dim UserAgent As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, UserAddress, UserAgent, guserid, "基022画", strMSG, ex.Source, ex.Message))
            Throw ex

        End Try

        Return ret

    End Function

#End Region

#Region "更新処理"

    ''' <summary>
    ''' データ更新処理
    ''' </summary>
    ''' <returns>更新成否(True:成功 False:失敗）</returns>
    ''' <remarks>更新チェック用値を設定し、DBの更新を行う</remarks>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean

        ' flg turns True only when the update ran without an exception.
        Dim flg As Boolean = False
        Dim strSQL As String = ""                   ' SQL文
        Dim dt As DateTime
        Dim strMSG As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        '更新チェック項目をセット
        dt = DateTime.Now
        ' The formatted time is 19 characters and the milliseconds add one to three digits. For
        ' example, 457 ms adds "457" and 7 ms adds "7".
        gupdchk(0) = dt.ToString("yyyy/MM/dd HH:mm:ss") & CType(dt.Millisecond, String)
        ' Cutting to 20 characters keeps only the first millisecond digit: "…:ss457" becomes
        ' "…:ss4". Because at least one digit is always added, the string is never shorter than
        ' 20, so Substring can't fail.
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try

            ' Sql_Update_Set_01 builds the update statement, and ExecuteSql5 runs it on the
            ' caller's connection.
            strSQL = Sql_Update_Set_01()
            ' A zero result is reported to the user as another user having already processed the
            ' data, and nothing is stored in the session.
            If (db.ExecuteSql5(strSQL, -1) = 0) Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            Else
                '更新チェック項目をセット
                gupdchk(1) = gupdchk(0)
                ' The new stamp is saved to the session only after a nonzero result, so a failed
                ' update leaves the stored check values as they were.
                Session("UpdChk") = gupdchk
            End If

            ' Reached only when no exception was raised. Every failure leaves through the rethrow
            ' in the Catch block, so False is never returned.
            flg = True

        Catch ex As Exception
            ' Failures are logged in the same format as in Data_Set and then thrown again, so the
            ' caller decides what happens to the shared connection.
            Dim UserAddress As String = Web.HttpContext.Current.Request.UserHostAddress
            Dim UserAgent As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, UserAddress, UserAgent, guserid, "基022画", strMSG, ex.Source, ex.Message))
            Throw ex

        End Try

        ' Reached only after a successful update, so the result here is always True.
        Return flg

    End Function

#End Region

End Class
