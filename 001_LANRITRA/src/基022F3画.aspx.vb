Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Reflection


''' <summary>
''' Entry screen for one insurer and fiscal year over the joined rows of 様式22HF3 and 様式22HF32. The
''' context comes from Session("Param"), and the expected UPDCHK stamps from Session("UpdChk").
''' </summary>
Public Class 基022F3画
    Inherits System.Web.UI.Page
    '************************************************************************************************
    '　クラス名　　：基022F3画(K020203F.aspx)
    '　特記事項　　：無し
    '************************************************************************************************

    ''//*** 変数定義 ***//
    Private guserid As String
    ''' <summary>
    ''' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and gﾈﾝﾄﾞ together pick the row pair. All three appear in the
    ''' SELECT's WHERE clause, in both UPDATE WHERE clauses, and in the values passed to ClsKousin
    ''' and ClsKan. As Integers, the two numbers go into SQL without quotes, so prefecture 5 becomes
    ''' "= 5", not "= 05".
    ''' </summary>
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' gﾈﾝｹﾞﾂ is read only when gchkkey is built, where its year and month fill six characters.
    ''' </summary>
    Private gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' gﾈﾝﾄﾞ is a Date, not a year number. Its four-digit year names the PDF and starts gchkkey. In
    ''' SQL the whole Date is concatenated inside quotes, so the literal is whatever VB's
    ''' Date-to-String conversion produces under the server culture. The read and both writes use
    ''' that same conversion, so they produce the same text.
    ''' </summary>
    Private gﾈﾝﾄﾞ As Date
    ''' <summary>
    ''' gdiv is read only by the gchkkey line, where it is padded to two digits.
    ''' </summary>
    Private gdiv As Integer
    ''' <summary>
    ''' gmenu is where the back button returns to. When it is empty the page falls back to the fixed
    ''' menu page; otherwise it is used unchanged as the redirect target.
    ''' </summary>
    Private gmenu As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer '01:一般　02:退職　03:退一　04:退二
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    Private gchkkey As String
    ''' <summary>
    ''' Slot 0 holds the stamp the current save is writing, slot 1 the UPDCHK last read from
    ''' 様式22HF3, and slot 2 the one from 様式22HF32. The array keeps 9 elements because the save
    ''' handler copies exactly 9 in both directions.
    ''' </summary>
    Private gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    ''' <summary>
    ''' This is created with each page instance, so every request, postbacks included, works with a
    ''' new ClsCommon.
    ''' </summary>
    Private cm As New ClsCommon

    ''' <summary>
    ''' Starts as an empty structure; Page_Load replaces it from the session before any field is
    ''' read.
    ''' </summary>
    Private pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct()

    ''' <summary>
    ''' Runs on every request. On a postback it runs before the button Click handlers, so by the
    ''' time 登録ボタン_Click or 戻るボタン_Click executes, pm, the key fields and gupdchk have already been
    ''' reloaded from the session. Only the first request fills the screen from the database;
    ''' postbacks keep what the browser posted and what view state restored.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'ログインされていない場合はログインページに戻る
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' Response.Redirect ends the response, so nothing below runs when the session has no
            ' Param.
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        'パラメータキー値セット
        guserid = pm.guserid
        ' Page fields do not survive between requests, so they are copied from the struct on every
        ' request. On a postback, the SQL is driven by what the session holds now, not by what it
        ' held on the first load.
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

        ' Key layout: four-digit fiscal year, then year and month of gﾈﾝｹﾞﾂ (six digits), then the
        ' prefecture number padded to 2, the insurer number to 3 and gdiv to 2. Prefecture 5,
        ' insurer 12 and gdiv 1 give the tail "0501201", 17 characters in all.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        'Update時の排他用--------------------
        If Not Session("UpdChk") Is Nothing Then
            ' Page fields are rebuilt on every request, so the stamps read on the first load
            ' survive postbacks only through the session. Gamen_Set and Data_Update store them
            ' back there.
            gupdchk = Session("UpdChk")
        End If


        ' ReadOnly, OnClientClick and added attributes are kept in view state, so setting them
        ' once on the first request is enough. When pm.gLock is 1, the save button is hidden and
        ' the back button loses its confirm prompt.
        If Not IsPostBack Then
            '---------------------------------------------------
            '　初期処理
            '---------------------------------------------------

            '戻るボタン変数化
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            'データロック時
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            ''項目ロック
            年度.Visible = False
            入力フラグ.Visible = False
            入力フラグ.ReadOnly = True

            ' These four boxes are always read-only. A read-only TextBox ignores the posted value,
            ' so their text comes back from view state and is written unchanged to H01001..H01004
            ' on save.
            H01001.ReadOnly = True
            H01002.ReadOnly = True
            H01003.ReadOnly = True
            H01004.ReadOnly = True

            ' Twelve boxes in each of the four column groups, 48 in all, start read-only until
            ' Gamen_Set sees a non-zero 入力フラグ. This must run before Data_Set, which may undo it.
            ' The H071, H081, H091 and H101 boxes are never locked.
            H07801.ReadOnly = True : H07901.ReadOnly = True : H08001.ReadOnly = True
            H08801.ReadOnly = True : H08901.ReadOnly = True : H09001.ReadOnly = True
            ' The first two lines lock 様式22HF3 columns (H078 to H080, H088 to H090). This line and
            ' the next lock the 様式22HF32 columns (H098 to H100, H108 to H110), matching the tb1_
            ' and tb2_ aliases in Sql_Select_Set.
            H09801.ReadOnly = True : H09901.ReadOnly = True : H10001.ReadOnly = True
            H10801.ReadOnly = True : H10901.ReadOnly = True : H11001.ReadOnly = True

            ' The blocks for suffixes 02, 03 and 04 repeat the suffix 01 set exactly. Gamen_Set
            ' unlocks the same 48 names, so a box added here but not there stays read-only for
            ' good.
            H07802.ReadOnly = True : H07902.ReadOnly = True : H08002.ReadOnly = True
            H08802.ReadOnly = True : H08902.ReadOnly = True : H09002.ReadOnly = True
            H09802.ReadOnly = True : H09902.ReadOnly = True : H10002.ReadOnly = True
            H10802.ReadOnly = True : H10902.ReadOnly = True : H11002.ReadOnly = True

            H07803.ReadOnly = True : H07903.ReadOnly = True : H08003.ReadOnly = True
            H08803.ReadOnly = True : H08903.ReadOnly = True : H09003.ReadOnly = True
            H09803.ReadOnly = True : H09903.ReadOnly = True : H10003.ReadOnly = True
            H10803.ReadOnly = True : H10903.ReadOnly = True : H11003.ReadOnly = True

            H07804.ReadOnly = True : H07904.ReadOnly = True : H08004.ReadOnly = True
            H08804.ReadOnly = True : H08904.ReadOnly = True : H09004.ReadOnly = True
            H09804.ReadOnly = True : H09904.ReadOnly = True : H10004.ReadOnly = True
            H10804.ReadOnly = True : H10904.ReadOnly = True : H11004.ReadOnly = True


            'フォーカス時に全選択
            H07101.Attributes.Add("onfocus", "this.select();")
            ' Each amount box gets a client-side handler that selects its whole text on focus, so
            ' a typed value replaces the old figure instead of being appended to it. Read-only
            ' boxes get it too; their text can still be selected and copied.
            H07801.Attributes.Add("onfocus", "this.select();")
            H07901.Attributes.Add("onfocus", "this.select();")
            H08001.Attributes.Add("onfocus", "this.select();")

            入力フラグ.Attributes.Add("onfocus", "this.select();")

            H08101.Attributes.Add("onfocus", "this.select();")
            H08801.Attributes.Add("onfocus", "this.select();")
            H08901.Attributes.Add("onfocus", "this.select();")
            H09001.Attributes.Add("onfocus", "this.select();")

            ' H01001 to H01004 also get the handler, although Page_Load keeps them read-only and
            ' Gamen_Check never parses them because they hold free text.
            H01001.Attributes.Add("onfocus", "this.select();")

            H09101.Attributes.Add("onfocus", "this.select();")
            H09801.Attributes.Add("onfocus", "this.select();")
            H09901.Attributes.Add("onfocus", "this.select();")
            H10001.Attributes.Add("onfocus", "this.select();")

            H10101.Attributes.Add("onfocus", "this.select();")
            H10801.Attributes.Add("onfocus", "this.select();")
            H10901.Attributes.Add("onfocus", "this.select();")
            H11001.Attributes.Add("onfocus", "this.select();")

            ' Each suffix group has 16 amount boxes plus one H010 text box. Across four suffixes
            ' that makes 64 amount boxes: 16 that are always editable (H071, H081, H091, H101) and
            ' 48 that can be locked.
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
            年度見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(後期高齢者支援金分･不均一賦課)"
            都道府県番号.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            保険者番号.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + 都道府県番号.Text, "")
            保険者名.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " + 保険者番号.Text, "")

            ' The Boolean that Data_Set returns is not checked here. On a database error Data_Set
            ' has already registered an alert, and the boxes keep their markup values and stay
            ' locked.
            Data_Set()
            ' Focuses the first visible, editable TextBox among the children of the page's
            ' top-level controls. It runs after Data_Set, so boxes unlocked by 入力フラグ count. Exit
            ' For leaves only the inner loop.
            For Each a In Page.Controls
                ' Only the direct children of each top-level page control are examined. A TextBox
                ' nested one level deeper, inside another container, is not considered.
                For Each b In a.Controls
                    ' The non-generic ControlCollection enumerator types a and b as Object, so
                    ' Visible, ReadOnly and Focus are late-bound calls. They are reached only
                    ' after this check, which compares the full type name, so only plain TextBox
                    ' instances match, not subclasses.
                    If b.GetType.ToString = "System.Web.UI.WebControls.TextBox" Then
                        If b.Visible = True And b.ReadOnly = False Then
                            ' Focus asks the page to place the cursor on this box when the
                            ' response loads. Within each container, the first box that matches is
                            ' the one chosen.
                            b.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Opens and closes its own connection and reports a failure as an alert instead of throwing.
    ''' Returns True only when the query ran.
    ''' </summary>
    Private Function Data_Set() As Boolean
        ' Rs starts as Nothing so the catch block can tell whether ExecuteSql2 had returned a
        ' reader before the failure.
        Dim Rs As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        ' Each call creates a new OdbcDbIf, so this overload owns its connection from Connect to
        ' Disconnect and never takes part in a transaction.
        Dim dbAccess As OdbcDbIf = New OdbcDbIf()
        Dim bolRtn As Boolean = False

        strSQL = Sql_Select_Set()

        ' The Try covers connect, execute and read, so any failure ends in the alert below. That
        ' includes a column alias that Gamen_Set cannot find in the reader.
        Try
            'DBオープン
            dbAccess.Connect("kokuho", "kokuho", "kokuho", -1)
            'SQLの実行
            Rs = dbAccess.ExecuteSql2(strSQL, -1)
            ' The inner join needs rows in both tables. With no matching pair, the boxes keep
            ' their markup values, Gamen_Set is skipped and no stamps are stored. A later save
            ' then affects no row and reports the concurrent-edit message.
            If Rs.HasRows Then
                ' Only the first row is read; any further rows the join returns are ignored.
                Rs.Read()
                Call Gamen_Set(Rs)
            End If
            dbAccess.Disconnect()
            Rs.Dispose()
            ' This is True even when the join returned no rows, so a True result does not mean the
            ' boxes were filled or the stamps stored.
            bolRtn = True
        Catch ex As Exception
            If Rs IsNot Nothing Then Rs.Dispose()
            ' Disconnect runs on the failure path as well, so the connection is closed even though
            ' the exception is not passed on.
            dbAccess.Disconnect()
            ' The exception becomes a browser alert titled Data_Set and is not rethrown, so
            ' Page_Load continues and the page still renders.
            JMsgBox("Data_Set", ex.Message)
        End Try

        Data_Set = bolRtn
    End Function
    ''' <summary>
    ''' Runs on the caller's open connection and transaction. It logs and rethrows instead of
    ''' showing an alert, so the save handler can roll back.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim Rs As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim bolRtn As Boolean = False
        ' mName is "Data_Set", the name Reflection reports for the running method, and it labels
        ' the error log line.
        Dim mName As String = MethodBase.GetCurrentMethod.Name

        strSQL = Sql_Select_Set()

        Try
            ' There is no Connect or Disconnect here. The query runs on the caller's db, already
            ' inside its transaction, so it reads the rows as this transaction has just written
            ' them.
            Rs = db.ExecuteSql2(strSQL, -1)
            ' With no row, the boxes and stamps stay as they were. After a save, the screen then
            ' keeps the user's formatted entries and the stamps that Data_Update stored.
            If Rs.HasRows Then
                Rs.Read()
                Call Gamen_Set(Rs)
            End If
            Rs.Dispose()
            ' As in the other overload, True does not say whether a row was found.
            bolRtn = True
        Catch ex As Exception

            ' The client address and browser string are gathered only for the log line; they play
            ' no part in the SQL.
            Dim WebClientIp = HttpContext.Current.Request.UserHostAddress
            Dim Browser As String = Request.Browser.Browser & Request.Browser.Version

            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, WebClientIp, Browser, guserid, "基022F3画", mName, ex.Source, ex.Message))
            ' Rethrowing hands control to the catch block of 登録ボタン_Click, which rolls back the
            ' whole save even though both UPDATEs had succeeded.
            Throw ex
        End Try

        Data_Set = bolRtn
    End Function
    ''' <summary>
    ''' Writes both tables under the stamp check and throws on any miss. The caller owns the
    ''' transaction and must roll back when this throws.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim strSQL As String = ""
        Dim bolRtn As Boolean = False
        Dim mName As String = MethodBase.GetCurrentMethod.Name

        ' One timestamp is taken here and written to both tables, so after a save the two rows
        ' carry the same UPDCHK.
        Dim dtkousin As System.DateTime = DateTime.Now
        ' The stamp is the date and time to the second (19 characters) followed by the unpadded
        ' millisecond count, cut to 20 characters. Only the first millisecond digit survives, so 5
        ' ms, 56 ms and 567 ms all end in "5". Millisecond always has at least one digit, so the
        ' string is never shorter than 20 and Substring cannot run short.
        gupdchk(0) = dtkousin.ToString("yyyy/MM/dd HH:mm:ss") & dtkousin.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try

            ' The UPDATE text is built inside the Try from the boxes Gamen_Check normalised on
            ' this request. A parse error in the builder is therefore logged and rethrown like a
            ' database error.
            strSQL = Sql_Update_Set_01()
            ' A return of 0 means the row no longer has the stamp read earlier, or does not exist.
            ' Throwing makes the caller roll back. 様式22HF3 is written first, so a miss on 様式22HF32
            ' also undoes that first UPDATE.
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' 様式22HF32 is written second, with the same new stamp, and checked against gupdchk(2).
            strSQL = Sql_Update_Set_02()
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            'UPDCHK値更新
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            Session("UpdChk") = gupdchk

            bolRtn = True
        Catch ex As Exception
            Dim WebClientIp = HttpContext.Current.Request.UserHostAddress
            Dim Browser As String = Request.Browser.Browser & Request.Browser.Version

            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, WebClientIp, Browser, guserid, "基022F3画", mName, ex.Source, ex.Message))
            ' The exception is logged here and again in the catch block of 登録ボタン_Click, which also
            ' shows its message to the user.
            Throw ex
        End Try

        Data_Update = bolRtn
    End Function

    ''' <summary>
    ''' Builds the single SELECT that both Data_Set overloads run. Its column list covers every
    ''' column the two UPDATE builders write, plus 年度 and both UPDCHK stamps, each under a tb1_ or
    ''' tb2_ alias.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim strSQL As String = ""

        'SQL文の編集
        strSQL = "select "
        strSQL = strSQL & " tb1.年度 as tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 as tb1_保険者番号"

        ' The columns are listed in a different order from the one Gamen_Set uses. Order does not
        ' matter, because Gamen_Set looks up each value by its alias.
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

        ' 省令8条 is text. Gamen_Set copies it into its control without number formatting, and
        ' Sql_Update_Set_01 writes it back in quotes.
        strSQL = strSQL & ",tb1.省令8条 as tb1_省令8条"

        strSQL = strSQL & ",tb2.H09101 as tb2_H09101"
        strSQL = strSQL & ",tb2.H09102 as tb2_H09102"
        strSQL = strSQL & ",tb2.H09103 as tb2_H09103"
        strSQL = strSQL & ",tb2.H09104 as tb2_H09104"

        strSQL = strSQL & ",tb2.H10101 as tb2_H10101"
        strSQL = strSQL & ",tb2.H10102 as tb2_H10102"
        strSQL = strSQL & ",tb2.H10103 as tb2_H10103"
        strSQL = strSQL & ",tb2.H10104 as tb2_H10104"

        ' In Gamen_Set, 入力フラグ decides whether the 48 lockable boxes become editable.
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

        ' Both stamps are read in the same statement as the data they guard, so the values shown
        ' and the stamps checked at save time come from one read.
        strSQL = strSQL & ",tb1.UPDCHK as tb1_UPDCHK"
        strSQL = strSQL & ",tb2.UPDCHK as tb2_UPDCHK"

        ' Both tables have the key columns and UPDCHK, so every column is aliased with a tb1_ or
        ' tb2_ prefix. Gamen_Set reads the reader only through these aliases.
        strSQL = strSQL & " from " & "様式22HF3" & " as tb1"

        '追加
        strSQL = strSQL & " inner join 様式22HF32 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        ' The read and both UPDATE statements build the same three key conditions the same way
        ' from gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, so they address the same pair of rows.
        strSQL = strSQL & "  where tb1." & "年度" & " =  " & "'" & gﾈﾝﾄﾞ & "'"
        ' The integer keys go in without quotes, for example insurer 12 gives "= 12"; only 年度 is
        ' quoted.
        strSQL = strSQL & "   and   tb1." & "都道府県番号" & " =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        strSQL = strSQL & "   and   tb1." & "保険者番号" & " =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The statement ends with a semicolon, as both UPDATE statements do.
        strSQL = strSQL & ";"

        Sql_Select_Set = strSQL

    End Function

    ''' <summary>
    ''' Fills every box and label from the reader's current row, so the caller must already have
    ''' called Read. It unlocks the 48 lockable boxes when 入力フラグ is not "0", and it stores both
    ''' stamps in gupdchk and in the session. It always returns True.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        入力フラグ.Text = IIf(Not IsDBNull(Rd.Item("tb2_入力フラグ")), String.Format("{0:0}", Rd.Item("tb2_入力フラグ")), "0")

        ' The pattern prints whole numbers with thousands separators: 1234567 as "1,234,567", 0 as
        ' "0", -500 as "-500". A NULL column shows "0", and a later save writes that back as 0.
        H07101.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07101")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07101")), "0")
        ' IIf is a function, so both branches are evaluated before the test. String.Format runs
        ' even for a NULL column, formats the DBNull as an empty string, and that result is
        ' discarded in favour of "0".
        H07801.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07801")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07801")), "0")
        H07901.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07901")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07901")), "0")
        H08001.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08001")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08001")), "0")

        H08101.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08101")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08101")), "0")
        H08801.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08801")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08801")), "0")
        H08901.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08901")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08901")), "0")
        H09001.Text = IIf(Not IsDBNull(Rd.Item("tb1_H09001")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09001")), "0")

        ' The H010xx columns are shown as stored, without number formatting. A NULL shows as an
        ' empty string, which a save writes back as ''.
        H01001.Text = IIf(Not IsDBNull(Rd.Item("tb1_H01001")), Rd.Item("tb1_H01001"), "")

        ' The tb2_ columns come from 様式22HF32. They fill the H091 to H110 boxes, which
        ' Sql_Update_Set_02 writes back to that same table.
        H09101.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09101")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09101")), "0")
        H09801.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09801")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09801")), "0")
        H09901.Text = IIf(Not IsDBNull(Rd.Item("tb2_H09901")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H09901")), "0")
        H10001.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10001")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10001")), "0")

        H10101.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10101")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10101")), "0")
        H10801.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10801")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10801")), "0")
        H10901.Text = IIf(Not IsDBNull(Rd.Item("tb2_H10901")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H10901")), "0")
        H11001.Text = IIf(Not IsDBNull(Rd.Item("tb2_H11001")), String.Format("{0:###,###,###,##0}", Rd.Item("tb2_H11001")), "0")

        '-----
        H07102.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07102")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07102")), "0")
        H07802.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07802")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07802")), "0")
        H07902.Text = IIf(Not IsDBNull(Rd.Item("tb1_H07902")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H07902")), "0")
        H08002.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08002")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08002")), "0")

        H08102.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08102")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08102")), "0")
        H08802.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08802")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08802")), "0")
        H08902.Text = IIf(Not IsDBNull(Rd.Item("tb1_H08902")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H08902")), "0")
        H09002.Text = IIf(Not IsDBNull(Rd.Item("tb1_H09002")), String.Format("{0:###,###,###,##0}", Rd.Item("tb1_H09002")), "0")

        ' IIf returns Object, so assigning it to Text converts the stored value to String
        ' implicitly.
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


        ' A flag of "0", including a NULL flag that Gamen_Set reads as "0", keeps the 48 boxes
        ' below read-only. Any other value makes them editable with a white background. This block
        ' only unlocks; locking happens once in Page_Load, so a re-read that finds "0" leaves the
        ' boxes as they were.
        If 入力フラグ.Text <> "0" Then

            ' BackColor is kept in view state like ReadOnly, so an unlocked box stays white and
            ' editable across postbacks without Gamen_Set running again.
            H07801.ReadOnly = False : H07801.BackColor = System.Drawing.Color.White
            H07901.ReadOnly = False : H07901.BackColor = System.Drawing.Color.White
            H08001.ReadOnly = False : H08001.BackColor = System.Drawing.Color.White
            H08801.ReadOnly = False : H08801.BackColor = System.Drawing.Color.White
            H08901.ReadOnly = False : H08901.BackColor = System.Drawing.Color.White
            H09001.ReadOnly = False : H09001.BackColor = System.Drawing.Color.White

            H09801.ReadOnly = False : H09801.BackColor = System.Drawing.Color.White
            H09901.ReadOnly = False : H09901.BackColor = System.Drawing.Color.White
            H10001.ReadOnly = False : H10001.BackColor = System.Drawing.Color.White
            H10801.ReadOnly = False : H10801.BackColor = System.Drawing.Color.White
            H10901.ReadOnly = False : H10901.BackColor = System.Drawing.Color.White
            H11001.ReadOnly = False : H11001.BackColor = System.Drawing.Color.White


            ' Suffixes 02, 03 and 04 unlock the same twelve columns each, matching the locking
            ' lines in Page_Load one for one.
            H07802.ReadOnly = False : H07802.BackColor = System.Drawing.Color.White
            H07902.ReadOnly = False : H07902.BackColor = System.Drawing.Color.White
            H08002.ReadOnly = False : H08002.BackColor = System.Drawing.Color.White
            H08802.ReadOnly = False : H08802.BackColor = System.Drawing.Color.White
            H08902.ReadOnly = False : H08902.BackColor = System.Drawing.Color.White
            H09002.ReadOnly = False : H09002.BackColor = System.Drawing.Color.White

            H09802.ReadOnly = False : H09802.BackColor = System.Drawing.Color.White
            H09902.ReadOnly = False : H09902.BackColor = System.Drawing.Color.White
            H10002.ReadOnly = False : H10002.BackColor = System.Drawing.Color.White
            H10802.ReadOnly = False : H10802.BackColor = System.Drawing.Color.White
            H10902.ReadOnly = False : H10902.BackColor = System.Drawing.Color.White
            H11002.ReadOnly = False : H11002.BackColor = System.Drawing.Color.White

            H07803.ReadOnly = False : H07803.BackColor = System.Drawing.Color.White
            H07903.ReadOnly = False : H07903.BackColor = System.Drawing.Color.White
            H08003.ReadOnly = False : H08003.BackColor = System.Drawing.Color.White
            H08803.ReadOnly = False : H08803.BackColor = System.Drawing.Color.White
            H08903.ReadOnly = False : H08903.BackColor = System.Drawing.Color.White
            H09003.ReadOnly = False : H09003.BackColor = System.Drawing.Color.White

            H09803.ReadOnly = False : H09803.BackColor = System.Drawing.Color.White
            H09903.ReadOnly = False : H09903.BackColor = System.Drawing.Color.White
            H10003.ReadOnly = False : H10003.BackColor = System.Drawing.Color.White
            H10803.ReadOnly = False : H10803.BackColor = System.Drawing.Color.White
            H10903.ReadOnly = False : H10903.BackColor = System.Drawing.Color.White
            H11003.ReadOnly = False : H11003.BackColor = System.Drawing.Color.White

            H07804.ReadOnly = False : H07804.BackColor = System.Drawing.Color.White
            H07904.ReadOnly = False : H07904.BackColor = System.Drawing.Color.White
            H08004.ReadOnly = False : H08004.BackColor = System.Drawing.Color.White
            H08804.ReadOnly = False : H08804.BackColor = System.Drawing.Color.White
            H08904.ReadOnly = False : H08904.BackColor = System.Drawing.Color.White
            H09004.ReadOnly = False : H09004.BackColor = System.Drawing.Color.White

            H09804.ReadOnly = False : H09804.BackColor = System.Drawing.Color.White
            H09904.ReadOnly = False : H09904.BackColor = System.Drawing.Color.White
            H10004.ReadOnly = False : H10004.BackColor = System.Drawing.Color.White
            H10804.ReadOnly = False : H10804.BackColor = System.Drawing.Color.White
            H10904.ReadOnly = False : H10904.BackColor = System.Drawing.Color.White
            H11004.ReadOnly = False : H11004.BackColor = System.Drawing.Color.White

        End If


        '(排他用)
        gupdchk(0) = ""
        ' The stamps are taken on every read, including the re-read after a save, and stored in
        ' the session for the next save. gupdchk(0) is emptied because no write is pending.
        gupdchk(1) = Rd.Item("tb1_UPDCHK")
        ' The stamps are taken even when some boxes came from NULL columns. Sql_Update_Set_01 and
        ' Sql_Update_Set_02 later put these values in their AND UPDCHK conditions.
        gupdchk(2) = Rd.Item("tb2_UPDCHK")
        ' Storing the stamps here is what lets a postback's Page_Load restore the ones read on
        ' this request.
        Session("UpdChk") = gupdchk

        Return True
    End Function

    ''' <summary>
    ''' Validates and reformats every amount box in place, read-only ones included. When any entry
    ''' is not numeric, it returns False, shows one alert and focuses the first bad box.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        ' bolErr records that at least one box failed. focusItem keeps the first failing box so
        ' the cursor can go there after every box has been processed.
        Dim bolRtn As Boolean = False, bolErr As Boolean = False
        Dim focusItem As TextBox = Nothing

        'データチェック
        '金額項目
        H07101.Text = StrConv(H07101.Text, VbStrConv.Narrow)
        ' With NumberStyles.Any and no provider, the current culture's rules apply, so group
        ' separators, a sign and surrounding spaces are accepted. An empty box fails and counts as
        ' an error. The parsed value goes into a temporary made for the 0D literal and is thrown
        ' away; only the success flag is used, and CDec parses the text again below.
        If Decimal.TryParse(H07101.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' An entry that does not parse is replaced by "0" on screen. Both statements after
            ' Then belong to the single-line If, so only the first bad box is remembered for
            ' focus.
            H07101.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H07101
        Else
            ' A valid entry is written back with thousands separators and no decimals. For
            ' example, 1234567 becomes "1,234,567" and 12.5 becomes "13". The SQL builders later
            ' parse this formatted text.
            H07101.Text = String.Format("{0:###,###,###,##0}", CDec(H07101.Text))
        End If
        ' Every box goes through the same three steps. StrConv Narrow turns full-width input such
        ' as "１２３４" into "1234", TryParse decides whether it is valid, and a valid value is
        ' reformatted, here as "1,234".
        H07801.Text = StrConv(H07801.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H07801.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07801.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H07801
        Else
            H07801.Text = String.Format("{0:###,###,###,##0}", CDec(H07801.Text))
        End If
        H07901.Text = StrConv(H07901.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H07901.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07901.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H07901
        Else
            H07901.Text = String.Format("{0:###,###,###,##0}", CDec(H07901.Text))
        End If
        H08001.Text = StrConv(H08001.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08001.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08001.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08001
        Else
            H08001.Text = String.Format("{0:###,###,###,##0}", CDec(H08001.Text))
        End If

        H08101.Text = StrConv(H08101.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08101.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08101.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08101
        Else
            H08101.Text = String.Format("{0:###,###,###,##0}", CDec(H08101.Text))
        End If
        H08801.Text = StrConv(H08801.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08801.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08801.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08801
        Else
            H08801.Text = String.Format("{0:###,###,###,##0}", CDec(H08801.Text))
        End If
        H08901.Text = StrConv(H08901.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08901.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08901.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08901
        Else
            H08901.Text = String.Format("{0:###,###,###,##0}", CDec(H08901.Text))
        End If
        H09001.Text = StrConv(H09001.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09001.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09001.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09001
        Else
            H09001.Text = String.Format("{0:###,###,###,##0}", CDec(H09001.Text))
        End If

        ' The H091 and H101 groups belong to 様式22HF32. The checks follow the suffix groups, not
        ' the table boundaries.
        H09101.Text = StrConv(H09101.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09101.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09101.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09101
        Else
            H09101.Text = String.Format("{0:###,###,###,##0}", CDec(H09101.Text))
        End If
        H09801.Text = StrConv(H09801.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09801.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09801.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09801
        Else
            H09801.Text = String.Format("{0:###,###,###,##0}", CDec(H09801.Text))
        End If
        H09901.Text = StrConv(H09901.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09901.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09901.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09901
        Else
            H09901.Text = String.Format("{0:###,###,###,##0}", CDec(H09901.Text))
        End If
        H10001.Text = StrConv(H10001.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10001.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10001.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10001
        Else
            H10001.Text = String.Format("{0:###,###,###,##0}", CDec(H10001.Text))
        End If

        H10101.Text = StrConv(H10101.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10101.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10101.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10101
        Else
            H10101.Text = String.Format("{0:###,###,###,##0}", CDec(H10101.Text))
        End If
        H10801.Text = StrConv(H10801.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10801.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10801.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10801
        Else
            H10801.Text = String.Format("{0:###,###,###,##0}", CDec(H10801.Text))
        End If
        H10901.Text = StrConv(H10901.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10901.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10901.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10901
        Else
            H10901.Text = String.Format("{0:###,###,###,##0}", CDec(H10901.Text))
        End If
        H11001.Text = StrConv(H11001.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11001.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11001.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H11001
        Else
            H11001.Text = String.Format("{0:###,###,###,##0}", CDec(H11001.Text))
        End If

        '----H11
        H07102.Text = StrConv(H07102.Text, VbStrConv.Narrow)
        ' The checks run through suffix 01, then 02, 03 and 04, and the first failure in that
        ' order gets focus. For example, with bad text in both H07801 and H07102, H07801 is the
        ' box focused.
        If Decimal.TryParse(H07102.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07102.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H07102
        Else
            H07102.Text = String.Format("{0:###,###,###,##0}", CDec(H07102.Text))
        End If
        H07802.Text = StrConv(H07802.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H07802.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07802.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H07802
        Else
            H07802.Text = String.Format("{0:###,###,###,##0}", CDec(H07802.Text))
        End If
        H07902.Text = StrConv(H07902.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H07902.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07902.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H07902
        Else
            H07902.Text = String.Format("{0:###,###,###,##0}", CDec(H07902.Text))
        End If
        H08002.Text = StrConv(H08002.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08002.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08002.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08002
        Else
            H08002.Text = String.Format("{0:###,###,###,##0}", CDec(H08002.Text))
        End If

        H08102.Text = StrConv(H08102.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08102.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08102.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08102
        Else
            H08102.Text = String.Format("{0:###,###,###,##0}", CDec(H08102.Text))
        End If
        H08802.Text = StrConv(H08802.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08802.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08802.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08802
        Else
            H08802.Text = String.Format("{0:###,###,###,##0}", CDec(H08802.Text))
        End If
        H08902.Text = StrConv(H08902.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08902.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08902.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08902
        Else
            H08902.Text = String.Format("{0:###,###,###,##0}", CDec(H08902.Text))
        End If
        H09002.Text = StrConv(H09002.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09002.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09002.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09002
        Else
            H09002.Text = String.Format("{0:###,###,###,##0}", CDec(H09002.Text))
        End If

        H09102.Text = StrConv(H09102.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09102.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09102.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09102
        Else
            H09102.Text = String.Format("{0:###,###,###,##0}", CDec(H09102.Text))
        End If
        H09802.Text = StrConv(H09802.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09802.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09802.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09802
        Else
            H09802.Text = String.Format("{0:###,###,###,##0}", CDec(H09802.Text))
        End If
        H09902.Text = StrConv(H09902.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09902.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09902.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09902
        Else
            H09902.Text = String.Format("{0:###,###,###,##0}", CDec(H09902.Text))
        End If
        H10002.Text = StrConv(H10002.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10002.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10002.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10002
        Else
            H10002.Text = String.Format("{0:###,###,###,##0}", CDec(H10002.Text))
        End If

        H10102.Text = StrConv(H10102.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10102.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10102.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10102
        Else
            H10102.Text = String.Format("{0:###,###,###,##0}", CDec(H10102.Text))
        End If
        H10802.Text = StrConv(H10802.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10802.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10802.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10802
        Else
            H10802.Text = String.Format("{0:###,###,###,##0}", CDec(H10802.Text))
        End If
        H10902.Text = StrConv(H10902.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10902.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10902.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10902
        Else
            H10902.Text = String.Format("{0:###,###,###,##0}", CDec(H10902.Text))
        End If
        H11002.Text = StrConv(H11002.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11002.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11002.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H11002
        Else
            H11002.Text = String.Format("{0:###,###,###,##0}", CDec(H11002.Text))
        End If

        'H13
        H07103.Text = StrConv(H07103.Text, VbStrConv.Narrow)
        ' Read-only boxes in this group are validated too. Their text comes from view state, so it
        ' normally holds values Gamen_Set formatted, and those pass.
        If Decimal.TryParse(H07103.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07103.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H07103
        Else
            H07103.Text = String.Format("{0:###,###,###,##0}", CDec(H07103.Text))
        End If
        H07803.Text = StrConv(H07803.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H07803.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07803.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H07803
        Else
            H07803.Text = String.Format("{0:###,###,###,##0}", CDec(H07803.Text))
        End If
        H07903.Text = StrConv(H07903.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H07903.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07903.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H07903
        Else
            H07903.Text = String.Format("{0:###,###,###,##0}", CDec(H07903.Text))
        End If
        H08003.Text = StrConv(H08003.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08003.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08003.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08003
        Else
            H08003.Text = String.Format("{0:###,###,###,##0}", CDec(H08003.Text))
        End If

        H08103.Text = StrConv(H08103.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08103.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08103.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08103
        Else
            H08103.Text = String.Format("{0:###,###,###,##0}", CDec(H08103.Text))
        End If
        H08803.Text = StrConv(H08803.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08803.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08803.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08803
        Else
            H08803.Text = String.Format("{0:###,###,###,##0}", CDec(H08803.Text))
        End If
        H08903.Text = StrConv(H08903.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08903.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08903.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08903
        Else
            H08903.Text = String.Format("{0:###,###,###,##0}", CDec(H08903.Text))
        End If
        H09003.Text = StrConv(H09003.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09003.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09003.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09003
        Else
            H09003.Text = String.Format("{0:###,###,###,##0}", CDec(H09003.Text))
        End If

        H09103.Text = StrConv(H09103.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09103.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09103.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09103
        Else
            H09103.Text = String.Format("{0:###,###,###,##0}", CDec(H09103.Text))
        End If
        H09803.Text = StrConv(H09803.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09803.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09803.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09803
        Else
            H09803.Text = String.Format("{0:###,###,###,##0}", CDec(H09803.Text))
        End If
        H09903.Text = StrConv(H09903.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09903.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09903.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09903
        Else
            H09903.Text = String.Format("{0:###,###,###,##0}", CDec(H09903.Text))
        End If
        H10003.Text = StrConv(H10003.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10003.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10003.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10003
        Else
            H10003.Text = String.Format("{0:###,###,###,##0}", CDec(H10003.Text))
        End If

        H10103.Text = StrConv(H10103.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10103.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10103.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10103
        Else
            H10103.Text = String.Format("{0:###,###,###,##0}", CDec(H10103.Text))
        End If
        H10803.Text = StrConv(H10803.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10803.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10803.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10803
        Else
            H10803.Text = String.Format("{0:###,###,###,##0}", CDec(H10803.Text))
        End If
        H10903.Text = StrConv(H10903.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10903.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10903.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10903
        Else
            H10903.Text = String.Format("{0:###,###,###,##0}", CDec(H10903.Text))
        End If
        H11003.Text = StrConv(H11003.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11003.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11003.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H11003
        Else
            H11003.Text = String.Format("{0:###,###,###,##0}", CDec(H11003.Text))
        End If

        'H14
        H07104.Text = StrConv(H07104.Text, VbStrConv.Narrow)
        ' Suffix 04 is checked last, so a bad box here gets focus only when every earlier box
        ' parsed.
        If Decimal.TryParse(H07104.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07104.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H07104
        Else
            H07104.Text = String.Format("{0:###,###,###,##0}", CDec(H07104.Text))
        End If
        H07804.Text = StrConv(H07804.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H07804.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07804.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H07804
        Else
            H07804.Text = String.Format("{0:###,###,###,##0}", CDec(H07804.Text))
        End If
        H07904.Text = StrConv(H07904.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H07904.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07904.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H07904
        Else
            H07904.Text = String.Format("{0:###,###,###,##0}", CDec(H07904.Text))
        End If
        H08004.Text = StrConv(H08004.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08004.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08004.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08004
        Else
            H08004.Text = String.Format("{0:###,###,###,##0}", CDec(H08004.Text))
        End If

        H08104.Text = StrConv(H08104.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08104.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08104.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08104
        Else
            H08104.Text = String.Format("{0:###,###,###,##0}", CDec(H08104.Text))
        End If
        H08804.Text = StrConv(H08804.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08804.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08804.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08804
        Else
            H08804.Text = String.Format("{0:###,###,###,##0}", CDec(H08804.Text))
        End If
        H08904.Text = StrConv(H08904.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H08904.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08904.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H08904
        Else
            H08904.Text = String.Format("{0:###,###,###,##0}", CDec(H08904.Text))
        End If
        H09004.Text = StrConv(H09004.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09004.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09004.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09004
        Else
            H09004.Text = String.Format("{0:###,###,###,##0}", CDec(H09004.Text))
        End If

        H09104.Text = StrConv(H09104.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09104.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09104.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09104
        Else
            H09104.Text = String.Format("{0:###,###,###,##0}", CDec(H09104.Text))
        End If
        H09804.Text = StrConv(H09804.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09804.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09804.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09804
        Else
            H09804.Text = String.Format("{0:###,###,###,##0}", CDec(H09804.Text))
        End If
        H09904.Text = StrConv(H09904.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H09904.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09904.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H09904
        Else
            H09904.Text = String.Format("{0:###,###,###,##0}", CDec(H09904.Text))
        End If
        H10004.Text = StrConv(H10004.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10004.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10004.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10004
        Else
            H10004.Text = String.Format("{0:###,###,###,##0}", CDec(H10004.Text))
        End If

        H10104.Text = StrConv(H10104.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10104.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10104.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10104
        Else
            H10104.Text = String.Format("{0:###,###,###,##0}", CDec(H10104.Text))
        End If
        H10804.Text = StrConv(H10804.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10804.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10804.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10804
        Else
            H10804.Text = String.Format("{0:###,###,###,##0}", CDec(H10804.Text))
        End If
        H10904.Text = StrConv(H10904.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H10904.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10904.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H10904
        Else
            H10904.Text = String.Format("{0:###,###,###,##0}", CDec(H10904.Text))
        End If
        H11004.Text = StrConv(H11004.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H11004.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11004.Text = 0 : If bolErr = False Then bolErr = True : focusItem = H11004
        Else
            H11004.Text = String.Format("{0:###,###,###,##0}", CDec(H11004.Text))
        End If

        ' By now every box has been normalised, valid or not, so the page shows the cleaned
        ' values. focusItem is always set when bolErr is True.
        If bolErr = True Then
            ' One alert covers all failing boxes. Its title and text are fixed, so the only sign
            ' of which box failed is where the focus lands.
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            focusItem.Focus()
            bolRtn = False
        Else
            bolRtn = True
        End If

        Gamen_Check = bolRtn
    End Function

    ''' <summary>
    ''' Builds the UPDATE for 様式22HF3 from the box texts as Gamen_Check left them. Only a row whose
    ''' UPDCHK still equals gupdchk(1) is changed.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim strSQL As String

        'SQL文の編集
        strSQL = "UPDATE " & "様式22HF3" & " SET "
        ' Decimal.Parse accepts the separators Gamen_Check added, so "1,234,567" goes into the SQL
        ' as 1234567. This depends on Gamen_Check having run first; text that is not a number
        ' would throw here.
        strSQL = strSQL & " H07101 =  " & Decimal.Parse(H07101.Text).ToString
        ' Because Gamen_Check left only whole numbers, ToString gives plain digits with an
        ' optional minus sign, such as 1234567 or -500. No decimal separator reaches the SQL.
        strSQL = strSQL & ",H07801 =  " & Decimal.Parse(H07801.Text).ToString
        strSQL = strSQL & ",H07901 =  " & Decimal.Parse(H07901.Text).ToString
        strSQL = strSQL & ",H08001 =  " & Decimal.Parse(H08001.Text).ToString

        strSQL = strSQL & ",H08101 =  " & Decimal.Parse(H08101.Text).ToString
        strSQL = strSQL & ",H08801 =  " & Decimal.Parse(H08801.Text).ToString
        strSQL = strSQL & ",H08901 =  " & Decimal.Parse(H08901.Text).ToString
        strSQL = strSQL & ",H09001 =  " & Decimal.Parse(H09001.Text).ToString

        ' Free-text columns pass through cm.SanitizeSQL and are wrapped in single quotes. Numeric
        ' columns are emitted bare.
        strSQL = strSQL & ",H01001 = " & "'" & cm.SanitizeSQL(H01001.Text) & "'"

        'H11
        strSQL = strSQL & ",H07102 =  " & Decimal.Parse(H07102.Text).ToString
        strSQL = strSQL & ",H07802 =  " & Decimal.Parse(H07802.Text).ToString
        strSQL = strSQL & ",H07902 =  " & Decimal.Parse(H07902.Text).ToString
        strSQL = strSQL & ",H08002 =  " & Decimal.Parse(H08002.Text).ToString

        strSQL = strSQL & ",H08102 =  " & Decimal.Parse(H08102.Text).ToString
        strSQL = strSQL & ",H08802 =  " & Decimal.Parse(H08802.Text).ToString
        strSQL = strSQL & ",H08902 =  " & Decimal.Parse(H08902.Text).ToString
        strSQL = strSQL & ",H09002 =  " & Decimal.Parse(H09002.Text).ToString
        strSQL = strSQL & ",H01002 = " & "'" & cm.SanitizeSQL(H01002.Text) & "'"

        'H13
        strSQL = strSQL & ",H07103 =  " & Decimal.Parse(H07103.Text).ToString
        strSQL = strSQL & ",H07803 =  " & Decimal.Parse(H07803.Text).ToString
        strSQL = strSQL & ",H07903 =  " & Decimal.Parse(H07903.Text).ToString
        strSQL = strSQL & ",H08003 =  " & Decimal.Parse(H08003.Text).ToString

        strSQL = strSQL & ",H08103 =  " & Decimal.Parse(H08103.Text).ToString
        strSQL = strSQL & ",H08803 =  " & Decimal.Parse(H08803.Text).ToString
        strSQL = strSQL & ",H08903 =  " & Decimal.Parse(H08903.Text).ToString
        strSQL = strSQL & ",H09003 =  " & Decimal.Parse(H09003.Text).ToString

        strSQL = strSQL & ",H01003 = " & "'" & cm.SanitizeSQL(H01003.Text) & "'"

        'H14
        strSQL = strSQL & ",H07104 =  " & Decimal.Parse(H07104.Text).ToString
        strSQL = strSQL & ",H07804 =  " & Decimal.Parse(H07804.Text).ToString
        strSQL = strSQL & ",H07904 =  " & Decimal.Parse(H07904.Text).ToString
        strSQL = strSQL & ",H08004 =  " & Decimal.Parse(H08004.Text).ToString

        strSQL = strSQL & ",H08104 =  " & Decimal.Parse(H08104.Text).ToString
        strSQL = strSQL & ",H08804 =  " & Decimal.Parse(H08804.Text).ToString
        strSQL = strSQL & ",H08904 =  " & Decimal.Parse(H08904.Text).ToString
        strSQL = strSQL & ",H09004 =  " & Decimal.Parse(H09004.Text).ToString

        strSQL = strSQL & ",H01004 = " & "'" & cm.SanitizeSQL(H01004.Text) & "'"

        ' The key columns are written back from the labels that Gamen_Set filled, e.g. "05"
        ' becomes 5. Labels do not post back; their text comes from view state.
        strSQL = strSQL & ",都道府県番号 =  " & Decimal.Parse(都道府県番号.Text).ToString
        strSQL = strSQL & ",保険者番号 =  " & Decimal.Parse(保険者番号.Text).ToString
        strSQL = strSQL & ",省令8条 = '" & cm.SanitizeSQL(省令8条.Text) & "'"

        ' The new stamp goes into UPDCHK, but the WHERE clause still requires the stamp read
        ' earlier (gupdchk(1)). If anyone changed the row since that read, it no longer matches,
        ' the UPDATE affects no row, and Data_Update raises the concurrent-edit message.
        strSQL = strSQL & ",UPDCHK = '" & gupdchk(0) & "'"

        'Where
        strSQL = strSQL & "  where " & "年度" & " =  " & "'" & gﾈﾝﾄﾞ & "'"
        ' The WHERE keys come from the session-derived fields, not from the labels used in SET
        ' above. The labels were filled from the row that this WHERE clause selects, so SET writes
        ' the same key values back.
        strSQL = strSQL & "   and   " & "都道府県番号" & " =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        strSQL = strSQL & "   and   " & "保険者番号" & " =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        strSQL = strSQL & " AND UPDCHK = '" & gupdchk(1) & "';"

        Sql_Update_Set_01 = strSQL
    End Function
    ''' <summary>
    ''' Same scheme for 様式22HF32, checked against gupdchk(2).
    ''' </summary>
    Private Function Sql_Update_Set_02() As String
        Dim strSQL As String

        'SQL文の編集
        strSQL = "UPDATE " & "様式22HF32" & " SET "
        ' 入力フラグ is hidden and read-only, so this writes back the value Gamen_Set read. If the row
        ' had none, "0" is stored.
        strSQL = strSQL & " 入力フラグ =  " & Decimal.Parse(入力フラグ.Text).ToString

        ' The H091 to H110 columns here are exactly the tb2_ columns Gamen_Set fills, so every box
        ' read from 様式22HF32 is written back to it.
        strSQL = strSQL & ",H09101 =  " & Decimal.Parse(H09101.Text).ToString
        strSQL = strSQL & ",H09801 =  " & Decimal.Parse(H09801.Text).ToString
        strSQL = strSQL & ",H09901 =  " & Decimal.Parse(H09901.Text).ToString
        strSQL = strSQL & ",H10001 =  " & Decimal.Parse(H10001.Text).ToString

        strSQL = strSQL & ",H10101 =  " & Decimal.Parse(H10101.Text).ToString
        strSQL = strSQL & ",H10801 =  " & Decimal.Parse(H10801.Text).ToString
        strSQL = strSQL & ",H10901 =  " & Decimal.Parse(H10901.Text).ToString
        strSQL = strSQL & ",H11001 =  " & Decimal.Parse(H11001.Text).ToString

        'H11
        strSQL = strSQL & ",H09102 =  " & Decimal.Parse(H09102.Text).ToString
        strSQL = strSQL & ",H09802 =  " & Decimal.Parse(H09802.Text).ToString
        strSQL = strSQL & ",H09902 =  " & Decimal.Parse(H09902.Text).ToString
        strSQL = strSQL & ",H10002 =  " & Decimal.Parse(H10002.Text).ToString

        strSQL = strSQL & ",H10102 =  " & Decimal.Parse(H10102.Text).ToString
        strSQL = strSQL & ",H10802 =  " & Decimal.Parse(H10802.Text).ToString
        strSQL = strSQL & ",H10902 =  " & Decimal.Parse(H10902.Text).ToString
        strSQL = strSQL & ",H11002 =  " & Decimal.Parse(H11002.Text).ToString

        'H13
        strSQL = strSQL & ",H09103 =  " & Decimal.Parse(H09103.Text).ToString
        strSQL = strSQL & ",H09803 =  " & Decimal.Parse(H09803.Text).ToString
        strSQL = strSQL & ",H09903 =  " & Decimal.Parse(H09903.Text).ToString
        strSQL = strSQL & ",H10003 =  " & Decimal.Parse(H10003.Text).ToString

        strSQL = strSQL & ",H10103 =  " & Decimal.Parse(H10103.Text).ToString
        strSQL = strSQL & ",H10803 =  " & Decimal.Parse(H10803.Text).ToString
        strSQL = strSQL & ",H10903 =  " & Decimal.Parse(H10903.Text).ToString
        strSQL = strSQL & ",H11003 =  " & Decimal.Parse(H11003.Text).ToString

        'H14
        strSQL = strSQL & ",H09104 =  " & Decimal.Parse(H09104.Text).ToString
        strSQL = strSQL & ",H09804 =  " & Decimal.Parse(H09804.Text).ToString
        strSQL = strSQL & ",H09904 =  " & Decimal.Parse(H09904.Text).ToString
        strSQL = strSQL & ",H10004 =  " & Decimal.Parse(H10004.Text).ToString

        strSQL = strSQL & ",H10104 =  " & Decimal.Parse(H10104.Text).ToString
        strSQL = strSQL & ",H10804 =  " & Decimal.Parse(H10804.Text).ToString
        strSQL = strSQL & ",H10904 =  " & Decimal.Parse(H10904.Text).ToString
        strSQL = strSQL & ",H11004 =  " & Decimal.Parse(H11004.Text).ToString

        ' This table gets no key columns and no 省令8条, only 入力フラグ, 32 amounts (eight per suffix)
        ' and the stamp.
        strSQL = strSQL & ",UPDCHK = '" & gupdchk(0) & "'"

        'Where
        strSQL = strSQL & "  where " & "年度" & " =  " & "'" & gﾈﾝﾄﾞ & "'"
        strSQL = strSQL & "   and   " & "都道府県番号" & " =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        strSQL = strSQL & "   and   " & "保険者番号" & " =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        ' This is checked against the 様式22HF32 stamp, separately from the first table's stamp; a
        ' mismatch on either one aborts the save.
        strSQL = strSQL & " AND UPDCHK = '" & gupdchk(2) & "';"

        Sql_Update_Set_02 = strSQL
    End Function
    ''' <summary>
    ''' Steps run in this order: validate, copy the stamps, then open one transaction that covers
    ''' both UPDATEs, the recalculation and the re-read, then commit. Nothing reaches the database
    ''' if Gamen_Check fails, and any exception inside the transaction rolls back all of it.
    ''' </summary>
    Protected Sub 登録ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 登録ボタン.Click
        ' The connection object belongs to this click only. It is opened, used by every step of
        ' the save, and disconnected in Finally whatever the outcome.
        Dim db As OdbcDbIf = New OdbcDbIf()
        ' Declares 9 elements to match gupdchk, so the 9-element copies in both directions fit.
        Dim bfrUpdChk(8) As String
        ' mName is "登録ボタン_Click" and labels both the log line and the error alert.
        Dim mName As String = MethodBase.GetCurrentMethod.Name

        'データチェック
        If Gamen_Check() = False Then
            ' Gamen_Check has already registered its alert and set focus. Returning before Connect
            ' means no connection is opened for invalid input, and the boxes keep their normalised
            ' text, with bad entries shown as 0.
            Exit Sub
        End If

        ' Copies the expected stamps before Data_Update replaces them. If a later step fails, the
        ' transaction undoes the database writes, and the catch block puts this copy back so the
        ' session again expects the stamps that are still stored.
        System.Array.Copy(gupdchk, bfrUpdChk, 9)

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            ' Everything up to CommitTransaction uses this one db object: the two UPDATEs, the
            ' ClsKousin instance built with it, and the re-read.
            db.BeginTransaction()

            ' The Boolean result is ignored. Data_Update signals a stamp mismatch or a database
            ' error only by throwing, which jumps to the catch block.
            Call Data_Update(db)

            ' ClsKousin is constructed with this db and given the same three key values as the
            ' page's SQL. Its call comes only after both UPDATEs have been executed.
            Dim KousinCl As New ClsKousin(db)
            With KousinCl
                .gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                .gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                .gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                .基022F3更(0)
            End With

            ' Re-reads both rows inside the same transaction, after the recalculation. The screen
            ' then shows the stored amounts, and Gamen_Set picks up the UPDCHK values as they
            ' stand at commit. A failure here still rolls back the whole save.
            Call Data_Set(db)

            db.CommitTransaction()
            戻るボタン.OnClientClick = ""

            ' This is reached only when commit succeeded; otherwise the catch block shows
            ' ex.Message. Because of the fixed key in JMsgBox, only one alert goes out per
            ' request.
            JMsgBox("データ登録", "入力したデータを登録しました。")

            戻るボタン.Focus()

        Catch ex As Exception
            ' Restores the stamps from the last committed read and empties the pending stamp, so a
            ' retry compares against what the database holds after the rollback.
            System.Array.Copy(bfrUpdChk, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk

            ' Rollback runs after the session stamps are restored. The boxes still hold the
            ' entries as Gamen_Check formatted them, so the user can retry from the same screen.
            db.RollbackTransaction()

            Dim WebClientIp = HttpContext.Current.Request.UserHostAddress
            Dim Browser As String = Request.Browser.Browser & Request.Browser.Version

            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, WebClientIp, Browser, guserid, "基022F3画", mName, ex.Source, ex.Message))
            ' The alert title is the handler name and its text is the exception message, so a
            ' stamp mismatch shows the concurrent-edit wording from Data_Update.
            JMsgBox(mName, ex.Message)
        Finally
            'DBクローズ
            db.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' Opens a PDF for the current gﾈﾝﾄﾞ in a separate window. It reads no boxes and touches no
    ''' database, so unsaved entries stay on screen after the postback.
    ''' </summary>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' One PDF per fiscal year, named by the four-digit year of gﾈﾝﾄﾞ and resolved relative to
        ' this page. The second argument is the window name, so repeated clicks reuse the same
        ' browser window.
        Call Window_Open("PDF/K020203F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        Exit Sub
    End Sub


    ''' <summary>
    ''' Leaves the page for the menu. Before leaving, an unlocked page writes a log entry, and after
    ''' a successful save it also makes one ClsKan call.
    ''' </summary>
    Protected Sub 戻るボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 戻るボタン.Click
        Dim cKan As ClsKan

        ' This test must come before the OnClientClick test, because a locked page also has an
        ' empty OnClientClick and would otherwise count as saved. Response.Redirect ends the
        ' response, so a locked page leaves without any log entry.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick marks a successful save in this page's life. Page_Load sets the
        ' confirm script, and only a save (or the lock, handled above) empties it. View state
        ' carries the value across postbacks. This branch runs the follow-up call and writes a
        ' normal log entry; the other branch logs the cancel wording.
        If 戻るボタン.OnClientClick = "" Then
            ' ClsKan is created only on this branch and receives the page's three key values; its
            ' other numeric arguments are fixed literals.
            cKan = New ClsKan
            cKan.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            ' The log entry passes gﾈﾝﾄﾞ in two argument positions, along with the text of 保険者名,
            ' which was set on the first request.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "保険基盤", "入力処理（様式２－２号附表（その３））", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "保険基盤", "入力処理（様式２－２号附表（その３））（キャンセル）", "")
        End If

        ' Only unlocked pages reach this point, because a locked page has already left through the
        ' redirect above.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    'ダミーウィンドウ
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' A startup script registered twice under one type and key is emitted only once, so a
        ' random suffix gives each call its own key. r.Next(99999) yields 0 to 99998; for example,
        ' 42 becomes "Key00042".
        Dim r As New Random()
        ' Each call creates a new Random seeded from the clock to supply the key suffix. This page
        ' calls Window_Open once per click of 仕様ボタン.
        Dim wKey As Integer
        wKey = r.Next(99999)
        ' pName and pTitle are inserted as given into single-quoted JavaScript literals. The
        ' window features set a scrollable, resizable 900 by 750 window at the top-left corner. A
        ' startup script is written at the end of the form, after the controls' markup.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & wKey.ToString("00000"), "<script type='text/javascript'>" & "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub
    'メッセージボックス表示
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' The message goes inside a single-quoted JavaScript string, so line breaks and quote
        ' characters are removed first; pMsg1 is inserted as given. The key "Mess1" is fixed, so
        ' only the first alert registered in a request is sent.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace(Chr(34), "")
        ' The \n in the script is read by JavaScript as a line break, so the alert shows pMsg1 and
        ' pMsg2 on separate lines. A client script block is written just after the form's opening
        ' tag, before the controls' markup.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>" & "alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
        Exit Sub
    End Sub
End Class
