' Maintains the 賦課限度額表 rows for the session's year (gﾈﾝﾄﾞ), shown as up to five pairs of DIV and
' 限度額 text boxes with a KBN label. Page_Load copies the session Param into the g fields on every
' request, and on the first request calls Data_Set, which selects the rows and fills the boxes
' through Gamen_Set. If no row exists, Data_Insert adds one placeholder row and the select runs
' again. On 登録終了, Gamen_Check normalizes and validates the boxes, Data_Update writes every filled
' row in one transaction and stamps gupdchk, and the page then redirects to the menu.
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls


Public Class 賦課限度画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The g fields are copies of the session Param, refreshed at the start of each request, so
    ''' they never carry values between postbacks on their own.
    ''' </summary>
    Dim guserid As String       ' ﾕｰｻﾞｰID
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As DateTime
    Dim gﾈﾝﾄﾞ As DateTime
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
    ''' Nine slots; Page_Load replaces this array with Session("UpdChk") when one is stored, and
    ''' Data_Update writes it back after a successful commit.
    ''' </summary>
    Dim gupdchk(8) As String

    Private cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    ''' <summary>
    ''' Row count on the form: controls DIV01 to DIV05, 限度額01 to 限度額05 and labels KBN01 to KBN05 are
    ''' found by building these two-digit names.
    ''' </summary>
    Const C_ROWS_IN_DISPLAY As Integer = 5

    '''''''''''''''''''''''''''''''''''''''''''''''''
    '   Page_Load
    '''''''''''''''''''''''''''''''''''''''''''''''''
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' With no Param in session, Response.Redirect ends the response by default, so the copies
        ' below run only when pm has been loaded.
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

        ' Key layout: the four-digit year of gﾈﾝﾄﾞ, the six-digit year and month of gﾈﾝｹﾞﾂ, then
        ' zero-padded numbers. For example, prefecture 5, insurer 12 and gdiv 3 add "05", "012"
        ' and "03", giving 17 characters in all.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") _
        + gﾈﾝｹﾞﾂ.ToString("yyyyMM") _
        + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") _
        + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") _
        + gdiv.ToString("d2")

        ' Session("UpdChk") is cast directly to String(), so anything else stored under that key
        ' throws here.
        If IsNothing(Session("UpdChk")) = False Then
            gupdchk = DirectCast(Session("UpdChk"), String())
        End If

        ' Setup runs only on the first request. Later postbacks keep the box contents the user
        ' typed and the confirm scripts through view state.
        If Not IsPostBack Then
            キャンセル.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            登録終了.OnClientClick = "return confirm('登録してもよろしいですか？');"

            ' Each box selects its whole text on focus, so typing replaces the value rather than
            ' adding to it.
            DIV01.Attributes.Add("onfocus", "this.select();")
            限度額01.Attributes.Add("onfocus", "this.select();")
            DIV02.Attributes.Add("onfocus", "this.select();")
            限度額02.Attributes.Add("onfocus", "this.select();")
            DIV03.Attributes.Add("onfocus", "this.select();")
            限度額03.Attributes.Add("onfocus", "this.select();")
            DIV04.Attributes.Add("onfocus", "this.select();")
            限度額04.Attributes.Add("onfocus", "this.select();")
            DIV05.Attributes.Add("onfocus", "this.select();")
            限度額05.Attributes.Add("onfocus", "this.select();")

            ' The heading is the result of cm.GetWareki for gﾈﾝﾄﾞ as yyyyMMdd, with all spaces
            ' removed and 年度 added.
            NENDO.Text = String.Format("{0}年度", cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")).Replace(" ", ""))      ' 2019/09/18

            Call Data_Set()

            ' First visible and editable textbox gets focus
            For Each obj1 In Page.Controls
                ' Only two levels of controls are searched. Exit For leaves just the inner loop,
                ' so the search continues in every top-level container.
                For Each obj2 In obj1.Controls
                    If obj2.GetType().ToString = "System.Web.UI.WebControls.TextBox" AndAlso CBool(obj2.Visible = True And obj2.ReadOnly = False) Then
                        obj2.Focus()
                        Exit For
                    End If
                Next
            Next

        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the whole load, including any placeholder insert and the second
    ''' select, finishes without an exception. Page_Load ignores the result, and errors reach the
    ''' user only as an alert.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Dim rs As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim dbAccess As New OdbcDbIf
        Dim blnOpenDB As Boolean = False

        Data_Set = False

        ' SQL設定
        sql = Sql_Select_Set()

        Try
            dbAccess.Connect("kokuho", "kokuho", "kokuho", -1)

            blnOpenDB = True

            rs = dbAccess.ExecuteSql2(sql, -1)
            ' An empty result means the year has no row yet. A placeholder row is inserted on its
            ' own connection, and then the same select is run again on this connection.
            If rs.HasRows Then
                Call Gamen_Set(rs)
            Else
                Call Data_Insert()

                sql = Sql_Select_Set()
                rs = dbAccess.ExecuteSql2(sql, -1)
                If rs.HasRows Then
                    Call Gamen_Set(rs)
                End If

            End If

            rs.Dispose()

            Data_Set = True
        Catch oExcept As Exception
            Call LogWrite("賦課限度画", System.Reflection.MethodBase.GetCurrentMethod.Name, oExcept)
            Call JMsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name, oExcept.Message)
        Finally
            ' blnOpenDB stays False if Connect throws, so Disconnect is called only after a
            ' successful connect.
            If blnOpenDB = True Then
                dbAccess.Disconnect()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Inserts one row for gﾈﾝﾄﾞ and gdiv with an empty KBN and a 限度額 of 0, in its own transaction.
    ''' Any failure is rolled back, logged, and reported with a fixed message telling the user to
    ''' return to the menu.
    ''' </summary>
    Private Function Data_Insert() As Boolean

        Data_Insert = False
        Dim sql As String = ""
        Dim dbAccess As New OdbcDbIf
        Dim blnOpenDB As Boolean = False

        sql = Sql_Insert_Set_01()

        Try
            dbAccess.Connect("kokuho", "kokuho", "kokuho", -1)
            blnOpenDB = True

            dbAccess.BeginTransaction()
            dbAccess.ExecuteSql(sql, -1)
            dbAccess.CommitTransaction()

            Data_Insert = True
        Catch oExcept As Exception
            If blnOpenDB = True Then
                dbAccess.RollbackTransaction()
            End If
            Call LogWrite("賦課限度画", System.Reflection.MethodBase.GetCurrentMethod.Name, oExcept)
            Call JMsgBox("Data_Insert", "他のユーザが処理しました。メニューに戻ってください。")
        Finally
            If blnOpenDB = True Then
                dbAccess.Disconnect()
            End If
        End Try
    End Function


    Private Function Data_Update() As Boolean

        Data_Update = False
        Dim sql As String = ""
        Dim dbAccess As New OdbcDbIf
        Dim blnOpenDB As Boolean = False
        ' The time is read once, so the stamp and the commit record share one value.
        Dim dteNow As DateTime = DateTime.Now

        ' "yyyy/MM/dd HH:mm:ss" is 19 characters, and the cut to 20 keeps only the first digit of
        ' the unpadded millisecond. For example, 456 ms keeps "4", and 7 ms keeps "7".
        gupdchk(0) = dteNow.ToString("yyyy/MM/dd HH:mm:ss") & CStr(dteNow.Millisecond)
        gupdchk(0) = gupdchk(0).Substring(0, 20)
        Try
            dbAccess.Connect("kokuho", "kokuho", "kokuho", -1)
            blnOpenDB = True

            dbAccess.BeginTransaction()

            ' Rows whose DIV box is empty are skipped. All written rows share one transaction, so
            ' an exception on any row rolls back every earlier row.
            For i As Integer = 1 To C_ROWS_IN_DISPLAY
                If String.IsNullOrEmpty(CType(Page.FindControl(String.Format("DIV{0:00}", i)), TextBox).Text) = False Then
                    sql = Sql_Update_Set_01(i)
                    ' Zero affected rows is logged but not treated as an error, so the commit
                    ' still happens.
                    If dbAccess.ExecuteSql5(sql, -1) = 0 Then
                        Call LogWrite("賦課限度画", System.Reflection.MethodBase.GetCurrentMethod.Name, String.Format("賦課限度額表に更新対象レコードが存在しませんでした。[対象年度:{0} Div:{1}]", gﾈﾝﾄﾞ, CType(Page.FindControl(String.Format("DIV{0:00}", i)), TextBox).Text))
                    End If
                End If
            Next
            dbAccess.CommitTransaction()
            ' gupdchk(1) is set to the new stamp and saved to session only after the commit
            ' succeeds. A rollback leaves the session array unchanged.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            Data_Update = True
        Catch oExcept As Exception
            If blnOpenDB = True Then
                dbAccess.RollbackTransaction()
            End If
            Call LogWrite("賦課限度画", System.Reflection.MethodBase.GetCurrentMethod.Name, oExcept)
            Call JMsgBox("Data_Updatet", oExcept.Message)
        Finally
            If blnOpenDB = True Then
                dbAccess.Disconnect()
            End If
        End Try
    End Function

    Private Function Sql_Select_Set() As String

        ' Selects every row whose NENDO equals gﾈﾝﾄﾞ in its default string form, ordered by DIV.
        ' That order decides which rows fill slots 1 to 5.
        Sql_Select_Set = "Select tb1.NENDO as tb1_NENDO, tb1.DIV as tb1_DIV, tb1.KBN as tb1_KBN, tb1.限度額 as tb1_限度額" _
                                & " From 賦課限度額表 as tb1" _
                                & String.Format(" Where NENDO = '{0}'", gﾈﾝﾄﾞ) _
                                & " Order By DIV" _
                                & ";"
    End Function

    ''' <summary>
    ''' First disables and greys all five pairs, then enables one pair for each row read. Pairs with
    ''' no row stay disabled, and any rows after the fifth are ignored.
    ''' </summary>
    Private Function Gamen_Set(Rd As OdbcDataReader) As Boolean

        For i As Integer = 1 To C_ROWS_IN_DISPLAY
            With (CType(Page.FindControl(String.Format("DIV{0:00}", i)), TextBox))
                .Enabled = False
                .ForeColor = Drawing.Color.Gray
            End With
            With (CType(Page.FindControl(String.Format("限度額{0:00}", i)), TextBox))
                .Enabled = False
                .ForeColor = Drawing.Color.Gray
            End With
        Next

        Dim rowno As Integer = 1
        While Rd.Read()
            If rowno > C_ROWS_IN_DISPLAY Then
                Exit While
            End If

            With (CType(Page.FindControl(String.Format("DIV{0:00}", rowno)), TextBox))
                .Enabled = True
                .ForeColor = Drawing.Color.Black
                ' DIV is made read-only because Sql_Update_Set_01 uses the same box both to find
                ' the row and as its new value.
                .ReadOnly = True
                ' A null DIV is shown as 0. Otherwise the value is formatted with no decimals.
                .Text = If(IsDBNull(Rd("tb1_DIV")) = False, String.Format("{0:0}", Rd("tb1_DIV")), 0)
            End With
            With (CType(Page.FindControl(String.Format("KBN{0:00}", rowno)), Label))
                .Text = If(IsDBNull(Rd("tb1_KBN")) = False, Rd("tb1_KBN"), String.Empty)
            End With
            With (CType(Page.FindControl(String.Format("限度額{0:00}", rowno)), TextBox))
                .Enabled = True
                .ForeColor = Drawing.Color.Black
                ' Grouped with commas and never blank. For example, 1234567 shows as "1,234,567",
                ' and null or 0 shows as "0".
                .Text = If(IsDBNull(Rd("tb1_限度額")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_限度額")), "0")
            End With

            rowno += 1
        End While

        Gamen_Set = True

    End Function

    ''' <summary>
    ''' Changes the boxes in place: wide characters are narrowed, non-numeric text becomes 0, and
    ''' every value is reformatted. Returns False and focuses the first bad box, DIV before 限度額
    ''' within each row.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        Dim blnError As Boolean = False
        Dim o_Focus As TextBox = Nothing
        Dim obj As TextBox

        For i As Integer = 1 To C_ROWS_IN_DISPLAY
            obj = CType(Page.FindControl(String.Format("DIV{0:00}", i)), TextBox)
            obj.Text = StrConv(obj.Text, VbStrConv.Narrow)
            If String.IsNullOrEmpty(obj.Text) = False Then
                ' NumberStyles.Any accepts the commas that Gamen_Set put into 限度額, so "1,234"
                ' parses again on submit.
                If Decimal.TryParse(obj.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
                    obj.Text = CStr(0)
                    If blnError = False Then
                        blnError = True
                        o_Focus = obj
                    End If
                End If
                ' When parsing has failed, the text is already "0" at this point, so CDec cannot
                ' throw. The "0" format rounds decimals, so "3.6" becomes "4".
                obj.Text = String.Format("{0:0}", CDec(obj.Text))
            End If
            obj = Nothing

            obj = CType(Page.FindControl(String.Format("限度額{0:00}", i)), TextBox)
            obj.Text = StrConv(obj.Text, VbStrConv.Narrow)
            If String.IsNullOrEmpty(obj.Text) = False Then
                If Decimal.TryParse(obj.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) = False Then
                    obj.Text = CStr(0)
                    If blnError = False Then
                        blnError = True
                        o_Focus = obj
                    End If
                End If
                ' For example, "１２３４５" is narrowed to "12345" and shown as "12,345". Decimal.Parse
                ' in Sql_Update_Set_01 accepts these thousands separators.
                obj.Text = String.Format("{0:###,###,###,##0}", CDec(obj.Text))
            End If
        Next

        If blnError = True Then
            o_Focus.Focus()
            Gamen_Check = False
        Else
            Gamen_Check = True
        End If
    End Function

    ''' <summary>
    ''' The year goes in as the CStr text of gﾈﾝﾄﾞ, and DIV comes from the session's gdiv, not from
    ''' any box.
    ''' </summary>
    Private Function Sql_Insert_Set_01() As String

        Sql_Insert_Set_01 = "Insert Into 賦課限度額表 (" _
                                & " NENDO" _
                                & ",DIV" _
                                & ",KBN" _
                                & ",限度額" _
                                & ")" _
                            & " Values(" _
                                & " '" & CStr(gﾈﾝﾄﾞ) & "'" _
                                & "," & gdiv.ToString _
                                & ",''" _
                                & ",0" _
                                & ")" _
                            & ";"
    End Function

    ''' <summary>
    ''' Works only after Gamen_Check: Decimal.Parse would throw on text that was not normalized, and
    ''' that exception rolls back the whole Data_Update transaction.
    ''' </summary>
    Private Function Sql_Update_Set_01(RowNo As Integer) As String

        Sql_Update_Set_01 = "UPDATE 賦課限度額表 SET" _
                            & String.Format(" DIV = {0}", Decimal.Parse(CType(Page.FindControl(String.Format("DIV{0:00}", RowNo)), TextBox).Text)) _
                            & String.Format(", 限度額 = {0}", Decimal.Parse(CType(Page.FindControl(String.Format("限度額{0:00}", RowNo)), TextBox).Text)) _
                            & String.Format(" Where NENDO = '{0}' And DIV={1}", gﾈﾝﾄﾞ, CType(Page.FindControl(String.Format("DIV{0:00}", RowNo)), TextBox).Text) _
                            & ";"
    End Function

    Protected Sub 登録終了ボタン_Click(sender As Object, e As EventArgs) Handles 登録終了.Click
        ' AndAlso skips the database write when validation fails, and the page stays on screen
        ' with the corrected values and focus set.
        If Gamen_Check() AndAlso Data_Update() Then
            ' キャンセル確認解除
            キャンセル.OnClientClick = ""
            Response.Redirect("補助MENU.aspx")
        End If

    End Sub
    Protected Sub キャンセルボタン_Click(sender As Object, e As EventArgs) Handles キャンセル.Click
        ' Without a stored return page, the menu is used.
        If gmenu = "" Then
            Response.Redirect("補助MENU.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''
    '   印刷画面表示
    '   2019/10/21
    ''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' A random suffix gives each registration its own key, so two calls in one request do not
        ' replace each other's script. Keys range from "00000" to "99998".
        Dim Rnd As New Random()
        Dim sKey As Integer = Rnd.Next(99999)

        ClientScript.RegisterStartupScript(Me.GetType(), "Key" + sKey.ToString("00000"), "<script type='text/javascript'>window.open('" + pName + "','" + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   メッセージボックス表示
    '
    '   機能    : メッセージボックスを表示する
    '   変数説明: pMsg1 /I/ 表示するメッセージ1（タイトル行）
    '             pMsg2 /I/ 表示するメッセージ2
    '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim strMsg As String
        Dim strScript As String

        ' Line breaks and both kinds of quote are removed from the second message so it fits
        ' inside the single-quoted alert string.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")

        strScript = "<script language=javascript>"
        strMsg = "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        strScript = strScript & strMsg
        strScript = strScript & "</script>"
        ' Response.Write puts the script directly into the output stream, ahead of the rendered
        ' page.
        Response.Write(strScript)
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   エラーログ登録
    '
    '   機能    : エラーログ登録
    '   変数説明: ex /I/ Exceptionオブジェクト
    '
    ' 2019/10/02
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub LogWrite(ClassName As String, FunctionName As String, ex As Exception)
        ' ユーザーのIPｱﾄﾞﾚｽを取得
        Dim strUserIP As String = HttpContext.Current.Request.UserHostAddress
        'ブラウザの種類とバージョンを出力
        Dim strBrowser As String = Request.Browser.Browser & Request.Browser.Version
        ' セッションIDを取得 .SessionID
        Dim strSSID As String = String.Empty
        ' guserid is used first. Session("USERID") is used only when guserid is empty.
        Dim strUserID As String = guserid
        Dim msg As String

        ' Fields in order: client IP, browser name and version, session ID, user, class_method,
        ' then the exception's source and message.
        msg = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"

        If String.Empty.Equals(strUserID) AndAlso Session("USERID") IsNot Nothing Then
            strUserID = CStr(Session("USERID"))
        End If
        If Session IsNot Nothing Then
            strSSID = Session.SessionID
        End If

        ' cm.LogWrite is given only the formatted line. The exception's stack trace is not
        ' included.
        cm.LogWrite(String.Format(msg, strUserIP, strBrowser, strSSID, strUserID, ClassName, FunctionName, ex.Source, ex.Message))

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   エラーログ登録
    '
    '   機能    : エラーログ登録
    '   変数説明: Msg /I/ 出力するメッセージ
    '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub LogWrite(ClassName As String, FunctionName As String, Msg As String)
        ' ユーザーのIPｱﾄﾞﾚｽを取得
        Dim strUserIP As String = HttpContext.Current.Request.UserHostAddress
        'ブラウザの種類とバージョンを出力
        Dim strBrowser As String = Request.Browser.Browser & Request.Browser.Version
        ' セッションIDを取得 .SessionID
        Dim strSSID As String = String.Empty
        ' Same user fallback as the exception overload. The free-text message takes the place of
        ' the source and message fields.
        Dim strUserID As String = guserid
        Dim format As String

        format = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}"

        If String.Empty.Equals(strUserID) AndAlso Session("USERID") IsNot Nothing Then
            strUserID = CStr(Session("USERID"))
        End If
        If Session IsNot Nothing Then
            strSSID = Session.SessionID
        End If

        ' Used by Data_Update for rows that were not found, so the line records the year and the
        ' DIV of that row.
        cm.LogWrite(String.Format(format, strUserIP, strBrowser, strSSID, strUserID, ClassName, FunctionName, Msg))

    End Sub

End Class
