Imports System.Web.Configuration
Imports System.Math
Imports System.Web.HttpContext
Imports System.Reflection
Imports LANRITRA.ClsCommon
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Instances of this page live for one request only. Values that must outlive a postback travel in
''' Session("Param"), Session("UpdChk") and the controls' view state. Every handler below relies on
''' Page_Load having refreshed the fields from those sources first, because the button events run
''' after Load.
''' </summary>
Public Class 基021F3続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are refilled from Session("Param") on every request.
    ''' </summary>
    Dim guserid As String                               'ユーザーＩＤ
    ''' <summary>
    ''' The prefecture number, the insurer number and gﾈﾝﾄﾞ together form the row key. The two
    ''' numbers go into every WHERE clause unpadded, and into the key columns of the first UPDATE.
    ''' The labels show them padded instead, so 5 and 12 appear as "05" and "012".
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                    '都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                      '保険者番号
    Dim gﾈﾝｹﾞﾂ As Date                                '年月
    ''' <summary>
    ''' Of the two date fields, only gﾈﾝﾄﾞ reaches the database. Its default text form is compared
    ''' with the 年度 column in the SELECT and in both UPDATEs. Its four-digit year goes into the
    ''' heading and the PDF name. It is also handed to ClsKousin, ClsKan and the operation log.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date                                 '年度
    Dim gdiv As Integer                                 '１（医療分：不均一）
    Dim gmenu As String                                 '呼び出し元
    Dim gikbn1 As Integer                               '１号状態区分
    Dim gikbn2 As Integer                               '２号状態区分
    Dim gikbn3 As Integer                               '３号状態区分
    Dim gskbn1 As String                                '１号集計区分
    Dim gskbn2 As String                                '２号集計区分
    Dim gskbn3 As String                                '３号集計区分
    Dim gchkkey As String                               '排他キー
    ''' <summary>
    ''' Index 0 holds the stamp written by the current save. Indexes 1 and 2 hold the UPDCHK values
    ''' last read from 様式21HF3N and 様式21HF32N. The array keeps nine entries because 登録ボタン_Click
    ''' copies exactly nine.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}  '排他用キー(1～:テーブル)

    'クラスの初期化
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Page_Load replaces this with the session object at the start of every request. 戻るボタン_Click
    ''' later reads gLock from that same object within the request. So whenever a session exists,
    ''' the handlers never see the empty instance created here.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct


    ''' <summary>
    ''' Runs on every request and copies the session parameters and keys into fields, since page
    ''' fields do not survive between requests. Controls are set up and data loaded only on the
    ''' first request. On postback, values come from view state and the posted boxes.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ''セッションが無い場合の処理
        If Session("Param") Is Nothing Then
            ' Response.Redirect ends the request here, so the reads of pm below never run without
            ' a session.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' All the field assignments that follow read from this object. The page therefore
            ' always works on the key held in the session at the time of each request, not
            ' necessarily the key that was in effect when the page was first shown.
            pm = Session("Param")
        End If

        guserid = pm.guserid                                ' ユーザＩＤセット

        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv                                      '１（医療分：不均一）

        gmenu = pm.gmenu
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' The key joins five zero-padded parts: the four-digit year of gﾈﾝﾄﾞ, the year and month
        ' of gﾈﾝｹﾞﾂ as six digits, the prefecture to two digits, the insurer to three and gdiv to
        ' two. For example, prefecture 5, insurer 12 and gdiv 1 contribute "05", "012" and "01",
        ' giving 17 characters in all. A number wider than its pad is kept whole and lengthens the
        ' key.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' Brings back the keys stored by Gamen_Set on the first load, or by a save. Without them
        ' the array keeps its nine initial entries.
        If Not Session("UpdChk") Is Nothing Then
            ' On a postback, these restored entries are what the save compares against. Index 1
            ' and index 2 hold the UPDCHK values captured when the page was first filled, or after
            ' the last successful save made from it.
            gupdchk = Session("UpdChk")                     'キー項目の読み込み
        End If

        ' Everything in this block runs once per visit to the page. ReadOnly, Visible,
        ' OnClientClick, the added attributes and the texts set here all persist through view
        ' state, so later postbacks keep them without this block running again.
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' When locked, the save button is hidden and the leave prompt is dropped, since there
            ' is nothing to lose. 戻るボタン_Click then returns without logging.
            If pm.gLock = 1 Then '2019/03/13 排他追加
                登録ボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            年度.Visible = False
            入力フラグ.Visible = False

            入力フラグ.ReadOnly = True
            ' These boxes start read-only and are unlocked by Gamen_Set only when 入力フラグ is not 0.
            ' H01001 to H01004 are never unlocked. H07101–H07104, H08101–H08104, H09101–H09104 and
            ' H10101–H10104 are never made read-only, so they are editable whatever the flag. A
            ' read-only TextBox ignores posted text, so the server keeps the loaded value.
            H01001.ReadOnly = True
            H01002.ReadOnly = True
            H01003.ReadOnly = True
            H01004.ReadOnly = True
            ' The same twelve row codes repeat below for the suffixes 02, 03 and 04. A box added
            ' to one suffix group needs the same treatment in every group, in Gamen_Set's unlock
            ' block, in Gamen_Check and in the matching UPDATE builder, or it will be shown but
            ' not checked or saved.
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

            ' Selecting the whole content on focus lets a typed amount replace the formatted
            ' value, instead of being inserted among its commas.
            H07101.Attributes.Add("onfocus", "this.select();")
            H07801.Attributes.Add("onfocus", "this.select();")
            H07901.Attributes.Add("onfocus", "this.select();")
            H08001.Attributes.Add("onfocus", "this.select();")
            入力フラグ.Attributes.Add("onfocus", "this.select();")
            H08101.Attributes.Add("onfocus", "this.select();")
            H08801.Attributes.Add("onfocus", "this.select();")
            H08901.Attributes.Add("onfocus", "this.select();")
            H09001.Attributes.Add("onfocus", "this.select();")
            ' The four H010 boxes get the handler too, although they are never unlocked. In a
            ' read-only box, selecting only highlights the text for copying.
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
            年度見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　" + "保険基盤安定負担金繰入金額算出基礎表(医療分･不均一賦課)"
            '画面初期表示------------------------------------------
            都道府県番号.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            保険者番号.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + 都道府県番号.Text, "")
            保険者名.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " + 保険者番号.Text, "")

            ' Runs after the header labels are set, so the number labels are then overwritten with
            ' the values from the row.
            Call Data_Set()

            'フォーカス設定処理
            For Each cntlItem As Object In Me.Page.Controls
                ' Only two levels of controls are searched, and the type name must match exactly.
                ' Exit For leaves only the inner loop, so a box in a later container can take the
                ' focus again; the last Focus call wins.
                For Each ctl As Object In cntlItem.Controls
                    ' The type test compares full type names as strings, so a control derived from
                    ' TextBox does not match. Because ctl is typed Object, the Visible, ReadOnly
                    ' and Focus calls are resolved late, at run time.
                    If ctl.GetType().ToString() = "System.Web.UI.WebControls.TextBox" Then
                        ' VB's And evaluates both operands, so ReadOnly is read even for a hidden
                        ' box. The hidden 年度 and 入力フラグ boxes fail the Visible test and so never
                        ' take the focus.
                        If ctl.Visible = True And ctl.ReadOnly = False Then
                            ' On a first load, the candidates are the H071, H081, H091 and H101
                            ' column boxes, which are never read-only, plus any boxes Gamen_Set
                            ' unlocked because 入力フラグ was nonzero.
                            ctl.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' First-load read on its own connection. With no matching row, the boxes keep their markup
    ''' values and the keys keep what Page_Load restored. Errors are shown as an alert and return
    ''' False.
    ''' </summary>
    Private Function Data_Set() As Boolean
        ' Declared outside Try and set to Nothing, so the Catch can tell whether a reader was ever
        ' created before disposing it.
        Dim Rd As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""                           'SQL文格納用
        ' This overload owns its own connection object. It therefore has to disconnect it itself,
        ' on both the success path and the error path below.
        Dim dbItem As New OdbcDbIf
        ' The result stays False unless every step completes. A False return therefore means an
        ' error alert has already been registered for the page.
        Data_Set = False
        '取得SQL文の編集
        strSQL = Sql_Select_Set()
        Try
            ' The connection is opened inside Try, so a connect failure is caught and reported to
            ' the user in the same way as a query failure.
            dbItem.Connect("kokuho", "kokuho", "<db-password>")
            ' ExecuteSql2 runs the SELECT text from Sql_Select_Set and returns a reader positioned
            ' before its first row.
            Rd = dbItem.ExecuteSql2(strSQL)
            ' Only the first row is read.
            If Rd.HasRows Then
                ' After Read, Gamen_Set looks up the reader's columns by the tb1_ and tb2_ alias
                ' names. Those names must match the SELECT list exactly, or the lookup throws and
                ' control lands in the Catch below.
                Rd.Read()

                'データセット
                Call Gamen_Set(Rd)
            End If
            'DB切断
            dbItem.Disconnect()
            'リソースの解放
            Rd.Dispose()
            ' Set only after both disconnect and dispose have finished. If either of them throws,
            ' the result is still False and an alert is shown.
            Data_Set = True
        Catch ex As Exception
            ' Rd is still Nothing when Connect or ExecuteSql2 threw, which is why it is tested
            ' before Dispose is called.
            If Rd IsNot Nothing Then Rd.Dispose()
            dbItem.Disconnect()
            ' The exception text becomes the second line of the alert, under the title "Data_Set".
            ' JMsgBox strips quotes and line breaks from it first, so any message text can be
            ' shown.
            Call JMsgBox("Data_Set", ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Re-reads inside the caller's transaction, so it sees the rows as just updated. Errors are
    ''' logged and rethrown so the caller rolls back.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim Rd As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""                           'SQL文格納用
        Data_Set = False
        ' GetCurrentMethod yields "Data_Set" here, and that name is written to the error log as
        ' the failing method.
        Dim strMethod As String                             '******スマートログ
        strMethod = MethodBase.GetCurrentMethod().Name      '現在のメソッド名を取得

        '取得SQL文の編集
        strSQL = Sql_Select_Set()
        Try
            ' Runs on the caller's connection and inside its open transaction. This overload
            ' neither connects nor disconnects; that is left to 登録ボタン_Click, which owns the
            ' connection.
            Rd = db.ExecuteSql2(strSQL)
            If Rd.HasRows Then
                ' Gamen_Set then rewrites the boxes from the stored values, so after a save the
                ' screen shows the amounts exactly as they were written. It also puts the freshly
                ' stored UPDCHK values into gupdchk(1), gupdchk(2) and the session, and clears
                ' gupdchk(0).
                Rd.Read()

                'データセット
                Call Gamen_Set(Rd)
            End If
            'リソースの解放
            Rd.Dispose()
            ' When the join returns no row, Gamen_Set is skipped and the keys keep the values that
            ' Data_Update gave them just before.
            Data_Set = True
        Catch ex As Exception
            ' The log line carries the client address, the browser name with its version, the user
            ' ID, the page name and the method name, followed by the exception's source and
            ' message, laid out by cm.ErrorLogMessageFormat.
            Dim strIPAddress As String = Web.HttpContext.Current.Request.UserHostAddress                    '******スマートログ
            Dim strBrowser As String = Request.Browser.Browser & Request.Browser.Version                    '******スマートログ
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strIPAddress, strBrowser, guserid, "基021F3続画", strMethod, ex.Source, ex.Message)) '******スマートログ
            ' Rethrowing hands control back to 登録ボタン_Click, whose Catch restores the keys, rolls
            ' back the transaction and shows the alert.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Writes both tables under the caller's transaction, with a fresh stamp in gupdchk(0). If
    ''' either update matches zero rows, it throws, and the message is shown to the user.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim strSQL As String = ""                           'SQL文格納用
        Data_Update = False
        Dim strMethod As String                             '******スマートログ
        strMethod = MethodBase.GetCurrentMethod().Name      '現在のメソッド名を取得

        '現在日付の取得
        Dim nowDate As Date = DateTime.Now
        ' The stamp is the date and time formatted to 19 characters, with the raw millisecond
        ' count appended and then cut to 20 characters. Only the leading digit of the milliseconds
        ' survives: 457 ms adds "4", and 7 ms adds "7". The cut never fails, because at least one
        ' millisecond digit always follows the 19 characters.
        gupdchk(0) = nowDate.ToString("yyyy/MM/dd HH:mm:ss") & nowDate.Millisecond  'ミリ秒まで
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            '更新SQL文の編集
            strSQL = Sql_Update_Set_01()

            '更新SQL文の発行
            If db.ExecuteSql5(strSQL) = 0 Then
                ' A result of zero from the first update is taken to mean that no row matched the
                ' key together with the expected UPDCHK. Either another save changed the row after
                ' this page read it, or the row is gone. The thrown message is the text the user
                ' finally sees in the alert.
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' The second table is touched only after the first update has matched. If the second
            ' then fails, the caller's rollback undoes the first change, so a committed save
            ' leaves both tables carrying the same stamp.
            strSQL = Sql_Update_Set_02()

            '更新SQL文の発行
            If db.ExecuteSql5(strSQL) = 0 Then
                ' The same check for the detail table. It is compared against gupdchk(2), which
                ' Gamen_Set filled from that table's own UPDCHK column.
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' Both keys now equal the new stamp, so a later save from this page matches the rows
            ' as just written. They reach the session before the commit, which is why 登録ボタン_Click
            ' keeps a backup and restores it on failure.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            Session("UpdChk") = gupdchk
            Data_Update = True

        Catch ex As Exception
            ' The failure is logged here under Data_Update's name before being rethrown. The
            ' caller then logs the same failure again under its own method name.
            Dim strIPAddress As String = Web.HttpContext.Current.Request.UserHostAddress                    '******スマートログ
            Dim strBrowser As String = Request.Browser.Browser & Request.Browser.Version                    '******スマートログ
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strIPAddress, strBrowser, guserid, "基021F3続画", strMethod, ex.Source, ex.Message)) '******スマートログ
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Builds the SELECT text from the page fields only and reads no controls. It therefore gives
    ''' the same statement on the first load and on the re-read after a save.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim strSQL As String = ""

        strSQL = "select "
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
        ' 省令8条 is the only text column besides H01001 to H01004. It is shown as stored, and the
        ' first UPDATE writes it back through cm.SanitizeSQL.
        strSQL = strSQL & ",tb1.省令8条 as tb1_省令8条"
        strSQL = strSQL & ",tb2.H09101 as tb2_H09101"
        strSQL = strSQL & ",tb2.H09102 as tb2_H09102"
        strSQL = strSQL & ",tb2.H09103 as tb2_H09103"
        strSQL = strSQL & ",tb2.H09104 as tb2_H09104"
        strSQL = strSQL & ",tb2.H10101 as tb2_H10101"
        strSQL = strSQL & ",tb2.H10102 as tb2_H10102"
        ' An empty OnClientClick is the marker 戻るボタン_Click uses to tell that a save happened on
        ' this page. The button keeps the value across postbacks through view state.
        strSQL = strSQL & ",tb2.H10103 as tb2_H10103"
        strSQL = strSQL & ",tb2.H10104 as tb2_H10104"
        ' The input flag is read from the detail table. Gamen_Set compares its text with "0" to
        ' decide whether the amount boxes are unlocked.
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
        ' Each table keeps its own UPDCHK, and the two are read into separate key slots. The two
        ' conflict checks therefore stay independent, even when the stored values differ from each
        ' other.
        strSQL = strSQL & ",tb1.UPDCHK as tb1_UPDCHK"        '2019/07/16 排他追加
        strSQL = strSQL & ",tb2.UPDCHK as tb2_UPDCHK"        '2019/07/16 排他追加
        strSQL = strSQL & " from 様式21HF3N as tb1"
        ' The join repeats all three key columns, so a detail row is paired only with the main row
        ' for the same year, prefecture and insurer.
        strSQL = strSQL & " inner join 様式21HF32N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        ' The Date is concatenated as text using the default conversion. Both UPDATE builders form
        ' the year the same way, so all three expressions must stay identical.
        strSQL = strSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"        '2019/08/30 
        ' The numbers go in as plain integers without padding, so prefecture 5 is compared as 5
        ' and not as "05". Both UPDATE builders write the key the same way.
        strSQL = strSQL & "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        strSQL = strSQL & "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        strSQL = strSQL & ";"

        Return strSQL

    End Function
    ''' <summary>
    ''' Fills the screen from the joined row. NULL amounts show as "0" and NULL text as empty.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As Odbc.OdbcDataReader) As Boolean
        '権限による入力項目制御
        入力フラグ.Text = IIf(Not IsDBNull(Rd("tb2_入力フラグ")), String.Format("{0:0}", Rd("tb2_入力フラグ")), "0")
        ' Amounts use group separators: 1234567 shows as "1,234,567", and 0 shows as "0".
        H07101.Text = IIf(Not IsDBNull(Rd("tb1_H07101")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07101")), "0")
        ' Each amount box is filled the same way. A non-NULL value is formatted with group
        ' separators and a NULL becomes "0", so Gamen_Check later accepts either form as a number.
        H07801.Text = IIf(Not IsDBNull(Rd("tb1_H07801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07801")), "0")
        H07901.Text = IIf(Not IsDBNull(Rd("tb1_H07901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07901")), "0")
        H08001.Text = IIf(Not IsDBNull(Rd("tb1_H08001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08001")), "0")
        H08101.Text = IIf(Not IsDBNull(Rd("tb1_H08101")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08101")), "0")
        H08801.Text = IIf(Not IsDBNull(Rd("tb1_H08801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08801")), "0")
        H08901.Text = IIf(Not IsDBNull(Rd("tb1_H08901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08901")), "0")
        H09001.Text = IIf(Not IsDBNull(Rd("tb1_H09001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09001")), "0")
        ' Text columns are assigned as stored, with no formatting. IIf evaluates both of its
        ' branches, so the column is read even when it holds NULL, but only the chosen value is
        ' assigned.
        H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")), Rd("tb1_H01001"), "")
        H09101.Text = IIf(Not IsDBNull(Rd("tb2_H09101")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09101")), "0")
        H09801.Text = IIf(Not IsDBNull(Rd("tb2_H09801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09801")), "0")
        H09901.Text = IIf(Not IsDBNull(Rd("tb2_H09901")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09901")), "0")
        H10001.Text = IIf(Not IsDBNull(Rd("tb2_H10001")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10001")), "0")
        H10101.Text = IIf(Not IsDBNull(Rd("tb2_H10101")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10101")), "0")
        H10801.Text = IIf(Not IsDBNull(Rd("tb2_H10801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10801")), "0")
        H10901.Text = IIf(Not IsDBNull(Rd("tb2_H10901")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10901")), "0")
        H11001.Text = IIf(Not IsDBNull(Rd("tb2_H11001")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11001")), "0")
        ' The 02 group repeats the same column codes as the 01 group, in the same order. The 03
        ' and 04 groups below follow the same pattern.
        H07102.Text = IIf(Not IsDBNull(Rd("tb1_H07102")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07102")), "0")
        H07802.Text = IIf(Not IsDBNull(Rd("tb1_H07802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07802")), "0")
        H07902.Text = IIf(Not IsDBNull(Rd("tb1_H07902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07902")), "0")
        H08002.Text = IIf(Not IsDBNull(Rd("tb1_H08002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08002")), "0")
        H08102.Text = IIf(Not IsDBNull(Rd("tb1_H08102")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08102")), "0")
        H08802.Text = IIf(Not IsDBNull(Rd("tb1_H08802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08802")), "0")
        H08902.Text = IIf(Not IsDBNull(Rd("tb1_H08902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08902")), "0")
        H09002.Text = IIf(Not IsDBNull(Rd("tb1_H09002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09002")), "0")
        H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")), Rd("tb1_H01002"), "")
        H09102.Text = IIf(Not IsDBNull(Rd("tb2_H09102")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09102")), "0")
        H09802.Text = IIf(Not IsDBNull(Rd("tb2_H09802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09802")), "0")
        H09902.Text = IIf(Not IsDBNull(Rd("tb2_H09902")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09902")), "0")
        H10002.Text = IIf(Not IsDBNull(Rd("tb2_H10002")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10002")), "0")
        H10102.Text = IIf(Not IsDBNull(Rd("tb2_H10102")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10102")), "0")
        H10802.Text = IIf(Not IsDBNull(Rd("tb2_H10802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10802")), "0")
        H10902.Text = IIf(Not IsDBNull(Rd("tb2_H10902")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10902")), "0")
        H11002.Text = IIf(Not IsDBNull(Rd("tb2_H11002")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11002")), "0")
        H07103.Text = IIf(Not IsDBNull(Rd("tb1_H07103")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07103")), "0")
        H07803.Text = IIf(Not IsDBNull(Rd("tb1_H07803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07803")), "0")
        H07903.Text = IIf(Not IsDBNull(Rd("tb1_H07903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07903")), "0")
        H08003.Text = IIf(Not IsDBNull(Rd("tb1_H08003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08003")), "0")
        H08103.Text = IIf(Not IsDBNull(Rd("tb1_H08103")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08103")), "0")
        H08803.Text = IIf(Not IsDBNull(Rd("tb1_H08803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08803")), "0")
        H08903.Text = IIf(Not IsDBNull(Rd("tb1_H08903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08903")), "0")
        H09003.Text = IIf(Not IsDBNull(Rd("tb1_H09003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09003")), "0")
        H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")), Rd("tb1_H01003"), "")
        H09103.Text = IIf(Not IsDBNull(Rd("tb2_H09103")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09103")), "0")
        H09803.Text = IIf(Not IsDBNull(Rd("tb2_H09803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09803")), "0")
        H09903.Text = IIf(Not IsDBNull(Rd("tb2_H09903")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09903")), "0")
        H10003.Text = IIf(Not IsDBNull(Rd("tb2_H10003")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10003")), "0")
        H10103.Text = IIf(Not IsDBNull(Rd("tb2_H10103")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10103")), "0")
        H10803.Text = IIf(Not IsDBNull(Rd("tb2_H10803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10803")), "0")
        H10903.Text = IIf(Not IsDBNull(Rd("tb2_H10903")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10903")), "0")
        H11003.Text = IIf(Not IsDBNull(Rd("tb2_H11003")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11003")), "0")
        H07104.Text = IIf(Not IsDBNull(Rd("tb1_H07104")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07104")), "0")
        H07804.Text = IIf(Not IsDBNull(Rd("tb1_H07804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07804")), "0")
        H07904.Text = IIf(Not IsDBNull(Rd("tb1_H07904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07904")), "0")
        H08004.Text = IIf(Not IsDBNull(Rd("tb1_H08004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08004")), "0")
        H08104.Text = IIf(Not IsDBNull(Rd("tb1_H08104")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08104")), "0")
        H08804.Text = IIf(Not IsDBNull(Rd("tb1_H08804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08804")), "0")
        H08904.Text = IIf(Not IsDBNull(Rd("tb1_H08904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08904")), "0")
        H09004.Text = IIf(Not IsDBNull(Rd("tb1_H09004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09004")), "0")
        H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")), Rd("tb1_H01004"), "")
        H09104.Text = IIf(Not IsDBNull(Rd("tb2_H09104")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09104")), "0")
        H09804.Text = IIf(Not IsDBNull(Rd("tb2_H09804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09804")), "0")
        H09904.Text = IIf(Not IsDBNull(Rd("tb2_H09904")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09904")), "0")
        H10004.Text = IIf(Not IsDBNull(Rd("tb2_H10004")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10004")), "0")
        H10104.Text = IIf(Not IsDBNull(Rd("tb2_H10104")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10104")), "0")
        H10804.Text = IIf(Not IsDBNull(Rd("tb2_H10804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10804")), "0")
        H10904.Text = IIf(Not IsDBNull(Rd("tb2_H10904")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10904")), "0")
        ' This is the last amount box. After it, the key labels and 省令8条 are refilled from the
        ' same row.
        H11004.Text = IIf(Not IsDBNull(Rd("tb2_H11004")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11004")), "0")
        '画面初期表示------------------------------------------
        都道府県番号.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        保険者番号.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        省令8条.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")

        '表示フラグによる編集処理追加2019/03/04
        If 入力フラグ.Text <> "0" Then
            ' Any nonzero flag unlocks the amount boxes and turns them white. Nothing here locks
            ' them again, and ReadOnly persists in view state, so an unlocked box stays editable
            ' for the life of the page.
            H07801.ReadOnly = False
            ' The background colour is set together with ReadOnly, so unlocked boxes look
            ' editable. Both properties persist in view state, so the white background also stays
            ' through later postbacks.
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
        'キー情報の退避
        gupdchk(0) = ""
        ' UPDCHK must not be NULL in either table, because assigning DBNull to a String throws
        ' here. Index 0 is cleared because a new stamp is made only at save time.
        gupdchk(1) = Rd("tb1_UPDCHK")
        gupdchk(2) = Rd("tb2_UPDCHK")
        ' Page fields are rebuilt on every request, so the session is the only place these keys
        ' survive until the postback that saves.
        Session("UpdChk") = gupdchk
        ' Always returns True. A failing column lookup or conversion throws instead, and is
        ' handled by whichever Data_Set overload called this function.
        Return True
    End Function
    ''' <summary>
    ''' Normalises and validates every amount box, read-only ones included. All boxes are processed
    ''' even after the first error, but only the first failing box gets focus. Returns False when
    ''' any box failed, and then nothing is saved.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        ' Starts as True and turns False only at the final check, so the result depends on whether
        ' any box failed.
        Gamen_Check = True
        ' Records that some box failed, and stays set once raised. Together with ErrCtrl, this
        ' keeps the focus target pointing at the first failing box rather than the last one.
        Dim blnFlag As Boolean = False	    'エラーフラグ
        Dim ErrCtrl As TextBox = Nothing	'エラー時、フォーカスセット先
        'データチェック項目のメッセージ出力
        '--------------------------------------------------------------
        'チェック処理
        '書式チェック
        '--------------------------------------------------------------
        '文字種による入力制御
        H07101.Text = StrConv(H07101.Text, VbStrConv.Narrow, 0)
        ' Each box is first narrowed to half-width, so full-width "１２３" is tested as "123". A
        ' rejected value is replaced on screen by "0", so the user sees 0 where the bad entry was.
        If Decimal.TryParse(H07101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' The Integer 0 is converted to the text "0". An empty box fails as well, so a cleared
            ' box comes back showing 0, and the save is refused for this postback. The next submit
            ' then passes with 0.
            H07101.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ' Only the first failing box, in the order of these blocks, is remembered. For
                ' example, when H08002 and H07103 both fail, the focus goes to H08002, because its
                ' block comes earlier.
                ErrCtrl = H07101
            End If
        Else
            ' The format rounds to a whole number, and that rounded text is what the UPDATE
            ' builders parse and save. For example, "1234.5" becomes "1,235" and "-1200" becomes
            ' "-1,200".
            H07101.Text = String.Format("{0:###,###,###,##0}", CDec(H07101.Text))
        End If
        ' Every following block repeats the same three steps: narrow full-width characters, test
        ' the text with TryParse, then either replace it with 0 or reformat it.
        H07801.Text = StrConv(H07801.Text, VbStrConv.Narrow, 0)
        ' NumberStyles.Any with a Nothing provider parses by the current culture and allows group
        ' separators, signs and a decimal point. So "1,234", "-50" and "12.5" pass, while "" and
        ' "abc" fail. The value TryParse produces is thrown away; the Else branch converts the
        ' text again with CDec.
        If Decimal.TryParse(H07801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07801.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H07801
            End If
        Else
            ' Read-only boxes go through the same reformatting. They already hold Gamen_Set's
            ' formatted text, so their values stay the same unless the stored amount had a
            ' fraction, which is rounded here to a whole number.
            H07801.Text = String.Format("{0:###,###,###,##0}", CDec(H07801.Text))
        End If
        H07901.Text = StrConv(H07901.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07901.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H07901
            End If
        Else
            H07901.Text = String.Format("{0:###,###,###,##0}", CDec(H07901.Text))
        End If
        H08001.Text = StrConv(H08001.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08001.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08001
            End If
        Else
            H08001.Text = String.Format("{0:###,###,###,##0}", CDec(H08001.Text))
        End If
        H08101.Text = StrConv(H08101.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08101.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08101
            End If
        Else
            H08101.Text = String.Format("{0:###,###,###,##0}", CDec(H08101.Text))
        End If
        H08801.Text = StrConv(H08801.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08801.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08801
            End If
        Else
            H08801.Text = String.Format("{0:###,###,###,##0}", CDec(H08801.Text))
        End If
        H08901.Text = StrConv(H08901.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08901.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08901
            End If
        Else
            H08901.Text = String.Format("{0:###,###,###,##0}", CDec(H08901.Text))
        End If
        H09001.Text = StrConv(H09001.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09001.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09001
            End If
        Else
            H09001.Text = String.Format("{0:###,###,###,##0}", CDec(H09001.Text))
        End If
        ' The H091 boxes, like those in H071, H081 and H101, are never read-only. Their text
        ' therefore always comes from what the user posted.
        H09101.Text = StrConv(H09101.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09101.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09101
            End If
        Else
            H09101.Text = String.Format("{0:###,###,###,##0}", CDec(H09101.Text))
        End If
        H09801.Text = StrConv(H09801.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09801.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09801
            End If
        Else
            H09801.Text = String.Format("{0:###,###,###,##0}", CDec(H09801.Text))
        End If
        H09901.Text = StrConv(H09901.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09901.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09901
            End If
        Else
            H09901.Text = String.Format("{0:###,###,###,##0}", CDec(H09901.Text))
        End If
        H10001.Text = StrConv(H10001.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10001.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10001
            End If
        Else
            H10001.Text = String.Format("{0:###,###,###,##0}", CDec(H10001.Text))
        End If
        H10101.Text = StrConv(H10101.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10101.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10101.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10101
            End If
        Else
            H10101.Text = String.Format("{0:###,###,###,##0}", CDec(H10101.Text))
        End If
        H10801.Text = StrConv(H10801.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10801.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10801
            End If
        Else
            H10801.Text = String.Format("{0:###,###,###,##0}", CDec(H10801.Text))
        End If
        H10901.Text = StrConv(H10901.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10901.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10901
            End If
        Else
            H10901.Text = String.Format("{0:###,###,###,##0}", CDec(H10901.Text))
        End If
        H11001.Text = StrConv(H11001.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11001.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H11001
            End If
        Else
            H11001.Text = String.Format("{0:###,###,###,##0}", CDec(H11001.Text))
        End If
        ' The 02 suffix group starts here. The order of these blocks, not the screen layout,
        ' decides where the focus lands when several boxes fail.
        H07102.Text = StrConv(H07102.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07102.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H07102
            End If
        Else
            H07102.Text = String.Format("{0:###,###,###,##0}", CDec(H07102.Text))
        End If
        H07802.Text = StrConv(H07802.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07802.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H07802
            End If
        Else
            H07802.Text = String.Format("{0:###,###,###,##0}", CDec(H07802.Text))
        End If
        H07902.Text = StrConv(H07902.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07902.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H07902
            End If
        Else
            H07902.Text = String.Format("{0:###,###,###,##0}", CDec(H07902.Text))
        End If
        H08002.Text = StrConv(H08002.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08002.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08002
            End If
        Else
            H08002.Text = String.Format("{0:###,###,###,##0}", CDec(H08002.Text))
        End If
        H08102.Text = StrConv(H08102.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08102.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08102
            End If
        Else
            H08102.Text = String.Format("{0:###,###,###,##0}", CDec(H08102.Text))
        End If
        H08802.Text = StrConv(H08802.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08802.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08802
            End If
        Else
            H08802.Text = String.Format("{0:###,###,###,##0}", CDec(H08802.Text))
        End If
        H08902.Text = StrConv(H08902.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08902.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08902
            End If
        Else
            H08902.Text = String.Format("{0:###,###,###,##0}", CDec(H08902.Text))
        End If
        H09002.Text = StrConv(H09002.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09002.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09002
            End If
        Else
            H09002.Text = String.Format("{0:###,###,###,##0}", CDec(H09002.Text))
        End If
        H09102.Text = StrConv(H09102.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09102.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09102
            End If
        Else
            H09102.Text = String.Format("{0:###,###,###,##0}", CDec(H09102.Text))
        End If
        H09802.Text = StrConv(H09802.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09802.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09802
            End If
        Else
            H09802.Text = String.Format("{0:###,###,###,##0}", CDec(H09802.Text))
        End If
        H09902.Text = StrConv(H09902.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09902.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09902
            End If
        Else
            H09902.Text = String.Format("{0:###,###,###,##0}", CDec(H09902.Text))
        End If
        H10002.Text = StrConv(H10002.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10002.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10002
            End If
        Else
            H10002.Text = String.Format("{0:###,###,###,##0}", CDec(H10002.Text))
        End If
        H10102.Text = StrConv(H10102.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10102.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10102.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10102
            End If
        Else
            H10102.Text = String.Format("{0:###,###,###,##0}", CDec(H10102.Text))
        End If
        H10802.Text = StrConv(H10802.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10802.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10802
            End If
        Else
            H10802.Text = String.Format("{0:###,###,###,##0}", CDec(H10802.Text))
        End If
        H10902.Text = StrConv(H10902.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10902.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10902
            End If
        Else
            H10902.Text = String.Format("{0:###,###,###,##0}", CDec(H10902.Text))
        End If
        H11002.Text = StrConv(H11002.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11002.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H11002
            End If
        Else
            H11002.Text = String.Format("{0:###,###,###,##0}", CDec(H11002.Text))
        End If
        H07103.Text = StrConv(H07103.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07103.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H07103
            End If
        Else
            H07103.Text = String.Format("{0:###,###,###,##0}", CDec(H07103.Text))
        End If
        H07803.Text = StrConv(H07803.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07803.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H07803
            End If
        Else
            H07803.Text = String.Format("{0:###,###,###,##0}", CDec(H07803.Text))
        End If
        H07903.Text = StrConv(H07903.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07903.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H07903
            End If
        Else
            H07903.Text = String.Format("{0:###,###,###,##0}", CDec(H07903.Text))
        End If
        H08003.Text = StrConv(H08003.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08003.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08003
            End If
        Else
            H08003.Text = String.Format("{0:###,###,###,##0}", CDec(H08003.Text))
        End If
        H08103.Text = StrConv(H08103.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08103.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08103
            End If
        Else
            H08103.Text = String.Format("{0:###,###,###,##0}", CDec(H08103.Text))
        End If
        H08803.Text = StrConv(H08803.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08803.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08803
            End If
        Else
            H08803.Text = String.Format("{0:###,###,###,##0}", CDec(H08803.Text))
        End If
        H08903.Text = StrConv(H08903.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08903.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08903
            End If
        Else
            H08903.Text = String.Format("{0:###,###,###,##0}", CDec(H08903.Text))
        End If
        H09003.Text = StrConv(H09003.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09003.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09003
            End If
        Else
            H09003.Text = String.Format("{0:###,###,###,##0}", CDec(H09003.Text))
        End If
        H09103.Text = StrConv(H09103.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09103.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09103
            End If
        Else
            H09103.Text = String.Format("{0:###,###,###,##0}", CDec(H09103.Text))
        End If
        H09803.Text = StrConv(H09803.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09803.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09803
            End If
        Else
            H09803.Text = String.Format("{0:###,###,###,##0}", CDec(H09803.Text))
        End If
        H09903.Text = StrConv(H09903.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09903.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09903
            End If
        Else
            H09903.Text = String.Format("{0:###,###,###,##0}", CDec(H09903.Text))
        End If
        H10003.Text = StrConv(H10003.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10003.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10003
            End If
        Else
            H10003.Text = String.Format("{0:###,###,###,##0}", CDec(H10003.Text))
        End If
        H10103.Text = StrConv(H10103.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10103.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10103.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10103
            End If
        Else
            H10103.Text = String.Format("{0:###,###,###,##0}", CDec(H10103.Text))
        End If
        H10803.Text = StrConv(H10803.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10803.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10803
            End If
        Else
            H10803.Text = String.Format("{0:###,###,###,##0}", CDec(H10803.Text))
        End If
        H10903.Text = StrConv(H10903.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10903.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10903
            End If
        Else
            H10903.Text = String.Format("{0:###,###,###,##0}", CDec(H10903.Text))
        End If
        H11003.Text = StrConv(H11003.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11003.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H11003
            End If
        Else
            H11003.Text = String.Format("{0:###,###,###,##0}", CDec(H11003.Text))
        End If
        ' The 04 suffix group comes last in the order. A bad box here receives the focus only when
        ' every earlier box passed.
        H07104.Text = StrConv(H07104.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07104.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H07104
            End If
        Else
            H07104.Text = String.Format("{0:###,###,###,##0}", CDec(H07104.Text))
        End If
        H07804.Text = StrConv(H07804.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07804.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H07804
            End If
        Else
            H07804.Text = String.Format("{0:###,###,###,##0}", CDec(H07804.Text))
        End If
        H07904.Text = StrConv(H07904.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H07904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H07904.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H07904
            End If
        Else
            H07904.Text = String.Format("{0:###,###,###,##0}", CDec(H07904.Text))
        End If
        H08004.Text = StrConv(H08004.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08004.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08004
            End If
        Else
            H08004.Text = String.Format("{0:###,###,###,##0}", CDec(H08004.Text))
        End If
        H08104.Text = StrConv(H08104.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08104.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08104
            End If
        Else
            H08104.Text = String.Format("{0:###,###,###,##0}", CDec(H08104.Text))
        End If
        H08804.Text = StrConv(H08804.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08804.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08804
            End If
        Else
            H08804.Text = String.Format("{0:###,###,###,##0}", CDec(H08804.Text))
        End If
        H08904.Text = StrConv(H08904.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H08904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H08904.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H08904
            End If
        Else
            H08904.Text = String.Format("{0:###,###,###,##0}", CDec(H08904.Text))
        End If
        H09004.Text = StrConv(H09004.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09004.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09004
            End If
        Else
            H09004.Text = String.Format("{0:###,###,###,##0}", CDec(H09004.Text))
        End If
        H09104.Text = StrConv(H09104.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09104.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09104
            End If
        Else
            H09104.Text = String.Format("{0:###,###,###,##0}", CDec(H09104.Text))
        End If
        H09804.Text = StrConv(H09804.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09804.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09804
            End If
        Else
            H09804.Text = String.Format("{0:###,###,###,##0}", CDec(H09804.Text))
        End If
        H09904.Text = StrConv(H09904.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H09904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H09904.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H09904
            End If
        Else
            H09904.Text = String.Format("{0:###,###,###,##0}", CDec(H09904.Text))
        End If
        H10004.Text = StrConv(H10004.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10004.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10004
            End If
        Else
            H10004.Text = String.Format("{0:###,###,###,##0}", CDec(H10004.Text))
        End If
        H10104.Text = StrConv(H10104.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10104.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10104.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10104
            End If
        Else
            H10104.Text = String.Format("{0:###,###,###,##0}", CDec(H10104.Text))
        End If
        H10804.Text = StrConv(H10804.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10804.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10804
            End If
        Else
            H10804.Text = String.Format("{0:###,###,###,##0}", CDec(H10804.Text))
        End If
        H10904.Text = StrConv(H10904.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H10904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H10904.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H10904
            End If
        Else
            H10904.Text = String.Format("{0:###,###,###,##0}", CDec(H10904.Text))
        End If
        ' This is the last box checked. After it, a single alert is raised if any box failed.
        H11004.Text = StrConv(H11004.Text, VbStrConv.Narrow, 0)
        If Decimal.TryParse(H11004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H11004.Text = 0
            If blnFlag = False Then
                blnFlag = True
                ErrCtrl = H11004
            End If
        Else
            H11004.Text = String.Format("{0:###,###,###,##0}", CDec(H11004.Text))
        End If
        ' ErrCtrl is always set together with blnFlag, so Focus is never called on Nothing.
        If blnFlag = True Then
            ' The alert is registered under the fixed key that JMsgBox uses, so it is the only
            ' message shown for this postback. 登録ボタン_Click then skips the save entirely.
            Call JMsgBox("データチェック", "入力内容を確認して下さい。")
            ' Moves the focus to the first bad box. The other boxes still show their reformatted
            ' or zeroed values.
            ErrCtrl.Focus()
            Gamen_Check = False
        End If
        Return Gamen_Check
    End Function
    ''' <summary>
    ''' Builds the UPDATE for 様式21HF3N. Amounts are the reformatted texts parsed back, and
    ''' Decimal.Parse accepts the thousands separators Gamen_Check added, so "1,234,567" is written
    ''' as 1234567. It must run only after Gamen_Check succeeded, since any non-numeric text makes
    ''' Decimal.Parse throw.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        '更新処理
        Dim strSQL As String = "UPDATE 様式21HF3N SET "
        ' Decimal.Parse here uses the current culture, the same culture String.Format used in
        ' Gamen_Check during this request. So "-1,200" parses to -1200, and the SQL receives -1200
        ' with no separator.
        strSQL = strSQL & " H07101 =  " & Decimal.Parse(H07101.Text).ToString
        strSQL = strSQL & ",H07801 =  " & Decimal.Parse(H07801.Text).ToString
        strSQL = strSQL & ",H07901 =  " & Decimal.Parse(H07901.Text).ToString
        strSQL = strSQL & ",H08001 =  " & Decimal.Parse(H08001.Text).ToString
        strSQL = strSQL & ",H08101 =  " & Decimal.Parse(H08101.Text).ToString
        strSQL = strSQL & ",H08801 =  " & Decimal.Parse(H08801.Text).ToString
        strSQL = strSQL & ",H08901 =  " & Decimal.Parse(H08901.Text).ToString
        strSQL = strSQL & ",H09001 =  " & Decimal.Parse(H09001.Text).ToString
        ' H01001 to H01004 are free text passed through cm.SanitizeSQL. Gamen_Check never looks at
        ' them, and they stay read-only on screen.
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
        ' The key columns are written back from the labels, which Gamen_Set filled from this same
        ' row, so they match the WHERE below.
        strSQL = strSQL & ",都道府県番号 =  " & Decimal.Parse(都道府県番号.Text).ToString
        ' The 保険者番号 label shows "012" for insurer 12. Parsing gives 12, so the padding never
        ' reaches the column.
        strSQL = strSQL & ",保険者番号 =  " & Decimal.Parse(保険者番号.Text).ToString
        ' The text value goes between single quotes after cm.SanitizeSQL, the same way as H01001
        ' to H01004.
        strSQL = strSQL & ",省令8条 = '" & cm.SanitizeSQL(省令8条.Text) & "'"
        '2019/02/25 更新日時追加
        strSQL = strSQL & ",UPDCHK = '" & gupdchk(0) & "'"
        '2019/02/25 更新日時追加
        strSQL = strSQL & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'"        '2019/08/30 
        ' The WHERE uses the session key fields rather than the labels, so this statement targets
        ' the row that Page_Load's key from Session("Param") identifies.
        strSQL = strSQL & "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        strSQL = strSQL & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        '2019/02/25 更新日時追加
        strSQL = strSQL & " AND UPDCHK = '" & gupdchk(1) & "'"
        '2019/02/25 更新日時追加
        strSQL = strSQL & ";"


        Return strSQL

    End Function
    ''' <summary>
    ''' Same shape for 様式21HF32N, checked against gupdchk(2). 入力フラグ is written back unchanged: the
    ''' box is invisible, so it never posts back and keeps its loaded value through view state.
    ''' </summary>
    Private Function Sql_Update_Set_02() As String

        '更新処理
        Dim strSQL As String = "UPDATE 様式21HF32N SET "
        ' A NULL flag was shown as "0", so a save writes 0 in its place. A stored 2 is shown as
        ' "2" and written back as 2.
        strSQL = strSQL & " 入力フラグ =  " & Decimal.Parse(入力フラグ.Text).ToString
        ' Only amounts follow. Unlike the first UPDATE, the SET list here has no text columns and
        ' no key columns.
        strSQL = strSQL & ",H09101 =  " & Decimal.Parse(H09101.Text).ToString
        strSQL = strSQL & ",H09801 =  " & Decimal.Parse(H09801.Text).ToString
        strSQL = strSQL & ",H09901 =  " & Decimal.Parse(H09901.Text).ToString
        strSQL = strSQL & ",H10001 =  " & Decimal.Parse(H10001.Text).ToString
        strSQL = strSQL & ",H10101 =  " & Decimal.Parse(H10101.Text).ToString
        strSQL = strSQL & ",H10801 =  " & Decimal.Parse(H10801.Text).ToString
        strSQL = strSQL & ",H10901 =  " & Decimal.Parse(H10901.Text).ToString
        strSQL = strSQL & ",H11001 =  " & Decimal.Parse(H11001.Text).ToString
        ' Reads one insurer's sheet for the fiscal year. The inner join returns nothing unless
        ' both tables hold the row. The tb1_ and tb2_ aliases are the names Gamen_Set reads, so a
        ' column added here needs the same alias there.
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
        '2019/02/25 更新日時追加
        strSQL = strSQL & ",UPDCHK = '" & gupdchk(0) & "'"
        '2019/02/25 更新日時追加
        strSQL = strSQL & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'"        '2019/08/30 
        ' The key has the same form as in the SELECT and the first UPDATE, so both statements
        ' address the pair of rows the page read.
        strSQL = strSQL & "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        strSQL = strSQL & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        '2019/02/25 更新日時追加
        strSQL = strSQL & " AND UPDCHK = '" & gupdchk(2) & "'"
        '2019/02/25 更新日時追加
        strSQL = strSQL & ";"

        Return strSQL

    End Function
    ''' <summary>
    ''' Validates the input, then saves both tables, runs ClsKousin and re-reads the rows, all in
    ''' one transaction. After a successful save, the leave button's empty OnClientClick records
    ''' that a save happened.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        ' ctl here is the database interface object, not a control. It is shared with Data_Update,
        ' ClsKousin and Data_Set, so all of their work lands in one transaction.
        Dim ctl As OdbcDbIf = New OdbcDbIf
        ' Declared with an upper bound of 8, which gives the nine slots that the Array.Copy below
        ' fills.
        Dim back_gupdchk(8) As String
        Dim strMethod As String                             '******スマートログ
        strMethod = MethodBase.GetCurrentMethod().Name      '現在のメソッド名を取得
        ' A failed check leaves the database untouched. Gamen_Check has already shown the message
        ' and moved the focus.
        If Gamen_Check() = False Then                       '入力チェック
        Else
            ' The backup is taken before any write, because Data_Update overwrites the keys both
            ' in memory and in the session. gupdchk must hold at least nine entries, or this copy
            ' throws.
            Array.Copy(gupdchk, back_gupdchk, 9)            'キー項目のバックアップ
            ' Everything from connecting onward sits inside Try. Any failure therefore takes the
            ' same restore, rollback, log and alert path, and Finally disconnects.
            Try
                ctl.Connect("kokuho", "kokuho", "<db-password>")   'コネクト
                ' The transaction must be open before Data_Update. The conflict-checked writes of
                ' both tables and ClsKousin's work then stand or fall together.
                ctl.BeginTransaction()                      'トランザクション開始
                ' Order matters here. Both rows are updated first, then ClsKousin writes on the
                ' same connection and transaction. Data_Set then re-reads the rows, and only after
                ' that is the transaction committed. A failure at any of these steps rolls all of
                ' them back.
                Call Data_Update(ctl)                       'データ更新処理
                ' ClsKousin is given ctl, so its writes go through this connection and its open
                ' transaction.
                Dim ksobj As ClsKousin = New ClsKousin(ctl) '各ＤＢの更新処理
                ' ClsKousin receives the same three key values that the WHERE clauses on this page
                ' use.
                ksobj.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                ksobj.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                ksobj.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                ' Called after Data_Update and inside the same transaction. If it throws, this
                ' page's updates are rolled back along with it.
                ksobj.基021F3続更(0)
                ' Runs inside the open transaction, so it sees this transaction's own writes. It
                ' also refreshes gupdchk(1) and (2) from the rows just written.
                Call Data_Set(ctl)                          '再表示
                ' The commit comes last, after the re-read. A failure before this line leaves both
                ' tables as they were before the click.
                ctl.CommitTransaction()                     'トランザクション終了
                戻るボタン.OnClientClick = ""               '--2019/02/25

                ' Registered under the same fixed alert key, so this success message is the one
                ' shown for this postback.
                Call JMsgBox("データ登録", "入力したデータを登録しました。")
                戻るボタン.Focus()
            Catch ex As Exception
                ' Put back the keys read before this attempt, so a retry compares against what the
                ' database still holds after the rollback. Left as they were, the keys would carry
                ' the new stamp, and every retry would fail as a conflict. The keys are stored
                ' back in the session so the next request starts from them.
                Array.Copy(back_gupdchk, gupdchk, 9)        'キー項目の復元
                ' Index 0 is cleared so that no stamp from the failed attempt is kept. The next
                ' save creates a fresh one in Data_Update.
                gupdchk(0) = String.Empty
                ' Written to the session before the rollback, so the restored keys are kept even
                ' if RollbackTransaction itself throws.
                Session("UpdChk") = gupdchk                 'キー項目のセッション格納
                ctl.RollbackTransaction()                   'ロールバック
                Dim strIPAddress As String = Web.HttpContext.Current.Request.UserHostAddress '******スマートログ
                Dim strBrowser As String = Request.Browser.Browser & Request.Browser.Version '******スマートログ
                cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strIPAddress, strBrowser, guserid, "基021F3続画", strMethod, ex.Source, ex.Message)) '******スマートログ
                ' The method name becomes the alert title, and the exception message becomes the
                ' second line. For an update that matched no row, that message is the one thrown
                ' by Data_Update.
                Call JMsgBox(strMethod, ex.Message)         'スマートログ
            Finally
                ' Disconnect runs whether the save committed or rolled back.
                ctl.Disconnect()                            'コネクト解除
            End Try
        End If

    End Sub

    ''' <summary>
    ''' The PDF name carries the four-digit fiscal year of gﾈﾝﾄﾞ, so each year needs its own file
    ''' under PDF/.
    ''' </summary>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' The second argument names the browser window, so repeated clicks show the PDF in that
        ' same window.
        Call Window_Open("PDF/K020103FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub
    ''' <summary>
    ''' The script key gets a random five-digit suffix, so 42 becomes "Key00042" and several windows
    ''' opened in one request do not replace each other. A repeated number drops the second script.
    ''' pTitle is the window name, so every open with the same title reuses one browser window.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim rnum As Integer
        Dim buff As String
        ' Next(99999) returns a value from 0 to 99998, which always fits the five-digit format
        ' below.
        rnum = New Random().Next(99999)
        ' pName and pTitle are placed inside single-quoted JavaScript strings as given, so they
        ' must not contain a single quote.
        buff = "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>"
        ' RegisterStartupScript places the script at the end of the form, so the window opens once
        ' the page has rendered.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" + rnum.ToString("00000"), buff)
    End Sub
    ''' <summary>
    ''' pMsg2 has line breaks and both quote kinds removed so it cannot end the single-quoted
    ''' JavaScript string. pMsg1 is used as given, so titles must not contain a quote or line break.
    ''' The fixed key "Mess1" means only the first message registered in a request is shown.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The "\n" in the VB string reaches the browser as a backslash followed by n, which
        ' JavaScript reads as a line break between title and message. RegisterClientScriptBlock
        ' places the script near the top of the form, so the alert appears while the page is still
        ' loading.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub

    ''' <summary>
    ''' Leaves the page, logging the visit as either a registration or a cancellation. Every path
    ''' ends in Response.Redirect.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        'ボタン押下時の処理を追加
        If pm.gLock = 1 Then '2019/03/13 
            ' A page opened locked leaves at once. Redirect ends the request, so neither ClsKan
            ' nor the operation log runs.
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If
        '2019/03/09
        If 戻るボタン.OnClientClick = "" Then '2019/04/26 登録時のみ集計対象
            ' Runs only when OnClientClick was emptied by a successful save during this visit to
            ' the page. A failed save leaves the prompt in place, so that visit is logged as a
            ' cancellation.
            Dim ksobj = New ClsKan
            ksobj.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            '操作履歴 登録
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "保険基盤", "入力処理（様式２－１号附表（その３）続き）", "")
        Else
            '操作履歴 キャンセル
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "保険基盤", "入力処理（様式２－１号附表（その３）続き）（キャンセル）", "")
        End If
        ' An empty gmenu falls back to the base menu.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub
End Class
