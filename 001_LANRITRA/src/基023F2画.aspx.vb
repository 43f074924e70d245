''' <summary>
''' Entry screen for one row of 様式23HF02, keyed by fiscal year, prefecture and insurer. It loads
''' and formats the amounts, runs the checks and prints errors, and saves under an UPDCHK stamp
''' guard.
''' </summary>
Public Class 基023F2画
    Inherits System.Web.UI.Page

    ''変数設定
    Dim guserid As String
    ''' <summary>
    ''' These key values are copied from the session's Param_Struct on every request. The year,
    ''' prefecture and insurer choose the single 様式23HF02 row that is read and written.
    ''' </summary>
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
    ''' Holds the stamp pair for the update guard. Element 0 is the new stamp written by a save, and
    ''' element 1 is the stamp last read from the row, which a save must match. The array lives in
    ''' Session("UpdChk") between requests, and only elements 0 and 1 are used here.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}

    Dim cm As New ClsCommon

    ''----------------

    Dim pm As New ClsCommon.Param_Struct

    ' ページロード時
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without Param the session has expired. Response.Redirect ends the request, so the code
        ' below never runs with an empty pm.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ''ログインID専用処理 20171013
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
        ' Joins the year of 年度, the year and month of 年月, the two-digit prefecture, the
        ' three-digit insurer and the two-digit division. For example, prefecture 7, insurer 45
        ' and division 1 end the key in "0704501".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        ' A stored pair replaces the initial empty one. A postback therefore keeps the stamp read
        ' on first load or set by the last save.
        If Not Session("UpdChk") Is Nothing Then gupdchk = Session("UpdChk")

        ' Setup and loading run only on the first request. On postbacks the boxes keep their
        ' posted text, and the row is not reread.
        If Not IsPostBack Then
            '戻るボタン押下時の確認
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            'NO.305 2019/11/18 読取専用は入力不可
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            'テキストボックス入力可否（条件はソースを参照）
            NENDO.Visible = False
            ' These boxes are shown but not edited. Their loaded text is still parsed into the
            ' UPDATE, so it must stay a number that Decimal.Parse accepts.
            H001.ReadOnly = True
            H056I.ReadOnly = True
            H057I.ReadOnly = True
            H058I.ReadOnly = True
            H059I.ReadOnly = True
            H060I.ReadOnly = True

            ' Selecting the whole text on focus lets a typed value replace the formatted number
            ' instead of being inserted into it.
            H001.Attributes.Add("onfocus", "this.select();")
            H05601.Attributes.Add("onfocus", "this.select();")
            H05701.Attributes.Add("onfocus", "this.select();")
            H05801.Attributes.Add("onfocus", "this.select();")
            H05901.Attributes.Add("onfocus", "this.select();")
            H06001.Attributes.Add("onfocus", "this.select();")

            H01001.Attributes.Add("onfocus", "this.select();")
            H05602.Attributes.Add("onfocus", "this.select();")
            H05702.Attributes.Add("onfocus", "this.select();")
            H05802.Attributes.Add("onfocus", "this.select();")
            H05902.Attributes.Add("onfocus", "this.select();")
            H06002.Attributes.Add("onfocus", "this.select();")

            H01002.Attributes.Add("onfocus", "this.select();")
            H05603.Attributes.Add("onfocus", "this.select();")
            H05703.Attributes.Add("onfocus", "this.select();")
            H05803.Attributes.Add("onfocus", "this.select();")
            H05903.Attributes.Add("onfocus", "this.select();")
            H06003.Attributes.Add("onfocus", "this.select();")

            H01003.Attributes.Add("onfocus", "this.select();")
            H05604.Attributes.Add("onfocus", "this.select();")
            H05704.Attributes.Add("onfocus", "this.select();")
            H05804.Attributes.Add("onfocus", "this.select();")
            H05904.Attributes.Add("onfocus", "this.select();")
            H06004.Attributes.Add("onfocus", "this.select();")

            H01004.Attributes.Add("onfocus", "this.select();")
            H056I.Attributes.Add("onfocus", "this.select();")
            H057I.Attributes.Add("onfocus", "this.select();")
            H058I.Attributes.Add("onfocus", "this.select();")
            H059I.Attributes.Add("onfocus", "this.select();")
            H060I.Attributes.Add("onfocus", "this.select();")


            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(介護分･不均一賦課)"
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The lookups use the padded codes, for example "TCD = 07". This happens before
            ' Data_Set may overwrite TCD and HCD from the row.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
            Call Data_Set()

            ' Focus goes to a visible, editable TextBox found among the page's top-level controls
            ' and their direct children; deeper boxes are not searched. Exit For leaves only the
            ' inner loop, so a later container can call Focus again.
            For Each ctl In Me.Page.Controls
                For Each a In ctl.Controls
                    If a.GetType.ToString = "System.Web.UI.WebControls.TextBox" Then
                        If a.Visible = True And a.ReadOnly = False Then
                            a.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    ' データセット開始
    Private Function Data_Set() As Boolean
        ' Runs on first load with its own connection. Only the first row is read. With no row, the
        ' boxes keep their markup text and gupdchk is not refreshed. On failure the error is shown
        ' as an alert and False is returned, and the page still renders.
        Dim dr As OdbcDataReader = Nothing
        Dim sSQL As String = ""
        Dim odbc As New OdbcDbIf
        Data_Set = False

        sSQL = Sql_Select_Set()
        Try
            '' 20181113 依頼NO.192修正対応
            '' DB接続文字列をPARAMから移送
            odbc.Connect("kokuho", "kokuho", "kokuho", -1)
            dr = odbc.ExecuteSql2(sSQL, -1)

            If dr.HasRows Then
                dr.Read()
                Call Gamen_Set(dr)
            End If

            odbc.Disconnect()
            dr.Dispose()
            Data_Set = True
        Catch oExcept As Exception
            If dr IsNot Nothing Then dr.Dispose()
            odbc.Disconnect()
            JMsgBox("Data_Set", oExcept.Message)
        End Try
    End Function

    ' データセット開始
    Private Function Data_Set(db As OdbcDbIf) As Boolean
        ' Runs after a save, on the caller's connection and inside its transaction, so it sees the
        ' row as just updated. Errors are logged and rethrown, so 登録ボタン_Click rolls back instead
        ' of committing.
        Dim dr As OdbcDataReader = Nothing
        Dim sSQL As String = ""
        Data_Set = False

        Dim method As String = GetCurrentMethod().Name()

        sSQL = Sql_Select_Set()
        Try
            dr = db.ExecuteSql2(sSQL, -1)

            If dr.HasRows Then
                dr.Read()
                Call Gamen_Set(dr)
            End If

            dr.Dispose()
            Data_Set = True
        Catch oExcept As Exception

            Dim userIP = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim userbrowser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(
                String.Format(cm.ErrorLogMessageFormat, userIP, userbrowser, guserid, "基023F2画", method, oExcept.Source, oExcept.Message))
            Throw oExcept
        End Try
    End Function

    Private Function Data_Update(db As OdbcDbIf) As Boolean
        Dim sSQL As String = ""
        Data_Update = False

        Dim method As String = GetCurrentMethod().Name()

        Dim dtNow As DateTime = DateTime.Now
        ' The time to the second is 19 characters, and the millisecond count is appended and then
        ' cut to 20 characters. So 123 ms keeps only "1", and 7 ms keeps "7". The stamp is only
        ' compared for equality, never read back as a time.
        gupdchk(0) = dtNow.ToString("yyyy/MM/dd HH:mm:ss") & dtNow.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)
        Try

            sSQL = Sql_Update_Set_01()
            ' Zero rows means the WHERE found no row carrying the stamp in gupdchk(1). Either
            ' another save changed UPDCHK since this page read it, or the row is gone. The
            ' exception reaches 登録ボタン_Click, which rolls back.
            If db.ExecuteSql5(sSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If
            ' After success the new stamp becomes the expected one, so a second save from this
            ' page matches the row it just wrote.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk
            Data_Update = True
        Catch oExcept As Exception

            Dim userIP = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim userbrowser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(
                String.Format(cm.ErrorLogMessageFormat, userIP, userbrowser, guserid, "基023F2画", method, oExcept.Source, oExcept.Message))
            Throw oExcept
        End Try
    End Function

    '入力チェック
    Private Function Data_Check() As Boolean
        Dim blnDataCheck As Boolean = False

        ' The check object gets only the page's key values; no screen text is passed to it. It
        ' runs the item check for this form, then the cross-item check.
        Dim chk As New ClsCheck
        chk.Open()
        chk.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        chk.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        chk.gﾈﾝｹﾞﾂ = Me.gﾈﾝｹﾞﾂ
        chk.gﾈﾝﾄﾞ = Me.gﾈﾝﾄﾞ
        chk.gdiv = Me.gdiv

        Dim oTB As TextBox = Nothing
        Try
            K001MK.Text = ""
            oTB = Nothing
            '' 項目単位チェック
            chk.ERRW削()
            chk.基023F2CHK(0)
            '' 項目間整合性チェック
            chk.ERR作(1)

            ' An error row with 正誤='×' marks K001MK with "ERR" and moves focus to H001. Otherwise
            ' K001MK stays empty.
            If chk.Exist(1, "K1F2001", "CHERR", "ERRCD", "正誤='×' ") Then K001MK.Text = "ERR" : If oTB Is Nothing Then oTB = H001

            If Not oTB Is Nothing Then oTB.Focus()   ' フォーカス移動

            ' gskbn1 = "K" is stored in the session Param before the print window opens. The
            ' window opens whether or not errors were found.
            pm.gskbn1 = "K"
            Session("Param") = pm
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")  ''20171128

            blnDataCheck = True
        Catch oExcept As Exception
            JMsgBox("Data_Check", oExcept.Message)
        Finally
            chk.Close()
        End Try
        Return blnDataCheck
    End Function

    '表示データ取得SQL
    Private Function Sql_Select_Set() As String
        ' gﾈﾝﾄﾞ enters the SQL through VB's default Date-to-String conversion. Sql_Update_Set_01
        ' does the same, so both statements address the same row as long as they run under the
        ' same culture.
        Dim sSQL As String = ""

        'データを表示するテーブル。
        sSQL = "select "
        'NO.60 2019/8/7 追加(START)
        sSQL = sSQL & " tb1.年度 as tb1_年度"
        sSQL = sSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        sSQL = sSQL & ",tb1.保険者番号 as tb1_保険者番号"
        'NO.60 2019/8/7 追加(END)

        'データ項目
        sSQL = sSQL & ",tb1.H01001 as tb1_H01001"
        sSQL = sSQL & ",tb1.H01002 as tb1_H01002"
        sSQL = sSQL & ",tb1.H01003 as tb1_H01003"
        sSQL = sSQL & ",tb1.H01004 as tb1_H01004"
        sSQL = sSQL & ",tb1.H05601 as tb1_H05601"
        sSQL = sSQL & ",tb1.H05602 as tb1_H05602"
        sSQL = sSQL & ",tb1.H05603 as tb1_H05603"
        sSQL = sSQL & ",tb1.H05604 as tb1_H05604"
        sSQL = sSQL & ",tb1.H05701 as tb1_H05701"
        sSQL = sSQL & ",tb1.H05702 as tb1_H05702"
        sSQL = sSQL & ",tb1.H05703 as tb1_H05703"
        sSQL = sSQL & ",tb1.H05704 as tb1_H05704"
        sSQL = sSQL & ",tb1.H05801 as tb1_H05801"
        sSQL = sSQL & ",tb1.H05802 as tb1_H05802"
        sSQL = sSQL & ",tb1.H05803 as tb1_H05803"
        sSQL = sSQL & ",tb1.H05804 as tb1_H05804"
        sSQL = sSQL & ",tb1.H05901 as tb1_H05901"
        sSQL = sSQL & ",tb1.H05902 as tb1_H05902"
        sSQL = sSQL & ",tb1.H05903 as tb1_H05903"
        sSQL = sSQL & ",tb1.H05904 as tb1_H05904"
        sSQL = sSQL & ",tb1.H06001 as tb1_H06001"
        sSQL = sSQL & ",tb1.H06002 as tb1_H06002"
        sSQL = sSQL & ",tb1.H06003 as tb1_H06003"
        sSQL = sSQL & ",tb1.H06004 as tb1_H06004"
        sSQL = sSQL & ",tb1.H001 as tb1_H001"
        sSQL = sSQL & ",tb1.H056I as tb1_H056I"
        sSQL = sSQL & ",tb1.H057I as tb1_H057I"
        sSQL = sSQL & ",tb1.H058I as tb1_H058I"
        sSQL = sSQL & ",tb1.H059I as tb1_H059I"
        sSQL = sSQL & ",tb1.H060I as tb1_H060I"
        sSQL = sSQL & ",tb1.省令8条 as tb1_省令8条"
        sSQL = sSQL & ",tb1.UPDCHK as tb1_UPDCHK"

        sSQL = sSQL & " from 様式23HF02 as tb1"

        sSQL = sSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
           & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
           & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        sSQL = sSQL & ";"

        Return sSQL
    End Function

    '表示設定Ｓub
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean
        ' Missing numbers show as "0" and missing text as empty. H001 uses "{0:0}", so 12.6 shows
        ' as "13". The other amounts use group separators, so 1234567 shows as "1,234,567" and 0
        ' as "0".
        H001.Text = IIf(Not IsDBNull(Rd("tb1_H001")), String.Format("{0:0}", Rd("tb1_H001")), "0")
        H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")), Rd("tb1_H01001"), "")
        H05601.Text = IIf(Not IsDBNull(Rd("tb1_H05601")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05601")), "0")
        H05701.Text = IIf(Not IsDBNull(Rd("tb1_H05701")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05701")), "0")
        H05801.Text = IIf(Not IsDBNull(Rd("tb1_H05801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05801")), "0")
        H05901.Text = IIf(Not IsDBNull(Rd("tb1_H05901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05901")), "0")
        H06001.Text = IIf(Not IsDBNull(Rd("tb1_H06001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H06001")), "0")
        H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")), Rd("tb1_H01002"), "")
        H05602.Text = IIf(Not IsDBNull(Rd("tb1_H05602")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05602")), "0")
        H05702.Text = IIf(Not IsDBNull(Rd("tb1_H05702")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05702")), "0")
        H05802.Text = IIf(Not IsDBNull(Rd("tb1_H05802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05802")), "0")
        H05902.Text = IIf(Not IsDBNull(Rd("tb1_H05902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05902")), "0")
        H06002.Text = IIf(Not IsDBNull(Rd("tb1_H06002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H06002")), "0")
        H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")), Rd("tb1_H01003"), "")
        H05603.Text = IIf(Not IsDBNull(Rd("tb1_H05603")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05603")), "0")
        H05703.Text = IIf(Not IsDBNull(Rd("tb1_H05703")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05703")), "0")
        H05803.Text = IIf(Not IsDBNull(Rd("tb1_H05803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05803")), "0")
        H05903.Text = IIf(Not IsDBNull(Rd("tb1_H05903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05903")), "0")
        H06003.Text = IIf(Not IsDBNull(Rd("tb1_H06003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H06003")), "0")
        H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")), Rd("tb1_H01004"), "")
        H05604.Text = IIf(Not IsDBNull(Rd("tb1_H05604")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05604")), "0")
        H05704.Text = IIf(Not IsDBNull(Rd("tb1_H05704")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05704")), "0")
        H05804.Text = IIf(Not IsDBNull(Rd("tb1_H05804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05804")), "0")
        H05904.Text = IIf(Not IsDBNull(Rd("tb1_H05904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H05904")), "0")
        H06004.Text = IIf(Not IsDBNull(Rd("tb1_H06004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H06004")), "0")
        H056I.Text = IIf(Not IsDBNull(Rd("tb1_H056I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H056I")), "0")
        H057I.Text = IIf(Not IsDBNull(Rd("tb1_H057I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H057I")), "0")
        H058I.Text = IIf(Not IsDBNull(Rd("tb1_H058I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H058I")), "0")
        H059I.Text = IIf(Not IsDBNull(Rd("tb1_H059I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H059I")), "0")
        H060I.Text = IIf(Not IsDBNull(Rd("tb1_H060I")), String.Format("{0:###,###,###,##0}", Rd("tb1_H060I")), "0")

        'NO.60 2019/8/7 追加(START)
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        'NO.60 2019/8/7 追加(END)

        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")


        ' Reading the row resets the guard: there is no new stamp yet, and the row's UPDCHK
        ' becomes the stamp a save must match. UPDCHK has no DBNull check, so a row without a
        ' stamp makes this assignment throw.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")
        Session("UpdChk") = gupdchk

        Return True
    End Function

    ''' <summary>
    ''' Cuts each note to its MaxLength and normalises each editable amount before saving.
    ''' Full-width input is narrowed first, so "１，２３４" becomes "1,234", parses, and is shown again
    ''' as "1,234". Text such as "abc" fails and becomes "0". Every failing box is zeroed, focus
    ''' goes to the first one in screen order, and the result is False.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        ''桁数チェック（上限のみ）は文字列カットで対応

        Gamen_Check = False
        Dim blnGamenCheck As Boolean = False
        Dim objTB As TextBox = Nothing

        H01001.Text = cm.StrCut(H01001.Text, H01001.MaxLength)
        H05601.Text = StrConv(H05601.Text, VbStrConv.Narrow)
        ' TryParse with NumberStyles.Any and the current culture accepts signs, group separators
        ' and decimals. CDec then reads the same text to produce the regrouped display.
        If Not (Decimal.TryParse(H05601.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05601.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05601
            End If
        Else
            H05601.Text = String.Format("{0:###,###,###,##0}", CDec(H05601.Text))
        End If
        H05701.Text = StrConv(H05701.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05701.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05701
            End If
        Else
            H05701.Text = String.Format("{0:###,###,###,##0}", CDec(H05701.Text))
        End If
        H05801.Text = StrConv(H05801.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05801.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05801
            End If
        Else
            H05801.Text = String.Format("{0:###,###,###,##0}", CDec(H05801.Text))
        End If
        H05901.Text = StrConv(H05901.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05901.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05901
            End If
        Else
            H05901.Text = String.Format("{0:###,###,###,##0}", CDec(H05901.Text))
        End If
        H06001.Text = StrConv(H06001.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H06001.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06001.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H06001
            End If
        Else
            H06001.Text = String.Format("{0:###,###,###,##0}", CDec(H06001.Text))
        End If

        H01002.Text = cm.StrCut(H01002.Text, H01002.MaxLength)
        H05602.Text = StrConv(H05602.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05602.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05602.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05602
            End If
        Else
            H05602.Text = String.Format("{0:###,###,###,##0}", CDec(H05602.Text))
        End If
        H05702.Text = StrConv(H05702.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05702.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05702
            End If
        Else
            H05702.Text = String.Format("{0:###,###,###,##0}", CDec(H05702.Text))
        End If
        H05802.Text = StrConv(H05802.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05802.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05802
            End If
        Else
            H05802.Text = String.Format("{0:###,###,###,##0}", CDec(H05802.Text))
        End If
        H05902.Text = StrConv(H05902.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05902.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05902
            End If
        Else
            H05902.Text = String.Format("{0:###,###,###,##0}", CDec(H05902.Text))
        End If
        H06002.Text = StrConv(H06002.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H06002.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06002.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H06002
            End If
        Else
            H06002.Text = String.Format("{0:###,###,###,##0}", CDec(H06002.Text))
        End If

        H01003.Text = cm.StrCut(H01003.Text, H01003.MaxLength)
        H05603.Text = StrConv(H05603.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05603.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05603.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05603
            End If
        Else
            H05603.Text = String.Format("{0:###,###,###,##0}", CDec(H05603.Text))
        End If
        H05703.Text = StrConv(H05703.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05703.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05703
            End If
        Else
            H05703.Text = String.Format("{0:###,###,###,##0}", CDec(H05703.Text))
        End If
        H05803.Text = StrConv(H05803.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05803.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05803
            End If
        Else
            H05803.Text = String.Format("{0:###,###,###,##0}", CDec(H05803.Text))
        End If
        H05903.Text = StrConv(H05903.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05903.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05903
            End If
        Else
            H05903.Text = String.Format("{0:###,###,###,##0}", CDec(H05903.Text))
        End If
        H06003.Text = StrConv(H06003.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H06003.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06003.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H06003
            End If
        Else
            H06003.Text = String.Format("{0:###,###,###,##0}", CDec(H06003.Text))
        End If

        H01004.Text = cm.StrCut(H01004.Text, H01004.MaxLength)
        H05604.Text = StrConv(H05604.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05604.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05604.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05604
            End If
        Else
            H05604.Text = String.Format("{0:###,###,###,##0}", CDec(H05604.Text))
        End If
        H05704.Text = StrConv(H05704.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05704.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05704
            End If
        Else
            H05704.Text = String.Format("{0:###,###,###,##0}", CDec(H05704.Text))
        End If
        H05804.Text = StrConv(H05804.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05804.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05804
            End If
        Else
            H05804.Text = String.Format("{0:###,###,###,##0}", CDec(H05804.Text))
        End If
        H05904.Text = StrConv(H05904.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H05904.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H05904
            End If
        Else
            H05904.Text = String.Format("{0:###,###,###,##0}", CDec(H05904.Text))
        End If
        H06004.Text = StrConv(H06004.Text, VbStrConv.Narrow)
        If Not (Decimal.TryParse(H06004.Text, Globalization.NumberStyles.Any, Nothing, 0D)) Then
            H06004.Text = 0
            If Not blnGamenCheck Then
                blnGamenCheck = True : objTB = H06004
            End If
        Else
            H06004.Text = String.Format("{0:###,###,###,##0}", CDec(H06004.Text))
        End If

        ' One alert and one focus move cover all failures. The result stays False, which stops
        ' 登録ボタン_Click before any database work.
        If blnGamenCheck Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            objTB.Focus()
            Exit Function
        End If

        Return True
    End Function

    '更新用SQL作成
    Private Function Sql_Update_Set_01() As String
        ' Decimal.Parse with its default style reads the grouped text that Gamen_Check and
        ' Gamen_Set leave in the boxes, so "1,234" is written as 1234. Read-only boxes, TCD and
        ' HCD are written back as loaded.
        Dim sSQL As String = "UPDATE 様式23HF02 SET "

        sSQL = sSQL & " H001 =  " & Decimal.Parse(H001.Text).ToString
        sSQL = sSQL & ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        sSQL = sSQL & ",H05601 =  " & Decimal.Parse(H05601.Text).ToString
        sSQL = sSQL & ",H05701 =  " & Decimal.Parse(H05701.Text).ToString
        sSQL = sSQL & ",H05801 =  " & Decimal.Parse(H05801.Text).ToString
        sSQL = sSQL & ",H05901 =  " & Decimal.Parse(H05901.Text).ToString
        sSQL = sSQL & ",H06001 =  " & Decimal.Parse(H06001.Text).ToString
        sSQL = sSQL & ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        sSQL = sSQL & ",H05602 =  " & Decimal.Parse(H05602.Text).ToString
        sSQL = sSQL & ",H05702 =  " & Decimal.Parse(H05702.Text).ToString
        sSQL = sSQL & ",H05802 =  " & Decimal.Parse(H05802.Text).ToString
        sSQL = sSQL & ",H05902 =  " & Decimal.Parse(H05902.Text).ToString
        sSQL = sSQL & ",H06002 =  " & Decimal.Parse(H06002.Text).ToString
        sSQL = sSQL & ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        sSQL = sSQL & ",H05603 =  " & Decimal.Parse(H05603.Text).ToString
        sSQL = sSQL & ",H05703 =  " & Decimal.Parse(H05703.Text).ToString
        sSQL = sSQL & ",H05803 =  " & Decimal.Parse(H05803.Text).ToString
        sSQL = sSQL & ",H05903 =  " & Decimal.Parse(H05903.Text).ToString
        sSQL = sSQL & ",H06003 =  " & Decimal.Parse(H06003.Text).ToString
        sSQL = sSQL & ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        sSQL = sSQL & ",H05604 =  " & Decimal.Parse(H05604.Text).ToString
        sSQL = sSQL & ",H05704 =  " & Decimal.Parse(H05704.Text).ToString
        sSQL = sSQL & ",H05804 =  " & Decimal.Parse(H05804.Text).ToString
        sSQL = sSQL & ",H05904 =  " & Decimal.Parse(H05904.Text).ToString
        sSQL = sSQL & ",H06004 =  " & Decimal.Parse(H06004.Text).ToString
        sSQL = sSQL & ",H056I =  " & Decimal.Parse(H056I.Text).ToString
        sSQL = sSQL & ",H057I =  " & Decimal.Parse(H057I.Text).ToString
        sSQL = sSQL & ",H058I =  " & Decimal.Parse(H058I.Text).ToString
        sSQL = sSQL & ",H059I =  " & Decimal.Parse(H059I.Text).ToString
        sSQL = sSQL & ",H060I =  " & Decimal.Parse(H060I.Text).ToString

        'NO.60 2019/8/7 修正
        sSQL = sSQL & ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        sSQL = sSQL & ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        sSQL = sSQL & ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        sSQL = sSQL & ",UPDCHK = '" & gupdchk(0) & "'"

        sSQL = sSQL & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " _
                    & " and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                    & " and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' UPDCHK is set to the new stamp only where it still equals gupdchk(1). If two pages read
        ' stamp A and the first saves stamp B, the second page's WHERE UPDCHK = 'A' matches no
        ' row, and Data_Update throws.
        sSQL = sSQL & " AND UPDCHK = '" & gupdchk(1) & "'"
        sSQL = sSQL & ";"

        Return sSQL
    End Function

    ' チェックボタン押下時
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        Call Data_Check()
    End Sub
    ' 登録ボタン押下時
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        Dim odbc As New OdbcDbIf
        Dim wkupdchk(8) As String
        Dim method As String = GetCurrentMethod().Name()

        ' Input is checked before any connection is opened, so a rejected value never reaches the
        ' database.
        If Gamen_Check() = False Then Exit Sub

        ' The pair is copied because Data_Update and Data_Set change it before the commit. The
        ' Catch puts it back, so after a rollback the page again expects the stamp still in the
        ' row.
        Array.Copy(gupdchk, wkupdchk, 9)

        Try
            '' 20181113 依頼NO.192修正対応
            '' beginを含めパラメータ渡し
            odbc.Connect("kokuho", "kokuho", "kokuho", -1)
            '' 20180216
            odbc.BeginTransaction()

            ' The update, the ClsKousin call and the reload share one transaction on one
            ' connection. The reload therefore shows the values as written, and all three are
            ' undone together on failure.
            Call Data_Update(odbc)

            Dim kousin As New ClsKousin(odbc) With _
                {.gﾈﾝﾄﾞ = Me.gﾈﾝﾄﾞ,
                .gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                .gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ}
            kousin.基023F2更(0)

            '修正内容を反映したデータに再表示
            Data_Set(odbc)

            ' After the commit, 戻るボタン's OnClientClick is cleared, which drops the confirm prompt
            ' and makes 戻るボタン_Click log completion instead of cancel. OnClientClick is kept in
            ' view state, so this lasts across later postbacks.
            odbc.CommitTransaction()
            '戻るボタン押下時の確認不要
            戻るボタン.OnClientClick = ""
            JMsgBox("データ登録", "入力したデータを登録しました。")

            戻るボタン.Focus()

        Catch oExcept As Exception
            Array.Copy(wkupdchk, gupdchk, 9)
            ' Element 0 is cleared so that no stamp from the failed save remains in the session.
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            odbc.RollbackTransaction()
            Dim userIP = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim userbrowser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(
                String.Format(cm.ErrorLogMessageFormat, userIP, userbrowser, guserid, "基023F2画", method, oExcept.Source, oExcept.Message))
            JMsgBox(method, oExcept.Message)
        Finally
            odbc.Disconnect()
        End Try
    End Sub

    ' 計算式仕様ボタン押下時
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' The specification file is chosen by fiscal year, so 2019 opens "PDF/K020302F_2019.pdf".
        Call Window_Open("PDF/K020302F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")  ''NO.955
    End Sub


    ' 戻るボタン押下時
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        ''NO.305 2019/11/18 読取専用ならそのまま戻る
        If pm.gLock = 1 Then
            ' With gLock 1 nothing is saved or logged. Response.Redirect ends the request, so the
            ' logging below is skipped.
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' 戻るボタン押下時ログ格納
        If Me.戻るボタン.OnClientClick = "" Then
            ' An empty OnClientClick means a save succeeded on this page, so the completion step
            ' runs and the exit is logged as finished. Otherwise the exit is logged as a cancel.
            Dim clkan As New ClsKan
            clkan.基S画(Me.gﾈﾝﾄﾞ, _
                Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, _
                Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, _
                0, 0, 1, 299)
            cm.CyouLog_Put(guserid, Me.gﾈﾝﾄﾞ, Me.gﾈﾝﾄﾞ, Me.HNM.Text, "保険基盤", "入力処理（様式２－３号附表（その２））", "")
        Else
            cm.CyouLog_Put(guserid, Me.gﾈﾝﾄﾞ, Me.gﾈﾝﾄﾞ, Me.HNM.Text, "保険基盤", "入力処理（様式２－３号附表（その２））（キャンセル）", "")
        End If

        ' An empty gmenu sends the user to the default menu page; otherwise to the page held in
        ' gmenu.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    Private Sub Window_Open(pName As String, _
                       Optional pTitle As String = "印刷画面")
        ' ASP.NET keeps only the first startup script registered with a given type and key, so a
        ' random key lets two windows open from one response. Two calls can still draw the same
        ' number, from 0 to 99998.
        Dim randomNumber = New Random().Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & randomNumber.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")  ''NO.955
    End Sub

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and both quote characters are removed so the message cannot end the
        ' JavaScript string. pMsg1 is inserted unchanged, and callers pass only method names and
        ' fixed titles there. The fixed key "Mess1" means only the first alert registered in a
        ' request is sent.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")  'NO.3504
    End Sub

End Class
