' Loads, edits and saves one row of table 様式24HF02N, keyed by fiscal-year date, prefecture number
' and insurer number taken from the session parameter structure. On first load Page_Load copies
' those keys into page fields and prepares the text boxes. It then calls Data_Set, which runs the
' SELECT built by Sql_Select_Set and fills the boxes through Gamen_Set. The register button runs
' Gamen_Check to normalise the amounts, then runs Data_Update, a ClsKousin step and a reload
' through Data_Set(db) in one transaction. Concurrent edits are detected with a stamp kept in
' gupdchk and Session("UpdChk"): the UPDCHK value read by Gamen_Set must still match in
' Sql_Update_Set_01's WHERE clause, or the update is rejected. The check button runs ClsCheck and
' opens an error print window, and the back button logs the outcome and redirects to the calling
' screen.
Imports System
Imports System.Collections.Generic
Imports System.Collections
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.Odbc
Imports System.Reflection

''' <summary>
''' Page fields are rebuilt on every request, so values that must survive a postback live in
''' Session("Param"), Session("UpdChk") or control view state, and Page_Load reloads the fields from
''' the session each time.
''' </summary>
Public Class 基024F2続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Used only to identify the user in the error log lines and in the CyouLog_Put calls of the
    ''' back button.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Passed on to ClsCheck in Data_Check and used as the year-month part of gchkkey.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' The key value for column 年度 in both the SELECT and the UPDATE, and the source of the heading
    ''' era text and of the year in the specification PDF name.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    ''' <summary>
    ''' Redirect target of the back button; an empty value sends the user to the fixed menu page
    ''' instead.
    ''' </summary>
    Dim gmenu As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String

    '*********************************************************************************
    '機能：更新チェック用変数
    '
    '引数：NA
    '
    '戻値：NA
    '
    '備考：
    '
    '*********************************************************************************
    Dim gchkkey As String
    ''' <summary>
    ''' Nine slots, but this page reads and writes only index 0 (the new stamp about to be written
    ''' to UPDCHK) and index 1 (the UPDCHK value the row held when last read); the array is swapped
    ''' for the one in Session("UpdChk") when present, so both values survive postbacks.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}


    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct


    '*********************************************************************************
    '機能：ページロード
    '
    '引数：sender　：　呼び出し元デバッグ情報
    '      e       ：　イベント
    '
    '戻り値：なし
    '
    '機能：
    '
    '備考：
    '
    '*********************************************************************************
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ログインチェック 
        If Session("Param") Is Nothing Then
            ' Response.Redirect with one argument ends the response, so the lines below run only
            ' when a session structure exists.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' Every later read of keys and flags goes through this copy, and Data_Check writes its
            ' change back to Session("Param") so it outlives the request.
            pm = CType(Session("Param"), ClsCommon.Param_Struct)        '引数 1
        End If

        ' ユーザＩＤの取得
        guserid = pm.guserid
        '都道府県番号
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        '保険者番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        '年月
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        '年度
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        '区分
        gdiv = pm.gdiv
        '呼び出し元
        gmenu = pm.gmenu
        '画面遷移区分１
        gikbn1 = pm.gikbn1
        '画面遷移区分２
        gikbn2 = pm.gikbn2
        '画面遷移区分３
        gikbn3 = pm.gikbn3
        '削除指示区分１
        gskbn1 = pm.gskbn1
        '削除指示区分２
        gskbn2 = pm.gskbn2
        '削除指示区分３
        gskbn3 = pm.gskbn3

        ' Concatenates fixed-width pieces: four-digit year, six-digit year-month, then prefecture
        ' 7 as "07", insurer 12 as "012" and division 3 as "03", so each component occupies a
        ' known position in the key.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        '排他制御用キー取得
        If Not Session("UpdChk") Is Nothing Then
            ' Takes the stamps saved by Gamen_Set or the register handler on an earlier request;
            ' without this, a postback would start with empty stamps and the UPDATE's UPDCHK
            ' comparison would not match the stored row.
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' In the event a post back did not occure, setup defaults
        If Not IsPostBack Then

            '戻るボタンの制御
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' With gLock equal to 1 the screen is view-only: both buttons that run checks or
            ' writes are hidden and the back button leaves without the unsaved-data confirm.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            'Label
            NENDO.Visible = False
            ' These boxes are filled only from the database and are never validated by
            ' Gamen_Check, yet Sql_Update_Set_01 parses and writes them back, so they must always
            ' hold a number.
            H001.ReadOnly = True
            H056I.ReadOnly = True
            H066I.ReadOnly = True
            H057I.ReadOnly = True
            H058I.ReadOnly = True
            H059I.ReadOnly = True
            H060I.ReadOnly = True

            'イベント
            H001.Attributes.Add("onfocus", "this.select();")
            ' Selecting the whole text on focus lets a typed value replace the formatted number
            ' instead of being inserted into it.
            H01001.Attributes.Add("onfocus", "this.select();")
            H05601.Attributes.Add("onfocus", "this.select();")
            H06601.Attributes.Add("onfocus", "this.select();")
            H05701.Attributes.Add("onfocus", "this.select();")
            H05801.Attributes.Add("onfocus", "this.select();")
            H05901.Attributes.Add("onfocus", "this.select();")
            H06001.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H05602.Attributes.Add("onfocus", "this.select();")
            H06602.Attributes.Add("onfocus", "this.select();")
            H05702.Attributes.Add("onfocus", "this.select();")
            H05802.Attributes.Add("onfocus", "this.select();")
            H05902.Attributes.Add("onfocus", "this.select();")
            H06002.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H05603.Attributes.Add("onfocus", "this.select();")
            H06603.Attributes.Add("onfocus", "this.select();")
            H05703.Attributes.Add("onfocus", "this.select();")
            H05803.Attributes.Add("onfocus", "this.select();")
            H05903.Attributes.Add("onfocus", "this.select();")
            H06003.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H05604.Attributes.Add("onfocus", "this.select();")
            H06604.Attributes.Add("onfocus", "this.select();")
            H05704.Attributes.Add("onfocus", "this.select();")
            H05804.Attributes.Add("onfocus", "this.select();")
            H05904.Attributes.Add("onfocus", "this.select();")
            H06004.Attributes.Add("onfocus", "this.select();")
            H056I.Attributes.Add("onfocus", "this.select();")
            H066I.Attributes.Add("onfocus", "this.select();")
            H057I.Attributes.Add("onfocus", "this.select();")
            H058I.Attributes.Add("onfocus", "this.select();")
            H059I.Attributes.Add("onfocus", "this.select();")
            H060I.Attributes.Add("onfocus", "this.select();")

            '埋め込みデータ取得
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' The era year comes from cm.GetWareki applied to the fiscal date as yyyyMMdd,
            ' followed by the fixed form title.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表(子ども・子育て支援金分・不均一賦課)"
            ' Formats the keys as two and three digits, e.g. 7 becomes "07" and 12 becomes "012";
            ' Gamen_Set later overwrites both from the row when one exists.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' Name lookups use the padded code text just set, so TCD and HCD must be filled before
            ' these two lines.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " + HCD.Text, "")

            ' Runs after the key boxes are filled; its Boolean result is not used, because any
            ' failure has already been shown as an alert inside it.
            Data_Set()

            ' Set focus
            Dim clist As System.Collections.IEnumerator = Me.Page.Controls.GetEnumerator
            ' Walks the page's top-level controls and only their direct children, looking for the
            ' first visible editable text box in each container.
            Do While clist.MoveNext
                Dim cCheck As Object = clist.Current
                For Each cChild In cCheck.Controls
                    ' Exact type-name comparison, so controls derived from TextBox are not
                    ' matched; Exit For leaves only the inner loop, so later containers can call
                    ' Focus again.
                    If cChild.GetType.ToString = "System.Web.UI.WebControls.TextBox" Then
                        If cChild.Visible = True And cChild.ReadOnly = False Then
                            cChild.Focus()
                            Exit For
                        End If
                    End If
                Next
            Loop
        End If


    End Sub

    '*********************************************************************************
    '機能：登録データセット処理
    '       
    '引数：なし
    '
    '戻り値：なし
    '
    '機能：
    '
    '備考：
    '
    '*********************************************************************************
    Private Function Data_Set() As Boolean
        ' Version used on first load: it opens and closes its own connection and reports failure
        ' as an alert rather than throwing, so the page still renders.
        Dim Rd As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        Const ThisMethod As String = NameOf(Data_Set)

        Data_Set = False

        Dim db As New OdbcDbIf

        ' The SQL is built before the Try, from the key fields that Page_Load has already set.
        strSQL = Sql_Select_Set()

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            Rd = db.ExecuteSql2(strSQL, -1)
            ' With no matching row the boxes keep their markup values and gupdchk is not refreshed
            ' from the database.
            If Rd.HasRows Then
                Rd.Read()
                Gamen_Set(Rd)
            End If
            db.Disconnect()
            Rd.Dispose()

            Data_Set = True
        Catch ex As Exception
            ' The reader is disposed only if ExecuteSql2 got as far as returning one, and the
            ' connection is closed on both paths.
            If Rd IsNot Nothing Then Rd.Dispose()
            db.Disconnect()
            JMsgBox(ThisMethod, ex.Message)
        End Try
        Exit Function


    End Function

    '*********************************************************************************
    '機能：登録データセット処理
    '       
    '引数：なし
    '
    '戻り値：なし
    '
    '機能：
    '
    '備考：
    '
    '*********************************************************************************
    Private Function Data_Set(db As OdbcDbIf) As Boolean
        ' Version used inside the register transaction: it reuses the caller's connection, so it
        ' never connects or disconnects, and it logs then rethrows so the caller rolls back.
        Dim Rd As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        Data_Set = False

        Dim ThisMethod As String = MethodBase.GetCurrentMethod().Name

        strSQL = Sql_Select_Set()

        Try
            ' Re-reading after the UPDATE passes the newly written UPDCHK through Gamen_Set into
            ' gupdchk(1) and the session, ready for the next save.
            Rd = db.ExecuteSql2(strSQL, -1)
            If Rd.HasRows Then
                Rd.Read()
                Gamen_Set(Rd)
            End If
            Rd.Dispose()

            Data_Set = True
        Catch ex As Exception
            Dim UserHostAddress As String = HttpContext.Current.Request.UserHostAddress
            Dim UserAgent As String = Request.Browser.Browser & Request.Browser.Version
            Dim log As String = String.Format(cm.ErrorLogMessageFormat, UserHostAddress, UserAgent,
                                        guserid, "基024F2続画", ThisMethod, ex.Source, ex.Message)
            cm.LogWrite(log)
            ' The rethrow, not a return value, is how the caller learns of failure; Data_Set stays
            ' False only when this exception escapes.
            Throw ex

        End Try
        Exit Function


    End Function

    '*********************************************************************************
    '機能：データ更新処理
    '　　　
    '引数：なし
    '
    '戻り値：True=正常、False=エラー
    '
    '機能：
    '
    '備考：
    '
    '*********************************************************************************
    Private Function Data_Update(db As OdbcDbIf) As Boolean

        ' There is no path that returns False: success returns True, and every failure is logged
        ' and rethrown for the caller's rollback.
        Dim strSQL As String = ""
        Dim ThisMethod As String = MethodBase.GetCurrentMethod().Name

        ' Builds the new stamp from the 19-character date-time text followed by the millisecond
        ' count; with 45 ms the text ends "...:3045" and the cut to 20 characters keeps "...:304",
        ' one digit of the milliseconds.
        Dim dtNow As DateTime = DateTime.Now
        gupdchk(0) = dtNow.ToString("yyyy/MM/dd HH:mm:ss") & dtNow.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try

            ' The UPDATE writes gupdchk(0) and matches gupdchk(1), so the stamp must be set above
            ' before this string is built.
            strSQL = Sql_Update_Set_01()

            ' A result of 0 is treated as no row matching the key and stored stamp, and the
            ' transaction is abandoned with a message sending the user back to the menu.
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' On success the new stamp becomes the expected one and is saved to the session;
            ' Data_Set(db) then replaces it again with the value read back from the row.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            Data_Update = True
        Catch ex As Exception
            Dim UserHostAddress As String = HttpContext.Current.Request.UserHostAddress
            Dim UserAgent As String = Request.Browser.Browser & Request.Browser.Version
            Dim log As String = String.Format(cm.ErrorLogMessageFormat, UserHostAddress, UserAgent,
                                        guserid, "基024F2続画", ThisMethod, ex.Source, ex.Message)
            cm.LogWrite(log)
            Throw ex

        End Try
        Exit Function


    End Function

    '*********************************************************************************
    '機能：データチェック処理　（入力が可能になったチェックボタン押下時に有効）
    '       
    '引数：なし
    '
    '戻り値：なし
    '
    '機能：
    '
    '備考：
    '
    '*********************************************************************************
    Private Function Data_Check() As Boolean
        ' Runs ClsCheck for the current keys, marks K001MK when stored error rows exist, and
        ' always opens the error print window.
        Dim sMsg As String = ""
        Data_Check = False

        ' The check object is opened here and closed in Finally, so it is released even when a
        ' check step throws.
        Dim chk As New ClsCheck
        chk.Open()

        ' ClsCheck receives the same keys the page uses, so its checks apply to the same row that
        ' is shown.
        chk.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        chk.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        chk.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        chk.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        chk.gdiv = gdiv
        Dim errFocus As TextBox = Nothing

        Try
            ' Clears the error mark before checking, so a mark left from an earlier click does not
            ' survive a clean run.
            K001MK.Text = ""
            errFocus = Nothing
            ' The order is kept as given: ERRW削, then 基024F2続CHK(0), then ERR作(1), before the
            ' existence query reads the resulting rows.
            chk.ERRW削()
            chk.基024F2続CHK(0)
            chk.ERR作(1)
            ' Looks in K1F2001 for any row with 正誤='×'; finding one marks the screen with "ERR"
            ' and moves focus to H001.
            If chk.Exist(1, "K1F2001", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K001MK.Text = "ERR"
                If errFocus Is Nothing Then
                    errFocus = H001
                End If
            End If

            If Not errFocus Is Nothing Then errFocus.Focus()

            ' gskbn1 is changed on pm and the structure is saved back to Session("Param") before
            ' the print window opens, whatever the check outcome.
            pm.gskbn1 = "K"
            Session("Param") = pm
            ' The window opens on each successful run, including when no error rows were found.
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")

            Data_Check = True

        Catch ex As Exception
            ' Any exception from the check steps is shown as an alert and the function returns
            ' False; Finally still closes chk.
            JMsgBox(NameOf(Data_Check), ex.Message)
        Finally
            chk.Close()
        End Try
    End Function

    '*********************************************************************************
    '機能：登録データ取得SQL取得関数
    '       
    '引数：なし
    '
    '戻り値：なし
    '
    '機能：
    '
    '備考：
    '
    '*********************************************************************************
    Private Function Sql_Select_Set() As String
        ' Every column is aliased with a tb1_ prefix, and Gamen_Set reads the values by those
        ' alias names, so a new column must be added in both places.
        Sql_Select_Set = ""
        Sql_Select_Set = "select "
        Sql_Select_Set = Sql_Select_Set & " tb1.年度 as tb1_年度"
        Sql_Select_Set = Sql_Select_Set & ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.保険者番号 as tb1_保険者番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H001 as tb1_H001"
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
        Sql_Select_Set = Sql_Select_Set & ",tb1.H06601 as tb1_H06601"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H06602 as tb1_H06602"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H06603 as tb1_H06603"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H06604 as tb1_H06604"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H056I as tb1_H056I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H066I as tb1_H066I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H057I as tb1_H057I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H058I as tb1_H058I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H059I as tb1_H059I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H060I as tb1_H060I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.省令8条 as tb1_省令8条"
        Sql_Select_Set = Sql_Select_Set & ",tb1.UPDCHK as tb1_UPDCHK"
        Sql_Select_Set = Sql_Select_Set & " from 様式24HF02N as tb1"
        ' The fiscal date is joined through VB's default Date-to-String conversion inside quotes,
        ' while both numbers are joined unquoted with ToString.
        Sql_Select_Set = Sql_Select_Set & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and " & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        Sql_Select_Set = Sql_Select_Set & ";"

    End Function

    '*********************************************************************************
    '機能：取得データセット処理
    '      
    '引数  : Rd　　　　　：　データリーダー
    '    
    '戻り値：True:OK, False:NG
    '
    '機能：
    '
    '備考：
    '
    '*********************************************************************************

    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        'データセット
        H001.Text = IIf(Not IsDBNull(Rd("tb1_H001")), String.Format("{0:0}", Rd("tb1_H001")), "0")
        ' Text columns show an empty string for NULL; H001 above uses "{0:0}", so it has no group
        ' separators.
        H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")), Rd("tb1_H01001"), "")
        ' "###,###,###,##0" groups by thousands and its last 0 keeps zero visible, e.g. 1234567
        ' gives "1,234,567" and 0 gives "0"; IIf evaluates both branches, so the format also runs
        ' on DBNull and the result is discarded.
        H05601.Text = IIf(Not IsDBNull(Rd("tb1_H05601")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05601")), "0")
        H06601.Text = IIf(Not IsDBNull(Rd("tb1_H06601")), String.Format("{0:###,###,###,##0}", Rd("tb1_H06601")), "0")
        H05701.Text = IIf(Not IsDBNull(Rd("tb1_H05701")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05701")), "0")
        H05801.Text = IIf(Not IsDBNull(Rd("tb1_H05801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05801")), "0")
        H05901.Text = IIf(Not IsDBNull(Rd("tb1_H05901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05901")), "0")
        H06001.Text = IIf(Not IsDBNull(Rd("tb1_H06001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H06001")), "0")
        H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")), Rd("tb1_H01002"), "")
        H05602.Text = IIf(Not IsDBNull(Rd("tb1_H05602")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05602")), "0")
        H06602.Text = IIf(Not IsDBNull(Rd("tb1_H06602")), String.Format("{0:###,###,###,##0}", Rd("tb1_H06602")), "0")
        H05702.Text = IIf(Not IsDBNull(Rd("tb1_H05702")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05702")), "0")
        H05802.Text = IIf(Not IsDBNull(Rd("tb1_H05802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05802")), "0")
        H05902.Text = IIf(Not IsDBNull(Rd("tb1_H05902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05902")), "0")
        H06002.Text = IIf(Not IsDBNull(Rd("tb1_H06002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H06002")), "0")
        H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")), Rd("tb1_H01003"), "")
        H05603.Text = IIf(Not IsDBNull(Rd("tb1_H05603")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05603")), "0")
        H06603.Text = IIf(Not IsDBNull(Rd("tb1_H06603")), String.Format("{0:###,###,###,##0}", Rd("tb1_H06603")), "0")
        H05703.Text = IIf(Not IsDBNull(Rd("tb1_H05703")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05703")), "0")
        H05803.Text = IIf(Not IsDBNull(Rd("tb1_H05803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05803")), "0")
        H05903.Text = IIf(Not IsDBNull(Rd("tb1_H05903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05903")), "0")
        H06003.Text = IIf(Not IsDBNull(Rd("tb1_H06003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H06003")), "0")
        H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")), Rd("tb1_H01004"), "")
        H05604.Text = IIf(Not IsDBNull(Rd("tb1_H05604")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05604")), "0")
        H06604.Text = IIf(Not IsDBNull(Rd("tb1_H06604")), String.Format("{0:###,###,###,##0}", Rd("tb1_H06604")), "0")
        H05704.Text = IIf(Not IsDBNull(Rd("tb1_H05704")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05704")), "0")
        H05804.Text = IIf(Not IsDBNull(Rd("tb1_H05804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05804")), "0")
        H05904.Text = IIf(Not IsDBNull(Rd("tb1_H05904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05904")), "0")
        H06004.Text = IIf(Not IsDBNull(Rd("tb1_H06004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H06004")), "0")
        ' These read-only amounts are only displayed and passed through; Gamen_Check does not
        ' re-validate them.
        H056I.Text = IIf(Not IsDBNull(Rd("tb1_H056I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H056I")), "0")
        H066I.Text = IIf(Not IsDBNull(Rd("tb1_H066I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H066I")), "0")
        H057I.Text = IIf(Not IsDBNull(Rd("tb1_H057I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H057I")), "0")
        H058I.Text = IIf(Not IsDBNull(Rd("tb1_H058I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H058I")), "0")
        H059I.Text = IIf(Not IsDBNull(Rd("tb1_H059I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H059I")), "0")
        H060I.Text = IIf(Not IsDBNull(Rd("tb1_H060I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H060I")), "0")
        ' The key boxes are refreshed from the row, and Sql_Update_Set_01 later writes these same
        ' values back to the key columns.
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")

        ' After a read there is no pending stamp (index 0 empty), and index 1 holds the row's
        ' current UPDCHK, which the next UPDATE must match.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")
        Session("UpdChk") = gupdchk

        Return True

    End Function

    '*********************************************************************************
    '機能：画面内容チェック
    '
    '引数：なし
    ' 
    '戻り値：
    '
    '機能：
    '
    '備考：
    '*********************************************************************************
    Private Function Gamen_Check() As Boolean

        ' Normalises every editable amount box, trims the four text columns, and returns False
        ' after an alert when any amount does not parse; the read-only boxes are not touched.
        Gamen_Check = False
        Dim sMsg As String = ""
        Dim chk As Boolean = False
        Dim errFocus As TextBox = Nothing


        'データセット
        H01001.Text = cm.StrCut(H01001.Text, H01001.MaxLength)
        ' StrConv with Narrow turns full-width input into half-width, so "１２，０００" becomes "12,000"
        ' before parsing.
        H05601.Text = StrConv(H05601.Text, VbStrConv.Narrow, 0)
        ' NumberStyles.Any with the current culture accepts group separators, signs and decimals;
        ' only the success flag is used, and the value is converted again with CDec.
        If Decimal.TryParse(H05601.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' A failed entry is replaced by 0 (converted to "0"), so after the alert the box shows
            ' a value that Sql_Update_Set_01 can parse.
            H05601.Text = 0
            ' Only the first failing box is remembered, so focus goes to the earliest bad field in
            ' this order.
            If chk = False Then
                chk = True
                errFocus = H05601
            End If
        Else
            ' Re-formats to whole numbers with separators, e.g. "1234.6" becomes "1,235", so
            ' fractions never reach the UPDATE.
            H05601.Text = String.Format("{0:###,###,###,##0}", CDec(H05601.Text))
        End If
        H06601.Text = StrConv(H06601.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06601.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06601.Text = 0
            If chk = False Then
                chk = True
                errFocus = H06601
            End If
        Else
            H06601.Text = String.Format("{0:###,###,###,##0}", CDec(H06601.Text))
        End If
        H05701.Text = StrConv(H05701.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05701.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05701
            End If
        Else
            H05701.Text = String.Format("{0:###,###,###,##0}", CDec(H05701.Text))
        End If
        H05801.Text = StrConv(H05801.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05801.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05801
            End If
        Else
            H05801.Text = String.Format("{0:###,###,###,##0}", CDec(H05801.Text))
        End If
        H05901.Text = StrConv(H05901.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05901.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05901
            End If
        Else
            H05901.Text = String.Format("{0:###,###,###,##0}", CDec(H05901.Text))
        End If
        H06001.Text = StrConv(H06001.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06001.Text = 0
            If chk = False Then
                chk = True
                errFocus = H06001
            End If
        Else
            H06001.Text = String.Format("{0:###,###,###,##0}", CDec(H06001.Text))
        End If
        ' Rows 02, 03 and 04 repeat row 01's steps: one text column cut to length, then the same
        ' six amount columns.
        H01002.Text = cm.StrCut(H01002.Text, H01002.MaxLength)
        H05602.Text = StrConv(H05602.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05602.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05602.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05602
            End If
        Else
            H05602.Text = String.Format("{0:###,###,###,##0}", CDec(H05602.Text))
        End If
        H06602.Text = StrConv(H06602.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06602.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06602.Text = 0
            If chk = False Then
                chk = True
                errFocus = H06602
            End If
        Else
            H06602.Text = String.Format("{0:###,###,###,##0}", CDec(H06602.Text))
        End If
        H05702.Text = StrConv(H05702.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05702.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05702
            End If
        Else
            H05702.Text = String.Format("{0:###,###,###,##0}", CDec(H05702.Text))
        End If
        H05802.Text = StrConv(H05802.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05802.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05802
            End If
        Else
            H05802.Text = String.Format("{0:###,###,###,##0}", CDec(H05802.Text))
        End If
        H05902.Text = StrConv(H05902.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05902.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05902
            End If
        Else
            H05902.Text = String.Format("{0:###,###,###,##0}", CDec(H05902.Text))
        End If
        H06002.Text = StrConv(H06002.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06002.Text = 0
            If chk = False Then
                chk = True
                errFocus = H06002
            End If
        Else
            H06002.Text = String.Format("{0:###,###,###,##0}", CDec(H06002.Text))
        End If
        H01003.Text = cm.StrCut(H01003.Text, H01003.MaxLength)
        H05603.Text = StrConv(H05603.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05603.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05603.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05603
            End If
        Else
            H05603.Text = String.Format("{0:###,###,###,##0}", CDec(H05603.Text))
        End If
        H06603.Text = StrConv(H06603.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06603.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06603.Text = 0
            If chk = False Then
                chk = True
                errFocus = H06603
            End If
        Else
            H06603.Text = String.Format("{0:###,###,###,##0}", CDec(H06603.Text))
        End If
        H05703.Text = StrConv(H05703.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05703.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05703
            End If
        Else
            H05703.Text = String.Format("{0:###,###,###,##0}", CDec(H05703.Text))
        End If
        H05803.Text = StrConv(H05803.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05803.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05803
            End If
        Else
            H05803.Text = String.Format("{0:###,###,###,##0}", CDec(H05803.Text))
        End If
        H05903.Text = StrConv(H05903.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05903.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05903
            End If
        Else
            H05903.Text = String.Format("{0:###,###,###,##0}", CDec(H05903.Text))
        End If
        H06003.Text = StrConv(H06003.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06003.Text = 0
            If chk = False Then
                chk = True
                errFocus = H06003
            End If
        Else
            H06003.Text = String.Format("{0:###,###,###,##0}", CDec(H06003.Text))
        End If
        H01004.Text = cm.StrCut(H01004.Text, H01004.MaxLength)
        H05604.Text = StrConv(H05604.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05604.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05604.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05604
            End If
        Else
            H05604.Text = String.Format("{0:###,###,###,##0}", CDec(H05604.Text))
        End If
        H06604.Text = StrConv(H06604.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06604.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06604.Text = 0
            If chk = False Then
                chk = True
                errFocus = H06604
            End If
        Else
            H06604.Text = String.Format("{0:###,###,###,##0}", CDec(H06604.Text))
        End If
        H05704.Text = StrConv(H05704.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05704.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05704
            End If
        Else
            H05704.Text = String.Format("{0:###,###,###,##0}", CDec(H05704.Text))
        End If
        H05804.Text = StrConv(H05804.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05804.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05804
            End If
        Else
            H05804.Text = String.Format("{0:###,###,###,##0}", CDec(H05804.Text))
        End If
        H05904.Text = StrConv(H05904.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05904.Text = 0
            If chk = False Then
                chk = True
                errFocus = H05904
            End If
        Else
            H05904.Text = String.Format("{0:###,###,###,##0}", CDec(H05904.Text))
        End If
        H06004.Text = StrConv(H06004.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H06004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06004.Text = 0
            If chk = False Then
                chk = True
                errFocus = H06004
            End If
        Else
            H06004.Text = String.Format("{0:###,###,###,##0}", CDec(H06004.Text))
        End If

        ' A failure shows one alert and moves focus to the first bad box; returning False makes
        ' the register handler stop before connecting.
        If chk = True Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            errFocus.Focus()
        Else
            Gamen_Check = True
        End If

    End Function

    '*********************************************************************************
    '機能：更新・追加用SQL取得関数
    '       
    '引数：なし
    '
    '戻り値：なし
    '
    '機能：
    '
    '備考：
    '
    '*********************************************************************************
    Private Function Sql_Update_Set_01() As String
        ' Builds the UPDATE from the boxes exactly as Gamen_Check and Gamen_Set left them, so
        ' every numeric box must hold parseable text when this runs.
        Sql_Update_Set_01 = "UPDATE 様式24HF02N SET "
        ' Decimal.Parse with its default style accepts the group separators added by the
        ' formatting, so "12,345" is written as 12345.
        Sql_Update_Set_01 = Sql_Update_Set_01 & " H001 =  " & Decimal.Parse(H001.Text).ToString
        ' Text columns are quoted and passed through cm.SanitizeSQL; numeric columns are written
        ' unquoted.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05601 =  " & Decimal.Parse(H05601.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H06601 =  " & Decimal.Parse(H06601.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05701 =  " & Decimal.Parse(H05701.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05801 =  " & Decimal.Parse(H05801.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05901 =  " & Decimal.Parse(H05901.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H06001 =  " & Decimal.Parse(H06001.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05602 =  " & Decimal.Parse(H05602.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H06602 =  " & Decimal.Parse(H06602.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05702 =  " & Decimal.Parse(H05702.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05802 =  " & Decimal.Parse(H05802.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05902 =  " & Decimal.Parse(H05902.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H06002 =  " & Decimal.Parse(H06002.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05603 =  " & Decimal.Parse(H05603.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H06603 =  " & Decimal.Parse(H06603.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05703 =  " & Decimal.Parse(H05703.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05803 =  " & Decimal.Parse(H05803.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05903 =  " & Decimal.Parse(H05903.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H06003 =  " & Decimal.Parse(H06003.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05604 =  " & Decimal.Parse(H05604.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H06604 =  " & Decimal.Parse(H06604.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05704 =  " & Decimal.Parse(H05704.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05804 =  " & Decimal.Parse(H05804.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H05904 =  " & Decimal.Parse(H05904.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H06004 =  " & Decimal.Parse(H06004.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H056I =  " & Decimal.Parse(H056I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H066I =  " & Decimal.Parse(H066I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H057I =  " & Decimal.Parse(H057I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H058I =  " & Decimal.Parse(H058I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H059I =  " & Decimal.Parse(H059I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H060I =  " & Decimal.Parse(H060I.Text).ToString
        ' The key columns are written from TCD and HCD, which Gamen_Set filled from the same row,
        ' so they normally keep their stored values.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' The new stamp from Data_Update is written so the next save must present it.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",UPDCHK = '" & gupdchk(0) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " & " and " & " 都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and " & " 保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' Matching the stored UPDCHK in addition to the key turns a concurrent change into zero
        ' affected rows, which Data_Update treats as rejection.
        Sql_Update_Set_01 = Sql_Update_Set_01 & " AND UPDCHK = '" & gupdchk(1) & "';"

    End Function


    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        ' Its Boolean result is not used; Data_Check reports through the alert, the error mark and
        ' the print window.
        Call Data_Check()
    End Sub

    '*********************************************************************************
    '機能：登録ボタン処理
    '
    '引数  : sender   　　：　呼び出し元デバッグ情報
    '      : e      　　：　イベント      
    '
    '戻り値：True:OK, False:NG
    '
    '機能：
    '
    '備考：
    '
    '*********************************************************************************
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        ' Validates, saves inside one transaction, re-reads the row, and restores the stamps on
        ' any failure.
        Dim db As New OdbcDbIf
        Dim tmpupdchk(8) As String
        Dim ClsKousin As ClsKousin
        Dim ThisMethod As String = MethodBase.GetCurrentMethod().Name

        ' Returns before any connection is opened when an amount is invalid.
        If Not Gamen_Check() Then Return

        ' Keeps a copy of all nine stamp slots so a rolled-back attempt can put the session back
        ' as it was.
        Array.Copy(gupdchk, tmpupdchk, 9)

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            ' Data_Update, the ClsKousin step and the re-read share this transaction, so they
            ' commit or roll back together.
            db.BeginTransaction()

            ' The return value is not checked: failure reaches the catch as an exception.
            Data_Update(db)

            ' ClsKousin gets the same connection and the same three keys, so its work joins the
            ' transaction.
            ClsKousin = New ClsKousin(db)
            ClsKousin.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            ClsKousin.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ClsKousin.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            ClsKousin.基024F2続更(0)

            ' Re-reading inside the transaction refreshes the boxes and gupdchk(1) with the row as
            ' written, including any change from the ClsKousin step.
            Data_Set(db)

            db.CommitTransaction()
            戻るボタン.OnClientClick = ""
            ' Button.OnClientClick is kept in view state, so the empty value set just above lasts
            ' across postbacks and 戻るボタン_Click later takes its registered branch without the
            ' confirm.
            JMsgBox("データ登録", "入力したデータを登録しました。")

            戻るボタン.Focus()

        Catch ex As Exception
            ' Restores the pre-attempt stamps and clears index 0, so the next save compares
            ' against the UPDCHK that is still in the database.
            Array.Copy(tmpupdchk, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk

            ' Undoes the UPDATE and the ClsKousin work done on this connection.
            db.RollbackTransaction()

            Dim UserHostAddress As String = HttpContext.Current.Request.UserHostAddress
            Dim UserAgent As String = Request.Browser.Browser & Request.Browser.Version
            Dim log As String = String.Format(cm.ErrorLogMessageFormat, UserHostAddress, UserAgent,
                                        guserid, "基024F2続画", ThisMethod, ex.Source, ex.Message)
            cm.LogWrite(log)
            ' The rejection message from Data_Update reaches the user through this alert.
            JMsgBox(ThisMethod, ex.Message)
        Finally
            ' Disconnects on every path, including the early exits through exceptions.
            db.Disconnect()
        End Try
        Exit Sub
    End Sub

    '*********************************************************************************
    '機能：仕様ボタン処理
    '　　　計算式を表示します。
    '　　　計算式を PDF で用意して表示する機能です。
    '
    '引数： sender   　　：　呼び出し元デバッグ情報
    '      : e       　　：　イベント
    '
    '戻り値：True:OK, False:NG
    '
    '備考：
    '*********************************************************************************
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' The PDF name carries the four-digit year of the fiscal date, so each year needs its own
        ' file in the PDF folder.
        Window_Open("PDF/K020402FN_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
    End Sub

    '*********************************************************************************
    '機能:戻るボタン押下処理
    '
    '処理概要：コントロールテーブルの参照条件をセットし、呼び出し元画面に戻る
    '
    '引数:  sender   　　：　呼び出し元デバッグ情報
    '      : e       　　：　イベント
    '    
    '戻り値: なし
    '
    '機能：
    '*********************************************************************************
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' In view-only mode the redirect ends the response at once, so neither log call below
        ' runs.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If
        ' An empty OnClientClick here means the data was registered in this page's lifetime;
        ' otherwise the exit is logged as a cancel.
        If 戻るボタン.OnClientClick = "" Then
            Dim clsKann As New ClsKan
            ' Called only on the registered branch, with the three keys and the fixed arguments
            ' shown.
            clsKann.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)

            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text,
                            "保険基盤", "入力処理（様式２－４号附表（その２）続き）", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text,
                            "保険基盤", "入力処理（様式２－４号附表（その２）続き）（キャンセル）", "")
        End If
        ' With no caller recorded the user goes to the fixed menu; the Exit Sub keeps the redirect
        ' to gmenu from being reached.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
            Exit Sub
        End If
        Response.Redirect(gmenu)


    End Sub

    '*********************************************************************************
    '機能：ウインドウオープン
    '
    '引数： pName      : 　開く画面のアドレス
    '  :    pTitle     : 　開く画面のページタイトル
    '    
    '戻り値：なし
    '
    '備考：
    '*********************************************************************************
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' The random key keeps two popups registered in one response from sharing a key, since a
        ' second startup script with the same type and key would not be registered; keys run from
        ' 00000 to 99998.
        Dim Random As New Random
        Dim key = Random.Next(99999)
        ' The page address and title are placed into the script text as given.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & key.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    '*********************************************************************************
    '機能：メッセージボックス表示
    '
    '引数：pMsg1      : 　見出し
    '      pMsg2      : 　メッセージ内容
    '
    '戻り値：なし
    '
    '機能：
    '
    '備考：
    '*********************************************************************************
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        '改行文字（\r\n）、シングルクォーテーション（'）、ダブルクォーテーション（"）の削除
        '改行文字をスペースにすると、2行目以降の文字列がアラートメッセージに表示されない
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The fixed key "Mess1" means only the first alert registered in a request is emitted;
        ' later JMsgBox calls in the same request are ignored.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")

    End Sub

End Class
