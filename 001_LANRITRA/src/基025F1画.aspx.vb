Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Loads one row of 様式24HF1 into read-only text boxes and writes it back when the register button
''' is clicked, guarded by an optimistic lock. The row is keyed by the session's year, prefecture
''' number and insurer number. Page_Load copies the session parameters into fields. On the first
''' request it also configures the controls and calls Data_Set, which builds the query with
''' Sql_Select_Set and fills the screen through Gamen_Set. The register click runs Data_Update, the
''' ClsKousin call and a re-read with the connection-taking Data_Set inside one transaction, then
''' commits or rolls back. The lock stamp moves between requests in the string array held in
''' Session("UpdChk"): slot 1 holds the stamp last read from the row, and slot 0 holds the new stamp
''' being written.
''' </summary>
Public Class 基025F1画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Page fields are rebuilt on every request, so Page_Load refills these from the session
    ''' parameter structure before any handler reads them.
    ''' </summary>
    Private guserid As String
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ  As Date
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
    ''' Lock stamp slots shared by Gamen_Set, Data_Update and the register handler: index 0 is the
    ''' stamp this request writes, and index 1 is the stamp the row is expected to still hold. Nine
    ''' slots are kept because the register handler copies exactly nine.
    ''' </summary>
    Private gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Dim cm As New ClsCommon

    ''' <summary>
    ''' Filled from Session("Param") in Page_Load, and read again by the back button handler for
    ''' gLock.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = Nothing

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Response.Redirect with only a URL ends the response, so without a session parameter none
        ' of the following assignments run.
        If Session("Param") Is Nothing Then Response.Redirect("../KLKYO/login.aspx?mode=timeout") Else pm = CType(Session("Param"), ClsCommon.Param_Struct)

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

        '更新排他チェックキー作成
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & _
                    gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        '排他チェックデータがあればセッションから取得する
        If Session("UpdChk") IsNot Nothing Then
            ' The stamp array from the previous request replaces the empty initializer. Without
            ' this, a postback would lose the stamp read at load time, and the update's UPDCHK
            ' condition would compare against an empty string.
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' Control setup and the data load run only on the first request. On postbacks the text
        ' boxes keep their values through view state, so the register handler writes back what was
        ' displayed.
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' With gLock equal to 1, registration is impossible and the back button skips its
            ' confirm prompt. The back handler then redirects straight to the menu.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            '変更不可
            Me.NENDO.Visible = False
            ' Every data box is made read-only. Because ReadOnly text boxes ignore posted changes,
            ' Sql_Update_Set_01 writes back the formatted values Gamen_Set put there.
            Me.A01001.ReadOnly = True
            Me.A03101.ReadOnly = True
            Me.A03201.ReadOnly = True
            Me.A01601.ReadOnly = True
            Me.A03701.ReadOnly = True
            Me.A03801.ReadOnly = True
            Me.A01301.ReadOnly = True
            Me.A03401.ReadOnly = True
            Me.A03501.ReadOnly = True
            Me.A01901.ReadOnly = True
            Me.A03901.ReadOnly = True
            Me.A04001.ReadOnly = True

            Me.A01002.ReadOnly = True
            Me.A03102.ReadOnly = True
            Me.A03202.ReadOnly = True
            Me.A01602.ReadOnly = True
            Me.A03702.ReadOnly = True
            Me.A03802.ReadOnly = True
            Me.A01302.ReadOnly = True
            Me.A03402.ReadOnly = True
            Me.A03502.ReadOnly = True
            Me.A01902.ReadOnly = True
            Me.A03902.ReadOnly = True
            Me.A04002.ReadOnly = True

            Me.A01003.ReadOnly = True
            Me.A03103.ReadOnly = True
            Me.A03203.ReadOnly = True
            Me.A01603.ReadOnly = True
            Me.A03703.ReadOnly = True
            Me.A03803.ReadOnly = True
            Me.A01303.ReadOnly = True
            Me.A03403.ReadOnly = True
            Me.A03503.ReadOnly = True
            Me.A01903.ReadOnly = True
            Me.A03903.ReadOnly = True
            Me.A04003.ReadOnly = True

            Me.A01004.ReadOnly = True
            Me.A03104.ReadOnly = True
            Me.A03204.ReadOnly = True
            Me.A01604.ReadOnly = True
            Me.A03704.ReadOnly = True
            Me.A03804.ReadOnly = True
            Me.A01304.ReadOnly = True
            Me.A03404.ReadOnly = True
            Me.A03504.ReadOnly = True
            Me.A01904.ReadOnly = True
            Me.A03904.ReadOnly = True
            Me.A04004.ReadOnly = True

            Me.A041.ReadOnly = True
            Me.A042.ReadOnly = True
            Me.A047.ReadOnly = True
            Me.A048.ReadOnly = True
            Me.A044.ReadOnly = True
            Me.A045.ReadOnly = True
            Me.A049.ReadOnly = True
            Me.A050.ReadOnly = True

            ' Selecting the whole text on focus makes the value easy to copy from the read-only
            ' boxes.
            A01001.Attributes.Add("onfocus", "this.select();")
            A03101.Attributes.Add("onfocus", "this.select();")
            A03201.Attributes.Add("onfocus", "this.select();")
            A01601.Attributes.Add("onfocus", "this.select();")
            A03701.Attributes.Add("onfocus", "this.select();")
            A03801.Attributes.Add("onfocus", "this.select();")
            A01301.Attributes.Add("onfocus", "this.select();")
            A03401.Attributes.Add("onfocus", "this.select();")
            A03501.Attributes.Add("onfocus", "this.select();")
            A01901.Attributes.Add("onfocus", "this.select();")
            A03901.Attributes.Add("onfocus", "this.select();")
            A04001.Attributes.Add("onfocus", "this.select();")

            A01002.Attributes.Add("onfocus", "this.select();")
            A03102.Attributes.Add("onfocus", "this.select();")
            A03202.Attributes.Add("onfocus", "this.select();")
            A01602.Attributes.Add("onfocus", "this.select();")
            A03702.Attributes.Add("onfocus", "this.select();")
            A03802.Attributes.Add("onfocus", "this.select();")
            A01302.Attributes.Add("onfocus", "this.select();")
            A03402.Attributes.Add("onfocus", "this.select();")
            A03502.Attributes.Add("onfocus", "this.select();")
            A01902.Attributes.Add("onfocus", "this.select();")
            A03902.Attributes.Add("onfocus", "this.select();")
            A04002.Attributes.Add("onfocus", "this.select();")

            A01003.Attributes.Add("onfocus", "this.select();")
            A03103.Attributes.Add("onfocus", "this.select();")
            A03203.Attributes.Add("onfocus", "this.select();")
            A01603.Attributes.Add("onfocus", "this.select();")
            A03703.Attributes.Add("onfocus", "this.select();")
            A03803.Attributes.Add("onfocus", "this.select();")
            A01303.Attributes.Add("onfocus", "this.select();")
            A03403.Attributes.Add("onfocus", "this.select();")
            A03503.Attributes.Add("onfocus", "this.select();")
            A01903.Attributes.Add("onfocus", "this.select();")
            A03903.Attributes.Add("onfocus", "this.select();")
            A04003.Attributes.Add("onfocus", "this.select();")

            A01004.Attributes.Add("onfocus", "this.select();")
            A03104.Attributes.Add("onfocus", "this.select();")
            A03204.Attributes.Add("onfocus", "this.select();")
            A01604.Attributes.Add("onfocus", "this.select();")
            A03704.Attributes.Add("onfocus", "this.select();")
            A03804.Attributes.Add("onfocus", "this.select();")
            A01304.Attributes.Add("onfocus", "this.select();")
            A03404.Attributes.Add("onfocus", "this.select();")
            A03504.Attributes.Add("onfocus", "this.select();")
            A01904.Attributes.Add("onfocus", "this.select();")
            A03904.Attributes.Add("onfocus", "this.select();")
            A04004.Attributes.Add("onfocus", "this.select();")

            A041.Attributes.Add("onfocus", "this.select();")
            A042.Attributes.Add("onfocus", "this.select();")
            A047.Attributes.Add("onfocus", "this.select();")
            A048.Attributes.Add("onfocus", "this.select();")
            A044.Attributes.Add("onfocus", "this.select();")
            A045.Attributes.Add("onfocus", "this.select();")
            A049.Attributes.Add("onfocus", "this.select();")
            A050.Attributes.Add("onfocus", "this.select();")

            ' NENDO is hidden above, so it only carries the year's date text in the page.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(保険者支援分･不均一賦課)"
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            ' The names are looked up by code from the master tables. The where condition is the
            ' two- or three-digit padded code, for example "TCD = 05".
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            'データセット
            Call Data_Set()
            '最初のフォーカスをセット
            For Each ctl In Page.Controls
                ' Only direct children of the page's top-level controls are examined. Since all
                ' A-boxes were just made read-only, they are never picked, and Exit For leaves
                ' only the inner loop.
                For Each c In ctl.Controls
                    If c.GetType().ToString() = "System.Web.UI.WebControls.TextBox" AndAlso (c.Visible = True And c.ReadOnly = False) Then
                        c.Focus()
                        Exit For
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Variant for the first display: it opens and closes its own connection, reports failure as a
    ''' browser alert instead of throwing, and returns False in that case.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim Rd As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim db_appl As New OdbcDbIf
        Dim rtn As Boolean = False

        strSQL = Sql_Select_Set()
        Try
            ' If Connect throws, Rd is still Nothing, which is why the catch block checks it
            ' before disposing.
            db_appl.Connect("kokuho", "kokuho", "kokuho", -1)
            Rd = db_appl.ExecuteSql2(strSQL, -1)

            ' When no row matches, the screen keeps its markup values and Gamen_Set does not run,
            ' so no lock stamp is stored in the session by this call.
            If Rd.HasRows Then
                Rd.Read()
                Call Gamen_Set(Rd)
            End If

            db_appl.Disconnect()
            Rd.Dispose()
            rtn = True
        Catch ex As Exception
            If Rd IsNot Nothing Then Rd.Dispose()
            db_appl.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Variant used inside the register transaction: it runs on the caller's connection and neither
    ''' connects nor disconnects. It logs and rethrows, so the caller's catch block rolls the whole
    ''' transaction back.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim Rd As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim rtn As Boolean = False
        Dim ThisMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod

        strSQL = Sql_Select_Set()
        Try
            Rd = db.ExecuteSql2(strSQL, -1)

            If Rd.HasRows Then
                Rd.Read()
                Call Gamen_Set(Rd)
            End If
            Rd.Dispose()
            rtn = True
        Catch ex As Exception
            Dim IPAddress = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim UserAgent = Request.Browser.Browser & Request.Browser.Version
            ' The log line carries client address, browser name and version, user id, page name,
            ' method name, exception source and message, in the order expected by
            ' cm.ErrorLogMessageFormat.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, IPAddress, UserAgent, Me.guserid,
                                "基025F1画", ThisMethod.Name, ex.Source(), ex.Message))
            Throw ex
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Writes the screen back under the optimistic lock. It must run on a connection with an open
    ''' transaction, because a zero result throws and the caller depends on rolling back.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim strSQL As String = ""
        Dim rtn As Boolean = False
        Dim ThisMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod

        Dim dt As DateTime = DateTime.Now
        ' The new stamp is the 19-character date and time followed by the unpadded milliseconds.
        ' With 457 ms the text has 22 characters and the cut to 20 keeps only the "4"; with 7 ms
        ' it is exactly 20 characters. The result is therefore never shorter than 20 and Substring
        ' cannot fail.
        gupdchk(0) = dt.ToString("yyyy/MM/dd HH:mm:ss") & dt.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            strSQL = Sql_Update_Set_01()
            ' The update's where clause also requires UPDCHK to equal slot 1. A zero result is
            ' treated as another user having changed the row since it was read, and the message
            ' thrown is what the register handler shows.
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If
            ' After a successful write, the new stamp becomes the expected one, so a second
            ' registration in the same session matches the row again. Data_Set later overwrites
            ' slot 1 with the value actually re-read.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            rtn = True
        Catch ex As Exception
            Dim IPAddress = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim UserAgent = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, IPAddress, UserAgent, Me.guserid,
                             "基025F1画", ThisMethod.Name, ex.Source(), ex.Message))
            Throw ex
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Column aliases all carry the tb1_ prefix that Gamen_Set reads them by. Any column added here
    ''' must be read there under the same alias.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim strSelect As String = ""
        Dim strFrom As String = ""
        Dim strWhere As String = ""

        strSelect = "select "

        strSelect += " tb1.年度 as tb1_年度"
        strSelect += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSelect += ",tb1.保険者番号 as tb1_保険者番号"

        strSelect += ",tb1.A01001 as tb1_A01001"
        strSelect += ",tb1.A03101 as tb1_A03101"
        strSelect += ",tb1.A03201 as tb1_A03201"
        strSelect += ",tb1.A01601 as tb1_A01601"
        strSelect += ",tb1.A03701 as tb1_A03701"
        strSelect += ",tb1.A03801 as tb1_A03801"
        strSelect += ",tb1.A01301 as tb1_A01301"
        strSelect += ",tb1.A03401 as tb1_A03401"
        strSelect += ",tb1.A03501 as tb1_A03501"
        strSelect += ",tb1.A01901 as tb1_A01901"
        strSelect += ",tb1.A03901 as tb1_A03901"
        strSelect += ",tb1.A04001 as tb1_A04001"

        strSelect += ",tb1.A01002 as tb1_A01002"
        strSelect += ",tb1.A03102 as tb1_A03102"
        strSelect += ",tb1.A03202 as tb1_A03202"
        strSelect += ",tb1.A01602 as tb1_A01602"
        strSelect += ",tb1.A03702 as tb1_A03702"
        strSelect += ",tb1.A03802 as tb1_A03802"
        strSelect += ",tb1.A01302 as tb1_A01302"
        strSelect += ",tb1.A03402 as tb1_A03402"
        strSelect += ",tb1.A03502 as tb1_A03502"
        strSelect += ",tb1.A01902 as tb1_A01902"
        strSelect += ",tb1.A03902 as tb1_A03902"
        strSelect += ",tb1.A04002 as tb1_A04002"

        strSelect += ",tb1.A01003 as tb1_A01003"
        strSelect += ",tb1.A03103 as tb1_A03103"
        strSelect += ",tb1.A03203 as tb1_A03203"
        strSelect += ",tb1.A01603 as tb1_A01603"
        strSelect += ",tb1.A03703 as tb1_A03703"
        strSelect += ",tb1.A03803 as tb1_A03803"
        strSelect += ",tb1.A01303 as tb1_A01303"
        strSelect += ",tb1.A03403 as tb1_A03403"
        strSelect += ",tb1.A03503 as tb1_A03503"
        strSelect += ",tb1.A01903 as tb1_A01903"
        strSelect += ",tb1.A03903 as tb1_A03903"
        strSelect += ",tb1.A04003 as tb1_A04003"

        strSelect += ",tb1.A01004 as tb1_A01004"
        strSelect += ",tb1.A03104 as tb1_A03104"
        strSelect += ",tb1.A03204 as tb1_A03204"
        strSelect += ",tb1.A01604 as tb1_A01604"
        strSelect += ",tb1.A03704 as tb1_A03704"
        strSelect += ",tb1.A03804 as tb1_A03804"
        strSelect += ",tb1.A01304 as tb1_A01304"
        strSelect += ",tb1.A03404 as tb1_A03404"
        strSelect += ",tb1.A03504 as tb1_A03504"
        strSelect += ",tb1.A01904 as tb1_A01904"
        strSelect += ",tb1.A03904 as tb1_A03904"
        strSelect += ",tb1.A04004 as tb1_A04004"

        strSelect += ",tb1.A041 as tb1_A041"
        strSelect += ",tb1.A042 as tb1_A042"
        strSelect += ",tb1.A047 as tb1_A047"
        strSelect += ",tb1.A048 as tb1_A048"
        strSelect += ",tb1.A044 as tb1_A044"
        strSelect += ",tb1.A045 as tb1_A045"
        strSelect += ",tb1.A049 as tb1_A049"
        strSelect += ",tb1.A050 as tb1_A050"

        strSelect += ",tb1.省令8条 as tb1_省令8条"
        strSelect += ",tb1.UPDCHK as tb1_UPDCHK"

        strFrom = " from 様式24HF1 as tb1"

        ' The row is identified by year, prefecture number and insurer number from the session.
        ' The same three conditions appear in Sql_Update_Set_01's where clause and must stay in
        ' step with it.
        strWhere = "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        strWhere += "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        strWhere += "  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        Return strSelect & strFrom & strWhere & ";"
    End Function

    ''' <summary>
    ''' Text columns with NULL become an empty string, while numeric columns become "0". Non-null
    ''' numbers get group separators, so 1234567 shows as "1,234,567" and 0 as "0". This keeps every
    ''' numeric box parseable by Decimal.Parse when the row is written back.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As System.Data.Odbc.OdbcDataReader) As Boolean

        A01001.Text = IIf(Not IsDBNull(Rd("tb1_A01001")), Rd("tb1_A01001"), "")
        A03101.Text = IIf(Not IsDBNull(Rd("tb1_A03101")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03101")), "0")
        A03201.Text = IIf(Not IsDBNull(Rd("tb1_A03201")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03201")), "0")
        A01601.Text = IIf(Not IsDBNull(Rd("tb1_A01601")), Rd("tb1_A01601"), "")
        A03701.Text = IIf(Not IsDBNull(Rd("tb1_A03701")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03701")), "0")
        A03801.Text = IIf(Not IsDBNull(Rd("tb1_A03801")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03801")), "0")
        A01301.Text = IIf(Not IsDBNull(Rd("tb1_A01301")), Rd("tb1_A01301"), "")
        A03401.Text = IIf(Not IsDBNull(Rd("tb1_A03401")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03401")), "0")
        A03501.Text = IIf(Not IsDBNull(Rd("tb1_A03501")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03501")), "0")
        A01901.Text = IIf(Not IsDBNull(Rd("tb1_A01901")), Rd("tb1_A01901"), "")
        A03901.Text = IIf(Not IsDBNull(Rd("tb1_A03901")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03901")), "0")
        A04001.Text = IIf(Not IsDBNull(Rd("tb1_A04001")), String.Format("{0:###,###,###,##0}", Rd("tb1_A04001")), "0")

        A01002.Text = IIf(Not IsDBNull(Rd("tb1_A01002")), Rd("tb1_A01002"), "")
        A03102.Text = IIf(Not IsDBNull(Rd("tb1_A03102")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03102")), "0")
        A03202.Text = IIf(Not IsDBNull(Rd("tb1_A03202")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03202")), "0")
        A01602.Text = IIf(Not IsDBNull(Rd("tb1_A01602")), Rd("tb1_A01602"), "")
        A03702.Text = IIf(Not IsDBNull(Rd("tb1_A03702")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03702")), "0")
        A03802.Text = IIf(Not IsDBNull(Rd("tb1_A03802")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03802")), "0")
        A01302.Text = IIf(Not IsDBNull(Rd("tb1_A01302")), Rd("tb1_A01302"), "")
        A03402.Text = IIf(Not IsDBNull(Rd("tb1_A03402")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03402")), "0")
        A03502.Text = IIf(Not IsDBNull(Rd("tb1_A03502")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03502")), "0")
        A01902.Text = IIf(Not IsDBNull(Rd("tb1_A01902")), Rd("tb1_A01902"), "")
        A03902.Text = IIf(Not IsDBNull(Rd("tb1_A03902")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03902")), "0")
        A04002.Text = IIf(Not IsDBNull(Rd("tb1_A04002")), String.Format("{0:###,###,###,##0}", Rd("tb1_A04002")), "0")

        A01003.Text = IIf(Not IsDBNull(Rd("tb1_A01003")), Rd("tb1_A01003"), "")
        A03103.Text = IIf(Not IsDBNull(Rd("tb1_A03103")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03103")), "0")
        A03203.Text = IIf(Not IsDBNull(Rd("tb1_A03203")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03203")), "0")
        A01603.Text = IIf(Not IsDBNull(Rd("tb1_A01603")), Rd("tb1_A01603"), "")
        A03703.Text = IIf(Not IsDBNull(Rd("tb1_A03703")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03703")), "0")
        A03803.Text = IIf(Not IsDBNull(Rd("tb1_A03803")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03803")), "0")
        A01303.Text = IIf(Not IsDBNull(Rd("tb1_A01303")), Rd("tb1_A01303"), "")
        A03403.Text = IIf(Not IsDBNull(Rd("tb1_A03403")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03403")), "0")
        A03503.Text = IIf(Not IsDBNull(Rd("tb1_A03503")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03503")), "0")
        A01903.Text = IIf(Not IsDBNull(Rd("tb1_A01903")), Rd("tb1_A01903"), "")
        A03903.Text = IIf(Not IsDBNull(Rd("tb1_A03903")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03903")), "0")
        A04003.Text = IIf(Not IsDBNull(Rd("tb1_A04003")), String.Format("{0:###,###,###,##0}", Rd("tb1_A04003")), "0")

        A01004.Text = IIf(Not IsDBNull(Rd("tb1_A01004")), Rd("tb1_A01004"), "")
        A03104.Text = IIf(Not IsDBNull(Rd("tb1_A03104")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03104")), "0")
        A03204.Text = IIf(Not IsDBNull(Rd("tb1_A03204")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03204")), "0")
        A01604.Text = IIf(Not IsDBNull(Rd("tb1_A01604")), Rd("tb1_A01604"), "")
        A03704.Text = IIf(Not IsDBNull(Rd("tb1_A03704")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03704")), "0")
        A03804.Text = IIf(Not IsDBNull(Rd("tb1_A03804")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03804")), "0")
        A01304.Text = IIf(Not IsDBNull(Rd("tb1_A01304")), Rd("tb1_A01304"), "")
        A03404.Text = IIf(Not IsDBNull(Rd("tb1_A03404")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03404")), "0")
        A03504.Text = IIf(Not IsDBNull(Rd("tb1_A03504")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03504")), "0")
        A01904.Text = IIf(Not IsDBNull(Rd("tb1_A01904")), Rd("tb1_A01904"), "")
        A03904.Text = IIf(Not IsDBNull(Rd("tb1_A03904")), String.Format("{0:###,###,###,##0}", Rd("tb1_A03904")), "0")
        A04004.Text = IIf(Not IsDBNull(Rd("tb1_A04004")), String.Format("{0:###,###,###,##0}", Rd("tb1_A04004")), "0")

        A041.Text = IIf(Not IsDBNull(Rd("tb1_A041")), String.Format("{0:###,###,###,##0}", Rd("tb1_A041")), "0")
        A042.Text = IIf(Not IsDBNull(Rd("tb1_A042")), String.Format("{0:###,###,###,##0}", Rd("tb1_A042")), "0")
        A047.Text = IIf(Not IsDBNull(Rd("tb1_A047")), String.Format("{0:###,###,###,##0}", Rd("tb1_A047")), "0")
        A048.Text = IIf(Not IsDBNull(Rd("tb1_A048")), String.Format("{0:###,###,###,##0}", Rd("tb1_A048")), "0")
        A044.Text = IIf(Not IsDBNull(Rd("tb1_A044")), String.Format("{0:###,###,###,##0}", Rd("tb1_A044")), "0")
        A045.Text = IIf(Not IsDBNull(Rd("tb1_A045")), String.Format("{0:###,###,###,##0}", Rd("tb1_A045")), "0")
        A049.Text = IIf(Not IsDBNull(Rd("tb1_A049")), String.Format("{0:###,###,###,##0}", Rd("tb1_A049")), "0")
        A050.Text = IIf(Not IsDBNull(Rd("tb1_A050")), String.Format("{0:###,###,###,##0}", Rd("tb1_A050")), "0")

        ' Codes are zero-padded for display, so 5 shows as "05" and 7 as "007". Decimal.Parse in
        ' the update turns them back into 5 and 7.
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")

        gupdchk(0) = ""
        ' The stamp read from the row becomes the expected value for the next update, and slot 0
        ' is cleared. The array goes into the session so the following postback's Page_Load
        ' restores it.
        gupdchk(1) = CType(Rd("tb1_UPDCHK"), String)
        Session("UpdChk") = gupdchk

        Return True
    End Function

    Private Function Gamen_Check() As Boolean
        Dim errFlag As Integer = 0
        Dim ErrControl As TextBox = Nothing

        If errFlag <> 0 Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            ErrControl.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds one UPDATE that rewrites every displayed column plus the key columns from TCD and
    ''' HCD. Numeric boxes are parsed with Decimal.Parse, whose default style accepts group
    ''' separators: "1,234,567" becomes 1234567, while an empty box would throw a FormatException.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim strUpdate As String = ""

        strUpdate = "UPDATE 様式24HF1 SET "

        strUpdate += " A01001 = '" & cm.SanitizeSQL(A01001.Text) & "'"
        strUpdate += ",A03101 =  " & Decimal.Parse(A03101.Text).ToString
        strUpdate += ",A03201 =  " & Decimal.Parse(A03201.Text).ToString
        strUpdate += ",A01601 = '" & cm.SanitizeSQL(A01601.Text) & "'"
        strUpdate += ",A03701 =  " & Decimal.Parse(A03701.Text).ToString
        strUpdate += ",A03801 =  " & Decimal.Parse(A03801.Text).ToString
        strUpdate += ",A01301 = '" & cm.SanitizeSQL(A01301.Text) & "'"
        strUpdate += ",A03401 =  " & Decimal.Parse(A03401.Text).ToString
        strUpdate += ",A03501 =  " & Decimal.Parse(A03501.Text).ToString
        strUpdate += ",A01901 = '" & cm.SanitizeSQL(A01901.Text) & "'"
        strUpdate += ",A03901 =  " & Decimal.Parse(A03901.Text).ToString
        strUpdate += ",A04001 =  " & Decimal.Parse(A04001.Text).ToString

        strUpdate += ",A01002 = '" & cm.SanitizeSQL(A01002.Text) & "'"
        strUpdate += ",A03102 =  " & Decimal.Parse(A03102.Text).ToString
        strUpdate += ",A03202 =  " & Decimal.Parse(A03202.Text).ToString
        strUpdate += ",A01602 = '" & cm.SanitizeSQL(A01602.Text) & "'"
        strUpdate += ",A03702 =  " & Decimal.Parse(A03702.Text).ToString
        strUpdate += ",A03802 =  " & Decimal.Parse(A03802.Text).ToString
        strUpdate += ",A01302 = '" & cm.SanitizeSQL(A01302.Text) & "'"
        strUpdate += ",A03402 =  " & Decimal.Parse(A03402.Text).ToString
        strUpdate += ",A03502 =  " & Decimal.Parse(A03502.Text).ToString
        strUpdate += ",A01902 = '" & cm.SanitizeSQL(A01902.Text) & "'"
        strUpdate += ",A03902 =  " & Decimal.Parse(A03902.Text).ToString
        strUpdate += ",A04002 =  " & Decimal.Parse(A04002.Text).ToString

        strUpdate += ",A01003 = '" & cm.SanitizeSQL(A01003.Text) & "'"
        strUpdate += ",A03103 =  " & Decimal.Parse(A03103.Text).ToString
        strUpdate += ",A03203 =  " & Decimal.Parse(A03203.Text).ToString
        strUpdate += ",A01603 = '" & cm.SanitizeSQL(A01603.Text) & "'"
        strUpdate += ",A03703 =  " & Decimal.Parse(A03703.Text).ToString
        strUpdate += ",A03803 =  " & Decimal.Parse(A03803.Text).ToString
        strUpdate += ",A01303 = '" & cm.SanitizeSQL(A01303.Text) & "'"
        strUpdate += ",A03403 =  " & Decimal.Parse(A03403.Text).ToString
        strUpdate += ",A03503 =  " & Decimal.Parse(A03503.Text).ToString
        strUpdate += ",A01903 = '" & cm.SanitizeSQL(A01903.Text) & "'"
        strUpdate += ",A03903 =  " & Decimal.Parse(A03903.Text).ToString
        strUpdate += ",A04003 =  " & Decimal.Parse(A04003.Text).ToString

        strUpdate += ",A01004 = '" & cm.SanitizeSQL(A01004.Text) & "'"
        strUpdate += ",A03104 =  " & Decimal.Parse(A03104.Text).ToString
        strUpdate += ",A03204 =  " & Decimal.Parse(A03204.Text).ToString
        strUpdate += ",A01604 = '" & cm.SanitizeSQL(A01604.Text) & "'"
        strUpdate += ",A03704 =  " & Decimal.Parse(A03704.Text).ToString
        strUpdate += ",A03804 =  " & Decimal.Parse(A03804.Text).ToString
        strUpdate += ",A01304 = '" & cm.SanitizeSQL(A01304.Text) & "'"
        strUpdate += ",A03404 =  " & Decimal.Parse(A03404.Text).ToString
        strUpdate += ",A03504 =  " & Decimal.Parse(A03504.Text).ToString
        strUpdate += ",A01904 = '" & cm.SanitizeSQL(A01904.Text) & "'"
        strUpdate += ",A03904 =  " & Decimal.Parse(A03904.Text).ToString
        strUpdate += ",A04004 =  " & Decimal.Parse(A04004.Text).ToString

        strUpdate += ",A041 =  " & Decimal.Parse(A041.Text).ToString
        strUpdate += ",A042 =  " & Decimal.Parse(A042.Text).ToString
        strUpdate += ",A047 =  " & Decimal.Parse(A047.Text).ToString
        strUpdate += ",A048 =  " & Decimal.Parse(A048.Text).ToString
        strUpdate += ",A044 =  " & Decimal.Parse(A044.Text).ToString
        strUpdate += ",A045 =  " & Decimal.Parse(A045.Text).ToString
        strUpdate += ",A049 =  " & Decimal.Parse(A049.Text).ToString
        strUpdate += ",A050 =  " & Decimal.Parse(A050.Text).ToString

        strUpdate += ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        strUpdate += ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        strUpdate += ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' The row receives this request's new stamp while the where clause below demands the
        ' previous one, which is how a concurrent change is detected.
        strUpdate += ",UPDCHK = '" & gupdchk(0) & "'"

        strUpdate += "  where 年度 =  '" & gﾈﾝﾄﾞ & "'"
        strUpdate += "  and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        strUpdate += "  and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        strUpdate += " AND UPDCHK = '" & gupdchk(1) & "';"

        Return strUpdate
    End Function


    ''' <summary>
    ''' The order matters: update, ClsKousin processing and re-read all share one connection and
    ''' transaction, so a failure in any of them rolls back all three. Only after the commit is the
    ''' back button's prompt cleared and the success alert queued.
    ''' </summary>
    Protected Sub 登録ボタン_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 登録ボタン.Click
        Dim db_appl As New OdbcDbIf
        Dim updcheck(8) As String
        Dim ThisMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod

        If Gamen_Check() = False Then
            Exit Sub
        End If

        ' Keeps the stamps as they were before this attempt so the catch block can restore them
        ' after a rollback.
        Array.Copy(gupdchk, updcheck, 9)
        Try
            '接続処理
            db_appl.Connect("kokuho", "kokuho", "kokuho", -1)

            'BeginTransaction
            db_appl.BeginTransaction()

            'データ更新
            Data_Update(db_appl)

            ' ClsKousin gets the same connection, so its work joins this transaction and is
            ' committed or rolled back together with the update.
            Dim ClsObj As New ClsKousin(db_appl)
            With ClsObj
                .gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                .gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                .gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                .基025F1更(0)
            End With

            ' Re-reading inside the transaction refreshes the screen and stores the row's current
            ' UPDCHK in slot 1, reflecting the row after the update and the ClsKousin call.
            Call Data_Set(db_appl)

            'コミット
            db_appl.CommitTransaction()
            戻るボタン.OnClientClick = ""

            ' A message passed to JMsgBox after an earlier one in the same request is not shown,
            ' because each alert is registered under the same key.
            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch ex As Exception
            ' After the rollback, the row still holds its old stamp, so slot 1 goes back to the
            ' saved value and slot 0 is emptied. A retry then compares against the stamp the row
            ' really has.
            Array.Copy(updcheck, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            db_appl.RollbackTransaction()
            Dim IPAddress = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim UserAgent = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, IPAddress, UserAgent, Me.guserid,
                                "基025F1画", ThisMethod.Name, ex.Source(), ex.Message))
            JMsgBox(ThisMethod.Name, ex.Message)
        Finally
            ' Disconnect runs on both the success and failure paths, after the commit or rollback.
            db_appl.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the specification PDF for the year in a new window. A year YYYY opens
    ''' PDF/K020501F_YYYY.pdf.
    ''' </summary>
    Protected Sub 仕様ボタン_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 仕様ボタン.Click

        Window_Open("PDF/K020501F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub

    ''' <summary>
    ''' OnClientClick is stored in view state, so an empty value here means either a successful
    ''' registration earlier in this page's life or a locked screen. The locked case has already
    ''' redirected by that point.
    ''' </summary>
    Protected Sub 戻るボタン_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 戻るボタン.Click

        ' Response.Redirect ends the request, so a locked screen never reaches the log entries
        ' below.
        If pm.gLock = 1 Then
            'メニューを再表示
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' After a registration, ClsKan.基S画 is called with fixed extra arguments and a normal log
        ' entry is written. Otherwise the log entry records the exit as a cancellation.
        If 戻るボタン.OnClientClick = "" Then
            Dim kan As New ClsKan
            kan.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－５号附表（その１））", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－５号附表（その１））（キャンセル）", "")
        End If

        'メニューを再表示
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    ''' <summary>
    ''' Each call registers its script under a random key from 0 to 99998, padded to five digits, so
    ''' two windows opened in one request do not share a key. A key already registered for the page
    ''' type would be ignored.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim r1 As New Random
        Dim RndKey As Integer

        RndKey = r1.Next(99999)
        ' pTitle is used as the window name, so a second call with the same title reuses the same
        ' browser window.
        Dim scriptText As String = "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>"
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & RndKey.ToString("00000"), scriptText)

    End Sub

    ''' <summary>
    ''' Shows an alert with pMsg1 and pMsg2 on separate lines when the page loads in the browser.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim scriptText As String

        ' Line breaks and both quote characters are removed from the message text so it cannot end
        ' the JavaScript string literal early; for example, an exception message containing an
        ' apostrophe would otherwise break the script.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        scriptText = "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>"
        ' The fixed key "Mess1" means only the first alert registered during a request is
        ' rendered, and any later call in the same request is ignored.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", scriptText)

    End Sub
End Class
