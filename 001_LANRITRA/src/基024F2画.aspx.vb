' Edits one row of table 様式24HF02, chosen by gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, which come
' from the Param_Struct kept in session. On first load, Page_Load copies those keys, then Data_Set
' runs Sql_Select_Set and Gamen_Set fills the text boxes and records the row's UPDCHK stamp in the
' session array gupdchk. On register, Gamen_Check normalises the inputs, then one transaction runs
' Data_Update (built by Sql_Update_Set_01), ClsKousin and a reload through Data_Set(db). The
' update only matches while UPDCHK still equals the stamp that was read, so a concurrent change
' makes the save fail and roll back. The check button runs ClsCheck and opens the error print
' page, and the back button logs the outcome and returns to the menu.
Imports Microsoft.VisualBasic    'InputBoxを使用するなら必要
Imports Microsoft.VisualBasic.Strings  ' Asc関数を使用するなら必要
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Configuration.ConfigurationSettings
Imports GALDATEC.ClsCommon

Partial Public Class 基024F2画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Per-request copies of the Param_Struct values; Page_Load refreshes them on every request
    ''' because a new page instance starts with them empty.
    ''' </summary>
    Private guserid As String
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer
    Private gmenu As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    Private gchkkey As String

    ''' <summary>
    ''' Update-stamp slots shared through Session("UpdChk"). This page uses slot 0 for the stamp
    ''' about to be written and slot 1 for the stamp the row is expected to hold; the register
    ''' handler copies all nine slots.
    ''' </summary>
    Private gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    'データ処理クラス
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced in Page_Load by the Param_Struct from session; Data_Check changes gskbn1 on it and
    ''' writes it back for the print page.
    ''' </summary>
    Private pm As Param_Struct = New Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Without Param there are no keys to select a row, so the request goes to login.
        ' Response.Redirect ends the response by default, so the code below does not run in that
        ' case.
        If Session.Item("Param") Is Nothing Then
            'ﾀｲﾑｱｳﾄ時の処理
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' Every later step reads the keys from this struct, so it must be loaded before the
            ' fields are copied.
            pm = CType(Session("Param"), Param_Struct)
        End If

        '画面項目退避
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
        ' Joins the keys into fixed-width text: four-digit year of gﾈﾝﾄﾞ, year and month of
        ' gﾈﾝｹﾞﾂ, then three zero-padded numbers. For example, prefecture 7, insurer 45 and gdiv 1
        ' add "07", "045" and "01", giving 17 characters while each value fits its width.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        '更新チェック用配列
        If Not Session.Item("UpdChk") Is Nothing Then
            ' Taking the array from session keeps the stamps across postbacks. Without this, the
            ' default empty slots would be used and the UPDCHK condition in the update would not
            ' match the row.
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' Setup runs only on the first request; on postbacks the controls keep their values, so
        ' user edits are not overwritten by the stored row.
        If Not IsPostBack Then
            '戻るボタンの警告表示
            Me.戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' When gLock is 1, saving and checking are hidden and the confirm is cleared;
            ' 戻るボタン_Click then redirects at once, before any logging.
            If pm.gLock = 1 Then
                Me.登録ボタン.Visible = False
                Me.ﾁｪｯｸボタン.Visible = False
                Me.戻るボタン.OnClientClick = ""

            End If

            ' The I-suffixed boxes are only shown from the stored row. Gamen_Check skips them, but
            ' Sql_Update_Set_01 still writes their displayed text back.
            NENDO.Visible = False
            H056I.ReadOnly = True
            H066I.ReadOnly = True
            H057I.ReadOnly = True
            H058I.ReadOnly = True
            H059I.ReadOnly = True
            H060I.ReadOnly = True
            ' Selecting the whole text on focus lets a typed value replace the formatted number
            ' instead of being inserted into it.
            H001.Attributes.Add("onfocus", "this.select();")
            H01001.Attributes.Add("onfocus", "this.select();")
            H05601.Attributes.Add("onfocus", "this.select();")
            H06601.Attributes.Add("onfocus", "this.select();")
            H05701.Attributes.Add("onfocus", "this.select();")
            H05801.Attributes.Add("onfocus", "this.select();")
            H05901.Attributes.Add("onfocus", "this.select();")
            H06001.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H05602.Attributes.Add("onfocus", "this.select();")
            H06602.Attributes.Add("onfocus", "this.select();")
            H05702.Attributes.Add("onfocus", "this.select();")
            H05802.Attributes.Add("onfocus", "this.select();")
            H05902.Attributes.Add("onfocus", "this.select();")
            H06002.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H05603.Attributes.Add("onfocus", "this.select();")
            H06603.Attributes.Add("onfocus", "this.select();")
            H05703.Attributes.Add("onfocus", "this.select();")
            H05803.Attributes.Add("onfocus", "this.select();")
            H05903.Attributes.Add("onfocus", "this.select();")
            H06003.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H05604.Attributes.Add("onfocus", "this.select();")
            H06604.Attributes.Add("onfocus", "this.select();")
            H05704.Attributes.Add("onfocus", "this.select();")
            H05804.Attributes.Add("onfocus", "this.select();")
            H05904.Attributes.Add("onfocus", "this.select();")
            H06004.Attributes.Add("onfocus", "this.select();")
            H056I.Attributes.Add("onfocus", "this.select();")
            H066I.Attributes.Add("onfocus", "this.select();")
            H057I.Attributes.Add("onfocus", "this.select();")
            H058I.Attributes.Add("onfocus", "this.select();")
            H059I.Attributes.Add("onfocus", "this.select();")
            H060I.Attributes.Add("onfocus", "this.select();")
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' cm.GetWareki receives the year as eight digits (yyyyMMdd), and its result is
            ' prefixed to the fixed heading text.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & _
                               "年度　保険基盤安定負担金繰入金額算出基礎表(子ども・子育て支援金分・不均一賦課)"
            ' Zero-padded codes, e.g. 7 becomes "07" and 45 becomes "045"; Gamen_Set overwrites
            ' them from the row if one is found.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The lookup condition is built from the padded code, e.g. "TCD = 07"; the trailing
            ' empty argument is passed as shown.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            ' Loads the stored row into the boxes. If no row exists, the boxes keep their markup
            ' values and slot 1 of gupdchk is not set from the table.
            Call Data_Set()

            ' Late-bound loop over two levels of the control tree that focuses the first visible,
            ' editable TextBox. Exit For leaves only the inner loop, so a box in a later top-level
            ' container can call Focus again.
            Dim ctlParent
            '最初にフォーカスを移す先
            For Each ctlParent In Page.Controls
                Dim ctlChild As Object
                For Each ctlChild In ctlParent.Controls
                    ' The type is compared by its full name, so controls derived from TextBox do
                    ' not match.
                    If ctlChild.GetType().ToString() = "System.Web.UI.WebControls.TextBox" Then
                        If ctlChild.Visible = True And ctlChild.ReadOnly = False Then
                            ctlChild.Focus()
                            Exit For
                        End If
                    End If
                Next ctlChild
            Next ctlParent

        End If

    End Sub

    ''' <summary>
    ''' Read used on first load: it opens its own connection, loads the row and closes. On any error
    ''' it shows an alert and returns False instead of throwing; Page_Load ignores the result.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Dim ReadRecord As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim db As OdbcDbIf = New OdbcDbIf
        Dim bRet As Boolean = False
        'SQL作成
        sql = Sql_Select_Set()

        Try
            ' Opens the connection with the arguments the page uses everywhere; 登録ボタン_Click uses
            ' the same call before starting its transaction.
            db.Connect("kokuho", "kokuho", "kokuho", -1)

            ReadRecord = db.ExecuteSql2(sql, -1)
            ' Only the first row is read; the WHERE clause on all three key columns is relied on
            ' to select a single row.
            If ReadRecord.HasRows Then
                ReadRecord.Read()
                Call Gamen_Set(ReadRecord)
            End If

            db.Disconnect()
            ReadRecord.Dispose()

            bRet = True

        Catch ex As Exception
            ' The reader may still be Nothing if the SQL failed before returning one, hence the
            ' guard before Dispose.
            If ReadRecord IsNot Nothing Then ReadRecord.Dispose()
            db.Disconnect()
            JMsgBox("Data_Set", ex.Message)

        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Reload on the caller's open connection, used inside the register transaction so it sees the
    ''' uncommitted update. Errors are logged and rethrown so the caller rolls the transaction back;
    ''' this overload never connects or disconnects.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean

        Dim ReadRecord As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim bRet As Boolean = False
        Dim strThisMethodName As String
        ' The method name is captured for the error log line written in the Catch block.
        strThisMethodName = System.Reflection.MethodBase.GetCurrentMethod().Name
        'SQL作成
        sql = Sql_Select_Set()

        Try
            ReadRecord = db.ExecuteSql2(sql, -1)
            If ReadRecord.HasRows Then
                ReadRecord.Read()
                Call Gamen_Set(ReadRecord)
            End If

            ReadRecord.Dispose()

            bRet = True

        Catch ex As Exception
            Dim mstrRemoteAddr As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim mstrBrowserVer As String = Request.Browser.Browser & Request.Browser.Version
            'エラーログ
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, mstrRemoteAddr, mstrBrowserVer, guserid, "基024F2画", strThisMethodName, ex.Source, ex.Message))
            Throw ex

        End Try

        Return bRet
    End Function

    '------------------------------------------------------------------------------
    '更新
    '------------------------------------------------------------------------------
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean

        Dim sql As String = ""
        Dim bRet As Boolean = False
        Dim intRet As Integer
        Dim strThisMethodName As String
        strThisMethodName = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim dtUpdChk As Date
        dtUpdChk = DateTime.Now
        ' The timestamp format yields 19 characters and Millisecond is appended without padding.
        ' Substring(0, 20) keeps only its first digit, so with milliseconds 7 or 734 the stamp
        ' ends "…:56" followed by "7".
        gupdchk(0) = dtUpdChk.ToString("yyyy/MM/dd HH:mm:ss") & dtUpdChk.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            '登録SQL作成
            sql = Sql_Update_Set_01()
            ' The code treats a result of 0 as a concurrent change: the WHERE clause also requires
            ' UPDCHK to equal gupdchk(1), so a row stamped by another save since it was read is
            ' not matched.
            intRet = db.ExecuteSql5(sql, -1)
            If intRet = 0 Then
                Throw (New Exception("他のユーザが処理しました。メニューに戻ってください。"))
            End If

            ' The row now carries the new stamp, so slot 1 is moved to it and a further save from
            ' this page matches. The reload in Data_Set(db) sets slot 1 again from the table.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            bRet = True

        Catch ex As Exception
            Dim mstrRemoteAddr As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim mstrBrowserVer As String = Request.Browser.Browser & Request.Browser.Version
            'エラーログ
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, mstrRemoteAddr, mstrBrowserVer, guserid, "基024F2画", strThisMethodName, ex.Source, ex.Message))
            Throw ex

        End Try

        Return bRet

    End Function

    '------------------------------------------------------------------------------
    'チェックデータ呼び出し
    '------------------------------------------------------------------------------
    Private Function Data_Check() As Boolean

        Dim bRet As Boolean = False

        ' The check object gets the same key values as this page before any check step runs.
        Dim objCheck As New ClsCheck
        objCheck.Open()
        objCheck.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        objCheck.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        objCheck.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        objCheck.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        objCheck.gdiv = gdiv

        Dim errSet As TextBox = Nothing

        Try

            K001MK.Text = "" 'エラーコード保持用
            errSet = Nothing

            'エラー出力情報初期化
            objCheck.ERRW削()

            '基024F2チェック処理（１）
            objCheck.基024F2CHK(0)

            'エラー作成
            objCheck.ERR作(1)

            ' Looks for rows whose 正誤 is '×' through ClsCheck.Exist. errSet is always Nothing at
            ' this point, so any error focuses H001.
            If objCheck.Exist(1, "K1F2001", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K001MK.Text = "ERR"
                If errSet Is Nothing Then
                    errSet = H001
                End If
            End If

            If Not errSet Is Nothing Then
                errSet.Focus()
            End If

            'エラーがあればエラー印刷へ飛ばす
            '確認のメッセージがいらない場合は、本処理をコメントアウトしてください。
            pm.gskbn1 = "K"
            ' The print page reads Param from session, so the changed gskbn1 must be stored before
            ' the window opens.
            Session("Param") = pm
            Call Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")

            bRet = True

        Catch ex As Exception
            JMsgBox("Data_Check", ex.Message)

        Finally
            objCheck.Close()

        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Builds the SELECT for the single row. Every column is aliased with a tb1_ prefix, which are
    ''' the names Gamen_Set reads, so a renamed column must change in both places. gﾈﾝﾄﾞ is inserted
    ''' as quoted text and the two numeric keys unquoted, in the same form as the WHERE clause of
    ''' Sql_Update_Set_01.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim Sql_Ret As String = ""

        ' Select
        Sql_Ret = "select "
        Sql_Ret = Sql_Ret & " tb1.年度 as tb1_年度"
        Sql_Ret = Sql_Ret & ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Ret = Sql_Ret & ",tb1.保険者番号 as tb1_保険者番号"
        Sql_Ret = Sql_Ret & ",tb1.H001 as tb1_H001"
        Sql_Ret = Sql_Ret & ",tb1.H01001 as tb1_H01001"
        Sql_Ret = Sql_Ret & ",tb1.H01002 as tb1_H01002"
        Sql_Ret = Sql_Ret & ",tb1.H01003 as tb1_H01003"
        Sql_Ret = Sql_Ret & ",tb1.H01004 as tb1_H01004"
        Sql_Ret = Sql_Ret & ",tb1.H05601 as tb1_H05601"
        Sql_Ret = Sql_Ret & ",tb1.H05602 as tb1_H05602"
        Sql_Ret = Sql_Ret & ",tb1.H05603 as tb1_H05603"
        Sql_Ret = Sql_Ret & ",tb1.H05604 as tb1_H05604"
        Sql_Ret = Sql_Ret & ",tb1.H05701 as tb1_H05701"
        Sql_Ret = Sql_Ret & ",tb1.H05702 as tb1_H05702"
        Sql_Ret = Sql_Ret & ",tb1.H05703 as tb1_H05703"
        Sql_Ret = Sql_Ret & ",tb1.H05704 as tb1_H05704"
        Sql_Ret = Sql_Ret & ",tb1.H05801 as tb1_H05801"
        Sql_Ret = Sql_Ret & ",tb1.H05802 as tb1_H05802"
        Sql_Ret = Sql_Ret & ",tb1.H05803 as tb1_H05803"
        Sql_Ret = Sql_Ret & ",tb1.H05804 as tb1_H05804"
        Sql_Ret = Sql_Ret & ",tb1.H05901 as tb1_H05901"
        Sql_Ret = Sql_Ret & ",tb1.H05902 as tb1_H05902"
        Sql_Ret = Sql_Ret & ",tb1.H05903 as tb1_H05903"
        Sql_Ret = Sql_Ret & ",tb1.H05904 as tb1_H05904"
        Sql_Ret = Sql_Ret & ",tb1.H06001 as tb1_H06001"
        Sql_Ret = Sql_Ret & ",tb1.H06002 as tb1_H06002"
        Sql_Ret = Sql_Ret & ",tb1.H06003 as tb1_H06003"
        Sql_Ret = Sql_Ret & ",tb1.H06004 as tb1_H06004"
        Sql_Ret = Sql_Ret & ",tb1.H06601 as tb1_H06601"
        Sql_Ret = Sql_Ret & ",tb1.H06602 as tb1_H06602"
        Sql_Ret = Sql_Ret & ",tb1.H06603 as tb1_H06603"
        Sql_Ret = Sql_Ret & ",tb1.H06604 as tb1_H06604"
        Sql_Ret = Sql_Ret & ",tb1.H056I as tb1_H056I"
        Sql_Ret = Sql_Ret & ",tb1.H066I as tb1_H066I"
        Sql_Ret = Sql_Ret & ",tb1.H057I as tb1_H057I"
        Sql_Ret = Sql_Ret & ",tb1.H058I as tb1_H058I"
        Sql_Ret = Sql_Ret & ",tb1.H059I as tb1_H059I"
        Sql_Ret = Sql_Ret & ",tb1.H060I as tb1_H060I"
        Sql_Ret = Sql_Ret & ",tb1.省令8条 as tb1_省令8条"
        Sql_Ret = Sql_Ret & ",tb1.UPDCHK as tb1_UPDCHK"
        ' From
        Sql_Ret = Sql_Ret & " from 様式24HF02 as tb1"
        ' Where
        Sql_Ret = Sql_Ret & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        Sql_Ret = Sql_Ret & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        Sql_Ret = Sql_Ret & "  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        Sql_Ret = Sql_Ret & ";"

        Return Sql_Ret

    End Function

    ''' <summary>
    ''' Copies the current reader row into the controls. Numeric columns are formatted with
    ''' thousands separators and show "0" when NULL; the H010xx text columns and 省令8条 show an empty
    ''' string when NULL. The row's UPDCHK goes to slot 1 and slot 0 is cleared, so the next update
    ''' compares against this row's stamp.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        'DataSet→画面表示
        H001.Text = IIf(Not IsDBNull(Rd.Item("tb1_H001")), String.Format(("{0:0}"), Rd.Item("tb1_H001")), "0")
        H01001.Text = IIf(Not IsDBNull(Rd.Item("tb1_H01001")), Rd.Item("tb1_H01001"), "")
        ' Group format example: 1234567 is shown as "1,234,567" and 0 as "0", because the last
        ' placeholder is a 0.
        H05601.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05601")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05601")), "0")
        H06601.Text = IIf(Not IsDBNull(Rd.Item("tb1_H06601")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H06601")), "0")
        H05701.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05701")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05701")), "0")
        H05801.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05801")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05801")), "0")
        H05901.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05901")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05901")), "0")
        H06001.Text = IIf(Not IsDBNull(Rd.Item("tb1_H06001")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H06001")), "0")
        H01002.Text = IIf(Not IsDBNull(Rd.Item("tb1_H01002")), Rd.Item("tb1_H01002"), "")
        H05602.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05602")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05602")), "0")
        H06602.Text = IIf(Not IsDBNull(Rd.Item("tb1_H06602")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H06602")), "0")
        H05702.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05702")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05702")), "0")
        H05802.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05802")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05802")), "0")
        H05902.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05902")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05902")), "0")
        H06002.Text = IIf(Not IsDBNull(Rd.Item("tb1_H06002")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H06002")), "0")
        H01003.Text = IIf(Not IsDBNull(Rd.Item("tb1_H01003")), Rd.Item("tb1_H01003"), "")
        H05603.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05603")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05603")), "0")
        H06603.Text = IIf(Not IsDBNull(Rd.Item("tb1_H06603")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H06603")), "0")
        H05703.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05703")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05703")), "0")
        H05803.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05803")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05803")), "0")
        H05903.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05903")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05903")), "0")
        H06003.Text = IIf(Not IsDBNull(Rd.Item("tb1_H06003")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H06003")), "0")
        H01004.Text = IIf(Not IsDBNull(Rd.Item("tb1_H01004")), Rd.Item("tb1_H01004"), "")
        H05604.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05604")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05604")), "0")
        H06604.Text = IIf(Not IsDBNull(Rd.Item("tb1_H06604")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H06604")), "0")
        H05704.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05704")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05704")), "0")
        H05804.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05804")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05804")), "0")
        H05904.Text = IIf(Not IsDBNull(Rd.Item("tb1_H05904")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H05904")), "0")
        H06004.Text = IIf(Not IsDBNull(Rd.Item("tb1_H06004")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H06004")), "0")
        H056I.Text = IIf(Not IsDBNull(Rd.Item("tb1_H056I")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H056I")), "0")
        H066I.Text = IIf(Not IsDBNull(Rd.Item("tb1_H066I")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H066I")), "0")
        H057I.Text = IIf(Not IsDBNull(Rd.Item("tb1_H057I")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H057I")), "0")
        H058I.Text = IIf(Not IsDBNull(Rd.Item("tb1_H058I")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H058I")), "0")
        H059I.Text = IIf(Not IsDBNull(Rd.Item("tb1_H059I")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H059I")), "0")
        H060I.Text = IIf(Not IsDBNull(Rd.Item("tb1_H060I")), String.Format(("{0:###,###,###,##0}"), Rd.Item("tb1_H060I")), "0")

        ' The keys are read back from the row and padded the same way as in Page_Load ("{0:00}",
        ' "{0:000}").
        TCD.Text = IIf(Not IsDBNull(Rd.Item("tb1_都道府県番号")), String.Format(("{0:00}"), Rd.Item("tb1_都道府県番号")), "0")
        HCD.Text = IIf(Not IsDBNull(Rd.Item("tb1_保険者番号")), String.Format(("{0:000}"), Rd.Item("tb1_保険者番号")), "0")
        算定省令.Text = IIf(Not IsDBNull(Rd.Item("tb1_省令8条")), Rd.Item("tb1_省令8条"), "")

        gupdchk(0) = ""
        ' Stores the stamp read from the table; Sql_Update_Set_01 requires the row to still hold
        ' it.
        gupdchk(1) = Rd.Item("tb1_UPDCHK")
        ' Writing the array to session makes the stamp available on the postback that performs the
        ' save.
        Session("UpdChk") = gupdchk

        Return True

    End Function

    Private Function Gamen_Check() As Boolean

        'データチェック

        Dim bln As Boolean
        Dim ErrFlg As Boolean = False
        Dim ErrCtl As TextBox = Nothing

        ' StrConv to narrow turns full-width input such as "１２３" into "123", so Decimal.TryParse and
        ' CDec accept it.
        H001.Text = StrConv(H001.Text, vbNarrow)
        ' NumberStyles.Any with a Nothing provider uses the current culture and accepts
        ' separators, signs and currency symbols, so "1,234" passes while "abc" fails and is
        ' replaced by "0".
        If Decimal.TryParse(H001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H001.Text = "0"

            ' ErrFlg is only set on the first failure, so ErrCtl stays on the earliest bad box
            ' even when later boxes also fail.
            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H001
            End If
        Else
            ' Rewrites the value in the same form Gamen_Set uses, so what is saved matches what
            ' the user sees after the postback.
            H001.Text = String.Format(("{0:0}"), CDec(H001.Text))
        End If

        ' Length is limited by the box's MaxLength through cm.StrCut; these text columns are not
        ' validated further.
        H01001.Text = cm.StrCut(H01001.Text, H01001.MaxLength)

        H05601.Text = StrConv(H05601.Text, vbNarrow)
        If Decimal.TryParse(H05601.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05601.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05601
            End If
        Else
            ' Example: input "１２３４５６７" is narrowed to "1234567" and shown as "1,234,567".
            H05601.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05601.Text))
        End If

        H06601.Text = StrConv(H06601.Text, vbNarrow)
        If Decimal.TryParse(H06601.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06601.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H06601
            End If
        Else
            H06601.Text = String.Format(("{0:###,###,###,##0}"), CDec(H06601.Text))
        End If

        H05701.Text = StrConv(H05701.Text, vbNarrow)
        If Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05701.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05701
            End If
        Else
            H05701.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05701.Text))
        End If

        H05801.Text = StrConv(H05801.Text, vbNarrow)
        If Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05801.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05801
            End If
        Else
            H05801.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05801.Text))
        End If

        H05901.Text = StrConv(H05901.Text, vbNarrow)
        If Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05901.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05901
            End If
        Else
            H05901.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05901.Text))
        End If

        H06001.Text = StrConv(H06001.Text, vbNarrow)
        If Decimal.TryParse(H06001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06001.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H06001
            End If
        Else
            H06001.Text = String.Format(("{0:###,###,###,##0}"), CDec(H06001.Text))
        End If

        H01002.Text = cm.StrCut(H01002.Text, H01002.MaxLength)

        H05602.Text = StrConv(H05602.Text, vbNarrow)
        If Decimal.TryParse(H05602.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05602.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05602
            End If
        Else
            H05602.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05602.Text))
        End If

        H06602.Text = StrConv(H06602.Text, vbNarrow)
        If Decimal.TryParse(H06602.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06602.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H06602
            End If
        Else
            H06602.Text = String.Format(("{0:###,###,###,##0}"), CDec(H06602.Text))
        End If

        H05702.Text = StrConv(H05702.Text, vbNarrow)
        If Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05702.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05702
            End If
        Else
            H05702.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05702.Text))
        End If

        H05802.Text = StrConv(H05802.Text, vbNarrow)
        If Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05802.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05802
            End If
        Else
            H05802.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05802.Text))
        End If

        H05902.Text = StrConv(H05902.Text, vbNarrow)
        If Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05902.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05902
            End If
        Else
            H05902.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05902.Text))
        End If

        H06002.Text = StrConv(H06002.Text, vbNarrow)
        If Decimal.TryParse(H06002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06002.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H06002
            End If
        Else
            H06002.Text = String.Format(("{0:###,###,###,##0}"), CDec(H06002.Text))
        End If

        H01003.Text = cm.StrCut(H01003.Text, H01003.MaxLength)

        H05603.Text = StrConv(H05603.Text, vbNarrow)
        If Decimal.TryParse(H05603.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05603.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05603
            End If
        Else
            H05603.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05603.Text))
        End If

        H06603.Text = StrConv(H06603.Text, vbNarrow)
        If Decimal.TryParse(H06603.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06603.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H06603
            End If
        Else
            H06603.Text = String.Format(("{0:###,###,###,##0}"), CDec(H06603.Text))
        End If

        H05703.Text = StrConv(H05703.Text, vbNarrow)
        If Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05703.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05703
            End If
        Else
            H05703.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05703.Text))
        End If

        H05803.Text = StrConv(H05803.Text, vbNarrow)
        If Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05803.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05803
            End If
        Else
            H05803.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05803.Text))
        End If

        H05903.Text = StrConv(H05903.Text, vbNarrow)
        If Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05903.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05903
            End If
        Else
            H05903.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05903.Text))
        End If

        H06003.Text = StrConv(H06003.Text, vbNarrow)
        If Decimal.TryParse(H06003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06003.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H06003
            End If
        Else
            H06003.Text = String.Format(("{0:###,###,###,##0}"), CDec(H06003.Text))
        End If

        H01004.Text = cm.StrCut(H01004.Text, H01004.MaxLength)

        H05604.Text = StrConv(H05604.Text, vbNarrow)
        If Decimal.TryParse(H05604.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05604.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05604
            End If
        Else
            H05604.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05604.Text))
        End If

        H06604.Text = StrConv(H06604.Text, vbNarrow)
        If Decimal.TryParse(H06604.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06604.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H06604
            End If
        Else
            H06604.Text = String.Format(("{0:###,###,###,##0}"), CDec(H06604.Text))
        End If

        H05704.Text = StrConv(H05704.Text, vbNarrow)
        If Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05704.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05704
            End If
        Else
            H05704.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05704.Text))
        End If

        H05804.Text = StrConv(H05804.Text, vbNarrow)
        If Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05804.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05804
            End If
        Else
            H05804.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05804.Text))
        End If

        H05904.Text = StrConv(H05904.Text, vbNarrow)
        If Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05904.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H05904
            End If
        Else
            H05904.Text = String.Format(("{0:###,###,###,##0}"), CDec(H05904.Text))
        End If

        H06004.Text = StrConv(H06004.Text, vbNarrow)
        If Decimal.TryParse(H06004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06004.Text = "0"

            If ErrFlg = False Then
                ErrFlg = True
                ErrCtl = H06004
            End If
        Else
            H06004.Text = String.Format(("{0:###,###,###,##0}"), CDec(H06004.Text))
        End If

        ' Failing boxes already read "0" at this point, so the alert asks the user to review them,
        ' and focus goes to the first one.
        If ErrFlg = True Then
            Call JMsgBox("データチェック", "入力内容を確認して下さい。")
            ErrCtl.Focus()
            bln = False
        Else
            bln = True
        End If

        Return bln

    End Function

    ''' <summary>
    ''' Builds the UPDATE from the displayed text. Amount boxes go through Decimal.Parse, whose
    ''' default style accepts thousands separators, so "1,234,567" is written as 1234567. This
    ''' relies on Gamen_Check having reset every unparsable editable box to "0". Text columns pass
    ''' through cm.SanitizeSQL and are quoted.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String

        Dim Sql As String

        Sql = "UPDATE 様式24HF02 SET "
        Sql = Sql & " H001 =  " & Decimal.Parse(H001.Text).ToString
        Sql = Sql & ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        Sql = Sql & ",H05601 =  " & Decimal.Parse(H05601.Text).ToString
        Sql = Sql & ",H06601 =  " & Decimal.Parse(H06601.Text).ToString
        Sql = Sql & ",H05701 =  " & Decimal.Parse(H05701.Text).ToString
        Sql = Sql & ",H05801 =  " & Decimal.Parse(H05801.Text).ToString
        Sql = Sql & ",H05901 =  " & Decimal.Parse(H05901.Text).ToString
        Sql = Sql & ",H06001 =  " & Decimal.Parse(H06001.Text).ToString
        Sql = Sql & ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        Sql = Sql & ",H05602 =  " & Decimal.Parse(H05602.Text).ToString
        Sql = Sql & ",H06602 =  " & Decimal.Parse(H06602.Text).ToString
        Sql = Sql & ",H05702 =  " & Decimal.Parse(H05702.Text).ToString
        Sql = Sql & ",H05802 =  " & Decimal.Parse(H05802.Text).ToString
        Sql = Sql & ",H05902 =  " & Decimal.Parse(H05902.Text).ToString
        Sql = Sql & ",H06002 =  " & Decimal.Parse(H06002.Text).ToString
        Sql = Sql & ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        Sql = Sql & ",H05603 =  " & Decimal.Parse(H05603.Text).ToString
        Sql = Sql & ",H06603 =  " & Decimal.Parse(H06603.Text).ToString
        Sql = Sql & ",H05703 =  " & Decimal.Parse(H05703.Text).ToString
        Sql = Sql & ",H05803 =  " & Decimal.Parse(H05803.Text).ToString
        Sql = Sql & ",H05903 =  " & Decimal.Parse(H05903.Text).ToString
        Sql = Sql & ",H06003 =  " & Decimal.Parse(H06003.Text).ToString
        Sql = Sql & ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        Sql = Sql & ",H05604 =  " & Decimal.Parse(H05604.Text).ToString
        Sql = Sql & ",H06604 =  " & Decimal.Parse(H06604.Text).ToString
        Sql = Sql & ",H05704 =  " & Decimal.Parse(H05704.Text).ToString
        Sql = Sql & ",H05804 =  " & Decimal.Parse(H05804.Text).ToString
        Sql = Sql & ",H05904 =  " & Decimal.Parse(H05904.Text).ToString
        Sql = Sql & ",H06004 =  " & Decimal.Parse(H06004.Text).ToString
        Sql = Sql & ",H056I =  " & Decimal.Parse(H056I.Text).ToString
        Sql = Sql & ",H066I =  " & Decimal.Parse(H066I.Text).ToString
        Sql = Sql & ",H057I =  " & Decimal.Parse(H057I.Text).ToString
        Sql = Sql & ",H058I =  " & Decimal.Parse(H058I.Text).ToString
        Sql = Sql & ",H059I =  " & Decimal.Parse(H059I.Text).ToString
        Sql = Sql & ",H060I =  " & Decimal.Parse(H060I.Text).ToString
        ' TCD and HCD are written back as numbers, e.g. "07" becomes 7.
        Sql = Sql & ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        Sql = Sql & ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        Sql = Sql & ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' SET writes the new stamp from slot 0 while the WHERE clause below requires the old one
        ' from slot 1. Data_Update fills slot 0 before calling this method.
        Sql = Sql & ",UPDCHK = '" & gupdchk(0) & "'"
        ' This key condition must stay in the same form as in Sql_Select_Set, or the update would
        ' not match the row that was displayed.
        Sql = Sql & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' "
        Sql = Sql & " and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        Sql = Sql & "  and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        Sql = Sql & " AND UPDCHK = '" & gupdchk(1) & "'"
        Sql = Sql & ";"

        Return Sql

    End Function


    Protected Sub ﾁｪｯｸボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ﾁｪｯｸボタン.Click
        'チェックボタンクリック

        Call Data_Check()

    End Sub

    ''' <summary>
    ''' Order of the save: validate; snapshot the stamps; open the connection and a transaction;
    ''' update the row; run ClsKousin; reload; commit. Any exception in these steps restores the
    ''' snapshot, rolls back, logs and alerts. The connection is closed in Finally in both cases.
    ''' </summary>
    Protected Sub 登録ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 登録ボタン.Click
        '登録ボタンクリック
        Dim db As OdbcDbIf = New OdbcDbIf
        Dim tmpupdchk(8) As String
        Dim strThisMethodName As String
        strThisMethodName = System.Reflection.MethodBase.GetCurrentMethod().Name
        If Gamen_Check() = True Then
            ' Copies nine slots, so the session array must hold at least nine entries. The copy is
            ' taken before Data_Update changes slot 1, so a rollback can restore it.
            Array.Copy(gupdchk, tmpupdchk, 9)
            Try
                db.Connect("kokuho", "kokuho", "kokuho", -1)
                db.BeginTransaction()

                '更新処理
                Call Data_Update(db)

                ' ClsKousin receives the same connection and transaction, so an error there also
                ' undoes the row update.
                Dim clKousin As New ClsKousin(db)
                clKousin.gﾈﾝﾄﾞ = Me.gﾈﾝﾄﾞ
                clKousin.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                clKousin.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                clKousin.基024F2更(0)


                ' Reloads inside the transaction so the boxes and slot 1 reflect what is about to
                ' be committed.
                Call Data_Set(db)

                db.CommitTransaction()
                ' Clearing the confirm marks the page as saved; the property keeps this value on
                ' later postbacks, so 戻るボタン_Click takes the saved branch.
                Me.戻るボタン.OnClientClick = ""

                Call JMsgBox("データ登録", "入力したデータを登録しました。")
                '戻るボタンへフォーカス
                戻るボタン.Focus()

            Catch ex As Exception
                ' After rollback the row still holds the old stamp, so slot 1 must return to the
                ' value it had before Data_Update, or the next save would never match the row.
                Array.Copy(tmpupdchk, gupdchk, 9)
                gupdchk(0) = String.Empty
                Session("UpdChk") = gupdchk
                'ロールバック
                db.RollbackTransaction()
                Dim mstrRemoteAddr As String = System.Web.HttpContext.Current.Request.UserHostAddress
                Dim mstrBrowserVer As String = Request.Browser.Browser & Request.Browser.Version
                'エラーログ
                cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, mstrRemoteAddr, mstrBrowserVer, guserid, "基024F2画", strThisMethodName, ex.Source, ex.Message))
                JMsgBox(strThisMethodName, ex.Message)

            Finally
                db.Disconnect()

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Opens a PDF whose name contains the four-digit year of gﾈﾝﾄﾞ, e.g. "PDF/K020402F_" followed
    ''' by that year and ".pdf".
    ''' </summary>
    Protected Sub 仕様ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 仕様ボタン.Click
        '仕様ボタンクリック
        Call Window_Open("PDF/K020402F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub

    ''' <summary>
    ''' Returns to the menu. With gLock 1 it redirects before anything else; Response.Redirect ends
    ''' the request there. Otherwise an empty OnClientClick means a save succeeded on this page, so
    ''' ClsKan.基S画 runs and a completion log is written; any other value writes the cancel log.
    ''' </summary>
    Protected Sub 戻るボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 戻るボタン.Click
        'データチェック
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        If Me.戻るボタン.OnClientClick = "" Then
            '修正区分設定
            Dim clKan As ClsKan = New ClsKan()
            ' Passes the three keys plus the fixed numeric arguments shown; this runs only after a
            ' save on this page.
            clKan.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            '調査ログ出力
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－４号附表（その２））", "")
        Else
            '調査ログ出力
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－４号附表（その２））（キャンセル）", "")
        End If

        'メニューへ戻る
        If gmenu = "" Then
            ' Without a menu path stored in Param the fixed menu page is used; otherwise the
            ' stored gmenu path.
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    ''' <summary>
    ''' Queues a script that opens pName in a new window named pTitle; the same name reuses an
    ''' already open window of that name. RegisterStartupScript ignores a second script with the
    ''' same type and key, so each call gets a random key, 0 to 99998 padded to five digits, e.g. 42
    ''' becomes "Key00042".
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim Ret As Integer
        Dim CS As String
        Dim random As System.Random = New System.Random()
        Ret = random.Next(99999)
        CS = "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>"
        Page.ClientScript.RegisterStartupScript(Me.GetType, "Key" & Ret.ToString("00000"), CS)
    End Sub

    ''' <summary>
    ''' Queues a browser alert showing pMsg1, a line break, then pMsg2. Carriage returns, line feeds
    ''' and both quote characters are removed from pMsg2 so it cannot end the JavaScript string,
    ''' e.g. "it's" becomes "its"; pMsg1 is not filtered. The key is always "Mess1", so only the
    ''' first alert queued in a response is sent.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim CS As String
        pMsg2 = pMsg2.Replace(Chr(13), "")
        pMsg2 = pMsg2.Replace(Chr(10), "")
        pMsg2 = pMsg2.Replace(Chr(39), "")
        pMsg2 = pMsg2.Replace(Chr(34), "")
        CS = "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>"
        Page.ClientScript.RegisterClientScriptBlock(Me.GetType, "Mess1", CS)
    End Sub

End Class
