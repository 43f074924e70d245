' Loads one record into an input screen and saves it back. Page_Load takes its working values from
' the session parameter object and builds a check key. On the first request only, it locks the
' computed fields, wires select-on-focus, fills the header labels, calls Data_Set and focuses the
' first editable text box. Both Data_Set overloads run the SQL from Sql_Select_Set and pass the
' first row to Gamen_Set. One opens and closes its own connection and shows errors in a message
' box; the other uses the caller's connection and logs and rethrows. Data_Update writes a fresh
' timestamp into gupdchk, requires each of three update statements to report a nonzero result, and
' only then stores the stamp back in the session.
Imports System.Data.Odbc
Imports System.Reflection
Imports System.Web
Imports System.Web.UI

Partial Public Class 基022F1続画
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'セッションタイムアウトチェック
        If Session("Param") Is Nothing Then
            ' With no session parameters the request is sent to the login page in timeout mode.
            ' Response.Redirect with one argument ends the response, so the assignments below
            ' never run with an empty pm.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' Every working value below is copied from this object, so a single session entry
            ' carries the whole screen context between requests.
            pm = Session("Param")
        End If

        guserid = pm.guserid                            'ユーザーID
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ          '都道府県番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ                '保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                          '処理年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                              '年度
        gdiv = pm.gdiv                                  '事業区分
        gmenu = pm.gmenu                                'メニュー画面      
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' The check key joins the year as four digits, the year-month as six, then the prefecture,
        ' insurer and division numbers zero-padded to 2, 3 and 2 digits. For example, prefecture
        ' 5, insurer 12 and division 1 add "05", "012" and "01", giving a 17-character key while
        ' each number fits its width.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & _
                  gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & _
                  gdiv.ToString("d2")     'チェックリスト用保持キー設定

        ' The stamp array is restored only when the session holds one; otherwise gupdchk keeps its
        ' declared value. Data_Update later writes indexes 0 to 3, so it needs at least four
        ' elements.
        If Session("UpdChk") IsNot Nothing Then
            gupdchk = Session("UpdChk")
        End If

        ' All setup below runs only on the first GET. Postbacks rely on the controls' saved state
        ' instead of rebuilding it, and Data_Set is not called again here.
        If IsPostBack = False Then
            '戻るボタン押下時のチェック
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' When gLock is 1 the register and check buttons are hidden. The back button's confirm
            ' prompt is also cleared, since nothing can be entered to lose.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            ' The year control is hidden but still receives its yyyy/MM/dd text further down, so
            ' the value stays on the server control without being displayed.
            NENDO.Visible = False

            ' In each of the four column groups (suffixes 01 to 04), the same ten fields are made
            ' read-only: 016, 026, 020, 022, 096, 010, 056, 066, 060 and 116.
            H01601.ReadOnly = True
            H02601.ReadOnly = True
            H02001.ReadOnly = True
            H02201.ReadOnly = True
            H09601.ReadOnly = True
            H01001.ReadOnly = True
            H05601.ReadOnly = True
            H06601.ReadOnly = True
            H06001.ReadOnly = True
            H11601.ReadOnly = True

            H01602.ReadOnly = True
            H02602.ReadOnly = True
            H02002.ReadOnly = True
            H02202.ReadOnly = True
            H09602.ReadOnly = True
            H01002.ReadOnly = True
            H05602.ReadOnly = True
            H06602.ReadOnly = True
            H06002.ReadOnly = True
            H11602.ReadOnly = True

            H01603.ReadOnly = True
            H02603.ReadOnly = True
            H02003.ReadOnly = True
            H02203.ReadOnly = True
            H09603.ReadOnly = True
            H01003.ReadOnly = True
            H05603.ReadOnly = True
            H06603.ReadOnly = True
            H06003.ReadOnly = True
            H11603.ReadOnly = True

            H01604.ReadOnly = True
            H02604.ReadOnly = True
            H02004.ReadOnly = True
            H02204.ReadOnly = True
            H09604.ReadOnly = True
            H01004.ReadOnly = True
            H05604.ReadOnly = True
            H06604.ReadOnly = True
            H06004.ReadOnly = True
            H11604.ReadOnly = True

            H013I.ReadOnly = True
            H014I.ReadOnly = True
            H015I.ReadOnly = True
            H016I.ReadOnly = True
            H011I.ReadOnly = True
            H012I.ReadOnly = True
            H023I.ReadOnly = True
            H024I.ReadOnly = True
            H025I.ReadOnly = True
            H026I.ReadOnly = True
            H017I.ReadOnly = True
            H018I.ReadOnly = True
            H019I.ReadOnly = True
            H020I.ReadOnly = True
            H022I.ReadOnly = True
            H093I.ReadOnly = True
            H094I.ReadOnly = True
            H095I.ReadOnly = True
            H096I.ReadOnly = True
            H053I.ReadOnly = True
            H054I.ReadOnly = True
            H055I.ReadOnly = True
            H056I.ReadOnly = True
            H063I.ReadOnly = True
            H064I.ReadOnly = True
            H065I.ReadOnly = True
            H066I.ReadOnly = True
            H057I.ReadOnly = True
            H058I.ReadOnly = True
            H059I.ReadOnly = True
            H060I.ReadOnly = True
            H113I.ReadOnly = True
            H114I.ReadOnly = True
            H115I.ReadOnly = True
            H116I.ReadOnly = True

            ' The select-on-focus script is attached to every field of the 01 column, read-only
            ' ones included. Typing then replaces the whole value, while on a read-only field it
            ' only highlights the text.
            H01301.Attributes.Add("onfocus", "this.select();")
            H01401.Attributes.Add("onfocus", "this.select();")
            H01501.Attributes.Add("onfocus", "this.select();")
            H01601.Attributes.Add("onfocus", "this.select();")
            H01101.Attributes.Add("onfocus", "this.select();")
            H01201.Attributes.Add("onfocus", "this.select();")
            H02301.Attributes.Add("onfocus", "this.select();")
            H02401.Attributes.Add("onfocus", "this.select();")
            H02501.Attributes.Add("onfocus", "this.select();")
            H02601.Attributes.Add("onfocus", "this.select();")
            H01701.Attributes.Add("onfocus", "this.select();")
            H01801.Attributes.Add("onfocus", "this.select();")
            H01901.Attributes.Add("onfocus", "this.select();")
            H02001.Attributes.Add("onfocus", "this.select();")
            H02201.Attributes.Add("onfocus", "this.select();")
            H09301.Attributes.Add("onfocus", "this.select();")
            H09401.Attributes.Add("onfocus", "this.select();")
            H09501.Attributes.Add("onfocus", "this.select();")
            H09601.Attributes.Add("onfocus", "this.select();")
            H04101.Attributes.Add("onfocus", "this.select();")
            H01001.Attributes.Add("onfocus", "this.select();")
            H05301.Attributes.Add("onfocus", "this.select();")
            H05401.Attributes.Add("onfocus", "this.select();")
            H05501.Attributes.Add("onfocus", "this.select();")
            H05601.Attributes.Add("onfocus", "this.select();")
            H06301.Attributes.Add("onfocus", "this.select();")
            H06401.Attributes.Add("onfocus", "this.select();")
            H06501.Attributes.Add("onfocus", "this.select();")
            H06601.Attributes.Add("onfocus", "this.select();")
            H05701.Attributes.Add("onfocus", "this.select();")
            H05801.Attributes.Add("onfocus", "this.select();")
            H05901.Attributes.Add("onfocus", "this.select();")
            H06001.Attributes.Add("onfocus", "this.select();")
            H11301.Attributes.Add("onfocus", "this.select();")
            H11401.Attributes.Add("onfocus", "this.select();")
            H11501.Attributes.Add("onfocus", "this.select();")
            H11601.Attributes.Add("onfocus", "this.select();")

            ' The 02 column gets the same attribute for the same fields as the 01 column, in the
            ' same order.
            H01302.Attributes.Add("onfocus", "this.select();")
            H01402.Attributes.Add("onfocus", "this.select();")
            H01502.Attributes.Add("onfocus", "this.select();")
            H01602.Attributes.Add("onfocus", "this.select();")
            H01102.Attributes.Add("onfocus", "this.select();")
            H01202.Attributes.Add("onfocus", "this.select();")
            H02302.Attributes.Add("onfocus", "this.select();")
            H02402.Attributes.Add("onfocus", "this.select();")
            H02502.Attributes.Add("onfocus", "this.select();")
            H02602.Attributes.Add("onfocus", "this.select();")
            H01702.Attributes.Add("onfocus", "this.select();")
            H01802.Attributes.Add("onfocus", "this.select();")
            H01902.Attributes.Add("onfocus", "this.select();")
            H02002.Attributes.Add("onfocus", "this.select();")
            H02202.Attributes.Add("onfocus", "this.select();")
            H09302.Attributes.Add("onfocus", "this.select();")
            H09402.Attributes.Add("onfocus", "this.select();")
            H09502.Attributes.Add("onfocus", "this.select();")
            H09602.Attributes.Add("onfocus", "this.select();")
            H04102.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H05302.Attributes.Add("onfocus", "this.select();")
            H05402.Attributes.Add("onfocus", "this.select();")
            H05502.Attributes.Add("onfocus", "this.select();")
            H05602.Attributes.Add("onfocus", "this.select();")
            H06302.Attributes.Add("onfocus", "this.select();")
            H06402.Attributes.Add("onfocus", "this.select();")
            H06502.Attributes.Add("onfocus", "this.select();")
            H06602.Attributes.Add("onfocus", "this.select();")
            H05702.Attributes.Add("onfocus", "this.select();")
            H05802.Attributes.Add("onfocus", "this.select();")
            H05902.Attributes.Add("onfocus", "this.select();")
            H06002.Attributes.Add("onfocus", "this.select();")
            H11302.Attributes.Add("onfocus", "this.select();")
            H11402.Attributes.Add("onfocus", "this.select();")
            H11502.Attributes.Add("onfocus", "this.select();")
            H11602.Attributes.Add("onfocus", "this.select();")

            ' The same attribute is applied to the 03 column.
            H01303.Attributes.Add("onfocus", "this.select();")
            H01403.Attributes.Add("onfocus", "this.select();")
            H01503.Attributes.Add("onfocus", "this.select();")
            H01603.Attributes.Add("onfocus", "this.select();")
            H01103.Attributes.Add("onfocus", "this.select();")
            H01203.Attributes.Add("onfocus", "this.select();")
            H02303.Attributes.Add("onfocus", "this.select();")
            H02403.Attributes.Add("onfocus", "this.select();")
            H02503.Attributes.Add("onfocus", "this.select();")
            H02603.Attributes.Add("onfocus", "this.select();")
            H01703.Attributes.Add("onfocus", "this.select();")
            H01803.Attributes.Add("onfocus", "this.select();")
            H01903.Attributes.Add("onfocus", "this.select();")
            H02003.Attributes.Add("onfocus", "this.select();")
            H02203.Attributes.Add("onfocus", "this.select();")
            H09303.Attributes.Add("onfocus", "this.select();")
            H09403.Attributes.Add("onfocus", "this.select();")
            H09503.Attributes.Add("onfocus", "this.select();")
            H09603.Attributes.Add("onfocus", "this.select();")
            H04103.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H05303.Attributes.Add("onfocus", "this.select();")
            H05403.Attributes.Add("onfocus", "this.select();")
            H05503.Attributes.Add("onfocus", "this.select();")
            H05603.Attributes.Add("onfocus", "this.select();")
            H06303.Attributes.Add("onfocus", "this.select();")
            H06403.Attributes.Add("onfocus", "this.select();")
            H06503.Attributes.Add("onfocus", "this.select();")
            H06603.Attributes.Add("onfocus", "this.select();")
            H05703.Attributes.Add("onfocus", "this.select();")
            H05803.Attributes.Add("onfocus", "this.select();")
            H05903.Attributes.Add("onfocus", "this.select();")
            H06003.Attributes.Add("onfocus", "this.select();")
            H11303.Attributes.Add("onfocus", "this.select();")
            H11403.Attributes.Add("onfocus", "this.select();")
            H11503.Attributes.Add("onfocus", "this.select();")
            H11603.Attributes.Add("onfocus", "this.select();")

            ' The same attribute is applied to the 04 column.
            H01304.Attributes.Add("onfocus", "this.select();")
            H01404.Attributes.Add("onfocus", "this.select();")
            H01504.Attributes.Add("onfocus", "this.select();")
            H01604.Attributes.Add("onfocus", "this.select();")
            H01104.Attributes.Add("onfocus", "this.select();")
            H01204.Attributes.Add("onfocus", "this.select();")
            H02304.Attributes.Add("onfocus", "this.select();")
            H02404.Attributes.Add("onfocus", "this.select();")
            H02504.Attributes.Add("onfocus", "this.select();")
            H02604.Attributes.Add("onfocus", "this.select();")
            H01704.Attributes.Add("onfocus", "this.select();")
            H01804.Attributes.Add("onfocus", "this.select();")
            H01904.Attributes.Add("onfocus", "this.select();")
            H02004.Attributes.Add("onfocus", "this.select();")
            H02204.Attributes.Add("onfocus", "this.select();")
            H09304.Attributes.Add("onfocus", "this.select();")
            H09404.Attributes.Add("onfocus", "this.select();")
            H09504.Attributes.Add("onfocus", "this.select();")
            H09604.Attributes.Add("onfocus", "this.select();")
            H04104.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H05304.Attributes.Add("onfocus", "this.select();")
            H05404.Attributes.Add("onfocus", "this.select();")
            H05504.Attributes.Add("onfocus", "this.select();")
            H05604.Attributes.Add("onfocus", "this.select();")
            H06304.Attributes.Add("onfocus", "this.select();")
            H06404.Attributes.Add("onfocus", "this.select();")
            H06504.Attributes.Add("onfocus", "this.select();")
            H06604.Attributes.Add("onfocus", "this.select();")
            H05704.Attributes.Add("onfocus", "this.select();")
            H05804.Attributes.Add("onfocus", "this.select();")
            H05904.Attributes.Add("onfocus", "this.select();")
            H06004.Attributes.Add("onfocus", "this.select();")
            H11304.Attributes.Add("onfocus", "this.select();")
            H11404.Attributes.Add("onfocus", "this.select();")
            H11504.Attributes.Add("onfocus", "this.select();")
            H11604.Attributes.Add("onfocus", "this.select();")

            H013I.Attributes.Add("onfocus", "this.select();")
            H014I.Attributes.Add("onfocus", "this.select();")
            H015I.Attributes.Add("onfocus", "this.select();")
            H016I.Attributes.Add("onfocus", "this.select();")
            H011I.Attributes.Add("onfocus", "this.select();")
            H012I.Attributes.Add("onfocus", "this.select();")
            H023I.Attributes.Add("onfocus", "this.select();")
            H024I.Attributes.Add("onfocus", "this.select();")
            H025I.Attributes.Add("onfocus", "this.select();")
            H026I.Attributes.Add("onfocus", "this.select();")
            H017I.Attributes.Add("onfocus", "this.select();")
            H018I.Attributes.Add("onfocus", "this.select();")
            H019I.Attributes.Add("onfocus", "this.select();")
            H020I.Attributes.Add("onfocus", "this.select();")
            H022I.Attributes.Add("onfocus", "this.select();")
            H093I.Attributes.Add("onfocus", "this.select();")
            H094I.Attributes.Add("onfocus", "this.select();")
            H095I.Attributes.Add("onfocus", "this.select();")
            H096I.Attributes.Add("onfocus", "this.select();")
            H053I.Attributes.Add("onfocus", "this.select();")
            H054I.Attributes.Add("onfocus", "this.select();")
            H055I.Attributes.Add("onfocus", "this.select();")
            H056I.Attributes.Add("onfocus", "this.select();")
            H063I.Attributes.Add("onfocus", "this.select();")
            H064I.Attributes.Add("onfocus", "this.select();")
            H065I.Attributes.Add("onfocus", "this.select();")
            H066I.Attributes.Add("onfocus", "this.select();")
            H057I.Attributes.Add("onfocus", "this.select();")
            H058I.Attributes.Add("onfocus", "this.select();")
            H059I.Attributes.Add("onfocus", "this.select();")
            H060I.Attributes.Add("onfocus", "this.select();")
            H113I.Attributes.Add("onfocus", "this.select();")
            H114I.Attributes.Add("onfocus", "this.select();")
            H115I.Attributes.Add("onfocus", "this.select();")
            H116I.Attributes.Add("onfocus", "this.select();")

            '----------------------------------------
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' The heading is the result of cm.GetWareki for the year date, passed as yyyyMMdd
            ' text, followed by a fixed title.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(後期高齢者支援金分･不均一賦課)"
            ' The codes are shown zero-padded ("00" and "000"). For example, prefecture 5 displays
            ' as 05 and insurer 12 as 012.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            ' This overload opens its own connection. It runs after the header labels are filled
            ' and before the focus search, so the search sees the control states as they stand
            ' after loading.
            Data_Set()

            '入力可能な最初のテキストボックスにフォーカス設定
            For Each cntl As Object In Me.Page.Controls
                ' The search looks only two levels deep, at the page's direct controls and their
                ' children. A text box nested deeper is never considered.
                For Each ctl2 As Object In cntl.Controls
                    ' The match is on the exact type name, so controls of a class derived from
                    ' TextBox are not picked.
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
    ''' Returns True whenever the query runs, even if it finds no rows. Any exception is caught,
    ''' shown through JMsgBox and turned into a False result, so nothing propagates to Page_Load.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        ' This overload owns the connection: it connects here and disconnects on both the success
        ' path and the error path.
        Dim odbcDB As New OdbcDbIf
        Dim fnc_ret As Boolean = False

        'SELECT SQL 文作成関数
        strSQL = Sql_Select_Set()

        Try
            'テーブル読込
            odbcDB.Connect("kokuho", "kokuho", "kokuho", -1)
            ' The result of ExecuteSql2 is used as a reader that must be disposed on every path.
            myReader = odbcDB.ExecuteSql2(strSQL, -1)

            ' With no rows, Gamen_Set is not called and the controls keep the values Page_Load
            ' gave them.
            If myReader.HasRows = True Then
                ' Only the first row is read. Any further rows the query returns are ignored.
                myReader.Read()

                '画面表示関数呼び出し
                Gamen_Set(myReader)
            End If

            ' The connection is closed before the reader is disposed, and the result is marked
            ' True only after both calls finish without an exception.
            odbcDB.Disconnect()
            myReader.Dispose()

            fnc_ret = True
        Catch ex As Exception
            ' The reader is Nothing when Connect or ExecuteSql2 failed, so it is disposed only if
            ' it was created. Disconnect is still called in every case.
            If myReader IsNot Nothing Then myReader.Dispose()
            odbcDB.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try

        Return fnc_ret
    End Function

    ''' <summary>
    ''' Same read as the parameterless overload, but on a connection the caller passes in and keeps
    ''' ownership of. It neither connects nor disconnects, so it can run inside the caller's wider
    ''' sequence of statements.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim fnc_ret As Boolean = False
        ' The method name is taken by reflection for the log entry, giving "Data_Set".
        Dim fn As String = MethodBase.GetCurrentMethod().Name

        'SELECT SQL 文作成関数
        strSQL = Sql_Select_Set()

        Try
            'テーブル読込
            myReader = db.ExecuteSql2(strSQL, -1)

            ' As in the other overload, an empty result leaves the controls untouched and still
            ' returns True.
            If myReader.HasRows = True Then
                myReader.Read()

                '画面表示関数呼び出し
                Gamen_Set(myReader)
            End If

            ' Only the reader is released here. The connection stays open for the caller.
            myReader.Dispose()

            fnc_ret = True
        Catch ex As Exception
            If myReader IsNot Nothing Then myReader.Dispose()
            ' On failure, the client address, the browser name and version, the user ID, the
            ' screen name, the method name and the exception's source and message are formatted
            ' into one log line.
            Dim IpAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim UserBrowser As String = Me.Request.Browser.Browser + Me.Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, IpAddress, UserBrowser, guserid, "基022F1続画", fn, ex.Source, ex.Message))
            ' The exception is rethrown instead of returning False, so the caller decides how to
            ' end its work on db.
            Throw (ex)
        End Try

        Return fnc_ret
    End Function

    ''' <summary>
    ''' Saves the screen through three update statements on the caller's connection. It returns True
    ''' only when all three report a nonzero result; otherwise it logs the failure and throws.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim strSQL As String = ""
        Dim fnc_ret As Boolean = False
        Dim fn As String = MethodBase.GetCurrentMethod().Name
        ' Slot 0 of gupdchk receives the new stamp; slots 1 to 3 are copied from it once all
        ' updates succeed.
        Const updchk_kbn As Integer = 0
        Dim nowTime As DateTime = System.DateTime.Now

        ' The stamp is "yyyy/MM/dd HH:mm:ss" (19 characters) followed by the unpadded millisecond,
        ' cut to 20 characters. So only the first millisecond digit survives: 7 ms gives "…:ss7",
        ' 45 ms gives "…:ss4" and 345 ms gives "…:ss3".
        gupdchk(updchk_kbn) = nowTime.ToString("yyyy/MM/dd HH:mm:ss") & nowTime.Millisecond
        ' Substring cannot fail here, because the millisecond always adds at least one digit,
        ' making the text at least 20 characters long.
        gupdchk(updchk_kbn) = gupdchk(updchk_kbn).Substring(0, 20)

        Try
            '更新SQL 文作成関数
            strSQL = Sql_Update_Set_01()
            ' A result of 0 from ExecuteSql5 counts as nothing updated, and the thrown message
            ' tells the user that another user has processed the data. Statements already run are
            ' not undone by this method; that is left to whoever owns db.
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            strSQL = Sql_Update_Set_02()
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            strSQL = Sql_Update_Set_03()
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' Slots 1 to 3 receive the new stamp only after all three statements succeed. The
            ' array is then saved to the session, so the next request picks it up in Page_Load.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)

            Session("UpdChk") = gupdchk

            fnc_ret = True
        Catch ex As Exception
            ' Failures are logged in the same format as in Data_Set and then rethrown, so the
            ' caller sees both the update-count failures and database errors.
            Dim IpAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim UserBrowser As String = Me.Request.Browser.Browser + Me.Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, IpAddress, UserBrowser, guserid, "基022F1続画", fn, ex.Source, ex.Message))
            Throw (ex)
        End Try

        Return fnc_ret
    End Function

End Class
