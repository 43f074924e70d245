' Shows and saves one record of the 様式24HF1N table for the year, prefecture and insurer held in
' the session's Param_Struct. Page_Load copies those keys into fields, sets up the text boxes on
' the first request, and fills them through Data_Set, Sql_Select_Set and Gamen_Set. 登録ボタン_Click
' writes the edited values in one transaction: Data_Update, then ClsKousin.基025F1続更, then a
' re-read, then commit. The gupdchk array, kept in Session("UpdChk"), carries the UPDCHK stamp
' between requests, so an update matches only the row version that was last read.
Imports System.Data
Imports System.Data.Odbc

Public Class 基025F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are reloaded from Session("Param") on every request in Page_Load, so they hold
    ''' no state of their own between postbacks.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gikbn1, gikbn2, gikbn3 As Integer
    Dim gskbn1, gskbn2, gskbn3 As String
    ''' <summary>
    ''' Built in Page_Load but not read by any other method in this class.
    ''' </summary>
    Dim gchkkey As String
    ''' <summary>
    ''' Shared UPDCHK state, restored from the session each request. Index 1 holds the stamp last
    ''' read from the row, and index 0 holds the new stamp being written. Only those two slots are
    ''' used here, but all nine slots are copied in 登録ボタン_Click.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}

    ''' <summary>
    ''' Shared helper used for lookups, wareki conversion, SQL escaping and log writing.
    ''' </summary>
    Dim cm As New ClsCommon

    ''' <summary>
    ''' Filled from Session("Param") in Page_Load. 戻るボタン_Click reads gLock from it again later.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    ''' <summary>
    ''' Runs on every request. The key fields and gupdchk are refreshed each time, but control setup
    ''' and the database read happen only on the first GET.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing Param means the session has expired. Response.Redirect ends the request by
        ' default, so none of the lines below run without a session.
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

        ' The key is 17 characters. For example, prefecture 5, insurer 12 and div 1 add "05",
        ' "012" and "01" after the 4-digit year and 6-digit year-month.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        '更新チェック用キー設定（年度(4)+月(6)+都道府県(2)+保険者(3)+分割(2)）

        If Not Session("UpdChk") Is Nothing Then
            ' Restores the stamps that Gamen_Set or Data_Update saved on an earlier request.
            ' Without this, the array would start as nine empty strings.
            gupdchk = CType(Session("UpdChk"), Global.System.String())
        End If
        ' The settings below are kept in ViewState, so they only need to be made once.
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' A locked record hides the save button and drops the confirm prompt. 戻るボタン_Click then
            ' redirects before any logging runs.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            ' NENDO stays hidden but still carries the year text set below.
            NENDO.Visible = False

            'Focus設定用 
            A01001.ReadOnly = True
            A03101.ReadOnly = True
            A03201.ReadOnly = True
            A01601.ReadOnly = True
            A03701.ReadOnly = True
            A03801.ReadOnly = True
            A01301.ReadOnly = True
            A03401.ReadOnly = True
            A03501.ReadOnly = True
            A01901.ReadOnly = True
            A03901.ReadOnly = True
            A04001.ReadOnly = True
            A01002.ReadOnly = True
            A03102.ReadOnly = True
            A03202.ReadOnly = True
            A01602.ReadOnly = True
            A03702.ReadOnly = True
            A03802.ReadOnly = True
            A01302.ReadOnly = True
            A03402.ReadOnly = True
            A03502.ReadOnly = True
            A01902.ReadOnly = True
            A03902.ReadOnly = True
            A04002.ReadOnly = True
            A01003.ReadOnly = True
            A03103.ReadOnly = True
            A03203.ReadOnly = True
            A01603.ReadOnly = True
            A03703.ReadOnly = True
            A03803.ReadOnly = True
            A01303.ReadOnly = True
            A03403.ReadOnly = True
            A03503.ReadOnly = True
            A01903.ReadOnly = True
            A03903.ReadOnly = True
            A04003.ReadOnly = True
            A01004.ReadOnly = True
            A03104.ReadOnly = True
            A03204.ReadOnly = True
            A01604.ReadOnly = True
            A03704.ReadOnly = True
            A03804.ReadOnly = True
            A01304.ReadOnly = True
            A03404.ReadOnly = True
            A03504.ReadOnly = True
            A01904.ReadOnly = True
            A03904.ReadOnly = True
            A04004.ReadOnly = True

            ' These eight totals are read-only as well. The user cannot type into them, but their
            ' values are still posted back and parsed in Sql_Update_Set_01.
            A041.ReadOnly = True
            A042.ReadOnly = True
            A047.ReadOnly = True
            A048.ReadOnly = True
            A044.ReadOnly = True
            A045.ReadOnly = True
            A049.ReadOnly = True
            A050.ReadOnly = True

            '全てのテキストフォーカス時の文字列全選択設定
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

            ' The heading is made from the wareki form of the year returned by cm.GetWareki.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(保険者支援分･不均一賦課)"

            ' Codes are zero-padded, so prefecture 5 shows as "05" and insurer 12 as "012". The
            ' padded text goes into the Refer filter; a numeric column compares it as a number.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
            ' Data_Set runs after TCD and HCD are set, so Gamen_Set can overwrite them with the
            ' stored codes when a row exists.
            Call Data_Set()

            Dim ctl As Object
            Dim cChild As Object
            ' Gives focus to the first visible, editable TextBox found one level below each
            ' top-level page control. Every box set up above is read-only, so those boxes are
            ' skipped.
            For Each ctl In Me.Page.Controls
                For Each cChild In ctl.Controls
                    If cChild.GetType.ToString = "System.Web.UI.WebControls.TextBox" AndAlso _
                       (cChild.Visible = True And _
                       cChild.ReadOnly = False) Then
                        cChild.Focus()
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' This overload owns its connection and is used for the first display. A failure is shown as
    ''' an alert and gives False. It is not rethrown.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Dim odr As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim db As New OdbcDbIf
        ' The function result stays False unless the whole read completes.
        Data_Set = False

        strSQL = Sql_Select_Set()

        Try
            db.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)
            odr = db.ExecuteSql2(strSQL, -1)

            ' The query is filtered on year, prefecture and insurer, and only the first row is
            ' used. When there is no row, the controls keep their markup values and gupdchk is
            ' left unchanged.
            If odr.HasRows() Then
                odr.Read()
                Call Gamen_Set(odr)
            End If
            db.Disconnect()
            odr.Dispose()
            Data_Set = True

        Catch ex As Exception
            ' The reader may still be Nothing if ExecuteSql2 itself failed.
            If odr IsNot Nothing Then odr.Dispose()
            db.Disconnect()
            Call JMsgBox("Data_Set", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' This overload runs on the caller's connection and transaction. It logs and rethrows, so
    ''' 登録ボタン_Click can roll back the whole save.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean

        Dim odr As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Data_Set = False
        ' The method name is captured for the error log line.
        Dim jspst As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        strSQL = Sql_Select_Set()

        Try
            odr = db.ExecuteSql2(strSQL, -1)

            If odr.HasRows() Then
                odr.Read()
                Call Gamen_Set(odr)
            End If
            odr.Dispose()
            Data_Set = True
        Catch ex As Exception
            Dim clientip As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim userBrows As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, clientip, userBrows, guserid, "基025F1続画", jspst, ex.Source, ex.Message))
            ' Rethrowing sends control to the caller's Catch, which rolls back the transaction and
            ' restores gupdchk.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Writes the screen values with an optimistic check. The UPDATE matches only when the stored
    ''' UPDCHK still equals gupdchk(1). On success, the new stamp in gupdchk(0) becomes the expected
    ''' stamp.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim strSql As String = ""
        Data_Update = False
        Dim jspst As String '更新処理確認エラー文字保存
        Dim wTime As DateTime
        jspst = System.Reflection.MethodBase.GetCurrentMethod.Name

        wTime = DateTime.Now
        ' The stamp is the 19-character "yyyy/MM/dd HH:mm:ss" form plus the milliseconds. A value
        ' of 457 makes 22 characters, and the cut to 20 keeps only "4". A value of 5 gives exactly
        ' 20 characters. Both slots are strings, so the check is a text compare.
        gupdchk(0) = wTime.ToString("yyyy/MM/dd HH:mm:ss") & wTime.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            strSql = Sql_Update_Set_01()
            ' ExecuteSql5 returning 0 is taken to mean that another user changed the row since it
            ' was read. The exception makes the caller roll back and show this message.
            If db.ExecuteSql5(strSql, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' The session is updated only after the UPDATE succeeds. The caller's Catch puts the
            ' old values back if a later step fails.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk
            Data_Update = True

        Catch ex As Exception
            Dim clientip As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim userBrows As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, clientip, userBrows, guserid, "基025F1続画", jspst, ex.Source, ex.Message))
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds the single-row SELECT. Every column is aliased with a tb1_ prefix, and Gamen_Set
    ''' reads the row by those alias names.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim buf As String = ""

        buf = "select "
        buf &= " tb1.年度 as tb1_年度"
        buf &= ",tb1.都道府県番号 as tb1_都道府県番号"
        buf &= ",tb1.保険者番号 as tb1_保険者番号"
        buf &= ",tb1.A01001 as tb1_A01001"
        buf &= ",tb1.A03101 as tb1_A03101"
        buf &= ",tb1.A03201 as tb1_A03201"
        buf &= ",tb1.A01601 as tb1_A01601"
        buf &= ",tb1.A03701 as tb1_A03701"
        buf &= ",tb1.A03801 as tb1_A03801"
        buf &= ",tb1.A01301 as tb1_A01301"
        buf &= ",tb1.A03401 as tb1_A03401"
        buf &= ",tb1.A03501 as tb1_A03501"
        buf &= ",tb1.A01901 as tb1_A01901"
        buf &= ",tb1.A03901 as tb1_A03901"
        buf &= ",tb1.A04001 as tb1_A04001"
        buf &= ",tb1.A01002 as tb1_A01002"
        buf &= ",tb1.A03102 as tb1_A03102"
        buf &= ",tb1.A03202 as tb1_A03202"
        buf &= ",tb1.A01602 as tb1_A01602"
        buf &= ",tb1.A03702 as tb1_A03702"
        buf &= ",tb1.A03802 as tb1_A03802"
        buf &= ",tb1.A01302 as tb1_A01302"
        buf &= ",tb1.A03402 as tb1_A03402"
        buf &= ",tb1.A03502 as tb1_A03502"
        buf &= ",tb1.A01902 as tb1_A01902"
        buf &= ",tb1.A03902 as tb1_A03902"
        buf &= ",tb1.A04002 as tb1_A04002"
        buf &= ",tb1.A01003 as tb1_A01003"
        buf &= ",tb1.A03103 as tb1_A03103"
        buf &= ",tb1.A03203 as tb1_A03203"
        buf &= ",tb1.A01603 as tb1_A01603"
        buf &= ",tb1.A03703 as tb1_A03703"
        buf &= ",tb1.A03803 as tb1_A03803"
        buf &= ",tb1.A01303 as tb1_A01303"
        buf &= ",tb1.A03403 as tb1_A03403"
        buf &= ",tb1.A03503 as tb1_A03503"
        buf &= ",tb1.A01903 as tb1_A01903"
        buf &= ",tb1.A03903 as tb1_A03903"
        buf &= ",tb1.A04003 as tb1_A04003"
        buf &= ",tb1.A01004 as tb1_A01004"
        buf &= ",tb1.A03104 as tb1_A03104"
        buf &= ",tb1.A03204 as tb1_A03204"
        buf &= ",tb1.A01604 as tb1_A01604"
        buf &= ",tb1.A03704 as tb1_A03704"
        buf &= ",tb1.A03804 as tb1_A03804"
        buf &= ",tb1.A01304 as tb1_A01304"
        buf &= ",tb1.A03404 as tb1_A03404"
        buf &= ",tb1.A03504 as tb1_A03504"
        buf &= ",tb1.A01904 as tb1_A01904"
        buf &= ",tb1.A03904 as tb1_A03904"
        buf &= ",tb1.A04004 as tb1_A04004"
        buf &= ",tb1.A041 as tb1_A041"
        buf &= ",tb1.A042 as tb1_A042"
        buf &= ",tb1.A047 as tb1_A047"
        buf &= ",tb1.A048 as tb1_A048"
        buf &= ",tb1.A044 as tb1_A044"
        buf &= ",tb1.A045 as tb1_A045"
        buf &= ",tb1.A049 as tb1_A049"
        buf &= ",tb1.A050 as tb1_A050"
        buf &= ",tb1.省令8条 as tb1_省令8条"
        buf &= ",tb1.UPDCHK as tb1_UPDCHK"
        buf &= " from 様式24HF1N as tb1"
        ' The year Date is joined into the text inside quotes, while the two codes are joined as
        ' bare numbers.
        buf &= " " & " where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "'"
        buf &= " " & " and " & " tb1.都道府県番号 = " & " " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        buf &= " " & " and " & " tb1.保険者番号 = " & " " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        buf &= ";"

        Return buf
    End Function

    ''' <summary>
    ''' Copies one row into the controls. Text columns become "" when null. Numeric columns are
    ''' shown with thousands separators and become "0" when null. It also stores the row's UPDCHK as
    ''' the expected stamp.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean
        ' IIf evaluates both of its value arguments, so Rd(...) is read twice. Only the chosen
        ' value is assigned.
        A01001.Text = IIf(Not IsDBNull(Rd("tb1_A01001")), Rd("tb1_A01001"), "")
        ' The custom format groups by thousands. For example, 1234567 shows as "1,234,567" and 0
        ' shows as "0", because of the final 0 placeholder.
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

        ' The stored codes are padded the same way Page_Load pads them, for example 5 becomes
        ' "05".
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")

        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")

        ' Clears any pending stamp. After a fresh read, only gupdchk(1) matters for the next
        ' update.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")
        Session("UpdChk") = gupdchk
        Return True
    End Function

    ''' <summary>
    ''' Gates registration. 登録ボタン_Click opens a connection only when this returns True. A False
    ''' result shows an alert and focuses obj.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        Dim in_chk As Integer = 0
        Dim obj As TextBox = Nothing
        If in_chk <> 0 Then
            Call JMsgBox("データチェック", "入力内容を確認して下さい。")
            obj.Focus()
            Gamen_Check = False
        Else
            Gamen_Check = True
        End If
    End Function

    ''' <summary>
    ''' Builds the UPDATE from the current control text. Text columns go through cm.SanitizeSQL
    ''' inside quotes, and numeric columns are reparsed with Decimal.Parse.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim buf As String
        buf = "UPDATE 様式24HF1N SET "
        ' Text fields are written as quoted strings after cm.SanitizeSQL.
        buf &= " A01001 = " & "'" & cm.SanitizeSQL(A01001.Text) & "'"
        ' Decimal.Parse accepts the grouped display format, so "1,234,567" is written as 1234567.
        ' Empty or non-numeric text throws a FormatException, and the save rolls back.
        buf &= ",A03101 =  " & Decimal.Parse(A03101.Text).ToString
        buf &= ",A03201 =  " & Decimal.Parse(A03201.Text).ToString
        buf &= ",A01601 = " & "'" & cm.SanitizeSQL(A01601.Text) & "'"
        buf &= ",A03701 =  " & Decimal.Parse(A03701.Text).ToString
        buf &= ",A03801 =  " & Decimal.Parse(A03801.Text).ToString
        buf &= ",A01301 = " & "'" & cm.SanitizeSQL(A01301.Text) & "'"
        buf &= ",A03401 =  " & Decimal.Parse(A03401.Text).ToString
        buf &= ",A03501 =  " & Decimal.Parse(A03501.Text).ToString
        buf &= ",A01901 = " & "'" & cm.SanitizeSQL(A01901.Text) & "'"
        buf &= ",A03901 =  " & Decimal.Parse(A03901.Text).ToString
        buf &= ",A04001 =  " & Decimal.Parse(A04001.Text).ToString
        buf &= ",A01002 = " & "'" & cm.SanitizeSQL(A01002.Text) & "'"
        buf &= ",A03102 =  " & Decimal.Parse(A03102.Text).ToString
        buf &= ",A03202 =  " & Decimal.Parse(A03202.Text).ToString
        buf &= ",A01602 = " & "'" & cm.SanitizeSQL(A01602.Text) & "'"
        buf &= ",A03702 =  " & Decimal.Parse(A03702.Text).ToString
        buf &= ",A03802 =  " & Decimal.Parse(A03802.Text).ToString
        buf &= ",A01302 = " & "'" & cm.SanitizeSQL(A01302.Text) & "'"
        buf &= ",A03402 =  " & Decimal.Parse(A03402.Text).ToString
        buf &= ",A03502 =  " & Decimal.Parse(A03502.Text).ToString
        buf &= ",A01902 = " & "'" & cm.SanitizeSQL(A01902.Text) & "'"
        buf &= ",A03902 =  " & Decimal.Parse(A03902.Text).ToString
        buf &= ",A04002 =  " & Decimal.Parse(A04002.Text).ToString
        buf &= ",A01003 = " & "'" & cm.SanitizeSQL(A01003.Text) & "'"
        buf &= ",A03103 =  " & Decimal.Parse(A03103.Text).ToString
        buf &= ",A03203 =  " & Decimal.Parse(A03203.Text).ToString
        buf &= ",A01603 = " & "'" & cm.SanitizeSQL(A01603.Text) & "'"
        buf &= ",A03703 =  " & Decimal.Parse(A03703.Text).ToString
        buf &= ",A03803 =  " & Decimal.Parse(A03803.Text).ToString
        buf &= ",A01303 = " & "'" & cm.SanitizeSQL(A01303.Text) & "'"
        buf &= ",A03403 =  " & Decimal.Parse(A03403.Text).ToString
        buf &= ",A03503 =  " & Decimal.Parse(A03503.Text).ToString
        buf &= ",A01903 = " & "'" & cm.SanitizeSQL(A01903.Text) & "'"
        buf &= ",A03903 =  " & Decimal.Parse(A03903.Text).ToString
        buf &= ",A04003 =  " & Decimal.Parse(A04003.Text).ToString
        buf &= ",A01004 = " & "'" & cm.SanitizeSQL(A01004.Text) & "'"
        buf &= ",A03104 =  " & Decimal.Parse(A03104.Text).ToString
        buf &= ",A03204 =  " & Decimal.Parse(A03204.Text).ToString
        buf &= ",A01604 = " & "'" & cm.SanitizeSQL(A01604.Text) & "'"
        buf &= ",A03704 =  " & Decimal.Parse(A03704.Text).ToString
        buf &= ",A03804 =  " & Decimal.Parse(A03804.Text).ToString
        buf &= ",A01304 = " & "'" & cm.SanitizeSQL(A01304.Text) & "'"
        buf &= ",A03404 =  " & Decimal.Parse(A03404.Text).ToString
        buf &= ",A03504 =  " & Decimal.Parse(A03504.Text).ToString
        buf &= ",A01904 = " & "'" & cm.SanitizeSQL(A01904.Text) & "'"
        buf &= ",A03904 =  " & Decimal.Parse(A03904.Text).ToString
        buf &= ",A04004 =  " & Decimal.Parse(A04004.Text).ToString
        buf &= ",A041 =  " & Decimal.Parse(A041.Text).ToString
        buf &= ",A042 =  " & Decimal.Parse(A042.Text).ToString
        buf &= ",A047 =  " & Decimal.Parse(A047.Text).ToString
        buf &= ",A048 =  " & Decimal.Parse(A048.Text).ToString
        buf &= ",A044 =  " & Decimal.Parse(A044.Text).ToString
        buf &= ",A045 =  " & Decimal.Parse(A045.Text).ToString
        buf &= ",A049 =  " & Decimal.Parse(A049.Text).ToString
        buf &= ",A050 =  " & Decimal.Parse(A050.Text).ToString
        ' The codes are written back from the padded text, so "05" becomes 5. The WHERE clause
        ' below still uses the session values.
        buf &= ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        buf &= ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString

        buf &= ",省令8条 = " & "'" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' Stores the new stamp made in Data_Update, so this function must be called after
        ' gupdchk(0) is set.
        buf &= ",UPDCHK = " & "'" & gupdchk(0) & "'"
        buf &= " " & " where 年度 = " & " '" & gﾈﾝﾄﾞ & "'"
        buf &= " " & " and " & " 都道府県番号 = " & " " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        buf &= " " & " and " & " 保険者番号 = " & " " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' This clause is the concurrency guard. The row is matched only if it still carries the
        ' stamp read by Gamen_Set or left by the last successful update.
        buf &= " AND UPDCHK = " & "'" & gupdchk(1) & "';"
        Sql_Update_Set_01 = buf
    End Function

    ''' <summary>
    ''' Runs the save. Each step shares one transaction, and any exception rolls everything back and
    ''' restores the stamps as they were before the click.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        Dim db As New OdbcDbIf
        Dim wkupd(8) As String
        Dim jspst As String
        jspst = System.Reflection.MethodBase.GetCurrentMethod.Name

        If Gamen_Check() Then
            ' Keeps a copy of all nine slots so the Catch can undo the changes made by
            ' Data_Update.
            Array.Copy(gupdchk, wkupd, 9)
            Try
                db.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)
                ' The transaction covers the row update, the ClsKousin recalculation and the
                ' re-read.
                db.BeginTransaction()

                ' Throws on a stamp mismatch or a parse error. This skips the steps below and goes
                ' straight to the Catch.
                Call Data_Update(db)

                '更新処理関数呼び出し 
                Dim csKse As New ClsKousin(db)
                ' ClsKousin shares this connection and transaction, and it is given the same year,
                ' prefecture and insurer keys as the row just written.
                csKse.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                csKse.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                csKse.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                csKse.基025F1続更(0)

                ' The re-read inside the transaction shows any values changed by 基025F1続更. It also
                ' resets gupdchk(1) to the stored UPDCHK.
                Data_Set(db)
                db.CommitTransaction()
                戻るボタン.OnClientClick = "" '更新時に抹消
                Call JMsgBox("データ登録", "入力したデータを登録しました。")
                戻るボタン.Focus() 'フォーカス設定
            Catch ex As Exception
                ' Puts back the stamps from before the click and clears the pending one, so a
                ' retry compares against the last stamp that was actually committed.
                Array.Copy(wkupd, gupdchk, 9)
                gupdchk(0) = String.Empty
                Session("UpdChk") = gupdchk

                ' This undoes the row update and any ClsKousin changes made before the failure.
                db.RollbackTransaction()
                Dim clientip As String = System.Web.HttpContext.Current.Request.UserHostAddress
                Dim userBrows As String = Request.Browser.Browser + Request.Browser.Version
                cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, clientip, userBrows, guserid, "基025F1続画", jspst, ex.Source, ex.Message))
                Call JMsgBox(jspst, ex.Message)
            Finally
                ' The connection is closed on both success and failure.
                db.Disconnect()
            End Try
        End If
    End Sub

    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' The PDF name depends on the year. For example, a year of 2020 opens
        ' PDF/K020501FN_2020.pdf.
        Call Window_Open("PDF/K020501FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub

    ''' <summary>
    ''' Leaves the page. When gLock is 1 it redirects at once; otherwise it writes a display or
    ''' cancel log before redirecting.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        ' Response.Redirect ends the request, so a locked page never reaches the logging below.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If
        ' An empty OnClientClick means either a successful save on this page or a locked page.
        ' Only that case runs 基S画 and writes the normal log line; otherwise the cancel variant is
        ' logged.
        If 戻るボタン.OnClientClick = "" Then
            '画面表示ログ出力
            Dim cls_gb As New ClsKan
            cls_gb.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－５号附表（その１）続き）", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－５号附表（その１）続き）（キャンセル）", "")
        End If
        ' An empty gmenu falls back to the default menu page. Otherwise the stored return address
        ' is used.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub
    ''' <summary>
    ''' Opens the file in a new browser window by way of a startup script, using a fixed size and
    ''' position.
    ''' </summary>
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        Dim rnd As New Random()
        ' The random suffix gives each call a different script key, from 00000 to 99998, so a
        ' second registration in the same request is not dropped as a duplicate key.
        Dim num As Integer = rnd.Next(99999)
        '表示倍率は100%とする（JavaＳｃｒｉｐｔでwindow.open()しているため）
        Me.ClientScript.RegisterStartupScript(Me.GetType(), "Key" + num.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    ''' <summary>
    ''' Shows pMsg1 and pMsg2 in one alert, with "\n" between them.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Carriage returns, line feeds and both quote characters are removed, so an exception
        ' message cannot end the JavaScript string literal early. pMsg1 is not filtered.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")

        ' The key is always "Mess1", so only the first JMsgBox call in a request is output, and
        ' later calls in that request are ignored.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub
End Class
