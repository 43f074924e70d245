' Code-behind for a data-entry screen. On the first request it copies the session parameter object
' into page-level fields, makes a fixed set of text boxes read-only, adds select-on-focus
' behaviour, fills the header labels, loads one database row into the controls and puts the cursor
' in an editable text box. Data_Set runs the query from Sql_Select_Set and hands the first row to
' Gamen_Set. It does this either on its own connection, where errors become a message box, or on a
' caller's connection, where errors are logged and rethrown. Data_Update runs three update
' statements on a caller's connection and treats a zero row count as a conflict. Page_Load has to
' run on every request before the other methods, because it sets guserid and gupdchk, which they
' read.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web

Partial Public Class 基021F1画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The session and parameter work runs on every request, postbacks included, so the g fields
    ''' are refilled each time. Control setup and data loading happen only on the first request.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        ' A missing Param entry means the session has expired or was never set up. The user is
        ' sent to the login page with mode=timeout.
        If Session("Param") Is Nothing Then
            ' Redirect with only a URL ends the response, so the code below never runs with pm
            ' unset.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If

        'ユーザーID(全体共通で使用する) * 2015.04.02
        guserid = pm.guserid
        'gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ *********
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        'gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ *************
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        ' The year and the month inside the year are date values. They are formatted with yyyy and
        ' yyyyMM patterns further down.
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ      '年度内の月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ        '年度
        gdiv = pm.gdiv      '区分(国保、社保 国健)
        gmenu = pm.gmenu

        ' These six kbn values are only copied here. Nothing else in this page reads them.
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        ' After these copies, gchkkey joins five parts: the year as four digits, the month as
        ' yyyyMM, and the prefecture, insurer and division numbers zero-padded to 2, 3 and 2
        ' digits. For example, prefecture 7, insurer 12 and division 1 add "07", "012" and "01",
        ' so the key is always 17 characters long.
        gskbn3 = pm.gskbn3

        'ﾏｽﾀｰﾍｯﾀﾞから情報をｾｯﾄしデータ部の取得を行う
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        '***更新ﾁｪｯｸ ADD ST 2018.05.10
        '更新ﾁｪｯｸｷｰのﾁｪｯｸ

        If Session("UpdChk") IsNot Nothing Then
            ' The update-check array carries over from the last successful Data_Update or from
            ' whatever screen stored it before. When the session has none, gupdchk keeps its
            ' declared value.
            gupdchk = Session("UpdChk")
        End If
        '***更新ﾁｪｯｸ ADD ED 2018.05.10

        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            '2014/08/12
            If pm.gLock = 1 Then '参照のみ
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            ' NENDO stays hidden but still holds the year as yyyy/MM/dd text, which is set below.
            NENDO.Visible = False

            ' ReadOnly is kept in view state, so setting it only on the first request is enough
            ' for later postbacks. These are the 16, 26, 20, 22, 96, 10, 56, 66, 60 and 116 fields
            ' for each of the four suffixes 01 to 04.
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


            ' Focusing any input box selects its whole content, so typing replaces the value. The
            ' handler is added to editable and read-only boxes alike.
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

            '年度
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            '累積管理表見出しに年度を表示
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(医療分･不均一賦課)"

            ' The codes are shown zero-padded. Prefecture 7 is shown as "07" and insurer 12 as
            ' "012".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The names are looked up by building the condition from the padded code text, for
            ' example "TCD = 07". The last argument goes to cm.Refer as an empty string.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            '追加　2015-12-22

            Call Data_Set()

            ' Focus goes to a text box that is visible and editable. Only the direct children of
            ' each top-level page control are checked, not deeper nesting.
            Dim obj As Object

            For Each obj In Me.Page.Controls
                Dim obj2 As Object
                For Each obj2 In obj.Controls
                    ' The match is on the exact type name, so controls that derive from TextBox
                    ' are skipped.
                    If obj2.GetType.ToString = "System.Web.UI.WebControls.TextBox" Then
                        If obj2.Visible = True And obj2.ReadOnly = False Then
                            obj2.Focus()
                            ' Exit For leaves only the inner loop over one container. The outer
                            ' loop then goes on to the next top-level control, where Focus may be
                            ' called again.
                            Exit For
                        End If
                    End If
                Next obj2
            Next obj

        End If

    End Sub

    '-------------------------------------------------------------------------------
    ' データセット
    '-------------------------------------------------------------------------------
    Private Function Data_Set() As Boolean
        ' Overload for the first page load. It opens and closes its own connection and returns
        ' False on any error after showing the message, instead of throwing. An empty result still
        ' returns True and leaves the controls as they are.
        Dim dbReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim db_edit As New OdbcDbIf 'DBEditting
        Dim rtn As Boolean = False

        'Select文の設定
        strSQL = Sql_Select_Set()

        Try
            ' The trailing -1 is passed to Connect without any change here.
            db_edit.Connect("kokuho", "kokuho", "<db-password>", -1)

            ' The same select text is used by both overloads, so the screen is filled the same way
            ' whichever connection is used.
            dbReader = db_edit.ExecuteSql2(strSQL, -1)

            'モード（更新したものを優先）
            If dbReader.HasRows = True Then
                ' Only the first row is read. Gamen_Set receives the reader placed on that row,
                ' and any further rows are ignored.
                dbReader.Read()
                Call Gamen_Set(dbReader)
            End If

            'クローズ
            db_edit.Disconnect()
            ' Disconnect runs before the reader is disposed, on both the success path and the
            ' error path.
            dbReader.Dispose()

            ' rtn becomes True only after the row, if there was one, has been copied to the screen
            ' and everything is closed.
            rtn = True

        Catch ex As Exception
            ' The reader is Nothing if the failure came before ExecuteSql2 returned. That is why
            ' it is checked before Dispose, while Disconnect is always called.
            If dbReader IsNot Nothing Then dbReader.Dispose()
            db_edit.Disconnect()
            Call JMsgBox("Data_Set", ex.Message)
        End Try
        ' Errors are not rethrown, so Page_Load carries on to the focus loop even after a load
        ' failure.
        Return rtn
    End Function

    '-------------------------------------------------------------------------------
    ' データセット
    '-------------------------------------------------------------------------------
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        ' This overload uses the caller's connection and never disconnects it. Closing the
        ' connection is left to the caller.
        Dim dbReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim rtn As Boolean = False
        Dim mName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        'Select文の設定
        strSQL = Sql_Select_Set()

        Try
            ' Runs the same select as the other overload, through the shared connection.
            dbReader = db.ExecuteSql2(strSQL, -1)

            'モード（更新したものを優先）
            If dbReader.HasRows = True Then
                dbReader.Read()
                Call Gamen_Set(dbReader)
            End If

            'クローズ
            dbReader.Dispose()

            rtn = True

        Catch ex As Exception
            ' The log line records the client address, the browser name and version, the user id,
            ' this screen's name, the method name, and the exception source and message, using the
            ' shared format string.
            Dim HostAdd As String = HttpContext.Current.Request.UserHostAddress
            Dim sBrow As String = Request.Browser.Browser & Request.Browser.Version
            Call cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, HostAdd, sBrow, guserid, "基021F1画", mName, ex.Source, ex.Message))
            ' Because it rethrows, this overload either returns True or throws. It never returns
            ' False.
            Throw ex
        End Try
        Return rtn
    End Function

    '-------------------------------------------------------------------------------
    ' データ更新
    '-------------------------------------------------------------------------------
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        ' Must be called with an open connection. The three statements run in order on that one
        ' connection, and the first one that changes no rows stops the rest.
        Dim strSQL As String = ""
        Dim rtn As Boolean = False
        Dim mName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        '***更新ﾁｪｯｸ ADD ST 2018.05.10
        Dim dt As Date = Date.Now
        ' The new check value is the current time as "yyyy/MM/dd HH:mm:ss" (19 characters)
        ' followed by the milliseconds without padding. It is written into gupdchk(0) before any
        ' statement is built.
        gupdchk(0) = dt.ToString("yyyy/MM/dd HH:mm:ss") & dt.Millisecond
        ' Keeping 20 characters leaves only the first digit of the milliseconds. For example, 7 ms
        ' and 745 ms both add "7". The result is never shorter than 20 characters, so Substring
        ' cannot fail.
        gupdchk(0) = gupdchk(0).Substring(0, 20)
        '***更新ﾁｪｯｸ ADD ED 2018.05.10

        Try

            strSQL = Sql_Update_Set_01()

            ' A zero row count from ExecuteSql5 is treated as a change by another user. The
            ' exception text tells the user to go back to the menu, and the remaining statements
            ' do not run.
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' The second statement runs only after the first has changed at least one row.
            strSQL = Sql_Update_Set_02()

            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' The third statement is checked the same way. All three must change rows before the
            ' session is touched.
            strSQL = Sql_Update_Set_03()

            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            '***更新ﾁｪｯｸ ADD ST 2018.05.10
            gupdchk(1) = gupdchk(0)
            ' All four slots of the check array get the same value as slot 0.
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)

            ' The session copy is written only after all three updates have succeeded. The next
            ' Page_Load picks it up again through the UpdChk check.
            Session("UpdChk") = gupdchk
            '***更新ﾁｪｯｸ ADD ED 2018.05.10

            rtn = True

        Catch ex As Exception
            Dim HostAdd As String = HttpContext.Current.Request.UserHostAddress
            Dim sBrow As String = Request.Browser.Browser & Request.Browser.Version
            Call cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, HostAdd, sBrow, guserid, "基021F1画", mName, ex.Source, ex.Message))
            ' The message is logged and then rethrown to the caller. This includes the conflict
            ' message, so the caller decides what the user sees.
            Throw ex
        End Try
        Return rtn
    End Function

End Class
