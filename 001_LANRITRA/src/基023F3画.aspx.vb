' Loads one row of 様式23HF03 for the session's 年度, prefecture number and insurer number, shows its
' values in text boxes, and saves edits back to the same row. Page_Load copies the session
' Param_Struct into page fields. On the first request only, it sets up the controls and calls
' Data_Set, which runs the query from Sql_Select_Set and passes the reader to Gamen_Set. On 登録ボタン,
' Gamen_Check first normalizes every amount; then one transaction runs Data_Update with the
' statement from Sql_Update_Set_01, a ClsKousin step, and a reload through Data_Set(db) before
' committing. The gupdchk array, kept in Session("UpdChk"), carries the UPDCHK token read with the
' row and the new token to write, so a save only succeeds if the row's token is still the one this
' page read.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.Odbc
Imports System.Reflection
Imports System.Web
Imports System.Web.UI.WebControls

Public Class 基023F3画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' A new page object is built for every request, so these fields hold nothing between
    ''' postbacks; Page_Load refills them from the session Param_Struct each time, before any event
    ''' handler reads them.
    ''' </summary>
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
    ''' Nine-slot token array shared with the session. Slot 1 holds the UPDCHK value last read from
    ''' or written to the row, and the UPDATE's WHERE clause requires it; slot 0 holds the new token
    ''' that Data_Update generates and writes. The other slots are only copied along.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    ''' <summary>
    ''' Helper used here for the era-year heading, master-table lookups, SanitizeSQL on text values,
    ''' the error-log format string, log writing and the usage log.
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced with the session's Param_Struct in Page_Load; gLock is read from it directly in
    ''' Page_Load and in 戻るボタン_Click.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    '******************************************************************************
    '*
    '* 機能:    ロード処理
    '*
    '* 返り値:
    '*
    '* 機能説明:
    '******************************************************************************
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Declared As Object so the focus loop below can call Controls, Visible, ReadOnly and
        ' Focus through late binding, which Option Strict Off permits.
        Dim ctl As Object
        Dim txtCtl As Object


        'ログインされていない場合、ログインページに遷移
        If Session("Param") Is Nothing Then
            ' Without a session Param the page has no row key; Response.Redirect with only a URL
            ' ends the response, so the copying below does not run for such a request.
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

        ' Fixed-width pieces are appended in order: the four-digit year of gﾈﾝﾄﾞ, the six-digit
        ' year and month of gﾈﾝｹﾞﾂ, and then the numbers. A prefecture of 7 becomes "07", an
        ' insurer of 12 becomes "012" and a gdiv of 1 becomes "01", so the key is always 4+6+2+3+2
        ' = 17 characters while the numbers fit their widths.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Restores the token array saved by Gamen_Set or Data_Update on an earlier request. On a
        ' first visit with nothing stored, the nine empty strings from the field initializer
        ' remain until Gamen_Set fills slot 1.
        If Session("UpdChk") IsNot Nothing Then
            gupdchk = Session("UpdChk")
        End If

        ' Setup below runs only on the first request. ReadOnly, OnClientClick and added attributes
        ' are kept in view state, so postbacks keep whatever an earlier request left, including
        ' the boxes Gamen_Set unlocked.
        If Not IsPostBack Then      'Pageロード時

            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ' When gLock is 1 the page is view-only: saving is hidden and the leave-without-saving
            ' confirm is removed. 戻るボタン_Click checks gLock itself and redirects before any
            ' logging.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            年度.Visible = False
            入力フラグ.Visible = False
            入力フラグ.ReadOnly = True

            ' These 28 boxes start read-only. Gamen_Set reopens the H078xx, H079xx, H080xx,
            ' H088xx, H089xx and H090xx boxes when the row's 入力フラグ is non-zero, while the H010xx
            ' boxes stay read-only. The H071xx and H081xx boxes are not locked here and remain
            ' editable.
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
            H07802.ReadOnly = True
            H07902.ReadOnly = True
            H08002.ReadOnly = True
            H08802.ReadOnly = True
            H08902.ReadOnly = True
            H09002.ReadOnly = True
            H07803.ReadOnly = True
            H07903.ReadOnly = True
            H08003.ReadOnly = True
            H08803.ReadOnly = True
            H08903.ReadOnly = True
            H09003.ReadOnly = True
            H07804.ReadOnly = True
            H07904.ReadOnly = True
            H08004.ReadOnly = True
            H08804.ReadOnly = True
            H08904.ReadOnly = True
            H09004.ReadOnly = True

            ' Selecting the whole content on focus lets a typed value replace the formatted amount
            ' instead of being inserted into it.
            H07101.Attributes.Add("onfocus", "this.select();")
            H07801.Attributes.Add("onfocus", "this.select();")
            H07901.Attributes.Add("onfocus", "this.select();")
            H08001.Attributes.Add("onfocus", "this.select();")
            入力フラグ.Attributes.Add("onfocus", "this.select();")
            H01001.Attributes.Add("onfocus", "this.select();")
            H08101.Attributes.Add("onfocus", "this.select();")
            H08801.Attributes.Add("onfocus", "this.select();")
            H08901.Attributes.Add("onfocus", "this.select();")
            H09001.Attributes.Add("onfocus", "this.select();")
            H07102.Attributes.Add("onfocus", "this.select();")
            H07802.Attributes.Add("onfocus", "this.select();")
            H07902.Attributes.Add("onfocus", "this.select();")
            H08002.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H08102.Attributes.Add("onfocus", "this.select();")
            H08802.Attributes.Add("onfocus", "this.select();")
            H08902.Attributes.Add("onfocus", "this.select();")
            H09002.Attributes.Add("onfocus", "this.select();")
            H07103.Attributes.Add("onfocus", "this.select();")
            H07803.Attributes.Add("onfocus", "this.select();")
            H07903.Attributes.Add("onfocus", "this.select();")
            H08003.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H08103.Attributes.Add("onfocus", "this.select();")
            H08803.Attributes.Add("onfocus", "this.select();")
            H08903.Attributes.Add("onfocus", "this.select();")
            H09003.Attributes.Add("onfocus", "this.select();")
            H07104.Attributes.Add("onfocus", "this.select();")
            H07804.Attributes.Add("onfocus", "this.select();")
            H07904.Attributes.Add("onfocus", "this.select();")
            H08004.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H08104.Attributes.Add("onfocus", "this.select();")
            H08804.Attributes.Add("onfocus", "this.select();")
            H08904.Attributes.Add("onfocus", "this.select();")
            H09004.Attributes.Add("onfocus", "this.select();")

            年度.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            年度見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(介護分･不均一賦課)"
            都道府県番号.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            保険者番号.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & 都道府県番号.Text, "")
            保険者名.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & 保険者番号.Text, "")

            'データセット
            Data_Set()

            '入力可能項目へフォーカスをセット
            For Each ctl In Page.Controls
                ' Looks two levels deep: at each direct child of the page and at each of that
                ' child's own children. Exit For ends only the inner loop, so every top-level
                ' container may call Focus once.
                For Each txtCtl In ctl.Controls
                    ' Compares the exact type name, so controls of a class derived from TextBox
                    ' are not matched.
                    If txtCtl.GetType().ToString = "System.Web.UI.WebControls.TextBox" Then
                        If txtCtl.Visible = True And txtCtl.ReadOnly = False Then
                            txtCtl.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    '******************************************************************************
    '*
    '* 機能:    Data_Set
    '*
    '* 返り値:  True/False
    '* 機能説明:
    '******************************************************************************
    Private Function Data_Set() As Boolean
        ' Standalone variant used for the first display. It opens and closes its own connection
        ' and reports failures to the user itself. It returns True when the query ran without an
        ' exception, whether or not a row was found.
        Dim Rd As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim db As New OdbcDbIf
        Dim ret As Boolean = False

        '実行するSQL文字列を生成
        sql = Sql_Select_Set()

        Try
            db.Connect("kokuho", "kokuho", "DB_PASSWORD", -1)

            '３．ＳＱＬ文の実行
            Rd = db.ExecuteSql2(sql, -1)

            ' When no row exists for the key, Gamen_Set is not called: the boxes keep their markup
            ' values, gupdchk slot 1 is not filled, and the method still returns True.
            If Rd.HasRows Then
                ' Only the first row is used, even if the key matched more than one.
                Rd.Read()

                '画面へデータをセット
                Call Gamen_Set(Rd)
            End If

            '切断処理
            db.Disconnect()


            Rd.Dispose()
            ret = True

        Catch ex As Exception
            ' Rd is still Nothing when the failure happened before ExecuteSql2 returned, hence the
            ' check before disposing.
            If Rd IsNot Nothing Then Rd.Dispose()
            db.Disconnect()
            ' Errors are shown as a browser alert rather than rethrown, so Page_Load continues
            ' with the focus scan and the page renders with whatever values were set.
            JMsgBox("Data_Set", ex.Message)
        End Try

        Return ret

    End Function


    '******************************************************************************
    '*
    '* 機能:    Data_Set
    '*
    '* 返り値:  True/False
    '* 機能説明:
    '******************************************************************************
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        ' Transaction-bound variant called by 登録ボタン_Click after the update. It uses the caller's
        ' open connection, so the reload reads the row inside the same transaction, and it leaves
        ' connecting, committing and disconnecting to the caller.
        Dim Rd As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim ret As Boolean = False
        ' Method name recorded in the error log line.
        Dim proc As String = MethodBase.GetCurrentMethod.Name

        '実行するSQL文字列を生成
        sql = Sql_Select_Set()

        Try
            '３．ＳＱＬ文の実行
            Rd = db.ExecuteSql2(sql, -1)

            ' Here Gamen_Set also refreshes gupdchk from the row just updated: slot 1 takes the
            ' token written moments ago and slot 0 is cleared.
            If Rd.HasRows Then
                Rd.Read()

                '画面へデータをセット
                Call Gamen_Set(Rd)
            End If
            Rd.Dispose()
            ret = True

        Catch ex As Exception
            Dim msg As String
            Dim IP_Address As String = HttpContext.Current.Request.UserHostAddress
            Dim BrowserVer As String = Request.Browser.Browser + Request.Browser.Version
            ' The log line carries the client address, browser name and version, user id, page
            ' name, method name, exception source and message, arranged by the format string held
            ' in cm.
            msg = String.Format(cm.ErrorLogMessageFormat, IP_Address, BrowserVer, guserid, "基023F3画", proc, ex.Source, ex.Message)

            cm.LogWrite(msg)
            ' Rethrowing hands the failure to 登録ボタン_Click, whose Catch rolls the transaction back
            ' and restores the token array.
            Throw ex
        End Try

        Return ret
    End Function

    '******************************************************************************
    '*
    '* 機能:    Data_Update
    '*
    '* 返り値:
    '*
    '* 機能説明:
    '******************************************************************************
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean

        ' Runs the UPDATE inside the caller's transaction and throws when no row matched, so that
        ' the caller rolls everything back.
        Dim sql As String = ""
        Dim ret As Boolean = False
        Dim proc As String = MethodBase.GetCurrentMethod.Name

        Dim cnt As Integer = 0
        Dim updtime As DateTime = DateTime.Now
        ' The new token goes into slot 0 before the statement is built, because Sql_Update_Set_01
        ' writes slot 0 into UPDCHK.
        gupdchk(0) = updtime.ToString("yyyy/MM/dd HH:mm:ss") & updtime.Millisecond
        ' The "yyyy/MM/dd HH:mm:ss" part is 19 characters. Millisecond is appended without
        ' padding, and the cut to 20 characters keeps only its first digit: 45 ms appends "45" and
        ' keeps "4", and 7 ms keeps "7".
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try

            '更新
            sql = Sql_Update_Set_01()
            ' The count returned by ExecuteSql5 is taken as the number of rows the UPDATE changed.
            cnt = db.ExecuteSql5(sql, -1)

            ' Zero means the WHERE clause found no row whose UPDCHK still equals slot 1. Either
            ' the row was saved from elsewhere after this page read it, or the row does not exist;
            ' the thrown message tells the user to return to the menu.
            If cnt = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            Else
                ' After success the written token becomes the expected one, so a further save from
                ' this page still matches the row; slot 0 keeps the same value until the reload
                ' clears it.
                gupdchk(1) = gupdchk(0)
                Session("UpdChk") = gupdchk
            End If

            ret = True
        Catch ex As Exception
            Dim msg As String
            Dim IP_Address As String = HttpContext.Current.Request.UserHostAddress
            Dim BrowserVer As String = Request.Browser.Browser + Request.Browser.Version
            msg = String.Format(cm.ErrorLogMessageFormat, IP_Address, BrowserVer, guserid, "基023F3画", proc, ex.Source, ex.Message)
            cm.LogWrite(msg)
            Throw ex
        End Try

        Return ret
    End Function

    '******************************************************************************
    '* 機能:    Sql_Select_Set
    '*
    '* 返り値:   Sql
    '*
    '* 機能説明: データを取得するSQLを生成
    '******************************************************************************
    Private Function Sql_Select_Set() As String
        ' Every column gets a tb1_ alias, and Gamen_Set reads the reader by those alias names, so
        ' a column added here needs the same alias there.
        Dim sql As String = ""

        sql = "select "
        sql = sql & " tb1.年度 as tb1_年度"
        sql = sql & ",tb1.都道府県番号 as tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 as tb1_保険者番号"

        ' Amount columns: four each of the H071, H081, H078, H079, H080, H090, H089 and H088
        ' groups, with the same 01 to 04 suffixes as the screen boxes.
        sql = sql & ",tb1.H07101 as tb1_H07101"
        sql = sql & ",tb1.H07102 as tb1_H07102"
        sql = sql & ",tb1.H07103 as tb1_H07103"
        sql = sql & ",tb1.H07104 as tb1_H07104"
        sql = sql & ",tb1.H08101 as tb1_H08101"
        sql = sql & ",tb1.H08102 as tb1_H08102"
        sql = sql & ",tb1.H08103 as tb1_H08103"
        sql = sql & ",tb1.H08104 as tb1_H08104"
        sql = sql & ",tb1.H07801 as tb1_H07801"
        sql = sql & ",tb1.H07802 as tb1_H07802"
        sql = sql & ",tb1.H07803 as tb1_H07803"
        sql = sql & ",tb1.H07804 as tb1_H07804"
        sql = sql & ",tb1.H07901 as tb1_H07901"
        sql = sql & ",tb1.H07902 as tb1_H07902"
        sql = sql & ",tb1.H07903 as tb1_H07903"
        sql = sql & ",tb1.H07904 as tb1_H07904"
        sql = sql & ",tb1.H08001 as tb1_H08001"
        sql = sql & ",tb1.H08002 as tb1_H08002"
        sql = sql & ",tb1.H08003 as tb1_H08003"
        sql = sql & ",tb1.H08004 as tb1_H08004"
        sql = sql & ",tb1.H09001 as tb1_H09001"
        sql = sql & ",tb1.H09002 as tb1_H09002"
        sql = sql & ",tb1.H09003 as tb1_H09003"
        sql = sql & ",tb1.H09004 as tb1_H09004"
        sql = sql & ",tb1.H08901 as tb1_H08901"
        sql = sql & ",tb1.H08902 as tb1_H08902"
        sql = sql & ",tb1.H08903 as tb1_H08903"
        sql = sql & ",tb1.H08904 as tb1_H08904"
        sql = sql & ",tb1.H08801 as tb1_H08801"
        sql = sql & ",tb1.H08802 as tb1_H08802"
        sql = sql & ",tb1.H08803 as tb1_H08803"
        sql = sql & ",tb1.H08804 as tb1_H08804"

        sql = sql & ",tb1.入力フラグ as tb1_入力フラグ"
        sql = sql & ",tb1.H01001 as tb1_H01001"
        sql = sql & ",tb1.H01002 as tb1_H01002"
        sql = sql & ",tb1.H01003 as tb1_H01003"
        sql = sql & ",tb1.H01004 as tb1_H01004"
        sql = sql & ",tb1.省令8条 as tb1_省令8条"

        sql = sql & ",tb1.UPDCHK as tb1_UPDCHK"
        sql = sql & " from 様式23HF03 as tb1"

        'Where句
        sql = sql & "  where tb1.年度 =  " & "'" & gﾈﾝﾄﾞ & "'"
        ' 年度 is compared with gﾈﾝﾄﾞ converted to text by VB's default Date-to-String conversion
        ' and quoted. Sql_Update_Set_01 builds its WHERE clause the same way, so both statements
        ' address the same row. The prefecture and insurer numbers go in as plain integers.
        sql = sql & "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        sql = sql & "  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        sql = sql & ";"

        Return sql
    End Function

    '******************************************************************************
    '* 機能:    Gamen_Set
    '*
    '* 返り値:   True
    '*
    '* 機能説明: 取得したデータを画面へセット
    '******************************************************************************
    '抽出表示
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean


        入力フラグ.Text = IIf(Not IsDBNull(Rd("tb1_入力フラグ")), String.Format("{0:0}", Rd("tb1_入力フラグ")), "0")
        ' For each amount, NULL shows as "0". Otherwise the custom format groups thousands and
        ' rounds away any decimals: 1234567 shows as "1,234,567" and 0 as "0".
        H07101.Text = IIf(Not IsDBNull(Rd("tb1_H07101")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07101")), "0")
        H07801.Text = IIf(Not IsDBNull(Rd("tb1_H07801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07801")), "0")
        H07901.Text = IIf(Not IsDBNull(Rd("tb1_H07901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07901")), "0")
        H08001.Text = IIf(Not IsDBNull(Rd("tb1_H08001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08001")), "0")
        ' The H010xx values and 省令8条 are shown as stored, and NULL becomes an empty string rather
        ' than "0".
        H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")), Rd("tb1_H01001"), "")
        H08101.Text = IIf(Not IsDBNull(Rd("tb1_H08101")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08101")), "0")
        H08801.Text = IIf(Not IsDBNull(Rd("tb1_H08801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08801")), "0")
        H08901.Text = IIf(Not IsDBNull(Rd("tb1_H08901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08901")), "0")
        H09001.Text = IIf(Not IsDBNull(Rd("tb1_H09001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09001")), "0")
        H07102.Text = IIf(Not IsDBNull(Rd("tb1_H07102")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07102")), "0")
        H07802.Text = IIf(Not IsDBNull(Rd("tb1_H07802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07802")), "0")
        H07902.Text = IIf(Not IsDBNull(Rd("tb1_H07902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07902")), "0")
        H08002.Text = IIf(Not IsDBNull(Rd("tb1_H08002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08002")), "0")
        H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")), Rd("tb1_H01002"), "")
        H08102.Text = IIf(Not IsDBNull(Rd("tb1_H08102")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08102")), "0")
        H08802.Text = IIf(Not IsDBNull(Rd("tb1_H08802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08802")), "0")
        H08902.Text = IIf(Not IsDBNull(Rd("tb1_H08902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08902")), "0")
        H09002.Text = IIf(Not IsDBNull(Rd("tb1_H09002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09002")), "0")
        H07103.Text = IIf(Not IsDBNull(Rd("tb1_H07103")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07103")), "0")
        H07803.Text = IIf(Not IsDBNull(Rd("tb1_H07803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07803")), "0")
        H07903.Text = IIf(Not IsDBNull(Rd("tb1_H07903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07903")), "0")
        H08003.Text = IIf(Not IsDBNull(Rd("tb1_H08003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08003")), "0")
        H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")), Rd("tb1_H01003"), "")
        H08103.Text = IIf(Not IsDBNull(Rd("tb1_H08103")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08103")), "0")
        H08803.Text = IIf(Not IsDBNull(Rd("tb1_H08803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08803")), "0")
        H08903.Text = IIf(Not IsDBNull(Rd("tb1_H08903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08903")), "0")
        H09003.Text = IIf(Not IsDBNull(Rd("tb1_H09003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09003")), "0")
        H07104.Text = IIf(Not IsDBNull(Rd("tb1_H07104")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07104")), "0")
        H07804.Text = IIf(Not IsDBNull(Rd("tb1_H07804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07804")), "0")
        H07904.Text = IIf(Not IsDBNull(Rd("tb1_H07904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07904")), "0")
        H08004.Text = IIf(Not IsDBNull(Rd("tb1_H08004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08004")), "0")
        H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")), Rd("tb1_H01004"), "")
        H08104.Text = IIf(Not IsDBNull(Rd("tb1_H08104")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08104")), "0")
        H08804.Text = IIf(Not IsDBNull(Rd("tb1_H08804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08804")), "0")
        H08904.Text = IIf(Not IsDBNull(Rd("tb1_H08904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08904")), "0")
        H09004.Text = IIf(Not IsDBNull(Rd("tb1_H09004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09004")), "0")

        都道府県番号.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        保険者番号.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        省令8条.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")

        ' 入力フラグ was set to "0" for NULL or to the flag formatted without decimals. Any other value
        ' unlocks these 24 boxes and turns them white; with "0" they keep the read-only state set
        ' in Page_Load.
        If 入力フラグ.Text <> "0" Then
            H07801.ReadOnly = False : H07801.BackColor = Drawing.Color.White
            H07901.ReadOnly = False : H07901.BackColor = Drawing.Color.White
            H08001.ReadOnly = False : H08001.BackColor = Drawing.Color.White
            H08801.ReadOnly = False : H08801.BackColor = Drawing.Color.White
            H08901.ReadOnly = False : H08901.BackColor = Drawing.Color.White
            H09001.ReadOnly = False : H09001.BackColor = Drawing.Color.White
            H07802.ReadOnly = False : H07802.BackColor = Drawing.Color.White
            H07902.ReadOnly = False : H07902.BackColor = Drawing.Color.White
            H08002.ReadOnly = False : H08002.BackColor = Drawing.Color.White
            H08802.ReadOnly = False : H08802.BackColor = Drawing.Color.White
            H08902.ReadOnly = False : H08902.BackColor = Drawing.Color.White
            H09002.ReadOnly = False : H09002.BackColor = Drawing.Color.White
            H07803.ReadOnly = False : H07803.BackColor = Drawing.Color.White
            H07903.ReadOnly = False : H07903.BackColor = Drawing.Color.White
            H08003.ReadOnly = False : H08003.BackColor = Drawing.Color.White
            H08803.ReadOnly = False : H08803.BackColor = Drawing.Color.White
            H08903.ReadOnly = False : H08903.BackColor = Drawing.Color.White
            H09003.ReadOnly = False : H09003.BackColor = Drawing.Color.White
            H07804.ReadOnly = False : H07804.BackColor = Drawing.Color.White
            H07904.ReadOnly = False : H07904.BackColor = Drawing.Color.White
            H08004.ReadOnly = False : H08004.BackColor = Drawing.Color.White
            H08804.ReadOnly = False : H08804.BackColor = Drawing.Color.White
            H08904.ReadOnly = False : H08904.BackColor = Drawing.Color.White
            H09004.ReadOnly = False : H09004.BackColor = Drawing.Color.White
        End If
        ' After a fresh read there is no pending new token, and slot 1 takes the row's current
        ' UPDCHK, the value the next UPDATE's WHERE clause must find. Storing the array in the
        ' session carries it to the postback from 登録ボタン.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")
        Session("UpdChk") = gupdchk


        Return True
    End Function


    '******************************************************************************
    '* 機能:    Gamen_Check
    '*
    '* 返り値:   有効：True 無効：False
    '*
    '* 機能説明: データのキー項目の値をチェックする。
    '******************************************************************************
    Private Function Gamen_Check() As Boolean
        ' Processes all 32 amount boxes even after a failure, so every box ends up normalized. A
        ' box that fails is set to "0", and the first failing box in this order receives focus.
        ' Returns False when any box failed. 入力フラグ, the H010xx boxes and 省令8条 are not checked
        ' here.
        Dim rtn As Boolean

        Dim set_focus As TextBox = Nothing
        Dim errChk As Boolean = False

        ' StrConv with Narrow turns full-width characters into half-width ones, so full-width
        ' digits "１２３" become "123" before parsing.
        H07101.Text = StrConv(H07101.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        ' NumberStyles.Any with a Nothing provider parses with the current culture and accepts
        ' signs, grouping separators and decimals. Only success or failure is used; the parsed
        ' value is discarded.
        If Not Decimal.TryParse(H07101.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' The Integer 0 becomes "0" through implicit conversion under Option Strict Off; the
            ' rejected input is replaced, not kept.
            H07101.Text = 0
            If errChk = False Then
                errChk = True
                ' Only the first failure sets set_focus; later failures leave it unchanged.
                set_focus = H07101
            End If
        Else
            ' The value is re-formatted with grouping and no decimals: "1234567" becomes
            ' "1,234,567", and "12.6" becomes "13". The rounded value is what Sql_Update_Set_01
            ' later parses and saves.
            H07101.Text = String.Format("{0:###,###,###,##0}", CDec(H07101.Text))        '3桁ごとカンマ
        End If

        H07801.Text = StrConv(H07801.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H07801.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07801.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H07801
            End If
        Else
            H07801.Text = String.Format("{0:###,###,###,##0}", CDec(H07801.Text))        '3桁ごとカンマ
        End If

        H07901.Text = StrConv(H07901.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H07901.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07901.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H07901
            End If
        Else
            H07901.Text = String.Format("{0:###,###,###,##0}", CDec(H07901.Text))        '3桁ごとカンマ
        End If

        H08001.Text = StrConv(H08001.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08001.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08001.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08001
            End If
        Else
            H08001.Text = String.Format("{0:###,###,###,##0}", CDec(H08001.Text))        '3桁ごとカンマ
        End If

        ' Unlike the H078xx group, the H081xx boxes reach this check editable from the first load,
        ' because Page_Load never locks them.
        H08101.Text = StrConv(H08101.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08101.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08101.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08101
            End If
        Else
            H08101.Text = String.Format("{0:###,###,###,##0}", CDec(H08101.Text))        '3桁ごとカンマ
        End If

        H08801.Text = StrConv(H08801.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08801.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08801.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08801
            End If
        Else
            H08801.Text = String.Format("{0:###,###,###,##0}", CDec(H08801.Text))        '3桁ごとカンマ
        End If

        H08901.Text = StrConv(H08901.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08901.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08901.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08901
            End If
        Else
            H08901.Text = String.Format("{0:###,###,###,##0}", CDec(H08901.Text))        '3桁ごとカンマ
        End If

        H09001.Text = StrConv(H09001.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H09001.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09001.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H09001
            End If
        Else
            H09001.Text = String.Format("{0:###,###,###,##0}", CDec(H09001.Text))        '3桁ごとカンマ
        End If

        H07102.Text = StrConv(H07102.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H07102.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07102.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H07102
            End If
        Else
            H07102.Text = String.Format("{0:###,###,###,##0}", CDec(H07102.Text))        '3桁ごとカンマ
        End If

        H07802.Text = StrConv(H07802.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H07802.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07802.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H07802
            End If
        Else
            H07802.Text = String.Format("{0:###,###,###,##0}", CDec(H07802.Text))        '3桁ごとカンマ
        End If

        H07902.Text = StrConv(H07902.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H07902.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07902.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H07902
            End If
        Else
            H07902.Text = String.Format("{0:###,###,###,##0}", CDec(H07902.Text))        '3桁ごとカンマ
        End If

        H08002.Text = StrConv(H08002.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08002.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08002.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08002
            End If
        Else
            H08002.Text = String.Format("{0:###,###,###,##0}", CDec(H08002.Text))        '3桁ごとカンマ
        End If

        H08102.Text = StrConv(H08102.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08102.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08102.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08102
            End If
        Else
            H08102.Text = String.Format("{0:###,###,###,##0}", CDec(H08102.Text))        '3桁ごとカンマ
        End If

        H08802.Text = StrConv(H08802.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08802.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08802.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08802
            End If
        Else
            H08802.Text = String.Format("{0:###,###,###,##0}", CDec(H08802.Text))        '3桁ごとカンマ
        End If

        H08902.Text = StrConv(H08902.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08902.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08902.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08902
            End If
        Else
            H08902.Text = String.Format("{0:###,###,###,##0}", CDec(H08902.Text))        '3桁ごとカンマ
        End If

        H09002.Text = StrConv(H09002.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H09002.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09002.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H09002
            End If
        Else
            H09002.Text = String.Format("{0:###,###,###,##0}", CDec(H09002.Text))        '3桁ごとカンマ
        End If

        H07103.Text = StrConv(H07103.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H07103.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07103.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H07103
            End If
        Else
            H07103.Text = String.Format("{0:###,###,###,##0}", CDec(H07103.Text))        '3桁ごとカンマ
        End If

        H07803.Text = StrConv(H07803.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H07803.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07803.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H07803
            End If
        Else
            H07803.Text = String.Format("{0:###,###,###,##0}", CDec(H07803.Text))        '3桁ごとカンマ
        End If

        H07903.Text = StrConv(H07903.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H07903.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07903.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H07903
            End If
        Else
            H07903.Text = String.Format("{0:###,###,###,##0}", CDec(H07903.Text))        '3桁ごとカンマ
        End If

        H08003.Text = StrConv(H08003.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08003.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08003.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08003
            End If
        Else
            H08003.Text = String.Format("{0:###,###,###,##0}", CDec(H08003.Text))        '3桁ごとカンマ
        End If

        H08103.Text = StrConv(H08103.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08103.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08103.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08103
            End If
        Else
            H08103.Text = String.Format("{0:###,###,###,##0}", CDec(H08103.Text))        '3桁ごとカンマ
        End If

        H08803.Text = StrConv(H08803.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08803.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08803.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08803
            End If
        Else
            H08803.Text = String.Format("{0:###,###,###,##0}", CDec(H08803.Text))        '3桁ごとカンマ
        End If

        H08903.Text = StrConv(H08903.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08903.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08903.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08903
            End If
        Else
            H08903.Text = String.Format("{0:###,###,###,##0}", CDec(H08903.Text))        '3桁ごとカンマ
        End If

        H09003.Text = StrConv(H09003.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H09003.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09003.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H09003
            End If
        Else
            H09003.Text = String.Format("{0:###,###,###,##0}", CDec(H09003.Text))        '3桁ごとカンマ
        End If

        H07104.Text = StrConv(H07104.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H07104.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07104.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H07104
            End If
        Else
            H07104.Text = String.Format("{0:###,###,###,##0}", CDec(H07104.Text))        '3桁ごとカンマ
        End If

        H07804.Text = StrConv(H07804.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H07804.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07804.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H07804
            End If
        Else
            H07804.Text = String.Format("{0:###,###,###,##0}", CDec(H07804.Text))        '3桁ごとカンマ
        End If

        H07904.Text = StrConv(H07904.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H07904.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H07904.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H07904
            End If
        Else
            H07904.Text = String.Format("{0:###,###,###,##0}", CDec(H07904.Text))        '3桁ごとカンマ
        End If

        H08004.Text = StrConv(H08004.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08004.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08004.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08004
            End If
        Else
            H08004.Text = String.Format("{0:###,###,###,##0}", CDec(H08004.Text))        '3桁ごとカンマ
        End If

        H08104.Text = StrConv(H08104.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08104.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08104.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08104
            End If
        Else
            H08104.Text = String.Format("{0:###,###,###,##0}", CDec(H08104.Text))        '3桁ごとカンマ
        End If

        H08804.Text = StrConv(H08804.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08804.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08804.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08804
            End If
        Else
            H08804.Text = String.Format("{0:###,###,###,##0}", CDec(H08804.Text))        '3桁ごとカンマ
        End If

        H08904.Text = StrConv(H08904.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H08904.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H08904.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H08904
            End If
        Else
            H08904.Text = String.Format("{0:###,###,###,##0}", CDec(H08904.Text))        '3桁ごとカンマ
        End If

        H09004.Text = StrConv(H09004.Text, VbStrConv.Narrow, 0)    'ナロー（半角）に変換
        If Not Decimal.TryParse(H09004.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            H09004.Text = 0
            If errChk = False Then
                errChk = True
                set_focus = H09004
            End If
        Else
            H09004.Text = String.Format("{0:###,###,###,##0}", CDec(H09004.Text))        '3桁ごとカンマ
        End If


        ' set_focus is never Nothing here, because it is assigned in the same step that first sets
        ' errChk to True.
        If errChk = True Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            set_focus.Focus()
            rtn = False
        Else
            rtn = True
        End If
        Return rtn
    End Function

    '******************************************************************************
    '* 機能:    Sql_Update_Set_01
    '*
    '* 返り値:   Sql
    '*
    '* 機能説明: 更新SQL生成
    '******************************************************************************
    Private Function Sql_Update_Set_01() As String
        ' Builds the UPDATE for the same key as Sql_Select_Set, writing every box on the screen
        ' back to its column.
        Dim sql As String = ""

        '更新
        sql = "UPDATE 様式23HF03 SET "

        ' Relies on Gamen_Check having normalized the amounts. Decimal.Parse with its default
        ' number style accepts the grouping, so "1,234,567" becomes 1234567, and ToString writes
        ' it without separators.
        sql = sql & " H07101 =  " & Decimal.Parse(H07101.Text).ToString
        sql = sql & ",H07801 =  " & Decimal.Parse(H07801.Text).ToString
        sql = sql & ",H07901 =  " & Decimal.Parse(H07901.Text).ToString
        sql = sql & ",H08001 =  " & Decimal.Parse(H08001.Text).ToString
        ' 入力フラグ is read-only and holds the value Gamen_Set formatted, so it is written back as it
        ' was read.
        sql = sql & ",入力フラグ =  " & Decimal.Parse(入力フラグ.Text).ToString
        ' Text columns are quoted and passed through cm.SanitizeSQL; numeric columns go in
        ' unquoted.
        sql = sql & ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        sql = sql & ",H08101 =  " & Decimal.Parse(H08101.Text).ToString
        sql = sql & ",H08801 =  " & Decimal.Parse(H08801.Text).ToString
        sql = sql & ",H08901 =  " & Decimal.Parse(H08901.Text).ToString
        sql = sql & ",H09001 =  " & Decimal.Parse(H09001.Text).ToString
        sql = sql & ",H07102 =  " & Decimal.Parse(H07102.Text).ToString
        sql = sql & ",H07802 =  " & Decimal.Parse(H07802.Text).ToString
        sql = sql & ",H07902 =  " & Decimal.Parse(H07902.Text).ToString
        sql = sql & ",H08002 =  " & Decimal.Parse(H08002.Text).ToString
        sql = sql & ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        sql = sql & ",H08102 =  " & Decimal.Parse(H08102.Text).ToString
        sql = sql & ",H08802 =  " & Decimal.Parse(H08802.Text).ToString
        sql = sql & ",H08902 =  " & Decimal.Parse(H08902.Text).ToString
        sql = sql & ",H09002 =  " & Decimal.Parse(H09002.Text).ToString
        sql = sql & ",H07103 =  " & Decimal.Parse(H07103.Text).ToString
        sql = sql & ",H07803 =  " & Decimal.Parse(H07803.Text).ToString
        sql = sql & ",H07903 =  " & Decimal.Parse(H07903.Text).ToString
        sql = sql & ",H08003 =  " & Decimal.Parse(H08003.Text).ToString
        sql = sql & ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        sql = sql & ",H08103 =  " & Decimal.Parse(H08103.Text).ToString
        sql = sql & ",H08803 =  " & Decimal.Parse(H08803.Text).ToString
        sql = sql & ",H08903 =  " & Decimal.Parse(H08903.Text).ToString
        sql = sql & ",H09003 =  " & Decimal.Parse(H09003.Text).ToString
        sql = sql & ",H07104 =  " & Decimal.Parse(H07104.Text).ToString
        sql = sql & ",H07804 =  " & Decimal.Parse(H07804.Text).ToString
        sql = sql & ",H07904 =  " & Decimal.Parse(H07904.Text).ToString
        sql = sql & ",H08004 =  " & Decimal.Parse(H08004.Text).ToString
        sql = sql & ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        sql = sql & ",H08104 =  " & Decimal.Parse(H08104.Text).ToString
        sql = sql & ",H08804 =  " & Decimal.Parse(H08804.Text).ToString
        sql = sql & ",H08904 =  " & Decimal.Parse(H08904.Text).ToString
        sql = sql & ",H09004 =  " & Decimal.Parse(H09004.Text).ToString
        ' Key columns are rewritten from the labels filled by Gamen_Set: "07" parses to 7, the
        ' same value the WHERE clause uses.
        sql = sql & ",都道府県番号 =  " & Decimal.Parse(都道府県番号.Text).ToString
        sql = sql & ",保険者番号 =  " & Decimal.Parse(保険者番号.Text).ToString
        sql = sql & ",省令8条 = '" & cm.SanitizeSQL(省令8条.Text) & "'"

        ' UPDCHK receives the new token from slot 0, while the WHERE clause requires the old token
        ' from slot 1. A row saved elsewhere since the last read carries a different token and is
        ' not updated.
        sql = sql & ",UPDCHK = '" & gupdchk(0) & "'"

        'Where句
        sql = sql & "  where 年度 =  " & "'" & gﾈﾝﾄﾞ & "'"
        sql = sql & "  and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        sql = sql & "  and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        sql = sql & " AND UPDCHK = '" & gupdchk(1) & "';"

        Return sql
    End Function

    '******************************************************************************
    '*
    '* 機能:    実行ボタン
    '*
    '* 返り値:
    '*
    '* 機能説明:
    '******************************************************************************
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        ' Validates the input, then within one transaction updates the row, runs the ClsKousin
        ' step and reloads the screen; any exception rolls all of it back.
        Dim db As New OdbcDbIf
        Dim ret As Boolean = False
        Dim blResult As Boolean
        Dim proc As String = MethodBase.GetCurrentMethod.Name
        ' Nine elements, indexes 0 to 8, matching the length of gupdchk and the count passed to
        ' Array.Copy.
        Dim tmpUpdChk(8) As String


        ' Invalid input stops the save before any connection is opened; Gamen_Check has already
        ' shown the alert and set the focus.
        blResult = Gamen_Check()
        If blResult = False Then    'データチェック
            Exit Sub
        End If

        ' This copy is taken before Data_Update changes slots 0 and 1, so the Catch can restore
        ' the state that matches the row after a rollback.
        Call Array.Copy(gupdchk, tmpUpdChk, 9)  'チェック用退避

        Try

            '接続処理
            db.Connect("kokuho", "kokuho", "DB_PASSWORD", -1)

            'データベース更新
            db.BeginTransaction()    'トランザクション開始

            ' Throws when the token no longer matches, which sends control straight to the Catch.
            ret = Data_Update(db)

            '更新
            Dim kousin As New ClsKousin(db)
            ' ClsKousin is built on the same db, so its work belongs to this transaction; it
            ' receives the row key through these fields.
            kousin.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            kousin.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            kousin.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            blResult = kousin.基023F3更(0)

            'データ再表示
            blResult = Data_Set(db)

            'コミットする
            db.CommitTransaction()
            戻るボタン.OnClientClick = ""


            ' Clearing OnClientClick just before this line marks the page as saved for
            ' 戻るボタン_Click: the leave-without-saving confirm no longer appears, and the exit is
            ' logged as completed rather than cancelled.
            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch ex As Exception

            ' After the rollback the row still holds the token it had before this click. The saved
            ' copy is restored with slot 0 cleared and stored back to the session, replacing any
            ' new token Data_Update stored, so the user can correct the problem and save again
            ' with a matching token.
            Call Array.Copy(tmpUpdChk, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk

            ' Rollback undoes the UPDATE and the ClsKousin work together; the exception message is
            ' then both logged and shown to the user.
            db.RollbackTransaction() 'トランザクションロールバック
            Dim msg As String
            Dim IP_Address As String = HttpContext.Current.Request.UserHostAddress
            Dim BrowserVer As String = Request.Browser.Browser + Request.Browser.Version
            msg = String.Format(cm.ErrorLogMessageFormat, IP_Address, BrowserVer, guserid, "基023F3画", proc, ex.Source, ex.Message)
            cm.LogWrite(msg)
            JMsgBox(proc, ex.Message)
        Finally
            '切断処理
            db.Disconnect()
        End Try

    End Sub

    '******************************************************************************
    '*
    '* 機能:    仕様ボタン
    '*
    '* 返り値:
    '*
    '* 機能説明:
    '******************************************************************************
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' Opens, in a new window titled 計算式表示, the PDF whose name is K020303F_ followed by the
        ' four-digit year of gﾈﾝﾄﾞ and .pdf.
        Call Window_Open("PDF/K020303F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub

    '******************************************************************************
    '*
    '* 機能:    戻るボタン
    '*
    '* 返り値:  False
    '*
    '* 機能説明:
    '******************************************************************************
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' Locked pages leave at once. Response.Redirect ends the response, so neither the ClsKan
        ' call nor the logging below runs. An empty gmenu falls back to the fixed menu page.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' The locked case has already redirected, so an empty OnClientClick here means a save
        ' committed earlier in this page's life; view state carries that setting between
        ' postbacks.
        If 戻るボタン.OnClientClick = "" Then
            ' After a save, ClsKan.基S画 is called with the row key and fixed arguments, and the
            ' visit is then logged as a completed input.
            Dim kan As New ClsKan
            '更新
            kan.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)

            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "保険基盤", "入力処理（様式２－３号附表（その３））", "")

        Else
            ' Without a save, no update call is made and the visit is logged with the cancellation
            ' suffix.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "保険基盤", "入力処理（様式２－３号附表（その３））（キャンセル）", "")

        End If

        ' The destination is gmenu when the session supplied one, otherwise the default menu page.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    '******************************************************************************
    '*
    '* 機能:    Windowオープン
    '*
    '* 返り値:
    '*
    '* 機能説明:
    '******************************************************************************
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' A new Random is created on each call. Next(99999) gives 0 to 99998, padded to five
        ' digits, so scripts registered in one response normally get distinct keys;
        ' RegisterStartupScript ignores a second script under a key already used.
        Dim nm As New Random()
        Dim rno As Integer = nm.Next(99999)
        ' pName and pTitle are placed into the JavaScript unchanged, inside single quotes; the
        ' window opens at 900 by 750 with scrollbars and resizing.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & rno.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    '******************************************************************************
    '*
    '* 機能:    メッセージボックス表示
    '*
    '* 返り値:
    '*
    '* 機能説明:
    '******************************************************************************
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)


        ' Line breaks and both quote characters are removed from the message so it cannot end the
        ' single-quoted JavaScript string early. pMsg1 is not filtered, and every caller passes a
        ' fixed title or a method name for it.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").
                        Replace("'", "").Replace("""", "")
        ' "\n" is a literal backslash and n in VB, which JavaScript reads as a line break between
        ' title and message. With the fixed key "Mess1", only the first JMsgBox call in a request
        ' is registered; later calls in the same request are dropped.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")

    End Sub

End Class
