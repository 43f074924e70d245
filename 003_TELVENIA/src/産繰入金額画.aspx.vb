' Shows and saves one row of 繰入金額S, picked by the year, prefecture number and insurer number
' carried in the session Param structure. On first load, Data_Set and Gamen_Set fill the text
' boxes with thousands-separated amounts and resolve the prefecture name, insurer name and 省令8条
' through ClsCommon.Refer. On 登録ボタン, Gamen_Check validates the editable amounts. Data_Update,
' ClsKousin.産繰入金額更 and a reload then run on one connection inside one transaction. Saves use an
' optimistic check on the UPDCHK column: gupdchk, kept in Session("UpdChk") across postbacks,
' holds the stamp last read and the new stamp being written. The UPDATE matches the row only while
' the stored stamp is unchanged.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class 産繰入金額画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Login id, written into every error log line and into the operation log on 戻るボタン.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' Year key used in every WHERE clause, in the 省令8条 lookup, in the wareki headings and in the
    ''' specification PDF name.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    ''' <summary>
    ''' Redirect target for 戻るボタン; when empty, the page falls back to the 産MENU1.aspx menu.
    ''' </summary>
    Dim gmenu As String
    Dim gikbn1 As Integer       '12/11
    Dim gikbn2 As Integer       '12/11
    Dim gikbn3 As Integer       '12/11
    Dim gskbn1 As String       '12/11
    Dim gskbn2 As String       '12/11
    Dim gskbn3 As String       '12/11
    Dim gchkkey As String
    ''' <summary>
    ''' Stamp slots for the UPDCHK check: index 0 is the stamp being written by the current save,
    ''' index 1 is the stamp the row is expected to hold, and index 2 is saved and restored by
    ''' 登録ボタン_Click; the array is replaced by Session("UpdChk") on every request.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
#Region "COMMON"
    ''' <summary>
    ''' Shared helper used here for logging, wareki year text, master lookups and SQL text
    ''' sanitizing.
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced on every request by the Param structure from the session, so its initial value is
    ''' only a placeholder until Page_Load runs.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct
#End Region
#Region "Page_Load"
    ''' <summary>
    ''' Copies the session parameters into fields on every request, because each postback gets a new
    ''' page instance; it sets up the controls and loads data only on the first request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ctr As Object
        Dim chldctr As Object
        Dim cname1 As String
        'セッションのチェック
        If Session("Param") Is Nothing Then
            'セッション無し
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' Response.Redirect ends the response by default, so this branch is only reached when
            ' the session still holds Param.
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        '引数の取得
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

        ' Concatenates fixed-width parts, e.g. year 2015, month 2015-04, prefecture 1, insurer 5,
        ' div 0 gives "2015" + "201504" + "01" + "005" + "00".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")
        ' Restores the stamps from the last load or save; without this, a postback would start
        ' with empty slots and the UPDATE's UPDCHK condition would match nothing.
        If Session("UpdChk") IsNot Nothing Then
            gupdchk = Session("UpdChk")
        End If

        ' Postbacks keep control values through view state, so the data is read from the database
        ' only on the first request and after a save.
        If Not IsPostBack Then
            '初回処理
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            'ロック処理
            If pm.gLock = 1 Then
                '登録ボタンは押せなくする
                登録ボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            年度.Visible = False            '14/01
            ' These amounts cannot be typed in and are not checked by Gamen_Check, but
            ' Sql_Update_Set_01 still parses them, so they rely on the numeric text Gamen_Set put
            ' there.
            S031.ReadOnly = True        '14/10/06
            S032.ReadOnly = True        '14/10/06
            S033.ReadOnly = True        '14/10/06
            S034.ReadOnly = True        '14/10/06
            S035.ReadOnly = True        '14/10/06
            S036.ReadOnly = True        '14/10/06
            S037.ReadOnly = True        '14/10/06
            S038.ReadOnly = True        '14/10/06
            S039.ReadOnly = True        '14/10/06
            S041.ReadOnly = True        '14/10/06
            S051.ReadOnly = True        '14/10/06
            都道府県番号.ReadOnly = True
            都道府県名.ReadOnly = True
            保険者番号.ReadOnly = True
            保険者名.ReadOnly = True
            省令8条.ReadOnly = True

            ' Selecting the whole text on focus lets typing replace a formatted amount such as
            ' "1,234" instead of appending to it.
            S011.Attributes.Add("onfocus", "this.select();")
            S012.Attributes.Add("onfocus", "this.select();")
            S014.Attributes.Add("onfocus", "this.select();")
            S015.Attributes.Add("onfocus", "this.select();")
            S017.Attributes.Add("onfocus", "this.select();")
            S018.Attributes.Add("onfocus", "this.select();")
            S021.Attributes.Add("onfocus", "this.select();")
            S022.Attributes.Add("onfocus", "this.select();")
            S024.Attributes.Add("onfocus", "this.select();")
            S025.Attributes.Add("onfocus", "this.select();")
            S027.Attributes.Add("onfocus", "this.select();")
            S028.Attributes.Add("onfocus", "this.select();")
            S031.Attributes.Add("onfocus", "this.select();")
            S032.Attributes.Add("onfocus", "this.select();")
            S033.Attributes.Add("onfocus", "this.select();")
            S034.Attributes.Add("onfocus", "this.select();")
            S035.Attributes.Add("onfocus", "this.select();")
            S036.Attributes.Add("onfocus", "this.select();")
            S037.Attributes.Add("onfocus", "this.select();")
            S038.Attributes.Add("onfocus", "this.select();")
            S039.Attributes.Add("onfocus", "this.select();")
            S041.Attributes.Add("onfocus", "this.select();")
            S051.Attributes.Add("onfocus", "this.select();")
            都道府県番号.Attributes.Add("onfocus", "this.select();")
            都道府県名.Attributes.Add("onfocus", "this.select();")
            保険者番号.Attributes.Add("onfocus", "this.select();")
            保険者名.Attributes.Add("onfocus", "this.select();")
            省令8条.Attributes.Add("onfocus", "this.select();")

            ' Data_Set must run before the focus loop so the boxes hold data; it also stores the
            ' UPDCHK stamp that the first save will need.
            Call Data_Set()
            ' Controls are late-bound as Object, and only the children of each top-level control
            ' are inspected, not deeper descendants.
            For Each ctr In Page.Controls
                For Each chldctr In ctr.Controls
                    cname1 = chldctr.GetType().ToString
                    ' Hidden and read-only boxes (年度, S031 to S051, the key and name boxes) are
                    ' skipped, so focus goes to an editable amount box; Exit For leaves only the
                    ' inner loop.
                    If cname1 = "System.Web.UI.WebControls.TextBox" AndAlso (chldctr.Visible = True And chldctr.ReadOnly = False) Then
                        chldctr.Focus()
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub
#End Region

#Region "編集関数"
    ''' <summary>
    ''' Opens its own connection, fills the screen from the single matching row, and returns True;
    ''' on an error it shows an alert and returns False.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim Rd As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim dbaccess As New OdbcDbIf
        Dim Data_Set_Err As Boolean = False

        strSQL = Sql_Select_Set()
        Try
            '接続オープン
            dbaccess.Connect("kokuho", "kokuho", "kokuho", -1)
            '読み込み
            Rd = dbaccess.ExecuteSql2(strSQL, -1)
            ' When no row matches, Gamen_Set is not called, so the boxes keep their design-time
            ' values and no UPDCHK stamp is stored.
            If Rd.HasRows Then
                Rd.Read()

                'データ検索成功
                Call Gamen_Set(Rd)
            End If
            '接続クローズ
            dbaccess.Disconnect()
            Rd.Dispose()
            ' Reached only when nothing above threw, so True means the read completed, whether or
            ' not a row was found.
            Data_Set_Err = True
        Catch ex As Exception
            If Rd IsNot Nothing Then Rd.Dispose()
            dbaccess.Disconnect()
            Call JMsgBox("Data_Set", ex.Message)
            ' Exit Function leaves the return value at its default of False.
            Exit Function
        End Try
        Data_Set = Data_Set_Err
    End Function
    '********************************************************************************
    ' 処理名　：データ表示
    ' 機能　　：
    ' 返り値　：
    ' 備考　　：
    '********************************************************************************
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim Rd As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim Data_Set_Err As Boolean = False
        Dim FunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        strSQL = Sql_Select_Set()
        Try
            '読み込み
            Rd = db.ExecuteSql2(strSQL, -1)
            If Rd.HasRows Then
                Rd.Read()

                'データ検索成功
                Call Gamen_Set(Rd)
            End If
            Rd.Dispose()
            Data_Set_Err = True
        Catch ex As Exception
            Dim UserHostAddress As String = HttpContext.Current.Request.UserHostAddress
            Dim Browser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, UserHostAddress, Browser, guserid, "産繰入金額画", FunctionName, ex.Source, ex.Message))
            ' Rethrows after logging, so the caller's Catch rolls the transaction back instead of
            ' committing a partial save.
            Throw ex
        End Try
        Data_Set = Data_Set_Err
    End Function
    '********************************************************************************
    ' 処理名　：データ更新
    ' 機能　　：
    ' 返り値　：
    ' 備考　　：
    '********************************************************************************
    Private Function Data_Update() As Boolean
        Dim strSQL As String = ""
        Dim dbaccess As New OdbcDbIf
        Dim beginFlg1 As Boolean = False
        Dim Data_Update_Err As Boolean = False
        Dim today As DateTime = DateTime.Now    '排他制御用データ

        ' Builds a 20-character stamp from the time plus milliseconds: "2015/04/01 09:05:03" is 19
        ' characters, and millisecond 123 adds "123"; Substring(0, 20) keeps "2015/04/01
        ' 09:05:031".
        gupdchk(0) = today.ToString("yyyy/MM/dd HH:mm:ss") & CStr(today.Millisecond) '排他制御用データ
        ' At least one millisecond digit is always appended, so the text has at least 20
        ' characters and Substring cannot fail.
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            '接続オープン
            dbaccess.Connect("kokuho", "kokuho", "kokuho", -1)
            beginFlg1 = True
            'トランザクション開始
            dbaccess.BeginTransaction()
            '更新実行
            strSQL = Sql_Update_Set_01()
            ' A result of 0 is treated as no row left with the expected UPDCHK, meaning the row
            ' was changed since it was read; the thrown message makes the Catch roll back.
            If dbaccess.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If
            dbaccess.CommitTransaction()
            dbaccess.Disconnect()
            ' Only after commit does the written stamp become the expected one, so the next save
            ' from this page matches the row as now stored.
            gupdchk(1) = gupdchk(0)                             '排他制御用データ
            Session("UpdChk") = gupdchk                         '排他制御用データ
            Data_Update_Err = True
        Catch ex As Exception
            ' beginFlg1 is set only after Connect returns, so a failed connect skips rollback and
            ' disconnect.
            If beginFlg1 = True Then
                'ロールバック
                dbaccess.RollbackTransaction()
                dbaccess.Disconnect()
            End If
            Call JMsgBox("Data_Update", ex.Message)
            Exit Function
        End Try
        Data_Update = Data_Update_Err
    End Function
    '********************************************************************************
    ' 処理名　：データ更新
    ' 機能　　：
    ' 返り値　：True=正常、False=異常
    ' 備考　　：
    '********************************************************************************
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim strSQL As String = ""
        Dim Data_Update_Err As Boolean = False
        Dim FunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim today As DateTime = DateTime.Now    '排他制御用
        gupdchk(0) = today.ToString("yyyy/MM/dd HH:mm:ss") & CStr(today.Millisecond) '排他制御用データ
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            '更新実行
            strSQL = Sql_Update_Set_01()
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If
            ' Adopted before the caller commits; if a later step fails, 登録ボタン_Click puts back the
            ' stamp saved in sv_updchk, because the rollback restores the old UPDCHK in the table.
            gupdchk(1) = gupdchk(0)                             '排他制御用
            Session("UpdChk") = gupdchk                         '排他制御用
            Data_Update_Err = True
        Catch ex As Exception
            Dim UserHostAddress As String = HttpContext.Current.Request.UserHostAddress
            Dim Browser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, UserHostAddress, Browser, guserid, "産繰入金額画", FunctionName, ex.Source, ex.Message))
            Throw ex
        End Try
        Data_Update = Data_Update_Err
    End Function
#End Region

#Region "SQL文関数"
    ''' <summary>
    ''' Selects the one row keyed by year, prefecture number and insurer number, aliasing each
    ''' column with a tb1_ prefix that Gamen_Set reads by name.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim strSQL As String = ""

        strSQL = "select "
        strSQL += " tb1.S011 as tb1_S011"
        strSQL += ",tb1.年度 as tb1_年度"                  '14/01
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"  '14/01
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"      '14/01
        strSQL += ",tb1.S012 as tb1_S012"
        strSQL += ",tb1.S014 as tb1_S014"
        strSQL += ",tb1.S015 as tb1_S015"
        strSQL += ",tb1.S021 as tb1_S021"
        strSQL += ",tb1.S022 as tb1_S022"
        strSQL += ",tb1.S024 as tb1_S024"
        strSQL += ",tb1.S017 as tb1_S017"
        strSQL += ",tb1.S018 as tb1_S018"
        strSQL += ",tb1.S025 as tb1_S025"
        strSQL += ",tb1.S027 as tb1_S027"
        strSQL += ",tb1.S028 as tb1_S028"
        strSQL += ",tb1.S031 as tb1_S031"
        strSQL += ",tb1.S032 as tb1_S032"                  '14/10/06
        strSQL += ",tb1.S033 as tb1_S033"                  '14/10/06
        strSQL += ",tb1.S034 as tb1_S034"                  '14/10/06
        strSQL += ",tb1.S035 as tb1_S035"                  '14/10/06
        strSQL += ",tb1.S036 as tb1_S036"                  '14/10/06
        strSQL += ",tb1.S037 as tb1_S037"                  '14/10/06
        strSQL += ",tb1.S038 as tb1_S038"                  '14/10/06
        strSQL += ",tb1.S039 as tb1_S039"                  '14/10/06
        strSQL += ",tb1.S041 as tb1_S041"                  '14/10/06
        strSQL += ",tb1.S051 as tb1_S051"                  '14/10/06
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        strSQL += ",tb1.UPDCHK as tb1_UPDCHK"
        strSQL += " from 繰入金額S as tb1"
        'WHERE条件
        strSQL += "  where tb1.年度 =  " & "'" & gﾈﾝﾄﾞ & "'"                    '14/01
        ' The two numeric keys are inserted unquoted as plain integers, while the year on the line
        ' above is inserted as a quoted literal.
        strSQL += "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()  '14/01
        strSQL += "  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()      '14/01
        strSQL += ";"
        Return strSQL
    End Function
    '********************************************************************************
    ' 処理名　：画面項目セット
    ' 機能　　：
    ' 備考　　：
    '********************************************************************************
    Private Function Gamen_Set(ByVal Rd As System.Data.Odbc.OdbcDataReader) As Boolean
        年度.Text = IIf(IsDBNull(Rd("tb1_年度")) = False, Rd("tb1_年度"), "")                              '14/01
        ' A NULL amount shows as "0", and others get thousands separators, e.g. 1234567 becomes
        ' "1,234,567" and 0 stays "0" because of the final 0 placeholder.
        S011.Text = IIf(IsDBNull(Rd("tb1_S011")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S011")), "0")
        S012.Text = IIf(IsDBNull(Rd("tb1_S012")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S012")), "0")
        S014.Text = IIf(IsDBNull(Rd("tb1_S014")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S014")), "0")
        S015.Text = IIf(IsDBNull(Rd("tb1_S015")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S015")), "0")
        S017.Text = IIf(IsDBNull(Rd("tb1_S017")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S017")), "0")
        S018.Text = IIf(IsDBNull(Rd("tb1_S018")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S018")), "0")
        S021.Text = IIf(IsDBNull(Rd("tb1_S021")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S021")), "0")
        S022.Text = IIf(IsDBNull(Rd("tb1_S022")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S022")), "0")
        S024.Text = IIf(IsDBNull(Rd("tb1_S024")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S024")), "0")
        S025.Text = IIf(IsDBNull(Rd("tb1_S025")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S025")), "0")
        S027.Text = IIf(IsDBNull(Rd("tb1_S027")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S027")), "0")
        S028.Text = IIf(IsDBNull(Rd("tb1_S028")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S028")), "0")
        S031.Text = IIf(IsDBNull(Rd("tb1_S031")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S031")), "0")
        S032.Text = IIf(IsDBNull(Rd("tb1_S032")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S032")), "0")        '14/10/06
        S033.Text = IIf(IsDBNull(Rd("tb1_S033")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S033")), "0")        '14/10/06
        S034.Text = IIf(IsDBNull(Rd("tb1_S034")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S034")), "0")        '14/10/06
        S035.Text = IIf(IsDBNull(Rd("tb1_S035")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S035")), "0")        '14/10/06
        S036.Text = IIf(IsDBNull(Rd("tb1_S036")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S036")), "0")        '14/10/06
        S037.Text = IIf(IsDBNull(Rd("tb1_S037")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S037")), "0")        '14/10/06
        S038.Text = IIf(IsDBNull(Rd("tb1_S038")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S038")), "0")        '14/10/06
        S039.Text = IIf(IsDBNull(Rd("tb1_S039")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S039")), "0")        '14/10/06
        S041.Text = IIf(IsDBNull(Rd("tb1_S041")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S041")), "0")        '14/10/06
        S051.Text = IIf(IsDBNull(Rd("tb1_S051")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_S051")), "0")        '14/10/06
        年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度"                          '14/08/29
        都道府県番号.Text = IIf(IsDBNull(Rd("tb1_都道府県番号")) = False, String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")       '14/01
        都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD=" & Decimal.Parse(都道府県番号.Text), "")     '14/01
        保険者番号.Text = IIf(IsDBNull(Rd("tb1_保険者番号")) = False, String.Format("{0:000}", Rd("tb1_保険者番号")), "0")      '14/01
        保険者名.Text = cm.Refer("保険者マスタ", "HNM", "TCD=" & Decimal.Parse(都道府県番号.Text) & " And HCD=" & Decimal.Parse(保険者番号.Text), "")          '14/01
        省令8条.Text = cm.Refer("算定省令", "産前", "NENDO='" & gﾈﾝﾄﾞ & "' And TCD=" & Decimal.Parse(都道府県番号.Text) & " And HCD=" & Decimal.Parse(保険者番号.Text), "")        '14/01
        見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度 国民健康保険産前産後保険料負担金繰入金額算出基礎表"     '14/01        '15/04/09
        gupdchk(0) = ""                                         ' 排他制御用データ
        ' The UPDCHK just read becomes the value the next UPDATE requires, and slot 0 is cleared
        ' until a save generates a new stamp.
        gupdchk(1) = Rd("tb1_UPDCHK")
        ' Written to the session so postback handlers, which run on a new page instance, see this
        ' stamp.
        Session("UpdChk") = gupdchk                             '排他制御用データ
        ' Always True; errors from the reader or lookups propagate to the caller's Catch.
        Gamen_Set = True

    End Function
#End Region

#Region "チェック関数"
    ''' <summary>
    ''' Validates only the editable amounts S011 to S028. Full-width digits are narrowed first, so
    ''' they pass Decimal.TryParse. An invalid box is set to 0, the first invalid box gets focus, and False
    ''' is returned. Valid boxes are reformatted with thousands separators.
    ''' </summary>
    Private Function Gamen_Check() As Boolean

        ' True means every box passed; it is only set after all twelve boxes are processed.
        Dim chk_Err As Boolean = False
        Dim hasErr As Boolean = False
        Dim ctlTextBox As TextBox = Nothing

        'Text in textbox convert.(zenkaku text to hankaku text)
        S011.Text = StrConv(S011.Text, VbStrConv.Narrow)
        'Text in textbox is number or not.
        If Not Decimal.TryParse(S011.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            'Is not number.
            S011.Text = 0
            ' hasErr keeps the first failing box, so focus goes to the earliest bad entry in the
            ' order listed rather than the last.
            If hasErr = False Then
                hasErr = True
                ctlTextBox = S011
            End If
        Else
            ' Reformats in place, so the text saved later is the rounded formatted value: "12.6"
            ' is shown as "13", and Sql_Update_Set_01 then writes 13.
            S011.Text = String.Format("{0:###,###,###,##0}", CDec(S011.Text))
        End If
        'Text in textbox convert.(zenkaku text to hankaku text)
        S012.Text = StrConv(S012.Text, VbStrConv.Narrow)
        'Text in textbox is number or not.
        If Not Decimal.TryParse(S012.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            'Is not number.
            S012.Text = 0
            If hasErr = False Then
                hasErr = True
                ctlTextBox = S012
            End If
        Else
            S012.Text = String.Format("{0:###,###,###,##0}", CDec(S012.Text))
        End If
        'Text in textbox convert.(zenkaku text to hankaku text)
        S014.Text = StrConv(S014.Text, VbStrConv.Narrow)
        'Text in textbox is number or not.
        If Not Decimal.TryParse(S014.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            'Is not number.
            S014.Text = 0
            If hasErr = False Then
                hasErr = True
                ctlTextBox = S014
            End If
        Else
            S014.Text = String.Format("{0:###,###,###,##0}", CDec(S014.Text))
        End If
        'Text in textbox convert.(zenkaku text to hankaku text)
        S015.Text = StrConv(S015.Text, VbStrConv.Narrow)
        'Text in textbox is number or not.
        If Not Decimal.TryParse(S015.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            'Is not number.
            S015.Text = 0
            If hasErr = False Then
                hasErr = True
                ctlTextBox = S015
            End If
        Else
            S015.Text = String.Format("{0:###,###,###,##0}", CDec(S015.Text))
        End If
        'Text in textbox convert.(zenkaku text to hankaku text)
        S017.Text = StrConv(S017.Text, VbStrConv.Narrow)
        'Text in textbox is number or not.
        If Not Decimal.TryParse(S017.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            'Is not number.
            S017.Text = 0
            If hasErr = False Then
                hasErr = True
                ctlTextBox = S017
            End If
        Else
            S017.Text = String.Format("{0:###,###,###,##0}", CDec(S017.Text))
        End If
        'Text in textbox convert.(zenkaku text to hankaku text)
        S018.Text = StrConv(S018.Text, VbStrConv.Narrow)
        'Text in textbox is number or not.
        If Not Decimal.TryParse(S018.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            'Is not number.
            S018.Text = 0
            If hasErr = False Then
                hasErr = True
                ctlTextBox = S018
            End If
        Else
            S018.Text = String.Format("{0:###,###,###,##0}", CDec(S018.Text))
        End If
        'Text in textbox convert.(zenkaku text to hankaku text)
        S021.Text = StrConv(S021.Text, VbStrConv.Narrow)
        'Text in textbox is number or not.
        If Not Decimal.TryParse(S021.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            'Is not number.
            S021.Text = 0
            If hasErr = False Then
                hasErr = True
                ctlTextBox = S021
            End If
        Else
            S021.Text = String.Format("{0:###,###,###,##0}", CDec(S021.Text))
        End If
        'Text in textbox convert.(zenkaku text to hankaku text)
        S022.Text = StrConv(S022.Text, VbStrConv.Narrow)
        'Text in textbox is number or not.
        If Not Decimal.TryParse(S022.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            'Is not number.
            S022.Text = 0
            If hasErr = False Then
                hasErr = True
                ctlTextBox = S022
            End If
        Else
            S022.Text = String.Format("{0:###,###,###,##0}", CDec(S022.Text))
        End If
        'Text in textbox convert.(zenkaku text to hankaku text)
        S024.Text = StrConv(S024.Text, VbStrConv.Narrow)
        'Text in textbox is number or not.
        If Not Decimal.TryParse(S024.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            'Is not number.
            S024.Text = 0
            If hasErr = False Then
                hasErr = True
                ctlTextBox = S024
            End If
        Else
            S024.Text = String.Format("{0:###,###,###,##0}", CDec(S024.Text))
        End If
        'Text in textbox convert.(zenkaku text to hankaku text)
        S025.Text = StrConv(S025.Text, VbStrConv.Narrow)
        'Text in textbox is number or not.
        If Not Decimal.TryParse(S025.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            'Is not number.
            S025.Text = 0
            If hasErr = False Then
                hasErr = True
                ctlTextBox = S025
            End If
        Else
            S025.Text = String.Format("{0:###,###,###,##0}", CDec(S025.Text))
        End If
        'Text in textbox convert.(zenkaku text to hankaku text)
        S027.Text = StrConv(S027.Text, VbStrConv.Narrow)
        'Text in textbox is number or not.
        If Not Decimal.TryParse(S027.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            'Is not number.
            S027.Text = 0
            If hasErr = False Then
                hasErr = True
                ctlTextBox = S027
            End If
        Else
            S027.Text = String.Format("{0:###,###,###,##0}", CDec(S027.Text))
        End If
        'Text in textbox convert.(zenkaku text to hankaku text)
        S028.Text = StrConv(S028.Text, VbStrConv.Narrow)
        'Text in textbox is number or not.
        If Not Decimal.TryParse(S028.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            'Is not number.
            S028.Text = 0
            If hasErr = False Then
                hasErr = True
                ctlTextBox = S028
            End If
        Else
            S028.Text = String.Format("{0:###,###,###,##0}", CDec(S028.Text))
        End If
        ' Every box has already been reset or reformatted at this point, so the user sees the
        ' corrected values with the alert.
        If hasErr = True Then
            Call JMsgBox("データチェック", "入力内容を確認して下さい。")
            ctlTextBox.Focus()
            chk_Err = False
        Else
            chk_Err = True
        End If
        Gamen_Check = chk_Err
    End Function
#End Region

#Region "SQL文作成"
    ''' <summary>
    ''' Builds the UPDATE for the keyed row from the current box text; Decimal.Parse strips the
    ''' separators, so "1,234" is written as 1234.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim strSQL As String = ""

        strSQL = "UPDATE 繰入金額S SET "
        strSQL = strSQL + " S011 =  " + Decimal.Parse(S011.Text).ToString
        strSQL = strSQL + ",S012 =  " + Decimal.Parse(S012.Text).ToString
        strSQL = strSQL + ",S014 =  " + Decimal.Parse(S014.Text).ToString
        strSQL = strSQL + ",S015 =  " + Decimal.Parse(S015.Text).ToString
        strSQL = strSQL + ",S017 =  " + Decimal.Parse(S017.Text).ToString
        strSQL = strSQL + ",S018 =  " + Decimal.Parse(S018.Text).ToString
        strSQL = strSQL + ",S021 =  " + Decimal.Parse(S021.Text).ToString
        strSQL = strSQL + ",S022 =  " + Decimal.Parse(S022.Text).ToString
        strSQL = strSQL + ",S024 =  " + Decimal.Parse(S024.Text).ToString
        strSQL = strSQL + ",S025 =  " + Decimal.Parse(S025.Text).ToString
        strSQL = strSQL + ",S027 =  " + Decimal.Parse(S027.Text).ToString
        strSQL = strSQL + ",S028 =  " + Decimal.Parse(S028.Text).ToString
        ' These read-only amounts are written back as they are displayed, so they depend on
        ' Gamen_Set having put numeric text in them.
        strSQL = strSQL + ",S031 =  " + Decimal.Parse(S031.Text).ToString
        strSQL = strSQL + ",S032 =  " + Decimal.Parse(S032.Text).ToString   '14/10/06
        strSQL = strSQL + ",S033 =  " + Decimal.Parse(S033.Text).ToString   '14/10/06
        strSQL = strSQL + ",S034 =  " + Decimal.Parse(S034.Text).ToString   '14/10/06
        strSQL = strSQL + ",S035 =  " + Decimal.Parse(S035.Text).ToString   '14/10/06
        strSQL = strSQL + ",S036 =  " + Decimal.Parse(S036.Text).ToString   '14/10/06
        strSQL = strSQL + ",S037 =  " + Decimal.Parse(S037.Text).ToString   '14/10/06
        strSQL = strSQL + ",S038 =  " + Decimal.Parse(S038.Text).ToString   '14/10/06
        strSQL = strSQL + ",S039 =  " + Decimal.Parse(S039.Text).ToString   '14/10/06
        strSQL = strSQL + ",S041 =  " + Decimal.Parse(S041.Text).ToString   '14/10/06
        strSQL = strSQL + ",S051 =  " + Decimal.Parse(S051.Text).ToString   '14/10/06
        ' The only text column; it is passed through ClsCommon.SanitizeSQL before being wrapped in
        ' single quotes.
        strSQL = strSQL + ",省令8条 = " + "'" & cm.SanitizeSQL(省令8条.Text) & "'"
        ' Writes the new stamp from gupdchk(0), which Data_Update sets just before building this
        ' statement.
        strSQL = strSQL + ",UPDCHK = " & "'" & gupdchk(0) & "'"        ' 排他制御用データ
        'WHERE条件
        strSQL = strSQL + "  where 年度 =  " & "'" & gﾈﾝﾄﾞ & "'"                       '14/01
        strSQL = strSQL + "  and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()     '14/01
        strSQL = strSQL + "  and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()         '14/01
        ' The row matches only while it still holds the stamp this page last read, so a change by
        ' another session leaves zero rows updated.
        strSQL = strSQL + " AND UPDCHK = '" & gupdchk(1) & "';"                ' 排他制御用データ

        Return strSQL
    End Function
#End Region

#Region "登録ボタン押下時の処理"
    ''' <summary>
    ''' Saves the screen: if validation passes, the update, ClsKousin's processing and the reload
    ''' run on one connection in one transaction, which is committed only when all three succeed.
    ''' </summary>
    Protected Sub 登録ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 登録ボタン.Click
        Dim dbaccess As New OdbcDbIf
        ' Holds the stamps as they were before this save, so a failed attempt can put them back
        ' after the rollback.
        Dim sv_updchk() As String = {String.Empty, String.Empty, String.Empty}
        Dim FunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        'チェック処理 
        If Gamen_Check() = True Then
            sv_updchk(0) = gupdchk(0)
            sv_updchk(1) = gupdchk(1)
            sv_updchk(2) = gupdchk(2)
            Try
                '接続オープン
                dbaccess.Connect("kokuho", "kokuho", "kokuho", -1)
                'トランザクション開始
                dbaccess.BeginTransaction()
                'データ更新処理
                Call Data_Update(dbaccess)
                戻るボタン.OnClientClick = ""
                ' Runs on the same connection and transaction as the update, so its changes roll
                ' back together with it on any failure.
                Dim oCls As New ClsKousin(dbaccess)
                oCls.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                oCls.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                oCls.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                oCls.産繰入金額更(0)  ' 12/11
                ' Reloading inside the transaction refreshes the boxes with the post-update row
                ' and stores its UPDCHK, the stamp just written, as the expected one.
                Call Data_Set(dbaccess)
                dbaccess.CommitTransaction()

                ' Only the first JMsgBox per response is rendered, because of its fixed script
                ' key; this success alert is the one shown.
                Call JMsgBox("データ登録", "入力したデータを登録しました。")
                戻るボタン.Focus()
            Catch ex As Exception
                ' The rollback restores the old UPDCHK in the table, so the expected stamp goes
                ' back to its value before the save and a retry can still match.
                gupdchk(0) = String.Empty
                gupdchk(1) = sv_updchk(1)
                gupdchk(2) = sv_updchk(2)
                Session("UpdChk") = gupdchk
                dbaccess.RollbackTransaction()
                Dim UserHostAddress As String = HttpContext.Current.Request.UserHostAddress
                Dim Browser As String = Request.Browser.Browser + Request.Browser.Version
                cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, UserHostAddress, Browser, guserid, "産繰入金額画", FunctionName, ex.Source, ex.Message))
                Call JMsgBox(FunctionName, ex.Message)
                Exit Sub
            Finally
                ' Runs on both success and failure, including the Exit Sub in the Catch.
                dbaccess.Disconnect()
            End Try
        End If
    End Sub
#End Region

#Region "仕様ボタン押下時の処理"
    ''' <summary>
    ''' Opens the specification PDF for the year in a new window, e.g. a year key in 2015 gives
    ''' "PDF/S010000_2015.pdf".
    ''' </summary>
    Protected Sub 仕様ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 仕様ボタン.Click
        Call Window_Open("PDF/S010000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")                   '14/01
    End Sub
#End Region

#Region "戻るボタン押下時の処理"
    ''' <summary>
    ''' Leaves the page, logging the visit as a completed entry or a cancel depending on whether a
    ''' save has cleared the confirm script.
    ''' </summary>
    Protected Sub 戻るボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 戻るボタン.Click
        '★「戻るﾎﾞﾀﾝ」ボタンが押下時
        'ロックの場合、一覧に戻る
        If pm.gLock = 1 Then
            ' On a locked screen the redirect ends the response, so neither the processing nor the
            ' logging below runs.
            If gmenu = "" Then
                Response.Redirect("産menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick here means 登録ボタン_Click cleared it during this page's session,
        ' since the locked case has already redirected.
        If 戻るボタン.OnClientClick = "" Then
            ' Called only after a save, with the page's year, prefecture and insurer keys.
            Dim oCls As New ClsSan()

            Call oCls.産S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)   '13/02
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), 保険者名.Text, "産前産後", "入力処理（繰入金額算出基礎表）", "")  '14/01        '15/04/09  '2023/09/11 タスクNo.109 No.28
        Else
            Call cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), 保険者名.Text, "産前産後", "入力処理（繰入金額算出基礎表）（キャンセル）", "")  '14/01        '15/04/09   '2023/09/11 タスクNo.109 No.28
        End If

        ' Reached only when the screen is not locked.
        If gmenu = "" Then
            Response.Redirect("産MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub
#End Region

#Region "画面起動時（別ウィンドウ）の処理"
    ''' <summary>
    ''' Registers a startup script that opens pName in a new window named pTitle, so calls with the
    ''' same title reuse that browser window.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' Random.Next(99999) returns 0 to 99998, and padding to five digits gives keys such as
        ' "Key00042"; distinct keys keep several windows in one response from being dropped as
        ' duplicate registrations.
        Dim keyNo As Integer = New Random().Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & keyNo.ToString("00000"), "<script type='text/javascript'>" & "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')" & "</script>")

    End Sub
#End Region

#Region "JavaScript関係"
    '**************************************************************************
    ' 処理概要 : メッセージボックス表示
    ' 引数     : pMsg1 : MessageBoxで表示するタイトル
    ' 　　　   : pMsg2 : MessageBoxで表示するメッセージ
    ' 戻り値　 : なし
    ' 機能説明 : メッセージボックスを表示する
    ' 備考     : なし
    '**************************************************************************
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Removes line breaks and quote characters so the message cannot end the single-quoted
        ' JavaScript string; the "\n" written on the next line becomes the line break between
        ' title and message.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub
#End Region
End Class
