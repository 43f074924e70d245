' Loads one record, keyed by the year, prefecture number and insurer number held in the session,
' into a form of input and display cells. Page_Load restores the session values, builds a key and
' an update-check array, and on the first request sets up buttons, read-only cells and focus
' before calling Data_Set. Both Data_Set overloads run the join query from Sql_Select_Set and hand
' the first row to Gamen_Set. The parameterless overload opens and closes its own connection,
' while the other uses one the caller owns. Data_Update writes through a connection it is given
' and treats a zero row count as a concurrent change. After a successful write it refreshes the
' check stamps kept in Session("UpdChk").
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI

Partial Public Class 基024F3続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request: the session values and the update-check array are restored each time,
    ''' while control setup and the database read happen only when IsPostBack is False.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' ログインされていない場合はログインページに戻る
        If Session("Param") Is Nothing Then
            ' Without the session parameter block the page cannot know which record to show, so it
            ' sends the user to the login page with mode=timeout; Response.Redirect with one
            ' argument ends the response, so the code below the If does not run for that request.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' Every later step reads these copies rather than the session object, so they must be set
        ' before gchkkey, the heading and Sql_Select_Set use them.
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gmenu = pm.gmenu
        gikbn1 = pm.gikbn1 ' 令和2年10月診療分から
        gikbn2 = pm.gikbn2 ' 令和3年度以降
        gikbn3 = pm.gikbn3 ' 令和6年度以降
        gskbn1 = pm.gskbn1 ' 令和2年10月診療分から
        gskbn2 = pm.gskbn2 ' 令和3年度以降
        gskbn3 = pm.gskbn3 ' 令和6年度以降

        ' The key is built from fixed-width parts: a four-digit year from gﾈﾝﾄﾞ, year and month
        ' from gﾈﾝｹﾞﾂ, then the prefecture, insurer and gdiv numbers zero-padded to 2, 3 and 2
        ' digits. For example, prefecture 5, insurer 42 and gdiv 3 end the key with "0504203",
        ' giving 17 characters in all while each number fits its width.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2") ' 20171013
        ' The array is taken from Session only when one is stored there; otherwise gupdchk keeps
        ' its existing value, and Data_Update writes into slots 0 to 2 of it.
        If Session("UpdChk") Is Nothing = False Then ' 20171013
            gupdchk = CType(Session("UpdChk"), String()) ' 20171013
        End If ' 20171013

        ' The setup below runs only on the first request, not on postbacks.
        If IsPostBack = False Then

            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');" 'add 20160628
            ' When the lock flag is 1 the record is view-only: the register button is hidden and
            ' the back button no longer asks for confirmation.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            NENDO.Visible = False '年度は日付型にすると補正が入って表示されるので見えなくする
            入力フラグ.Visible = False
            入力フラグ.ReadOnly = True
            ' These cells are display-only; the user cannot type into them, and the focus search
            ' below skips them.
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

            ' Selecting the whole content on focus lets the user overwrite a value by typing,
            ' without clearing it first; the read-only cells get the same handler.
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

            ' NENDO holds the year as a full yyyy/MM/dd date string; the heading is the text
            ' returned by cm.GetWareki for the yyyyMMdd form, followed by the fixed title.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表(子ども･子育て支援金分･不均一賦課)"

            ' Codes are shown zero-padded, e.g. prefecture 5 as "05" and insurer 42 as "042", and
            ' these padded strings go into the where-clause text passed for the name lookups, e.g.
            ' "TCD = 05".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            ' Called after the heading and codes are set; it fills the form from the database and
            ' shows a message instead of throwing if the read fails.
            Data_Set()

            ' obj1 and obj2 have no declared type, so their members are resolved at run time.
            Dim obj1, obj2
            ' Looks only two levels deep, at the page's controls and their direct children, for a
            ' TextBox that is visible and editable; the type is matched by exact full name, so a
            ' class derived from TextBox is not picked.
            For Each obj1 In Me.Page.Controls
                For Each obj2 In obj1.Controls
                    If obj2.GetType().ToString() = "System.Web.UI.WebControls.TextBox" Then
                        If obj2.Visible = True And obj2.ReadOnly = False Then
                            obj2.Focus()
                            ' Exit For leaves only the inner loop, so the search continues in the
                            ' next top-level control, and a later match there calls Focus again.
                            Exit For
                        End If
                    End If
                Next obj2
            Next obj1

        End If
    End Sub

    ''' <summary>
    ''' Standalone read: opens its own connection, loads at most one row into the form and returns
    ''' True. On any error it releases the reader and connection, reports through JMsgBox and
    ''' returns False, so the page still renders.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Dim dbReader As OdbcDataReader = Nothing
        Dim ssql As String = ""
        Dim db As New OdbcDbIf
        Dim rtn As Boolean = False

        ssql = Sql_Select_Set()
        Try

            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1) ' 20182020
            dbReader = db.ExecuteSql2(ssql, -1)

            ' An inner join with no match yields no rows; the form then keeps its empty controls
            ' and the method still returns True.
            If dbReader.HasRows Then
                ' Only the first row is read; any further rows are ignored.
                dbReader.Read()
                Gamen_Set(dbReader)
            End If

            db.Disconnect()
            dbReader.Dispose()
            rtn = True

        Catch ex As Exception
            ' The reader is still Nothing if the connection or query failed, so it is checked
            ' before Dispose.
            If dbReader IsNot Nothing Then dbReader.Dispose()
            db.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Same read using a connection owned by the caller, which this overload never closes. Errors
    ''' are written to the log with client address, browser, user id, page and method name, then
    ''' rethrown for the caller to handle.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean

        Dim dbReader As OdbcDataReader = Nothing
        Dim ssql As String = ""
        Dim rtn As Boolean = False
        ' GetCurrentMethod gives "Data_Set" here, used only as the method name in the log line.
        Dim msg As String = Reflection.MethodBase.GetCurrentMethod().Name

        ssql = Sql_Select_Set()
        Try
            dbReader = db.ExecuteSql2(ssql, -1)

            If dbReader.HasRows Then
                dbReader.Read()
                Gamen_Set(dbReader)
            End If

            dbReader.Dispose()
            rtn = True

        Catch ex As Exception
            Dim ip As String = HttpContext.Current.Request.UserHostAddress
            Dim br As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ip, br, guserid, "基024F3続画", msg, ex.Source, ex.Message))
            Throw ex
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Writes the form through the caller's connection as two statements. If either statement
    ''' reports zero rows changed, the method logs and throws with the other-user message, and it
    ''' does not undo the first statement itself.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean

        Dim sSql As String = ""
        Dim rtn As Boolean = False
        Dim UpdCnt As Integer
        Dim msg As String = Reflection.MethodBase.GetCurrentMethod().Name

        ' The clock is read once for this save, so every slot value set below comes from the same
        ' instant.
        Dim sysTime As DateTime = DateTime.Now ' add 2020

        ' Set before either update statement is built. The stamp is "yyyy/MM/dd HH:mm:ss" (19
        ' characters) plus Millisecond as 1 to 3 digits, so it is 20 to 22 long and Substring(0,
        ' 20) always succeeds. For example, 789 ms keeps "7", 45 ms keeps "4" and 7 ms keeps "7",
        ' so the last character is the leading digit of the millisecond number.
        gupdchk(0) = sysTime.ToString("yyyy/MM/dd HH:mm:ss") & sysTime.Millisecond ' add 20171013 20220310
        gupdchk(0) = gupdchk(0).Substring(0, 20) ' add 20171013 20220310

        Try
            sSql = Sql_Update_Set_01()
            UpdCnt = db.ExecuteSql5(sSql, -1) ' 20171013 他ユーザチェック

            ' A zero count is read as another user having processed the record since it was
            ' loaded; the exception goes to the Catch, which logs and rethrows it.
            If UpdCnt = 0 Then ' 更新がない場合
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            sSql = Sql_Update_Set_02()
            UpdCnt = db.ExecuteSql5(sSql, -1) ' 20171013 他ユーザチェック

            If UpdCnt = 0 Then ' 更新がない場合
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' Slots 1 and 2 take the new stamp only after both statements changed rows, and the
            ' array goes back into Session so the next postback's Page_Load restores it.
            gupdchk(1) = gupdchk(0) ' add 20171013
            gupdchk(2) = gupdchk(0) ' add 20171013
            Session("UpdChk") = gupdchk ' add 20171013
            rtn = True

        Catch ex As Exception
            Dim ip As String = HttpContext.Current.Request.UserHostAddress
            Dim br As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ip, br, guserid, "基024F3続画", msg, ex.Source, ex.Message))
            Throw ex
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Builds one select that joins 様式24HF03N and 様式24HF032N on year, prefecture and insurer
    ''' number. Each column is aliased with its table prefix, so same-named columns such as the two
    ''' UPDCHK columns stay distinct in the reader.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim RtnSQL As String = ""

        RtnSQL = "select "
        RtnSQL += " tb1.年度 as tb1_年度"
        RtnSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        RtnSQL += ",tb1.保険者番号 as tb1_保険者番号"

        RtnSQL += ",tb1.H07101 as tb1_H07101"
        RtnSQL += ",tb1.H07102 as tb1_H07102"
        RtnSQL += ",tb1.H07103 as tb1_H07103"
        RtnSQL += ",tb1.H07104 as tb1_H07104"

        RtnSQL += ",tb1.H08101 as tb1_H08101"
        RtnSQL += ",tb1.H08102 as tb1_H08102"
        RtnSQL += ",tb1.H08103 as tb1_H08103"
        RtnSQL += ",tb1.H08104 as tb1_H08104"

        RtnSQL += ",tb1.H07801 as tb1_H07801"
        RtnSQL += ",tb1.H07802 as tb1_H07802"
        RtnSQL += ",tb1.H07803 as tb1_H07803"
        RtnSQL += ",tb1.H07804 as tb1_H07804"

        RtnSQL += ",tb1.H08801 as tb1_H08801"
        RtnSQL += ",tb1.H08802 as tb1_H08802"
        RtnSQL += ",tb1.H08803 as tb1_H08803"
        RtnSQL += ",tb1.H08804 as tb1_H08804"

        RtnSQL += ",tb1.H07901 as tb1_H07901"
        RtnSQL += ",tb1.H07902 as tb1_H07902"
        RtnSQL += ",tb1.H07903 as tb1_H07903"
        RtnSQL += ",tb1.H07904 as tb1_H07904"

        RtnSQL += ",tb1.H08001 as tb1_H08001"
        RtnSQL += ",tb1.H08002 as tb1_H08002"
        RtnSQL += ",tb1.H08003 as tb1_H08003"
        RtnSQL += ",tb1.H08004 as tb1_H08004"

        RtnSQL += ",tb1.H09001 as tb1_H09001"
        RtnSQL += ",tb1.H09002 as tb1_H09002"
        RtnSQL += ",tb1.H09003 as tb1_H09003"
        RtnSQL += ",tb1.H09004 as tb1_H09004"

        RtnSQL += ",tb1.H08901 as tb1_H08901"
        RtnSQL += ",tb1.H08902 as tb1_H08902"
        RtnSQL += ",tb1.H08903 as tb1_H08903"
        RtnSQL += ",tb1.H08904 as tb1_H08904"

        RtnSQL += ",tb1.H01001 as tb1_H01001"
        RtnSQL += ",tb1.H01002 as tb1_H01002"
        RtnSQL += ",tb1.H01003 as tb1_H01003"
        RtnSQL += ",tb1.H01004 as tb1_H01004"

        RtnSQL += ",tb1.省令8条 as tb1_省令8条"

        RtnSQL += ",tb2.H09101 as tb2_H09101"
        RtnSQL += ",tb2.H09102 as tb2_H09102"
        RtnSQL += ",tb2.H09103 as tb2_H09103"
        RtnSQL += ",tb2.H09104 as tb2_H09104"

        RtnSQL += ",tb2.H10101 as tb2_H10101"
        RtnSQL += ",tb2.H10102 as tb2_H10102"
        RtnSQL += ",tb2.H10103 as tb2_H10103"
        RtnSQL += ",tb2.H10104 as tb2_H10104"

        RtnSQL += ",tb2.入力フラグ as tb2_入力フラグ"

        RtnSQL += ",tb2.H09801 as tb2_H09801"
        RtnSQL += ",tb2.H09802 as tb2_H09802"
        RtnSQL += ",tb2.H09803 as tb2_H09803"
        RtnSQL += ",tb2.H09804 as tb2_H09804"

        RtnSQL += ",tb2.H09901 as tb2_H09901"
        RtnSQL += ",tb2.H09902 as tb2_H09902"
        RtnSQL += ",tb2.H09903 as tb2_H09903"
        RtnSQL += ",tb2.H09904 as tb2_H09904"

        RtnSQL += ",tb2.H10001 as tb2_H10001"
        RtnSQL += ",tb2.H10002 as tb2_H10002"
        RtnSQL += ",tb2.H10003 as tb2_H10003"
        RtnSQL += ",tb2.H10004 as tb2_H10004"

        RtnSQL += ",tb2.H11001 as tb2_H11001"
        RtnSQL += ",tb2.H11002 as tb2_H11002"
        RtnSQL += ",tb2.H11003 as tb2_H11003"
        RtnSQL += ",tb2.H11004 as tb2_H11004"

        RtnSQL += ",tb2.H10901 as tb2_H10901"
        RtnSQL += ",tb2.H10902 as tb2_H10902"
        RtnSQL += ",tb2.H10903 as tb2_H10903"
        RtnSQL += ",tb2.H10904 as tb2_H10904"

        RtnSQL += ",tb2.H10801 as tb2_H10801"
        RtnSQL += ",tb2.H10802 as tb2_H10802"
        RtnSQL += ",tb2.H10803 as tb2_H10803"
        RtnSQL += ",tb2.H10804 as tb2_H10804"

        RtnSQL += ",tb2.H11101 as tb2_H11101"
        RtnSQL += ",tb2.H11102 as tb2_H11102"
        RtnSQL += ",tb2.H11103 as tb2_H11103"
        RtnSQL += ",tb2.H11104 as tb2_H11104"

        RtnSQL += ",tb2.H11801 as tb2_H11801"
        RtnSQL += ",tb2.H11802 as tb2_H11802"
        RtnSQL += ",tb2.H11803 as tb2_H11803"
        RtnSQL += ",tb2.H11804 as tb2_H11804"

        RtnSQL += ",tb2.H11901 as tb2_H11901"
        RtnSQL += ",tb2.H11902 as tb2_H11902"
        RtnSQL += ",tb2.H11903 as tb2_H11903"
        RtnSQL += ",tb2.H11904 as tb2_H11904"

        RtnSQL += ",tb2.H12001 as tb2_H12001"
        RtnSQL += ",tb2.H12002 as tb2_H12002"
        RtnSQL += ",tb2.H12003 as tb2_H12003"
        RtnSQL += ",tb2.H12004 as tb2_H12004"

        ' The two UPDCHK values are read along with the data, one from each table.
        RtnSQL += ",tb1.UPDCHK as tb1_UPDCHK" ' 20171013
        RtnSQL += ",tb2.UPDCHK as tb2_UPDCHK" ' 20171013

        RtnSQL += " from 様式24HF03N as tb1"
        ' With an inner join, a key present in only one of the two tables returns no row.
        RtnSQL += " inner join 様式24HF032N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        ' The year is compared as a quoted string made from gﾈﾝﾄﾞ by VB's default Date-to-String
        ' conversion, while the two numbers are inserted unquoted; e.g. prefecture 5 and insurer
        ' 42 give "都道府県番号 = 5" and "保険者番号 = 42".
        RtnSQL = RtnSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  " &
                            " and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() &
                            "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        RtnSQL = RtnSQL & ";"

        Return RtnSQL
    End Function
End Class
