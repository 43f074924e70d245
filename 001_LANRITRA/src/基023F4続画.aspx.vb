Option Explicit On

Imports System.Reflection.MethodBase
Imports System.Data.Odbc
Imports System.Web.UI.WebControls
Imports CHKIB.CommonConst
Imports CHKIB.ClsCommon
Imports CHKIB.ClsComFunc
Imports CHKIB.ClsCheck

Partial Public Class 基023F4続画
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Sessionが無効なら終了
        If Session("Param") Is Nothing Then
            ' Response.Redirect with one argument ends the response here, so no parameter below is
            ' read from a missing session.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If

        '引数の設定
        guserid = pm.guserid												' ログインユーザＩＤ
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ								' 共通情報の設定()都道府県番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ								' 共通情報の設定()保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ													' 共通情報の設定()処理年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ														' 共通情報の設定()年度
        gdiv = pm.gdiv														' 共通情報の設定()マスタ区分
        gmenu = pm.gmenu													' 共通情報の設定()メニュー表示フラグ
        gikbn1 = pm.gikbn1													' 共通情報の設定()医科CHK
        gikbn2 = pm.gikbn2													' 共通情報の設定()医科請求タイプ
        gikbn3 = pm.gikbn3													' 共通情報の設定()医科ﾃﾞｰﾀ種類
        gskbn1 = pm.gskbn1													' 共通情報の設定()歯科CHK
        gskbn2 = pm.gskbn2													' 共通情報の設定()歯科請求タイプ
        gskbn3 = pm.gskbn3													' 共通情報の設定()歯科ﾃﾞｰﾀ種類
        ' The key is built from fixed-width parts: year (4) + processing year-month (6) +
        ' prefecture (2) + insurer (3) + master division (2), 17 characters in all. For example,
        ' prefecture 5, insurer 12 and division 1 give "05", "012" and "01".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") &
                  gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        ' The update-check values are replaced only when the session holds them. Otherwise gupdchk
        ' is left as it is.
        If Not Session("UpdChk") Is Nothing Then
            gupdchk = Session("UpdChk")
        End If

        ' Control setup runs on the first request only. Postbacks rely on view state to keep the
        ' ReadOnly flags and the added attributes.
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' With gLock = 1 the screen is view-only. Save and check are hidden, and leaving needs
            ' no confirmation.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            NENDO.Visible = False
            ' These cells are display-only on this screen. The focus search below skips read-only
            ' boxes.
            H09101.ReadOnly = True
            H09201.ReadOnly = True
            H09301.ReadOnly = True
            H09401.ReadOnly = True
            H09501.ReadOnly = True
            H09601.ReadOnly = True
            H09701.ReadOnly = True
            H09801.ReadOnly = True
            H09901.ReadOnly = True
            H10001.ReadOnly = True
            H01001.ReadOnly = True
            H13101.ReadOnly = True
            H13201.ReadOnly = True
            H13301.ReadOnly = True
            H13401.ReadOnly = True
            H13501.ReadOnly = True
            H13601.ReadOnly = True
            H13701.ReadOnly = True
            H13801.ReadOnly = True
            H13901.ReadOnly = True
            H14001.ReadOnly = True
            H09102.ReadOnly = True
            H09202.ReadOnly = True
            H09302.ReadOnly = True
            H09402.ReadOnly = True
            H09502.ReadOnly = True
            H09602.ReadOnly = True
            H09702.ReadOnly = True
            H09802.ReadOnly = True
            H09902.ReadOnly = True
            H10002.ReadOnly = True
            H01002.ReadOnly = True
            H13102.ReadOnly = True
            H13202.ReadOnly = True
            H13302.ReadOnly = True
            H13402.ReadOnly = True
            H13502.ReadOnly = True
            H13602.ReadOnly = True
            H13702.ReadOnly = True
            H13802.ReadOnly = True
            H13902.ReadOnly = True
            H14002.ReadOnly = True
            H09103.ReadOnly = True
            H09203.ReadOnly = True
            H09303.ReadOnly = True
            H09403.ReadOnly = True
            H09503.ReadOnly = True
            H09603.ReadOnly = True
            H09703.ReadOnly = True
            H09803.ReadOnly = True
            H09903.ReadOnly = True
            H10003.ReadOnly = True
            H01003.ReadOnly = True
            H13103.ReadOnly = True
            H13203.ReadOnly = True
            H13303.ReadOnly = True
            H13403.ReadOnly = True
            H13503.ReadOnly = True
            H13603.ReadOnly = True
            H13703.ReadOnly = True
            H13803.ReadOnly = True
            H13903.ReadOnly = True
            H14003.ReadOnly = True
            H09104.ReadOnly = True
            H09204.ReadOnly = True
            H09304.ReadOnly = True
            H09404.ReadOnly = True
            H09504.ReadOnly = True
            H09604.ReadOnly = True
            H09704.ReadOnly = True
            H09804.ReadOnly = True
            H09904.ReadOnly = True
            H10004.ReadOnly = True
            H01004.ReadOnly = True
            H13104.ReadOnly = True
            H13204.ReadOnly = True
            H13304.ReadOnly = True
            H13404.ReadOnly = True
            H13504.ReadOnly = True
            H13604.ReadOnly = True
            H13704.ReadOnly = True
            H13804.ReadOnly = True
            H13904.ReadOnly = True
            H14004.ReadOnly = True
            H091I.ReadOnly = True
            H092I.ReadOnly = True
            H093I.ReadOnly = True
            H094I.ReadOnly = True
            H095I.ReadOnly = True
            H096I.ReadOnly = True
            H097I.ReadOnly = True
            H098I.ReadOnly = True
            H099I.ReadOnly = True
            H100I.ReadOnly = True
            H131I.ReadOnly = True
            H132I.ReadOnly = True
            H133I.ReadOnly = True
            H134I.ReadOnly = True
            H135I.ReadOnly = True
            H136I.ReadOnly = True
            H137I.ReadOnly = True
            H138I.ReadOnly = True
            H139I.ReadOnly = True
            H140I.ReadOnly = True
            ' Selecting the text on focus lets a typed value replace the shown value instead of
            ' being inserted into it.
            H09101.Attributes.Add("onfocus", "this.select();")
            H09201.Attributes.Add("onfocus", "this.select();")
            H09301.Attributes.Add("onfocus", "this.select();")
            H09401.Attributes.Add("onfocus", "this.select();")
            H09501.Attributes.Add("onfocus", "this.select();")
            H09601.Attributes.Add("onfocus", "this.select();")
            H09701.Attributes.Add("onfocus", "this.select();")
            H09801.Attributes.Add("onfocus", "this.select();")
            H09901.Attributes.Add("onfocus", "this.select();")
            H10001.Attributes.Add("onfocus", "this.select();")
            H01001.Attributes.Add("onfocus", "this.select();")
            H13101.Attributes.Add("onfocus", "this.select();")
            H13201.Attributes.Add("onfocus", "this.select();")
            H13301.Attributes.Add("onfocus", "this.select();")
            H13401.Attributes.Add("onfocus", "this.select();")
            H13501.Attributes.Add("onfocus", "this.select();")
            H13601.Attributes.Add("onfocus", "this.select();")
            H13701.Attributes.Add("onfocus", "this.select();")
            H13801.Attributes.Add("onfocus", "this.select();")
            H13901.Attributes.Add("onfocus", "this.select();")
            H14001.Attributes.Add("onfocus", "this.select();")
            H09102.Attributes.Add("onfocus", "this.select();")
            H09202.Attributes.Add("onfocus", "this.select();")
            H09302.Attributes.Add("onfocus", "this.select();")
            H09402.Attributes.Add("onfocus", "this.select();")
            H09502.Attributes.Add("onfocus", "this.select();")
            H09602.Attributes.Add("onfocus", "this.select();")
            H09702.Attributes.Add("onfocus", "this.select();")
            H09802.Attributes.Add("onfocus", "this.select();")
            H09902.Attributes.Add("onfocus", "this.select();")
            H10002.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H13102.Attributes.Add("onfocus", "this.select();")
            H13202.Attributes.Add("onfocus", "this.select();")
            H13302.Attributes.Add("onfocus", "this.select();")
            H13402.Attributes.Add("onfocus", "this.select();")
            H13502.Attributes.Add("onfocus", "this.select();")
            H13602.Attributes.Add("onfocus", "this.select();")
            H13702.Attributes.Add("onfocus", "this.select();")
            H13802.Attributes.Add("onfocus", "this.select();")
            H13902.Attributes.Add("onfocus", "this.select();")
            H14002.Attributes.Add("onfocus", "this.select();")
            H09103.Attributes.Add("onfocus", "this.select();")
            H09203.Attributes.Add("onfocus", "this.select();")
            H09303.Attributes.Add("onfocus", "this.select();")
            H09403.Attributes.Add("onfocus", "this.select();")
            H09503.Attributes.Add("onfocus", "this.select();")
            H09603.Attributes.Add("onfocus", "this.select();")
            H09703.Attributes.Add("onfocus", "this.select();")
            H09803.Attributes.Add("onfocus", "this.select();")
            H09903.Attributes.Add("onfocus", "this.select();")
            H10003.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H13103.Attributes.Add("onfocus", "this.select();")
            H13203.Attributes.Add("onfocus", "this.select();")
            H13303.Attributes.Add("onfocus", "this.select();")
            H13403.Attributes.Add("onfocus", "this.select();")
            H13503.Attributes.Add("onfocus", "this.select();")
            H13603.Attributes.Add("onfocus", "this.select();")
            H13703.Attributes.Add("onfocus", "this.select();")
            H13803.Attributes.Add("onfocus", "this.select();")
            H13903.Attributes.Add("onfocus", "this.select();")
            H14003.Attributes.Add("onfocus", "this.select();")
            H09104.Attributes.Add("onfocus", "this.select();")
            H09204.Attributes.Add("onfocus", "this.select();")
            H09304.Attributes.Add("onfocus", "this.select();")
            H09404.Attributes.Add("onfocus", "this.select();")
            H09504.Attributes.Add("onfocus", "this.select();")
            H09604.Attributes.Add("onfocus", "this.select();")
            H09704.Attributes.Add("onfocus", "this.select();")
            H09804.Attributes.Add("onfocus", "this.select();")
            H09904.Attributes.Add("onfocus", "this.select();")
            H10004.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H13104.Attributes.Add("onfocus", "this.select();")
            H13204.Attributes.Add("onfocus", "this.select();")
            H13304.Attributes.Add("onfocus", "this.select();")
            H13404.Attributes.Add("onfocus", "this.select();")
            H13504.Attributes.Add("onfocus", "this.select();")
            H13604.Attributes.Add("onfocus", "this.select();")
            H13704.Attributes.Add("onfocus", "this.select();")
            H13804.Attributes.Add("onfocus", "this.select();")
            H13904.Attributes.Add("onfocus", "this.select();")
            H14004.Attributes.Add("onfocus", "this.select();")
            H091I.Attributes.Add("onfocus", "this.select();")
            H092I.Attributes.Add("onfocus", "this.select();")
            H093I.Attributes.Add("onfocus", "this.select();")
            H094I.Attributes.Add("onfocus", "this.select();")
            H095I.Attributes.Add("onfocus", "this.select();")
            H096I.Attributes.Add("onfocus", "this.select();")
            H097I.Attributes.Add("onfocus", "this.select();")
            H098I.Attributes.Add("onfocus", "this.select();")
            H099I.Attributes.Add("onfocus", "this.select();")
            H100I.Attributes.Add("onfocus", "this.select();")
            H131I.Attributes.Add("onfocus", "this.select();")
            H132I.Attributes.Add("onfocus", "this.select();")
            H133I.Attributes.Add("onfocus", "this.select();")
            H134I.Attributes.Add("onfocus", "this.select();")
            H135I.Attributes.Add("onfocus", "this.select();")
            H136I.Attributes.Add("onfocus", "this.select();")
            H137I.Attributes.Add("onfocus", "this.select();")
            H138I.Attributes.Add("onfocus", "this.select();")
            H139I.Attributes.Add("onfocus", "this.select();")
            H140I.Attributes.Add("onfocus", "this.select();")
            ' The hidden field carries the fiscal year as yyyy/MM/dd text.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' ChrW(12288) is the full-width ideographic space between the era-year and the title.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度" & ChrW(12288) &
            "保険基盤安定負担金繰入金額算出基礎表(介護分･不均一賦課)"
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")                            '都道府県コード
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")                           '保険者コード
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")      '都道府県マスタ
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "") '保険者マスタ
            'データセット
            Call Data_Set()
            '最初のコントロールにフォーカス設定
            For Each Ctr As Object In Me.Page.Controls
                ' Only the page's controls and their direct children are searched. A text box
                ' nested deeper never gets the initial focus.
                For Each Ctr1 As Object In Ctr.Controls
                    ' AndAlso makes the late-bound ReadOnly read happen only for controls whose
                    ' type name is exactly TextBox. The exact name match also skips classes
                    ' derived from TextBox.
                    If Ctr1.GetType().ToString() = "System.Web.UI.WebControls.TextBox" AndAlso
                    (Ctr1.Visible = True And Ctr1.ReadOnly = False) Then
                        Ctr1.Focus()
                        ' Exit For leaves only the inner loop. The outer loop goes on to the next
                        ' container.
                        Exit For
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' This overload opens and disconnects its own connection. An exception is shown in a message
    ''' box and the method returns False.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim dr As OdbcDataReader = Nothing                              ' DataReaderの宣言
        Dim SQLStr As String = ""                                       ' SQL文字列
        Dim db As New OdbcDbIf                                          ' DB接続用
        Data_Set = False
        SQLStr = Sql_Select_Set()                                      ' SQL文の設定
        Try
            ' Connectionオープン、Transactionスタート
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            dr = db.ExecuteSql2(SQLStr, -1)                                 ' SQL文の実行
            ' When no row exists, the screen keeps its initial values and the method still returns
            ' True.
            If dr.HasRows Then                                              ' データが取得された場合
                dr.Read()                                                   ' １行読込
                Gamen_Set(dr)                                               ' データセット
            End If
            db.Disconnect()
            dr.Dispose()
            Data_Set = True
        Catch ex As Exception
            If dr IsNot Nothing Then dr.Dispose()
            db.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' This overload reads through the caller's open connection and leaves it open. Errors are
    ''' logged and rethrown instead of shown in a message box.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim dr As OdbcDataReader = Nothing                              ' DataReaderの宣言
        Dim SQLStr As String = ""                                       ' SQL文字列
        Dim method As String = GetCurrentMethod().Name                  ' メソッド名取得
        Data_Set = False
        SQLStr = Sql_Select_Set()                                      ' SQL文の設定
        Try
            dr = db.ExecuteSql2(SQLStr, -1)                                 ' SQL文の実行
            If dr.HasRows Then                                         ' データが取得された場合
                dr.Read()                                          ' １行読込
                Gamen_Set(dr)                                      ' データセット
            End If
            dr.Dispose()
            Data_Set = True
        Catch ex As Exception
            Dim IpAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim Browser As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, IpAddress, Browser, guserid, "基023F4続画", method, ex.Source, ex.Message))
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This method uses the caller's connection and never disconnects it. Failures are logged and
    ''' rethrown, so the caller must handle the error and close the connection.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim SQLStr As String = ""                                       ' SQL文字列
        Dim method As String = GetCurrentMethod().Name                  ' メソッド名取得
        Dim dt As DateTime = DateTime.Now                               ' 更新チェック用に現在日時を取得(最終更新日時の代わり)
        Data_Update = False
        ' The new check value is stored in gupdchk(0) before either update SQL is built.
        gupdchk(0) = dt.ToString("yyyy/MM/dd HH:mm:ss") & dt.Millisecond       ' 更新チェック用更新前String値セット(画面表示用と日時部分は同じ)
        ' The timestamp text is 19 characters and the millisecond digits follow it, so the value
        ' always has at least 20 characters and this cut never fails. It keeps only the first
        ' millisecond digit: for 789 ms the stored value ends in "7".
        gupdchk(0) = gupdchk(0).Substring(0, 20)                                    ' ミリ秒は丸める
        Try
            SQLStr = Sql_Update_Set_01()                                       ' SQL文の設定
            ' A result of 0 from the first update is treated as another user having changed the
            ' data first. The exception skips the second update and leaves Session("UpdChk")
            ' unchanged.
            If db.ExecuteSql5(SQLStr, -1) = 0 Then                                     ' SQL文の実行
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If
            SQLStr = Sql_Update_Set_02()                                   ' SQL文の設定
            ' The second update gets the same zero-result rule. It runs only after the first
            ' update has returned a non-zero result.
            If db.ExecuteSql5(SQLStr, -1) = 0 Then                                     ' SQL文の実行
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            '更新チェックに使用する項目
            gupdchk(1) = gupdchk(0) 'gテーブル更新日付
            gupdchk(2) = gupdchk(0) 'g明細更新日付

            Session("UpdChk") = gupdchk
            Data_Update = True
        Catch ex As Exception
            Dim IpAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim Browser As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, IpAddress, Browser, guserid, "基023F4続画", method, ex.Source, ex.Message))
            Throw ex
        End Try
    End Function

    Private Function Data_Check() As Boolean
        Dim db As New ClsCheck               'クラスのインスタンス作成
        Dim EdTextBox As TextBox = Nothing
        Data_Check = False
        db.Open()
        db.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ   '①都道府県番号
        db.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ       '②保険者番号
        db.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ                   '③処理年月
        db.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ                     '④年度
        db.gdiv = gdiv                       '⑤マスタ区分
        'クリア
        Try
            ' All markers are cleared before the lookups, so an ERR from an earlier check never
            ' stays on screen once that error is gone.
            K091MK.Text = ""
            K091AMK.Text = ""
            K091BMK.Text = ""
            K091CMK.Text = ""
            K092MK.Text = ""
            K092AMK.Text = ""
            K092BMK.Text = ""
            K092CMK.Text = ""
            K094MK.Text = ""
            K094AMK.Text = ""
            K094BMK.Text = ""
            K094CMK.Text = ""
            K095MK.Text = ""
            K095AMK.Text = ""
            K095BMK.Text = ""
            K095CMK.Text = ""
            K097MK.Text = ""
            K097AMK.Text = ""
            K097BMK.Text = ""
            K097CMK.Text = ""
            K098MK.Text = ""
            K098AMK.Text = ""
            K098BMK.Text = ""
            K098CMK.Text = ""
            EdTextBox = Nothing
            ' These checker calls all run before the Exist lookups below, on the same checker
            ' instance.
            db.ERRW削()
            db.基023F4続CHK3(0)
            db.基023F4続CHK4(0)
            db.基023F4続CHK5(0)
            db.ERR作(50)
            ' Each lookup flags one cell when its error code has a row marked '×'. Only rows 091,
            ' 092, 094, 095, 097 and 098 are checked here, each in columns 01 to 04.
            If db.Exist(1, "K1F4127", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K091MK.Text = "ERR"
                ' EdTextBox is set only while it is still Nothing. The first flagged cell in this
                ' listed order gets the focus.
                If EdTextBox Is Nothing Then EdTextBox = H09101
            End If
            If db.Exist(1, "K1F4129", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K091AMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09102
            End If
            If db.Exist(1, "K1F4131", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K091BMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09103
            End If
            If db.Exist(1, "K1F4133", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K091CMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09104
            End If
            If db.Exist(1, "K1F4141", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K092MK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09201
            End If
            If db.Exist(1, "K1F4145", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K092AMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09202
            End If
            If db.Exist(1, "K1F4149", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K092BMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09203
            End If
            If db.Exist(1, "K1F4153", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K092CMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09204
            End If
            If db.Exist(1, "K1F4169", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094MK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09401
            End If
            If db.Exist(1, "K1F4171", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094AMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09402
            End If
            If db.Exist(1, "K1F4173", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094BMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09403
            End If
            If db.Exist(1, "K1F4175", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094CMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09404
            End If
            If db.Exist(1, "K1F4183", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095MK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09501
            End If
            If db.Exist(1, "K1F4187", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095AMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09502
            End If
            If db.Exist(1, "K1F4191", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095BMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09503
            End If
            If db.Exist(1, "K1F4195", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095CMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09504
            End If
            If db.Exist(1, "K1F4211", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K097MK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09701
            End If
            If db.Exist(1, "K1F4213", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K097AMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09702
            End If
            If db.Exist(1, "K1F4215", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K097BMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09703
            End If
            If db.Exist(1, "K1F4217", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K097CMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09704
            End If
            If db.Exist(1, "K1F4225", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K098MK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09801
            End If
            If db.Exist(1, "K1F4229", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K098AMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09802
            End If
            If db.Exist(1, "K1F4233", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K098BMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09803
            End If
            If db.Exist(1, "K1F4237", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K098CMK.Text = "ERR"
                If EdTextBox Is Nothing Then EdTextBox = H09804
            End If
            If EdTextBox IsNot Nothing Then EdTextBox.Focus()
            ' gskbn1 is overwritten with "K" and saved back into Session("Param"). Later pages,
            ' and this page on its next load, read "K" instead of the value copied at load time.
            pm.gskbn1 = "K"
            Session("Param") = pm
            ' The error report opens whenever the checks finish without an exception, even when no
            ' cell was flagged.
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")
            ' True means the checks ran, not that the data passed. Only an exception leaves this
            ' at False.
            Data_Check = True
        Catch ex As Exception
            JMsgBox("Data_Check", ex.Message)
        Finally
            ' The checker is closed whether the checks succeed or fail.
            db.Close()
        End Try
    End Function

End Class
