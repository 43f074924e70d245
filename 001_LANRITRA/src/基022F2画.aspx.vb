' Edits one row of table 様式22HF2, chosen by the year, prefecture number and insurer number held in
' the session's Param_Struct, through text boxes on a single page. On the first request Page_Load
' fills the header and calls Data_Set, which runs Sql_Select_Set and hands the first row to
' Gamen_Set. Gamen_Set fills the controls and stores the row's UPDCHK stamp in gupdchk. The
' register button runs Gamen_Check, then, in one transaction, runs Data_Update (an UPDATE guarded
' by that stamp), ClsKousin.基022F2更, and a reload through Data_Set(db) before committing. gupdchk
' travels between postbacks in Session("UpdChk"), so every request reads and writes the same stamp
' pair.
Imports System.Data.Odbc

Public Class 基022F2画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The page object is rebuilt on every request, so Page_Load copies these fields from the
    ''' session's Param_Struct each time.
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
    ''' Nine slots, of which this page touches only indices 0 and 1. Index 0 is the new stamp that
    ''' Data_Update writes into UPDCHK. Index 1 is the stamp last read from the row, which the
    ''' UPDATE's WHERE clause must still match.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}   '更新チェック用
    'コモンクラスの宣言
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced by the session copy in Page_Load; Data_Check changes gskbn1 and writes it back so
    ''' the print page can read it.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' With no session parameters there are no keys to query by, so the user is sent to login.
        ' Response.Redirect(url) ends the response, so the copying below never runs with an empty
        ' pm.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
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
        ' Concatenates the year of gﾈﾝﾄﾞ (4 chars), gﾈﾝｹﾞﾂ as yyyyMM (6), the prefecture as d2,
        ' the insurer as d3 and gdiv as d2, 17 characters in all. For example, prefecture 13,
        ' insurer 5 and gdiv 1 end in "1300501".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' Restores the stamp pair kept from an earlier request. Without it, on a postback
        ' gupdchk(1) would be empty and the UPDATE's WHERE would compare UPDCHK against an empty
        ' string.
        If Not Session("UpdChk") Is Nothing Then
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' Setup and the first load run only once; on postbacks the controls keep their state and
        ' the user's edits.
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ' A locked record is read-only here: save and check are hidden and the back button
            ' loses its confirm prompt. 戻るボタン_Click also redirects at once when gLock is 1.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            ' Hidden, but it still carries the year as text.
            NENDO.Visible = False

            ' These five totals cannot be typed into, yet Sql_Update_Set_01 writes their displayed
            ' text back to the table.
            H056I.ReadOnly = True
            H057I.ReadOnly = True
            H058I.ReadOnly = True
            H059I.ReadOnly = True
            H060I.ReadOnly = True

            ' Selecting the whole value on focus lets a typed number replace the old one instead
            ' of being appended to it.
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

            '年度
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表(後期高齢者支援金分･不均一賦課)"

            ' Zero-padded codes, e.g. prefecture 7 gives "07" and insurer 5 gives "005". The same
            ' text is used in the name lookups below and is parsed back to a number in the UPDATE.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")

            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            ' If no row matches, the controls keep their markup defaults and gupdchk(1) is not set
            ' from the table.
            Data_Set()

            '項目にフォーカスをセットする
            For Each ctl In Me.Page.Controls
                ' The loop variables are Object, so ReadOnly and Focus are resolved late. AndAlso
                ' makes sure ReadOnly is only read once the type-name test has confirmed a
                ' TextBox.
                For Each childCtl In ctl.Controls
                    If childCtl.GetType().ToString() = "System.Web.UI.WebControls.TextBox" AndAlso
                        (childCtl.Visible = True And
                        childCtl.ReadOnly = False) Then

                        childCtl.Focus()
                        ' Leaves only the inner loop; the outer loop moves on to the next
                        ' top-level control.
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Opens its own connection, reads at most the first row into the screen, and reports any
    ''' failure as a browser alert. It returns True only when the query ran without an exception,
    ''' even if no row came back.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim Rs As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim db_ichiran As New OdbcDbIf
        Dim rtn As Boolean = False

        strSQL = Sql_Select_Set()

        Try

            db_ichiran.Connect("kokuho", "kokuho", "kokuho", -1)
            Rs = db_ichiran.ExecuteSql2(strSQL, -1)
            If Rs.HasRows = True Then
                Rs.Read()
                Call Gamen_Set(Rs)
            End If

            db_ichiran.Disconnect()

            Rs.Dispose()

            rtn = True

        Catch ex1 As Exception
            ' The reader may still be Nothing if the failure came from the query itself, hence the
            ' check before disposing.
            If Rs IsNot Nothing Then Rs.Dispose()
            db_ichiran.Disconnect()
            JMsgBox("Data_Set", ex1.Message)
        End Try
        Return rtn

    End Function

    ''' <summary>
    ''' Runs on the caller's connection, so inside 登録ボタン_Click it sees the not-yet-committed changes
    ''' of the same transaction. Errors are logged and rethrown so the caller can roll back.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim Rs As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim rtn As Boolean = False

        Dim sFncName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        strSQL = Sql_Select_Set()

        Try

            Rs = db.ExecuteSql2(strSQL, -1)
            If Rs.HasRows = True Then
                Rs.Read()
                Call Gamen_Set(Rs)
            End If

            Rs.Dispose()

            rtn = True

        Catch ex1 As Exception
            Dim strHost As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strHost, strBrowser, guserid, "基022F2画", sFncName, ex1.Source, ex1.Message))
            Throw ex1
        End Try
        Return rtn

    End Function

    ''' <summary>
    ''' Stamps the row and writes all screen values in one UPDATE. It throws when the stored stamp
    ''' no longer matches the one this session read.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim strSQL As String = ""
        Dim rtn As Boolean = False
        Dim sFncName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim dtNow As DateTime

        dtNow = DateTime.Now
        '更新チェック用項目に現時刻を設定(書式：yyyy/MM/dd HH:mm:ss + ミリ秒)
        gupdchk(0) = dtNow.ToString("yyyy/MM/dd HH:mm:ss") & dtNow.Millisecond
        '先頭20文字に切り詰める
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try

            strSQL = Sql_Update_Set_01()
            '更新
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If
            '更新チェック用に新しい値を設定
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk
            rtn = True

        Catch ex As Exception
            Dim strHost As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strHost, strBrowser, guserid, "基022F2画", sFncName, ex.Source, ex.Message))
            ' Rethrown so 登録ボタン_Click rolls the transaction back and restores the stamps.
            Throw ex

        End Try

        Return rtn

    End Function
    ''' <summary>
    ''' Runs the stored-data checks through ClsCheck and always opens the error print window
    ''' afterwards, whether or not errors were found. It neither validates nor saves the screen's
    ''' current values.
    ''' </summary>
    Private Function Data_Check() As Boolean
        Dim rtn As Boolean = False
        Dim cCheck As New ClsCheck
        Dim s As System.Web.UI.WebControls.TextBox = Nothing

        ' Close in the Finally block pairs with this Open, so ClsCheck is closed even when a check
        ' throws.
        cCheck.Open()

        ' The check class needs the same keys as this page to pick the record.
        cCheck.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        cCheck.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        cCheck.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        cCheck.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        cCheck.gdiv = gdiv

        Try

            K001MK.Text = ""   'エラー情報のチェック用

            s = Nothing
            ' 基本チェッククラス
            cCheck.ERRW削()
            '---------------------------------------------------------------------
            '基022F2帳票チェック
            cCheck.基022F2CHK(0)

            cCheck.ERR作(1)   'エラー情報の作成


            ' Any row marked '×' flags the form: K001MK gets "ERR" and focus goes to the first
            ' input, since s is still Nothing at this point.
            If cCheck.Exist(1, "K1F2001", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K001MK.Text = "ERR"
                If s Is Nothing Then
                    s = H001
                End If

            End If
            If Not s Is Nothing Then
                s.Focus()
            End If

            ' Written to the session before the window opens so that KPRINT.aspx, which runs in a
            ' new request, sees gskbn1 = "K".
            pm.gskbn1 = "K"
            Session("Param") = pm
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")

            rtn = True

        Catch ex As Exception
            JMsgBox("Data_Check", ex.Message)

        Finally
            cCheck.Close()
        End Try

        Return rtn

    End Function
    ''' <summary>
    ''' Selects every column with a "tb1_" alias, and Gamen_Set reads the fields by those aliases.
    ''' Adding a column means changing this list, Gamen_Set and Sql_Update_Set_01 together.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim strSQL As String = ""

        strSQL = "select "
        strSQL += " tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.H001 as tb1_H001"
        strSQL += ",tb1.H01001 as tb1_H01001"
        strSQL += ",tb1.H01002 as tb1_H01002"
        strSQL += ",tb1.H01003 as tb1_H01003"
        strSQL += ",tb1.H01004 as tb1_H01004"
        strSQL += ",tb1.H05601 as tb1_H05601"
        strSQL += ",tb1.H05602 as tb1_H05602"
        strSQL += ",tb1.H05603 as tb1_H05603"
        strSQL += ",tb1.H05604 as tb1_H05604"
        strSQL += ",tb1.H05701 as tb1_H05701"
        strSQL += ",tb1.H05702 as tb1_H05702"
        strSQL += ",tb1.H05703 as tb1_H05703"
        strSQL += ",tb1.H05704 as tb1_H05704"
        strSQL += ",tb1.H05801 as tb1_H05801"
        strSQL += ",tb1.H05802 as tb1_H05802"
        strSQL += ",tb1.H05803 as tb1_H05803"
        strSQL += ",tb1.H05804 as tb1_H05804"
        strSQL += ",tb1.H05901 as tb1_H05901"
        strSQL += ",tb1.H05902 as tb1_H05902"
        strSQL += ",tb1.H05903 as tb1_H05903"
        strSQL += ",tb1.H05904 as tb1_H05904"
        strSQL += ",tb1.H06001 as tb1_H06001"
        strSQL += ",tb1.H06002 as tb1_H06002"
        strSQL += ",tb1.H06003 as tb1_H06003"
        strSQL += ",tb1.H06004 as tb1_H06004"
        strSQL += ",tb1.H056I as tb1_H056I"
        strSQL += ",tb1.H057I as tb1_H057I"
        strSQL += ",tb1.H058I as tb1_H058I"
        strSQL += ",tb1.H059I as tb1_H059I"
        strSQL += ",tb1.H060I as tb1_H060I"
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        strSQL += ",tb1.UPDCHK as tb1_UPDCHK"
        strSQL += " from 様式22HF2 as tb1"
        ' gﾈﾝﾄﾞ is a Date concatenated with &, so it becomes text in the current culture's format
        ' inside quotes. The UPDATE builds its WHERE the same way, so both statements address the
        ' same row.
        strSQL += "  where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 = " & " " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " & " and  tb1.保険者番号 = " & " " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        strSQL += ";"

        Return strSQL

    End Function
    ''' <summary>
    ''' Copies one row into the controls. NULL numeric columns show "0" and NULL text columns show
    ''' "". Numbers are grouped with the pattern below, e.g. 1234567 shows "1,234,567" and 0 shows
    ''' "0".
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        ''-----------------帳票制御情報-------------------------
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
        ' The codes are overwritten with the row's own values, padded the same way as in
        ' Page_Load.
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")
        ' Clearing index 0 marks that no new stamp is pending. Index 1 takes the row's current
        ' stamp, which the next UPDATE must match.
        gupdchk(0) = ""
        'チェック時点で更新されたチェック用項目はキープしておく
        gupdchk(1) = Rd("tb1_UPDCHK")
        ' Saved so the next postback's Page_Load can restore the stamp read here.
        Session("UpdChk") = gupdchk

        Return True

    End Function

    ''' <summary>
    ''' Normalises and validates every typed numeric box before a save. It returns False, with an
    ''' alert and focus on the first bad box, if any value fails to parse. Text boxes are only cut
    ''' to their MaxLength, and the read-only totals are not checked.
    ''' </summary>
    Private Function Gamen_Check() As Boolean

        Dim rtn As Boolean
        Dim fError As Boolean = False
        Dim s As System.Web.UI.WebControls.TextBox = Nothing
        ' StrConv with vbNarrow turns full-width digits into half-width ones, so they pass
        ' Decimal.TryParse.
        H001.Text = StrConv(H001.Text, vbNarrow)

        ' NumberStyles.Any with the current culture accepts group separators, signs, parentheses
        ' and currency symbols. For example, full-width "１，２００" is narrowed to "1,200", parses as
        ' 1200 and is shown again as "1,200". The literal 0D only receives the parsed value, which
        ' is discarded, and CDec parses the text again below.
        If Not Decimal.TryParse(H001.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            ' A box that does not parse is reset to "0", and only the first failing box is
            ' remembered for focus.
            H001.Text = 0
            If fError = False Then
                fError = True
                s = H001
            End If
        Else
            ' The reformat also rounds any fraction, so "12.5" becomes "13" and the UPDATE stores
            ' the rounded value.
            H001.Text = String.Format("{0:0}", CDec(H001.Text))
        End If
        ' Text columns are not parsed, only cut to the control's MaxLength so the value fits the
        ' column.
        H01001.Text = cm.StrCut(H01001.Text, H01001.MaxLength)

        H05601.Text = StrConv(H05601.Text, vbNarrow)

        If Not Decimal.TryParse(H05601.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05601.Text = 0
            If fError = False Then
                fError = True
                s = H05601
            End If
        Else
            H05601.Text = String.Format("{0:###,###,###,##0}", CDec(H05601.Text))
        End If
        H05701.Text = StrConv(H05701.Text, vbNarrow)

        If Not Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05701.Text = 0
            If fError = False Then
                fError = True
                s = H05701
            End If
        Else
            H05701.Text = String.Format("{0:###,###,###,##0}", CDec(H05701.Text))
        End If
        H05801.Text = StrConv(H05801.Text, vbNarrow)

        If Not Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05801.Text = 0
            If fError = False Then
                fError = True
                s = H05801
            End If
        Else
            H05801.Text = String.Format("{0:###,###,###,##0}", CDec(H05801.Text))
        End If
        H05901.Text = StrConv(H05901.Text, vbNarrow)

        If Not Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05901.Text = 0
            If fError = False Then
                fError = True
                s = H05901
            End If
        Else
            H05901.Text = String.Format("{0:###,###,###,##0}", CDec(H05901.Text))
        End If
        H06001.Text = StrConv(H06001.Text, vbNarrow)

        If Not Decimal.TryParse(H06001.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06001.Text = 0
            If fError = False Then
                fError = True
                s = H06001
            End If
        Else
            H06001.Text = String.Format("{0:###,###,###,##0}", CDec(H06001.Text))
        End If
        H01002.Text = cm.StrCut(H01002.Text, H01002.MaxLength)

        H05602.Text = StrConv(H05602.Text, vbNarrow)

        If Not Decimal.TryParse(H05602.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05602.Text = 0
            If fError = False Then
                fError = True
                s = H05602
            End If
        Else
            H05602.Text = String.Format("{0:###,###,###,##0}", CDec(H05602.Text))
        End If
        H05702.Text = StrConv(H05702.Text, vbNarrow)

        If Not Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05702.Text = 0
            If fError = False Then
                fError = True
                s = H05702
            End If
        Else
            H05702.Text = String.Format("{0:###,###,###,##0}", CDec(H05702.Text))
        End If
        H05802.Text = StrConv(H05802.Text, vbNarrow)

        If Not Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05802.Text = 0
            If fError = False Then
                fError = True
                s = H05802
            End If
        Else
            H05802.Text = String.Format("{0:###,###,###,##0}", CDec(H05802.Text))
        End If
        H05902.Text = StrConv(H05902.Text, vbNarrow)

        If Not Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05902.Text = 0
            If fError = False Then
                fError = True
                s = H05902
            End If
        Else
            H05902.Text = String.Format("{0:###,###,###,##0}", CDec(H05902.Text))
        End If
        H06002.Text = StrConv(H06002.Text, vbNarrow)

        If Not Decimal.TryParse(H06002.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06002.Text = 0
            If fError = False Then
                fError = True
                s = H06002
            End If
        Else
            H06002.Text = String.Format("{0:###,###,###,##0}", CDec(H06002.Text))
        End If
        H01003.Text = cm.StrCut(H01003.Text, H01003.MaxLength)

        H05603.Text = StrConv(H05603.Text, vbNarrow)

        If Not Decimal.TryParse(H05603.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05603.Text = 0
            If fError = False Then
                fError = True
                s = H05603
            End If
        Else
            H05603.Text = String.Format("{0:###,###,###,##0}", CDec(H05603.Text))
        End If
        H05703.Text = StrConv(H05703.Text, vbNarrow)

        If Not Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05703.Text = 0
            If fError = False Then
                fError = True
                s = H05703
            End If
        Else
            H05703.Text = String.Format("{0:###,###,###,##0}", CDec(H05703.Text))
        End If
        H05803.Text = StrConv(H05803.Text, vbNarrow)

        If Not Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05803.Text = 0
            If fError = False Then
                fError = True
                s = H05803
            End If
        Else
            H05803.Text = String.Format("{0:###,###,###,##0}", CDec(H05803.Text))
        End If
        H05903.Text = StrConv(H05903.Text, vbNarrow)

        If Not Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05903.Text = 0
            If fError = False Then
                fError = True
                s = H05903
            End If
        Else
            H05903.Text = String.Format("{0:###,###,###,##0}", CDec(H05903.Text))
        End If
        H06003.Text = StrConv(H06003.Text, vbNarrow)

        If Not Decimal.TryParse(H06003.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06003.Text = 0
            If fError = False Then
                fError = True
                s = H06003
            End If
        Else
            H06003.Text = String.Format("{0:###,###,###,##0}", CDec(H06003.Text))
        End If
        H01004.Text = cm.StrCut(H01004.Text, H01004.MaxLength)

        H05604.Text = StrConv(H05604.Text, vbNarrow)

        If Not Decimal.TryParse(H05604.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05604.Text = 0
            If fError = False Then
                fError = True
                s = H05604
            End If
        Else
            H05604.Text = String.Format("{0:###,###,###,##0}", CDec(H05604.Text))
        End If
        H05704.Text = StrConv(H05704.Text, vbNarrow)

        If Not Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05704.Text = 0
            If fError = False Then
                fError = True
                s = H05704
            End If
        Else
            H05704.Text = String.Format("{0:###,###,###,##0}", CDec(H05704.Text))
        End If
        H05804.Text = StrConv(H05804.Text, vbNarrow)

        If Not Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05804.Text = 0
            If fError = False Then
                fError = True
                s = H05804
            End If
        Else
            H05804.Text = String.Format("{0:###,###,###,##0}", CDec(H05804.Text))
        End If
        H05904.Text = StrConv(H05904.Text, vbNarrow)

        If Not Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H05904.Text = 0
            If fError = False Then
                fError = True
                s = H05904
            End If
        Else
            H05904.Text = String.Format("{0:###,###,###,##0}", CDec(H05904.Text))
        End If
        H06004.Text = StrConv(H06004.Text, vbNarrow)

        If Not Decimal.TryParse(H06004.Text, Globalization.NumberStyles.Any, Nothing, 0D) Then
            H06004.Text = 0
            If fError = False Then
                fError = True
                s = H06004
            End If
        Else
            H06004.Text = String.Format("{0:###,###,###,##0}", CDec(H06004.Text))
        End If
        ' s is set whenever fError is set, so Focus here always has a target.
        If fError = True Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            s.Focus()
            rtn = False
        Else
            rtn = True
        End If

        Return rtn

    End Function

    ''' <summary>
    ''' Builds the guarded UPDATE. It relies on Gamen_Check having turned every typed box into
    ''' parseable text; otherwise Decimal.Parse throws inside the transaction and the save rolls
    ''' back.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim strSQL As String = ""

        strSQL = "UPDATE 様式22HF2 SET "
        ' Decimal.Parse accepts the group separators added by the display format, and ToString
        ' drops them, so "1,200" is written as 1200.
        strSQL += " H001 =  " & Decimal.Parse(H001.Text).ToString
        strSQL += ",H01001 = " & "'" & cm.SanitizeSQL(H01001.Text) & "'"
        strSQL += ",H05601 =  " & Decimal.Parse(H05601.Text).ToString
        strSQL += ",H05701 =  " & Decimal.Parse(H05701.Text).ToString
        strSQL += ",H05801 =  " & Decimal.Parse(H05801.Text).ToString
        strSQL += ",H05901 =  " & Decimal.Parse(H05901.Text).ToString
        strSQL += ",H06001 =  " & Decimal.Parse(H06001.Text).ToString
        strSQL += ",H01002 = " & "'" & cm.SanitizeSQL(H01002.Text) & "'"
        strSQL += ",H05602 =  " & Decimal.Parse(H05602.Text).ToString
        strSQL += ",H05702 =  " & Decimal.Parse(H05702.Text).ToString
        strSQL += ",H05802 =  " & Decimal.Parse(H05802.Text).ToString
        strSQL += ",H05902 =  " & Decimal.Parse(H05902.Text).ToString
        strSQL += ",H06002 =  " & Decimal.Parse(H06002.Text).ToString
        strSQL += ",H01003 = " & "'" & cm.SanitizeSQL(H01003.Text) & "'"
        strSQL += ",H05603 =  " & Decimal.Parse(H05603.Text).ToString
        strSQL += ",H05703 =  " & Decimal.Parse(H05703.Text).ToString
        strSQL += ",H05803 =  " & Decimal.Parse(H05803.Text).ToString
        strSQL += ",H05903 =  " & Decimal.Parse(H05903.Text).ToString
        strSQL += ",H06003 =  " & Decimal.Parse(H06003.Text).ToString
        strSQL += ",H01004 = " & "'" & cm.SanitizeSQL(H01004.Text) & "'"
        strSQL += ",H05604 =  " & Decimal.Parse(H05604.Text).ToString
        strSQL += ",H05704 =  " & Decimal.Parse(H05704.Text).ToString
        strSQL += ",H05804 =  " & Decimal.Parse(H05804.Text).ToString
        strSQL += ",H05904 =  " & Decimal.Parse(H05904.Text).ToString
        strSQL += ",H06004 =  " & Decimal.Parse(H06004.Text).ToString
        strSQL += ",H056I =  " & Decimal.Parse(H056I.Text).ToString
        strSQL += ",H057I =  " & Decimal.Parse(H057I.Text).ToString
        strSQL += ",H058I =  " & Decimal.Parse(H058I.Text).ToString
        strSQL += ",H059I =  " & Decimal.Parse(H059I.Text).ToString
        strSQL += ",H060I =  " & Decimal.Parse(H060I.Text).ToString
        ' The key columns are also rewritten, from the codes Gamen_Set put in TCD and HCD.
        strSQL += ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        strSQL += ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        strSQL += ",省令8条 = " & "'" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' The new stamp is written in the same statement whose WHERE requires the old stamp in
        ' gupdchk(1). A concurrent save therefore leaves this one matching zero rows.
        strSQL += ",UPDCHK = '" & gupdchk(0) & "'"
        strSQL += "  where 年度 = " & " '" & gﾈﾝﾄﾞ & "' " & " and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "  and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        strSQL += " AND UPDCHK = '" & gupdchk(1) & "'"
        strSQL += ";"

        Return strSQL

    End Function
    ''' <summary>
    ''' Checks only what is already stored; unsaved edits on the screen are not part of the check.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click

        'データチェック処理
        Data_Check()

    End Sub
    ''' <summary>
    ''' Save order: validate, snapshot the stamps, then in one transaction update the row, run
    ''' ClsKousin.基022F2更, and reload the screen before committing. Any exception rolls all of it
    ''' back.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        Dim db_upd As New OdbcDbIf
        ' Nine elements (0 to 8), the same size as gupdchk, to hold the snapshot.
        Dim gupdchk2(8) As String
        Dim sFncName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        If Gamen_Check() = False Then
            Exit Sub
        End If

        ' Data_Update and Data_Set both change gupdchk and the session before the commit. The
        ' snapshot lets a failure restore the stamp that still matches the table after rollback.
        Array.Copy(gupdchk, gupdchk2, 9)
        Try
            db_upd.Connect("kokuho", "kokuho", "kokuho", -1)
            db_upd.BeginTransaction()

            '計算集計テーブルの排他ﾁｪｯｸ兼更新処理
            Data_Update(db_upd)

            ' Runs on db_upd, so its changes join the same transaction as the UPDATE above.
            Dim cKousin As New ClsKousin(db_upd)

            cKousin.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            cKousin.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            cKousin.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

            cKousin.基022F2更(0)

            'コミット前でも一覧出力するため、更新した内容を読み込む
            Data_Set(db_upd)

            db_upd.CommitTransaction()

            戻るボタン.OnClientClick = ""

            JMsgBox("データ登録", "入力したデータを登録しました。")

            戻るボタン.Focus()

        Catch ex1 As Exception

            ' Restores the stamps taken before the attempt, clears any pending new stamp, and
            ' saves them to the session before rolling back.
            Array.Copy(gupdchk2, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            db_upd.RollbackTransaction()
            Dim strHost As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strHost, strBrowser, guserid, "基022F2画", sFncName, ex1.Source, ex1.Message))
            JMsgBox(sFncName, ex1.Message)

        Finally
            ' Runs after either commit or rollback, so the connection is always released.
            db_upd.Disconnect()

        End Try

    End Sub
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click

        ' One specification PDF per year, named by the four-digit year of gﾈﾝﾄﾞ.
        Window_Open("PDF/K020202F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' A locked record leaves at once, without running ClsKan or writing the usage log.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' Only after a save (empty OnClientClick) does it call ClsKan.基S画 and log a normal entry;
        ' otherwise it logs the entry as cancelled.
        If 戻るボタン.OnClientClick = "" Then
            Dim cKan As New ClsKan
            cKan.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)

            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－２号附表（その２））", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－２号附表（その２））（キャンセル）", "")
        End If

        ' An empty gmenu falls back to the fixed menu page; otherwise it returns to the page the
        ' caller stored.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    ''' <summary>
    ''' A random key is used because RegisterStartupScript ignores a second registration with the
    ''' same type and key. Next(99999) gives 0 to 99998, formatted as five digits. pTitle is the
    ''' window name, so opening the same name again reuses that window.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim rnd As New Random
        Dim key As Integer = rnd.Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & key.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")

    End Sub

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' CR, LF and both quote characters are removed because the message is placed inside a
        ' single-quoted JavaScript string.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The key is fixed, so within one response only the first alert registered through this
        ' method is emitted.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub
End Class
