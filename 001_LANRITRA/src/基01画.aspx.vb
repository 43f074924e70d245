' Shows and saves one row of table 様式1H for the year, prefecture number and insurer number held in
' the session's Param_Struct. On the first GET, Page_Load copies the session values into fields,
' builds the headings and header labels, reads the row through Data_Set and Gamen_Set, and focuses
' the first editable text box. 登録 runs Gamen_Check, then Data_Update, ClsKousin.基01更 and a re-read
' inside one shared transaction, committing or rolling back as a unit. The gupdchk array, kept in
' Session("UpdChk"), carries the row's UPDCHK stamp between requests so an update only lands if
' nobody changed the row since it was read. The check button runs ClsCheck and opens an error
' print window, and the back button logs the outcome before redirecting.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Web
Imports System.Reflection
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports GALDATEC.ClsCommon

Partial Public Class 基01画
    Inherits System.Web.UI.Page

#Region "インスタンス"
    ' ユーザID
    Dim guserid As String
    ' 道府県番号（配列）
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    ' 保険者番号（配列）
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ' 年月
    Dim gﾈﾝｹﾞﾂ As Date
    ' 年度
    Dim gﾈﾝﾄﾞ As Date
    ' パラメータスイッチ（分割請求）
    Dim gdiv As Integer
    ''' <summary>
    ''' Redirect target for the back button; when empty, the page returns to the 基menu1 page
    ''' instead.
    ''' </summary>
    Dim gmenu As String

    ''' <summary>
    ''' Copied from the session parameters on every request; the page itself only writes pm.gskbn1
    ''' back, in Data_Check.
    ''' </summary>
    Dim gikbn1, gikbn2, gikbn3 As Integer
    Dim gskbn1, gskbn2, gskbn3 As String

    ''' <summary>
    ''' Built in Page_Load from year, month, prefecture, insurer and division, always 17 characters:
    ''' 4 for the year, 6 for yyyyMM, prefecture 1 as "01", insurer 5 as "005", division 0 as "00".
    ''' </summary>
    Dim gchkkey As String
    ''' <summary>
    ''' Nine slots: slot 0 holds the stamp being written, slot 1 the stamp last read or written,
    ''' which the UPDATE's WHERE must match, and slot 2 is saved and restored by 登録ボタン_Click.
    ''' </summary>
    Dim gupdchk(8) As String

    Private cm As New ClsCommon       ' 共通クラス
    ''' <summary>
    ''' Replaced by the session copy on each request, because a new page instance is created per
    ''' request.
    ''' </summary>
    Dim pm As Param_Struct = New Param_Struct
#End Region

    ''' <summary>Pege_Load</summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' セッションタイムアウト
        If Session("Param") Is Nothing Then
            ' Response.Redirect(url) ends the response, so the field copying below does not run
            ' with an empty pm after a timeout.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), Param_Struct)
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

        ' Digits are zero-padded by "d2"/"d3", so each part has a fixed width and the key cannot
        ' be read two ways.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Restores the stamps stored by Gamen_Set or an update, so a postback compares against the
        ' UPDCHK value this user last saw.
        If Not Session("UpdChk") Is Nothing Then
            gupdchk = CType(Session("UpdChk"), String())
        End If

       ' Only the first request loads from the database; on postbacks the text boxes keep the
       ' values posted back by the browser.
       If Not IsPostBack Then
            ' 戻るボタン
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            '印刷ロック時は更新ボタンを使用不可
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                '戻るボタン
                戻るボタン.OnClientClick = ""
            End If

            ' These two amounts are shown in thousands-separated form and read back with
            ' Decimal.Parse in Sql_Update_Set_01, so they are not edited by hand.
            H031.ReadOnly = True
            H032.ReadOnly = True

            ' Selecting the whole text on focus lets a typed value replace the old one at once.
            H011.Attributes.Add("onfocus", "this.select();")        ' 記入者職名
            H012A.Attributes.Add("onfocus", "this.select();")        ' 記入者氏名
            H013.Attributes.Add("onfocus", "this.select();")        ' 記入者電話番号
            H017.Attributes.Add("onfocus", "this.select();")        ' 調定額（増減見込み）
            H018.Attributes.Add("onfocus", "this.select();")        ' 確定額（増減見込み）
            H019.Attributes.Add("onfocus", "this.select();")        ' 調定額（増減見込み）
            H020.Attributes.Add("onfocus", "this.select();")        ' 確定額（増減見込み）
            H021.Attributes.Add("onfocus", "this.select();")        ' 当該繰越金
            H031.Attributes.Add("onfocus", "this.select();")        ' 増減額
            H032.Attributes.Add("onfocus", "this.select();")        ' 減額概算額

            '見出し
            If gﾈﾝﾄﾞ = CDate("2019/01/01") Then
                '見出し
                見出し.Text = cm.GetWareki((DateAdd("M", 5, gﾈﾝﾄﾞ)).ToString("yyyyMMdd")) & "年度　国民健康保険保険基盤安定負担金交付申請書"
                見出し2.Text = "国民健康保険法第７２条の４第２項に基づく" & cm.GetWareki((DateAdd("M", 5, gﾈﾝﾄﾞ)).ToString("yyyyMMdd")) & "年度国民健康保険保険基盤安定負担金の交付を受けたく、次のとおり申請します。"
            Else
                '見出し
                見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　国民健康保険保険基盤安定負担金交付申請書"
                見出し2.Text = "国民健康保険法第７２条の４第２項に基づく" & cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度国民健康保険保険基盤安定負担金の交付を受けたく、次のとおり申請します。"
            End If

            '管内市町村ヘッダー
            都道府県番号.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            保険者番号.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & 都道府県番号.Text, "")
            保険者名.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & 保険者番号.Text, "")

            ' Header number labels set above are overwritten by Gamen_Set from the row; if no row
            ' exists, the boxes stay empty and gupdchk is not refreshed.
            Call Data_Set()

            ' 入力項目（フォーカスプロパティの設定）
            For Each ctl1 In Me.Page.Controls
                ' Walks only two levels of the control tree, focusing the first visible, writable
                ' TextBox found under each top-level control.
                For Each ctl2 In ctl1.Controls
                    ' AndAlso stops before the late-bound ReadOnly is read on a control that is
                    ' not a TextBox.
                    If ctl2.GetType.ToString = "System.Web.UI.WebControls.TextBox" AndAlso (ctl2.Visible = True And ctl2.ReadOnly = False) Then
                        ctl2.Focus()
                        Exit For
                    End If
                Next
            Next

            Exit Sub

        End If

    End Sub

#Region ""
    ''' <summary>データセット（データベースからデータを取得）</summary>
    ''' <returns>True:正常、False:異常</returns>
    ''' <remarks></remarks>
    Private Function Data_Set() As Boolean
        ' Standalone read with its own connection, used on first load; errors become an alert and
        ' a False result.
        Dim dr As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim db1 As New OdbcDbIf

        Data_Set = False

        '共通部分のＳＱＬ文取得
        strSQL = Sql_Select_Set()

        Try
            ' データベースに接続
            db1.Connect("kokuho", "kokuho", "kokuho", -1)

            ' レコード検索（本体）
            dr = db1.ExecuteSql2(strSQL, -1)

            ' No row is not an error: the method still returns True and the screen stays blank.
            If dr.HasRows Then
                ' 読み込み・画面項目へセット
                Call dr.Read()

                Call Gamen_Set(dr)
            End If
            db1.Disconnect()
            dr.Dispose()

            Data_Set = True
        Catch ex As Exception
            ' The reader may still be Nothing if ExecuteSql2 failed, hence the guard before
            ' Dispose.
            If dr IsNot Nothing Then dr.Dispose()
            db1.Disconnect()
            JMsgBox("Data_Set", ex.Message)       ' メッセージボックス表示
        End Try

    End Function

    ''' <summary>データセット２（データベースからデータを取得）</summary>
    ''' <paramname name="OdbcDbIf">dbIf</paramname>
    ''' <returns>True:正常、False:異常</returns>
    ''' <remarks></remarks>
    Private Function Data_Set(db As OdbcDbIf) As Boolean
        ' Runs on the caller's connection and transaction, so it neither connects nor disconnects;
        ' errors are logged and rethrown so the caller can roll back.
        Dim dr As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Data_Set = False

        Dim BaseMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        '共通部分のＳＱＬ文取得
        strSQL = Sql_Select_Set()

        Try
            ' レコード検索（本体）
            dr = db.ExecuteSql2(strSQL, -1)

            If dr.HasRows Then
                ' 読み込み・画面項目へセット
                dr.Read()
                Call Gamen_Set(dr)
            End If
            dr.Dispose()
            Data_Set = True

        Catch ex As Exception
            ' Client address and browser name plus version are written to the error log with the
            ' user, page and method names.
            Dim ip = Web.HttpContext.Current.Request.UserHostAddress
            Dim WsBr As HttpBrowserCapabilities = Request.Browser
            Dim Br = WsBr.Browser + WsBr.Version
            Call cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ip, Br, guserid, "基01画", BaseMethodName, ex.Source, ex.Message))
            Throw ex
        End Try
    End Function

    ''' <summary>データ更新（１レコードの更新）</summary>
    ''' <returns>True:正常、False:異常</returns>
    ''' <remarks></remarks>
    Private Function Data_Update() As Boolean
        ' Self-contained update in its own transaction; 登録 uses the overload that takes a
        ' connection instead.
        Dim cnt As Integer = 0
        Dim strsql As String = ""
        Dim dbIf1 As New OdbcDbIf
        Dim cnf As Boolean = False
        Data_Update = False

        Dim dt As Date = Date.Now                                   ' 現在の日時を取得
        ' "yyyy/MM/dd HH:mm:ss" is 19 characters and Millisecond is appended unpadded, so cutting
        ' to 20 keeps only its first digit: 457 ms gives "4", 7 ms gives "7".
        gupdchk(0) = dt.ToString("yyyy/MM/dd HH:mm:ss") & dt.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            dbIf1.Connect("kokuho", "kokuho", "kokuho", -1)
            cnf = True
            ' トランザクション開始
            dbIf1.BeginTransaction()

            ' UPDATE文を作成
            strsql = Sql_Update_Set_01()
            ' Zero affected rows means the UPDCHK guard did not match, because the row was changed
            ' since it was read or does not exist; throwing sends the flow to the rollback.
            cnt = dbIf1.ExecuteSql5(strsql, -1)
            If cnt = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            dbIf1.CommitTransaction()
            dbIf1.Disconnect()

            '例外が発生しなければ成功
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            Return True

        Catch ex As Exception
            ' トランザクションが開始されていた場合はロールバック
            If cnf = True Then
                dbIf1.RollbackTransaction()
                dbIf1.Disconnect()
            End If
            JMsgBox("Data_Updatet", ex.Message)       ' メッセージボックス表示
        End Try
    End Function

    ''' <summary>データ更新（１レコードの更新）２</summary>
    ''' <returns>True:正常、False:異常</returns>
    ''' <remarks></remarks>
    Private Function Data_Update(db As OdbcDbIf) As Boolean
        ' Leaves commit and rollback to the caller; a zero-row update throws after logging so the
        ' whole transaction is undone.
        Dim strsql As String = ""

        Dim BaseMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        Data_Update = False

        Dim dt As Date = Date.Now                                   ' 現在の日時を取得
        gupdchk(0) = dt.ToString("yyyy/MM/dd HH:mm:ss") & dt.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            strsql = Sql_Update_Set_01()
            If db.ExecuteSql5(strsql, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            '例外が発生しなければ成功
            gupdchk(1) = gupdchk(0)
            ' The session stamp changes before the caller commits; 登録ボタン_Click restores the old
            ' values if the transaction later fails.
            Session("UpdChk") = gupdchk

            Return True

        Catch ex As Exception
            Dim ip = Web.HttpContext.Current.Request.UserHostAddress
            Dim WsBr As HttpBrowserCapabilities = Request.Browser
            Dim Br = WsBr.Browser + WsBr.Version
            Call cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ip, Br, guserid, "基01画", BaseMethodName, ex.Source, ex.Message))
            Throw ex
        End Try
    End Function

#End Region

#Region ""
    ''' <summary>データチェック（国保連へのデータ送信用ファイルの作成）</summary>
    ''' <returns>True:正常、False:異常</returns>
    ''' <remarks></remarks>
    Private Function Data_Check() As Boolean
        ' Builds the error list for the current key with ClsCheck, flags the screen if any check
        ' failed, and always opens the error print window.
        Dim db1 As New ClsCheck
        Data_Check = False

        db1.Open()

        db1.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        db1.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        db1.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        db1.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        db1.gdiv = gdiv

        Dim objErr As TextBox = Nothing

        Try

            ' Cleared first so an earlier "ERR" mark does not survive a passing check.
            K0013MK.Text = ""
            objErr = Nothing
            ' エラー抽出ワーク削除
            db1.ERRW削()
            ' 入力チェック
            ' 歳出一覧表データチェック
            db1.基01CHK(0)

            ' 対象外データ作成
            db1.ERR作(1)

            ' Any CHERR row whose 正誤 is '×' marks the screen with "ERR" and moves focus to H013,
            ' since objErr is still Nothing at that point.
            If db1.Exist(1, "K020001", "CHERR", "ERRCD", "正誤 = '×' ") Then
                K0013MK.Text = "ERR"
                ' フォーカス設定
                If objErr Is Nothing Then objErr = H013

            End If
            ' フォーカス設定があればセット
            If Not objErr Is Nothing Then objErr.Focus()

            ' The print page is opened with parameter P=ERR1 after storing the changed parameter
            ' structure back in the session.
            pm.gskbn1 = "K"
            Session("Param") = pm
            Call Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")

            Data_Check = True

        Catch ex As Exception
            '  エラーの時
            JMsgBox("Data_Check", ex.Message)       ' メッセージボックス表示
        Finally
            ' データベースを閉じる
            db1.Close()    ' データベースのクローズ
        End Try

    End Function

    ''' <summary>画面項目レイアウト＞「Sql_Select_Set()」で必要なSQL文を返すメソッド。</summary>
    ''' <returns>String</returns>
    ''' <remarks>SQL文を生成するメソッド</remarks>
    Private Function Sql_Select_Set() As String

        ' Selects the single 様式1H row for the current year, prefecture and insurer; column aliases
        ' are prefixed with tb1_ for Gamen_Set.
        Dim sqlstr As String = ""

        ' メインのデータを取得するＳＱＬ文
        sqlstr = "select "
        sqlstr &= " tb1.年度 as tb1_年度"
        sqlstr &= ",tb1.H011 as tb1_H011"
        sqlstr &= ",tb1.H012A as tb1_H012A"
        sqlstr &= ",tb1.H013 as tb1_H013"
        sqlstr &= ",tb1.H016 as tb1_H016"
        sqlstr &= ",tb1.H017 as tb1_H017"
        sqlstr &= ",tb1.H018 as tb1_H018"
        sqlstr &= ",tb1.H019 as tb1_H019"
        sqlstr &= ",tb1.H020 as tb1_H020"
        sqlstr &= ",tb1.H021 as tb1_H021"
        sqlstr &= ",tb1.都道府県番号 as tb1_都道府県番号"
        sqlstr &= ",tb1.保険者番号 as tb1_保険者番号"
        sqlstr &= ",tb1.H031 as tb1_H031"
        sqlstr &= ",tb1.H032 as tb1_H032"
        sqlstr &= ",tb1.省令8条 as tb1_省令8条"
        sqlstr &= ",tb1.UPDCHK as tb1_UPDCHK"

        ' The year is concatenated in its default Date string form, so the match relies on that
        ' text agreeing with how 年度 is stored.
        sqlstr &= " from 様式1H as tb1"

        ' SQL文にWHERE句を追加
        sqlstr &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() _
                & ""

        sqlstr = sqlstr & ";"

        Sql_Select_Set = sqlstr

    End Function

    ''' <summary>データを画面にセットするメソッド</summary>
    ''' <paramname name="OdbcDataReader">Rd</paramname>
    ''' <returns>bool</returns>
    ''' <remarks></remarks>
    Private Function Gamen_Set(Rd As OdbcDataReader) As Boolean

        ' NULL text columns become empty strings; IIf evaluates both branches, so each column is
        ' read even when it is NULL.
        H011.Text = IIf(IsDBNull(Rd.Item("tb1_H011")) = False, Rd.Item("tb1_H011"), "")           '記入者職名
        H012A.Text = IIf(IsDBNull(Rd.Item("tb1_H012A")) = False, Rd.Item("tb1_H012A"), "")         '記入者氏名
        H013.Text = IIf(IsDBNull(Rd.Item("tb1_H013")) = False, Rd.Item("tb1_H013"), "")           '記入者電話番号
        H017.Text = IIf(IsDBNull(Rd.Item("tb1_H017")) = False, Rd.Item("tb1_H017"), "")           '調定額（増減見込み）
        H018.Text = IIf(IsDBNull(Rd.Item("tb1_H018")) = False, Rd.Item("tb1_H018"), "")           '確定額（増減見込み）
        H019.Text = IIf(IsDBNull(Rd.Item("tb1_H019")) = False, Rd.Item("tb1_H019"), "")           '調定額（増減見込み）
        H020.Text = IIf(IsDBNull(Rd.Item("tb1_H020")) = False, Rd.Item("tb1_H020"), "")           '確定額（増減見込み）
        H021.Text = IIf(IsDBNull(Rd.Item("tb1_H021")) = False, Rd.Item("tb1_H021"), "")           '当該繰越金
        ' NULL becomes "0"; otherwise the value gets thousands separators, e.g. 1234567 gives
        ' "1,234,567" and 0 gives "0". Decimal.Parse accepts the commas when saving.
        H031.Text = IIf(IsDBNull(Rd.Item("tb1_H031")) = False, string.Format("{0:###,###,###,##0}",Rd.Item("tb1_H031")), "0")           '増減額
        H032.Text = IIf(IsDBNull(Rd.Item("tb1_H032")) = False, string.Format("{0:###,###,###,##0}",Rd.Item("tb1_H032")), "0")           '減額概算額

        '管内市町村ヘッダー
        都道府県番号.Text = IIf(IsDBNull(Rd.Item("tb1_都道府県番号")) = False, string.Format("{0:00}",Rd.Item("tb1_都道府県番号")), "0")           '都道府県番号
        保険者番号.Text = IIf(IsDBNull(Rd.Item("tb1_保険者番号")) = False, string.Format("{0:000}",Rd.Item("tb1_保険者番号")), "0")           '保険者番号
        省令8条.Text = IIf(IsDBNull(Rd.Item("tb1_省令8条")) = False, Rd.Item("tb1_省令8条"), "")

        ' Slot 0 is emptied and slot 1 takes the row's stored UPDCHK, which the next UPDATE must
        ' still find in the table.
        gupdchk(0) = ""
        gupdchk(1) = Rd.Item("tb1_UPDCHK")
        Session("UpdChk") = gupdchk
        Gamen_Set = True

    End Function

    ''' <summary>データチェック（登録前の入力チェック）</summary>
    ''' <returns>True:正常、False:異常</returns>
    ''' <remarks></remarks>
    Private Function Gamen_Check() As Boolean
        Dim inpcnt As Integer = 0
        Dim objErr As TextBox = Nothing
        Dim hissu As Boolean = False

        ' Each free-text amount and name box is cut to its MaxLength with cm.StrCut before the
        ' update SQL is built from the same Text values.
        H011.Text = cm.StrCut(H011.Text, H011.MaxLength)             ' 記入者職名
        H012A.Text = cm.StrCut(H012A.Text, H012A.MaxLength)            ' 記入者氏名

        H017.Text = cm.StrCut(H017.Text, H017.MaxLength)              ' 調定額（増減見込み）
        H018.Text = cm.StrCut(H018.Text, H018.MaxLength)              ' 確定額（増減見込み）
        H019.Text = cm.StrCut(H019.Text, H019.MaxLength)              ' 調定額（増減見込み）
        H020.Text = cm.StrCut(H020.Text, H020.MaxLength)              ' 確定額（増減見込み）
        H021.Text = cm.StrCut(H021.Text, H021.MaxLength)              ' 当該繰越金

        If inpcnt <> 0 Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            objErr.Focus()
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>更新用SQL文作成　テーブル（様式1H）</summary>
    ''' <returns>String 作成したSQL文</returns>
    ''' <remarks></remarks>
    Private Function Sql_Update_Set_01() As String

        Dim sqlstr As String = ""

        ' Writes every screen field back to 様式1H; text values pass through cm.SanitizeSQL before
        ' quoting.
        sqlstr = "UPDATE 様式1H SET "

        sqlstr &= " H011 = '" & cm.SanitizeSQL(H011.Text) & "'"
        sqlstr &= ",H012A = '" & cm.SanitizeSQL(H012A.Text) & "'"
        ' An empty phone number is stored as NULL rather than an empty string.
        sqlstr &= ",H013 = " & IIf(H013.Text = "", "null", "'" & cm.SanitizeSQL(H013.Text) & "'")
        sqlstr &= ",H017 = '" & cm.SanitizeSQL(H017.Text) & "'"
        sqlstr &= ",H018 = '" & cm.SanitizeSQL(H018.Text) & "'"
        sqlstr &= ",H019 = '" & cm.SanitizeSQL(H019.Text) & "'"
        sqlstr &= ",H020 = '" & cm.SanitizeSQL(H020.Text) & "'"
        sqlstr &= ",H021 = '" & cm.SanitizeSQL(H021.Text) & "'"
        ' Decimal.Parse throws on empty or non-numeric text, which aborts the update and triggers
        ' the caller's rollback.
        sqlstr &= ",H031 =  " & Decimal.Parse(H031.Text).ToString()
        sqlstr &= ",H032 =  " & Decimal.Parse(H032.Text).ToString()
        sqlstr &= ",都道府県番号 =  " & Decimal.Parse(都道府県番号.Text).ToString()
        sqlstr &= ",保険者番号 =  " & Decimal.Parse(保険者番号.Text).ToString()
        sqlstr &= ",省令8条 = '" & cm.SanitizeSQL(省令8条.Text) & "'"
        ' The new stamp replaces the old one only when the WHERE below matches.
        sqlstr &= ",UPDCHK = '" & gupdchk(0) & "'"

        ' SQL文にWHERE句を追加
        sqlstr &= "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " _
                 & " and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                 & " and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        ' Optimistic lock: the row is updated only if UPDCHK still equals the value read or last
        ' written by this session.
        sqlstr = sqlstr & " AND UPDCHK = '" & gupdchk(1) & "';"

        Sql_Update_Set_01 = sqlstr

    End Function

#End Region

    ''' <summary>「ファイル作成」ボタン押下時の処理</summary>
    ''' <paramname name="Object">sender</paramname>
    ''' <paramname name="EventArgs">e</paramname>
    ''' <remarks></remarks>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        Call Data_Check()
    End Sub

    ''' <summary>「登録する」ボタン押下時の処理</summary>
    ''' <paramname name="Object">sender</paramname>
    ''' <paramname name="EventArgs">e</paramname>
    ''' <remarks></remarks>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        ' Save flow: validate, then update the row, run ClsKousin.基01更 and re-read the screen, all
        ' in one transaction on db.
        Dim db As New OdbcDbIf
        ' Snapshot of the stamps taken before Data_Update changes them, so a failure can restore
        ' them.
        Dim strsv() As String = {String.Empty, String.Empty, String.Empty}

        Dim BaseMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        If Gamen_Check() = False Then
            Exit Sub     '項目チェック
        End If

        strsv(0) = gupdchk(0)
        strsv(1) = gupdchk(1)
        strsv(2) = gupdchk(2)

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)

            ' トランザクション開始
            db.BeginTransaction()

            Call Data_Update(db)

            ' ClsKousin is handed the same connection, so its work commits or rolls back with the
            ' row update.
            Dim kk As New ClsKousin(db)

            kk.gﾈﾝﾄﾞ = Me.gﾈﾝﾄﾞ
            kk.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            kk.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

            Call kk.基01更(0)
            ' Re-reading after the update refreshes the boxes and resets slot 1 to the stamp now
            ' stored in the table.
            Data_Set(db)

            ' A cleared OnClientClick marks the screen as saved; 戻るボタン_Click uses that to log
            ' completion instead of cancellation.
            db.CommitTransaction()
            戻るボタン.OnClientClick = ""
            ' 完了メッセージ
            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch ex As Exception
            ' After rollback the table still holds the old stamp, so slot 1 goes back to it and a
            ' retry can match the row again.
            gupdchk(0) = String.Empty
            gupdchk(1) = strsv(1)
            gupdchk(2) = strsv(2)
            Session("UpdChk") = gupdchk
            db.RollbackTransaction()

            Dim ip = Web.HttpContext.Current.Request.UserHostAddress
            Dim WsBr As HttpBrowserCapabilities = Request.Browser
            Dim Br = WsBr.Browser + WsBr.Version
            Call cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ip, Br, guserid, "基01画", BaseMethodName, ex.Source, ex.Message))
            JMsgBox(BaseMethodName, ex.Message)
        Finally
            ' Runs on both paths, after the commit or the rollback has finished.
            db.Disconnect()
        End Try

    End Sub

    ''' <summary>「仕様」ボタン押下時の処理</summary>
    ''' <paramname name="Object">sender</paramname>
    ''' <paramname name="EventArgs">e</paramname>
    ''' <remarks></remarks>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click

        ' Opens the calculation-rule PDF named after the four-digit year, such as K020000_
        ' followed by yyyy and .pdf.
        Call Window_Open("PDF/K020000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub

    ''' <summary>「前に戻る」ボタン押下時の処理</summary>
    ''' <paramname name="Object">sender</paramname>
    ''' <paramname name="EventArgs">e</paramname>
    ''' <remarks></remarks>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        '印刷ロック時は戻る
        If pm.gLock = 1 Then
            ' Under a print lock the page leaves at once; the redirect ends the response, so
            ' nothing is logged.
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick means a save succeeded on this request, so completion status is
        ' updated through ClsKan and logged as a finished entry; otherwise a cancellation is
        ' logged.
        If 戻るボタン.OnClientClick = "" Then
            Dim kan As New ClsKan
            kan.基AN更新(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 1, 299)
            kan.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "保険基盤", "入力処理（様式第２）", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "保険基盤", "入力処理（様式第２）（キャンセル）", "")
        End If

        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    ' 印刷
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        ' Next(99999) yields 0 to 99998, giving keys "Key00000" to "Key99998", so several windows
        ' opened in one response rarely share a key.
        Dim num1 As New Random
        Dim rand As Integer = num1.Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & rand.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    ' OKメッセージボックス#1
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        ' Line breaks and quotes are removed so the message cannot break out of the single-quoted
        ' JavaScript string.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The fixed key "Mess1" means only the first alert registered in a response is emitted;
        ' later ones with the same type and key are ignored.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub

End Class
