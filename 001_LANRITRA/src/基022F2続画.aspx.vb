' Shows one row of the 様式22HF2N table, selected by the year and the two numbers in the session
' parameters, and writes the edited values back. Page_Load restores the shared values from
' Session("Param") on every request. On the first request it fills the screen through Data_Set,
' Sql_Select_Set and Gamen_Set, and Gamen_Set also stores the row's UPDCHK in gupdchk and
' Session("UpdChk"). On register, Gamen_Check first normalises the inputs. Then, inside one
' transaction, Data_Update runs an UPDATE that only matches while UPDCHK still holds the loaded
' value, ClsKousin runs on the same connection, and Data_Set(db) reloads the row before commit.
' The check button runs ClsCheck and opens an error print window, and the back button logs the
' exit and redirects.
Imports System.Web.UI

Public Class 基022F2続画
    Inherits System.Web.UI.Page

    '共有用変数
    Dim guserid As String
    ''' <summary>
    ''' These key values are copied from the session parameter in Page_Load on every request,
    ''' because a new page instance is created for each postback. They are built into the WHERE
    ''' clauses of both the SELECT and the UPDATE and are handed to ClsCheck, ClsKousin and ClsKan.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    ''' <summary>
    ''' When this is empty, the back button falls back to the fixed menu page instead.
    ''' </summary>
    Dim gmenu As String             'メニュー画面のパス

    Dim gikbn1 As Integer            '１表の保険者区分
    Dim gikbn2 As Integer            '２表の保険者区分
    Dim gikbn3 As Integer            '３表の保険者区分

    Dim gskbn1 As String             '介護の算定省令改正で経過措置の後期高齢者支援金の追加定数の数を変える必要がある
    Dim gskbn2 As String             '高額の負担に応じた支援金の加算と減算と増減率　H26.4修正
    Dim gskbn3 As String            '燦燦の対象なので年次によって文言を変える必要あり

    Dim gchkkey As String

    'ロック制御用
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}    'ロック制御用
    Dim cm As New ClsCommon     '共通処理クラス
    Dim pm As New ClsCommon.Param_Struct     'パラメータ保持クラス

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Session("Param") Is Nothing Then
            ' Response.Redirect with a single argument ends the response, so nothing below runs
            ' without a parameter set.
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
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' The key is a 4-digit year, then a 6-digit year-month, then numbers zero-padded to 2, 3
        ' and 2 digits. For example the numbers 5, 12 and 1 become 05, 012 and 01, so the whole
        ' key is always 17 characters long.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        '別のユーザが更新していないかチェックする為のインスタンス変数をセッション変数から取得
        '更新時にこの変数が現在格納されているデータと一致していなければ別のユーザが更新していると判断する
        If Session("UpdChk") IsNot Nothing Then
            ' This restores the concurrency stamps that Gamen_Set saved on the first request.
            ' Without it, a register postback would build its UPDATE guard from an empty slot 1
            ' and would match no row.
            gupdchk = Session("UpdChk")
        End If

        ' Controls are set up and filled only on the first request. On postbacks they keep the
        ' values the user posted, which Gamen_Check and Sql_Update_Set_01 then read.
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' When gLock is 1 the screen is view-only. The register and check buttons are hidden,
            ' and the confirm prompt is cleared so the back button leaves without asking.
            ' 戻るボタン_Click tests gLock again and redirects at once.
            If pm.gLock = 1 Then '参照＆印刷のみの場合は変更ボタン・削除ボタンをOFFにします
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            'コントロール設定
            NENDO.Visible = False                 '年度

            ' H001 and the H056I to H060I boxes are read-only and are filled only by Gamen_Set.
            ' Gamen_Check does not validate them, yet Sql_Update_Set_01 passes their text to
            ' Decimal.Parse, so they must keep the numeric text Gamen_Set gave them.
            H001.ReadOnly = True

            H056I.ReadOnly = True
            H057I.ReadOnly = True
            H058I.ReadOnly = True
            H059I.ReadOnly = True
            H060I.ReadOnly = True

            ' Selecting the whole text on focus means typing replaces the shown value, such as "0"
            ' or "1,234", instead of being added to it.
            H001.Attributes("onfocus") = "this.select();"

            H05601.Attributes("onfocus") = "this.select();"
            H05701.Attributes("onfocus") = "this.select();"
            H05801.Attributes("onfocus") = "this.select();"
            H05901.Attributes("onfocus") = "this.select();"
            H06001.Attributes("onfocus") = "this.select();"
            H01001.Attributes("onfocus") = "this.select();"
            H05602.Attributes("onfocus") = "this.select();"
            H05702.Attributes("onfocus") = "this.select();"
            H05802.Attributes("onfocus") = "this.select();"
            H05902.Attributes("onfocus") = "this.select();"
            H06002.Attributes("onfocus") = "this.select();"
            H01002.Attributes("onfocus") = "this.select();"
            H05603.Attributes("onfocus") = "this.select();"
            H05703.Attributes("onfocus") = "this.select();"
            H05803.Attributes("onfocus") = "this.select();"
            H05903.Attributes("onfocus") = "this.select();"
            H06003.Attributes("onfocus") = "this.select();"
            H01003.Attributes("onfocus") = "this.select();"
            H05604.Attributes("onfocus") = "this.select();"
            H05704.Attributes("onfocus") = "this.select();"
            H05804.Attributes("onfocus") = "this.select();"
            H05904.Attributes("onfocus") = "this.select();"
            H06004.Attributes("onfocus") = "this.select();"
            H01004.Attributes("onfocus") = "this.select();"
            H056I.Attributes("onfocus") = "this.select();"
            H057I.Attributes("onfocus") = "this.select();"
            H058I.Attributes("onfocus") = "this.select();"
            H059I.Attributes("onfocus") = "this.select();"
            H060I.Attributes("onfocus") = "this.select();"

            ' NENDO is hidden but still carries the year as text in the page.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")                          '年度
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(後期高齢者支援金分･不均一賦課)"
            ' The codes are zero-padded for display, so 5 shows as "05" and 12 as "012". The
            ' padded text is then put into the lookup conditions just below.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")                            '都道府県コード
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")                             '保険者コード
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")         '都道府県名
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")        '保険者名

            '画面初期値設定
            Data_Set()
            ' Only controls directly under each top-level page control are examined. Text boxes
            ' nested deeper are not reached. Item is late-bound, so ReadOnly is only touched after
            ' the type-name test has confirmed a TextBox.
            For Each Container In Page.Controls
                For Each Item In Container.Controls
                    If Item.GetType.ToString = "System.Web.UI.WebControls.TextBox" Then
                        If Item.Visible = True And Item.ReadOnly = False Then
                            Item.Focus()                     '最初の入力可能なテキストボックスにフォーカスをセット
                            Exit For
                        End If
                    End If
                Next Item
            Next Container
        End If
    End Sub

    ''' <summary>
    ''' This overload opens and closes its own connection and is used for the first display. Errors
    ''' are shown in an alert and it returns False instead of throwing. When no row matches, the
    ''' controls keep their markup values and gupdchk is not loaded from the table.
    ''' </summary>
    Private Function Data_Set() As Boolean
        '*******************************************************************************
        '* 処理概要   : データセット処理                                               *
        '* 関 数 名   : Private Function Data_Set() As Boolean                         *
        '* 備    考   :                                                               *
        '*******************************************************************************
        'ＤＢ接続共通クラス(ACCES用)
        Dim OdbcDR As System.Data.Odbc.OdbcDataReader = Nothing     'データリーダオブジェクト

        '内部変数
        Dim SQLcmd As String = ""        'SQL文編集用
        Dim db As OdbcDbIf = New OdbcDbIf   'OdbcDbIfクラスのインスタンス生成

        ' The result stays False unless the whole read succeeds.
        Data_Set = False

        'SQLcmd作成
        SQLcmd = Sql_Select_Set()

        Try
            'オープン
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            'データセット
            OdbcDR = db.ExecuteSql2(SQLcmd, -1)
            'レコードがあるか？
            If OdbcDR.HasRows Then
                'レコードあり
                OdbcDR.Read()           '１レコード読込み
                '画面設定
                Gamen_Set(OdbcDR)
            End If
            'クローズ
            db.Disconnect()
            OdbcDR.Dispose()
            'データセットサクセス
            Data_Set = True

        Catch ex As Exception
            'データセット非サクセス
            If OdbcDR IsNot Nothing Then OdbcDR.Dispose()
            ' This runs on failure as well, so the connection is not left open when the query or
            ' Gamen_Set throws.
            db.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' This overload runs on the caller's connection, which 登録ボタン_Click has put into a transaction.
    ''' The reload therefore reads the row as just updated, before commit. Errors are logged and
    ''' rethrown so the caller rolls the whole registration back.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        '*******************************************************************************
        '* 処理概要   : データセット処理                                               *
        '* 関 数 名   : Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean     *
        '* 備    考   :                                                               *
        '*******************************************************************************
        'ＤＢ接続共通クラス(ACCES用)
        Dim OdbcDR As System.Data.Odbc.OdbcDataReader = Nothing     'データリーダオブジェクト
        'メソッド名取得
        Dim Pro As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        '内部変数
        Dim SQLcmd As String = ""        'SQL文編集用

        Data_Set = False

        'SQLcmd作成
        SQLcmd = Sql_Select_Set()

        Try
            'データセット
            OdbcDR = db.ExecuteSql2(SQLcmd, -1)
            'レコードがあるか？
            If OdbcDR.HasRows Then
                'レコードあり
                OdbcDR.Read()           '１レコード読込み
                '画面設定
                Gamen_Set(OdbcDR)
            End If
            OdbcDR.Dispose()

            'データセットサクセス
            Data_Set = True

        Catch ex As Exception
            'ログ出力
            Dim ClientIP As String = Web.HttpContext.Current.Request.UserHostAddress
            Dim ClientEnv As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ClientIP, ClientEnv, guserid,
                               "基022F2続画", Pro, ex.Source, ex.Message))
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' This method stamps a new UPDCHK value and runs the guarded UPDATE on the caller's
    ''' connection. On success it moves the new stamp into slot 1 and Session("UpdChk"), so a second
    ''' register from the same screen matches the row as now stored. On failure it logs and
    ''' rethrows.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        '*******************************************************************************
        '* 処理概要   : データアップデート処理                                         *
        '* 関 数 名   : Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean  *
        '* 備    考   :                                                               *
        '*******************************************************************************
        Dim SQLcmd As String = ""        'SQL文編集用
        Dim RCD As Integer
        Dim dt As DateTime
        'メソッド名取得
        Dim Pro As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        Data_Update = False

        ' The current time is the source of the new stamp that will be written to UPDCHK.
        dt = DateTime.Now                            'ロック制御用にシステム日付を取得

        ' The date and time format gives 19 characters, and the millisecond digits are appended
        ' without padding, so the string always has at least 20 characters. With seconds 56 and
        ' Millisecond 123 it ends ":56123", and cutting to 20 characters keeps ":561". With
        ' Millisecond 7 it ends ":567" and stays whole.
        gupdchk(0) = dt.ToString("yyyy/MM/dd HH:mm:ss") & dt.Millisecond    'ロック制御用
        gupdchk(0) = gupdchk(0).Substring(0, 20)     'ロック制御用 ミリ秒誤差対策

        Try
            'データアップデート
            SQLcmd = Sql_Update_Set_01()

            ' A result of 0 is taken to mean the UPDATE's WHERE matched no row. That happens when
            ' UPDCHK no longer equals slot 1, so the message tells the user someone else has
            ' processed the data. The throw reaches the catch below and then 登録ボタン_Click, which
            ' rolls back.
            RCD = db.ExecuteSql5(SQLcmd, -1)
            If RCD = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' Slot 1 must follow the value now in the table, or the next register in this session
            ' would fail its own guard.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk     'ロック制御のためinsert処理の時点で次の変更に備えてセッションUPDCHKのキーを更新する

            Data_Update = True              'アップデートサクセス

        Catch ex As Exception
            'ログ出力
            Dim ClientIP As String = Web.HttpContext.Current.Request.UserHostAddress
            Dim ClientEnv As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ClientIP, ClientEnv, guserid,
                               "基022F2続画", Pro, ex.Source, ex.Message))
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' The order is fixed: the screen's keys are set on ClsCheck, then ERRW削, 基022F2続CHK(0) and
    ''' ERR作(1) run, and then Exist is asked about the K1F2001 entry. If Exist answers true, K001MK
    ''' shows "ERR" and focus goes to H001. The print window opens whenever no exception occurs, and
    ''' ClsCheck is closed in every case.
    ''' </summary>
    Private Function Data_Check() As Boolean
        '*******************************************************************************
        '* 処理概要   : エラーチェック処理                                             *
        '*                                                                             *
        '* 関 数 名   : Private Function Data_Check() As Boolean                       *
        '*                                                                             *
        '* 備    考   :                                                               *
        '*******************************************************************************
        Dim DB1 As New ClsCheck

        Data_Check = False

        DB1.Open()
        DB1.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        DB1.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        DB1.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        DB1.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        DB1.gdiv = gdiv

        Dim firstErrTextBox As System.Web.UI.WebControls.TextBox = Nothing

        Try

            K001MK.Text = ""

            firstErrTextBox = Nothing

            DB1.ERRW削()
            DB1.基022F2続CHK(0)
            DB1.ERR作(1)

            ' Only this one entry decides the marker, and it is the only place that can set
            ' firstErrTextBox.
            If DB1.Exist(1, "K1F2001", "CHERR", "ERRCD", "正誤='×' ") Then
                K001MK.Text = "ERR"
                If firstErrTextBox Is Nothing Then firstErrTextBox = H001
            End If

            If firstErrTextBox IsNot Nothing Then
                firstErrTextBox.Focus()
            End If

            ' Writing pm back to Session("Param") keeps the changed gskbn1 beyond this request.
            ' Page_Load on later requests reads the same session value.
            pm.gskbn1 = "K"
            Session("Param") = pm

            ' The window opens in the browser after this response is sent. It comes from a startup
            ' script, not a redirect, so this page stays on screen.
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")

            Data_Check = True

        Catch ex As Exception

            JMsgBox("Data_Check", ex.Message)

        Finally
            ' Finally closes ClsCheck even when a check step throws.
            DB1.Close()
        End Try
    End Function

    ''' <summary>
    ''' The SELECT reads exactly the columns Gamen_Set needs. Each one is aliased with a "tb1_"
    ''' prefix, and Gamen_Set reads them by those names, so the two lists must be changed together.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        '*******************************************************************************
        '* 処理概要   : データセット用SQL文の編集処理                                  *
        '*                                                                             *
        '* 関 数 名   : Private Function Sql_Select_Set() As String                   *
        '*                                                                             *
        '* 備    考   :  2015/03/03 妥協案にて                                          *
        '*******************************************************************************

        Sql_Select_Set = ""
        'SELECT文
        Sql_Select_Set = "select "
        Sql_Select_Set = Sql_Select_Set & " tb1.年度 as tb1_年度"
        Sql_Select_Set = Sql_Select_Set & ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.保険者番号 as tb1_保険者番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01001 as tb1_H01001"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01002 as tb1_H01002"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01003 as tb1_H01003"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01004 as tb1_H01004"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05601 as tb1_H05601"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05602 as tb1_H05602"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05603 as tb1_H05603"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05604 as tb1_H05604"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05701 as tb1_H05701"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05702 as tb1_H05702"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05703 as tb1_H05703"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05704 as tb1_H05704"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05801 as tb1_H05801"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05802 as tb1_H05802"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05803 as tb1_H05803"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05804 as tb1_H05804"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05901 as tb1_H05901"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05902 as tb1_H05902"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05903 as tb1_H05903"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H05904 as tb1_H05904"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H06001 as tb1_H06001"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H06002 as tb1_H06002"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H06003 as tb1_H06003"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H06004 as tb1_H06004"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H001 as tb1_H001"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H056I as tb1_H056I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H057I as tb1_H057I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H058I as tb1_H058I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H059I as tb1_H059I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H060I as tb1_H060I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.省令8条 as tb1_省令8条"
        ' UPDCHK is selected so Gamen_Set can keep the stamp that the later UPDATE must match.
        Sql_Select_Set = Sql_Select_Set & ",tb1.UPDCHK as tb1_UPDCHK"
        Sql_Select_Set = Sql_Select_Set & " from 様式22HF2N as tb1"

        ' The Date gﾈﾝﾄﾞ is turned into text by VB's implicit conversion and quoted.
        ' Sql_Update_Set_01 builds its WHERE the same way, so the read and the write address the
        ' same row.
        Sql_Select_Set = Sql_Select_Set & "  where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and " & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        Sql_Select_Set = Sql_Select_Set & ";"

    End Function

    ''' <summary>
    ''' Each column is copied into its text box. Numeric columns that are NULL show "0", and the
    ''' others are formatted with grouping, so 1234567 shows as "1,234,567" and 0 as "0". Text
    ''' columns that are NULL show empty. Finally the row's UPDCHK is recorded for the concurrency
    ''' check.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As System.Data.Odbc.OdbcDataReader) As Boolean
        '*******************************************************************************
        '* 処理概要   : 対象テーブルデータの画面セット処理                             *
        '*                                                                             *
        '* 関 数 名   : Private Function Gamen_Set() As Boolean                        *
        '*                                                                             *
        '* 備    考                                *
        '*******************************************************************************
        H001.Text = IIf(IsDBNull(Rd("tb1_H001")) = False, String.Format("{0:0}", Rd("tb1_H001")), "0")
        ' The H010 columns are shown as stored, without number formatting. Gamen_Check later trims
        ' them to the boxes' MaxLength before saving.
        H01001.Text = IIf(IsDBNull(Rd("tb1_H01001")) = False, Rd("tb1_H01001"), "")
        H05601.Text = IIf(IsDBNull(Rd("tb1_H05601")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05601")), "0")
        H05701.Text = IIf(IsDBNull(Rd("tb1_H05701")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05701")), "0")
        H05801.Text = IIf(IsDBNull(Rd("tb1_H05801")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05801")), "0")
        H05901.Text = IIf(IsDBNull(Rd("tb1_H05901")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05901")), "0")
        H06001.Text = IIf(IsDBNull(Rd("tb1_H06001")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H06001")), "0")
        H01002.Text = IIf(IsDBNull(Rd("tb1_H01002")) = False, Rd("tb1_H01002"), "")
        H05602.Text = IIf(IsDBNull(Rd("tb1_H05602")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05602")), "0")
        H05702.Text = IIf(IsDBNull(Rd("tb1_H05702")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05702")), "0")
        H05802.Text = IIf(IsDBNull(Rd("tb1_H05802")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05802")), "0")
        H05902.Text = IIf(IsDBNull(Rd("tb1_H05902")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05902")), "0")
        H06002.Text = IIf(IsDBNull(Rd("tb1_H06002")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H06002")), "0")
        H01003.Text = IIf(IsDBNull(Rd("tb1_H01003")) = False, Rd("tb1_H01003"), "")
        H05603.Text = IIf(IsDBNull(Rd("tb1_H05603")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05603")), "0")
        H05703.Text = IIf(IsDBNull(Rd("tb1_H05703")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05703")), "0")
        H05803.Text = IIf(IsDBNull(Rd("tb1_H05803")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05803")), "0")
        H05903.Text = IIf(IsDBNull(Rd("tb1_H05903")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05903")), "0")
        H06003.Text = IIf(IsDBNull(Rd("tb1_H06003")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H06003")), "0")
        H01004.Text = IIf(IsDBNull(Rd("tb1_H01004")) = False, Rd("tb1_H01004"), "")
        H05604.Text = IIf(IsDBNull(Rd("tb1_H05604")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05604")), "0")
        H05704.Text = IIf(IsDBNull(Rd("tb1_H05704")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05704")), "0")
        H05804.Text = IIf(IsDBNull(Rd("tb1_H05804")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05804")), "0")
        H05904.Text = IIf(IsDBNull(Rd("tb1_H05904")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H05904")), "0")
        H06004.Text = IIf(IsDBNull(Rd("tb1_H06004")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H06004")), "0")
        H056I.Text = IIf(IsDBNull(Rd("tb1_H056I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H056I")), "0")
        H057I.Text = IIf(IsDBNull(Rd("tb1_H057I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H057I")), "0")
        H058I.Text = IIf(IsDBNull(Rd("tb1_H058I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H058I")), "0")
        H059I.Text = IIf(IsDBNull(Rd("tb1_H059I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H059I")), "0")
        H060I.Text = IIf(IsDBNull(Rd("tb1_H060I")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H060I")), "0")
        ' The two codes are refilled from the row, padded as in Page_Load. Sql_Update_Set_01
        ' writes these texts back.
        TCD.Text = IIf(IsDBNull(Rd("tb1_都道府県番号")) = False, String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        HCD.Text = IIf(IsDBNull(Rd("tb1_保険者番号")) = False, String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        算定省令.Text = IIf(IsDBNull(Rd("tb1_省令8条")) = False, Rd("tb1_省令8条"), "")

        ' Slot 0 is emptied because no new stamp exists yet. Slot 1 takes the stored value with no
        ' NULL test, so the row is expected to have a non-NULL UPDCHK.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")

        ' The session copy carries the loaded stamp to the register postback, where Page_Load puts
        ' it back into gupdchk.
        Session("UpdChk") = gupdchk '後でアップロードするで必要な様式情報確認用パラメータ

        Gamen_Set = True

    End Function

    ''' <summary>
    ''' Every editable numeric box is processed, even after the first error. An invalid box is reset
    ''' to "0", and the first bad box is remembered for focus. A valid value is rewritten with
    ''' grouping. For example "１２３４５" becomes "12345" and then "12,345", while "abc" becomes "0".
    ''' The text fields are cut to MaxLength. One alert is shown for any number of errors.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        '*******************************************************************************
        '* 処理概要   : 画面チェック処理                                               *
        '*                                                                             *
        '* 関 数 名   : Private Function Gamen_Check() As Boolean                      *
        '*                                                                             *
        '* 戻 り 値   : True  - 正常                                                   *
        '*              False - 入力チェックエラー                                     *
        '*                                                                             *
        '* 備    考   :                                                               *
        '*******************************************************************************
        Dim bRtn As Boolean = False

        Dim firstErrTextBox As System.Web.UI.WebControls.TextBox = Nothing

        ' This is cut to the control's MaxLength before Sql_Update_Set_01 quotes the text into the
        ' UPDATE.
        H01001.Text = cm.StrCut(H01001.Text, H01001.MaxLength)

        ' Full-width digits and signs typed with a Japanese IME are narrowed first. Without this,
        ' Decimal.TryParse would reject them.
        H05601.Text = StrConv(H05601.Text, VbStrConv.Narrow)      '半角変換
        ' NumberStyles.Any with no provider parses using the current culture and accepts grouping,
        ' signs and decimals. The parsed value itself is thrown away, and CDec re-reads the text
        ' in the Else branch.
        If Decimal.TryParse(H05601.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            ' The Integer 0 is converted to the text "0", so Sql_Update_Set_01 can still parse
            ' this box if the user ignores the alert and registers again.
            H05601.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05601                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            ' Grouping commas are added here. Decimal.Parse in Sql_Update_Set_01 accepts them, so
            ' formatted text round-trips into the UPDATE.
            H05601.Text = String.Format("{0:###,###,###,##0}", CDec(H05601.Text))
        End If
        H05701.Text = StrConv(H05701.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05701.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05701                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05701.Text = String.Format("{0:###,###,###,##0}", CDec(H05701.Text))
        End If
        H05801.Text = StrConv(H05801.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05801.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05801                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05801.Text = String.Format("{0:###,###,###,##0}", CDec(H05801.Text))
        End If
        H05901.Text = StrConv(H05901.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05901.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05901                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05901.Text = String.Format("{0:###,###,###,##0}", CDec(H05901.Text))
        End If
        H06001.Text = StrConv(H06001.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H06001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H06001.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H06001                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H06001.Text = String.Format("{0:###,###,###,##0}", CDec(H06001.Text))
        End If
        ' The same MaxLength cut applies to the other text columns.
        H01002.Text = cm.StrCut(H01002.Text, H01002.MaxLength)

        H05602.Text = StrConv(H05602.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05602.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05602.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05602                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05602.Text = String.Format("{0:###,###,###,##0}", CDec(H05602.Text))
        End If
        H05702.Text = StrConv(H05702.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05702.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05702                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05702.Text = String.Format("{0:###,###,###,##0}", CDec(H05702.Text))
        End If
        H05802.Text = StrConv(H05802.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05802.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05802                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05802.Text = String.Format("{0:###,###,###,##0}", CDec(H05802.Text))
        End If
        H05902.Text = StrConv(H05902.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05902.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05902                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05902.Text = String.Format("{0:###,###,###,##0}", CDec(H05902.Text))
        End If
        H06002.Text = StrConv(H06002.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H06002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H06002.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H06002                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H06002.Text = String.Format("{0:###,###,###,##0}", CDec(H06002.Text))
        End If
        H01003.Text = cm.StrCut(H01003.Text, H01003.MaxLength)

        H05603.Text = StrConv(H05603.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05603.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05603.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05603                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05603.Text = String.Format("{0:###,###,###,##0}", CDec(H05603.Text))
        End If
        H05703.Text = StrConv(H05703.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05703.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05703                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05703.Text = String.Format("{0:###,###,###,##0}", CDec(H05703.Text))
        End If
        H05803.Text = StrConv(H05803.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05803.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05803                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05803.Text = String.Format("{0:###,###,###,##0}", CDec(H05803.Text))
        End If
        H05903.Text = StrConv(H05903.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05903.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05903                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05903.Text = String.Format("{0:###,###,###,##0}", CDec(H05903.Text))
        End If
        H06003.Text = StrConv(H06003.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H06003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H06003.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H06003                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H06003.Text = String.Format("{0:###,###,###,##0}", CDec(H06003.Text))
        End If
        H01004.Text = cm.StrCut(H01004.Text, H01004.MaxLength)

        H05604.Text = StrConv(H05604.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05604.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05604.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05604                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05604.Text = String.Format("{0:###,###,###,##0}", CDec(H05604.Text))
        End If
        H05704.Text = StrConv(H05704.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05704.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05704                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05704.Text = String.Format("{0:###,###,###,##0}", CDec(H05704.Text))
        End If
        H05804.Text = StrConv(H05804.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05804.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05804                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05804.Text = String.Format("{0:###,###,###,##0}", CDec(H05804.Text))
        End If
        H05904.Text = StrConv(H05904.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H05904.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H05904                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H05904.Text = String.Format("{0:###,###,###,##0}", CDec(H05904.Text))
        End If
        H06004.Text = StrConv(H06004.Text, VbStrConv.Narrow)      '半角変換
        If Decimal.TryParse(H06004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then                                   '数値ﾁｪｯｸ
            H06004.Text = 0
            If Not bRtn Then
                bRtn = True
                firstErrTextBox = H06004                  'エラーとなった最初のテキストボックスオブジェクトを保持
            End If
        Else
            H06004.Text = String.Format("{0:###,###,###,##0}", CDec(H06004.Text))
        End If

        ' bRtn is True when at least one box failed, despite the function returning True for
        ' success. Whenever bRtn is True, firstErrTextBox has been set.
        If bRtn Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")

            ' Focus goes to the first failing box in screen order, not the last one.
            firstErrTextBox.Focus()

            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Every numeric box is passed through Decimal.Parse and written as plain digits, so "1,234" is
    ''' stored as 1234. The text columns are quoted after going through cm.SanitizeSQL. The WHERE
    ''' clause selects the row by key and also requires UPDCHK to equal slot 1, while SET writes
    ''' slot 0 as the new stamp.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        '*******************************************************************************
        '* 処理概要   : データ更新用SQL文の編集処理                                    *
        '*                                                                             *
        '* 関 数 名   : Private Function Sql_Update_Set_01() As String                 *
        '*                                                                             *
        '* 備    考   :                                                               *
        '*******************************************************************************

        Sql_Update_Set_01 = "UPDATE 様式22HF2N SET "

        ' H001 is read-only and is filled by Gamen_Set with "{0:0}", so its text parses here.
        Sql_Update_Set_01 = Sql_Update_Set_01 & " H001 =  " & Decimal.Parse(H001.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01001 = " & "'" & cm.SanitizeSQL(H01001.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05601 =  " & Decimal.Parse(H05601.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05701 =  " & Decimal.Parse(H05701.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05801 =  " & Decimal.Parse(H05801.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05901 =  " & Decimal.Parse(H05901.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H06001 =  " & Decimal.Parse(H06001.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01002 = " & "'" & cm.SanitizeSQL(H01002.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05602 =  " & Decimal.Parse(H05602.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05702 =  " & Decimal.Parse(H05702.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05802 =  " & Decimal.Parse(H05802.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05902 =  " & Decimal.Parse(H05902.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H06002 =  " & Decimal.Parse(H06002.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01003 = " & "'" & cm.SanitizeSQL(H01003.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05603 =  " & Decimal.Parse(H05603.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05703 =  " & Decimal.Parse(H05703.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05803 =  " & Decimal.Parse(H05803.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05903 =  " & Decimal.Parse(H05903.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H06003 =  " & Decimal.Parse(H06003.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01004 = " & "'" & cm.SanitizeSQL(H01004.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05604 =  " & Decimal.Parse(H05604.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05704 =  " & Decimal.Parse(H05704.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05804 =  " & Decimal.Parse(H05804.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05904 =  " & Decimal.Parse(H05904.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H06004 =  " & Decimal.Parse(H06004.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H056I =  " & Decimal.Parse(H056I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H057I =  " & Decimal.Parse(H057I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H058I =  " & Decimal.Parse(H058I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H059I =  " & Decimal.Parse(H059I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H060I =  " & Decimal.Parse(H060I.Text).ToString
        ' The codes shown on screen are written back. Because TCD and HCD are refilled from the
        ' same row, they normally equal the values in the WHERE clause.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",省令8条 = " & "'" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' The new stamp from Data_Update. After a successful update it becomes the value that
        ' later updates must present.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",UPDCHK = " & "'" & gupdchk(0) & "'"        'ロック制御用 UPDCHK

        Sql_Update_Set_01 = Sql_Update_Set_01 & "  where 年度 = " & " '" & gﾈﾝﾄﾞ & "' " & " and " & " 都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and " & " 保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        ' This guard is the optimistic lock. For example, two users both load stamp S1. The first
        ' registers, writing S2 where UPDCHK='S1'. The second still sends UPDCHK='S1', matches no
        ' row, and Data_Update throws.
        Sql_Update_Set_01 = Sql_Update_Set_01 & " AND UPDCHK = '" & gupdchk(1) & "';"        'ロック制御用 UPDCHK チェック

    End Function

    ''' <summary>
    ''' This only runs the error check and the print window. Nothing on screen is validated or saved
    ''' here.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ﾁｪｯｸボタン.Click

        Data_Check()

    End Sub

    ''' <summary>
    ''' The order is fixed: validate, back up the stamps, connect, begin the transaction, update
    ''' with the guard, run ClsKousin, reload the screen, then commit. Any exception restores the
    ''' stamps, rolls back, logs and alerts. The connection is closed on every path after Connect.
    ''' </summary>
    Protected Sub 登録ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 登録ボタン.Click
        '*******************************************************************************
        '* 処理概要   : 登録ボタンクリック時の処理                                     *
        '*                                                                             *
        '* 関 数 名   : Protected Sub 登録ボタン_Click(ByVal sender As Object, _       *
        '*                                    ByVal e As EventArgs)                    *
        '*              Handles 登録ボタン.Click                                       *
        '* 引    数   : sender : イベント送信元                                        *
        '*              e : イベント引数                                               *
        '* 備    考   :                                                               *
        '*******************************************************************************

        Dim db As New OdbcDbIf
        ' Declaring the upper bound as 8 gives nine elements, which matches gupdchk for the
        ' Array.Copy below.
        Dim gupdchkSave(8) As String                                    'ロック制御用バックアップ変数
        'メソッド名取得
        Dim Pro As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        'エラーチェック処理
        If Gamen_Check() = False Then
            ' Invalid input stops the save before any connection is opened. Gamen_Check has
            ' already shown the alert.
            Exit Sub
        End If

        ' The backup is taken before Data_Update changes slots 0 and 1. The catch below needs the
        ' pre-attempt stamps back.
        Array.Copy(gupdchk, gupdchkSave, 9)        'ロック制御用

        Try
            'オープン
            db.Connect("kokuho", "kokuho", "kokuho", -1)

            ' The guarded UPDATE, the ClsKousin work and the reload share this transaction on the
            ' same connection.
            db.BeginTransaction()

            'データアップデートルーチン
            Data_Update(db)

            'データ  計算処理後所定の数値を入力する
            Dim Kou As ClsKousin

            ' ClsKousin is given the same connection object that holds the open transaction.
            Kou = New ClsKousin(db)

            ' These keys are the same ones that select the row being edited.
            Kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            Kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            Kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            '各種更新ルーチン実行
            Kou.基022F2続更(0)

            '画面表示
            Data_Set(db)

            ' Commit comes only after the reload has succeeded, so a failing reload also rolls
            ' back the update.
            db.CommitTransaction()

            戻るボタン.OnClientClick = ""
            ' Clearing the confirm prompt above means later postbacks see an empty OnClientClick.
            ' 戻るボタン_Click treats that as "data was registered".
            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch ex As Exception

            ' Slot 1 goes back to the stamp the table still holds after rollback, so the user can
            ' correct and retry. Slot 0 is emptied so a stamp from a rolled-back attempt is not
            ' kept.
            Array.Copy(gupdchkSave, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk

            ' Rollback undoes the UPDATE and anything ClsKousin did on this connection.
            db.RollbackTransaction()

            'ログ出力
            Dim ClientIP As String = Web.HttpContext.Current.Request.UserHostAddress
            Dim ClientEnv As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ClientIP, ClientEnv, guserid,
                               "基022F2続画", Pro, ex.Source, ex.Message))
            ' The alert shows the exception text, including the other-user message thrown by
            ' Data_Update.
            JMsgBox(Pro, ex.Message)

        Finally
            ' Disconnect runs after commit or rollback on every path through the Try.
            db.Disconnect()
        End Try

    End Sub

    Protected Sub 仕様ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 仕様ボタン.Click

        ' The file name takes the four-digit year of gﾈﾝﾄﾞ, so each year needs its own PDF.
        Window_Open("PDF/K020202FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub

    Protected Sub 戻るボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 戻るボタン.Click
        ' Redirect ends the response, so in view-only mode nothing below runs and no log is
        ' written.
        If pm.gLock = 1 Then '参照＆印刷のみの場合はTopメニューに戻る
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If
        ' OnClientClick is kept across postbacks. An empty value here means a registration
        ' succeeded earlier on this screen, which triggers the ClsKan call and a normal log.
        ' Otherwise only a cancellation log entry is written.
        If 戻るボタン.OnClientClick = "" Then
            Dim kan As New ClsKan
            kan.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－２号附表（その２）続き）", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－２号附表（その２）続き）（キャンセル）", "")
        End If

        ' The fallback menu is used when the session gave no menu path.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    ''' <summary>
    ''' The script runs when the page loads in the browser and opens pName in a new window. pTitle
    ''' becomes the window name, so a second call with the same title reuses that window.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")

        Dim num As New System.Random

        ' Scripts registered twice under the same key are emitted once. The random five-digit key,
        ' from 00000 to 99998, lets several windows be requested in one response.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & num.Next(99999).ToString("00000"),
        "<script type='text/javascript'>window.open('" + pName + "','" + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")

    End Sub

    ''' <summary>
    ''' The fixed key "Mess1" means only the first alert registered in a response is sent to the
    ''' browser. Carriage returns, line feeds and both quote characters are removed from the second
    ''' text so it stays inside the single-quoted script string, so "It's done" shows as "Its done".
    ''' The first text is placed as given.
    ''' </summary>
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        ' This cleaning applies only to the second text, which often carries exception messages.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1",
         "<script type='text/javascript'>" &
         "alert('" & pMsg1 & "\n" & pMsg2 & "'); " &
         "</script>")
    End Sub

End Class
