' Runs an ASP.NET page that shows one record as a grid of text boxes and can write changes back.
' Page_Load requires Session("Param"), copies its values into page fields, builds gchkkey, and
' restores the update stamps from Session("UpdChk"). On the first request only, it locks the
' computed fields, adds select-on-focus script, fills the heading, code and name labels, and calls
' the parameterless Data_Set. That method opens its own connection and hands the first row of the
' Sql_Select_Set query to Gamen_Set. The overloads that take a connection use the caller's
' connection, log any failure and rethrow it; Data_Update also refreshes the stamps in gupdchk and
' Session("UpdChk").
Imports System.Data.Odbc
Partial Public Class 基022F1画
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' With no Param in the session, the user goes back to the login page in timeout mode.
        ' Response.Redirect with one argument ends the response, so the pm reads below never run
        ' on a null pm.
        If Session("Param") Is Nothing Then

            'エラーページに飛ばす
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")

        Else

            'Paramの内容をセット
            pm = Session("Param")

        End If

        ' Copies each Param value into the page fields that the rest of the request reads. The
        ' gchkkey built after these lines joins a 4-digit year, a 6-digit year-month, the
        ' prefecture number padded by d2, the insurer number padded by d3 and the division padded
        ' by d2, giving 17 characters. For example, prefecture 7, insurer 12 and division 3 add
        ' "07", "012" and "03". A number wider than its format, such as 123 under d2, is not cut,
        ' so the key grows longer.
        guserid = pm.guserid                '操作員コード
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ  '都道府県番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ      '保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                  '年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                    '年度
        gdiv = pm.gdiv                  '業務区分
        gmenu = pm.gmenu                '画面連番
        gikbn1 = pm.gikbn1              '医科分類1
        gikbn2 = pm.gikbn2              '医科分類2
        gikbn3 = pm.gikbn3              '医科分類3
        gskbn1 = pm.gskbn1              '歯科分類1
        gskbn2 = pm.gskbn2              '歯科分類2
        gskbn3 = pm.gskbn3              '歯科分類3
        '医療費分解No
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        'Session関連
        If Not (Session("UpdChk")) Is Nothing Then

            ' The stamp array is replaced only when the session holds one; otherwise gupdchk keeps
            ' its current value. Data_Update writes slots 0 to 3, so the stored array must hold at
            ' least four elements.
            gupdchk = Session("UpdChk")         '更新チェック用

        End If

        ' Control setup runs only on the first GET. TextBox.ReadOnly and the Attributes collection
        ' are kept in view state, so they survive postbacks without being set again.
        If IsPostBack = False Then

            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            'ロックされている場合は更新関連のボタン非表示
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            '処理年度
            NENDO.Visible = False

            '往診２　　(読取専用)
            H01601.ReadOnly = True
            ' Each group uses the same name stems with a two-digit suffix: 01 for 往診２, 02 for 訪問１,
            ' 03 for 訪問２ and 04 for 計. A row added to the form must be added to all four groups
            ' here and to the matching onfocus lists below.
            H02601.ReadOnly = True
            H02001.ReadOnly = True
            H02201.ReadOnly = True
            H09601.ReadOnly = True
            H01001.ReadOnly = True
            H05601.ReadOnly = True
            H06601.ReadOnly = True
            H06001.ReadOnly = True
            H11601.ReadOnly = True
            '訪問１　　(読取専用)
            H01602.ReadOnly = True
            H02602.ReadOnly = True
            H02002.ReadOnly = True
            H02202.ReadOnly = True
            H09602.ReadOnly = True
            H01002.ReadOnly = True
            H05602.ReadOnly = True
            H06602.ReadOnly = True
            H06002.ReadOnly = True
            H11602.ReadOnly = True
            '訪問２　　(読取専用)
            H01603.ReadOnly = True
            H02603.ReadOnly = True
            H02003.ReadOnly = True
            H02203.ReadOnly = True
            H09603.ReadOnly = True
            H01003.ReadOnly = True
            H05603.ReadOnly = True
            H06603.ReadOnly = True
            H06003.ReadOnly = True
            H11603.ReadOnly = True
            '計　　(読取専用)
            H01604.ReadOnly = True
            H02604.ReadOnly = True
            H02004.ReadOnly = True
            H02204.ReadOnly = True
            H09604.ReadOnly = True
            H01004.ReadOnly = True
            H05604.ReadOnly = True
            H06604.ReadOnly = True
            H06004.ReadOnly = True
            H11604.ReadOnly = True
            '減免計上額合計　　(読取専用)
            H013I.ReadOnly = True
            ' The totals whose names end in "I" are all locked. They match, stem for stem, the
            ' read-only columns of the four groups above.
            H014I.ReadOnly = True
            H015I.ReadOnly = True
            H016I.ReadOnly = True
            H011I.ReadOnly = True
            H012I.ReadOnly = True
            H023I.ReadOnly = True
            H024I.ReadOnly = True
            H025I.ReadOnly = True
            H026I.ReadOnly = True
            H017I.ReadOnly = True
            H018I.ReadOnly = True
            H019I.ReadOnly = True
            H020I.ReadOnly = True
            H022I.ReadOnly = True
            H093I.ReadOnly = True
            H094I.ReadOnly = True
            H095I.ReadOnly = True
            H096I.ReadOnly = True
            H053I.ReadOnly = True
            H054I.ReadOnly = True
            H055I.ReadOnly = True
            H056I.ReadOnly = True
            H063I.ReadOnly = True
            H064I.ReadOnly = True
            H065I.ReadOnly = True
            H066I.ReadOnly = True
            H057I.ReadOnly = True
            H058I.ReadOnly = True
            H059I.ReadOnly = True
            H060I.ReadOnly = True
            H113I.ReadOnly = True
            H114I.ReadOnly = True
            H115I.ReadOnly = True
            H116I.ReadOnly = True


            '（④＝①／②）イ～ホ　　フォーカスが当たると全選択
            'イ
            H01301.Attributes.Add("onfocus", "this.select();")
            ' The raw client script selects the whole value when a box gets focus, so typing
            ' replaces the number instead of adding to it. This list also covers the read-only
            ' boxes and some boxes that stay editable, such as H04101.
            H01401.Attributes.Add("onfocus", "this.select();")
            H01501.Attributes.Add("onfocus", "this.select();")
            H01601.Attributes.Add("onfocus", "this.select();")
            H01101.Attributes.Add("onfocus", "this.select();")
            H01201.Attributes.Add("onfocus", "this.select();")
            H02301.Attributes.Add("onfocus", "this.select();")
            H02401.Attributes.Add("onfocus", "this.select();")
            H02501.Attributes.Add("onfocus", "this.select();")
            H02601.Attributes.Add("onfocus", "this.select();")
            H01701.Attributes.Add("onfocus", "this.select();")
            H01801.Attributes.Add("onfocus", "this.select();")
            H01901.Attributes.Add("onfocus", "this.select();")
            H02001.Attributes.Add("onfocus", "this.select();")
            H02201.Attributes.Add("onfocus", "this.select();")
            H09301.Attributes.Add("onfocus", "this.select();")
            H09401.Attributes.Add("onfocus", "this.select();")
            H09501.Attributes.Add("onfocus", "this.select();")
            H09601.Attributes.Add("onfocus", "this.select();")
            H04101.Attributes.Add("onfocus", "this.select();")
            H01001.Attributes.Add("onfocus", "this.select();")
            H05301.Attributes.Add("onfocus", "this.select();")
            H05401.Attributes.Add("onfocus", "this.select();")
            H05501.Attributes.Add("onfocus", "this.select();")
            H05601.Attributes.Add("onfocus", "this.select();")
            H06301.Attributes.Add("onfocus", "this.select();")
            H06401.Attributes.Add("onfocus", "this.select();")
            H06501.Attributes.Add("onfocus", "this.select();")
            H06601.Attributes.Add("onfocus", "this.select();")
            H05701.Attributes.Add("onfocus", "this.select();")
            H05801.Attributes.Add("onfocus", "this.select();")
            H05901.Attributes.Add("onfocus", "this.select();")
            H06001.Attributes.Add("onfocus", "this.select();")
            H11301.Attributes.Add("onfocus", "this.select();")
            H11401.Attributes.Add("onfocus", "this.select();")
            H11501.Attributes.Add("onfocus", "this.select();")
            H11601.Attributes.Add("onfocus", "this.select();")
            '（④＝①／②）イ～ホ　　フォーカスが当たると全選択
            '訪問１
            H01302.Attributes.Add("onfocus", "this.select();")
            ' Same stems as the first group, with suffix 02.
            H01402.Attributes.Add("onfocus", "this.select();")
            H01502.Attributes.Add("onfocus", "this.select();")
            H01602.Attributes.Add("onfocus", "this.select();")
            H01102.Attributes.Add("onfocus", "this.select();")
            H01202.Attributes.Add("onfocus", "this.select();")
            H02302.Attributes.Add("onfocus", "this.select();")
            H02402.Attributes.Add("onfocus", "this.select();")
            H02502.Attributes.Add("onfocus", "this.select();")
            H02602.Attributes.Add("onfocus", "this.select();")
            H01702.Attributes.Add("onfocus", "this.select();")
            H01802.Attributes.Add("onfocus", "this.select();")
            H01902.Attributes.Add("onfocus", "this.select();")
            H02002.Attributes.Add("onfocus", "this.select();")
            H02202.Attributes.Add("onfocus", "this.select();")
            H09302.Attributes.Add("onfocus", "this.select();")
            H09402.Attributes.Add("onfocus", "this.select();")
            H09502.Attributes.Add("onfocus", "this.select();")
            H09602.Attributes.Add("onfocus", "this.select();")
            H04102.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H05302.Attributes.Add("onfocus", "this.select();")
            H05402.Attributes.Add("onfocus", "this.select();")
            H05502.Attributes.Add("onfocus", "this.select();")
            H05602.Attributes.Add("onfocus", "this.select();")
            H06302.Attributes.Add("onfocus", "this.select();")
            H06402.Attributes.Add("onfocus", "this.select();")
            H06502.Attributes.Add("onfocus", "this.select();")
            H06602.Attributes.Add("onfocus", "this.select();")
            H05702.Attributes.Add("onfocus", "this.select();")
            H05802.Attributes.Add("onfocus", "this.select();")
            H05902.Attributes.Add("onfocus", "this.select();")
            H06002.Attributes.Add("onfocus", "this.select();")
            H11302.Attributes.Add("onfocus", "this.select();")
            H11402.Attributes.Add("onfocus", "this.select();")
            H11502.Attributes.Add("onfocus", "this.select();")
            H11602.Attributes.Add("onfocus", "this.select();")

            '（④＝①／②）イ～ホ　　フォーカスが当たると全選択
            '訪問２
            H01303.Attributes.Add("onfocus", "this.select();")
            ' Same stems again, with suffix 03.
            H01403.Attributes.Add("onfocus", "this.select();")
            H01503.Attributes.Add("onfocus", "this.select();")
            H01603.Attributes.Add("onfocus", "this.select();")
            H01103.Attributes.Add("onfocus", "this.select();")
            H01203.Attributes.Add("onfocus", "this.select();")
            H02303.Attributes.Add("onfocus", "this.select();")
            H02403.Attributes.Add("onfocus", "this.select();")
            H02503.Attributes.Add("onfocus", "this.select();")
            H02603.Attributes.Add("onfocus", "this.select();")
            H01703.Attributes.Add("onfocus", "this.select();")
            H01803.Attributes.Add("onfocus", "this.select();")
            H01903.Attributes.Add("onfocus", "this.select();")
            H02003.Attributes.Add("onfocus", "this.select();")
            H02203.Attributes.Add("onfocus", "this.select();")
            H09303.Attributes.Add("onfocus", "this.select();")
            H09403.Attributes.Add("onfocus", "this.select();")
            H09503.Attributes.Add("onfocus", "this.select();")
            H09603.Attributes.Add("onfocus", "this.select();")
            H04103.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H05303.Attributes.Add("onfocus", "this.select();")
            H05403.Attributes.Add("onfocus", "this.select();")
            H05503.Attributes.Add("onfocus", "this.select();")
            H05603.Attributes.Add("onfocus", "this.select();")
            H06303.Attributes.Add("onfocus", "this.select();")
            H06403.Attributes.Add("onfocus", "this.select();")
            H06503.Attributes.Add("onfocus", "this.select();")
            H06603.Attributes.Add("onfocus", "this.select();")
            H05703.Attributes.Add("onfocus", "this.select();")
            H05803.Attributes.Add("onfocus", "this.select();")
            H05903.Attributes.Add("onfocus", "this.select();")
            H06003.Attributes.Add("onfocus", "this.select();")
            H11303.Attributes.Add("onfocus", "this.select();")
            H11403.Attributes.Add("onfocus", "this.select();")
            H11503.Attributes.Add("onfocus", "this.select();")
            H11603.Attributes.Add("onfocus", "this.select();")

            '（④＝①／②）イ～ホ　　フォーカスが当たると全選択
            '計
            H01304.Attributes.Add("onfocus", "this.select();")
            ' Same stems again, with suffix 04 for the totals column.
            H01404.Attributes.Add("onfocus", "this.select();")
            H01504.Attributes.Add("onfocus", "this.select();")
            H01604.Attributes.Add("onfocus", "this.select();")
            H01104.Attributes.Add("onfocus", "this.select();")
            H01204.Attributes.Add("onfocus", "this.select();")
            H02304.Attributes.Add("onfocus", "this.select();")
            H02404.Attributes.Add("onfocus", "this.select();")
            H02504.Attributes.Add("onfocus", "this.select();")
            H02604.Attributes.Add("onfocus", "this.select();")
            H01704.Attributes.Add("onfocus", "this.select();")
            H01804.Attributes.Add("onfocus", "this.select();")
            H01904.Attributes.Add("onfocus", "this.select();")
            H02004.Attributes.Add("onfocus", "this.select();")
            H02204.Attributes.Add("onfocus", "this.select();")
            H09304.Attributes.Add("onfocus", "this.select();")
            H09404.Attributes.Add("onfocus", "this.select();")
            H09504.Attributes.Add("onfocus", "this.select();")
            H09604.Attributes.Add("onfocus", "this.select();")
            H04104.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H05304.Attributes.Add("onfocus", "this.select();")
            H05404.Attributes.Add("onfocus", "this.select();")
            H05504.Attributes.Add("onfocus", "this.select();")
            H05604.Attributes.Add("onfocus", "this.select();")
            H06304.Attributes.Add("onfocus", "this.select();")
            H06404.Attributes.Add("onfocus", "this.select();")
            H06504.Attributes.Add("onfocus", "this.select();")
            H06604.Attributes.Add("onfocus", "this.select();")
            H05704.Attributes.Add("onfocus", "this.select();")
            H05804.Attributes.Add("onfocus", "this.select();")
            H05904.Attributes.Add("onfocus", "this.select();")
            H06004.Attributes.Add("onfocus", "this.select();")
            H11304.Attributes.Add("onfocus", "this.select();")
            H11404.Attributes.Add("onfocus", "this.select();")
            H11504.Attributes.Add("onfocus", "this.select();")
            H11604.Attributes.Add("onfocus", "this.select();")

            '減免計上額合計　　フォーカスが当たると全選択
            H013I.Attributes.Add("onfocus", "this.select();")
            ' Select-on-focus for the locked totals, so their whole value can be copied in one
            ' step.
            H014I.Attributes.Add("onfocus", "this.select();")
            H015I.Attributes.Add("onfocus", "this.select();")
            H016I.Attributes.Add("onfocus", "this.select();")
            H011I.Attributes.Add("onfocus", "this.select();")
            H012I.Attributes.Add("onfocus", "this.select();")
            H023I.Attributes.Add("onfocus", "this.select();")
            H024I.Attributes.Add("onfocus", "this.select();")
            H025I.Attributes.Add("onfocus", "this.select();")
            H026I.Attributes.Add("onfocus", "this.select();")
            H017I.Attributes.Add("onfocus", "this.select();")
            H018I.Attributes.Add("onfocus", "this.select();")
            H019I.Attributes.Add("onfocus", "this.select();")
            H020I.Attributes.Add("onfocus", "this.select();")
            H022I.Attributes.Add("onfocus", "this.select();")
            H093I.Attributes.Add("onfocus", "this.select();")
            H094I.Attributes.Add("onfocus", "this.select();")
            H095I.Attributes.Add("onfocus", "this.select();")
            H096I.Attributes.Add("onfocus", "this.select();")
            H053I.Attributes.Add("onfocus", "this.select();")
            H054I.Attributes.Add("onfocus", "this.select();")
            H055I.Attributes.Add("onfocus", "this.select();")
            H056I.Attributes.Add("onfocus", "this.select();")
            H063I.Attributes.Add("onfocus", "this.select();")
            H064I.Attributes.Add("onfocus", "this.select();")
            H065I.Attributes.Add("onfocus", "this.select();")
            H066I.Attributes.Add("onfocus", "this.select();")
            H057I.Attributes.Add("onfocus", "this.select();")
            H058I.Attributes.Add("onfocus", "this.select();")
            H059I.Attributes.Add("onfocus", "this.select();")
            H060I.Attributes.Add("onfocus", "this.select();")
            H113I.Attributes.Add("onfocus", "this.select();")
            H114I.Attributes.Add("onfocus", "this.select();")
            H115I.Attributes.Add("onfocus", "this.select();")
            H116I.Attributes.Add("onfocus", "this.select();")

            '処理年度
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            '処理年度(和暦)
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　" & "保険基盤安定負担金繰入金額算出基礎表(後期高齢者支援金分･不均一賦課)"
            '都道府県　　　　
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            '保険者
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            '都道府県名
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            '保険者名
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            'データセット
            Data_Set()

            ' Walks only two levels, the page's direct children and their children. A TextBox
            ' nested deeper is never checked.
            For Each work_ctrl In Me.Page.Controls
                For Each work_obj In work_ctrl.Controls
                    ' The type is matched by its exact full name, so a class derived from TextBox
                    ' does not match. Because AndAlso short-circuits, the late-bound Visible and
                    ' ReadOnly are read only from real TextBox objects, since other controls would
                    ' fail on ReadOnly.
                    If work_obj.GetType.ToString = "System.Web.UI.WebControls.TextBox" AndAlso _
                        (work_obj.Visible = True And work_obj.ReadOnly = False) Then
                        ' Focus goes to the first visible, editable TextBox found in the current
                        ' container. Exit For leaves only the inner loop.
                        work_obj.Focus()
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' データセット
    ''' </summary>
    Private Function Data_Set() As Boolean

        ' Stays Nothing until the query runs, so the Catch can tell whether a reader exists to
        ' dispose.
        Dim dr As OdbcDataReader = Nothing 'DataReader
        Dim Sql_Wk As String = ""
        'DBオープン
        Dim db As New OdbcDbIf
        ' The function returns True only when the whole Try block finishes.
        Data_Set = False    '失敗の時のために初期化
        Const FNC_NAME As String = "Data_Set"   '関数名の設定
        '(6)処理が失敗した場合
        Sql_Wk = Sql_Select_Set()

        Try

            ' Opens a connection owned by this method, unlike the overloads below, which use the
            ' caller's connection.
            db.Connect("kokuho", "kokuho", "kokuho", -1)

            dr = db.ExecuteSql2(Sql_Wk, -1)

            ' Only the first row is read. With no rows, Gamen_Set is skipped, the controls keep
            ' their markup values, and the method still returns True.
            If dr.HasRows Then
                dr.Read()
                Call Gamen_Set(dr)
            End If

            db.Disconnect()
            dr.Dispose()

            '(7)正常終了
            Data_Set = True

        Catch ex As Exception
            ' Cleans up on any failure. Disconnect is called even when Connect itself threw.
            If dr IsNot Nothing Then dr.Dispose()
            db.Disconnect()
            ' The error is shown to the user and not rethrown. Page_Load ignores the return value,
            ' so the rest of its setup, including the focus loop, still runs.
            JMsgBox(FNC_NAME, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' データセット
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean

        ' This overload neither connects nor disconnects. The caller owns the connection for its
        ' whole lifetime.
        Dim dr As OdbcDataReader = Nothing 'DataReader
        Dim Sql_Wk As String = ""
        Data_Set = False    '失敗の時のために初期化
        ' Reflection gives "Data_Set", which is written into the error log.
        Dim FNC_NAME As String = System.Reflection.MethodBase.GetCurrentMethod().Name   '関数名の設定
        '(6)処理が失敗した場合
        Sql_Wk = Sql_Select_Set()

        Try

            dr = db.ExecuteSql2(Sql_Wk, -1)

            ' As in the other overload, only the first row is passed to Gamen_Set, and an empty
            ' result still counts as success.
            If dr.HasRows Then
                dr.Read()
                Call Gamen_Set(dr)
            End If

            dr.Dispose()

            '(7)正常終了
            Data_Set = True

        Catch ex As Exception
            ' The log line records the client address, the browser name and version, the user id,
            ' the page name, the method name and the exception details.
            Dim printIpAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim printBrowser As String = Me.Request.Browser.Browser + Me.Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, printIpAddress, printBrowser, guserid, "基022F1画", FNC_NAME, ex.Source, ex.Message))
            ' Rethrows after logging, so the caller sees the failure.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Stamps a new update time, then runs three UPDATE statements in order on the caller's
    ''' connection. Any statement that changes zero rows stops the sequence with a message that
    ''' another user has processed the data. Statements already sent are not undone here.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean

        Dim Sql_Wk As String = ""
        Data_Update = False    '失敗の時のために初期化
        Dim FNC_NAME As String = System.Reflection.MethodBase.GetCurrentMethod().Name   '関数名の設定

        ' 更新日時作成
        Dim dt As DateTime = DateTime.Now
        ' The format gives 19 characters, and the milliseconds are added without padding (1 to 3
        ' digits). Substring(0, 20) then keeps only the first millisecond digit. At 13:05:07 with
        ' 45 ms, the string "…13:05:07" plus "45" is 21 characters long and becomes "…13:05:074";
        ' at 7 ms it becomes "…13:05:077". Any value shorter than 20 characters would make
        ' Substring throw.
        gupdchk(0) = dt.ToString("yyyy/MM/dd HH:mm:ss") & dt.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        '(6)処理が失敗した場合

        Try
            '***************************
            ' 基準収納額テーブル更新
            '***************************
            Sql_Wk = Sql_Update_Set_01()

            ' Zero affected rows is treated as a conflicting update by someone else and is turned
            ' into an exception, so the later statements do not run.
            If db.ExecuteSql5(Sql_Wk, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            '***************************
            ' 基準収納額テーブル更新
            '***************************
            Sql_Wk = Sql_Update_Set_02()

            ' Second statement. It runs only if the first one changed at least one row.
            If db.ExecuteSql5(Sql_Wk, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            '***************************
            ' 個人トランテーブル更新
            '***************************
            Sql_Wk = Sql_Update_Set_03()

            ' Third statement, the personal transaction table. It runs only after both earlier
            ' updates succeeded.
            If db.ExecuteSql5(Sql_Wk, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' The new stamp is copied into slots 1 to 3 and saved to the session only after all
            ' three statements succeed. If a statement fails, gupdchk(0) already holds the new
            ' time but the session keeps the old array, and the next request's Page_Load reloads
            ' from the session.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)
            Session("UpdChk") = gupdchk         '更新チェック用

            '(7)正常終了
            Data_Update = True

        Catch ex As Exception
            Dim printIpAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim printBrowser As String = Me.Request.Browser.Browser + Me.Request.Browser.Version
            ' Same log format as Data_Set. The exception is then rethrown to the caller.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, printIpAddress, printBrowser, guserid, "基022F1画", FNC_NAME, ex.Source, ex.Message))
            Throw ex
        End Try
    End Function


End Class
