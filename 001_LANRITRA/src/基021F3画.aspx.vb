' Shows one joined row from 様式21HF3 and 様式21HF32 on an ASP.NET page and writes edited amounts back
' to both tables. The row is chosen by the year, prefecture number and insurer number held in the
' session parameters. Page_Load copies those parameters into page fields, prepares the text boxes
' on the first request, and calls Data_Set, which runs the query from Sql_Select_Set and passes
' the reader to Gamen_Set. The register button runs Gamen_Check to normalize every amount box,
' then uses one transaction: Data_Update runs the two UPDATEs from Sql_Update_Set_01 and
' Sql_Update_Set_02, ClsKousin runs a follow-on step, and Data_Set(db) reloads the screen before
' commit. Concurrent edits are detected through the UPDCHK stamps held in gupdchk and
' Session("UpdChk"); any UPDATE that touches zero rows aborts the whole save.
Imports System.Data.Odbc
Public Class 基021F3画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Page-level copies of the session parameters. A new page instance is created for every
    ''' request, so these fields start empty each time and are filled again at the top of every
    ''' Page_Load before any handler runs.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' gﾈﾝﾄﾞ is the year key of the row: it goes into the WHERE clause of the SELECT and of both
    ''' UPDATEs, the heading, the specification PDF name, and the ClsKousin and ClsKan calls.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    ''' <summary>
    ''' Composite key string built in Page_Load from the year, year-month, prefecture, insurer and
    ''' gdiv values, each padded to a fixed width.
    ''' </summary>
    Dim gchkkey As String
    ''' <summary>
    ''' Concurrency stamps with nine slots. Index 0 holds the stamp being written by the current
    ''' save, index 1 the UPDCHK last read from 様式21HF3 and index 2 the UPDCHK last read from
    ''' 様式21HF32. The register handler copies all nine slots as one unit when it snapshots and
    ''' restores them.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}

    ''' <summary>
    ''' Shared helper instance used for master lookups, the era-year heading, SQL text sanitizing,
    ''' error-log formatting and writing, and the operation log.
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced on every load by the value stored in Session("Param"); the return handler also
    ''' reads its gLock member directly.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    ''' <summary>
    ''' Runs on every request. Session parameters are always reloaded into the page fields, but
    ''' screen setup and the database read happen only on the first request. Postbacks keep their
    ''' text box contents through ASP.NET state, so a postback does not overwrite the user's edits
    ''' with database values.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'ページロード

        Dim pCtl As Object

        ' Without a session parameter block the page cannot pick a row. Response.Redirect with one
        ' argument ends the response, so the field copies below never run with an empty structure.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        ' These copies must come first because every later step, including the SQL builders and
        ' the log calls, reads the page fields and not pm.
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
        ' Concatenates fixed-width parts: the four-digit year of gﾈﾝﾄﾞ, the six-digit year-month
        ' of gﾈﾝｹﾞﾂ, then the prefecture, insurer and gdiv numbers padded to 2, 3 and 2 digits.
        ' For example, prefecture 7, insurer 12 and gdiv 3 add the tail "0701203" after the twelve
        ' date digits.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        ' Restores the stamps from the previous request. Without this, a postback would see the
        ' nine empty strings from the field initializer, and the UPDATE WHERE clauses would
        ' compare UPDCHK against an empty string.
        If Session("UpdChk") IsNot Nothing Then
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' First request only. This sets the confirm prompt, the read-only and focus behavior, the
        ' headings and the database read. Postbacks rely on state that ASP.NET keeps between
        ' requests.
        If IsPostBack = False Then

            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' When pm.gLock is 1 the screen is view-only: the register button is hidden and the
            ' unsaved-data confirm on the return button is removed, so leaving gives no warning.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            '画面初期設定    

            年度.Visible = False

            入力フラグ.Visible = False

            入力フラグ.ReadOnly = True
            ' Every amount box starts locked here. Gamen_Set unlocks the H078xx–H080xx,
            ' H088xx–H090xx, H098xx–H100xx and H108xx–H110xx boxes when the entry flag is
            ' non-zero. H01001–H01004 are never unlocked in this class. The H071xx, H081xx, H091xx
            ' and H101xx boxes are not set in either place.
            H01001.ReadOnly = True
            H01002.ReadOnly = True
            H01003.ReadOnly = True
            H01004.ReadOnly = True
            H07801.ReadOnly = True
            H07901.ReadOnly = True
            H08001.ReadOnly = True
            H08801.ReadOnly = True
            H08901.ReadOnly = True
            H09001.ReadOnly = True
            H09801.ReadOnly = True
            H09901.ReadOnly = True
            H10001.ReadOnly = True
            H10801.ReadOnly = True
            H10901.ReadOnly = True
            H11001.ReadOnly = True
            H07802.ReadOnly = True
            H07902.ReadOnly = True
            H08002.ReadOnly = True
            H08802.ReadOnly = True
            H08902.ReadOnly = True
            H09002.ReadOnly = True
            H09802.ReadOnly = True
            H09902.ReadOnly = True
            H10002.ReadOnly = True
            H10802.ReadOnly = True
            H10902.ReadOnly = True
            H11002.ReadOnly = True
            H07803.ReadOnly = True
            H07903.ReadOnly = True
            H08003.ReadOnly = True
            H08803.ReadOnly = True
            H08903.ReadOnly = True
            H09003.ReadOnly = True
            H09803.ReadOnly = True
            H09903.ReadOnly = True
            H10003.ReadOnly = True
            H10803.ReadOnly = True
            H10903.ReadOnly = True
            H11003.ReadOnly = True
            H07804.ReadOnly = True
            H07904.ReadOnly = True
            H08004.ReadOnly = True
            H08804.ReadOnly = True
            H08904.ReadOnly = True
            H09004.ReadOnly = True
            H09804.ReadOnly = True
            H09904.ReadOnly = True
            H10004.ReadOnly = True
            H10804.ReadOnly = True
            H10904.ReadOnly = True
            H11004.ReadOnly = True

            ' Selecting the whole text on focus lets a typed value replace the existing formatted
            ' amount instead of being inserted into it.
            H07101.Attributes.Add("onfocus", "this.select();")
            H07801.Attributes.Add("onfocus", "this.select();")
            H07901.Attributes.Add("onfocus", "this.select();")
            H08001.Attributes.Add("onfocus", "this.select();")
            入力フラグ.Attributes.Add("onfocus", "this.select();")
            H08101.Attributes.Add("onfocus", "this.select();")
            H08801.Attributes.Add("onfocus", "this.select();")
            H08901.Attributes.Add("onfocus", "this.select();")
            H09001.Attributes.Add("onfocus", "this.select();")
            H01001.Attributes.Add("onfocus", "this.select();")
            H09101.Attributes.Add("onfocus", "this.select();")
            H09801.Attributes.Add("onfocus", "this.select();")
            H09901.Attributes.Add("onfocus", "this.select();")
            H10001.Attributes.Add("onfocus", "this.select();")
            H10101.Attributes.Add("onfocus", "this.select();")
            H10801.Attributes.Add("onfocus", "this.select();")
            H10901.Attributes.Add("onfocus", "this.select();")
            H11001.Attributes.Add("onfocus", "this.select();")
            H07102.Attributes.Add("onfocus", "this.select();")
            H07802.Attributes.Add("onfocus", "this.select();")
            H07902.Attributes.Add("onfocus", "this.select();")
            H08002.Attributes.Add("onfocus", "this.select();")
            H08102.Attributes.Add("onfocus", "this.select();")
            H08802.Attributes.Add("onfocus", "this.select();")
            H08902.Attributes.Add("onfocus", "this.select();")
            H09002.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H09102.Attributes.Add("onfocus", "this.select();")
            H09802.Attributes.Add("onfocus", "this.select();")
            H09902.Attributes.Add("onfocus", "this.select();")
            H10002.Attributes.Add("onfocus", "this.select();")
            H10102.Attributes.Add("onfocus", "this.select();")
            H10802.Attributes.Add("onfocus", "this.select();")
            H10902.Attributes.Add("onfocus", "this.select();")
            H11002.Attributes.Add("onfocus", "this.select();")
            H07103.Attributes.Add("onfocus", "this.select();")
            H07803.Attributes.Add("onfocus", "this.select();")
            H07903.Attributes.Add("onfocus", "this.select();")
            H08003.Attributes.Add("onfocus", "this.select();")
            H08103.Attributes.Add("onfocus", "this.select();")
            H08803.Attributes.Add("onfocus", "this.select();")
            H08903.Attributes.Add("onfocus", "this.select();")
            H09003.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H09103.Attributes.Add("onfocus", "this.select();")
            H09803.Attributes.Add("onfocus", "this.select();")
            H09903.Attributes.Add("onfocus", "this.select();")
            H10003.Attributes.Add("onfocus", "this.select();")
            H10103.Attributes.Add("onfocus", "this.select();")
            H10803.Attributes.Add("onfocus", "this.select();")
            H10903.Attributes.Add("onfocus", "this.select();")
            H11003.Attributes.Add("onfocus", "this.select();")
            H07104.Attributes.Add("onfocus", "this.select();")
            H07804.Attributes.Add("onfocus", "this.select();")
            H07904.Attributes.Add("onfocus", "this.select();")
            H08004.Attributes.Add("onfocus", "this.select();")
            H08104.Attributes.Add("onfocus", "this.select();")
            H08804.Attributes.Add("onfocus", "this.select();")
            H08904.Attributes.Add("onfocus", "this.select();")
            H09004.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H09104.Attributes.Add("onfocus", "this.select();")
            H09804.Attributes.Add("onfocus", "this.select();")
            H09904.Attributes.Add("onfocus", "this.select();")
            H10004.Attributes.Add("onfocus", "this.select();")
            H10104.Attributes.Add("onfocus", "this.select();")
            H10804.Attributes.Add("onfocus", "this.select();")
            H10904.Attributes.Add("onfocus", "this.select();")
            H11004.Attributes.Add("onfocus", "this.select();")

            年度.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            年度見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(医療分･不均一賦課)"

            '固定情報セット
            '都道府県
            '保険者
            都道府県番号.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            保険者番号.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & 都道府県番号.Text, "")

            保険者名.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & 保険者番号.Text, "")

            '画面データセット
            Call Data_Set()

            'フォーカスセット
            Dim tBox As Object

            ' Sets the first-request focus by walking two levels of the page's control tree: the
            ' page's direct children, then each child's children. Text boxes nested any deeper are
            ' not visited.
            With Me.Page
                For Each pCtl In .Controls
                    For Each tBox In pCtl.Controls
                        ' Compares the exact runtime type name, so a control of a class derived
                        ' from TextBox does not match. Members are late-bound through Object, so
                        ' only controls that pass this test are asked for ReadOnly.
                        If tBox.GetType.ToString = "System.Web.UI.WebControls.TextBox" Then
                            ' Because this runs after Data_Set, which boxes are editable depends
                            ' on the entry flag that Gamen_Set has just read.
                            If tBox.Visible = True And tBox.ReadOnly = False Then
                                tBox.Focus()
                                ' Exit For leaves only the inner loop. The outer loop then goes on
                                ' to the next top-level container, which may request focus for its
                                ' own first editable box.
                                Exit For
                            End If
                        End If
                    Next
                Next
            End With

        End If

    End Sub

    ''' <summary>
    ''' Stand-alone read used on the first request. It opens its own connection, loads the row and
    ''' closes the connection. Returns True on success and False after showing an alert; Page_Load
    ''' ignores the return value.
    ''' </summary>
    Private Function Data_Set() As Boolean

        'データセット

        Data_Set = False

        Dim Rs As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        Dim cn As New OdbcDbIf

        ' The SQL is built before the Try block, so it depends only on the key fields filled in
        ' Page_Load.
        strSQL = Sql_Select_Set()
        Try
            Call cn.Connect("kokuho", "kokuho", "<db-password>", -1)
            Rs = cn.ExecuteSql2(strSQL, -1)
            ' When no row matches, Gamen_Set is not called. The boxes keep their markup defaults
            ' and gupdchk keeps whatever Session("UpdChk") held before.
            If Rs.HasRows Then
                ' Only the first row of the result is read.
                Rs.Read()
                Call Gamen_Set(Rs)
            End If
            Call cn.Disconnect()
            Rs.Dispose()
            ' True only when connect, query and the optional screen fill have all completed
            ' without an exception.
            Data_Set = True
        Catch ex As Exception
            ' Rs is still Nothing if the connection or ExecuteSql2 threw, so it is disposed only
            ' when it was assigned.
            If Rs IsNot Nothing Then Rs.Dispose()
            cn.Disconnect()
            ' Shows the exception message in a browser alert. It is not logged here, unlike the
            ' transactional overload.
            Call JMsgBox("Data_Set", ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Transactional reload used by the register handler after the updates. It runs on the caller's
    ''' open connection, so it reads the newly written rows, including the new UPDCHK stamps, before
    ''' commit. Errors are logged and rethrown so the caller rolls back. It never connects or
    ''' disconnects itself.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean

        'データセット

        Data_Set = False

        Dim Rs As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        ' Holds the running method's name, here "Data_Set", for the error-log entry.
        Dim pLow As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        strSQL = Sql_Select_Set()
        Try
            ' Same SELECT as the stand-alone overload, so Gamen_Set refreshes the boxes and resets
            ' gupdchk from the stored values.
            Rs = db.ExecuteSql2(strSQL, -1)
            If Rs.HasRows Then
                Rs.Read()
                Call Gamen_Set(Rs)
            End If
            Rs.Dispose()
            Data_Set = True
        Catch ex As Exception
            ' The log line records client address, browser name and version, user, screen name,
            ' method, exception source and message, in the order given by
            ' cm.ErrorLogMessageFormat.
            Dim ipaddress = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browse = Request.Browser.Browser & Request.Browser.Version
            Call cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipaddress, browse, guserid, "基021F3画", pLow, ex.Source, ex.Message))
            ' Rethrowing is what makes the register handler roll back; returning False instead
            ' would let the commit go ahead.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Writes both tables under the caller's transaction. It builds one new stamp, sends it in both
    ''' UPDATEs, and guards each UPDATE with the stamp last read for that table. It returns True
    ''' only after both statements report a non-zero result. Otherwise it throws, and the caller
    ''' rolls back.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean

        'データ更新

        Data_Update = False

        Dim strSQL As String = ""
        Dim pLow As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        '更新時刻チェック用
        Dim tKousin As DateTime = DateTime.Now()
        ' "yyyy/MM/dd HH:mm:ss" yields 19 characters, and the millisecond is appended with no
        ' padding. At millisecond 457 the text ends "...:ss457" and is 22 characters long; at
        ' millisecond 5 it ends "...:ss5" and is exactly 20.
        gupdchk(0) = tKousin.ToString("yyyy/MM/dd HH:mm:ss") & tKousin.Millisecond
        ' Cutting to 20 characters keeps only the first millisecond digit, so 457 leaves "4" and 5
        ' leaves "5". The string is always at least 20 characters long, so Substring cannot run
        ' past its end.
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            strSQL = Sql_Update_Set_01()

            ' The WHERE clause includes UPDCHK equal to the stamp read earlier. If another session
            ' has saved in between, no row matches, and the code treats the zero result as that
            ' case. The exception carries the message the user sees.
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New System.Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' The second table is updated only after the first succeeded. A failure here still
            ' rolls back the first UPDATE, because both run in the same transaction.
            strSQL = Sql_Update_Set_02()

            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New System.Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' Both read-stamps now equal the stamp just written. A second save from the same
            ' screen state then matches the rows this save produced.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)

            ' Stored before the follow-on steps in the register handler. If those steps fail, the
            ' handler restores the earlier snapshot and stores it again.
            Session("UpdChk") = gupdchk
            Data_Update = True
        Catch ex As Exception
            Dim ipaddress = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browse = Request.Browser.Browser & Request.Browser.Version
            Call cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipaddress, browse, guserid, "基021F3画", pLow, ex.Source, ex.Message))
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Builds the single SELECT. Each column is aliased with a tb1_ or tb2_ prefix, and Gamen_Set
    ''' reads the columns by those exact aliases. A column added here needs a matching read there,
    ''' and in the UPDATE builder for the same table if it is to be saved.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Sql_Select_Set = ""

        Dim strSQL As String = ""

        strSQL = "select "

        ' The key columns are selected as well. Gamen_Set writes the prefecture and insurer
        ' numbers back into their labels, and Sql_Update_Set_01 later writes those labels into the
        ' table.
        strSQL = strSQL & " tb1.年度 as tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 as tb1_保険者番号"
        strSQL = strSQL & ",tb1.H07101 as tb1_H07101"
        strSQL = strSQL & ",tb1.H07102 as tb1_H07102"
        strSQL = strSQL & ",tb1.H07103 as tb1_H07103"
        strSQL = strSQL & ",tb1.H07104 as tb1_H07104"
        strSQL = strSQL & ",tb1.H08101 as tb1_H08101"
        strSQL = strSQL & ",tb1.H08102 as tb1_H08102"
        strSQL = strSQL & ",tb1.H08103 as tb1_H08103"
        strSQL = strSQL & ",tb1.H08104 as tb1_H08104"
        strSQL = strSQL & ",tb1.H07801 as tb1_H07801"
        strSQL = strSQL & ",tb1.H07802 as tb1_H07802"
        strSQL = strSQL & ",tb1.H07803 as tb1_H07803"
        strSQL = strSQL & ",tb1.H07804 as tb1_H07804"
        strSQL = strSQL & ",tb1.H08801 as tb1_H08801"
        strSQL = strSQL & ",tb1.H08802 as tb1_H08802"
        strSQL = strSQL & ",tb1.H08803 as tb1_H08803"
        strSQL = strSQL & ",tb1.H08804 as tb1_H08804"
        strSQL = strSQL & ",tb1.H07901 as tb1_H07901"
        strSQL = strSQL & ",tb1.H07902 as tb1_H07902"
        strSQL = strSQL & ",tb1.H07903 as tb1_H07903"
        strSQL = strSQL & ",tb1.H07904 as tb1_H07904"
        strSQL = strSQL & ",tb1.H08001 as tb1_H08001"
        strSQL = strSQL & ",tb1.H08002 as tb1_H08002"
        strSQL = strSQL & ",tb1.H08003 as tb1_H08003"
        strSQL = strSQL & ",tb1.H08004 as tb1_H08004"
        strSQL = strSQL & ",tb1.H09001 as tb1_H09001"
        strSQL = strSQL & ",tb1.H09002 as tb1_H09002"
        strSQL = strSQL & ",tb1.H09003 as tb1_H09003"
        strSQL = strSQL & ",tb1.H09004 as tb1_H09004"
        strSQL = strSQL & ",tb1.H08901 as tb1_H08901"
        strSQL = strSQL & ",tb1.H08902 as tb1_H08902"
        strSQL = strSQL & ",tb1.H08903 as tb1_H08903"
        strSQL = strSQL & ",tb1.H08904 as tb1_H08904"

        strSQL = strSQL & ",tb1.H01001 as tb1_H01001"
        strSQL = strSQL & ",tb1.H01002 as tb1_H01002"
        strSQL = strSQL & ",tb1.H01003 as tb1_H01003"
        strSQL = strSQL & ",tb1.H01004 as tb1_H01004"

        ' 省令8条 is text. It is shown as is and, on save, passed through cm.SanitizeSQL like the
        ' H010xx columns.
        strSQL = strSQL & ",tb1.省令8条 as tb1_省令8条"

        strSQL = strSQL & ",tb2.H09101 as tb2_H09101"
        strSQL = strSQL & ",tb2.H09102 as tb2_H09102"
        strSQL = strSQL & ",tb2.H09103 as tb2_H09103"
        strSQL = strSQL & ",tb2.H09104 as tb2_H09104"

        strSQL = strSQL & ",tb2.H10101 as tb2_H10101"
        strSQL = strSQL & ",tb2.H10102 as tb2_H10102"
        strSQL = strSQL & ",tb2.H10103 as tb2_H10103"
        strSQL = strSQL & ",tb2.H10104 as tb2_H10104"

        ' The entry flag from 様式21HF32 decides in Gamen_Set whether the amount boxes become
        ' editable.
        strSQL = strSQL & ",tb2.入力フラグ as tb2_入力フラグ"
        strSQL = strSQL & ",tb2.H09801 as tb2_H09801"
        strSQL = strSQL & ",tb2.H09802 as tb2_H09802"
        strSQL = strSQL & ",tb2.H09803 as tb2_H09803"
        strSQL = strSQL & ",tb2.H09804 as tb2_H09804"
        strSQL = strSQL & ",tb2.H09901 as tb2_H09901"
        strSQL = strSQL & ",tb2.H09902 as tb2_H09902"
        strSQL = strSQL & ",tb2.H09903 as tb2_H09903"
        strSQL = strSQL & ",tb2.H09904 as tb2_H09904"
        strSQL = strSQL & ",tb2.H10001 as tb2_H10001"
        strSQL = strSQL & ",tb2.H10002 as tb2_H10002"
        strSQL = strSQL & ",tb2.H10003 as tb2_H10003"
        strSQL = strSQL & ",tb2.H10004 as tb2_H10004"
        strSQL = strSQL & ",tb2.H11001 as tb2_H11001"
        strSQL = strSQL & ",tb2.H11002 as tb2_H11002"
        strSQL = strSQL & ",tb2.H11003 as tb2_H11003"
        strSQL = strSQL & ",tb2.H11004 as tb2_H11004"
        strSQL = strSQL & ",tb2.H10901 as tb2_H10901"
        strSQL = strSQL & ",tb2.H10902 as tb2_H10902"
        strSQL = strSQL & ",tb2.H10903 as tb2_H10903"
        strSQL = strSQL & ",tb2.H10904 as tb2_H10904"
        strSQL = strSQL & ",tb2.H10801 as tb2_H10801"
        strSQL = strSQL & ",tb2.H10802 as tb2_H10802"
        strSQL = strSQL & ",tb2.H10803 as tb2_H10803"
        strSQL = strSQL & ",tb2.H10804 as tb2_H10804"

        ' Both UPDCHK values are needed: each table's UPDATE is guarded by the stamp read from
        ' that same table.
        strSQL = strSQL & ",tb1.UPDCHK as tb1_UPDCHK"
        strSQL = strSQL & ",tb2.UPDCHK as tb2_UPDCHK"

        strSQL = strSQL & " from 様式21HF3 as tb1"
        ' Inner join on year, prefecture and insurer. If either table lacks the key, no row is
        ' returned and the screen is not filled.
        strSQL = strSQL & " inner join 様式21HF32 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        ' The Date gﾈﾝﾄﾞ becomes text through string concatenation and is quoted as a literal. The
        ' prefecture and insurer numbers go in unquoted as integers. Both UPDATE builders use the
        ' same three expressions, so they address the row read here.
        strSQL = strSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & _
                           "  and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
                           "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        ' The statement ends with a semicolon, as both UPDATE builders do.
        strSQL = strSQL & ";"

        Sql_Select_Set = strSQL

    End Function

    ''' <summary>
    ''' Copies one reader row into the controls and records the stored stamps. A NULL amount column
    ''' shows "0", and a NULL H010xx or 省令8条 column shows an empty string. It always returns True; a
    ''' missing alias throws, and the caller's handler catches it.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        '画面セット

        入力フラグ.Text = IIf(Not IsDBNull(Rd.Item("tb2_入力フラグ")), String.Format("{0:0}", Rd.Item("tb2_入力フラグ")), "0")

        ' The pattern "###,###,###,##0" groups thousands and always shows at least one digit. For
        ' example, 1234567 shows as "1,234,567" and 0 shows as "0". Gamen_Check later reformats
        ' edits the same way, and the UPDATE builders parse the grouped text back with
        ' Decimal.Parse.
        H07101.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07101")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07101")), "0")
        H07801.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07801")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07801")), "0")
        H07901.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07901")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07901")), "0")
        H08001.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08001")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08001")), "0")
        H08101.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08101")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08101")), "0")
        H08801.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08801")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08801")), "0")
        H08901.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08901")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08901")), "0")
        H09001.Text = IIf(Not IsDBNull(Rd.Item("tb1_H09001")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09001")), "0")
        ' The H010xx columns hold text and are assigned without number formatting.
        ' Sql_Update_Set_01 sends them back quoted, not parsed.
        H01001.Text = IIf(Not IsDBNull(Rd.Item("tb1_H01001")), Rd.Item("tb1_H01001"), "")

        ' Row 1 of the second table: H091xx, H098xx–H100xx, then H101xx and H108xx–H110xx. The
        ' following groups repeat the same layout for rows 2 to 4, with the last two digits giving
        ' the row.
        H09101.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09101")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09101")), "0")
        H09801.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09801")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09801")), "0")
        H09901.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09901")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09901")), "0")
        H10001.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10001")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10001")), "0")

        H10101.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10101")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10101")), "0")
        H10801.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10801")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10801")), "0")
        H10901.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10901")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10901")), "0")
        H11001.Text = IIf(Not IsDBNull(Rd.Item("tb2_H11001")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11001")), "0")

        ' Row 2 of the first table, in the same column order as row 1. Rows 3 and 4 follow with
        ' suffixes 03 and 04.
        H07102.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07102")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07102")), "0")
        H07802.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07802")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07802")), "0")
        H07902.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07902")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07902")), "0")
        H08002.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08002")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08002")), "0")
        H08102.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08102")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08102")), "0")
        H08802.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08802")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08802")), "0")
        H08902.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08902")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08902")), "0")
        H09002.Text = IIf(Not IsDBNull(Rd.Item("tb1_H09002")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09002")), "0")
        H01002.Text = IIf(Not IsDBNull(Rd.Item("tb1_H01002")), Rd.Item("tb1_H01002"), "")

        H09102.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09102")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09102")), "0")
        H09802.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09802")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09802")), "0")
        H09902.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09902")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09902")), "0")
        H10002.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10002")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10002")), "0")

        H10102.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10102")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10102")), "0")
        H10802.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10802")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10802")), "0")
        H10902.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10902")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10902")), "0")
        H11002.Text = IIf(Not IsDBNull(Rd.Item("tb2_H11002")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11002")), "0")

        H07103.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07103")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07103")), "0")
        H07803.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07803")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07803")), "0")
        H07903.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07903")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07903")), "0")
        H08003.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08003")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08003")), "0")
        H08103.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08103")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08103")), "0")
        H08803.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08803")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08803")), "0")
        H08903.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08903")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08903")), "0")
        H09003.Text = IIf(Not IsDBNull(Rd.Item("tb1_H09003")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09003")), "0")
        H01003.Text = IIf(Not IsDBNull(Rd.Item("tb1_H01003")), Rd.Item("tb1_H01003"), "")

        H09103.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09103")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09103")), "0")
        H09803.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09803")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09803")), "0")
        H09903.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09903")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09903")), "0")
        H10003.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10003")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10003")), "0")

        H10103.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10103")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10103")), "0")
        H10803.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10803")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10803")), "0")
        H10903.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10903")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10903")), "0")
        H11003.Text = IIf(Not IsDBNull(Rd.Item("tb2_H11003")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11003")), "0")

        H07104.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07104")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07104")), "0")
        H07804.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07804")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07804")), "0")
        H07904.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07904")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07904")), "0")
        H08004.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08004")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08004")), "0")
        H08104.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08104")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08104")), "0")
        H08804.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08804")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08804")), "0")
        H08904.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08904")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08904")), "0")
        H09004.Text = IIf(Not IsDBNull(Rd.Item("tb1_H09004")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09004")), "0")
        H01004.Text = IIf(Not IsDBNull(Rd.Item("tb1_H01004")), Rd.Item("tb1_H01004"), "")

        H09104.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09104")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09104")), "0")
        H09804.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09804")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09804")), "0")
        H09904.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09904")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09904")), "0")
        H10004.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10004")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10004")), "0")

        H10104.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10104")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10104")), "0")
        H10804.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10804")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10804")), "0")
        H10904.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10904")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10904")), "0")
        H11004.Text = IIf(Not IsDBNull(Rd.Item("tb2_H11004")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11004")), "0")

        都道府県番号.Text = IIf(Not IsDBNull(Rd.Item("tb1_都道府県番号")), String.Format("{0:00}", Rd.Item("tb1_都道府県番号")), "0")
        保険者番号.Text = IIf(Not IsDBNull(Rd.Item("tb1_保険者番号")), String.Format("{0:000}", Rd.Item("tb1_保険者番号")), "0")
        省令8条.Text = IIf(Not IsDBNull(Rd.Item("tb1_省令8条")), Rd.Item("tb1_省令8条"), "")

        ' Any flag text other than "0" unlocks the boxes. A stored 1 shows "1" and unlocks them,
        ' while a NULL or 0 shows "0" and leaves them read-only. The white background marks which
        ' boxes the user may type into.
        If 入力フラグ.Text <> "0" Then
            H07801.ReadOnly = False
            H07801.BackColor = Drawing.Color.White
            H07901.ReadOnly = False
            H07901.BackColor = Drawing.Color.White
            H08001.ReadOnly = False
            H08001.BackColor = Drawing.Color.White
            H08801.ReadOnly = False
            H08801.BackColor = Drawing.Color.White
            H08901.ReadOnly = False
            H08901.BackColor = Drawing.Color.White
            H09001.ReadOnly = False
            H09001.BackColor = Drawing.Color.White
            H09801.ReadOnly = False
            H09801.BackColor = Drawing.Color.White
            H09901.ReadOnly = False
            H09901.BackColor = Drawing.Color.White
            H10001.ReadOnly = False
            H10001.BackColor = Drawing.Color.White
            H10801.ReadOnly = False
            H10801.BackColor = Drawing.Color.White
            H10901.ReadOnly = False
            H10901.BackColor = Drawing.Color.White
            H11001.ReadOnly = False
            H11001.BackColor = Drawing.Color.White
            H07802.ReadOnly = False
            H07802.BackColor = Drawing.Color.White
            H07902.ReadOnly = False
            H07902.BackColor = Drawing.Color.White
            H08002.ReadOnly = False
            H08002.BackColor = Drawing.Color.White
            H08802.ReadOnly = False
            H08802.BackColor = Drawing.Color.White
            H08902.ReadOnly = False
            H08902.BackColor = Drawing.Color.White
            H09002.ReadOnly = False
            H09002.BackColor = Drawing.Color.White
            H09802.ReadOnly = False
            H09802.BackColor = Drawing.Color.White
            H09902.ReadOnly = False
            H09902.BackColor = Drawing.Color.White
            H10002.ReadOnly = False
            H10002.BackColor = Drawing.Color.White
            H10802.ReadOnly = False
            H10802.BackColor = Drawing.Color.White
            H10902.ReadOnly = False
            H10902.BackColor = Drawing.Color.White
            H11002.ReadOnly = False
            H11002.BackColor = Drawing.Color.White
            H07803.ReadOnly = False
            H07803.BackColor = Drawing.Color.White
            H07903.ReadOnly = False
            H07903.BackColor = Drawing.Color.White
            H08003.ReadOnly = False
            H08003.BackColor = Drawing.Color.White
            H08803.ReadOnly = False
            H08803.BackColor = Drawing.Color.White
            H08903.ReadOnly = False
            H08903.BackColor = Drawing.Color.White
            H09003.ReadOnly = False
            H09003.BackColor = Drawing.Color.White
            H09803.ReadOnly = False
            H09803.BackColor = Drawing.Color.White
            H09903.ReadOnly = False
            H09903.BackColor = Drawing.Color.White
            H10003.ReadOnly = False
            H10003.BackColor = Drawing.Color.White
            H10803.ReadOnly = False
            H10803.BackColor = Drawing.Color.White
            H10903.ReadOnly = False
            H10903.BackColor = Drawing.Color.White
            H11003.ReadOnly = False
            H11003.BackColor = Drawing.Color.White
            H07804.ReadOnly = False
            H07804.BackColor = Drawing.Color.White
            H07904.ReadOnly = False
            H07904.BackColor = Drawing.Color.White
            H08004.ReadOnly = False
            H08004.BackColor = Drawing.Color.White
            H08804.ReadOnly = False
            H08804.BackColor = Drawing.Color.White
            H08904.ReadOnly = False
            H08904.BackColor = Drawing.Color.White
            H09004.ReadOnly = False
            H09004.BackColor = Drawing.Color.White
            H09804.ReadOnly = False
            H09804.BackColor = Drawing.Color.White
            H09904.ReadOnly = False
            H09904.BackColor = Drawing.Color.White
            H10004.ReadOnly = False
            H10004.BackColor = Drawing.Color.White
            H10804.ReadOnly = False
            H10804.BackColor = Drawing.Color.White
            H10904.ReadOnly = False
            H10904.BackColor = Drawing.Color.White
            H11004.ReadOnly = False
            H11004.BackColor = Drawing.Color.White
        End If

        ' Clearing slot 0 marks that no save is pending. Slots 1 and 2 take the stamps now stored
        ' in each table, and the next save compares UPDCHK against them.
        gupdchk(0) = ""
        gupdchk(1) = Rd.Item("tb1_UPDCHK")
        gupdchk(2) = Rd.Item("tb2_UPDCHK")
        ' Stored in the session because the page object is discarded after the request. Page_Load
        ' reads these stamps back on the register postback.
        Session("UpdChk") = gupdchk

        Return True

    End Function

    ''' <summary>
    ''' Normalizes and validates every amount box before saving; it returns False, showing an alert,
    ''' if any box fails. For each box, full-width characters are narrowed, the text is parsed as a
    ''' decimal, and then either the text is reformatted with thousands separators or it becomes "0"
    ''' and the box is remembered. H010xx, 省令8条, the key labels and the entry flag are not checked.
    ''' </summary>
    Private Function Gamen_Check() As Boolean

        'データチェック

        Gamen_Check = False

        ' bSet records whether any box has failed, and tControl keeps only the first failing box,
        ' in the order the blocks below run.
        Dim bSet As Boolean = False
        Dim tControl As TextBox = Nothing

        ' StrConv with VbStrConv.Narrow turns full-width input such as "１，２３４" into "1,234" before
        ' parsing.
        H07101.Text = StrConv(H07101.Text, VbStrConv.Narrow, 0)
        ' NumberStyles.Any with a Nothing provider accepts the current culture's separators, signs
        ' and currency symbol. The 0D output argument is a literal, so the parsed value is
        ' discarded, and CDec parses the text again below.
        If Decimal.TryParse(H07101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' An invalid entry is replaced by "0" on screen while the alert is shown. The save is
            ' aborted anyway, so the user sees the zero and must re-enter the value.
            H07101.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H07101
            End If
        Else
            ' Reformatting is what keeps the later Decimal.Parse calls in the UPDATE builders
            ' working: "1,234" parses there, while extra symbols that TryParse accepted here are
            ' removed by the round trip.
            H07101.Text = String.Format("{0:###,###,###,##0}", CDec(H07101.Text))
        End If

        ' The same narrow, parse and reformat block repeats for each amount box. First the row 01
        ' boxes of the first table, then the row 01 boxes of the second table, then rows 02, 03
        ' and 04 in that order. A box added to the screen needs its own block here.
        H07801.Text = StrConv(H07801.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07801.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H07801
            End If
        Else
            H07801.Text = String.Format("{0:###,###,###,##0}", CDec(H07801.Text))
        End If

        H07901.Text = StrConv(H07901.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07901.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H07901
            End If
        Else
            H07901.Text = String.Format("{0:###,###,###,##0}", CDec(H07901.Text))
        End If

        H08001.Text = StrConv(H08001.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08001.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08001
            End If
        Else
            H08001.Text = String.Format("{0:###,###,###,##0}", CDec(H08001.Text))
        End If

        H08101.Text = StrConv(H08101.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08101.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08101
            End If
        Else
            H08101.Text = String.Format("{0:###,###,###,##0}", CDec(H08101.Text))
        End If

        H08801.Text = StrConv(H08801.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08801.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08801
            End If
        Else
            H08801.Text = String.Format("{0:###,###,###,##0}", CDec(H08801.Text))
        End If

        H08901.Text = StrConv(H08901.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08901.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08901
            End If
        Else
            H08901.Text = String.Format("{0:###,###,###,##0}", CDec(H08901.Text))
        End If

        H09001.Text = StrConv(H09001.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09001.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09001
            End If
        Else
            H09001.Text = String.Format("{0:###,###,###,##0}", CDec(H09001.Text))
        End If

        ' From here the row 01 boxes of the second table are checked: H09101, H09801–H10001,
        ' H10101 and H10801–H11001.
        H09101.Text = StrConv(H09101.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09101.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09101
            End If
        Else
            H09101.Text = String.Format("{0:###,###,###,##0}", CDec(H09101.Text))
        End If

        H09801.Text = StrConv(H09801.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09801.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09801
            End If
        Else
            H09801.Text = String.Format("{0:###,###,###,##0}", CDec(H09801.Text))
        End If

        H09901.Text = StrConv(H09901.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09901.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09901
            End If
        Else
            H09901.Text = String.Format("{0:###,###,###,##0}", CDec(H09901.Text))
        End If

        H10001.Text = StrConv(H10001.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10001.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10001
            End If
        Else
            H10001.Text = String.Format("{0:###,###,###,##0}", CDec(H10001.Text))
        End If

        H10101.Text = StrConv(H10101.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10101.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10101
            End If
        Else
            H10101.Text = String.Format("{0:###,###,###,##0}", CDec(H10101.Text))
        End If

        H10801.Text = StrConv(H10801.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10801.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10801
            End If
        Else
            H10801.Text = String.Format("{0:###,###,###,##0}", CDec(H10801.Text))
        End If

        H10901.Text = StrConv(H10901.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10901.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10901
            End If
        Else
            H10901.Text = String.Format("{0:###,###,###,##0}", CDec(H10901.Text))
        End If

        H11001.Text = StrConv(H11001.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11001.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H11001
            End If
        Else
            H11001.Text = String.Format("{0:###,###,###,##0}", CDec(H11001.Text))
        End If


        ' Row 02 starts here, in the same order as row 01: first-table boxes, then second-table
        ' boxes.
        H07102.Text = StrConv(H07102.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07102.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H07102
            End If
        Else
            H07102.Text = String.Format("{0:###,###,###,##0}", CDec(H07102.Text))
        End If

        H07802.Text = StrConv(H07802.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07802.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H07802
            End If
        Else
            H07802.Text = String.Format("{0:###,###,###,##0}", CDec(H07802.Text))
        End If

        H07902.Text = StrConv(H07902.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07902.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H07902
            End If
        Else
            H07902.Text = String.Format("{0:###,###,###,##0}", CDec(H07902.Text))
        End If

        H08002.Text = StrConv(H08002.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08002.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08002
            End If
        Else
            H08002.Text = String.Format("{0:###,###,###,##0}", CDec(H08002.Text))
        End If

        H08102.Text = StrConv(H08102.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08102.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08102
            End If
        Else
            H08102.Text = String.Format("{0:###,###,###,##0}", CDec(H08102.Text))
        End If

        H08802.Text = StrConv(H08802.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08802.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08802
            End If
        Else
            H08802.Text = String.Format("{0:###,###,###,##0}", CDec(H08802.Text))
        End If

        H08902.Text = StrConv(H08902.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08902.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08902
            End If
        Else
            H08902.Text = String.Format("{0:###,###,###,##0}", CDec(H08902.Text))
        End If

        H09002.Text = StrConv(H09002.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09002.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09002
            End If
        Else
            H09002.Text = String.Format("{0:###,###,###,##0}", CDec(H09002.Text))
        End If

        H09102.Text = StrConv(H09102.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09102.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09102
            End If
        Else
            H09102.Text = String.Format("{0:###,###,###,##0}", CDec(H09102.Text))
        End If

        H09802.Text = StrConv(H09802.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09802.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09802
            End If
        Else
            H09802.Text = String.Format("{0:###,###,###,##0}", CDec(H09802.Text))
        End If

        H09902.Text = StrConv(H09902.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09902.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09902
            End If
        Else
            H09902.Text = String.Format("{0:###,###,###,##0}", CDec(H09902.Text))
        End If

        H10002.Text = StrConv(H10002.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10002.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10002
            End If
        Else
            H10002.Text = String.Format("{0:###,###,###,##0}", CDec(H10002.Text))
        End If

        H10102.Text = StrConv(H10102.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10102.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10102
            End If
        Else
            H10102.Text = String.Format("{0:###,###,###,##0}", CDec(H10102.Text))
        End If

        H10802.Text = StrConv(H10802.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10802.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10802
            End If
        Else
            H10802.Text = String.Format("{0:###,###,###,##0}", CDec(H10802.Text))
        End If

        H10902.Text = StrConv(H10902.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10902.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10902
            End If
        Else
            H10902.Text = String.Format("{0:###,###,###,##0}", CDec(H10902.Text))
        End If

        H11002.Text = StrConv(H11002.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11002.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H11002
            End If
        Else
            H11002.Text = String.Format("{0:###,###,###,##0}", CDec(H11002.Text))
        End If


        ' Row 03 starts here, in the same box order.
        H07103.Text = StrConv(H07103.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07103.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H07103
            End If
        Else
            H07103.Text = String.Format("{0:###,###,###,##0}", CDec(H07103.Text))
        End If

        H07803.Text = StrConv(H07803.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07803.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H07803
            End If
        Else
            H07803.Text = String.Format("{0:###,###,###,##0}", CDec(H07803.Text))
        End If

        H07903.Text = StrConv(H07903.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07903.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H07903
            End If
        Else
            H07903.Text = String.Format("{0:###,###,###,##0}", CDec(H07903.Text))
        End If

        H08003.Text = StrConv(H08003.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08003.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08003
            End If
        Else
            H08003.Text = String.Format("{0:###,###,###,##0}", CDec(H08003.Text))
        End If

        H08103.Text = StrConv(H08103.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08103.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08103
            End If
        Else
            H08103.Text = String.Format("{0:###,###,###,##0}", CDec(H08103.Text))
        End If

        H08803.Text = StrConv(H08803.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08803.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08803
            End If
        Else
            H08803.Text = String.Format("{0:###,###,###,##0}", CDec(H08803.Text))
        End If

        H08903.Text = StrConv(H08903.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08903.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08903
            End If
        Else
            H08903.Text = String.Format("{0:###,###,###,##0}", CDec(H08903.Text))
        End If

        H09003.Text = StrConv(H09003.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09003.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09003
            End If
        Else
            H09003.Text = String.Format("{0:###,###,###,##0}", CDec(H09003.Text))
        End If

        H09103.Text = StrConv(H09103.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09103.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09103
            End If
        Else
            H09103.Text = String.Format("{0:###,###,###,##0}", CDec(H09103.Text))
        End If

        H09803.Text = StrConv(H09803.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09803.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09803
            End If
        Else
            H09803.Text = String.Format("{0:###,###,###,##0}", CDec(H09803.Text))
        End If

        H09903.Text = StrConv(H09903.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09903.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09903
            End If
        Else
            H09903.Text = String.Format("{0:###,###,###,##0}", CDec(H09903.Text))
        End If

        H10003.Text = StrConv(H10003.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10003.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10003
            End If
        Else
            H10003.Text = String.Format("{0:###,###,###,##0}", CDec(H10003.Text))
        End If

        H10103.Text = StrConv(H10103.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10103.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10103
            End If
        Else
            H10103.Text = String.Format("{0:###,###,###,##0}", CDec(H10103.Text))
        End If

        H10803.Text = StrConv(H10803.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10803.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10803
            End If
        Else
            H10803.Text = String.Format("{0:###,###,###,##0}", CDec(H10803.Text))
        End If

        H10903.Text = StrConv(H10903.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10903.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10903
            End If
        Else
            H10903.Text = String.Format("{0:###,###,###,##0}", CDec(H10903.Text))
        End If

        H11003.Text = StrConv(H11003.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11003.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H11003
            End If
        Else
            H11003.Text = String.Format("{0:###,###,###,##0}", CDec(H11003.Text))
        End If


        ' Row 04 starts here, in the same box order.
        H07104.Text = StrConv(H07104.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07104.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H07104
            End If
        Else
            H07104.Text = String.Format("{0:###,###,###,##0}", CDec(H07104.Text))
        End If

        H07804.Text = StrConv(H07804.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07804.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H07804
            End If
        Else
            H07804.Text = String.Format("{0:###,###,###,##0}", CDec(H07804.Text))
        End If

        H07904.Text = StrConv(H07904.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07904.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H07904
            End If
        Else
            H07904.Text = String.Format("{0:###,###,###,##0}", CDec(H07904.Text))
        End If

        H08004.Text = StrConv(H08004.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08004.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08004
            End If
        Else
            H08004.Text = String.Format("{0:###,###,###,##0}", CDec(H08004.Text))
        End If

        H08104.Text = StrConv(H08104.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08104.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08104
            End If
        Else
            H08104.Text = String.Format("{0:###,###,###,##0}", CDec(H08104.Text))
        End If

        H08804.Text = StrConv(H08804.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08804.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08804
            End If
        Else
            H08804.Text = String.Format("{0:###,###,###,##0}", CDec(H08804.Text))
        End If

        H08904.Text = StrConv(H08904.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08904.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H08904
            End If
        Else
            H08904.Text = String.Format("{0:###,###,###,##0}", CDec(H08904.Text))
        End If

        H09004.Text = StrConv(H09004.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09004.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09004
            End If
        Else
            H09004.Text = String.Format("{0:###,###,###,##0}", CDec(H09004.Text))
        End If

        H09104.Text = StrConv(H09104.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09104.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09104
            End If
        Else
            H09104.Text = String.Format("{0:###,###,###,##0}", CDec(H09104.Text))
        End If

        H09804.Text = StrConv(H09804.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09804.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09804
            End If
        Else
            H09804.Text = String.Format("{0:###,###,###,##0}", CDec(H09804.Text))
        End If

        H09904.Text = StrConv(H09904.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09904.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H09904
            End If
        Else
            H09904.Text = String.Format("{0:###,###,###,##0}", CDec(H09904.Text))
        End If

        H10004.Text = StrConv(H10004.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10004.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10004
            End If
        Else
            H10004.Text = String.Format("{0:###,###,###,##0}", CDec(H10004.Text))
        End If

        H10104.Text = StrConv(H10104.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10104.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10104
            End If
        Else
            H10104.Text = String.Format("{0:###,###,###,##0}", CDec(H10104.Text))
        End If

        H10804.Text = StrConv(H10804.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10804.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10804
            End If
        Else
            H10804.Text = String.Format("{0:###,###,###,##0}", CDec(H10804.Text))
        End If

        H10904.Text = StrConv(H10904.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10904.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H10904
            End If
        Else
            H10904.Text = String.Format("{0:###,###,###,##0}", CDec(H10904.Text))
        End If

        H11004.Text = StrConv(H11004.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11004.Text = 0
            If bSet = False Then
                bSet = True
                tControl = H11004
            End If
        Else
            H11004.Text = String.Format("{0:###,###,###,##0}", CDec(H11004.Text))
        End If

        ' Only one alert is raised even if several boxes failed. Focus goes to the first failing
        ' box, in the order the blocks ran.
        If bSet = True Then
            Call JMsgBox("データチェック", "入力内容を確認して下さい。")
            tControl.Focus()
            Gamen_Check = False
            Exit Function
        End If

        ' Reached only when every box parsed. Each amount box now holds grouped digits that
        ' Decimal.Parse can read.
        Return True

    End Function


    ''' <summary>
    ''' Builds the UPDATE for 様式21HF3 from the box contents. It must run after Gamen_Check, since
    ''' Decimal.Parse throws on text that check would have rejected. The WHERE clause pairs the row
    ''' key with the stamp last read for this table.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String

        Sql_Update_Set_01 = ""

        Dim strSQL As String = ""

        strSQL = "UPDATE 様式21HF3 SET "
        ' Decimal.Parse removes the grouping, so "1,234,567" is written as the plain literal
        ' 1234567.
        strSQL = strSQL & " H07101 =  " & Decimal.Parse(H07101.Text).ToString
        strSQL = strSQL & ",H07801 =  " & Decimal.Parse(H07801.Text).ToString
        strSQL = strSQL & ",H07901 =  " & Decimal.Parse(H07901.Text).ToString
        strSQL = strSQL & ",H08001 =  " & Decimal.Parse(H08001.Text).ToString

        strSQL = strSQL & ",H08101 =  " & Decimal.Parse(H08101.Text).ToString
        strSQL = strSQL & ",H08801 =  " & Decimal.Parse(H08801.Text).ToString
        strSQL = strSQL & ",H08901 =  " & Decimal.Parse(H08901.Text).ToString
        strSQL = strSQL & ",H09001 =  " & Decimal.Parse(H09001.Text).ToString
        ' Text columns go in single quotes after passing through cm.SanitizeSQL; numeric columns
        ' go in unquoted.
        strSQL = strSQL & ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"

        strSQL = strSQL & ",H07102 =  " & Decimal.Parse(H07102.Text).ToString
        strSQL = strSQL & ",H07802 =  " & Decimal.Parse(H07802.Text).ToString
        strSQL = strSQL & ",H07902 =  " & Decimal.Parse(H07902.Text).ToString
        strSQL = strSQL & ",H08002 =  " & Decimal.Parse(H08002.Text).ToString

        strSQL = strSQL & ",H08102 =  " & Decimal.Parse(H08102.Text).ToString
        strSQL = strSQL & ",H08802 =  " & Decimal.Parse(H08802.Text).ToString
        strSQL = strSQL & ",H08902 =  " & Decimal.Parse(H08902.Text).ToString
        strSQL = strSQL & ",H09002 =  " & Decimal.Parse(H09002.Text).ToString
        strSQL = strSQL & ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"

        strSQL = strSQL & ",H07103 =  " & Decimal.Parse(H07103.Text).ToString
        strSQL = strSQL & ",H07803 =  " & Decimal.Parse(H07803.Text).ToString
        strSQL = strSQL & ",H07903 =  " & Decimal.Parse(H07903.Text).ToString
        strSQL = strSQL & ",H08003 =  " & Decimal.Parse(H08003.Text).ToString

        strSQL = strSQL & ",H08103 =  " & Decimal.Parse(H08103.Text).ToString
        strSQL = strSQL & ",H08803 =  " & Decimal.Parse(H08803.Text).ToString
        strSQL = strSQL & ",H08903 =  " & Decimal.Parse(H08903.Text).ToString
        strSQL = strSQL & ",H09003 =  " & Decimal.Parse(H09003.Text).ToString
        strSQL = strSQL & ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"

        strSQL = strSQL & ",H07104 =  " & Decimal.Parse(H07104.Text).ToString
        strSQL = strSQL & ",H07804 =  " & Decimal.Parse(H07804.Text).ToString
        strSQL = strSQL & ",H07904 =  " & Decimal.Parse(H07904.Text).ToString
        strSQL = strSQL & ",H08004 =  " & Decimal.Parse(H08004.Text).ToString

        strSQL = strSQL & ",H08104 =  " & Decimal.Parse(H08104.Text).ToString
        strSQL = strSQL & ",H08804 =  " & Decimal.Parse(H08804.Text).ToString
        strSQL = strSQL & ",H08904 =  " & Decimal.Parse(H08904.Text).ToString
        strSQL = strSQL & ",H09004 =  " & Decimal.Parse(H09004.Text).ToString
        strSQL = strSQL & ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"

        ' The key columns are written from their display labels, which Gamen_Set filled from the
        ' row. For example, "07" parses to 7 and is written as 7, the same value that matched in
        ' the WHERE clause.
        strSQL = strSQL & ",都道府県番号 =  " & Decimal.Parse(都道府県番号.Text).ToString
        strSQL = strSQL & ",保険者番号 =  " & Decimal.Parse(保険者番号.Text).ToString
        strSQL = strSQL & ",省令8条 = '" & cm.SanitizeSQL(省令8条.Text) & "'"

        ' Sets the new stamp built in Data_Update; slot 0 must already be filled when this runs.
        strSQL = strSQL & ",UPDCHK = '" & gupdchk(0) & "'"

        ' Same key expressions as Sql_Select_Set, so the UPDATE addresses the row that was
        ' displayed.
        strSQL = strSQL & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " & _
                           "  and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
                           "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The stamp guard: the UPDATE matches only if UPDCHK still equals the value this session
        ' read, so a save by anyone else in between leaves zero rows updated.
        strSQL = strSQL & " AND UPDCHK = '" & gupdchk(1) & "';"

        Sql_Update_Set_01 = strSQL

    End Function

    ''' <summary>
    ''' Builds the UPDATE for 様式21HF32 in the same way as Sql_Update_Set_01, but guarded by the
    ''' stamp read from this table, slot 2.
    ''' </summary>
    Private Function Sql_Update_Set_02() As String

        Sql_Update_Set_02 = ""

        Dim strSQL As String = ""

        strSQL = "UPDATE 様式21HF32 SET "
        ' The entry flag is written back unchanged. It is read-only on screen, and Gamen_Set
        ' always fills it with digits, so the parse succeeds.
        strSQL = strSQL & " 入力フラグ =  " & Decimal.Parse(入力フラグ.Text).ToString
        ' Second-table amounts in row order 01 to 04. Every box listed here must also be covered
        ' by Gamen_Check, or Decimal.Parse will throw on unchecked text.
        strSQL = strSQL & ",H09101 =  " & Decimal.Parse(H09101.Text).ToString
        strSQL = strSQL & ",H09801 =  " & Decimal.Parse(H09801.Text).ToString
        strSQL = strSQL & ",H09901 =  " & Decimal.Parse(H09901.Text).ToString
        strSQL = strSQL & ",H10001 =  " & Decimal.Parse(H10001.Text).ToString

        strSQL = strSQL & ",H10101 =  " & Decimal.Parse(H10101.Text).ToString
        strSQL = strSQL & ",H10801 =  " & Decimal.Parse(H10801.Text).ToString
        strSQL = strSQL & ",H10901 =  " & Decimal.Parse(H10901.Text).ToString
        strSQL = strSQL & ",H11001 =  " & Decimal.Parse(H11001.Text).ToString

        strSQL = strSQL & ",H09102 =  " & Decimal.Parse(H09102.Text).ToString
        strSQL = strSQL & ",H09802 =  " & Decimal.Parse(H09802.Text).ToString
        strSQL = strSQL & ",H09902 =  " & Decimal.Parse(H09902.Text).ToString
        strSQL = strSQL & ",H10002 =  " & Decimal.Parse(H10002.Text).ToString

        strSQL = strSQL & ",H10102 =  " & Decimal.Parse(H10102.Text).ToString
        strSQL = strSQL & ",H10802 =  " & Decimal.Parse(H10802.Text).ToString
        strSQL = strSQL & ",H10902 =  " & Decimal.Parse(H10902.Text).ToString
        strSQL = strSQL & ",H11002 =  " & Decimal.Parse(H11002.Text).ToString

        strSQL = strSQL & ",H09103 =  " & Decimal.Parse(H09103.Text).ToString
        strSQL = strSQL & ",H09803 =  " & Decimal.Parse(H09803.Text).ToString
        strSQL = strSQL & ",H09903 =  " & Decimal.Parse(H09903.Text).ToString
        strSQL = strSQL & ",H10003 =  " & Decimal.Parse(H10003.Text).ToString

        strSQL = strSQL & ",H10103 =  " & Decimal.Parse(H10103.Text).ToString
        strSQL = strSQL & ",H10803 =  " & Decimal.Parse(H10803.Text).ToString
        strSQL = strSQL & ",H10903 =  " & Decimal.Parse(H10903.Text).ToString
        strSQL = strSQL & ",H11003 =  " & Decimal.Parse(H11003.Text).ToString

        strSQL = strSQL & ",H09104 =  " & Decimal.Parse(H09104.Text).ToString
        strSQL = strSQL & ",H09804 =  " & Decimal.Parse(H09804.Text).ToString
        strSQL = strSQL & ",H09904 =  " & Decimal.Parse(H09904.Text).ToString
        strSQL = strSQL & ",H10004 =  " & Decimal.Parse(H10004.Text).ToString

        strSQL = strSQL & ",H10104 =  " & Decimal.Parse(H10104.Text).ToString
        strSQL = strSQL & ",H10804 =  " & Decimal.Parse(H10804.Text).ToString
        strSQL = strSQL & ",H10904 =  " & Decimal.Parse(H10904.Text).ToString
        strSQL = strSQL & ",H11004 =  " & Decimal.Parse(H11004.Text).ToString

        ' Both tables receive the same new stamp within one save.
        strSQL = strSQL & ",UPDCHK = '" & gupdchk(0) & "'"

        strSQL = strSQL & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " & _
                           "  and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
                           "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' Slot 2 holds the UPDCHK read from 様式21HF32; Sql_Update_Set_01 uses slot 1 for the other
        ' table.
        strSQL = strSQL & " AND UPDCHK = '" & gupdchk(2) & "';"

        Sql_Update_Set_02 = strSQL

    End Function


    ''' <summary>
    ''' Save flow: validate, snapshot the stamps, then open a connection and a transaction. Inside
    ''' it the two tables are updated, the follow-on step runs and the screen is reloaded, then
    ''' everything is committed. Any exception restores the stamps, rolls back, logs and alerts. The
    ''' connection is always closed in Finally.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        '登録ボタンクリック

        Dim db As New OdbcDbIf
        ' Nine slots, indexes 0 to 8, the same length as gupdchk, so Array.Copy can move the whole
        ' set in either direction.
        Dim pSaveupdchk(8) As String
        Dim pLow As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        ' Invalid input stops the save before any database work; Gamen_Check has already shown the
        ' alert and set the focus.
        If Gamen_Check() = False Then
            Exit Sub
        End If

        ' The snapshot is needed because Data_Update overwrites slots 0 to 2 and Session("UpdChk")
        ' before the later steps run. If those steps fail and roll back, the stamps must again
        ' match the rows still in the database.
        Array.Copy(gupdchk, pSaveupdchk, 9)

        Try
            Call db.Connect("kokuho", "kokuho", "<db-password>", -1)
            ' Every write and the reload below share this transaction, so they commit or roll back
            ' together.
            Call db.BeginTransaction()
            Call Data_Update(db)

            ' ClsKousin is given the same connection object and the same year, prefecture and
            ' insurer key as this page.
            Dim kousin = New ClsKousin(db) With {.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ, .gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, .gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ}
            Call kousin.基021F3更(0)

            ' The reload runs inside the transaction after the follow-on step. The screen then
            ' shows the stored values and gupdchk picks up the stamps just written.
            Call Data_Set(db)
            ' Commit comes last. Only after it is the confirm prompt cleared, which tells the
            ' return handler that a save succeeded.
            Call db.CommitTransaction()
            戻るボタン.OnClientClick = ""
            ' Shown only after a successful commit; the return button then gets the focus.
            Call JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch ex As Exception
            ' Restores the stamps from before the save; clearing slot 0 drops the stamp of the
            ' failed attempt, and the restored set is stored for the next postback.
            Array.Copy(pSaveupdchk, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            ' Rollback comes after restoring the stamps, so a repeated save compares against the
            ' rows as they were before this attempt.
            Call db.RollbackTransaction()
            Dim ipaddress = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browse = Request.Browser.Browser & Request.Browser.Version
            Call cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipaddress, browse, guserid, "基021F3画", pLow, ex.Source, ex.Message))
            Call JMsgBox(pLow, ex.Message)
        Finally
            ' Runs on both success and failure; the connection opened in this handler is always
            ' closed here.
            Call db.Disconnect()
        End Try

    End Sub


    ''' <summary>
    ''' Opens the specification PDF for the year, whose name is "K020103F_" plus the four-digit year
    ''' of gﾈﾝﾄﾞ and ".pdf", in a new browser window titled "計算式表示".
    ''' </summary>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click

        '仕様ボタンクリック

        Call Window_Open("PDF/K020103F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub

    ''' <summary>
    ''' Return handler. A view-only screen goes straight back to the menu. Otherwise, after a
    ''' completed save it runs ClsKan.基S画 for the key and logs an entry without the cancel label; if
    ''' nothing was saved, it logs a cancel. It then redirects to gmenu, or to the default menu page
    ''' when gmenu is empty.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        '戻るボタンクリック

        If pm.gLock = 1 Then
            ' When gLock is 1 the redirect ends the response, so neither the ClsKan call nor the
            ' log entries below run on a view-only screen.
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If

        End If

        ' The confirm prompt is cleared only by a successful save, or by view-only mode, which has
        ' already redirected above. An empty prompt here therefore means this screen saved its
        ' data.
        If 戻るボタン.OnClientClick = "" Then
            Dim kn As New ClsKan
            ' Receives the same year, prefecture and insurer key as the saved rows; the remaining
            ' arguments are passed as given.
            Call kn.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)

            ' Log entry for a completed entry. The cancel branch logs the same fields with the
            ' label marked (キャンセル).
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "保険基盤", "入力処理（様式２－１号附表（その３））", "")
        Else
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "保険基盤", "入力処理（様式２－１号附表（その３））（キャンセル）", "")
        End If

        ' An empty gmenu falls back to the default menu page; otherwise the user returns to the
        ' page named in the session parameters.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    '-------------------------------------------------------------------------------
    ' 画面遷移（クライアントスクリプト）
    '
    ' 引数  : ARG1 = 遷移ページ名
    ' 　　　  ARG2 = ウィンドウのタイトル（省略可能）
    '
    ' 戻り値: なし
    '-------------------------------------------------------------------------------
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")

        ' A new Random is created on every call.
        Dim rnd As New Random
        ' Next(99999) yields 0 to 99998, formatted to five digits; for example, 42 becomes
        ' "00042". The number gives each registered startup script its own key, since a second
        ' script with the same type and key would be ignored.
        Dim rn As String = rnd.Next(99999).ToString("00000")

        ' The page name and title are inserted into a window.open call inside single quotes. The
        ' title becomes the window name, so opening again with the same title reuses that browser
        ' window.
        ClientScript.RegisterStartupScript(Me.GetType, "Key" & rn, "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    ''' <summary>
    ''' Shows a browser alert on the next render. The first argument is the heading and the second,
    ''' after removing line breaks and quotes, is the body.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        ' Line breaks and both kinds of quote are stripped from the body so the text cannot end
        ' the single-quoted JavaScript string. The heading is inserted unchanged.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The key "Mess1" is fixed, so within one request only the first JMsgBox call registers a
        ' script; later calls with the same key add nothing. The "\n" is sent to the browser as a
        ' JavaScript newline escape between the heading and the body.
        ClientScript.RegisterClientScriptBlock(Me.GetType, "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")

    End Sub

End Class
