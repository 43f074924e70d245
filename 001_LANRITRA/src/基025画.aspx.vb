' Shows and edits one row of table 様式24H, picked by fiscal year, prefecture number and insurer
' number taken from the session's Param object. Page_Load copies Param into the page's g* fields
' and, on the first request only, sets up the controls and calls Data_Set. Data_Set builds its
' query with Sql_Select_Set and hands the first row to Gamen_Set. The overload Data_Set(db) and
' Data_Update run on a connection the caller already opened, and they rethrow after logging so the
' caller decides how to report the error. The UpdChk array is kept in the session between requests
' and is advanced only after a successful update.
Imports System.Data.Odbc
Imports System.Reflection

Partial Public Class 基025画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Every request needs Param in the session, and the g* fields and gchkkey are rebuilt from it
    ''' on postbacks too. Control setup and loading from the table run only on the first request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'パラメータ情報の取得
        If Session.Item("Param") Is Nothing Then
            ' Response.Redirect with only a URL ends the response, so the lines after this If
            ' never run when Param is missing.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session.Item("Param")
        End If

        ' Each Param value is copied into a page field so that the other methods, Sql_Select_Set
        ' among them, can read it without going back to the session.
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
        ' The key length is fixed at 4 + 6 + 2 + 3 + 2 = 17 characters. For example, prefecture 7,
        ' insurer 42 and gdiv 3 add "07", "042" and "03" after the year and year-month digits.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' Restores the update-check array that Data_Update saved. When it is absent, gupdchk keeps
        ' whatever value it already has.
        If Not Session("UpdChk") Is Nothing Then
            gupdchk = Session("UpdChk")
        End If

        ' Everything below runs once per visit. On postbacks the controls keep their state through
        ' ViewState and are not reloaded from the table.
        If IsPostBack = False Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ' With gLock = 1 the page becomes view-only. The register button is hidden, and
            ' leaving needs no confirmation because no unsaved entry can exist.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            ' Hidden controls are not rendered, but the server still holds their values, so NENDO
            ' still carries the year that is set further down.
            Me.NENDO.Visible = False
            Me.転記フラグ.Visible = False
            Me.入力フラグ.Visible = False


            ' Read-only boxes only show loaded values. An ASP.NET TextBox with ReadOnly set
            ' ignores posted text and keeps its server-side value, so text changed in the browser
            ' is not read back on postback.
            H014.ReadOnly = True
            H015.ReadOnly = True
            H017.ReadOnly = True
            H018.ReadOnly = True
            H019.ReadOnly = True
            H024.ReadOnly = True
            H025.ReadOnly = True

            H174.ReadOnly = True
            H175.ReadOnly = True

            H114.ReadOnly = True
            H115.ReadOnly = True
            H125.ReadOnly = True
            H124.ReadOnly = True
            H185.ReadOnly = True
            H184.ReadOnly = True

            H034.ReadOnly = True
            H036.ReadOnly = True
            H084.ReadOnly = True
            H085.ReadOnly = True
            H087.ReadOnly = True
            H088.ReadOnly = True
            H089.ReadOnly = True
            H094.ReadOnly = True
            H095.ReadOnly = True
            H194.ReadOnly = True
            H195.ReadOnly = True

            H134.ReadOnly = True
            H135.ReadOnly = True
            H144.ReadOnly = True
            H145.ReadOnly = True
            H204.ReadOnly = True
            H205.ReadOnly = True
            H104.ReadOnly = True
            H106.ReadOnly = True

            H044.ReadOnly = True
            H045.ReadOnly = True
            H047.ReadOnly = True
            H048.ReadOnly = True
            H049.ReadOnly = True
            H054.ReadOnly = True
            H055.ReadOnly = True
            H214.ReadOnly = True
            H215.ReadOnly = True
            H154.ReadOnly = True
            H155.ReadOnly = True
            H164.ReadOnly = True
            H165.ReadOnly = True
            H224.ReadOnly = True
            H225.ReadOnly = True
            H064.ReadOnly = True
            H066.ReadOnly = True
            H234.ReadOnly = True
            H235.ReadOnly = True
            H237.ReadOnly = True
            H238.ReadOnly = True
            H239.ReadOnly = True
            H244.ReadOnly = True
            H245.ReadOnly = True
            H254.ReadOnly = True
            H255.ReadOnly = True
            H264.ReadOnly = True
            H265.ReadOnly = True
            H274.ReadOnly = True
            H275.ReadOnly = True
            H284.ReadOnly = True
            H285.ReadOnly = True

            H294.ReadOnly = True
            H296.ReadOnly = True


            ' The H07x and H17x boxes are locked in the same way as the groups above.
            H071.ReadOnly = True
            H072.ReadOnly = True
            H073.ReadOnly = True
            H074.ReadOnly = True
            H171.ReadOnly = True
            H172.ReadOnly = True
            H173.ReadOnly = True

            転記フラグ.ReadOnly = True
            入力フラグ.ReadOnly = True

            ' The boxes whose names end in 6 are locked here as well. The select list reads these
            ' same columns first.
            H016.ReadOnly = True
            H026.ReadOnly = True

            H176.ReadOnly = True


            H116.ReadOnly = True
            H126.ReadOnly = True
            H186.ReadOnly = True


            H086.ReadOnly = True
            H096.ReadOnly = True
            H196.ReadOnly = True

            H136.ReadOnly = True
            H146.ReadOnly = True
            H206.ReadOnly = True
            H046.ReadOnly = True
            H056.ReadOnly = True
            H216.ReadOnly = True
            H156.ReadOnly = True
            H166.ReadOnly = True
            H226.ReadOnly = True

            H236.ReadOnly = True
            H246.ReadOnly = True

            H256.ReadOnly = True
            H266.ReadOnly = True
            H276.ReadOnly = True
            H286.ReadOnly = True


            ' Selecting the whole content on focus lets a typed value replace the old one. The
            ' read-only boxes get the same handler, which for them only highlights the text.
            H014.Attributes.Add("onfocus", "this.select();")
            H015.Attributes.Add("onfocus", "this.select();")
            H016.Attributes.Add("onfocus", "this.select();")
            H017.Attributes.Add("onfocus", "this.select();")
            H018.Attributes.Add("onfocus", "this.select();")
            H019.Attributes.Add("onfocus", "this.select();")
            H024.Attributes.Add("onfocus", "this.select();")
            H025.Attributes.Add("onfocus", "this.select();")
            H026.Attributes.Add("onfocus", "this.select();")

            H174.Attributes.Add("onfocus", "this.select();")
            H175.Attributes.Add("onfocus", "this.select();")
            H176.Attributes.Add("onfocus", "this.select();")

            H114.Attributes.Add("onfocus", "this.select();")
            H115.Attributes.Add("onfocus", "this.select();")
            H116.Attributes.Add("onfocus", "this.select();")
            H125.Attributes.Add("onfocus", "this.select();")
            H124.Attributes.Add("onfocus", "this.select();")
            H126.Attributes.Add("onfocus", "this.select();")
            H185.Attributes.Add("onfocus", "this.select();")
            H184.Attributes.Add("onfocus", "this.select();")
            H186.Attributes.Add("onfocus", "this.select();")

            H034.Attributes.Add("onfocus", "this.select();")

            H036.Attributes.Add("onfocus", "this.select();")
            H084.Attributes.Add("onfocus", "this.select();")
            H085.Attributes.Add("onfocus", "this.select();")
            H086.Attributes.Add("onfocus", "this.select();")
            H087.Attributes.Add("onfocus", "this.select();")
            H088.Attributes.Add("onfocus", "this.select();")
            H089.Attributes.Add("onfocus", "this.select();")
            H094.Attributes.Add("onfocus", "this.select();")
            H095.Attributes.Add("onfocus", "this.select();")
            H096.Attributes.Add("onfocus", "this.select();")
            H194.Attributes.Add("onfocus", "this.select();")
            H195.Attributes.Add("onfocus", "this.select();")
            H196.Attributes.Add("onfocus", "this.select();")

            H134.Attributes.Add("onfocus", "this.select();")
            H135.Attributes.Add("onfocus", "this.select();")
            H136.Attributes.Add("onfocus", "this.select();")
            H144.Attributes.Add("onfocus", "this.select();")
            H145.Attributes.Add("onfocus", "this.select();")
            H146.Attributes.Add("onfocus", "this.select();")
            H204.Attributes.Add("onfocus", "this.select();")
            H205.Attributes.Add("onfocus", "this.select();")
            H206.Attributes.Add("onfocus", "this.select();")
            H104.Attributes.Add("onfocus", "this.select();")
            H106.Attributes.Add("onfocus", "this.select();")

            H044.Attributes.Add("onfocus", "this.select();")
            H045.Attributes.Add("onfocus", "this.select();")
            H046.Attributes.Add("onfocus", "this.select();")
            H047.Attributes.Add("onfocus", "this.select();")
            H048.Attributes.Add("onfocus", "this.select();")
            H049.Attributes.Add("onfocus", "this.select();")
            H054.Attributes.Add("onfocus", "this.select();")
            H055.Attributes.Add("onfocus", "this.select();")
            H056.Attributes.Add("onfocus", "this.select();")

            H214.Attributes.Add("onfocus", "this.select();")
            H215.Attributes.Add("onfocus", "this.select();")
            H216.Attributes.Add("onfocus", "this.select();")
            H154.Attributes.Add("onfocus", "this.select();")
            H155.Attributes.Add("onfocus", "this.select();")
            H156.Attributes.Add("onfocus", "this.select();")
            H164.Attributes.Add("onfocus", "this.select();")
            H165.Attributes.Add("onfocus", "this.select();")
            H166.Attributes.Add("onfocus", "this.select();")
            H224.Attributes.Add("onfocus", "this.select();")
            H225.Attributes.Add("onfocus", "this.select();")
            H226.Attributes.Add("onfocus", "this.select();")

            H064.Attributes.Add("onfocus", "this.select();")
            H066.Attributes.Add("onfocus", "this.select();")

            H234.Attributes.Add("onfocus", "this.select();")
            H235.Attributes.Add("onfocus", "this.select();")
            H236.Attributes.Add("onfocus", "this.select();")
            H237.Attributes.Add("onfocus", "this.select();")
            H238.Attributes.Add("onfocus", "this.select();")
            H239.Attributes.Add("onfocus", "this.select();")

            H244.Attributes.Add("onfocus", "this.select();")
            H245.Attributes.Add("onfocus", "this.select();")
            H246.Attributes.Add("onfocus", "this.select();")
            H254.Attributes.Add("onfocus", "this.select();")
            H255.Attributes.Add("onfocus", "this.select();")
            H256.Attributes.Add("onfocus", "this.select();")
            H264.Attributes.Add("onfocus", "this.select();")
            H265.Attributes.Add("onfocus", "this.select();")
            H266.Attributes.Add("onfocus", "this.select();")
            H274.Attributes.Add("onfocus", "this.select();")
            H275.Attributes.Add("onfocus", "this.select();")
            H276.Attributes.Add("onfocus", "this.select();")
            H284.Attributes.Add("onfocus", "this.select();")
            H285.Attributes.Add("onfocus", "this.select();")
            H286.Attributes.Add("onfocus", "this.select();")

            H294.Attributes.Add("onfocus", "this.select();")
            H296.Attributes.Add("onfocus", "this.select();")

            H071.Attributes.Add("onfocus", "this.select();")
            H072.Attributes.Add("onfocus", "this.select();")
            H073.Attributes.Add("onfocus", "this.select();")
            H074.Attributes.Add("onfocus", "this.select();")
            H171.Attributes.Add("onfocus", "this.select();")
            H172.Attributes.Add("onfocus", "this.select();")
            H173.Attributes.Add("onfocus", "this.select();")

            ' NENDO holds the year as yyyy/MM/dd text. The heading passes the yyyyMMdd form to
            ' cm.GetWareki and appends the fixed title after its result.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表（保険者支援分）"

            ' The zero-padded codes, such as "07" and "042", go unquoted into the lookup
            ' conditions, as in TCD = 07.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + TCD.Text, "")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " + HCD.Text, "")

            ' On failure Data_Set shows its own message and returns False. That result is ignored
            ' here, so the page still renders with the controls as set above.
            Call Data_Set()

            ' Only the page's top-level controls and their direct children are searched, so a
            ' TextBox nested deeper is never considered. Exit For leaves only the inner loop,
            ' which lets a later top-level control call Focus again; the last call made decides
            ' which box is focused.
            For Each ctrl In Me.Page.Controls
                For Each child In ctrl.Controls
                    ' ctrl and child are untyped, so ReadOnly is resolved at run time. AndAlso
                    ' stops before that member is asked for on controls that are not TextBoxes.
                    ' The type-name comparison matches TextBox exactly and not classes derived
                    ' from it.
                    If child.GetType().ToString() = "System.Web.UI.WebControls.TextBox" AndAlso child.Visible = True AndAlso child.ReadOnly = False Then
                        child.Focus()
                        Exit For
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' テーブルを読み、画面にデータをセットする
    ''' </summary>
    Private Function Data_Set() As Boolean

        ' Opens its own connection, reads at most one row and closes the connection again. It
        ' returns True when the read succeeded, even if no row matched.
        Dim odr As OdbcDataReader = Nothing
        Dim sql As String = ""

        Dim db As New OdbcDbIf

        ' False remains the result whenever an exception is caught below.
        Data_Set = False

        sql = Sql_Select_Set()

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)     'DBオープン
            odr = db.ExecuteSql2(sql, -1)       'SQL文実行

            ' When no row matches, the controls stay as Page_Load set them. Only the first row is
            ' passed to Gamen_Set.
            If odr.HasRows = True Then
                odr.Read()
                Gamen_Set(odr)
            End If

            ' Disconnect and Dispose run here on success and again in the Catch branch on failure,
            ' so each path releases both the connection and the reader.
            db.Disconnect()     'DBクローズ

            odr.Dispose()

            ' True is set only after every step above has finished, so any exception on the way
            ' leaves the result False.
            Data_Set = True

        Catch ex As Exception
            ' odr is still Nothing if ExecuteSql2 itself threw, hence the check. The error reaches
            ' the user through JMsgBox instead of being rethrown.
            If odr IsNot Nothing Then odr.Dispose()
            db.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Performs the same read as Data_Set() but on a connection the caller owns: it neither opens
    ''' nor closes db. On failure it writes a log line and rethrows, so the caller handles the
    ''' error.
    ''' </summary>
    Private Function Data_Set(db As OdbcDbIf) As Boolean

        Dim odr As OdbcDataReader = Nothing
        Dim sql As String = ""
        ' The current method's name is stored for the error log line.
        Dim cmln As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        Data_Set = False

        sql = Sql_Select_Set()

        Try
            odr = db.ExecuteSql2(sql, -1)       'SQL文実行

            If odr.HasRows = True Then
                odr.Read()
                Gamen_Set(odr)
            End If

            odr.Dispose()

            Data_Set = True

        Catch ex As Exception
            ' The log line passes, in order, the client address, browser name joined with its
            ' version, the user id, the page name, the method name, and the exception source and
            ' message as arguments to cm.ErrorLogMessageFormat.
            Dim ip As String
            Dim brow As String
            ip = System.Web.HttpContext.Current.Request.UserHostAddress
            brow = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ip, brow, guserid, "基025画", cmln, ex.Source, ex.Message))
            ' Throw ex passes the same exception object up to the caller after logging.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Runs the statement from Sql_Update_Set_01 on the caller's connection and records a new
    ''' update stamp in gupdchk. It either returns True or throws; it never returns False.
    ''' </summary>
    Private Function Data_Update(db As OdbcDbIf) As Boolean

        Dim sql As String = ""
        Dim cmln As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        Dim dt As Date = Date.Now

        Data_Update = False
        ' The stamp is the 19-character date-time followed by the unpadded millisecond count. At 7
        ' ms it is 20 characters long, and at 123 ms it is 22.
        gupdchk(0) = dt.ToString("yyyy/MM/dd HH:mm:ss") & dt.Millisecond
        ' Cutting to 20 keeps the seconds plus the first millisecond digit, so 123 ms and 1 ms
        ' both end in "1". The string always has at least 20 characters, so Substring cannot fail
        ' here.
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            sql = Sql_Update_Set_01()

            ' A result of 0 from ExecuteSql5 is treated as another user having changed the row
            ' first. The exception text tells the user to return to the menu, and throwing it
            ' skips the session update below.
            If db.ExecuteSql5(sql, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' Only after a successful update are both slots set to the new stamp and saved to the
            ' session. Page_Load reads the array back on the next request.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            Data_Update = True
        Catch ex As Exception
            Dim ip As String
            Dim brow As String
            ip = System.Web.HttpContext.Current.Request.UserHostAddress
            brow = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ip, brow, guserid, "基025画", cmln, ex.Source, ex.Message))
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' selectSQL作成
    ''' </summary>
    ''' <remarks>selectSQL作成</remarks>
    Private Function Sql_Select_Set() As String
        ' Builds one select over 様式24H that returns every field the page shows. Each column is
        ' aliased with the prefix tb1_, so every name the reader returns is tb1_ followed by the
        ' column name.
        Dim sqlst As String = ""

        sqlst = "select "
        ' The key columns and 入力フラグ come first. The H columns follow in no numeric order, which
        ' has no effect on their aliases.
        sqlst = sqlst + " tb1.年度 as tb1_年度"
        sqlst = sqlst + ",tb1.都道府県番号 as tb1_都道府県番号"
        sqlst = sqlst + ",tb1.保険者番号 as tb1_保険者番号"
        sqlst = sqlst + ",tb1.入力フラグ as tb1_入力フラグ"

        sqlst = sqlst + ",tb1.H016 as tb1_H016"
        sqlst = sqlst + ",tb1.H026 as tb1_H026"

        sqlst = sqlst + ",tb1.H046 as tb1_H046"
        sqlst = sqlst + ",tb1.H056 as tb1_H056"

        sqlst = sqlst + ",tb1.H086 as tb1_H086"
        sqlst = sqlst + ",tb1.H096 as tb1_H096"

        sqlst = sqlst + ",tb1.H166 as tb1_H166"

        sqlst = sqlst + ",tb1.H156 as tb1_H156"

        sqlst = sqlst + ",tb1.H146 as tb1_H146"

        sqlst = sqlst + ",tb1.H136 as tb1_H136"

        sqlst = sqlst + ",tb1.H126 as tb1_H126"

        sqlst = sqlst + ",tb1.H116 as tb1_H116"

        sqlst = sqlst + ",tb1.H226 as tb1_H226"

        sqlst = sqlst + ",tb1.H216 as tb1_H216"

        sqlst = sqlst + ",tb1.H206 as tb1_H206"

        sqlst = sqlst + ",tb1.H196 as tb1_H196"

        sqlst = sqlst + ",tb1.H186 as tb1_H186"

        sqlst = sqlst + ",tb1.H176 as tb1_H176"

        sqlst = sqlst + ",tb1.H236 as tb1_H236"

        sqlst = sqlst + ",tb1.H246 as tb1_H246"

        sqlst = sqlst + ",tb1.H266 as tb1_H266"

        sqlst = sqlst + ",tb1.H276 as tb1_H276"

        sqlst = sqlst + ",tb1.H256 as tb1_H256"

        sqlst = sqlst + ",tb1.H286 as tb1_H286"

        sqlst = sqlst + ",tb1.H014 as tb1_H014"
        sqlst = sqlst + ",tb1.H015 as tb1_H015"

        sqlst = sqlst + ",tb1.H017 as tb1_H017"
        sqlst = sqlst + ",tb1.H018 as tb1_H018"
        sqlst = sqlst + ",tb1.H019 as tb1_H019"

        sqlst = sqlst + ",tb1.H024 as tb1_H024"
        sqlst = sqlst + ",tb1.H025 as tb1_H025"

        sqlst = sqlst + ",tb1.H174 as tb1_H174"
        sqlst = sqlst + ",tb1.H175 as tb1_H175"

        sqlst = sqlst + ",tb1.H114 as tb1_H114"
        sqlst = sqlst + ",tb1.H115 as tb1_H115"
        sqlst = sqlst + ",tb1.H125 as tb1_H125"
        sqlst = sqlst + ",tb1.H124 as tb1_H124"
        sqlst = sqlst + ",tb1.H185 as tb1_H185"
        sqlst = sqlst + ",tb1.H184 as tb1_H184"

        sqlst = sqlst + ",tb1.H034 as tb1_H034"
        sqlst = sqlst + ",tb1.H036 as tb1_H036"
        sqlst = sqlst + ",tb1.H084 as tb1_H084"
        sqlst = sqlst + ",tb1.H085 as tb1_H085"
        sqlst = sqlst + ",tb1.H087 as tb1_H087"
        sqlst = sqlst + ",tb1.H088 as tb1_H088"
        sqlst = sqlst + ",tb1.H089 as tb1_H089"
        sqlst = sqlst + ",tb1.H094 as tb1_H094"
        sqlst = sqlst + ",tb1.H095 as tb1_H095"
        sqlst = sqlst + ",tb1.H194 as tb1_H194"
        sqlst = sqlst + ",tb1.H195 as tb1_H195"

        sqlst = sqlst + ",tb1.H134 as tb1_H134"
        sqlst = sqlst + ",tb1.H135 as tb1_H135"
        sqlst = sqlst + ",tb1.H144 as tb1_H144"
        sqlst = sqlst + ",tb1.H145 as tb1_H145"
        sqlst = sqlst + ",tb1.H204 as tb1_H204"
        sqlst = sqlst + ",tb1.H205 as tb1_H205"
        sqlst = sqlst + ",tb1.H104 as tb1_H104"
        sqlst = sqlst + ",tb1.H106 as tb1_H106"

        sqlst = sqlst + ",tb1.H044 as tb1_H044"
        sqlst = sqlst + ",tb1.H045 as tb1_H045"

        sqlst = sqlst + ",tb1.H047 as tb1_H047"
        sqlst = sqlst + ",tb1.H048 as tb1_H048"
        sqlst = sqlst + ",tb1.H049 as tb1_H049"
        sqlst = sqlst + ",tb1.H054 as tb1_H054"
        sqlst = sqlst + ",tb1.H055 as tb1_H055"
        sqlst = sqlst + ",tb1.H214 as tb1_H214"
        sqlst = sqlst + ",tb1.H215 as tb1_H215"
        sqlst = sqlst + ",tb1.H154 as tb1_H154"
        sqlst = sqlst + ",tb1.H155 as tb1_H155"
        sqlst = sqlst + ",tb1.H164 as tb1_H164"
        sqlst = sqlst + ",tb1.H165 as tb1_H165"
        sqlst = sqlst + ",tb1.H224 as tb1_H224"
        sqlst = sqlst + ",tb1.H225 as tb1_H225"
        sqlst = sqlst + ",tb1.H064 as tb1_H064"
        sqlst = sqlst + ",tb1.H066 as tb1_H066"

        sqlst = sqlst + ",tb1.H234 as tb1_H234"
        sqlst = sqlst + ",tb1.H235 as tb1_H235"
        sqlst = sqlst + ",tb1.H237 as tb1_H237"
        sqlst = sqlst + ",tb1.H238 as tb1_H238"
        sqlst = sqlst + ",tb1.H239 as tb1_H239"
        sqlst = sqlst + ",tb1.H244 as tb1_H244"
        sqlst = sqlst + ",tb1.H245 as tb1_H245"
        sqlst = sqlst + ",tb1.H254 as tb1_H254"
        sqlst = sqlst + ",tb1.H255 as tb1_H255"
        sqlst = sqlst + ",tb1.H264 as tb1_H264"
        sqlst = sqlst + ",tb1.H265 as tb1_H265"
        sqlst = sqlst + ",tb1.H274 as tb1_H274"
        sqlst = sqlst + ",tb1.H275 as tb1_H275"
        sqlst = sqlst + ",tb1.H284 as tb1_H284"
        sqlst = sqlst + ",tb1.H285 as tb1_H285"

        sqlst = sqlst + ",tb1.H294 as tb1_H294"
        sqlst = sqlst + ",tb1.H296 as tb1_H296"

        sqlst = sqlst + ",tb1.H071 as tb1_H071"
        sqlst = sqlst + ",tb1.H072 as tb1_H072"
        sqlst = sqlst + ",tb1.H073 as tb1_H073"
        sqlst = sqlst + ",tb1.H074 as tb1_H074"
        sqlst = sqlst + ",tb1.H171 as tb1_H171"
        sqlst = sqlst + ",tb1.H172 as tb1_H172"
        sqlst = sqlst + ",tb1.H173 as tb1_H173"

        ' 省令8条 and UPDCHK are selected together with the data, but neither has a TextBox set up in
        ' Page_Load.
        sqlst = sqlst + ",tb1.省令8条 as tb1_省令8条"

        sqlst = sqlst + ",tb1.UPDCHK as tb1_UPDCHK"

        sqlst = sqlst + " from 様式24H as tb1"
        ' The year is quoted and turned into text by VB's default Date-to-String conversion, which
        ' follows the current culture, so that text must match how 年度 is stored. The prefecture
        ' and insurer numbers are unquoted and unpadded, for example 7 rather than "07".
        sqlst = sqlst + "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and " _
                      + " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and " _
                      + " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        ' The statement ends with a semicolon and is passed to ExecuteSql2 unchanged.
        sqlst = sqlst + ";"

        Return sqlst

    End Function

End Class
