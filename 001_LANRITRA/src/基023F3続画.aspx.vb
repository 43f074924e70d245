' Shows and saves one record of table 様式23HF03N as four rows of amount text boxes. The record is
' keyed by fiscal year, prefecture number and insurer number, all taken from the session parameter
' block. On first load the page reads the row, formats the amounts with group separators and keeps
' the derived columns read-only unless 入力フラグ is not 0. It also remembers the row's UPDCHK stamp in
' Session("UpdChk"). The register button validates and normalises the amounts, then in one
' transaction updates the row only if UPDCHK still matches, runs the ClsKousin step for the same
' key and reads the row again. A failure rolls back and restores the stamps; the back button
' writes a log entry and returns to the calling menu.
Imports System
Imports System.Data.Odbc
Imports System.Web.HttpContext
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing

''' <summary>
''' Code-behind for the page. Its fields last only for one request, so Page_Load rebuilds them from
''' Session before any button handler runs.
''' </summary>
Public Class 基023F3続画
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' These copies of the session parameter block are refilled from pm at the start of every
    ''' request, because page fields do not survive postbacks.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As DateTime
    Dim gﾈﾝﾄﾞ As DateTime
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String        '1:保険者入力
    Dim gskbn2 As String        '1:国保入力 2:後期入力 3:広域入力
    Dim gskbn3 As String        '1:国保入力 2:後期入力 3:広域入力

    ''' <summary>
    ''' Page_Load builds this key from the four-digit year of gﾈﾝﾄﾞ, the yyyyMM of gﾈﾝｹﾞﾂ, a
    ''' two-digit prefecture, a three-digit insurer and a two-digit gdiv, 17 characters in all. For
    ''' prefecture 5, insurer 12 and gdiv 1 the key ends in 0501201.
    ''' </summary>
    Dim gchkkey As String
    ''' <summary>
    ''' Optimistic-lock stamps. Index 0 is the new UPDCHK value about to be written; index 1 is the
    ''' value last read from or written to the row. The array is carried between postbacks in
    ''' Session("UpdChk"), and 登録ボタン_Click copies all nine slots so it can undo changes when a save
    ''' fails.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}

    ''' <summary>
    ''' Shared helper used for master lookups, wareki conversion, SQL text sanitising and the error
    ''' and operation logs.
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Session parameter block; it stays Nothing until Page_Load finds Session("Param").
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = Nothing

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without the parameter block there is no record key, so the user is sent to the login
        ' page. Response.Redirect ends the request, so the code below never runs with pm unset.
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
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' Restores the stamps saved by an earlier request. On the first visit the array stays at
        ' nine empty strings until Gamen_Set fills slots 0 and 1.
        If Not (Session("UpdChk") Is Nothing) Then
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' This block runs only on the first request. Visible, ReadOnly and OnClientClick are kept
        ' in view state, so postbacks keep these settings without repeating the block.
        If IsPostBack = False Then

            '***** 共通 *****
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ' A confirmed record (gLock 1) cannot be saved, so the register button is hidden. The
            ' back button loses its unsaved-data prompt because nothing can be lost; 戻るボタン_Click
            ' checks gLock before it looks at that empty prompt.
            If pm.gLock = 1 Then             '確定済み
                '***** ロック対象処理 *****
                登録ボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            '***将来の為のコントロールは見えないように設定
            '***年度
            年度.Visible = False

            '***入力フラグ
            入力フラグ.Visible = False
            入力フラグ.ReadOnly = True


            '***保険者独自拡張項目
            H01001.ReadOnly = True
            H01002.ReadOnly = True
            H01003.ReadOnly = True
            H01004.ReadOnly = True


            '***保険者コピーと計算結果は使用不可
            H01001.ReadOnly = True
            H01002.ReadOnly = True
            H01003.ReadOnly = True
            H01004.ReadOnly = True

            ' Columns H078, H079, H080, H088, H089 and H090 of all four rows start read-only;
            ' Gamen_Set unlocks them only when the stored 入力フラグ is not 0. The H071 and H081
            ' columns are never locked here, so they are always editable.
            H07801.ReadOnly = True
            H07901.ReadOnly = True
            H08001.ReadOnly = True

            H08801.ReadOnly = True
            H08901.ReadOnly = True
            H09001.ReadOnly = True

            H07802.ReadOnly = True
            H07902.ReadOnly = True
            H08002.ReadOnly = True

            H08802.ReadOnly = True
            H08902.ReadOnly = True
            H09002.ReadOnly = True

            H07803.ReadOnly = True
            H07903.ReadOnly = True
            H08003.ReadOnly = True

            H08803.ReadOnly = True
            H08903.ReadOnly = True
            H09003.ReadOnly = True

            H07804.ReadOnly = True
            H07904.ReadOnly = True
            H08004.ReadOnly = True

            H08804.ReadOnly = True
            H08904.ReadOnly = True
            H09004.ReadOnly = True

            '***** フォーカス設定 *****
            H07101.Attributes.Add("onfocus", "this.select();")
            ' Selecting the whole value on focus lets a typed number replace the formatted amount
            ' instead of being added to it.
            H07801.Attributes.Add("onfocus", "this.select();")
            H07901.Attributes.Add("onfocus", "this.select();")
            H08001.Attributes.Add("onfocus", "this.select();")

            入力フラグ.Attributes.Add("onfocus", "this.select();")

            H01001.Attributes.Add("onfocus", "this.select();")
            H08101.Attributes.Add("onfocus", "this.select();")
            H08801.Attributes.Add("onfocus", "this.select();")
            H08901.Attributes.Add("onfocus", "this.select();")
            H09001.Attributes.Add("onfocus", "this.select();")

            H07102.Attributes.Add("onfocus", "this.select();")
            H07802.Attributes.Add("onfocus", "this.select();")
            H07902.Attributes.Add("onfocus", "this.select();")
            H08002.Attributes.Add("onfocus", "this.select();")

            H01002.Attributes.Add("onfocus", "this.select();")
            H08102.Attributes.Add("onfocus", "this.select();")
            H08802.Attributes.Add("onfocus", "this.select();")
            H08902.Attributes.Add("onfocus", "this.select();")
            H09002.Attributes.Add("onfocus", "this.select();")

            H07103.Attributes.Add("onfocus", "this.select();")
            H07803.Attributes.Add("onfocus", "this.select();")
            H07903.Attributes.Add("onfocus", "this.select();")
            H08003.Attributes.Add("onfocus", "this.select();")

            H01003.Attributes.Add("onfocus", "this.select();")
            H08103.Attributes.Add("onfocus", "this.select();")
            H08803.Attributes.Add("onfocus", "this.select();")
            H08903.Attributes.Add("onfocus", "this.select();")
            H09003.Attributes.Add("onfocus", "this.select();")

            '--------
            H07104.Attributes.Add("onfocus", "this.select();")
            H07804.Attributes.Add("onfocus", "this.select();")
            H07904.Attributes.Add("onfocus", "this.select();")
            H08004.Attributes.Add("onfocus", "this.select();")

            H01004.Attributes.Add("onfocus", "this.select();")
            H08104.Attributes.Add("onfocus", "this.select();")
            H08804.Attributes.Add("onfocus", "this.select();")
            H08904.Attributes.Add("onfocus", "this.select();")
            H09004.Attributes.Add("onfocus", "this.select();")

            '前処理
            '年度見出し設定
            年度.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            年度見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表(介護分･不均一賦課)"

            '都道府県・保険者見出し
            都道府県番号.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            保険者番号.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & 都道府県番号.Text, "")
            保険者名.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & 保険者番号.Text, "")

            'データセット処理
            Call Data_Set()

            ' Data_Set has already run, so read-only boxes unlocked by 入力フラグ count as editable
            ' here. The loop puts the cursor in the first visible, editable TextBox found two
            ' levels down the control tree. The type is compared by name because the controls are
            ' walked as Object. Exit For leaves only the inner loop, so the search goes on in the
            ' next top-level container.
            For Each ctl1 As Object In Page.Controls
                For Each ctl2 As Object In ctl1.Controls
                    If ctl2.GetType().ToString = "System.Web.UI.WebControls.TextBox" Then
                        If ctl2.Visible = True And ctl2.ReadOnly = False Then
                            ctl2.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Reads the record over its own connection and fills the form. It returns True when the query
    ''' succeeded, even if no row exists; in that case the controls and gupdchk are left as they
    ''' were. On any exception it releases the reader and connection, shows an alert and returns
    ''' False. Page_Load ignores the result.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim dbReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim db As New OdbcDbIf
        Dim ErrFlg As Boolean = False

        'SQL文字列作成
        strSQL = Sql_Select_Set() 'SQL文設定

        Try
            ' A read needs no transaction, so this overload opens and closes its own connection.
            db.Connect("kokuho", "kokuho", "kokuho", -1)		'DB接続
            dbReader = db.ExecuteSql2(strSQL, -1)
            ' Only the first returned row is read and shown.
            If dbReader.HasRows Then
                dbReader.Read()
                '画面表示
                Call Gamen_Set(dbReader)
            End If
            db.Disconnect()
            dbReader.Dispose()      '正常時(エラー時は勝手に開放される？) dbreader.disposeしないとエラーになります

            ErrFlg = True

        Catch ex As Exception
            ' The reader is still Nothing if Connect or ExecuteSql2 threw, hence the check before
            ' Dispose.
            If dbReader IsNot Nothing Then dbReader.Dispose()
            db.Disconnect()
            Call JMsgBox("Data_Set", ex.Message)
        End Try
        Return ErrFlg																'処理結果(True or False)にかかわらず復帰
    End Function

    ''' <summary>
    ''' Overload used inside the register transaction. It runs the same query on the caller's
    ''' connection, so it sees the uncommitted update, and it refreshes the form and the stamps. It
    ''' neither connects nor disconnects. On error it logs and rethrows so the caller can roll back.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim dbReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim ErrFlg As Boolean = False
        ' Method name written into the error log line.
        Dim strName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        'SQL文字列作成
        strSQL = Sql_Select_Set() 'SQL文設定
        Try
            dbReader = db.ExecuteSql2(strSQL, -1)       'データリード

            If dbReader.HasRows Then
                dbReader.Read()
                '画面表示
                Call Gamen_Set(dbReader)
            End If
            dbReader.Dispose()      '正常時(エラー時は勝手に開放される？) dbreader.disposeしないとエラーになります

            ErrFlg = True

        Catch ex As Exception
            ' The log line records the client address, browser name and version, user id, page
            ' name, method name, and the exception source and message.
            Dim ip As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ip, browser, guserid, "基023F3続画", strName, ex.Source, ex.Message))
            ' Rethrowing sends control to the Catch in 登録ボタン_Click, which restores the stamps and
            ' rolls back.
            Throw ex
        End Try
        Return ErrFlg '処理結果(True or False)にかかわらず復帰
    End Function

    ''' <summary>
    ''' Writes the form back to the row under an optimistic lock. It must run after Gamen_Set has
    ''' put the row's current UPDCHK into gupdchk(1). It builds a fresh stamp in gupdchk(0) and
    ''' writes it in the same UPDATE that requires the old stamp. On success the new stamp moves to
    ''' gupdchk(1), so the next save matches the newly stored value.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim strSQL As String = ""
        Dim ErrFlg As Boolean = False
        Dim strName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim dtnow As DateTime = DateTime.Now

        'データチェック処理
        gupdchk(0) = dtnow.ToString("yyyy/MM/dd HH:mm:ss") & dtnow.Millisecond
        ' The stamp is the time to the second plus the millisecond count. "yyyy/MM/dd HH:mm:ss" is
        ' 19 characters and the millisecond adds at least one digit, so Substring(0, 20) is always
        ' in range but keeps only the first millisecond digit: 457 ms gives …:ss4, and 7 ms gives
        ' …:ss7.
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            'SQL文設定
            strSQL = Sql_Update_Set_01() 'SQL文設定
            ' The stamp must be set before this call, because Sql_Update_Set_01 reads gupdchk(0)
            ' and gupdchk(1) while building the text. The returned number is treated as the count
            ' of rows changed.
            Dim res As Integer = db.ExecuteSql5(strSQL, -1)       'データ更新

            ' Zero means no row matched the key together with the remembered UPDCHK. Either
            ' another save changed the stamp after this page read it, or the row is absent. The
            ' exception aborts the whole transaction.
            If res = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            Else
                ' The written stamp becomes the one to match next time. It goes into Session at
                ' once, so the caller must restore the old array if a later step in the
                ' transaction fails.
                gupdchk(1) = gupdchk(0)
                Session("UpdChk") = gupdchk

            End If

            ErrFlg = True

        Catch ex As Exception
            Dim ip As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ip, browser, guserid, "基023F3続画", strName, ex.Source, ex.Message))
            Throw ex
        End Try
        Return ErrFlg '処理結果(True or False)にかかわらず復帰
    End Function

    ''' <summary>
    ''' Builds the SELECT for the record keyed by year, prefecture and insurer. The year is compared
    ''' as a quoted string produced by the implicit conversion of the DateTime gﾈﾝﾄﾞ. The two
    ''' numbers go in unquoted and unpadded, for example 5 and 12. Each column gets a tb1_ alias,
    ''' which is the name Gamen_Set reads.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Sql_Select_Set = ""

        Sql_Select_Set = "select "
        '***** 項目列挙 *****
        Sql_Select_Set = Sql_Select_Set & " tb1.年度 as tb1_年度"
        Sql_Select_Set = Sql_Select_Set & ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.保険者番号 as tb1_保険者番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H07101 as tb1_H07101"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H07102 as tb1_H07102"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H07103 as tb1_H07103"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H07104 as tb1_H07104"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08101 as tb1_H08101"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08102 as tb1_H08102"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08103 as tb1_H08103"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08104 as tb1_H08104"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H07801 as tb1_H07801"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H07802 as tb1_H07802"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H07803 as tb1_H07803"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H07804 as tb1_H07804"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H07901 as tb1_H07901"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H07902 as tb1_H07902"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H07903 as tb1_H07903"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H07904 as tb1_H07904"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08001 as tb1_H08001"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08002 as tb1_H08002"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08003 as tb1_H08003"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08004 as tb1_H08004"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09001 as tb1_H09001"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09002 as tb1_H09002"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09003 as tb1_H09003"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09004 as tb1_H09004"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08901 as tb1_H08901"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08902 as tb1_H08902"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08903 as tb1_H08903"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08904 as tb1_H08904"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08801 as tb1_H08801"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08802 as tb1_H08802"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08803 as tb1_H08803"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H08804 as tb1_H08804"
        Sql_Select_Set = Sql_Select_Set & ",tb1.入力フラグ as tb1_入力フラグ"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01001 as tb1_H01001"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01002 as tb1_H01002"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01003 as tb1_H01003"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01004 as tb1_H01004"
        Sql_Select_Set = Sql_Select_Set & ",tb1.省令8条 as tb1_省令8条"
        Sql_Select_Set = Sql_Select_Set & ",tb1.UPDCHK as tb1_UPDCHK"

        '****** テーブル名 *****
        Sql_Select_Set = Sql_Select_Set & " from 様式23HF03N as tb1"
        '***** プライマリーキー *****
        Sql_Select_Set = Sql_Select_Set & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & _
                                            " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & _
                                            " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        ' The closing semicolon is part of the text passed to ExecuteSql2.
        Sql_Select_Set = Sql_Select_Set & ";"

    End Function
    '------------------------------------------------------------------------------------
    '　機能：データセット処理
    '　引数：Rd データリーダー
    '　戻値：True:正常 False:エラー
    '------------------------------------------------------------------------------------
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean
        '***項目別設定処理（データリーダーより個々の値を取り出してコントロールに代入）***

        '--1段目
        入力フラグ.Text = IIf(IsDBNull(Rd("tb1_入力フラグ")) = False, _
                              String.Format("{0:0}", Rd("tb1_入力フラグ")), _
                              "0")

        ' Numeric columns are shown with group separators and no decimals, and NULL shows as 0.
        ' For example, 1234567 becomes 1,234,567, and 0 stays 0 because of the final 0
        ' placeholder. Any fraction is rounded away by the format, and Gamen_Check and
        ' Sql_Update_Set_01 later parse this display text back.
        H07101.Text = IIf(IsDBNull(Rd("tb1_H07101")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H07101")), _
                          "0")
        H07801.Text = IIf(IsDBNull(Rd("tb1_H07801")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H07801")), _
                          "0")
        H07901.Text = IIf(IsDBNull(Rd("tb1_H07901")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H07901")), _
                          "0")
        H08001.Text = IIf(IsDBNull(Rd("tb1_H08001")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08001")), _
                          "0")

        ' The H010 columns are text: they are shown as stored, with NULL as an empty string, and
        ' written back in quotes through cm.SanitizeSQL. Gamen_Check does not validate them.
        H01001.Text = IIf(IsDBNull(Rd("tb1_H01001")) = False, _
                          Rd("tb1_H01001"), _
                          "")
        H08101.Text = IIf(IsDBNull(Rd("tb1_H08101")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08101")), _
                          "0")
        H08801.Text = IIf(IsDBNull(Rd("tb1_H08801")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08801")), _
                          "0")
        H08901.Text = IIf(IsDBNull(Rd("tb1_H08901")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08901")), _
                          "0")
        H09001.Text = IIf(IsDBNull(Rd("tb1_H09001")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H09001")), _
                          "0")
        '----2段目
        H07102.Text = IIf(IsDBNull(Rd("tb1_H07102")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H07102")), _
                          "0")
        ' The second row uses the same pattern: formatted amount, or 0 for NULL.
        H07802.Text = IIf(IsDBNull(Rd("tb1_H07802")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H07802")), _
                          "0")
        H07902.Text = IIf(IsDBNull(Rd("tb1_H07902")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H07902")), _
                          "0")
        H08002.Text = IIf(IsDBNull(Rd("tb1_H08002")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08002")), _
                          "0")

        H01002.Text = IIf(IsDBNull(Rd("tb1_H01002")) = False, _
                          Rd("tb1_H01002"), _
                          "")
        H08102.Text = IIf(IsDBNull(Rd("tb1_H08102")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08102")), _
                          "0")
        H08802.Text = IIf(IsDBNull(Rd("tb1_H08802")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08802")), _
                          "0")
        H08902.Text = IIf(IsDBNull(Rd("tb1_H08902")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08902")), _
                          "0")
        H09002.Text = IIf(IsDBNull(Rd("tb1_H09002")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H09002")), _
                          "0")

        '----3段目
        H07103.Text = IIf(IsDBNull(Rd("tb1_H07103")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H07103")), _
                          "0")
        ' The third row is filled the same way as the first two.
        H07803.Text = IIf(IsDBNull(Rd("tb1_H07803")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H07803")), _
                          "0")
        H07903.Text = IIf(IsDBNull(Rd("tb1_H07903")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H07903")), _
                          "0")
        H08003.Text = IIf(IsDBNull(Rd("tb1_H08003")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08003")), _
                          "0")

        H01003.Text = IIf(IsDBNull(Rd("tb1_H01003")) = False, _
                          Rd("tb1_H01003"), _
                          "")
        H08103.Text = IIf(IsDBNull(Rd("tb1_H08103")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08103")), _
                          "0")
        H08803.Text = IIf(IsDBNull(Rd("tb1_H08803")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08803")), _
                          "0")
        H08903.Text = IIf(IsDBNull(Rd("tb1_H08903")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08903")), _
                          "0")
        H09003.Text = IIf(IsDBNull(Rd("tb1_H09003")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H09003")), _
                          "0")
        '-------4段目
        H07104.Text = IIf(IsDBNull(Rd("tb1_H07104")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H07104")), _
                          "0")
        ' The fourth row completes the 32 amount boxes that Gamen_Check later validates.
        H07804.Text = IIf(IsDBNull(Rd("tb1_H07804")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H07804")), _
                          "0")
        H07904.Text = IIf(IsDBNull(Rd("tb1_H07904")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H07904")), _
                          "0")
        H08004.Text = IIf(IsDBNull(Rd("tb1_H08004")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08004")), _
                          "0")

        H01004.Text = IIf(IsDBNull(Rd("tb1_H01004")) = False, _
                          Rd("tb1_H01004"), _
                          "")
        H08104.Text = IIf(IsDBNull(Rd("tb1_H08104")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08104")), _
                          "0")
        H08804.Text = IIf(IsDBNull(Rd("tb1_H08804")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08804")), _
                          "0")
        H08904.Text = IIf(IsDBNull(Rd("tb1_H08904")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H08904")), _
                          "0")
        H09004.Text = IIf(IsDBNull(Rd("tb1_H09004")) = False, _
                          String.Format("{0:###,###,###,##0}", Rd("tb1_H09004")), _
                          "0")

        都道府県番号.Text = IIf(IsDBNull(Rd("tb1_都道府県番号")) = False, _
                                String.Format("{0:00}", Rd("tb1_都道府県番号")), _
                                "0")
        保険者番号.Text = IIf(IsDBNull(Rd("tb1_保険者番号")) = False, _
                              String.Format("{0:000}", Rd("tb1_保険者番号")), _
                              "0")
        省令8条.Text = IIf(IsDBNull(Rd("tb1_省令8条")) = False, _
                              Rd("tb1_省令8条"), _
                              "")

        '★入力フラグ
        If 入力フラグ.Text <> "0" Then
            'デフォルト値ではない場合、有効項目は入力出来るようにする
            H07801.ReadOnly = False
            ' Each unlocked cell also gets a white background so it looks editable. Nothing here
            ' locks the cells again, so once unlocked they stay editable for the rest of the
            ' page's life.
            H07801.BackColor = Color.White
            H07901.ReadOnly = False
            H07901.BackColor = Color.White
            H08001.ReadOnly = False
            H08001.BackColor = Color.White
            H08801.ReadOnly = False
            H08801.BackColor = Color.White
            H08901.ReadOnly = False
            H08901.BackColor = Color.White
            H09001.ReadOnly = False
            H09001.BackColor = Color.White

            H07802.ReadOnly = False
            H07802.BackColor = Color.White
            H07902.ReadOnly = False
            H07902.BackColor = Color.White
            H08002.ReadOnly = False
            H08002.BackColor = Color.White
            H08802.ReadOnly = False
            H08802.BackColor = Color.White
            H08902.ReadOnly = False
            H08902.BackColor = Color.White
            H09002.ReadOnly = False
            H09002.BackColor = Color.White

            H07803.ReadOnly = False
            H07803.BackColor = Color.White
            H07903.ReadOnly = False
            H07903.BackColor = Color.White
            H08003.ReadOnly = False
            H08003.BackColor = Color.White
            H08803.ReadOnly = False
            H08803.BackColor = Color.White
            H08903.ReadOnly = False
            H08903.BackColor = Color.White
            H09003.ReadOnly = False
            H09003.BackColor = Color.White

            H07804.ReadOnly = False
            H07804.BackColor = Color.White
            H07904.ReadOnly = False
            H07904.BackColor = Color.White
            H08004.ReadOnly = False
            H08004.BackColor = Color.White
            H08804.ReadOnly = False
            H08804.BackColor = Color.White
            H08904.ReadOnly = False
            H08904.BackColor = Color.White
            H09004.ReadOnly = False
            H09004.BackColor = Color.White

        End If
        '更新チェック用データセット
        gupdchk(0) = ""
        ' The stored UPDCHK becomes the value the next UPDATE must match, and the pending stamp is
        ' cleared. Both are saved to Session so the register postback sees them.
        gupdchk(1) = CType(Rd("tb1_UPDCHK"), String)
        Session("UpdChk") = gupdchk

        ' Always returns True, and callers ignore the value.
        Return True

    End Function

    ''' <summary>
    ''' Checks and normalises the 32 amount boxes in screen order, four rows of eight. Each value is
    ''' narrowed from full-width to half-width and must parse as a Decimal. Valid text is rewritten
    ''' with group separators; invalid text becomes 0, and the first such box is remembered. On any
    ''' failure the function shows an alert, focuses that first box and returns False, so the caller
    ''' stops before touching the database.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        Dim flg As Boolean = False
        Dim ctl As TextBox = Nothing
        Dim rtn As Boolean

        '--1段目
        'H101
        H07101.Text = StrConv(H07101.Text, VbStrConv.Narrow, 0)
        ' StrConv with VbStrConv.Narrow turns full-width digits and signs into ASCII, so １２３４
        ' becomes 1234 and is then shown as 1,234. NumberStyles.Any with the current culture also
        ' accepts separators, a currency symbol, parentheses and exponents, so (5) is saved as -5
        ' and 1e3 as 1,000. An empty box fails the parse and becomes 0.
        If Decimal.TryParse(H07101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' Assigning the number 0 stores "0" by implicit conversion. The box is corrected but
            ' still counted as an error, so the save is refused.
            H07101.Text = 0
            ' Only the first failing box, in this fixed order, receives focus; later failing boxes
            ' are still reset to 0.
            If flg = False Then
                flg = True
                ctl = H07101
            End If
        Else
            ' The parsed value is discarded, because 0D is passed as the ByRef result. CDec
            ' therefore converts the narrowed text again before it is formatted.
            H07101.Text = String.Format("{0:###,###,###,##0}", CDec(H07101.Text))
        End If
        'H201
        H07801.Text = StrConv(H07801.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07801.Text = 0
            If flg = False Then
                flg = True
                ctl = H07801
            End If
        Else
            H07801.Text = String.Format("{0:###,###,###,##0}", CDec(H07801.Text))
        End If
        'H301
        H07901.Text = StrConv(H07901.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07901.Text = 0
            If flg = False Then
                flg = True
                ctl = H07901
            End If
        Else
            H07901.Text = String.Format("{0:###,###,###,##0}", CDec(H07901.Text))
        End If
        'H401
        H08001.Text = StrConv(H08001.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08001.Text = 0
            If flg = False Then
                flg = True
                ctl = H08001
            End If
        Else
            H08001.Text = String.Format("{0:###,###,###,##0}", CDec(H08001.Text))
        End If

        'H111
        H08101.Text = StrConv(H08101.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08101.Text = 0
            If flg = False Then
                flg = True
                ctl = H08101
            End If
        Else
            H08101.Text = String.Format("{0:###,###,###,##0}", CDec(H08101.Text))
        End If

        'H211
        H08801.Text = StrConv(H08801.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08801.Text = 0
            If flg = False Then
                flg = True
                ctl = H08801
            End If
        Else
            H08801.Text = String.Format("{0:###,###,###,##0}", CDec(H08801.Text))
        End If
        'H311
        H08901.Text = StrConv(H08901.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08901.Text = 0
            If flg = False Then
                flg = True
                ctl = H08901
            End If
        Else
            H08901.Text = String.Format("{0:###,###,###,##0}", CDec(H08901.Text))
        End If
        'H411
        H09001.Text = StrConv(H09001.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09001.Text = 0
            If flg = False Then
                flg = True
                ctl = H09001
            End If
        Else
            H09001.Text = String.Format("{0:###,###,###,##0}", CDec(H09001.Text))
        End If

        '----2段目('--国保年間調定額(一般)保険料税総額(保険)
        'H102
        H07102.Text = StrConv(H07102.Text, VbStrConv.Narrow, 0)
        ' The second row goes through the same steps. The order of these blocks decides which box
        ' gets focus when several are wrong.
        If Decimal.TryParse(H07102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07102.Text = 0
            If flg = False Then
                flg = True
                ctl = H07102
            End If
        Else
            H07102.Text = String.Format("{0:###,###,###,##0}", CDec(H07102.Text))
        End If
        'H202
        H07802.Text = StrConv(H07802.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07802.Text = 0
            If flg = False Then
                flg = True
                ctl = H07802
            End If
        Else
            H07802.Text = String.Format("{0:###,###,###,##0}", CDec(H07802.Text))
        End If
        'H302
        H07902.Text = StrConv(H07902.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07902.Text = 0
            If flg = False Then
                flg = True
                ctl = H07902
            End If
        Else
            H07902.Text = String.Format("{0:###,###,###,##0}", CDec(H07902.Text))
        End If
        'H402
        H08002.Text = StrConv(H08002.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08002.Text = 0
            If flg = False Then
                flg = True
                ctl = H08002
            End If
        Else
            H08002.Text = String.Format("{0:###,###,###,##0}", CDec(H08002.Text))
        End If

        'H112
        H08102.Text = StrConv(H08102.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08102.Text = 0
            If flg = False Then
                flg = True
                ctl = H08102
            End If
        Else
            H08102.Text = String.Format("{0:###,###,###,##0}", CDec(H08102.Text))
        End If
        'H212
        H08802.Text = StrConv(H08802.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08802.Text = 0
            If flg = False Then
                flg = True
                ctl = H08802
            End If
        Else
            H08802.Text = String.Format("{0:###,###,###,##0}", CDec(H08802.Text))
        End If
        'H312
        H08902.Text = StrConv(H08902.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08902.Text = 0
            If flg = False Then
                flg = True
                ctl = H08902
            End If
        Else
            H08902.Text = String.Format("{0:###,###,###,##0}", CDec(H08902.Text))
        End If
        'H412
        H09002.Text = StrConv(H09002.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09002.Text = 0
            If flg = False Then
                flg = True
                ctl = H09002
            End If
        Else
            H09002.Text = String.Format("{0:###,###,###,##0}", CDec(H09002.Text))
        End If

        '----3段目
        'H103
        H07103.Text = StrConv(H07103.Text, VbStrConv.Narrow, 0)
        ' Third row, with the same narrowing, parsing and reformatting.
        If Decimal.TryParse(H07103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07103.Text = 0
            If flg = False Then
                flg = True
                ctl = H07103
            End If
        Else
            H07103.Text = String.Format("{0:###,###,###,##0}", CDec(H07103.Text))
        End If
        'H203
        H07803.Text = StrConv(H07803.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07803.Text = 0
            If flg = False Then
                flg = True
                ctl = H07803
            End If
        Else
            H07803.Text = String.Format("{0:###,###,###,##0}", CDec(H07803.Text))
        End If
        'H303
        H07903.Text = StrConv(H07903.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07903.Text = 0
            If flg = False Then
                flg = True
                ctl = H07903
            End If
        Else
            H07903.Text = String.Format("{0:###,###,###,##0}", CDec(H07903.Text))
        End If
        'H403
        H08003.Text = StrConv(H08003.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08003.Text = 0
            If flg = False Then
                flg = True
                ctl = H08003
            End If
        Else
            H08003.Text = String.Format("{0:###,###,###,##0}", CDec(H08003.Text))
        End If

        'H113
        H08103.Text = StrConv(H08103.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08103.Text = 0
            If flg = False Then
                flg = True
                ctl = H08103
            End If
        Else
            H08103.Text = String.Format("{0:###,###,###,##0}", CDec(H08103.Text))
        End If
        'H213
        H08803.Text = StrConv(H08803.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08803.Text = 0
            If flg = False Then
                flg = True
                ctl = H08803
            End If
        Else
            H08803.Text = String.Format("{0:###,###,###,##0}", CDec(H08803.Text))
        End If
        'H313
        H08903.Text = StrConv(H08903.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08903.Text = 0
            If flg = False Then
                flg = True
                ctl = H08903
            End If
        Else
            H08903.Text = String.Format("{0:###,###,###,##0}", CDec(H08903.Text))
        End If
        'H413
        H09003.Text = StrConv(H09003.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09003.Text = 0
            If flg = False Then
                flg = True
                ctl = H09003
            End If
        Else
            H09003.Text = String.Format("{0:###,###,###,##0}", CDec(H09003.Text))
        End If
        '----4段目
        'H104
        H07104.Text = StrConv(H07104.Text, VbStrConv.Narrow, 0)
        ' Fourth row, the last eight of the 32 checks.
        If Decimal.TryParse(H07104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07104.Text = 0
            If flg = False Then
                flg = True
                ctl = H07104
            End If
        Else
            H07104.Text = String.Format("{0:###,###,###,##0}", CDec(H07104.Text))
        End If
        'H204
        H07804.Text = StrConv(H07804.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07804.Text = 0
            If flg = False Then
                flg = True
                ctl = H07804
            End If
        Else
            H07804.Text = String.Format("{0:###,###,###,##0}", CDec(H07804.Text))
        End If
        'H304
        H07904.Text = StrConv(H07904.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07904.Text = 0
            If flg = False Then
                flg = True
                ctl = H07904
            End If
        Else
            H07904.Text = String.Format("{0:###,###,###,##0}", CDec(H07904.Text))
        End If
        'H404
        H08004.Text = StrConv(H08004.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08004.Text = 0
            If flg = False Then
                flg = True
                ctl = H08004
            End If
        Else
            H08004.Text = String.Format("{0:###,###,###,##0}", CDec(H08004.Text))
        End If

        'H114
        H08104.Text = StrConv(H08104.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08104.Text = 0
            If flg = False Then
                flg = True
                ctl = H08104
            End If
        Else
            H08104.Text = String.Format("{0:###,###,###,##0}", CDec(H08104.Text))
        End If
        'H214
        H08804.Text = StrConv(H08804.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08804.Text = 0
            If flg = False Then
                flg = True
                ctl = H08804
            End If
        Else
            H08804.Text = String.Format("{0:###,###,###,##0}", CDec(H08804.Text))
        End If
        'H314
        H08904.Text = StrConv(H08904.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08904.Text = 0
            If flg = False Then
                flg = True
                ctl = H08904
            End If
        Else
            H08904.Text = String.Format("{0:###,###,###,##0}", CDec(H08904.Text))
        End If
        'H414
        H09004.Text = StrConv(H09004.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09004.Text = 0
            If flg = False Then
                flg = True
                ctl = H09004
            End If
        Else
            H09004.Text = String.Format("{0:###,###,###,##0}", CDec(H09004.Text))
        End If

        ' By this point every box has been rewritten, valid or not, so the form shows normalised
        ' values even when the save is refused.
        If flg = True Then
            Call JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' ctl is always set when flg is True, because both are assigned together at the first
            ' failure.
            ctl.Focus()
            rtn = False
        Else
            rtn = True
        End If
        Gamen_Check = rtn

    End Function

    ''' <summary>
    ''' Builds the UPDATE for the same key as Sql_Select_Set, plus an UPDCHK condition, so the row
    ''' changes only if nobody saved since it was read. Amounts are parsed back from the formatted
    ''' text, and Decimal.Parse's default style accepts the separators: 1,234 goes into the SQL as
    ''' 1234. The function relies on Gamen_Check having just normalised every amount box and on
    ''' Data_Update having set gupdchk(0).
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Sql_Update_Set_01 = "UPDATE 様式23HF03N SET "

        '***項目列挙（キーブレイクエリア以外）***
        Sql_Update_Set_01 = Sql_Update_Set_01 & " H07101 =  " & Decimal.Parse(H07101.Text).ToString
        ' While a box is ReadOnly, ASP.NET does not load posted text into it. The value written
        ' for a locked derived column is therefore the server-side Text last set by Gamen_Set or
        ' Gamen_Check.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07801 =  " & Decimal.Parse(H07801.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07901 =  " & Decimal.Parse(H07901.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08001 =  " & Decimal.Parse(H08001.Text).ToString

        ' 入力フラグ is hidden and read-only, so this writes back the value Gamen_Set showed. That
        ' value is numeric, because of the {0:0} format or the 0 used for NULL.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",入力フラグ =  " & Decimal.Parse(入力フラグ.Text).ToString
        ' Text columns are quoted and passed through cm.SanitizeSQL; amounts go in as bare
        ' numbers.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08101 =  " & Decimal.Parse(H08101.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08801 =  " & Decimal.Parse(H08801.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08901 =  " & Decimal.Parse(H08901.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H09001 =  " & Decimal.Parse(H09001.Text).ToString

        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07102 =  " & Decimal.Parse(H07102.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07802 =  " & Decimal.Parse(H07802.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07902 =  " & Decimal.Parse(H07902.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08002 =  " & Decimal.Parse(H08002.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08102 =  " & Decimal.Parse(H08102.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08802 =  " & Decimal.Parse(H08802.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08902 =  " & Decimal.Parse(H08902.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H09002 =  " & Decimal.Parse(H09002.Text).ToString

        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07103 =  " & Decimal.Parse(H07103.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07803 =  " & Decimal.Parse(H07803.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07903 =  " & Decimal.Parse(H07903.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08003 =  " & Decimal.Parse(H08003.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08103 =  " & Decimal.Parse(H08103.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08803 =  " & Decimal.Parse(H08803.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08903 =  " & Decimal.Parse(H08903.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H09003 =  " & Decimal.Parse(H09003.Text).ToString

        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07104 =  " & Decimal.Parse(H07104.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07804 =  " & Decimal.Parse(H07804.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H07904 =  " & Decimal.Parse(H07904.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08004 =  " & Decimal.Parse(H08004.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08104 =  " & Decimal.Parse(H08104.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08804 =  " & Decimal.Parse(H08804.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H08904 =  " & Decimal.Parse(H08904.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H09004 =  " & Decimal.Parse(H09004.Text).ToString

        ' The prefecture and insurer columns are rewritten from the header fields, which hold
        ' padded text such as 05; parsing turns that into 5, the same value used in the WHERE
        ' clause.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",都道府県番号 =  " & Decimal.Parse(都道府県番号.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",保険者番号 =  " & Decimal.Parse(保険者番号.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",省令8条 = '" & cm.SanitizeSQL(省令8条.Text) & "'"
        ' The new stamp from Data_Update replaces UPDCHK in the same statement that checks the old
        ' one.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",UPDCHK = '" & gupdchk(0) & "'"

        '***プライマリーキー***
        Sql_Update_Set_01 = Sql_Update_Set_01 & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " & _
                                                " and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & _
                                                " and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' Matching on gupdchk(1) makes the update a compare-and-set. A second save from a stale
        ' page finds no row, and Data_Update raises its other-user error.
        Sql_Update_Set_01 = Sql_Update_Set_01 & " AND UPDCHK = '" & gupdchk(1) & "';"

    End Function


    ''' <summary>
    ''' Saves the form. Validation runs first, outside any transaction. The update, the ClsKousin
    ''' step and the re-read then share one connection and one transaction, so they commit or roll
    ''' back together. Order matters: Data_Update needs the stamp read earlier, and Data_Set(db)
    ''' must follow both writes to show their results and pick up the new UPDCHK.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        Dim db As New OdbcDbIf
        ' Nine slots, matching gupdchk, to hold the snapshot restored in Catch.
        Dim aryupdchk(8) As String
        Dim strName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        If Gamen_Check() = False Then
            Exit Sub
        End If

        ' Takes the snapshot before Data_Update moves the new stamp into gupdchk(1) and Session.
        ' If a later step fails and the row is rolled back, the old stamp must return; otherwise
        ' the next save would look for a stamp that was never committed.
        Array.Copy(gupdchk, aryupdchk, 9)

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)		'DB接続

            db.BeginTransaction()

            '２－３附表３続き更新処理
            Call Data_Update(db)

            ' ClsKousin gets the same connection, so its work joins the open transaction. It
            ' receives the record key through its three fields before the call.
            Dim gk As New ClsKousin(db)
            gk.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            gk.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            gk.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

            ' Called with 0 after the row has been updated. Its effect shows only through the
            ' re-read below, or through an exception that lands in Catch.
            gk.基023F3続更(0)

            'データセット処理
            Call Data_Set(db)

            ' Commits only after the re-read has succeeded. An error in any earlier step jumps to
            ' Catch before this line.
            db.CommitTransaction()
            戻るボタン.OnClientClick = ""

            ' The back button's prompt has just been cleared, which marks the page as saved.
            ' 戻るボタン_Click checks that empty value to decide whether to run the completion step and
            ' write a normal log entry.
            Call JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()
            ' Exit Sub inside Try still runs Finally, which disconnects.
            Exit Sub

        Catch ex As Exception
            ' Puts back the stamps from before the attempt, clears the pending stamp and saves the
            ' array. The next postback then retries against the stamp still committed in the
            ' table.
            Array.Copy(aryupdchk, gupdchk, 9)

            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk

            ' Undoes the UPDATE and anything ClsKousin wrote on this connection.
            db.RollbackTransaction()

            Dim ip As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ip, browser, guserid, "基023F3続画", strName, ex.Source, ex.Message))
            ' The user sees the raw exception text, including the other-user message from
            ' Data_Update.
            Call JMsgBox(strName, ex.Message)
            Exit Sub
        Finally
            ' Disconnect runs on every path, after either commit or rollback.
            db.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the calculation-spec PDF for the fiscal year in a new window. The file is
    ''' PDF/K020303FN_ followed by the four-digit year of gﾈﾝﾄﾞ.
    ''' </summary>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click

        Call Window_Open("PDF/K020303FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Leaves the page. A locked record goes straight to the menu with no log entry, because
    ''' Response.Redirect ends the request. This early exit matters because Page_Load also clears
    ''' OnClientClick for locked records. Otherwise, an empty OnClientClick means a save committed
    ''' in this page's life; a non-empty one means the user confirmed leaving unsaved.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        If 戻るボタン.OnClientClick = "" Then
            Dim sn As New ClsKan
            ' Runs only after a save in this page's life. It passes the record key to ClsKan along
            ' with fixed arguments.
            sn.基S画(gﾈﾝﾄﾞ, _
                        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, _
                        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, _
                        0, 0, 1, 299)
            ' The normal log entry records the user, year, insurer name and screen.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "保険基盤", "入力処理（様式２－３号附表（その３）続き）", "")
        Else
            ' The user accepted the unsaved-data prompt, so the same entry is logged marked as
            ' cancelled.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "保険基盤", "入力処理（様式２－３号附表（その３）続き）（キャンセル）", "")
        End If
        ' gmenu from the parameter block names the page to return to; when it is empty, the
        ' default menu is used.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    '指定ページをブラウザオープンする
    Private Sub Window_Open(ByVal pName As String, _
                            Optional ByVal pTitle As String = "印刷画面")
        ' A random key from 0 to 99998, padded to five digits, keeps each startup script distinct.
        ' ClientScript ignores a second registration with the same type and key.
        Dim R As Random = New Random()
        Dim skey As Integer = R.Next(99999)
        ' pName and pTitle are placed unescaped inside single-quoted JavaScript strings, so they
        ' must not contain quotes. pTitle becomes the window name, so a second open with the same
        ' title reuses that window.
        ClientScript.RegisterStartupScript( _
            Me.GetType(), _
            "Key" + skey.ToString("00000"), _
             "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    '------------------------------------------------------------------------------------
    '　機能：JS MessageBox表示処理
    '　引数：メッセージ１、２
    '　戻値：
    '------------------------------------------------------------------------------------
    Private Sub JMsgBox(ByVal pMsg1 As String, _
                         ByVal pMsg2 As String)
        '***** 改行・'・"を消す *****
        pMsg2 = pMsg2.Replace(Chr(13), "")
        ' Line breaks and both kinds of quote mark are removed so the text cannot end the
        ' single-quoted alert string. pMsg1 is inserted unchanged; every caller here passes a
        ' literal or a method name.
        pMsg2 = pMsg2.Replace(Chr(10), "")
        pMsg2 = pMsg2.Replace("'", "")
        pMsg2 = pMsg2.Replace(Chr(34), "")
        ' The two messages appear on separate lines through the \n inside the script. The key
        ' Mess1 is fixed, so if JMsgBox runs twice in one request only the first alert is
        ' registered.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" + pMsg1 + "\n" + pMsg2 + "'); </script>")
    End Sub

End Class
