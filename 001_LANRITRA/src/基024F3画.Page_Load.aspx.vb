' Serves a data-entry page for one year, prefecture and insurer. On first load it copies the
' session parameter block into page fields and builds a lock key. It marks the derived cells
' read-only and fills the page from a two-table join read by Data_Set. Data_Update writes both
' tables through ExecuteSql5, treats a zero count as a conflicting edit, and stores a fresh
' timestamp in the session array "UpdChk". Data_Set and Data_Update both build their statements
' from the page fields, so those fields must be loaded from the session first.
Imports System.Data.Odbc


Partial Public Class 基024F3画
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Runs on every request, but only the first load configures controls and reads the database;
    ''' postbacks just restore the shared fields from the session.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session("Param") Is Nothing Then
            ' Response.Redirect with one argument ends the response, so the code after the If only
            ' runs when the session block is present and pm has been assigned.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        ' These copies feed Sql_Select_Set, the lock key and the log messages, so they must be
        ' refreshed on each request before any of those run.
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

        ' Concatenates a 4-digit year, a 6-digit year-month, the prefecture code padded to 2, the
        ' insurer code padded to 3 and gdiv padded to 2, for 17 characters in all; for example
        ' prefecture 7, insurer 12 and gdiv 3 contribute "07", "012" and "03".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")   '排他チェック用キー
        '更新チェック用データの取得
        If Session("UpdChk") IsNot Nothing Then
            ' The string array held under "UpdChk" supplies the slots that Data_Update overwrites
            ' with a new timestamp; if the session has no such entry, gupdchk keeps whatever value
            ' it already had.
            gupdchk = CType(Session("UpdChk"), String())
        End If
        If Not IsPostBack Then
            '戻るボタン操作時の確認処理
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' When the parameter block reports a lock value of 1, the register button is hidden
            ' and the back confirmation is cleared, so the page becomes view-only and leaving it
            ' raises no prompt.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            NENDO.Visible = False       'タイトル部　非表示
            入力フラグ.Visible = False  '非表示
            入力フラグ.ReadOnly = True  '読みとり専用
            ' The H010, H078–H080, H088–H090, H098–H100, H108–H110 and H118–H120 columns are
            ' locked; the H071, H081, H091, H101 and H111 boxes stay editable because they are not
            ' in this list.
            H01001.ReadOnly = True
            H01002.ReadOnly = True
            H01003.ReadOnly = True
            H01004.ReadOnly = True
            H07801.ReadOnly = True
            H07901.ReadOnly = True
            H08001.ReadOnly = True
            H11801.ReadOnly = True
            H11901.ReadOnly = True
            H12001.ReadOnly = True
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
            H11802.ReadOnly = True
            H11902.ReadOnly = True
            H12002.ReadOnly = True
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
            H11803.ReadOnly = True
            H11903.ReadOnly = True
            H12003.ReadOnly = True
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
            H11804.ReadOnly = True
            H11904.ReadOnly = True
            H12004.ReadOnly = True
            H08804.ReadOnly = True
            H08904.ReadOnly = True
            H09004.ReadOnly = True
            H09804.ReadOnly = True
            H09904.ReadOnly = True
            H10004.ReadOnly = True
            H10804.ReadOnly = True
            H10904.ReadOnly = True
            H11004.ReadOnly = True
            ' Every box, locked or not, selects its whole content on focus, so a typed value
            ' replaces the old one instead of being appended to it.
            H07101.Attributes.Add("onfocus", "this.select();")
            H07801.Attributes.Add("onfocus", "this.select();")
            H07901.Attributes.Add("onfocus", "this.select();")
            H08001.Attributes.Add("onfocus", "this.select();")
            H11101.Attributes.Add("onfocus", "this.select();")
            H11801.Attributes.Add("onfocus", "this.select();")
            H11901.Attributes.Add("onfocus", "this.select();")
            H12001.Attributes.Add("onfocus", "this.select();")
            H01001.Attributes.Add("onfocus", "this.select();")
            H08101.Attributes.Add("onfocus", "this.select();")
            H08801.Attributes.Add("onfocus", "this.select();")
            H08901.Attributes.Add("onfocus", "this.select();")
            H09001.Attributes.Add("onfocus", "this.select();")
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
            H11102.Attributes.Add("onfocus", "this.select();")
            H11802.Attributes.Add("onfocus", "this.select();")
            H11902.Attributes.Add("onfocus", "this.select();")
            H12002.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H08102.Attributes.Add("onfocus", "this.select();")
            H08802.Attributes.Add("onfocus", "this.select();")
            H08902.Attributes.Add("onfocus", "this.select();")
            H09002.Attributes.Add("onfocus", "this.select();")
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
            H11103.Attributes.Add("onfocus", "this.select();")
            H11803.Attributes.Add("onfocus", "this.select();")
            H11903.Attributes.Add("onfocus", "this.select();")
            H12003.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H08103.Attributes.Add("onfocus", "this.select();")
            H08803.Attributes.Add("onfocus", "this.select();")
            H08903.Attributes.Add("onfocus", "this.select();")
            H09003.Attributes.Add("onfocus", "this.select();")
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
            H11104.Attributes.Add("onfocus", "this.select();")
            H11804.Attributes.Add("onfocus", "this.select();")
            H11904.Attributes.Add("onfocus", "this.select();")
            H12004.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H08104.Attributes.Add("onfocus", "this.select();")
            H08804.Attributes.Add("onfocus", "this.select();")
            H08904.Attributes.Add("onfocus", "this.select();")
            H09004.Attributes.Add("onfocus", "this.select();")
            H09104.Attributes.Add("onfocus", "this.select();")
            H09804.Attributes.Add("onfocus", "this.select();")
            H09904.Attributes.Add("onfocus", "this.select();")
            H10004.Attributes.Add("onfocus", "this.select();")
            H10104.Attributes.Add("onfocus", "this.select();")
            H10804.Attributes.Add("onfocus", "this.select();")
            H10904.Attributes.Add("onfocus", "this.select();")
            H11004.Attributes.Add("onfocus", "this.select();")
            ' Keeps the year as a hidden yyyy/MM/dd string on the page; GetWareki below receives
            ' the same date as yyyyMMdd for the visible heading.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")

            '年度見出し設定
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表(子ども･子育て支援金分･不均一賦課)"

            ' The codes are zero-padded for display, for example prefecture 7 becomes "07", and
            ' the padded text is then put into the lookup conditions, where a numeric comparison
            ' makes the leading zero harmless.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
            ' Runs only after the header codes are filled, and only on first load; on postbacks
            ' the boxes are not re-read from the database.
            Call Data_Set()
            ' Searches only the page's top-level controls and their direct children, and gives
            ' focus to a visible, editable TextBox.
            For Each cs As Object In Page.Controls
                For Each ctl As Object In cs.Controls
                    ' AndAlso makes sure Visible and ReadOnly are only read once the type check
                    ' has passed; these calls are late-bound through Object, so a control without
                    ' those members would otherwise fail at run time.
                    If ctl.GetType().ToString() = "System.Web.UI.WebControls.TextBox" AndAlso (ctl.Visible = True And ctl.ReadOnly = False) Then
                        ctl.Focus()
                        Exit For
                    End If
                Next
            Next

        End If
    End Sub

    ''' <summary>
    ''' Opens its own connection, reads at most one joined row and passes the reader to Gamen_Set.
    ''' If the join finds no row, Gamen_Set is not called and the controls keep their markup values.
    ''' On failure it cleans up, shows the message through JMsgBox and returns False instead of
    ''' throwing.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim dbReader As OdbcDataReader = Nothing
        '---------------------------------------------------------
        'ﾎﾞﾃﾞｨｰ
        '---------------------------------------------------------
        '変数宣言
        '---------------------------------------------------------
        Dim mySql As String = ""  'SQL文
        Dim db As New OdbcDbIf
        Data_Set = False

        mySql = Sql_Select_Set()
        Try
            '接続
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            dbReader = db.ExecuteSql2(mySql, -1)

            ' Only the first row is used; a year, prefecture and insurer are expected to match a
            ' single joined record.
            If (dbReader.HasRows = True) Then
                '読み込み
                dbReader.Read()
                'データ設定
                Call Gamen_Set(dbReader)
            End If
            '切断
            db.Disconnect()
            dbReader.Dispose()
            Return True
        Catch ex As Exception
            ' dbReader stays Nothing if the connection or the query throws, so the check avoids
            ' calling Dispose on an empty reference before disconnecting.
            If dbReader IsNot Nothing Then dbReader.Dispose()
            db.Disconnect()
            Call JMsgBox("Data_Set", ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same read as the overload above, but it runs on a connection owned by the caller and neither
    ''' opens nor closes it. Errors are logged with the client address, browser, user and method
    ''' name, then rethrown so the caller can decide on rollback or cleanup.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim dbReader As OdbcDataReader = Nothing
        Dim mySql As String = ""      'SQL文

        Data_Set = False
        Dim thisMethod As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        mySql = Sql_Select_Set()
        Try
            dbReader = db.ExecuteSql2(mySql, -1)
            If (dbReader.HasRows = True) Then
                '読み込み
                dbReader.Read()
                'データ設定
                Call Gamen_Set(dbReader)
            End If
            dbReader.Dispose()
            Return True
        Catch ex As Exception
            Dim host As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser_Renamed As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, host, browser_Renamed, guserid, "基024F3画", thisMethod, ex.Source, ex.Message))
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs both update statements on the caller's connection. A zero affected-row count from
    ''' either one is treated as a conflicting edit and raised as an exception. The new timestamp is
    ''' put into the session only after both statements affect rows.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim mySql As String = ""

        Data_Update = False
        Dim thisMethod As String = System.Reflection.MethodBase.GetCurrentMethod.Name


        Dim d As DateTime = DateTime.Now
        ' "yyyy/MM/dd HH:mm:ss" is always 19 characters, and Millisecond adds at least one digit,
        ' so Substring(0, 20) never runs short. It keeps only the first millisecond digit: 123 ms
        ' gives "…:ss" plus "1", and 5 ms gives "…:ss" plus "5".
        gupdchk(0) = (d.ToString("yyyy/MM/dd HH:mm:ss") & d.Millisecond)
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            'UPDATE 実行
            mySql = Sql_Update_Set_01()
            ' A zero count means no row matched the statement's conditions. The exception skips
            ' the second update and the session write, and the caller's handler receives the
            ' message.
            If db.ExecuteSql5(mySql, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            mySql = Sql_Update_Set_02()
            If db.ExecuteSql5(mySql, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' Slots 1 and 2 take the same stamp as slot 0, and the array goes back into the
            ' session, so the next update from this session works from the values just written.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            Session("UpdChk") = gupdchk
            Return True
        Catch ex As Exception
            Dim host As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser_Renamed As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, host, browser_Renamed, guserid, "基024F3画", thisMethod, ex.Source, ex.Message))
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Builds one SELECT over a join of the two tables. Each column is aliased with its table
    ''' prefix, for example tb2.H09101 becomes tb2_H09101, so columns with the same name in both
    ''' tables, such as UPDCHK, stay distinct for the reader.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        '---------------------------------------------------------
        '機能: SQL文の作成
        '---------------------------------------------------------
        Dim mySql As String = ""
        mySql = "select "
        mySql &= " tb1.年度 as tb1_年度"
        mySql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        mySql &= ",tb1.保険者番号 as tb1_保険者番号"

        mySql &= ",tb1.H07101 as tb1_H07101"
        mySql &= ",tb1.H07102 as tb1_H07102"
        mySql &= ",tb1.H07103 as tb1_H07103"
        mySql &= ",tb1.H07104 as tb1_H07104"
        mySql &= ",tb1.H08101 as tb1_H08101"
        mySql &= ",tb1.H08102 as tb1_H08102"
        mySql &= ",tb1.H08103 as tb1_H08103"
        mySql &= ",tb1.H08104 as tb1_H08104"
        mySql &= ",tb1.H07801 as tb1_H07801"
        mySql &= ",tb1.H07802 as tb1_H07802"
        mySql &= ",tb1.H07803 as tb1_H07803"
        mySql &= ",tb1.H07804 as tb1_H07804"
        mySql &= ",tb1.H08801 as tb1_H08801"
        mySql &= ",tb1.H08802 as tb1_H08802"
        mySql &= ",tb1.H08803 as tb1_H08803"
        mySql &= ",tb1.H08804 as tb1_H08804"
        mySql &= ",tb1.H07901 as tb1_H07901"
        mySql &= ",tb1.H07902 as tb1_H07902"
        mySql &= ",tb1.H07903 as tb1_H07903"
        mySql &= ",tb1.H07904 as tb1_H07904"
        mySql &= ",tb1.H08001 as tb1_H08001"
        mySql &= ",tb1.H08002 as tb1_H08002"
        mySql &= ",tb1.H08003 as tb1_H08003"
        mySql &= ",tb1.H08004 as tb1_H08004"
        mySql &= ",tb1.H09001 as tb1_H09001"
        mySql &= ",tb1.H09002 as tb1_H09002"
        mySql &= ",tb1.H09003 as tb1_H09003"
        mySql &= ",tb1.H09004 as tb1_H09004"
        mySql &= ",tb1.H08901 as tb1_H08901"
        mySql &= ",tb1.H08902 as tb1_H08902"
        mySql &= ",tb1.H08903 as tb1_H08903"
        mySql &= ",tb1.H08904 as tb1_H08904"
        mySql &= ",tb1.H01001 as tb1_H01001"
        mySql &= ",tb1.H01002 as tb1_H01002"
        mySql &= ",tb1.H01003 as tb1_H01003"
        mySql &= ",tb1.H01004 as tb1_H01004"
        mySql &= ",tb1.省令8条 as tb1_省令8条"

        mySql &= ",tb2.H09101 as tb2_H09101"
        mySql &= ",tb2.H09102 as tb2_H09102"
        mySql &= ",tb2.H09103 as tb2_H09103"
        mySql &= ",tb2.H09104 as tb2_H09104"
        mySql &= ",tb2.H10101 as tb2_H10101"
        mySql &= ",tb2.H10102 as tb2_H10102"
        mySql &= ",tb2.H10103 as tb2_H10103"
        mySql &= ",tb2.H10104 as tb2_H10104"
        mySql &= ",tb2.入力フラグ as tb2_入力フラグ"
        mySql &= ",tb2.H09801 as tb2_H09801"
        mySql &= ",tb2.H09802 as tb2_H09802"
        mySql &= ",tb2.H09803 as tb2_H09803"
        mySql &= ",tb2.H09804 as tb2_H09804"
        mySql &= ",tb2.H09901 as tb2_H09901"
        mySql &= ",tb2.H09902 as tb2_H09902"
        mySql &= ",tb2.H09903 as tb2_H09903"
        mySql &= ",tb2.H09904 as tb2_H09904"
        mySql &= ",tb2.H10001 as tb2_H10001"
        mySql &= ",tb2.H10002 as tb2_H10002"
        mySql &= ",tb2.H10003 as tb2_H10003"
        mySql &= ",tb2.H10004 as tb2_H10004"
        mySql &= ",tb2.H11001 as tb2_H11001"
        mySql &= ",tb2.H11002 as tb2_H11002"
        mySql &= ",tb2.H11003 as tb2_H11003"
        mySql &= ",tb2.H11004 as tb2_H11004"
        mySql &= ",tb2.H10901 as tb2_H10901"
        mySql &= ",tb2.H10902 as tb2_H10902"
        mySql &= ",tb2.H10903 as tb2_H10903"
        mySql &= ",tb2.H10904 as tb2_H10904"
        mySql &= ",tb2.H10801 as tb2_H10801"
        mySql &= ",tb2.H10802 as tb2_H10802"
        mySql &= ",tb2.H10803 as tb2_H10803"
        mySql &= ",tb2.H10804 as tb2_H10804"
        mySql &= ",tb2.H11101 as tb2_H11101"
        mySql &= ",tb2.H11102 as tb2_H11102"
        mySql &= ",tb2.H11103 as tb2_H11103"
        mySql &= ",tb2.H11104 as tb2_H11104"
        mySql &= ",tb2.H11801 as tb2_H11801"
        mySql &= ",tb2.H11802 as tb2_H11802"
        mySql &= ",tb2.H11803 as tb2_H11803"
        mySql &= ",tb2.H11804 as tb2_H11804"
        mySql &= ",tb2.H11901 as tb2_H11901"
        mySql &= ",tb2.H11902 as tb2_H11902"
        mySql &= ",tb2.H11903 as tb2_H11903"
        mySql &= ",tb2.H11904 as tb2_H11904"
        mySql &= ",tb2.H12001 as tb2_H12001"
        mySql &= ",tb2.H12002 as tb2_H12002"
        mySql &= ",tb2.H12003 as tb2_H12003"
        mySql &= ",tb2.H12004 as tb2_H12004"

        mySql &= ",tb1.UPDCHK as tb1_UPDCHK"
        mySql &= ",tb2.UPDCHK as tb2_UPDCHK"
        mySql &= " from 様式24HF03 as tb1"
        ' An inner join on year, prefecture and insurer, so a record missing from either table
        ' yields no row, and Data_Set then leaves the page unfilled.
        mySql &= " inner join 様式24HF032 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' The year is inserted as a quoted string made from the Date value, while the prefecture
        ' and insurer codes are inserted as bare unpadded numbers, for example 7 rather than "07".
        mySql &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        mySql += ";"

        Return (mySql)

    End Function

End Class
