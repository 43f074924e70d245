' Shows one yearly record from table 様式3H, chosen by fiscal year, prefecture number and insurer
' number, in a web form, then checks it, saves it or copies values into it. Page_Load takes the
' keys from the Session("Param") structure, fills the headings and fields once through Data_Set
' and Gamen_Set, and locks the form when pm.gLock is 1. Saving goes through Gamen_Check, then
' Data_Update(db), ClsKousin and Data_Set(db), all in one transaction. The session array "UpdChk"
' carries the row's UPDCHK stamp between requests, so an update only succeeds if nobody changed
' the row since it was read. The copy button and Data_Check fill fields and error marks without
' writing to the table.
Option Strict Off
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class 基03画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Page-level copies of the session parameters, refilled on every request in Page_Load. They
    ''' give the key values used in every SQL string and lookup.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' A Date whose year is the fiscal year. It is used both in WHERE clauses, through implicit
    ''' string conversion, and as "yyyy" for the PDF name.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date '　 {年度]
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String
    ''' <summary>
    ''' Optimistic-lock stamps, also kept in Session("UpdChk"). Slot 1 holds the UPDCHK value last
    ''' read from the row. Slot 0 holds the new stamp an update writes. The shown code only touches
    ''' slots 0 to 2.
    ''' </summary>
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced by the session copy on each request. Data_Check changes gskbn1 in it and writes it
    ''' back to the session.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Response.Redirect ends the request, so the lines below run only when a session parameter
        ' exists.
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
        ' Builds a key from fixed-width parts. For example, year 2020, month 2020/05, prefecture
        ' 13, insurer 5 and div 1 give "2020" & "202005" & "13" & "005" & "01" =
        ' "20202020051300501".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        ' Restores the stamps saved by an earlier request, so a postback compares against the
        ' UPDCHK read when the form was filled.
        If Session("UpdChk") IsNot Nothing Then
            gupdchk = CType(Session("UpdChk"), String())
        End If
        ' Runs only on first display. On postbacks, ViewState keeps the field text, the button
        ' settings and any cleared OnClientClick.
        If IsPostBack = False Then

            ' The browser confirm returns false when the user cancels, and that stops the
            ' postback. 戻るボタン_Click later treats an empty OnClientClick as "data was registered".
            Me.戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            Me.転記ボタン.OnClientClick = "return confirm('「様式第２－５号」より「交付申請額」・「様式第２」より「市町村情報」の転記を行いますか？');"

            ' A locked record hides every control that could change data and drops the back
            ' confirmation. 戻るボタン_Click then redirects straight to the menu.
            If pm.gLock = 1 Then
                Me.登録ボタン.Visible = False
                Me.ﾁｪｯｸボタン.Visible = False

                Me.転記ボタン.Visible = False

                Me.Label2.Visible = False
                Me.戻るボタン.OnClientClick = ""
            End If

            ' These three amounts are display-only. H037 is recalculated by the copy button, and
            ' the update statement still writes all three back from their text.
            H034.ReadOnly = True
            H035.ReadOnly = True
            H037.ReadOnly = True

            '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            H011.Attributes.Add("onfocus", "this.select();")
            ' The onfocus handlers, here and below, select the whole box content on entry, so
            ' typing replaces the old value.
            H012A.Attributes.Add("onfocus", "this.select();")
            H013.Attributes.Add("onfocus", "this.select();")


            H017.Attributes.Add("onfocus", "this.select();")
            H018.Attributes.Add("onfocus", "this.select();")
            H019.Attributes.Add("onfocus", "this.select();")
            H020.Attributes.Add("onfocus", "this.select();")
            H021.Attributes.Add("onfocus", "this.select();")

            H031.Attributes.Add("onfocus", "this.select();")
            H034.Attributes.Add("onfocus", "this.select();")
            H035.Attributes.Add("onfocus", "this.select();")
            H036.Attributes.Add("onfocus", "this.select();")
            H037.Attributes.Add("onfocus", "this.select();")
            '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------

            If gﾈﾝﾄﾞ = "2019/01/01" Then
                見出し.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) + "年度　国民健康保険保険基盤安定負担金に関する事業実績報告書"
                見出し2.Text = "国民健康保険法第７２条の４第２項の規定に基づき交付を受けた" + cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) + "年度国民健康保険保険基盤安定負担金"
                'ワンオフだよ.
            Else
                見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　国民健康保険保険基盤安定負担金に関する事業実績報告書"
                見出し2.Text = "国民健康保険法第７２条の４第２項の規定に基づき交付を受けた" + cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度国民健康保険保険基盤安定負担金"
            End If

            見出し3.Text = "に関する事業実績につき報告します。"
            都道府県番号.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            保険者番号.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & 都道府県番号.Text, "")
            保険者名.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & 保険者番号.Text, "")

            ' Loads the saved row into the fields. If no row exists, the fields keep their
            ' design-time text.
            Data_Set()
            ' Focuses the first visible, editable TextBox among the children of each top-level
            ' control. Exit For leaves only the inner loop, so the search goes on into the next
            ' top-level control.
            For Each ctl As Object In Me.Page.Controls
                For Each ctl2 As Object In ctl.Controls
                    If ctl2.GetType().ToString() = "System.Web.UI.WebControls.TextBox" AndAlso (ctl2.Visible = True And ctl2.ReadOnly = False) Then
                        ctl2.Focus()
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Standalone read with its own connection. Errors are shown as an alert instead of thrown, and
    ''' the function then returns False.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim myAdapter As Odbc.OdbcDataAdapter = Nothing
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim msg As String = ""
        Dim db As New OdbcDbIf
        ' Assigning to the function name sets the return value. It stays False unless the Try
        ' block reaches its end.
        Data_Set = False
        strSQL = Sql_Select_Set()
        Try
            'データベースに接続
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            '帳票用データ取得
            myReader = db.ExecuteSql2(strSQL, -1)

            ' Only the first row is used. The WHERE clause selects by the full key of year,
            ' prefecture and insurer.
            If (myReader.HasRows) Then
                'データあり（１件）
                myReader.Read()
                'データをフォームに設定
                Gamen_Set(myReader)
            Else

            End If

            'データベースから切断
            db.Disconnect()
            ' The reader is disposed after Disconnect here, and before it in the error path.
            myReader.Dispose()

            Data_Set = True
        Catch ex As Exception
            ' myReader is still Nothing if ExecuteSql2 failed, so it is checked before Dispose.
            If myReader IsNot Nothing Then myReader.Dispose()
            db.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Reads through the caller's open connection, so it sees rows updated earlier in the same
    ''' transaction. It logs and rethrows, so the caller can roll back.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim myAdapter As Odbc.OdbcDataAdapter = Nothing
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Data_Set = False
        ' The current method's name is captured for the error log line.
        Dim strAppName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        strSQL = Sql_Select_Set()
        Try
            '帳票用データ取得
            myReader = db.ExecuteSql2(strSQL, -1)
            ' Gamen_Set also refreshes the UPDCHK stamp in gupdchk(1) from the reloaded row.
            If (myReader.HasRows) Then
                'データあり（１件）
                myReader.Read()
                'データをフォームに設定
                Gamen_Set(myReader)
            Else
            End If
            myReader.Dispose()
            Data_Set = True
            ' Exit Function keeps the True return value set on the previous line.
            Exit Function
        Catch ex As Exception
            Dim strClientIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite((String.Format(cm.ErrorLogMessageFormat, strClientIP, strBrowser, guserid, "基03画", strAppName, ex.Source, ex.Message)))
            ' Rethrowing sends the failure to 登録ボタン_Click, which rolls back the whole save.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Standalone update with its own connection and transaction. A stale stamp or any error rolls
    ''' back and shows an alert.
    ''' </summary>
    Private Function Data_Update() As Boolean
        Dim myAdapter As Odbc.OdbcDataAdapter = Nothing
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim msg As String = ""
        Dim db As New OdbcDbIf
        Dim isOpen As Boolean = False
        Data_Update = False
        Dim _dtNow As DateTime = DateTime.Now
        ' Stamp text is "yyyy/MM/dd HH:mm:ss" (19 characters) plus the milliseconds. For example,
        ' 10:20:30 and 456 ms give "2021/03/04 10:20:30456".
        gupdchk(0) = _dtNow.ToString("yyyy/MM/dd HH:mm:ss") & _dtNow.Millisecond
        ' Cutting to 20 characters keeps only the first millisecond digit, giving "2021/03/04
        ' 10:20:304" in that example. The text is always at least 20 characters long.
        gupdchk(0) = gupdchk(0).Substring(0, 20)
        Try
            'データベースに接続
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            isOpen = True
            'Beginトラン
            db.BeginTransaction()

            ' The UPDATE's WHERE clause requires the row's UPDCHK to still equal gupdchk(1).
            strSQL = Sql_Update_Set_01()

            ' データ件数取得
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                ' Zero affected rows means the stamp no longer matched, so the row is treated as
                ' changed by someone else.
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            'コミット
            db.CommitTransaction()
            'データベースから切断
            db.Disconnect()
            '読取時のUPDCHK更新
            gupdchk(1) = gupdchk(0)
            ' After the commit, the new stamp becomes the read stamp and is saved in the session.
            ' A second save in this session then matches the row.
            Session("UpdChk") = gupdchk
            Data_Update = True
        Catch ex As Exception
            ' Rollback and disconnect happen only if Connect succeeded.
            If isOpen Then
                db.RollbackTransaction()
                db.Disconnect()
            End If
            JMsgBox("Data_Updatet", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same update as above, but it runs inside the caller's transaction and leaves commit,
    ''' rollback and disconnect to the caller.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim myAdapter As Odbc.OdbcDataAdapter = Nothing
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Data_Update = False
        Dim strAppName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim _dtNow As DateTime = DateTime.Now
        ' A fresh 20-character stamp is computed the same way as in the standalone version.
        gupdchk(0) = _dtNow.ToString("yyyy/MM/dd HH:mm:ss") & _dtNow.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            strSQL = Sql_Update_Set_01()

            ' データ件数取得
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            '読取時のUPDCHK更新
            gupdchk(1) = gupdchk(0)
            ' The session now holds the new stamp. 登録ボタン_Click puts back the earlier stamps if a
            ' later step fails.
            Session("UpdChk") = gupdchk
            Data_Update = True
        Catch ex As Exception
            Dim strClientIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite((String.Format(cm.ErrorLogMessageFormat, strClientIP, strBrowser, guserid, "基03画", strAppName, ex.Source, ex.Message)))
            ' Rethrown so 登録ボタン_Click can roll back and report the error.
            Throw ex
        End Try
    End Function

#Region "Y2_Tenki"
    ''' <summary>
    ''' Fills the same fields as 転記ボタン_Click, keyed the same way. It leaves H036 unformatted and
    ''' does not recompute H037.
    ''' </summary>
    Private Function Y2_Tenki() As Boolean
        H017.Text = cm.Refer("様式1H", "H017", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        H018.Text = cm.Refer("様式1H", "H018", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        H019.Text = cm.Refer("様式1H", "H019", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        H020.Text = cm.Refer("様式1H", "H020", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        H021.Text = cm.Refer("様式1H", "H021", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        ' H036 takes column H074 of 様式24H and is read through Refer2, unlike the other fields.
        H036.Text = cm.Refer2("様式24H", "H074", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Runs the external check routine for this record, marks fields with "ERR" and opens the error
    ''' print page. It returns True unless an exception occurs.
    ''' </summary>
    Private Function Data_Check() As Boolean
        Dim blnReturn As Boolean = False
        Dim clsCheck As New ClsCheck
        ' The keys must be set after Open and before the check calls that use them. Close runs in
        ' Finally even when a check throws.
        clsCheck.Open()
        clsCheck.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        clsCheck.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        clsCheck.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        clsCheck.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        clsCheck.gdiv = gdiv

        Dim txtFocus As TextBox = Nothing
        Try
            Me.K0013MK.Text = ""
            Me.K0031MK.Text = ""
            Me.K0037MK.Text = ""
            txtFocus = Nothing
            ' The call order is fixed: delete, run 基03CHK, then ERR作. Exist then tests error codes
            ' written by these calls.
            clsCheck.ERRW削()
            clsCheck.基03CHK(0)
            clsCheck.ERR作(4)

            ' Each error code whose 正誤 is '×' sets one mark. Focus goes to the first flagged field
            ' in this order: H013, then H031.
            If clsCheck.Exist(1, "K070001", "CHERR", "ERRCD", "正誤 = '×' ") Then
                Me.K0013MK.Text = "ERR"
                If txtFocus Is Nothing Then
                    txtFocus = Me.H013
                End If
            End If
            If clsCheck.Exist(1, "K070002", "CHERR", "ERRCD", "正誤 = '×' ") Then
                Me.K0031MK.Text = "ERR"
                If txtFocus Is Nothing Then
                    txtFocus = Me.H031
                End If
            End If
            ' K070003 sets a mark but never moves focus.
            If clsCheck.Exist(1, "K070003", "CHERR", "ERRCD", "正誤 = '×' ") Then
                Me.K0037MK.Text = "ERR"
            End If
            If clsCheck.Exist(1, "K070004", "CHERR", "ERRCD", "正誤 = '×' ") Then
                Me.K0031MK.Text = "ERR"
                If txtFocus Is Nothing Then
                    txtFocus = Me.H031
                End If
            End If

            ' No focus call is made when no checked code failed.
            If Not txtFocus Is Nothing Then
                txtFocus.Focus()
            End If
            ' The changed parameter is written back to the session before the print window script
            ' is registered.
            pm.gskbn1 = "K"
            Session("Param") = pm
            ' The window opens on the client after this response, whether or not errors were
            ' found.
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")
            blnReturn = True

            Return blnReturn
        Catch ex As Exception
            JMsgBox("Data_Check", ex.Message)
        Finally
            ' Runs after the Return above, so the checker is closed on both success and failure.
            clsCheck.Close()
        End Try
        Return blnReturn
    End Function

    ''' <summary>
    ''' Builds the one-row SELECT. Each column gets a "tb1_" alias, and Gamen_Set reads the columns
    ''' by those exact names.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Sql_Select_Set = ""
        Sql_Select_Set = "select "
        Sql_Select_Set = Sql_Select_Set & " tb1.年度 as tb1_年度"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H011 as tb1_H011"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H012A as tb1_H012A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H013 as tb1_H013"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H016 as tb1_H016"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H017 as tb1_H017"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H018 as tb1_H018"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H019 as tb1_H019"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H020 as tb1_H020"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H021 as tb1_H021"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H036 as tb1_H036"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H031 as tb1_H031"
        Sql_Select_Set = Sql_Select_Set & ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.保険者番号 as tb1_保険者番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H034 as tb1_H034"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H035 as tb1_H035"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H037 as tb1_H037"
        Sql_Select_Set = Sql_Select_Set & ",tb1.省令8条 as tb1_省令8条"
        Sql_Select_Set = Sql_Select_Set & ",tb1.UPDCHK as tb1_UPDCHK"
        Sql_Select_Set = Sql_Select_Set & " from 様式3H as tb1"
        ' The year is inserted as the implicit string form of the Date, between quotes. The number
        ' keys are inserted unquoted.
        Sql_Select_Set = Sql_Select_Set & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        Sql_Select_Set = Sql_Select_Set & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        Sql_Select_Set = Sql_Select_Set & "  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        Sql_Select_Set = Sql_Select_Set & ";"
    End Function

    ''' <summary>
    ''' Copies reader columns to the controls. Text columns become "" when NULL. Amount and number
    ''' columns become "0" when NULL, and otherwise get formatted text.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As Odbc.OdbcDataReader) As Boolean
        H011.Text = IIf(IsDBNull(Rd.Item("tb1_H011")) = False, Rd.Item("tb1_H011"), "")
        H012A.Text = IIf(IsDBNull(Rd.Item("tb1_H012A")) = False, Rd.Item("tb1_H012A"), "")
        H013.Text = IIf(IsDBNull(Rd.Item("tb1_H013")) = False, Rd.Item("tb1_H013"), "")

        H017.Text = IIf(IsDBNull(Rd.Item("tb1_H017")) = False, Rd.Item("tb1_H017"), "")
        H018.Text = IIf(IsDBNull(Rd.Item("tb1_H018")) = False, Rd.Item("tb1_H018"), "")
        H019.Text = IIf(IsDBNull(Rd.Item("tb1_H019")) = False, Rd.Item("tb1_H019"), "")
        H020.Text = IIf(IsDBNull(Rd.Item("tb1_H020")) = False, Rd.Item("tb1_H020"), "")
        H021.Text = IIf(IsDBNull(Rd.Item("tb1_H021")) = False, Rd.Item("tb1_H021"), "")

        H031.Text = IIf(IsDBNull(Rd.Item("tb1_H031")) = False, Rd.Item("tb1_H031"), "")
        ' The format adds group separators and prints zero as "0". For example, 1234567 becomes
        ' "1,234,567".
        H034.Text = IIf(IsDBNull(Rd.Item("tb1_H034")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H034")), "0")
        H035.Text = IIf(IsDBNull(Rd.Item("tb1_H035")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H035")), "0")
        H036.Text = IIf(IsDBNull(Rd.Item("tb1_H036")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H036")), "0")
        H037.Text = IIf(IsDBNull(Rd.Item("tb1_H037")) = False, String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H037")), "0")

        都道府県番号.Text = IIf(IsDBNull(Rd.Item("tb1_都道府県番号")) = False, String.Format("{0:00}", Rd.Item("tb1_都道府県番号")), "0")
        保険者番号.Text = IIf(IsDBNull(Rd.Item("tb1_保険者番号")) = False, String.Format("{0:000}", Rd.Item("tb1_保険者番号")), "0")
        省令8条.Text = IIf(IsDBNull(Rd.Item("tb1_省令8条")) = False, Rd.Item("tb1_省令8条"), "")

        ' Clearing slot 0 and taking slot 1 from the row resets the lock stamps to what the
        ' database holds now.
        gupdchk(0) = ""
        gupdchk(1) = Rd.Item("tb1_UPDCHK")
        Session("UpdChk") = gupdchk
        Gamen_Set = True
    End Function

    ''' <summary>
    ''' Trims the text fields to their MaxLength and validates H036, the only field whose check can
    ''' fail. On failure it alerts, focuses that field and returns False.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        Dim blnResult As Boolean
        Dim blnError As Boolean = False
        Dim txtFocus As TextBox = Nothing

        H011.Text = cm.StrCut(H011.Text, H011.MaxLength)     '11_被保険者番号
        H012A.Text = cm.StrCut(H012A.Text, H012A.MaxLength)     '12_被保険者氏名
        H017.Text = cm.StrCut(H017.Text, H017.MaxLength)     '17青年6人以下の世帯の人数
        H018.Text = cm.StrCut(H018.Text, H018.MaxLength)     '17青年7人以上の世帯の人数
        H019.Text = cm.StrCut(H019.Text, H019.MaxLength)     '17壮年6人以下の世帯の人数
        H020.Text = cm.StrCut(H020.Text, H020.MaxLength)     '17壮年7人以上の世帯の人数
        H021.Text = cm.StrCut(H021.Text, H021.MaxLength)     '17寡婦世帯の人数
        '24内訳計画立案等に要する費用
        H036.Text = StrConv(H036.Text, VbStrConv.Narrow)
        ' StrConv Narrow above turns full-width digits into ASCII. NumberStyles.Any also accepts
        ' separators and signs, so "１２３４５" becomes "12345".
        If Not Decimal.TryParse(H036.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' Invalid input is replaced by 0 and marked as the field to focus.
            H036.Text = 0
            If Not blnError Then
                blnError = True
                txtFocus = H036
            End If
        Else
            ' Valid input is reformatted, so "12345" becomes "12,345".
            H036.Text = String.Format("{0:###,###,###,##0}", CDec(H036.Text))
        End If

        ' Only H036 can set blnError, so txtFocus is never Nothing here.
        If blnError = True Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            txtFocus.Focus()
            Gamen_Check = False
        Else
            Gamen_Check = True
        End If
    End Function

    ''' <summary>
    ''' Builds the guarded UPDATE. Text fields go through cm.SanitizeSQL and are quoted, and number
    ''' fields are parsed back from their display text.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Sql_Update_Set_01 = "UPDATE 様式3H SET "
        Sql_Update_Set_01 = Sql_Update_Set_01 & " H011 = '" & cm.SanitizeSQL(H011.Text) & "'" 'SQLインジェクション対応
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H012A = '" & cm.SanitizeSQL(H012A.Text) & "'" 'SQLインジェクション対応
        ' An empty H013, and likewise an empty H031 below, is written as NULL instead of ''.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H013 = " & IIf(H013.Text = "", "null", "'" & cm.SanitizeSQL(H013.Text) & "'")

        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H017 = '" & cm.SanitizeSQL(H017.Text) & "'" 'SQLインジェクション対応
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H018 = '" & cm.SanitizeSQL(H018.Text) & "'" 'SQLインジェクション対応
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H019 = '" & cm.SanitizeSQL(H019.Text) & "'" 'SQLインジェクション対応
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H020 = '" & cm.SanitizeSQL(H020.Text) & "'" 'SQLインジェクション対応
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H021 = '" & cm.SanitizeSQL(H021.Text) & "'" 'SQLインジェクション対応

        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H031 = " & IIf(H031.Text = "", "null", "'" & cm.SanitizeSQL(H031.Text) & "'")
        ' Decimal.Parse accepts the group separators added by the display format. For example,
        ' "1,234" is written as 1234.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H034 = " & " " & Decimal.Parse(H034.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H035 = " & " " & Decimal.Parse(H035.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H036 = " & " " & Decimal.Parse(H036.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H037 = " & " " & Decimal.Parse(H037.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",都道府県番号 = " & " " & Decimal.Parse(都道府県番号.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",保険者番号 = " & " " & Decimal.Parse(保険者番号.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",省令8条 = '" & cm.SanitizeSQL(省令8条.Text) & "'" 'SQLインジェクション対応
        ' Writes the new stamp from gupdchk(0), which the caller must set before building this
        ' string.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",UPDCHK = '" & gupdchk(0) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' "
        Sql_Update_Set_01 = Sql_Update_Set_01 & " and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & "  and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The row matches only if it still holds the stamp read earlier, which makes the
        ' optimistic-lock check work.
        Sql_Update_Set_01 = Sql_Update_Set_01 & " AND UPDCHK = '" & gupdchk(1) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ";"
    End Function

    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        Data_Check()
    End Sub

    ''' <summary>
    ''' Saves the form, then runs ClsKousin.基03更 and reloads the row, all in one transaction. Any
    ''' failure rolls everything back and restores the earlier stamps.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        Dim dbSql As New OdbcDbIf
        ' Snapshot of the stamps before the update. Data_Update and Data_Set overwrite them, and
        ' the catch block restores them.
        Dim upDateChk(2) As String
        Dim strAppName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' Invalid input stops here, before any connection is opened.
        If Gamen_Check() = False Then
            Exit Sub
        End If
        '更新チェック用
        upDateChk(0) = gupdchk(0)
        upDateChk(1) = gupdchk(1)
        upDateChk(2) = gupdchk(2)
        Try
            'データベースに接続
            dbSql.Connect("kokuho", "kokuho", "kokuho", -1)
            'Beginトラン
            dbSql.BeginTransaction()

            ' Its return value is not checked here. A stale row or database error arrives as an
            ' exception instead.
            Data_Update(dbSql)

            ' ClsKousin gets the same connection, so its work joins this transaction.
            Dim EM As New ClsKousin(dbSql)
            EM.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            EM.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            EM.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

            EM.基03更(0)

            ' Reloads the fields from the updated row and takes the new UPDCHK into gupdchk(1)
            ' before commit.
            Data_Set(dbSql)

            ' After commit, the back button's confirmation is cleared. 戻るボタン_Click then treats the
            ' screen as registered.
            dbSql.CommitTransaction()
            戻るボタン.OnClientClick = ""
            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()
        Catch ex As Exception
            ' Restores the pre-save stamps, so the session again matches the rolled-back row and a
            ' retry can succeed.
            gupdchk(0) = String.Empty
            gupdchk(1) = upDateChk(1)
            gupdchk(2) = upDateChk(2)
            Session("UpdChk") = gupdchk

            ' Rolls back the update and the ClsKousin work together.
            dbSql.RollbackTransaction()
            Dim strClientIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite((String.Format(cm.ErrorLogMessageFormat, strClientIP, strBrowser, guserid, "基03画", strAppName, ex.Source, ex.Message)))
            JMsgBox(strAppName, ex.Message)
        Finally
            ' Disconnect runs on both success and failure.
            dbSql.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' Copies values from 様式1H and 様式24H into the form without saving, then derives H037. The user
    ''' still has to press the register button.
    ''' </summary>
    Protected Sub 転記ボタン_Click(sender As Object, e As EventArgs) Handles 転記ボタン.Click
        Me.H017.Text = cm.Refer("様式1H", "H017", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        Me.H018.Text = cm.Refer("様式1H", "H018", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        Me.H019.Text = cm.Refer("様式1H", "H019", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        Me.H020.Text = cm.Refer("様式1H", "H020", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        Me.H021.Text = cm.Refer("様式1H", "H021", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        ' The value from 様式24H column H074 goes into H036 through the same display format as the
        ' other amounts.
        Me.H036.Text = String.Format("{0:###,###,###,##0}", cm.Refer2("様式24H", "H074", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""))
        ' H037 = H035 − H036. For example, "1,000,000" and "250,000" give "750,000". Both texts
        ' must parse as decimals.
        Me.H037.Text = String.Format("{0:###,###,###,##0}", Decimal.Subtract(Decimal.Parse(Me.H035.Text), Decimal.Parse(H036.Text)))

    End Sub

    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' Opens a PDF named after the fiscal year. For example, year 2020 gives
        ' "PDF/K070000_2020.pdf".
        Window_Open("PDF/K070000_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
    End Sub

    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' Locked records go straight back to the menu. Response.Redirect ends the request, so
        ' nothing below runs and no log is written.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick means a successful save happened on this screen. The completion
        ' calls and a normal log entry then run, and otherwise a cancel entry is logged.
        If 戻るボタン.OnClientClick = "" Then
            Dim clsKan As New ClsKan
            clsKan.基AN更新(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 1, 299)
            clsKan.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text(), "保険基盤", "入力処理（様式第７）", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text(), "保険基盤", "入力処理（様式第７）（キャンセル）", "")
        End If

        ' An empty gmenu falls back to the default menu page.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

#Region "Window_Open"
    ''' <summary>
    ''' Registers a startup script that opens pName in a new 900×750 window.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim r As New Random
        ' Each call uses a random key in the range 00000–99998, so several windows registered in
        ' one response do not replace each other.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & r.Next(99999).ToString("00000"), "<script type='text/javascript'>window.open('" & pName + "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")

    End Sub
#End Region

#Region "JMsgBox"
    ''' <summary>
    ''' Shows a browser alert with a title line and a message line on the next page render.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' CR, LF and both quote characters are removed from the message, so it fits inside the
        ' single-quoted JavaScript string.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The fixed key "Mess1" means only the first alert registered in a response is emitted.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub
#End Region
End Class
