' Displays and edits one row of table 様式21HF2N, chosen by the year, prefecture number and insurer
' number held in the session's Param_Struct, and writes it back with an optimistic check on the
' row's UPDCHK column. Page_Load copies the session values into fields on every request. On the
' first request it prepares the text boxes and fills them through Data_Set, Sql_Select_Set and
' Gamen_Set. The register button runs Gamen_Check, then Data_Update, ClsKousin and a reload on one
' connection inside a transaction, and commits only if all of them succeed. Session("UpdChk")
' carries the UPDCHK token across postbacks, and the value read must still be in the row when the
' UPDATE runs. The check button runs ClsCheck and opens an error-print window, and the back button
' logs the exit and redirects.
Imports System.Data.Odbc
Imports System.Web.UI.WebControls
Partial Public Class 基021F2続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are rebuilt from Session("Param") on every request, since a page instance does
    ''' not survive between requests.
    ''' </summary>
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
    Private gchkkey As String
    ''' <summary>
    ''' Token array shared with Session("UpdChk"). Slot 1 holds the UPDCHK value last read from or
    ''' written to the row, and slot 0 holds the new value about to be written. This page touches
    ''' only those two of the nine slots.
    ''' </summary>
    Private gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Private cm As New ClsCommon
    Private pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing Param ends the request here: Response.Redirect stops the response, so nothing
        ' below runs without a session copy.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        guserid = pm.guserid                    'ログインＩＤ
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ      '都道府県番号（５０：国保連）
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ            '保険者番号（０００：都道府県）
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                       '処理年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                          '年度
        gdiv = pm.gdiv                          'データ取得先
        gmenu = pm.gmenu

        gikbn1 = pm.gikbn1                      'インデックス１
        gikbn2 = pm.gikbn2                      'インデックス２
        gikbn3 = pm.gikbn3                      'インデックス３
        gskbn1 = pm.gskbn1                      'ソート区分１
        gskbn2 = pm.gskbn2                      'ソート区分２
        gskbn3 = pm.gskbn3                      'ソート区分３

        ' Key layout is the four-digit year of gﾈﾝﾄﾞ, then yyyyMM of gﾈﾝｹﾞﾂ, then a two-digit
        ' prefecture, a three-digit insurer and a two-digit gdiv, 17 characters in all. For
        ' prefecture 5, insurer 12 and gdiv 1 the tail is "0501201".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        ' Restoring the token array here lets the UPDCHK value read on the first load reach the
        ' register click on a later postback.
        If Not Session("UpdChk") Is Nothing Then
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' Setup and the database read run only on the first request. On postbacks the text boxes
        ' keep their posted values, which the register and check handlers then use.
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' With gLock = 1 the page is view-only: saving and checking are hidden, and the
            ' unsaved-data confirm on the back button is dropped.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            ' NENDO holds the year but stays hidden; the heading below shows the year instead.
            NENDO.Visible = False
            ' These boxes are filled from the database and cannot be edited. Sql_Update_Set_01
            ' still writes their text back, so they must keep parseable numbers.
            H001.ReadOnly = True
            H056I.ReadOnly = True
            H057I.ReadOnly = True
            H058I.ReadOnly = True
            H059I.ReadOnly = True
            H060I.ReadOnly = True

            ' Selecting the whole content on focus lets the user overwrite a value by typing,
            ' without clearing it first.
            H001.Attributes.Add("onfocus", "this.select();")
            H05601.Attributes.Add("onfocus", "this.select();")
            H05701.Attributes.Add("onfocus", "this.select();")
            H05801.Attributes.Add("onfocus", "this.select();")
            H05901.Attributes.Add("onfocus", "this.select();")
            H06001.Attributes.Add("onfocus", "this.select();")
            H01001.Attributes.Add("onfocus", "this.select();")
            H05602.Attributes.Add("onfocus", "this.select();")
            H05702.Attributes.Add("onfocus", "this.select();")
            H05802.Attributes.Add("onfocus", "this.select();")
            H05902.Attributes.Add("onfocus", "this.select();")
            H06002.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H05603.Attributes.Add("onfocus", "this.select();")
            H05703.Attributes.Add("onfocus", "this.select();")
            H05803.Attributes.Add("onfocus", "this.select();")
            H05903.Attributes.Add("onfocus", "this.select();")
            H06003.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H05604.Attributes.Add("onfocus", "this.select();")
            H05704.Attributes.Add("onfocus", "this.select();")
            H05804.Attributes.Add("onfocus", "this.select();")
            H05904.Attributes.Add("onfocus", "this.select();")
            H06004.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H056I.Attributes.Add("onfocus", "this.select();")
            H057I.Attributes.Add("onfocus", "this.select();")
            H058I.Attributes.Add("onfocus", "this.select();")
            H059I.Attributes.Add("onfocus", "this.select();")
            H060I.Attributes.Add("onfocus", "this.select();")

            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' cm.GetWareki receives the year as yyyyMMdd text, and its result starts the title.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(医療分･不均一賦課)"

            ' Zero-padded codes: prefecture 5 shows as "05" and insurer 12 as "012". Gamen_Set
            ' overwrites both when the row exists.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The padded text goes unquoted into the condition, so "TCD = 05" is compared as a
            ' number.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")


            ' The Boolean result is not used here; a failure has already been shown by Data_Set's
            ' alert.
            Call Data_Set()

            ' Looks two levels deep for a visible, editable TextBox. Exit For leaves only the
            ' inner loop, so each top-level container may issue its own Focus call, and the last
            ' call is the one the page keeps.
            For Each child As Object In Me.Page.Controls
                For Each child2 As Object In child.Controls
                    ' The type is matched by its full name. AndAlso keeps the late-bound Visible
                    ' and ReadOnly lookups away from controls that lack them.
                    If child2.GetType().ToString() = "System.Web.UI.WebControls.TextBox" AndAlso (child2.Visible = True And child2.ReadOnly = False) Then
                        child2.Focus()
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub
    '--------------------------------------------------------------------------------
    '　機能：データセット処理
    '　引数：なし
    '　戻値：True=正常終了、False=異常終了
    '--------------------------------------------------------------------------------
    Private Function Data_Set() As Boolean
        Dim Rs As OdbcDataReader = Nothing
        Dim SQL As String = ""
        ' This overload opens and closes its own connection for the first page load. The overload
        ' below runs on the caller's open connection and transaction.
        Dim DB_KOKUHO As New OdbcDbIf
        ' blnDataSet stays False unless the query, the screen fill and the cleanup all finish.
        Dim blnDataSet As Boolean = False
        SQL = Sql_Select_Set()
        Try
            'データベースをオープン
            DB_KOKUHO.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)

            Rs = DB_KOKUHO.ExecuteSql2(SQL, -1)
            ' With no row, the boxes stay empty and gupdchk(1) keeps its session value. A later
            ' UPDATE then matches nothing, and Data_Update raises the other-user message.
            If Rs.HasRows Then
                ' Only the first row returned is shown.
                Rs.Read()
                Call Gamen_Set(Rs) '画面表示
            End If
            DB_KOKUHO.Disconnect()
            Rs.Dispose()  'データセット変数の後始末
            blnDataSet = True
        Catch ex As Exception
            ' Rs is still Nothing when the query itself failed, hence the check before Dispose.
            If Rs IsNot Nothing Then Rs.Dispose()
            DB_KOKUHO.Disconnect()
            Call JMsgBox("Data_Set", ex.Message)
        End Try

        Return blnDataSet

    End Function
    '--------------------------------------------------------------------------------
    '　機能：データセット処理
    '　引数：なし
    '　戻値：True=正常終了、False=異常終了
    '--------------------------------------------------------------------------------
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        ' Works on the caller's connection and leaves it open. Errors are logged and rethrown so
        ' 登録ボタン_Click can roll back the whole save.
        Dim Rs As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim blnDataSet As Boolean = False
        Dim strMessage As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        SQL = Sql_Select_Set()
        Try
            Rs = db.ExecuteSql2(SQL, -1)
            If Rs.HasRows Then
                Rs.Read()
                Call Gamen_Set(Rs) '画面表示
            End If
            Rs.Dispose()  'データセット変数の後始末
            blnDataSet = True
        Catch ex As Exception
            ' The log entry combines the client address, the browser name and version, the user
            ' ID, the page name and the method name with the exception's source and message.
            Dim userHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser() & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, userHostAddress, browser, guserid, "基021F2続画", strMessage, ex.Source, ex.Message))
            Throw ex
        End Try

        Return blnDataSet

    End Function

    '--------------------------------------------------------------------------------
    '　機能：データ更新処理
    '　引数：なし
    '　戻値：True=正常終了、False=異常終了
    '--------------------------------------------------------------------------------
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean

        Dim SQL As String = ""

        Dim blnDataUpdate As Boolean = False

        Dim strMessage As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim dtNow As DateTime = DateTime.Now
        ' The new token is the 19-character date-time text plus the millisecond count, cut to 20
        ' characters. Only the millisecond's first digit stays, so 7 ms and 734 ms both end in
        ' "7".
        gupdchk(0) = dtNow.ToString("yyyy/MM/dd HH:mm:ss") & dtNow.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            SQL = Sql_Update_Set_01() '更新用SQL取得
            ' The UPDATE also matches UPDCHK against gupdchk(1). Zero affected rows means the row
            ' was changed or removed since it was read, and the thrown message tells the user
            ' another user has processed it.
            If (db.ExecuteSql5(SQL, -1) = 0) Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            Else
                ' Slot 1 moves to the value just written, so the session token matches the row for
                ' the next save. 登録ボタン_Click restores the old value if the transaction rolls back.
                gupdchk(1) = gupdchk(0)
                Session("UpdChk") = gupdchk
            End If

            blnDataUpdate = True

        Catch ex As Exception
            Dim userHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser() & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, userHostAddress, browser, guserid, "基021F2続画", strMessage, ex.Source, ex.Message))
            Throw ex
        End Try
        Return blnDataUpdate
    End Function

    '--------------------------------------------------------------------------------
    '　機能：データチェック処理
    '　引数：なし
    '　戻値：True=正常終了、False=異常終了
    '--------------------------------------------------------------------------------
    Private Function Data_Check() As Boolean
        ' Check sequence against ClsCheck: set the key fields, call ERRW削, 基021F2続CHK(0) and
        ' ERR作(1) in that order, then ask Exist whether CHERR holds a K1F2001 row with 正誤 '×'.
        Dim check As Boolean = False
        Dim DB_Check As New ClsCheck
        DB_Check.Open()
        DB_Check.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        DB_Check.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        DB_Check.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        DB_Check.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        DB_Check.gdiv = gdiv
        Dim focusObj As TextBox = Nothing
        Try
            ' K001MK is cleared first, so a passing check removes an earlier "ERR" mark.
            K001MK.Text = ""
            focusObj = Nothing

            DB_Check.ERRW削()
            DB_Check.基021F2続CHK(0)
            DB_Check.ERR作(1)
            ' A match marks K001MK with "ERR" and puts the cursor on H001.
            If DB_Check.Exist(1, "K1F2001", "CHERR", "ERRCD", "正誤='×' ") Then
                K001MK.Text = "ERR"
                If focusObj Is Nothing Then
                    focusObj = H001
                End If
            End If
            If Not focusObj Is Nothing Then
                focusObj.Focus()
            End If
            ' gskbn1 = "K" is saved into Session("Param") before the print window is requested, so
            ' later requests in this session see it.
            pm.gskbn1 = "K"
            Session("Param") = pm
            '自動チェック時
            Call Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")
            ' The error-print window is opened whether or not errors were found. check becomes
            ' True only when every step above succeeds.
            check = True
        Catch ex As Exception
            ' On failure the alert is shown and Exit Function returns False; Finally still closes
            ' ClsCheck.
            Call JMsgBox("Data_Check", ex.Message)
            Exit Function
        Finally
            DB_Check.Close()
        End Try
        Return check
    End Function

    '--------------------------------------------------------------------------------
    '　機能：データセット用SQL取得
    '　引数：なし
    '　戻値：SQL文字列
    '--------------------------------------------------------------------------------
    Private Function Sql_Select_Set() As String
        ' Every column gets a tb1_ alias that Gamen_Set reads by name. A column added here must
        ' also be added there and in Sql_Update_Set_01.
        Dim wstrSQL As String = ""
        wstrSQL = "select "
        wstrSQL = wstrSQL & " tb1.年度 as tb1_年度"
        wstrSQL = wstrSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        wstrSQL = wstrSQL & ",tb1.保険者番号 as tb1_保険者番号"
        wstrSQL = wstrSQL & ",tb1.H01001 as tb1_H01001"
        wstrSQL = wstrSQL & ",tb1.H01002 as tb1_H01002"
        wstrSQL = wstrSQL & ",tb1.H01003 as tb1_H01003"
        wstrSQL = wstrSQL & ",tb1.H01004 as tb1_H01004"
        wstrSQL = wstrSQL & ",tb1.H05601 as tb1_H05601"
        wstrSQL = wstrSQL & ",tb1.H05602 as tb1_H05602"
        wstrSQL = wstrSQL & ",tb1.H05603 as tb1_H05603"
        wstrSQL = wstrSQL & ",tb1.H05604 as tb1_H05604"
        wstrSQL = wstrSQL & ",tb1.H05701 as tb1_H05701"
        wstrSQL = wstrSQL & ",tb1.H05702 as tb1_H05702"
        wstrSQL = wstrSQL & ",tb1.H05703 as tb1_H05703"
        wstrSQL = wstrSQL & ",tb1.H05704 as tb1_H05704"
        wstrSQL = wstrSQL & ",tb1.H05801 as tb1_H05801"
        wstrSQL = wstrSQL & ",tb1.H05802 as tb1_H05802"
        wstrSQL = wstrSQL & ",tb1.H05803 as tb1_H05803"
        wstrSQL = wstrSQL & ",tb1.H05804 as tb1_H05804"
        wstrSQL = wstrSQL & ",tb1.H05901 as tb1_H05901"
        wstrSQL = wstrSQL & ",tb1.H05902 as tb1_H05902"
        wstrSQL = wstrSQL & ",tb1.H05903 as tb1_H05903"
        wstrSQL = wstrSQL & ",tb1.H05904 as tb1_H05904"
        wstrSQL = wstrSQL & ",tb1.H06001 as tb1_H06001"
        wstrSQL = wstrSQL & ",tb1.H06002 as tb1_H06002"
        wstrSQL = wstrSQL & ",tb1.H06003 as tb1_H06003"
        wstrSQL = wstrSQL & ",tb1.H06004 as tb1_H06004"
        wstrSQL = wstrSQL & ",tb1.H001 as tb1_H001"
        wstrSQL = wstrSQL & ",tb1.H056I as tb1_H056I"
        wstrSQL = wstrSQL & ",tb1.H057I as tb1_H057I"
        wstrSQL = wstrSQL & ",tb1.H058I as tb1_H058I"
        wstrSQL = wstrSQL & ",tb1.H059I as tb1_H059I"
        wstrSQL = wstrSQL & ",tb1.H060I as tb1_H060I"
        wstrSQL = wstrSQL & ",tb1.省令8条 as tb1_省令8条"
        wstrSQL = wstrSQL & ",tb1.UPDCHK as tb1_UPDCHK"
        wstrSQL = wstrSQL & " from 様式21HF2N as tb1"
        ' The year is quoted text from VB's default Date-to-String conversion, and both codes are
        ' bare numbers. Sql_Update_Set_01 builds the same condition, so both statements address
        ' the same row.
        wstrSQL = wstrSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & " and " & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        wstrSQL = wstrSQL & ";"

        Return wstrSQL
    End Function

    '--------------------------------------------------------------------------------
    '　機能：画面表示処理
    '　引数：追加用SQL文字列作成
    '　戻値：True=正常終了、False=異常終了
    '--------------------------------------------------------------------------------
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean
        ' IIf evaluates both branches, so the format call also runs for a null column and its
        ' result is discarded. Null numbers show "0", and H001 is formatted without grouping, so
        ' 1234 shows as "1234".
        H001.Text = IIf(IsDBNull(Rd("tb1_H001")) = False, String.Format("{0:0}", Rd("tb1_H001")), "0")
        ' The text columns H01001 to H01004 show an empty string when null, instead of "0".
        H01001.Text = IIf(IsDBNull(Rd("tb1_H01001")) = False, Rd("tb1_H01001"), "")
        ' Grouped format: 1234567 shows as "1,234,567" and 0 as "0". Sql_Update_Set_01 parses the
        ' separators back out.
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
        ' Codes from the row replace the ones set in Page_Load and keep the same padding, so 5
        ' becomes "05".
        TCD.Text = IIf(IsDBNull(Rd("tb1_都道府県番号")) = False, String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        HCD.Text = IIf(IsDBNull(Rd("tb1_保険者番号")) = False, String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        算定省令.Text = IIf(IsDBNull(Rd("tb1_省令8条")) = False, Rd("tb1_省令8条"), "")
        ' Slot 0 is cleared and slot 1 takes the row's UPDCHK, which the next UPDATE must still
        ' find. Storing the array in the session lets it survive until the register postback.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")
        Session("UpdChk") = gupdchk
        ' Returns True whenever it completes; read errors surface as exceptions inside Data_Set.
        Return True
    End Function

    '--------------------------------------------------------------------------------
    '　機能：登録前チェック処理
    '　引数：なし
    '　戻値：True=正常、False=異常
    '--------------------------------------------------------------------------------
    Private Function Gamen_Check() As Boolean
        ' Only the first invalid box is recorded for focus, but every box is still checked and
        ' normalized, so all invalid boxes are reset to "0" in one pass.
        Dim errFlag As Boolean = False
        Dim errObj As TextBox = Nothing
        ' The free-text boxes H01001 to H01004 are only cut to their MaxLength by cm.StrCut; they
        ' are not otherwise validated.
        H01001.Text = cm.StrCut(H01001.Text, H01001.MaxLength)

        ' Full-width input is narrowed before Decimal.TryParse, so "１２３４５" is accepted and shown as
        ' "12,345". The "##0" format rounds to a whole number, so "1234.6" becomes "1,235".
        H05601.Text = StrConv(H05601.Text, VbStrConv.Narrow)
        ' NumberStyles.Any with the current culture accepts separators, signs, parentheses and
        ' currency symbols. An empty box fails the parse, so it counts as an error and becomes
        ' "0".
        If Not Decimal.TryParse(H05601.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05601.Text = "0"
            ' errFlag guards errObj so that focus lands on the earliest failing box in this order.
            If errFlag = False Then
                errFlag = True
                errObj = H05601
            End If
        Else
            ' Valid input is rewritten in the same display format that Gamen_Set produces, so
            ' Sql_Update_Set_01 can parse it back.
            H05601.Text = String.Format("{0:###,###,###,##0}", CDec(H05601.Text))
        End If

        H05701.Text = StrConv(H05701.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05701.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05701
            End If
        Else
            H05701.Text = String.Format("{0:###,###,###,##0}", CDec(H05701.Text))
        End If

        H05801.Text = StrConv(H05801.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05801.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05801
            End If
        Else
            H05801.Text = String.Format("{0:###,###,###,##0}", CDec(H05801.Text))
        End If

        H05901.Text = StrConv(H05901.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05901.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05901
            End If
        Else
            H05901.Text = String.Format("{0:###,###,###,##0}", CDec(H05901.Text))
        End If

        H06001.Text = StrConv(H06001.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H06001.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06001.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H06001
            End If
        Else
            H06001.Text = String.Format("{0:###,###,###,##0}", CDec(H06001.Text))
        End If

        ' The same pattern repeats for the boxes ending in 02, 03 and 04: the text box is cut to
        ' length, then each amount is narrowed, parsed and normalized.
        H01002.Text = cm.StrCut(H01002.Text, H01002.MaxLength)

        H05602.Text = StrConv(H05602.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05602.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05602.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05602
            End If
        Else
            H05602.Text = String.Format("{0:###,###,###,##0}", CDec(H05602.Text))
        End If

        H05702.Text = StrConv(H05702.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05702.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05702
            End If
        Else
            H05702.Text = String.Format("{0:###,###,###,##0}", CDec(H05702.Text))
        End If

        H05802.Text = StrConv(H05802.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05802.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05802
            End If
        Else
            H05802.Text = String.Format("{0:###,###,###,##0}", CDec(H05802.Text))
        End If

        H05902.Text = StrConv(H05902.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05902.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05902
            End If
        Else
            H05902.Text = String.Format("{0:###,###,###,##0}", CDec(H05902.Text))
        End If

        H06002.Text = StrConv(H06002.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H06002.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06002.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H06002
            End If
        Else
            H06002.Text = String.Format("{0:###,###,###,##0}", CDec(H06002.Text))
        End If

        H01003.Text = cm.StrCut(H01003.Text, H01003.MaxLength)

        H05603.Text = StrConv(H05603.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05603.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05603.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05603
            End If
        Else
            H05603.Text = String.Format("{0:###,###,###,##0}", CDec(H05603.Text))
        End If

        H05703.Text = StrConv(H05703.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05703.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05703
            End If
        Else
            H05703.Text = String.Format("{0:###,###,###,##0}", CDec(H05703.Text))
        End If

        H05803.Text = StrConv(H05803.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05803.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05803
            End If
        Else
            H05803.Text = String.Format("{0:###,###,###,##0}", CDec(H05803.Text))
        End If

        H05903.Text = StrConv(H05903.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05903.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05903
            End If
        Else
            H05903.Text = String.Format("{0:###,###,###,##0}", CDec(H05903.Text))
        End If

        H06003.Text = StrConv(H06003.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H06003.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06003.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H06003
            End If
        Else
            H06003.Text = String.Format("{0:###,###,###,##0}", CDec(H06003.Text))
        End If

        H01004.Text = cm.StrCut(H01004.Text, H01004.MaxLength)

        H05604.Text = StrConv(H05604.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05604.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05604.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05604
            End If
        Else
            H05604.Text = String.Format("{0:###,###,###,##0}", CDec(H05604.Text))
        End If

        H05704.Text = StrConv(H05704.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05704.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05704
            End If
        Else
            H05704.Text = String.Format("{0:###,###,###,##0}", CDec(H05704.Text))
        End If

        H05804.Text = StrConv(H05804.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05804.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05804
            End If
        Else
            H05804.Text = String.Format("{0:###,###,###,##0}", CDec(H05804.Text))
        End If

        H05904.Text = StrConv(H05904.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05904.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H05904
            End If
        Else
            H05904.Text = String.Format("{0:###,###,###,##0}", CDec(H05904.Text))
        End If

        H06004.Text = StrConv(H06004.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(H06004.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06004.Text = "0"
            If errFlag = False Then
                errFlag = True
                errObj = H06004
            End If
        Else
            H06004.Text = String.Format("{0:###,###,###,##0}", CDec(H06004.Text))
        End If

        ' Any failure stops here with one alert and focus on the first bad box, and nothing is
        ' written to the database.
        If errFlag = True Then
            Call JMsgBox("データチェック", "入力内容を確認して下さい。")
            errObj.Focus()
            Return False
        End If

        ' True lets 登録ボタン_Click proceed. The read-only H001 and H056I to H060I boxes are not
        ' checked here.
        Return True
    End Function

    '--------------------------------------------------------------------------------
    '　機能：更新SQL文字列作成処理(１行目)
    '　引数：なし
    '　戻値：Update文字列
    '--------------------------------------------------------------------------------
    Private Function Sql_Update_Set_01() As String

        ' Builds one UPDATE for the whole row. Numeric boxes are parsed back from their display
        ' text, so "1,234,567" is written as 1234567.
        Dim wstrSQL As String = "UPDATE 様式21HF2N SET "
        ' Decimal.Parse uses the default Number style and the current culture, which accept the
        ' group separators added by Gamen_Set and Gamen_Check. Text that does not parse throws,
        ' and Data_Update logs and rethrows it.
        wstrSQL = wstrSQL & " H001 =  " & Decimal.Parse(H001.Text).ToString
        wstrSQL = wstrSQL & ",H05601 =  " & Decimal.Parse(H05601.Text).ToString
        wstrSQL = wstrSQL & ",H05701 =  " & Decimal.Parse(H05701.Text).ToString
        wstrSQL = wstrSQL & ",H05801 =  " & Decimal.Parse(H05801.Text).ToString
        wstrSQL = wstrSQL & ",H05901 =  " & Decimal.Parse(H05901.Text).ToString
        wstrSQL = wstrSQL & ",H06001 =  " & Decimal.Parse(H06001.Text).ToString
        ' Free-text values pass through cm.SanitizeSQL and are wrapped in single quotes.
        wstrSQL = wstrSQL & ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        wstrSQL = wstrSQL & ",H05602 =  " & Decimal.Parse(H05602.Text).ToString
        wstrSQL = wstrSQL & ",H05702 =  " & Decimal.Parse(H05702.Text).ToString
        wstrSQL = wstrSQL & ",H05802 =  " & Decimal.Parse(H05802.Text).ToString
        wstrSQL = wstrSQL & ",H05902 =  " & Decimal.Parse(H05902.Text).ToString
        wstrSQL = wstrSQL & ",H06002 =  " & Decimal.Parse(H06002.Text).ToString
        wstrSQL = wstrSQL & ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        wstrSQL = wstrSQL & ",H05603 =  " & Decimal.Parse(H05603.Text).ToString
        wstrSQL = wstrSQL & ",H05703 =  " & Decimal.Parse(H05703.Text).ToString
        wstrSQL = wstrSQL & ",H05803 =  " & Decimal.Parse(H05803.Text).ToString
        wstrSQL = wstrSQL & ",H05903 =  " & Decimal.Parse(H05903.Text).ToString
        wstrSQL = wstrSQL & ",H06003 =  " & Decimal.Parse(H06003.Text).ToString
        wstrSQL = wstrSQL & ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        wstrSQL = wstrSQL & ",H05604 =  " & Decimal.Parse(H05604.Text).ToString
        wstrSQL = wstrSQL & ",H05704 =  " & Decimal.Parse(H05704.Text).ToString
        wstrSQL = wstrSQL & ",H05804 =  " & Decimal.Parse(H05804.Text).ToString
        wstrSQL = wstrSQL & ",H05904 =  " & Decimal.Parse(H05904.Text).ToString
        wstrSQL = wstrSQL & ",H06004 =  " & Decimal.Parse(H06004.Text).ToString
        wstrSQL = wstrSQL & ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        wstrSQL = wstrSQL & ",H056I =  " & Decimal.Parse(H056I.Text).ToString
        wstrSQL = wstrSQL & ",H057I =  " & Decimal.Parse(H057I.Text).ToString
        wstrSQL = wstrSQL & ",H058I =  " & Decimal.Parse(H058I.Text).ToString
        wstrSQL = wstrSQL & ",H059I =  " & Decimal.Parse(H059I.Text).ToString
        wstrSQL = wstrSQL & ",H060I =  " & Decimal.Parse(H060I.Text).ToString
        ' The codes are written from the screen; Gamen_Set filled those boxes from the row itself.
        wstrSQL = wstrSQL & ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        wstrSQL = wstrSQL & ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        wstrSQL = wstrSQL & ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' The row gets the new token from gupdchk(0), which Data_Update sets just before building
        ' this statement.
        wstrSQL = wstrSQL & ",UPDCHK = '" & gupdchk(0) & "'"
        wstrSQL = wstrSQL & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " & " and " & " 都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & " and " & " 保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' Matching the old token from gupdchk(1) makes the UPDATE affect no row if someone else
        ' saved after the read.
        wstrSQL = wstrSQL & " AND UPDCHK = '" & gupdchk(1) & "';"

        Return wstrSQL
    End Function

    Protected Sub ﾁｪｯｸボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ﾁｪｯｸボタン.Click
        ' The Boolean result is not used, because Data_Check reports its own errors.
        Call Data_Check()
    End Sub

    Protected Sub 登録ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 登録ボタン.Click
        ' Every database step of a save shares this one connection and transaction.
        Dim DB_KOKUHO As New OdbcDbIf

        ' Nine slots match gupdchk, so the copies below cover every slot.
        Dim updchk_bak(8) As String
        Dim strMessage As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        '入力データチェック
        If Gamen_Check() = False Then Exit Sub

        ' Snapshot of the tokens before Data_Update advances them in the session, so a rollback
        ' can put them back.
        Array.Copy(gupdchk, updchk_bak, 9)
        Try
            DB_KOKUHO.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            DB_KOKUHO.BeginTransaction()

            'データベース更新
            Data_Update(DB_KOKUHO)

            ' ClsKousin runs 基021F2続更(0) on the same connection, so its work commits or rolls back
            ' together with the UPDATE.
            Dim kou As New ClsKousin(DB_KOKUHO)
            kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Call kou.基021F2続更(0)

            'データセット処理
            Data_Set(DB_KOKUHO) '画面表示

            ' The commit comes only after the reload, which refreshes the boxes and puts the
            ' committed token into gupdchk(1). Clearing OnClientClick afterwards records the save
            ' for 戻るボタン_Click.
            DB_KOKUHO.CommitTransaction()
            戻るボタン.OnClientClick = ""
            'メッセージ表示
            Call JMsgBox("データ登録", "入力したデータを登録しました。")

            戻るボタン.Focus()

        Catch ex As Exception
            ' Restoring the snapshot returns slot 1 to the token still in the database after the
            ' rollback. Slot 0 is then cleared and the session copy is replaced.
            Array.Copy(updchk_bak, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk

            'ROLLBACK
            DB_KOKUHO.RollbackTransaction()

            ' The failure is logged with the same fields as in Data_Update and shown to the user.
            ' Finally disconnects on both the success and the failure path.
            Dim userHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser() & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, userHostAddress, browser, guserid, "基021F2続画", strMessage, ex.Source, ex.Message))
            Call JMsgBox(strMessage, ex.Message)
            Exit Sub
        Finally
            'クローズ処理
            DB_KOKUHO.Disconnect()
        End Try

    End Sub

    Protected Sub 仕様ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 仕様ボタン.Click
        ' The four-digit year of gﾈﾝﾄﾞ picks the file name, so each year needs its own PDF under
        ' that name.
        Call Window_Open("PDF/K020102FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub

    Protected Sub 戻るボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 戻るボタン.Click
        ' In view-only mode this redirect ends the response, so neither ClsKan nor the usage log
        ' runs.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If
        ' OnClientClick is empty only after a successful save on this page, and the value persists
        ' across postbacks in view state. In that case ClsKan.基S画 is called and the exit is logged
        ' normally; otherwise the exit is logged as a cancel.
        If 戻るボタン.OnClientClick = "" Then
            Dim kan As New ClsKan
            Call kan.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－１号附表（その２）続き）", "")
        Else
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－１号附表（その２）続き）（キャンセル）", "")
        End If
        ' An empty gmenu falls back to the default menu page.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    Private Sub Window_Open(ByVal pName As String, Optional pTitle As String = "印刷画面")
        ' A random five-digit suffix gives each registration its own key, since
        ' RegisterStartupScript ignores a second script with a key already used in the same
        ' response. Two calls can still draw the same number.
        Dim pKey As Integer = New Random().Next(99999)
        ' pName and pTitle are inserted into the script unescaped; every caller shown passes fixed
        ' text.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" + pKey.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub
    ''' <summary>
    ''' メッセージボックス表示
    ''' </summary>
    ''' <param name="pMsg1"></param>
    ''' <param name="pMsg2"></param>
    ''' <remarks>js communocateting symbols to be escaped.
    ''' \r\nはJS上改行コードになってしまう。
    ''' it can though using "\n". \n works on jquery. \r is not available.</remarks>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and both quote characters are removed so the message cannot end the
        ' single-quoted JavaScript string. pMsg1 is inserted as given.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' Because the key "Mess1" is fixed, a second call in the same response is ignored and only
        ' the first message appears.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub
End Class
