' Loads one row of 様式7M for the year, prefecture number and insurer number held in the session's
' Param structure, shows it in text boxes, and lets the user copy values from other tables, run
' the error check and save. Saving uses a row token: Gamen_Set keeps the stored UPDCHK in
' gupdchk(1), the update writes a fresh timestamp from gupdchk(0) and matches only when UPDCHK
' still equals gupdchk(1). The gupdchk array is kept in Session("UpdChk") so the token survives
' postbacks. 登録ボタン_Click runs the update, the ClsKousin record and a reload in one transaction.
' The back button's OnClientClick text also serves as a saved/unsaved flag for 戻るボタン_Click.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Public Class 未07画
    Inherits System.Web.UI.Page

    '○共通クラス
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced on every load by the session copy; Data_Check writes gskbn1 back into it and stores
    ''' it in the session again.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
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
    ''' Token slots: index 0 is the new token to write, index 1 the token last read from the row,
    ''' index 2 is kept across a failed save; the code here touches only 0 to 2.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Response.Redirect with only a URL ends the response, so the copying below runs only when
        ' Param exists.
        If Session("Param") Is Nothing Then
            Response.Redirect("../VELDANIA/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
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
        ' Example: 年度 year 2023, 年月 May 2023, prefecture 7, insurer 12, div 3 give "2023" &
        ' "202305" & "07" & "012" & "03".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' Restores the token pair from the last load or save, so a postback compares against the
        ' row as this user last saw it.
        If Not (Session("UpdChk") Is Nothing) Then
            gupdchk = Session("UpdChk")
        End If

        ' Setup runs on the first request only; on postback the controls keep their state.
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ' In reference mode the edit buttons and the example label are hidden, and the leave
            ' confirmation is cleared, which 戻るボタン_Click also treats as the mode to redirect at
            ' once.
            If pm.gLock = 1 Then  ' 参照
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                転記ボタン.Visible = False
                Label2.Visible = False '操作例
                戻るボタン.OnClientClick = ""
            End If

            '自動計算項目
            M034.ReadOnly = True
            M035.ReadOnly = True
            M037.ReadOnly = True

            '転記項目
            都道府県番号.ReadOnly = True
            都道府県名.ReadOnly = True
            保険者番号.ReadOnly = True
            保険者名.ReadOnly = True
            省令8条.ReadOnly = True

            ' テキストフォーカス
            '-----------------------------
            M011.Attributes.Add("onfocus", "this.select();")
            ' Each listed box selects all its text on focus, so typing replaces the old value.
            M012.Attributes.Add("onfocus", "this.select();")
            M013.Attributes.Add("onfocus", "this.select();")
            M017.Attributes.Add("onfocus", "this.select();")
            M018.Attributes.Add("onfocus", "this.select();")
            M019.Attributes.Add("onfocus", "this.select();")
            M020.Attributes.Add("onfocus", "this.select();")
            M021.Attributes.Add("onfocus", "this.select();")
            M031.Attributes.Add("onfocus", "this.select();")
            M034.Attributes.Add("onfocus", "this.select();")
            M035.Attributes.Add("onfocus", "this.select();")
            M036.Attributes.Add("onfocus", "this.select();")
            M037.Attributes.Add("onfocus", "this.select();")
            都道府県番号.Attributes.Add("onfocus", "this.select();")
            都道府県名.Attributes.Add("onfocus", "this.select();")
            保険者番号.Attributes.Add("onfocus", "this.select();")
            保険者名.Attributes.Add("onfocus", "this.select();")
            省令8条.Attributes.Add("onfocus", "this.select();")

            ' Loads the row before the focus search, after the ReadOnly flags are set, so
            ' read-only boxes are skipped.
            Call Data_Set()

            '----------------------------
            'フォーカスを先頭の入力項目に設定
            Dim ctrl2, ctrl3
            ' Searches two levels of the control tree; Exit For leaves only the inner loop, so
            ' each top-level container can still pick its own first editable TextBox.
            For Each ctrl2 In Me.Page.Controls
                For Each ctrl3 In ctrl2.Controls
                    ' Matches the exact type name, so a control whose type derives from TextBox is
                    ' not chosen; ctrl3 is late-bound, so Visible and ReadOnly are read by name.
                    If ctrl3.GetType().ToString() = "System.Web.UI.WebControls.TextBox" _
                    AndAlso (ctrl3.Visible = True And ctrl3.ReadOnly = False) Then
                        ctrl3.Focus()
                        Exit For
                    End If
                Next
            Next

        End If
    End Sub

    ''' <summary>
    ''' Opens its own connection, reads at most one row and fills the screen; with no row the
    ''' controls and the token stay unchanged. On error it disconnects, shows an alert and returns
    ''' False.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Dim Rd As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim db As New OdbcDbIf                   'OdbcDbIfのインスタンス作成
        Dim ret As Boolean = False

        strSQL = Sql_Select_Set()

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            Rd = db.ExecuteSql2(strSQL, -1)

            If Rd.HasRows = True Then           'データがある場合（必ず１件のみ）
                Rd.Read()
                Call Gamen_Set(Rd)
            End If

            db.Disconnect()
            Rd.Dispose()

            ret = True
        Catch ex As Exception
            If Rd IsNot Nothing Then Rd.Dispose()
            db.Disconnect()
            Call JMsgBox("Data_Set", ex.Message)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Uses the caller's open connection and transaction, so it neither connects nor disconnects;
    ''' errors are logged and rethrown so the caller can roll back.
    ''' </summary>
    Private Function Data_Set(db As OdbcDbIf) As Boolean

        Dim Rd As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim ret As Boolean = False
        Dim thisMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        strSQL = Sql_Select_Set()

        Try
            Rd = db.ExecuteSql2(strSQL, -1)

            If Rd.HasRows = True Then           'データがある場合（必ず１件のみ）
                Rd.Read()
                Call Gamen_Set(Rd)
            End If

            Rd.Dispose()

            ret = True
        Catch ex As Exception
            Dim strIpAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strIpAddress, strBrowser,
                                       guserid, "未07画", thisMethod, ex.Source, ex.Message))
            Throw ex
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Stand-alone save with its own connection and transaction.
    ''' </summary>
    Private Function Data_Update() As Boolean
        Dim strSQL As String = ""
        Dim db As New OdbcDbIf      'OdbcDbIfのインスタンス作成
        Dim DB_CONNECT As Boolean = False
        Dim ret As Boolean = False

        Dim newDateTime As DateTime = DateTime.Now()
        ' The timestamp is 19 characters plus the unpadded millisecond: millisecond 457 gives text
        ' ending ":02457" cut to ":024", and millisecond 5 gives exactly 20 characters ending
        ' ":025".
        gupdchk(0) = newDateTime.ToString("yyyy/MM/dd HH:mm:ss") & newDateTime.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)       'データベース接続(INTEGRATEDSECURITY)
            DB_CONNECT = True

            '----------------------------------'
            ' トランザクション開始             '
            '----------------------------------'
            db.BeginTransaction()

            strSQL = Sql_Update_Set_01()    ' 様式7Mの更新
            ' The UPDATE also requires UPDCHK to equal gupdchk(1), so a zero result is reported as
            ' another user having changed the row, and the transaction is rolled back.
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            db.CommitTransaction()
            db.Disconnect()

            ' After commit the written token becomes the expected one, so the next save from this
            ' screen matches the row.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            ret = True
        Catch ex As Exception
            ' Rollback and disconnect happen only once Connect has succeeded.
            If DB_CONNECT = True Then
                '----------------------------------'
                ' ロールバック                     '
                '----------------------------------'
                db.RollbackTransaction()
                db.Disconnect()
            End If
            Call JMsgBox("Data_Update", ex.Message)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Transaction-free save used by 登録ボタン_Click; it stores the new token in the session before the
    ''' caller commits, and the caller restores the old pair if a later step fails.
    ''' </summary>
    Private Function Data_Update(db As OdbcDbIf) As Boolean
        Dim strSQL As String = ""
        Dim ret As Boolean = False
        Dim thisMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        Dim newDateTime As DateTime = DateTime.Now()
        gupdchk(0) = newDateTime.ToString("yyyy/MM/dd HH:mm:ss") & newDateTime.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            strSQL = Sql_Update_Set_01()    ' 様式7Mの更新
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            ret = True
        Catch ex As Exception
            Dim strIpAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strIpAddress, strBrowser,
                                       guserid, "未07画", thisMethod, ex.Source, ex.Message))
            Throw ex
        End Try

        Return ret
    End Function

    '---------------------------------------------------------------------------------------------------------
    Private Function Data_Check() As Boolean

        ' Checks the saved data through ClsCheck for this year, prefecture, insurer and div, marks
        ' failed items with "ERR", focuses the first failing input and opens the error print
        ' window.
        Dim blnret As Boolean = False

        Dim chk As New ClsCheck

        chk.Open()

        chk.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        chk.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        chk.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        chk.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        chk.gdiv = gdiv

        Dim pFocus As TextBox = Nothing

        Try

            ' Clears old marks first, so items that now pass lose their "ERR".
            M0013MK.Text = ""
            M0031MK.Text = ""
            M0037MK.Text = ""

            pFocus = Nothing

            ' These ClsCheck calls run in this order before the Exist lookups below read CHERR.
            chk.ERRW削()

            chk.未07CHK(0)

            chk.ERR作(4)
            ' The first failing code in the order checked takes the focus: EM07001 goes to M013,
            ' EM07002 or EM07004 to M031. If EM07002 and EM07001 both fail, M013 gets focus.
            If chk.Exist(1, "EM07001", "CHERR", "ERRCD", "正誤 = '×' ") = True Then
                M0013MK.Text = "ERR"
                If pFocus Is Nothing Then
                    pFocus = M013
                End If
            End If

            If chk.Exist(1, "EM07002", "CHERR", "ERRCD", "正誤 = '×' ") = True Then
                M0031MK.Text = "ERR"
                If pFocus Is Nothing Then
                    pFocus = M031
                End If
            End If

            ' M037 is read-only, so this code only sets the mark and moves no focus.
            If chk.Exist(1, "EM07003", "CHERR", "ERRCD", "正誤 = '×' ") = True Then
                M0037MK.Text = "ERR"
            End If

            If chk.Exist(1, "EM07004", "CHERR", "ERRCD", "正誤 = '×' ") = True Then
                M0031MK.Text = "ERR"
                If pFocus Is Nothing Then
                    pFocus = M031
                End If
            End If

            If Not pFocus Is Nothing Then pFocus.Focus()

            ' The print page is opened after the session copy of Param carries gskbn1 = "M".
            pm.gskbn1 = "M"
            Session("Param") = pm

            Call Window_Open("MPRINT.aspx?P=ERR1", "エラー印刷")  ''エラー印刷

            blnret = True
        Catch ex As Exception
            Call JMsgBox("Data_Check", ex.Message)
        Finally

            ' ClsCheck is closed whether the check succeeds or fails.
            chk.Close()

        End Try

        Return blnret
    End Function

    ''' <summary>
    ''' Each column is aliased with a tb1_ prefix; Gamen_Set reads values by these aliases, so a
    ''' renamed column must be changed in both places.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim strsql As String = ""

        strsql = "select "

        strsql += " tb1.年度 as tb1_年度"
        strsql += ",tb1.M011 as tb1_M011"
        strsql += ",tb1.M012 as tb1_M012"
        strsql += ",tb1.M013 as tb1_M013"
        strsql += ",tb1.M017 as tb1_M017"
        strsql += ",tb1.M018 as tb1_M018"
        strsql += ",tb1.M019 as tb1_M019"
        strsql += ",tb1.M020 as tb1_M020"
        strsql += ",tb1.M021 as tb1_M021"
        strsql += ",tb1.M036 as tb1_M036"
        strsql += ",tb1.M031 as tb1_M031"
        strsql += ",tb1.都道府県番号 as tb1_都道府県番号"
        strsql += ",tb1.保険者番号 as tb1_保険者番号"
        strsql += ",tb1.M034 as tb1_M034"
        strsql += ",tb1.M035 as tb1_M035"
        strsql += ",tb1.M037 as tb1_M037"
        strsql += ",tb1.省令8条 as tb1_省令8条"
        strsql += ",tb1.UPDCHK as tb1_UPDCHK"

        strsql += " from 様式7M as tb1"

        ' 年度 is inserted through VB's Date-to-String conversion inside quotes, the same way as in
        ' the update and copy queries; the two numbers go in bare.
        strsql += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " &
                   " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " &
                   " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ""

        strsql += ";"

        Return strsql
    End Function

    '---------------------------------------------------------------------------------------------------------
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        ' A NULL text column shows as an empty box.
        M011.Text = IIf(IsDBNull(Rd("tb1_M011")) = False, Rd("tb1_M011"), "")
        M012.Text = IIf(IsDBNull(Rd("tb1_M012")) = False, Rd("tb1_M012"), "")
        M013.Text = IIf(IsDBNull(Rd("tb1_M013")) = False, Rd("tb1_M013"), "")
        M017.Text = IIf(IsDBNull(Rd("tb1_M017")) = False, Rd("tb1_M017"), "")
        M018.Text = IIf(IsDBNull(Rd("tb1_M018")) = False, Rd("tb1_M018"), "")
        M019.Text = IIf(IsDBNull(Rd("tb1_M019")) = False, Rd("tb1_M019"), "")
        M020.Text = IIf(IsDBNull(Rd("tb1_M020")) = False, Rd("tb1_M020"), "")
        M021.Text = IIf(IsDBNull(Rd("tb1_M021")) = False, Rd("tb1_M021"), "")
        M031.Text = IIf(IsDBNull(Rd("tb1_M031")) = False, Rd("tb1_M031"), "")
        ' The amounts get group separators and a NULL shows as "0"; 1234567 shows as "1,234,567",
        ' and 0 shows as "0" because the last placeholder is a 0.
        M034.Text = IIf(IsDBNull(Rd("tb1_M034")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_M034")), "0")
        M035.Text = IIf(IsDBNull(Rd("tb1_M035")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_M035")), "0")
        M036.Text = IIf(IsDBNull(Rd("tb1_M036")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_M036")), "0")
        M037.Text = IIf(IsDBNull(Rd("tb1_M037")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_M037")), "0")

        '----------------------------
        '画面左上に年度とタイトルを表示する

        年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度"

        都道府県番号.Text = IIf(IsDBNull(Rd("tb1_都道府県番号")) = False, String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD=" & Decimal.Parse(都道府県番号.Text), "")
        保険者番号.Text = IIf(IsDBNull(Rd("tb1_保険者番号")) = False, String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        保険者名.Text = cm.Refer("保険者マスタ", "HNM", "TCD=" & Decimal.Parse(都道府県番号.Text) & " And HCD=" & Decimal.Parse(保険者番号.Text), "")
        省令8条.Text = cm.Refer("算定省令", "未就", "NENDO='" & gﾈﾝﾄﾞ & "' And TCD=" & Decimal.Parse(都道府県番号.Text) & " And HCD=" & Decimal.Parse(保険者番号.Text), "")
        見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度 国民健康保険未就学児均等割保険料負担金に関する事業実績報告書"

        ' A fresh load clears any pending new token and takes the row's UPDCHK as the value the
        ' next update must match.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")
        Session("UpdChk") = gupdchk

        Return True
    End Function

    ''' <summary>
    ''' Cuts the text items to each box's MaxLength and checks M036 only; the other amounts are
    ''' read-only. On a bad M036 it sets it to 0, shows an alert, focuses it and returns False, so
    ''' saving stops.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        Dim blnFlag As Boolean = False
        Dim pFocus As TextBox = Nothing

        M011.Text = cm.StrCut(M011.Text, M011.MaxLength)
        M012.Text = cm.StrCut(M012.Text, M012.MaxLength)
        M017.Text = cm.StrCut(M017.Text, M017.MaxLength)
        M018.Text = cm.StrCut(M018.Text, M018.MaxLength)
        M019.Text = cm.StrCut(M019.Text, M019.MaxLength)
        M020.Text = cm.StrCut(M020.Text, M020.MaxLength)
        M021.Text = cm.StrCut(M021.Text, M021.MaxLength)

        ' Turns full-width input into half-width, so "１，２００" becomes "1,200", which then parses
        ' and is shown again as "1,200".
        M036.Text = StrConv(M036.Text, VbStrConv.Narrow, 0)

        ' NumberStyles.Any with no provider parses with the current culture and accepts group
        ' separators, signs and currency symbols.
        If Not Decimal.TryParse(M036.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            M036.Text = 0
            If blnFlag = False Then
                blnFlag = True
                pFocus = M036
            End If
        Else
            M036.Text = String.Format("{0:###,###,###,##0}", CDec(M036.Text))
        End If

        If blnFlag = True Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            pFocus.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds the UPDATE from the screen. Text goes through SanitizeSQL in quotes, an empty M013 or
    ''' M031 is stored as null, and amounts are parsed back from their display text.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim strsql As String = "UPDATE 様式7M SET "

        strsql += " M011 = '" & cm.SanitizeSQL(M011.Text) & "'"
        strsql += ",M012 = '" & cm.SanitizeSQL(M012.Text) & "'"

        strsql += ",M013 = " & IIf(M013.Text = "", "null", "'" & cm.SanitizeSQL(M013.Text) & "'")

        strsql += ",M017 = '" & cm.SanitizeSQL(M017.Text) & "'"
        strsql += ",M018 = '" & cm.SanitizeSQL(M018.Text) & "'"
        strsql += ",M019 = '" & cm.SanitizeSQL(M019.Text) & "'"
        strsql += ",M020 = '" & cm.SanitizeSQL(M020.Text) & "'"
        strsql += ",M021 = '" & cm.SanitizeSQL(M021.Text) & "'"

        strsql += ",M031 = " & IIf(M031.Text = "", "null", "'" & cm.SanitizeSQL(M031.Text) & "'")

        ' Decimal.Parse accepts group separators, so "1,234,567" is written as 1234567.
        strsql += ",M034 =  " & Decimal.Parse(M034.Text).ToString()
        strsql += ",M035 =  " & Decimal.Parse(M035.Text).ToString()
        strsql += ",M036 =  " & Decimal.Parse(M036.Text).ToString()
        strsql += ",M037 =  " & Decimal.Parse(M037.Text).ToString()

        strsql += ",省令8条 = '" & cm.SanitizeSQL(省令8条.Text) & "'"

        ' SET writes the new token while the WHERE below needs the old one: if this screen loaded
        ' token A and another save has since written B, no row matches.
        strsql += ",UPDCHK = '" & gupdchk(0) & "'"

        strsql += "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " &
                   " and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " &
                   " and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ""

        strsql += " AND UPDCHK = '" & gupdchk(1) & "';"

        Return strsql
    End Function

    '---------------------------------------------------------------------------------------------------------
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click

        ' The check reads what is stored, so unsaved edits are not checked.
        Call Data_Check()

    End Sub

    ''' <summary>
    ''' Order: validate, keep the tokens, connect, begin, update, record through ClsKousin, reload
    ''' the row, commit. Clearing the leave confirmation marks the data as saved for 戻るボタン_Click.
    ''' Any failure restores the tokens, rolls back, logs and alerts.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        Dim db As New OdbcDbIf
        Dim bakupdchk() As String = {String.Empty, String.Empty, String.Empty}
        Dim thisMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        If Gamen_Check() = False Then  '項目チェック
            Exit Sub
        End If

        ' Kept before Data_Update overwrites slots 0 and 1, so a failure can put the old pair
        ' back.
        bakupdchk(0) = gupdchk(0)
        bakupdchk(1) = gupdchk(1)
        bakupdchk(2) = gupdchk(2)

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)       'データベース接続(INTEGRATEDSECURITY)

            '----------------------------------'
            ' トランザクション開始             '
            '----------------------------------'
            db.BeginTransaction()

            Call Data_Update(db)

            '収納管理表に記録
            Dim klog As New ClsKousin(db)
            klog.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            klog.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            klog.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            klog.未07更(0)

            ' Reloading inside the same transaction shows the stored, formatted values and sets
            ' gupdchk(1) to the token just written.
            Call Data_Set(db)

            '----------------------------------'
            ' コミット                         '
            '----------------------------------'
            db.CommitTransaction()

            戻るボタン.OnClientClick = ""

            Call JMsgBox("データ登録", "入力したデータを登録しました。")

            戻るボタン.Focus()

        Catch ex As Exception
            ' The pending token is dropped and the last good expected token is restored, so a
            ' retry is compared against the row as last read.
            gupdchk(0) = String.Empty
            gupdchk(1) = bakupdchk(1)
            gupdchk(2) = bakupdchk(2)
            Session("UpdChk") = gupdchk

            db.RollbackTransaction()

            'ログ
            Dim strIpAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strIpAddress, strBrowser,
                                       guserid, "未07画", thisMethod, ex.Source, ex.Message))
            JMsgBox(thisMethod, ex.Message)

            Exit Sub
        Finally
            'データベース切断
            db.Disconnect()
        End Try

    End Sub

    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click

        ' Opens "PDF/M070000_" followed by the four-digit year of 年度, plus ".pdf".
        Call Window_Open("PDF/M070000_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")

    End Sub

    ''' <summary>
    ''' Copies M017 to M021 from 様式2M and M036 from column M035 of 繰入金額, then recalculates M037;
    ''' nothing is saved until 登録.
    ''' </summary>
    Protected Sub 転記ボタン_Click(sender As Object, e As EventArgs) Handles 転記ボタン.Click

        M017.Text = cm.Refer("様式2M", "M017", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        M018.Text = cm.Refer("様式2M", "M018", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        M019.Text = cm.Refer("様式2M", "M019", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        M020.Text = cm.Refer("様式2M", "M020", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        M021.Text = cm.Refer("様式2M", "M021", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")

        M036.Text = String.Format("{0:###,###,###,##0}", cm.Refer2("繰入金額", "M035", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""))
        ' M037 is M035 minus M036: "500,000" and "120,000" give "380,000", and a negative result
        ' is shown with a leading minus.
        M037.Text = String.Format("{0:###,###,###,##0}", Decimal.Parse(M035.Text) - Decimal.Parse(M036.Text))

    End Sub

    ''' <summary>
    ''' In reference mode it redirects at once and the rest does not run.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        If pm.gLock = 1 Then  '参照モード
            ' An empty gmenu falls back to the fixed menu page.
            If gmenu = "" Then
                Response.Redirect("未menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick here means a save succeeded on this screen, since the cleared
        ' value is kept across postbacks; then the ClsMan updates run and a normal log entry is
        ' written, otherwise a cancellation entry.
        If 戻るボタン.OnClientClick = "" Then   ' 登録時
            Dim clsMan As New ClsMan
            clsMan.未AN更新(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 1, 299)
            clsMan.未S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1, 0, 1, 299)

            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "未就学児", "入力処理（様式第７）", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "未就学児", "入力処理（様式第７）（キャンセル）", "")
        End If

        If gmenu = "" Then
            Response.Redirect("未MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    ''' <summary>
    ''' A random key lets several windows be opened in one response; Next(99999) gives 0 to 99998,
    ''' so 42 becomes "Key00042".
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim myRandom As New Random
        Dim myKey As Integer = myRandom.Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & myKey.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and quote marks are removed from the message so it cannot end the JavaScript
        ' string early; the title is inserted unchanged.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The key is always "Mess1", and ASP.NET keeps only the first script registered with a
        ' given type and key, so one response shows at most one alert.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub

End Class
