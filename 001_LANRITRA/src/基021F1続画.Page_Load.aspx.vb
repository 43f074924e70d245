' Code-behind for a data-entry page that restores the user's session parameters, sets up the
' form's text boxes and buttons on the first request, and loads one database record into them.
' Page_Load copies the values of pm into page fields shared by every method in the class, then
' calls Data_Set, which builds a query with Sql_Select_Set and hands the first row to Gamen_Set.
' Data_Set(db) and Data_Update(db) work on a connection opened and closed by their caller, log
' failures and rethrow them. Data_Update runs three update statements in a fixed order and writes
' a new update stamp into the gupdchk array, which is kept in Session("UpdChk") between requests.
Imports System.Data.Odbc

Partial Public Class 基021F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, so the session copy below is refreshed before any postback handler in
    ''' the class reads the fields; all control setup and the data load happen only on the first,
    ''' non-postback request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Declared as Object so the focus loop at the end can read Visible and ReadOnly and call
        ' Focus through late binding on any control.
        Dim ctlPage As Object
        Dim sub_page As Object

        ' A missing Param entry (session timeout or a direct visit) sends the user to the login
        ' page; Response.Redirect with one argument ends the response, so pm is not read
        ' afterwards in that case.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' pm is the single source for every g field set below and for the gLock test further
            ' down.
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' guserid is also written into the error log entries of Data_Set(db) and Data_Update.
        guserid = pm.guserid
        ' These values also feed gchkkey, built just below from fixed-width pieces: the yyyy of
        ' gﾈﾝﾄﾞ, the yyyyMM of gﾈﾝｹﾞﾂ, then this code padded to 2 digits, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ to 3 and
        ' gdiv to 2, 17 characters in all; for example codes 7, 45 and 3 end the key with
        ' "0704503". Padding never truncates, so a code of 100 or more makes the key longer.
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv

        'ﾒﾆｭｰ情報
        gmenu = pm.gmenu

        '科目数
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        'PKの設定
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        'チェック
        If Session("UpdChk") IsNot Nothing Then
            ' gupdchk is replaced only when the session holds an array; Data_Update writes indexes
            ' 0 to 3, so the array must have at least four elements.
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' Settings made in this block (ReadOnly, Visible, OnClientClick, attributes, text) are
        ' kept in view state, so postbacks keep them without running it again. When pm.gLock is 1
        ' the page becomes view-only: the register and check buttons are hidden and the back
        ' button's confirm prompt is cleared, since no entry can be lost.
        If IsPostBack = False Then
            '戻るボタン
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            'ロックの場合参照のみ
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                '戻るボタン
                戻るボタン.OnClientClick = ""
            End If

            '年度
            NENDO.Visible = False

            '修正時変更不可(税抜き)
            H01601.ReadOnly = True '01
            ' A ReadOnly TextBox ignores edits made in the browser when the page posts back, so
            ' these boxes keep whatever the server puts in them, such as the values Gamen_Set
            ' loads.
            H02601.ReadOnly = True '02
            H02001.ReadOnly = True '03
            H02201.ReadOnly = True '04
            H09601.ReadOnly = True '05
            H01001.ReadOnly = True '06
            H05601.ReadOnly = True '07
            H06601.ReadOnly = True '08
            H06001.ReadOnly = True '09
            H11601.ReadOnly = True '10

            '修正時変更不可(税込み)
            H01602.ReadOnly = True
            ' Same rule for the boxes ending in 02, 03 and 04; each row of ten repeats the codes
            ' of the 01 group above.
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
            '修正時変更不可(税必須)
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

            'クリック時全選択(税抜き)
            H01301.Attributes.Add("onfocus", "this.select();")
            ' The onfocus attribute is rendered as-is into the HTML, so entering a box selects its
            ' whole content and typing replaces the value instead of appending to it. The
            ' read-only boxes also get the handler; selecting their text does not make them
            ' editable.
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

            ' The 02, 03 and 04 groups repeat the same code list as the 01 group, including the
            ' 041 boxes that are not locked above.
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

            'クリック時全選択(税込み)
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

            ' NENDO is hidden but still carries gﾈﾝﾄﾞ as yyyy/MM/dd text through view state.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' cm.GetWareki receives gﾈﾝﾄﾞ as an 8-digit yyyyMMdd string, and its result is placed
            ' in front of the fixed title text.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(医療分･不均一賦課)"

            ' The "00" and "000" formats pad like d2 and d3 in gchkkey, e.g. 7 becomes "07" and 45
            ' becomes "045"; this padded text is then used in the filter passed to cm.Refer for
            ' the name lookups.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            ' Runs after all controls are configured and before the focus search. Its Boolean
            ' result is ignored: on failure the user has already seen a message and the page still
            ' renders.
            Call Data_Set()

            ' Focus goes to the first visible, editable text box, searching only two levels of
            ' controls. Exit Sub ends the search at the first such box, since nothing follows
            ' the loops. The exact type-name test skips any subclass of
            ' TextBox.
            For Each ctlPage In Page.Controls
                ' Only children of the page's direct child controls are checked, so a text box
                ' nested deeper never receives focus here.
                For Each sub_page In ctlPage.Controls
                    If sub_page.GetType().ToString = "System.Web.UI.WebControls.TextBox" Then
                        If sub_page.Visible = True And sub_page.ReadOnly = False Then
                            sub_page.Focus()
                            Exit Sub
                        End If
                    End If
                Next
            Next

        End If

    End Sub

    ''' <summary>
    ''' Opens and closes its own connection, so it suits a call that has no caller-owned connection.
    ''' It returns True when the query ran, whether or not a row came back, and False after showing
    ''' an error.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim OdbcReader As OdbcDataReader = Nothing
        Dim SqlView As String = ""
        Dim db As New OdbcDbIf
        Dim Ret As Boolean = False

        ' The SQL text is built before the Try block, so an exception from Sql_Select_Set is not
        ' caught here.
        SqlView = Sql_Select_Set()

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            OdbcReader = db.ExecuteSql2(SqlView, -1)

            ' Only the first row is used; with no rows Gamen_Set is not called and the controls
            ' keep their previous values.
            If OdbcReader.HasRows() = True Then
                OdbcReader.Read()
                Call Gamen_Set(OdbcReader)
            End If

            ' The connection is closed before the reader is disposed, the same order used in the
            ' Catch block.
            db.Disconnect()
            OdbcReader.Dispose()

            Ret = True

        Catch ex As Exception
            ' OdbcReader is still Nothing when Connect or ExecuteSql2 threw, so the guard prevents
            ' a second exception during cleanup.
            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()
            db.Disconnect()
            ' The error goes to the user through JMsgBox tagged "Data_Set", and Ret stays False.
            Call JMsgBox("Data_Set", ex.Message)

        End Try

        Return Ret

    End Function

    ''' <summary>
    ''' Runs the same load on a connection owned by the caller, so it neither connects nor
    ''' disconnects. Errors are logged and rethrown, which leaves the caller to decide what to do
    ''' with its connection.
    ''' </summary>
    Private Function Data_Set(db As OdbcDbIf) As Boolean
        Dim OdbcReader As OdbcDataReader = Nothing
        Dim SqlView As String = ""
        Dim Ret As Boolean = False
        Dim strMethodNme As String

        ' The method name is read at runtime for the log entry, so the log shows "Data_Set" for
        ' this overload too.
        strMethodNme = System.Reflection.MethodBase.GetCurrentMethod().Name

        SqlView = Sql_Select_Set()

        Try
            OdbcReader = db.ExecuteSql2(SqlView, -1)

            ' As in the other overload, only the first row reaches Gamen_Set.
            If OdbcReader.HasRows() = True Then
                OdbcReader.Read()
                Call Gamen_Set(OdbcReader)
            End If

            OdbcReader.Dispose()

            Ret = True
        Catch ex As Exception
            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat,
                       HttpContext.Current.Request.UserHostAddress,
                       Request.Browser.Browser & Request.Browser.Version,
                       guserid,
                       "基021F1続画",
                       strMethodNme,
                       ex.Source,
                       ex.Message))

            ' Because every failure is rethrown, this method can only return True; a caller learns
            ' of an error only through the exception.
            Throw ex

        End Try

        Return Ret

    End Function

    ''' <summary>
    ''' Writes the page's data with three update statements on the caller's connection and refreshes
    ''' the update stamps. Any failure, including a statement that matches no row, is logged and
    ''' rethrown to the caller.
    ''' </summary>
    Private Function Data_Update(db As OdbcDbIf) As Boolean

        Dim SqlCmd As String = ""
        Dim Ret As Boolean = False
        Dim strMethodNme As String
        Dim dtNow As DateTime = Date.Now()

        strMethodNme = System.Reflection.MethodBase.GetCurrentMethod().Name
        ' The stamp is "yyyy/MM/dd HH:mm:ss" (19 characters) plus the unpadded millisecond, cut to
        ' 20 characters, so only the first millisecond digit survives. For example, a time of
        ' 10:15:30 with millisecond 457 ends in "10:15:304", and millisecond 7 ends in
        ' "10:15:307". gupdchk(0) is set before the Try block, so it holds the new stamp even if
        ' an update later fails.
        gupdchk(0) = dtNow.ToString("yyyy/MM/dd HH:mm:ss") & dtNow.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try

            'SQL
            SqlCmd = Sql_Update_Set_01()

            ' A count of 0 rows is treated as another user having already processed the record;
            ' the thrown message tells the user to return to the menu, and the statements that
            ' follow are not run.
            If db.ExecuteSql5(SqlCmd, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If
            SqlCmd = Sql_Update_Set_02()

            ' The second statement runs only after the first one changed at least one row.
            If db.ExecuteSql5(SqlCmd, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If
            SqlCmd = Sql_Update_Set_03()

            ' The third statement runs last, under the same zero-row rule.
            If db.ExecuteSql5(SqlCmd, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If
            ' Indexes 1 to 3 take the new stamp only after all three statements have succeeded.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)

            ' Stored back into the session, where Page_Load reads it again into gupdchk on the
            ' next request.
            Session.Item("UpdChk") = gupdchk

            Ret = True

        Catch ex As Exception
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat,
                       HttpContext.Current.Request.UserHostAddress,
                       Request.Browser.Browser & Request.Browser.Version,
                       guserid,
                       "基021F1続画",
                       strMethodNme,
                       ex.Source,
                       ex.Message))

            ' The error reaches the caller after logging; Ret is returned as True only when every
            ' step succeeded.
            Throw ex

        End Try

        Return Ret

    End Function


End Class
