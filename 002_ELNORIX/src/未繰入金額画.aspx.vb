' Shows one row of the 繰入金額 table, chosen by the fiscal year, prefecture number and insurer number
' from the session parameter, and lets the user edit the amounts and save them. Page_Load copies
' the session parameter into fields and, on the first request only, calls Data_Set, which runs the
' Sql_Select_Set query and hands the row to Gamen_Set to fill the boxes and record the row's
' UPDCHK value. 登録ボタン_Click validates with Gamen_Check, then in one transaction runs
' Data_Update(db), ClsKousin's 未繰入金額更 and Data_Set(db) before committing. Data_Update(db) updates
' the row only if UPDCHK still equals the value that was read. The gupdchk array, kept in
' Session("UpdChk") across postbacks, carries the new and last-read check values between these
' calls. Errors reach the user as a browser alert through JMsgBox.
Imports System.Data.Odbc
Imports System.Reflection
Imports System.Web

Partial Public Class 未繰入金額画
    Inherits System.Web.UI.Page
    Private guserid As String                   'ログインユーザーID
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer            '都道府県番号
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer              '保険者番号
    Private gﾈﾝｹﾞﾂ As Date                      '年月
    Private gﾈﾝﾄﾞ As Date                        '年度
    Private gdiv As Integer                     '法別
    Private gmenu As String                     '呼出元メニュー
    Private gikbn1 As Integer                   '医療計
    Private gikbn2 As Integer                   '医療分保険者
    Private gikbn3 As Integer                   '医療分被保険者
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    Private gchkkey As String
    ''' <summary>
    ''' Check values shared by the methods below and across postbacks: index 0 holds a freshly
    ''' generated stamp waiting to be written, index 1 the UPDCHK value the next UPDATE must match,
    ''' and index 2 is only saved and restored around a failed save; only indexes 0 to 2 are used in
    ''' this file.
    ''' </summary>
    Private gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Private cm As New ClsCommon                 'ｺﾓﾝｸﾗｽ
    Public pm As ClsCommon.Param_Struct = Nothing   'ﾊﾟﾗﾒｰﾀ構造体

    ' 画面の初期設定
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim ctl As Object           'コントロールオブジェクト
        Dim c As Object             'Collection内の子コントロール

        'ログインされていない場合にはログインページに遷移します。
        If Session("Param") Is Nothing Then
            ' Redirect with a single argument ends the response, so the parameter copy below is
            ' never reached without a session parameter.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        'パラメータの引き継き
        guserid = pm.guserid                     'ログインユーザーID
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ           '都道府県番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ             '保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                         '年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                           '年度
        gdiv = pm.gdiv                          '法別
        gmenu = pm.gmenu                        '呼出元メニュー

        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3

        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' Builds a 17-character key from the 4-digit year of 年度, the yyyyMM of 年月, the prefecture
        ' padded to 2 digits, the insurer padded to 3 and 法別 padded to 2; e.g. prefecture 1,
        ' insurer 7 and 法別 3 contribute "01", "007" and "03".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        'セッション更新チェック情報の格納
        If Not Session("UpdChk") Is Nothing Then
            ' Restores the check values from an earlier request, so the UPDCHK read on the first
            ' load is still available when 登録ボタン posts back.
            gupdchk = CType(Session("UpdChk"), String())
        End If


        ' Setup and loading run only on the first request; on postbacks the boxes keep what the
        ' user typed, and the check values come from the session instead.
        If Not IsPostBack Then

            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' When gLock is 1 the record is view-only: saving is hidden, and leaving needs no
            ' confirmation.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            '初期処理
            年度.Visible = False

            ' These boxes cannot be typed into, so Gamen_Check does not validate them, but
            ' Sql_Update_Set_01 still writes back whatever text Gamen_Set put in them.
            M015.ReadOnly = True
            M031.ReadOnly = True
            M032.ReadOnly = True
            M033.ReadOnly = True
            M034.ReadOnly = True
            M035.ReadOnly = True
            都道府県番号.ReadOnly = True
            都道府県名.ReadOnly = True
            保険者番号.ReadOnly = True
            保険者名.ReadOnly = True
            省令8条.ReadOnly = True

            ' Selecting the whole content on focus lets a typed number replace the old value
            ' instead of being appended to it.
            M011.Attributes.Add("onfocus", "this.select();")
            M012.Attributes.Add("onfocus", "this.select();")
            M013.Attributes.Add("onfocus", "this.select();")
            M014.Attributes.Add("onfocus", "this.select();")
            M015.Attributes.Add("onfocus", "this.select();")
            M021.Attributes.Add("onfocus", "this.select();")
            M022.Attributes.Add("onfocus", "this.select();")
            M023.Attributes.Add("onfocus", "this.select();")
            M024.Attributes.Add("onfocus", "this.select();")

            M031.Attributes.Add("onfocus", "this.select();")
            M032.Attributes.Add("onfocus", "this.select();")
            M033.Attributes.Add("onfocus", "this.select();")
            M034.Attributes.Add("onfocus", "this.select();")
            M035.Attributes.Add("onfocus", "this.select();")

            都道府県番号.Attributes.Add("onfocus", "this.select();")
            都道府県名.Attributes.Add("onfocus", "this.select();")
            保険者番号.Attributes.Add("onfocus", "this.select();")
            保険者名.Attributes.Add("onfocus", "this.select();")
            省令8条.Attributes.Add("onfocus", "this.select();")


            'データを表示する
            Data_Set()


            'テキストボックス使用可・入力モードセット

            For Each ctl In Me.Page.Controls
                ' Only the direct children of each top-level page control are searched, and the
                ' type name must match TextBox exactly, so derived text box types are skipped.
                For Each c In ctl.Controls
                    If c.GetType().ToString = "System.Web.UI.WebControls.TextBox" Then
                        If c.Visible = True And c.ReadOnly = False Then

                            ' Exit For leaves only the inner loop, so the outer loop goes on to
                            ' the next top-level control.
                            c.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next

        End If


    End Sub

    ''' <summary>
    ''' Opens its own connection and loads at most the first row of the query into the screen. It
    ''' returns True whenever no exception occurred, even if no row matched. On error it releases
    ''' the reader and connection and shows the message as an alert instead of throwing.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Dim odr As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim db As New OdbcDbIf
        Dim flg As Boolean = False

        'SQL文の取得
        strSQL = Sql_Select_Set()

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)

            'データリーダー取得
            odr = db.ExecuteSql2(strSQL, -1)

            ' With no matching row the boxes keep their markup values and the check values are not
            ' refreshed.
            If odr.HasRows Then
                odr.Read()
                'データを格納する
                Gamen_Set(odr)
            End If

            db.Disconnect()
            odr.Dispose()
            flg = True

        Catch ex As Exception
            If odr IsNot Nothing Then odr.Dispose()
            db.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try

        Data_Set = flg

    End Function

    ''' <summary>
    ''' Runs on the caller's connection and transaction, so the re-read in 登録ボタン_Click sees its own
    ''' uncommitted update. It neither connects nor disconnects. On error it passes the client
    ''' address, browser, user, page, method and exception details to cm.LogWrite and rethrows, so
    ''' the caller can roll back.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean

        Dim odr As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim flg As Boolean = False
        Dim method = MethodBase.GetCurrentMethod().Name
        Dim userHostAddress As String
        Dim browserInfo As String

        'SQL文の取得
        strSQL = Sql_Select_Set()

        Try
            'データリーダー取得
            odr = db.ExecuteSql2(strSQL, -1)

            If odr.HasRows Then
                odr.Read()
                'データを格納する
                Gamen_Set(odr)
            End If

            odr.Dispose()
            flg = True

        Catch ex As Exception
            userHostAddress = HttpContext.Current.Request.UserHostAddress
            browserInfo = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, userHostAddress, browserInfo, guserid, "未繰入金額画", method, ex.Source, ex.Message))
            Throw ex
        End Try

        Data_Set = flg

    End Function

    ''' <summary>
    ''' Uses its own connection and transaction around a single UPDATE. If the statement reports 0,
    ''' the stored UPDCHK no longer matched the value read, so an error is raised, the transaction
    ''' is rolled back and the message is shown as an alert.
    ''' </summary>
    Private Function Data_Update() As Boolean

        Dim strSQL As String = ""
        Dim db As New OdbcDbIf
        Dim con As Boolean = False
        Dim flg As Boolean = False

        Dim nowDt As DateTime = DateTime.Now
        ' "yyyy/MM/dd HH:mm:ss" is 19 characters, and cutting the result to 20 keeps only the
        ' first digit of the appended millisecond: 7 ms adds "7", while 456 ms adds "4".
        gupdchk(0) = nowDt.ToString("yyyy/MM/dd HH:mm:ss") & nowDt.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            con = True
            'トランザクション開始
            db.BeginTransaction()

            'SQL文の取得
            strSQL = Sql_Update_Set_01()

            'STEP3:データ更新
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            db.CommitTransaction()
            db.Disconnect()

            ' Only after the commit does the written stamp become the value to match, and it is
            ' saved to the session so a further save on a later postback matches without
            ' reloading.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            flg = True

        Catch ex As Exception
            ' Rollback and disconnect run only if Connect succeeded.
            If con Then
                db.RollbackTransaction()
                db.Disconnect()
            End If
            JMsgBox("Data_Update", ex.Message)
        End Try

        Data_Update = flg

    End Function

    ''' <summary>
    ''' Runs the same UPDATE inside the caller's transaction; committing or rolling back is left to
    ''' the caller. The new stamp goes into the session before the caller commits, so 登録ボタン_Click
    ''' must restore the old values if a later step fails.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean

        Dim strSQL As String = ""
        Dim flg As Boolean = False
        ' The method name is taken by reflection only for the error log line.
        Dim method = MethodBase.GetCurrentMethod().Name
        Dim userHostAddress As String
        Dim browserInfo As String

        Dim nowDt As DateTime = DateTime.Now
        gupdchk(0) = nowDt.ToString("yyyy/MM/dd HH:mm:ss") & nowDt.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            'SQL文の取得

            strSQL = Sql_Update_Set_01()

            'STEP3:データ更新
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            flg = True
        Catch ex As Exception
            userHostAddress = HttpContext.Current.Request.UserHostAddress
            browserInfo = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, userHostAddress, browserInfo, guserid, "未繰入金額画", method, ex.Source, ex.Message))
            Throw ex
        End Try

        Data_Update = flg

    End Function

    ' 表示用SQL文字列の取得
    Private Function Sql_Select_Set() As String

        Dim strSQL As String = ""

        ' Each column gets a tb1_ alias because Gamen_Set reads the row by those names.
        strSQL = "select " & _
                 " tb1.M011 as tb1_M011" & _
                 ",tb1.年度 as tb1_年度" & _
                 ",tb1.都道府県番号 as tb1_都道府県番号" & _
                 ",tb1.保険者番号 as tb1_保険者番号" & _
                 ",tb1.M012 as tb1_M012" & _
                 ",tb1.M013 as tb1_M013" & _
                 ",tb1.M014 as tb1_M014" & _
                 ",tb1.M021 as tb1_M021" & _
                 ",tb1.M022 as tb1_M022" & _
                 ",tb1.M023 as tb1_M023" & _
                 ",tb1.M024 as tb1_M024" & _
                 ",tb1.M015 as tb1_M015" & _
                 ",tb1.M031 as tb1_M031" & _
                 ",tb1.M032 as tb1_M032" & _
                 ",tb1.M033 as tb1_M033" & _
                 ",tb1.M034 as tb1_M034" & _
                 ",tb1.M035 as tb1_M035" & _
                 ",tb1.省令8条 as tb1_省令8条" & _
                 ",tb1.UPDCHK as tb1_UPDCHK" & _
                 " from 繰入金額 as tb1"

        ' gﾈﾝﾄﾞ is concatenated as a Date, so its text follows the current culture's date format;
        ' Sql_Update_Set_01 builds the same key the same way, so both statements address the same
        ' row.
        strSQL = strSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & _
                          " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & _
                          " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        strSQL = strSQL & ";"

        Sql_Select_Set = strSQL

    End Function

    ' 取得データを画面にセットする
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        年度.Text = IIf(Not IsDBNull(Rd("tb1_年度")), Rd("tb1_年度"), "")
        ' Amounts are shown with thousands separators and no decimals, so a fraction is rounded
        ' for display, e.g. 1234567.6 shows as 1,234,568; a NULL shows as 0.
        M011.Text = IIf(Not IsDBNull(Rd("tb1_M011")), String.Format("{0:###,###,###,##0}", Rd("tb1_M011")), "0")
        M012.Text = IIf(Not IsDBNull(Rd("tb1_M012")), String.Format("{0:###,###,###,##0}", Rd("tb1_M012")), "0")
        M013.Text = IIf(Not IsDBNull(Rd("tb1_M013")), String.Format("{0:###,###,###,##0}", Rd("tb1_M013")), "0")
        M014.Text = IIf(Not IsDBNull(Rd("tb1_M014")), String.Format("{0:###,###,###,##0}", Rd("tb1_M014")), "0")
        M015.Text = IIf(Not IsDBNull(Rd("tb1_M015")), String.Format("{0:###,###,###,##0}", Rd("tb1_M015")), "0")

        M021.Text = IIf(Not IsDBNull(Rd("tb1_M021")), String.Format("{0:###,###,###,##0}", Rd("tb1_M021")), "0")
        M022.Text = IIf(Not IsDBNull(Rd("tb1_M022")), String.Format("{0:###,###,###,##0}", Rd("tb1_M022")), "0")
        M023.Text = IIf(Not IsDBNull(Rd("tb1_M023")), String.Format("{0:###,###,###,##0}", Rd("tb1_M023")), "0")
        M024.Text = IIf(Not IsDBNull(Rd("tb1_M024")), String.Format("{0:###,###,###,##0}", Rd("tb1_M024")), "0")

        M031.Text = IIf(Not IsDBNull(Rd("tb1_M031")), String.Format("{0:###,###,###,##0}", Rd("tb1_M031")), "0")
        M032.Text = IIf(Not IsDBNull(Rd("tb1_M032")), String.Format("{0:###,###,###,##0}", Rd("tb1_M032")), "0")
        M033.Text = IIf(Not IsDBNull(Rd("tb1_M033")), String.Format("{0:###,###,###,##0}", Rd("tb1_M033")), "0")
        M034.Text = IIf(Not IsDBNull(Rd("tb1_M034")), String.Format("{0:###,###,###,##0}", Rd("tb1_M034")), "0")
        M035.Text = IIf(Not IsDBNull(Rd("tb1_M035")), String.Format("{0:###,###,###,##0}", Rd("tb1_M035")), "0")


        年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"

        都道府県番号.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD=" & Decimal.Parse(都道府県番号.Text), "")
        保険者番号.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        保険者名.Text = cm.Refer("保険者マスタ", "HNM", "TCD=" & Decimal.Parse(都道府県番号.Text) & " And HCD=" & Decimal.Parse(保険者番号.Text), "")
        省令8条.Text = cm.Refer("算定省令", "未就", "NENDO='" & gﾈﾝﾄﾞ & "' And TCD=" & Decimal.Parse(都道府県番号.Text) & " And HCD=" & Decimal.Parse(保険者番号.Text), "")


        見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度 国民健康保険未就学児均等割保険料負担金繰入金額算出基礎表"


        '更新チェック用データを格納する
        gupdchk(0) = ""
        ' This UPDCHK is the value the next UPDATE must still find. Index 0 is cleared because no
        ' new stamp exists yet, and the session copy lets the 登録ボタン postback use it.
        gupdchk(1) = Rd("tb1_UPDCHK")
        Session("UpdChk") = gupdchk

        Return True

    End Function

    ''' <summary>
    ''' データを更新するSQL文を生成します。
    ''' </summary>
    ''' <returns>SQL文</returns>
    Private Function Sql_Update_Set_01() As String

        ' Each amount goes through Decimal.Parse, which drops the separators added by Gamen_Set or
        ' Gamen_Check, e.g. "1,234" is written as 1234; a box that does not parse throws here,
        ' inside the caller's Try.
        Dim strSQL As String = "UPDATE 繰入金額 SET "

        strSQL = strSQL & " M011 =  " & Decimal.Parse(M011.Text).ToString
        strSQL = strSQL & ",M012 =  " & Decimal.Parse(M012.Text).ToString
        strSQL = strSQL & ",M013 =  " & Decimal.Parse(M013.Text).ToString
        strSQL = strSQL & ",M014 =  " & Decimal.Parse(M014.Text).ToString
        strSQL = strSQL & ",M015 =  " & Decimal.Parse(M015.Text).ToString

        strSQL = strSQL & ",M021 =  " & Decimal.Parse(M021.Text).ToString
        strSQL = strSQL & ",M022 =  " & Decimal.Parse(M022.Text).ToString
        strSQL = strSQL & ",M023 =  " & Decimal.Parse(M023.Text).ToString
        strSQL = strSQL & ",M024 =  " & Decimal.Parse(M024.Text).ToString

        strSQL = strSQL & ",M031 =  " & Decimal.Parse(M031.Text).ToString
        strSQL = strSQL & ",M032 =  " & Decimal.Parse(M032.Text).ToString
        strSQL = strSQL & ",M033 =  " & Decimal.Parse(M033.Text).ToString
        strSQL = strSQL & ",M034 =  " & Decimal.Parse(M034.Text).ToString
        strSQL = strSQL & ",M035 =  " & Decimal.Parse(M035.Text).ToString

        strSQL = strSQL & ",省令8条 = '" & cm.SanitizeSQL(省令8条.Text) & "'"

        ' Writes the new stamp from index 0, while the condition on the next lines still matches
        ' the old one.
        strSQL = strSQL & ",UPDCHK = '" & gupdchk(0) & "'"

        strSQL = strSQL & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " & _
                          " and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & _
                          " and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' Matching the previously read UPDCHK means the row changes only if nobody has saved it
        ' since it was read.
        strSQL = strSQL & " AND UPDCHK = '" & gupdchk(1) & "';"

        Return strSQL

    End Function

    '入力内容チェック
    Private Function Gamen_Check() As Boolean

        ' Every editable amount is processed even after an error: bad ones are reset to 0 and good
        ' ones reformatted. The result is False, with focus on the first bad box, when any of them
        ' failed.
        Dim flg As Boolean = False  'エラーフラグ
        Dim txtError As System.Web.UI.WebControls.TextBox = Nothing


        '必須チェック
        M011.Text = StrConv(M011.Text, VbStrConv.Narrow)
        ' Full-width digits are narrowed first so they parse, e.g. "１２３４" becomes "1234" and is
        ' shown again as "1,234". Parsing uses NumberStyles.Any with the current culture, and an
        ' empty box fails and becomes 0.
        If Not Decimal.TryParse(M011.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            M011.Text = 0
            ' Only the first failing box is kept for focus, so the message points at the earliest
            ' one.
            If flg = False Then
                flg = True
                txtError = M011
            End If
        Else
            ' Reformatting rounds away any fraction, e.g. "1234.5" becomes "1,235", and that
            ' rounded text is what Sql_Update_Set_01 later saves.
            M011.Text = String.Format("{0:###,###,###,##0}", CDec(M011.Text))

        End If

        M012.Text = StrConv(M012.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(M012.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            M012.Text = 0
            If flg = False Then
                flg = True
                txtError = M012
            End If
        Else
            M012.Text = String.Format("{0:###,###,###,##0}", CDec(M012.Text))

        End If

        M013.Text = StrConv(M013.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(M013.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            M013.Text = 0
            If flg = False Then
                flg = True
                txtError = M013
            End If
        Else
            M013.Text = String.Format("{0:###,###,###,##0}", CDec(M013.Text))

        End If

        M014.Text = StrConv(M014.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(M014.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            M014.Text = 0
            If flg = False Then
                flg = True
                txtError = M014
            End If
        Else
            M014.Text = String.Format("{0:###,###,###,##0}", CDec(M014.Text))

        End If

        M021.Text = StrConv(M021.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(M021.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            M021.Text = 0
            If flg = False Then
                flg = True
                txtError = M021
            End If
        Else
            M021.Text = String.Format("{0:###,###,###,##0}", CDec(M021.Text))

        End If

        M022.Text = StrConv(M022.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(M022.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            M022.Text = 0
            If flg = False Then
                flg = True
                txtError = M022
            End If
        Else
            M022.Text = String.Format("{0:###,###,###,##0}", CDec(M022.Text))

        End If

        M023.Text = StrConv(M023.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(M023.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            M023.Text = 0
            If flg = False Then
                flg = True
                txtError = M023
            End If
        Else
            M023.Text = String.Format("{0:###,###,###,##0}", CDec(M023.Text))

        End If

        M024.Text = StrConv(M024.Text, VbStrConv.Narrow)
        If Not Decimal.TryParse(M024.Text, System.Globalization.NumberStyles.Any, Nothing, 0D) Then
            M024.Text = 0
            If flg = False Then
                flg = True
                txtError = M024
            End If
        Else
            M024.Text = String.Format("{0:###,###,###,##0}", CDec(M024.Text))

        End If


        ' All errors share one message.
        If flg = True Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            txtError.Focus()
            Return False
        End If

        Return True

    End Function

    '登録ボタン押下
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        ' The whole save runs on one connection and transaction: validation, Data_Update(db),
        ' 未繰入金額更 for the same year, prefecture and insurer, and a re-read through Data_Set(db),
        ' followed by a commit.
        Dim db As New OdbcDbIf
        Dim strUpdChk() As String = {String.Empty, String.Empty, String.Empty}
        Dim method = MethodBase.GetCurrentMethod().Name

        If Not Gamen_Check() Then
            Return
        End If


        ' Snapshot of the check values before Data_Update and Data_Set overwrite them. Example:
        ' read value X; Data_Update sets index 1 to a new stamp S; if 未繰入金額更 then fails, the
        ' rollback leaves the row at X, and index 1 is set back to X so the next try can still
        ' match.
        strUpdChk(0) = gupdchk(0)
        strUpdChk(1) = gupdchk(1)
        strUpdChk(2) = gupdchk(2)

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            'トランザクション開始
            db.BeginTransaction()

            Data_Update(db)
            '繰入金額更新処理
            Dim kousin As New ClsKousin(db) With {.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ, .gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, .gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ}
            ' Runs inside the same transaction, so its work commits or rolls back together with
            ' the UPDATE.
            kousin.未繰入金額更(0)

            '再表示
            Data_Set(db)

            'コミット
            db.CommitTransaction()
            戻るボタン.OnClientClick = ""
            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch ex As Exception
            ' Index 0 is cleared because the new stamp was never committed.
            gupdchk(0) = String.Empty
            gupdchk(1) = strUpdChk(1)
            gupdchk(2) = strUpdChk(2)
            Session("UpdChk") = gupdchk
            db.RollbackTransaction()
            Dim userHostAddress As String = HttpContext.Current.Request.UserHostAddress
            Dim browserInfo As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, userHostAddress, browserInfo, guserid, "未繰入金額画", method, ex.Source, ex.Message))
            JMsgBox(method, ex.Message)
        Finally
            ' Disconnect runs on both paths; the catch has already rolled back.
            db.Disconnect()

        End Try

    End Sub

    '仕様ボタン押下
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click

        ' Opens PDF/M010000_ followed by the four-digit year of 年度, using the window title 計算式表示.
        Window_Open("PDF/M010000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub

    '戻るボタン押下
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' In lock mode the handler leaves at once; Redirect ends the response, so no status update
        ' or log entry follows.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("未menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If


        ' OnClientClick is set only on the first load and cleared after a commit, and the property
        ' carries across postbacks, so an empty value means at least one save succeeded. Only then
        ' is the status updated; otherwise the exit is logged as a cancel.
        If 戻るボタン.OnClientClick = "" Then

            '国保処理状態更新（保険者単位）
            Dim man As New ClsMan
            man.未S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299) '未就学児入力中'

            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "未就学児", "入力処理（繰入金額算出基礎表）", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "未就学児", "入力処理（繰入金額算出基礎表）（キャンセル）", "")
        End If

        ' Returns to the calling menu, or to 未MENU1.aspx when no caller was passed.
        If gmenu = "" Then
            Response.Redirect("未MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If


    End Sub

    'Windowオープン処理（印刷プレビュー表示用）
    Private Sub Window_Open(ByVal pName As String, Optional pTitle As String = "印刷画面")

        ' The random key suffix, 0 to 99998 padded to five digits, gives each registration its own
        ' script key, so a repeated call in one request is not dropped as a duplicate.
        Dim ramdom As Integer
        ramdom = New Random().Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & ramdom.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")

    End Sub

    'メッセージボックス出力処理（クライアント側で出力）
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        ' Only pMsg2 is cleaned; pMsg1 goes into the script as given. The fixed key Mess1 means
        ' only the first message registered in a request is emitted.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")     '改行文字と、javascriptエラーになる"や'を取り除く
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & _
                                                                      pMsg2 & "'); </script>")

    End Sub

End Class
