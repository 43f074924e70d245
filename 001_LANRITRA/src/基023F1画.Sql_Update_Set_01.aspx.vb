' Code-behind for a Web Forms page that writes one input screen's values back to two tables,
' 様式23HF01 and 様式23HF012, for the row keyed by year, 都道府県番号 and 保険者番号. Sql_Update_Set_01 and
' Sql_Update_Set_02 build the UPDATE text from the page's text boxes and labels. Each statement is
' guarded by an UPDCHK stamp held in gupdchk. 登録ボタン_Click runs the checks, then the update,
' recalculation and redisplay in one transaction, and puts the stamps back if any step throws. The
' back button handler treats an empty OnClientClick as the sign that a save has just succeeded,
' and picks its log entry and redirect target from that.
Option Explicit On

Imports System.Data.Odbc
Imports CHKIB.ClsCommon
Imports CHKIB.ClsCommon.Param_Struct
Imports System.Web.HttpContext
Imports System.Web


Partial Public Class 基023F1画
    Inherits System.Web.UI.Page

    ' *--------------------------------------------------------------------------------------*
    ' 変数定義
    ' *--------------------------------------------------------------------------------------*
    Private guserid As String
    ''' <summary>
    ''' Together with gﾈﾝﾄﾞ these two numbers form the WHERE key of both UPDATE statements, so they
    ''' must still name the row that was loaded when the page opened.
    ''' </summary>
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Used as the 年度 key in the SQL, and formatted with "yyyy" to choose the specification PDF.
    ''' </summary>
    Private gﾈﾝﾄﾞ As Date
    ''' <summary>
    ''' Return page for the back button; an empty value sends the user to the fixed menu page
    ''' instead.
    ''' </summary>
    Private gmenu As String
    ''' <summary>
    ''' Only its gLock field is read here, in 戻るボタン_Click, to take the early redirect path.
    ''' </summary>
    Private pm As ClsCommon.Param_Struct

    ' *--------------------------------------------------------------------------------------*
    ' コントロール
    ' *--------------------------------------------------------------------------------------*
    Protected WithEvents H01001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01101 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01301 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01401 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01501 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01601 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01701 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01801 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H01901 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02001 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H02201 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H05301 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H059I As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents H060I As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' TCD and HCD are labels, yet Sql_Update_Set_01 parses their text as numbers, so they must
    ''' hold numeric text or building the statement throws.
    ''' </summary>
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HNM As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 算定省令 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' After a successful save its OnClientClick is set to an empty string, and 戻るボタン_Click reads
    ''' that as "just saved".
    ''' </summary>
    Protected WithEvents 戻るボタン As Global.System.Web.UI.WebControls.Button

    ' *--------------------------------------------------------------------------------------*
    ' SQL文生成(更新)
    '         基本情報ファイル更新処理
    ' *--------------------------------------------------------------------------------------*
    Private Function Sql_Update_Set_01() As String
        Dim retSql As String

        ' The result is a single UPDATE ending in a semicolon; it matches at most the rows
        ' carrying the year, prefecture and insurer key and the expected UPDCHK stamp.
        retSql = "UPDATE 様式23HF01 SET "

        '****** 事業所数等 ******'

        retSql = retSql & " H01101 =  " & Decimal.Parse(H01101.Text).ToString()
        retSql = retSql & ",H01201 =  " & Decimal.Parse(H01201.Text).ToString()
        retSql = retSql & ",H01301 =  " & Decimal.Parse(H01301.Text).ToString()
        retSql = retSql & ",H01401 =  " & Decimal.Parse(H01401.Text).ToString()
        retSql = retSql & ",H01501 =  " & Decimal.Parse(H01501.Text).ToString()
        retSql = retSql & ",H01601 =  " & Decimal.Parse(H01601.Text).ToString()
        retSql = retSql & ",H01701 =  " & Decimal.Parse(H01701.Text).ToString()
        retSql = retSql & ",H01801 =  " & Decimal.Parse(H01801.Text).ToString()
        retSql = retSql & ",H01901 =  " & Decimal.Parse(H01901.Text).ToString()
        retSql = retSql & ",H02001 =  " & Decimal.Parse(H02001.Text).ToString()
        retSql = retSql & ",H02201 =  " & Decimal.Parse(H02201.Text).ToString()

        ' H010xx is the one text column in each numbered group, so it is quoted and passed through
        ' cm.SanitizeSQL instead of being parsed as a number.
        retSql = retSql & ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"

        retSql = retSql & ",H04101 =  " & Decimal.Parse(H04101.Text).ToString()

        ' The same column set repeats for suffixes 02, 03 and 04, and a text box named for each
        ' column must exist on the page.
        retSql = retSql & ",H01102 =  " & Decimal.Parse(H01102.Text).ToString()
        retSql = retSql & ",H01202 =  " & Decimal.Parse(H01202.Text).ToString()
        retSql = retSql & ",H01302 =  " & Decimal.Parse(H01302.Text).ToString()
        retSql = retSql & ",H01402 =  " & Decimal.Parse(H01402.Text).ToString()
        retSql = retSql & ",H01502 =  " & Decimal.Parse(H01502.Text).ToString()
        retSql = retSql & ",H01602 =  " & Decimal.Parse(H01602.Text).ToString()
        retSql = retSql & ",H01702 =  " & Decimal.Parse(H01702.Text).ToString()
        retSql = retSql & ",H01802 =  " & Decimal.Parse(H01802.Text).ToString()
        retSql = retSql & ",H01902 =  " & Decimal.Parse(H01902.Text).ToString()
        retSql = retSql & ",H02002 =  " & Decimal.Parse(H02002.Text).ToString()
        retSql = retSql & ",H02202 =  " & Decimal.Parse(H02202.Text).ToString()

        retSql = retSql & ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"

        retSql = retSql & ",H04102 =  " & Decimal.Parse(H04102.Text).ToString()

        retSql = retSql & ",H01103 =  " & Decimal.Parse(H01103.Text).ToString()
        retSql = retSql & ",H01203 =  " & Decimal.Parse(H01203.Text).ToString()
        retSql = retSql & ",H01303 =  " & Decimal.Parse(H01303.Text).ToString()
        retSql = retSql & ",H01403 =  " & Decimal.Parse(H01403.Text).ToString()
        retSql = retSql & ",H01503 =  " & Decimal.Parse(H01503.Text).ToString()
        retSql = retSql & ",H01603 =  " & Decimal.Parse(H01603.Text).ToString()
        retSql = retSql & ",H01703 =  " & Decimal.Parse(H01703.Text).ToString()
        retSql = retSql & ",H01803 =  " & Decimal.Parse(H01803.Text).ToString()
        retSql = retSql & ",H01903 =  " & Decimal.Parse(H01903.Text).ToString()
        retSql = retSql & ",H02003 =  " & Decimal.Parse(H02003.Text).ToString()
        retSql = retSql & ",H02203 =  " & Decimal.Parse(H02203.Text).ToString()

        retSql = retSql & ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"

        retSql = retSql & ",H04103 =  " & Decimal.Parse(H04103.Text).ToString()

        retSql = retSql & ",H01104 =  " & Decimal.Parse(H01104.Text).ToString()
        retSql = retSql & ",H01204 =  " & Decimal.Parse(H01204.Text).ToString()
        retSql = retSql & ",H01304 =  " & Decimal.Parse(H01304.Text).ToString()
        retSql = retSql & ",H01404 =  " & Decimal.Parse(H01404.Text).ToString()
        retSql = retSql & ",H01504 =  " & Decimal.Parse(H01504.Text).ToString()
        retSql = retSql & ",H01604 =  " & Decimal.Parse(H01604.Text).ToString()
        retSql = retSql & ",H01704 =  " & Decimal.Parse(H01704.Text).ToString()
        retSql = retSql & ",H01804 =  " & Decimal.Parse(H01804.Text).ToString()
        retSql = retSql & ",H01904 =  " & Decimal.Parse(H01904.Text).ToString()
        retSql = retSql & ",H02004 =  " & Decimal.Parse(H02004.Text).ToString()
        retSql = retSql & ",H02204 =  " & Decimal.Parse(H02204.Text).ToString()

        retSql = retSql & ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"

        retSql = retSql & ",H04104 =  " & Decimal.Parse(H04104.Text).ToString()

        ' The I-suffixed columns follow the same numeric rule, with no text column in this group.
        retSql = retSql & ",H011I =  " & Decimal.Parse(H011I.Text).ToString()
        retSql = retSql & ",H012I =  " & Decimal.Parse(H012I.Text).ToString()
        retSql = retSql & ",H013I =  " & Decimal.Parse(H013I.Text).ToString()
        retSql = retSql & ",H014I =  " & Decimal.Parse(H014I.Text).ToString()
        retSql = retSql & ",H015I =  " & Decimal.Parse(H015I.Text).ToString()
        retSql = retSql & ",H016I =  " & Decimal.Parse(H016I.Text).ToString()
        retSql = retSql & ",H017I =  " & Decimal.Parse(H017I.Text).ToString()
        retSql = retSql & ",H018I =  " & Decimal.Parse(H018I.Text).ToString()
        retSql = retSql & ",H019I =  " & Decimal.Parse(H019I.Text).ToString()
        retSql = retSql & ",H020I =  " & Decimal.Parse(H020I.Text).ToString()
        retSql = retSql & ",H022I =  " & Decimal.Parse(H022I.Text).ToString()
        ' The key columns are also written from the labels, so the row's key is overwritten with
        ' whatever TCD and HCD show.
        retSql = retSql & ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString()
        retSql = retSql & ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString()
        retSql = retSql & ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' New stamp written on success; slot 0 of gupdchk holds the value that replaces the one
        ' read earlier.
        retSql = retSql & ",UPDCHK = '" & gupdchk(0) & "'"
        ' The Date is concatenated with Visual Basic's string conversion, so the resulting text
        ' has to compare equal to the stored 年度 value for the row to match.
        retSql = retSql & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" _
                        & "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                        & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' Optimistic check for this table: the row is updated only if its UPDCHK still equals
        ' gupdchk(1), so a change saved by another session in the meantime leaves zero rows
        ' affected.
        retSql = retSql & " AND UPDCHK = '" & gupdchk(1) & "';"

        Return retSql

    End Function


    ' *--------------------------------------------------------------------------------------*
    ' SQL文生成
    '         区分①収入見込額文表情報ファイル更新
    ' *--------------------------------------------------------------------------------------*
    Private Function Sql_Update_Set_02() As String

        Dim retSql As String

        ' Second table, same key and stamp scheme as Sql_Update_Set_01, but every column is
        ' numeric.
        retSql = "UPDATE 様式23HF012 SET "

        retSql = retSql & " H05301 =  " & Decimal.Parse(H05301.Text).ToString()
        retSql = retSql & ",H05401 =  " & Decimal.Parse(H05401.Text).ToString()
        retSql = retSql & ",H05501 =  " & Decimal.Parse(H05501.Text).ToString()
        retSql = retSql & ",H05601 =  " & Decimal.Parse(H05601.Text).ToString()
        retSql = retSql & ",H05701 =  " & Decimal.Parse(H05701.Text).ToString()
        retSql = retSql & ",H05801 =  " & Decimal.Parse(H05801.Text).ToString()
        retSql = retSql & ",H05901 =  " & Decimal.Parse(H05901.Text).ToString()
        retSql = retSql & ",H06001 =  " & Decimal.Parse(H06001.Text).ToString()

        retSql = retSql & ",H05302 =  " & Decimal.Parse(H05302.Text).ToString()
        retSql = retSql & ",H05402 =  " & Decimal.Parse(H05402.Text).ToString()
        retSql = retSql & ",H05502 =  " & Decimal.Parse(H05502.Text).ToString()
        retSql = retSql & ",H05602 =  " & Decimal.Parse(H05602.Text).ToString()
        retSql = retSql & ",H05702 =  " & Decimal.Parse(H05702.Text).ToString()
        retSql = retSql & ",H05802 =  " & Decimal.Parse(H05802.Text).ToString()
        retSql = retSql & ",H05902 =  " & Decimal.Parse(H05902.Text).ToString()
        retSql = retSql & ",H06002 =  " & Decimal.Parse(H06002.Text).ToString()

        retSql = retSql & ",H05303 =  " & Decimal.Parse(H05303.Text).ToString()
        retSql = retSql & ",H05403 =  " & Decimal.Parse(H05403.Text).ToString()
        retSql = retSql & ",H05503 =  " & Decimal.Parse(H05503.Text).ToString()
        retSql = retSql & ",H05603 =  " & Decimal.Parse(H05603.Text).ToString()
        retSql = retSql & ",H05703 =  " & Decimal.Parse(H05703.Text).ToString()
        retSql = retSql & ",H05803 =  " & Decimal.Parse(H05803.Text).ToString()
        retSql = retSql & ",H05903 =  " & Decimal.Parse(H05903.Text).ToString()
        retSql = retSql & ",H06003 =  " & Decimal.Parse(H06003.Text).ToString()

        retSql = retSql & ",H05304 =  " & Decimal.Parse(H05304.Text).ToString()
        retSql = retSql & ",H05404 =  " & Decimal.Parse(H05404.Text).ToString()
        retSql = retSql & ",H05504 =  " & Decimal.Parse(H05504.Text).ToString()
        retSql = retSql & ",H05604 =  " & Decimal.Parse(H05604.Text).ToString()
        retSql = retSql & ",H05704 =  " & Decimal.Parse(H05704.Text).ToString()
        retSql = retSql & ",H05804 =  " & Decimal.Parse(H05804.Text).ToString()
        retSql = retSql & ",H05904 =  " & Decimal.Parse(H05904.Text).ToString()
        retSql = retSql & ",H06004 =  " & Decimal.Parse(H06004.Text).ToString()

        retSql = retSql & ",H053I =  " & Decimal.Parse(H053I.Text).ToString()
        retSql = retSql & ",H054I =  " & Decimal.Parse(H054I.Text).ToString()
        retSql = retSql & ",H055I =  " & Decimal.Parse(H055I.Text).ToString()
        retSql = retSql & ",H056I =  " & Decimal.Parse(H056I.Text).ToString()
        retSql = retSql & ",H057I =  " & Decimal.Parse(H057I.Text).ToString()
        retSql = retSql & ",H058I =  " & Decimal.Parse(H058I.Text).ToString()
        retSql = retSql & ",H059I =  " & Decimal.Parse(H059I.Text).ToString()
        retSql = retSql & ",H060I =  " & Decimal.Parse(H060I.Text).ToString()
        ' The same new stamp gupdchk(0) is written to both tables.
        retSql = retSql & ",UPDCHK = '" & gupdchk(0) & "'"
        retSql = retSql & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" _
                        & "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                        & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' This table is checked against gupdchk(2), not gupdchk(1), so each table keeps its own
        ' expected stamp.
        retSql = retSql & " AND UPDCHK = '" & gupdchk(2) & "';"

        Return retSql

    End Function

    ' ************************************************************************************************
    '   処理名      :　ﾁｪｯｸﾎﾞﾀﾝｸﾘｯｸ
    '   関数名      :　ﾁｪｯｸボタン_Click
    '   構文        :　Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
    '   機能        :　入力チェックを呼ぶ
    '   返り値      :　なし(ByVal sender As Object, ByVal e As System.EventArgs)
    '   備考        :　<>
    ' ************************************************************************************************
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        ' Runs only the input check; no connection is opened and nothing is written.
        Call Data_Check()
    End Sub

    ' ************************************************************************************************
    '   処理名      : 登録ボタンクリック
    '   関数名      :　登録ボタン_Click
    '   構文        :　Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
    '   機能        :　入力チェック後DB更新を行う
    '   返り値      :　なし(ByVal sender As Object, ByVal e As System.EventArgs)
    '   備考        :　<>
    ' ************************************************************************************************
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        Dim dbIf As New OdbcDbIf
        ' Bound 8 gives nine slots, 0 to 8, which matches the count of 9 in both Array.Copy calls.
        Dim wkUpdTime(8) As String
        Dim MethodName As String =
        System.Reflection.MethodBase.GetCurrentMethod.Name

        'チェック処理
        If Not Gamen_Check() Then
            ' Leaving here happens before Try, so no connection is opened and Finally does not
            ' run.
            Exit Sub
        End If

        ' 更新用UPDCHKの退避
        Array.Copy(gupdchk, wkUpdTime, 9)

        'データベース処理
        Try
            ' Any failure from here on, connection included, reaches the Catch that restores
            ' gupdchk and rolls back.
            dbIf.Connect("kokuho", "YOUR_DB_USER", "YOUR_DB_PASSWORD", -1)

            '前のページで読んでいるので再読はしない

            dbIf.BeginTransaction()

            'データの更新
            Data_Update(dbIf)

            'データの更新後、DB共有ファイルから再表示
            Dim Kou As New ClsKousin(dbIf)
            ' The key values are copied to ClsKousin before 基023F1更 runs, so it works on the same
            ' row that was just updated.
            Kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            Kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            Kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

            ' Runs inside the same transaction as Data_Update, so its changes are committed or
            ' rolled back together with the update.
            Kou.基023F1更(0)

            ' Redisplay reads through the same dbIf, so it sees the uncommitted changes made by
            ' this transaction.
            Data_Set(dbIf)
            ' Commit comes only after the update, recalculation and redisplay have all finished
            ' without throwing.
            dbIf.CommitTransaction()
            戻るボタン.OnClientClick = ""

            '完了メッセージの表示
            JMsgBox("データ登録", "入力したデータを登録しました。")
            '更新終了でフォーカスを戻る（前へ）ボタンに設定
            戻るボタン.Focus()

        Catch ex As Exception
            '更新用UPDCHKの復元
            Array.Copy(wkUpdTime, gupdchk, 9)
            ' The saved stamps are copied back, but slot 0 is then blanked before the array is
            ' stored in the session under "UpdChk".
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            ' Undoes the update and recalculation together, so neither table is left half written.
            dbIf.RollbackTransaction()

            Dim ipaddress As String = Current.Request.UserHostAddress
            Dim BrowserInfo As String = Request.Browser.Browser + Request.Browser.Version
            ' The log entry records client address, browser name and version, user, page name,
            ' method, and the exception's source and message.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipaddress, BrowserInfo, guserid, "基023F1画", MethodName, ex.Source, ex.Message))
            ' The message text is cleaned by JMsgBox before it is placed inside the alert script.
            JMsgBox(MethodName, ex.Message)
        Finally
            ' Runs on both the success and failure paths once the Try has been entered.
            dbIf.Disconnect()

        End Try
    End Sub
    ' ************************************************************************************************
    '   処理名      : 算定仕様クリック
    '   関数名      :　仕様ボタン_Click
    '   構文        :　Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
    '   機能        :　算定仕様pdfを起動する
    '   返り値      :　なし(ByVal sender As Object, ByVal e As System.EventArgs)
    '   備考        :　<>
    ' ************************************************************************************************
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' The file name is the fixed prefix plus gﾈﾝﾄﾞ's four-digit year and ".pdf", so there must
        ' be one PDF for each year.
        Window_Open("PDF/K020301F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub

    ' ************************************************************************************************
    '   処理名      : 戻るボタンクリック
    '   関数名      :　戻るボタン_Click
    '   構文        :　Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
    '   機能        :　資格メニュー画面に戻る
    '   返り値      :　なし(ByVal sender As Object, ByVal e As System.EventArgs)
    '   備考        :　<>
    ' ************************************************************************************************
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' Response.Redirect(String) ends the response, so when gLock is 1 neither the log call nor
        ' the later redirect runs.
        If (pm.gLock = 1) Then
            '帳票一括印刷から戻る
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick means 登録ボタン_Click has just succeeded; otherwise the exit is
        ' logged as a cancel.
        If 戻るボタン.OnClientClick = "" Then      '更新直後は、OnClientClick=""に変わる
            Dim kn As New ClsKan
            ' Called only after a successful save, before the non-cancel log entry is written.
            kn.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－３号附表（その１））", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－３号附表（その１））（キャンセル）", "")
        End If



        '戻る処理
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

#Region "実行後画面操作変更系"


    ' ************************************************************************************************
    '   処理名      : 別ウィンドウを開く
    '   関数名      :　Window_Open
    '   構文        :　Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
    '   機能        :　新たなウィンドウを開く
    '   返り値      :　なし(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
    '   備考        :　<>
    ' ************************************************************************************************
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")

        '印刷画面の呼び出し
        Dim scriptkey As Integer = New System.Random().Next(99999)
        ' Next(99999) returns 0 to 99998, formatted as five digits, so 42 becomes "Key00042"; a
        ' varying key lets more than one open-window script be registered, because a repeated type
        ' and key pair is emitted only once.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & scriptkey.ToString("00000"),
         "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")

    End Sub

#End Region

#Region "JMsgBox　JavaScriptのAlertを有効にする"
    ''' <summary>
    ''' The key "Mess1" is fixed, so only the first alert registered in a response is written to the
    ''' page.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' pMsg2 goes inside a single-quoted JavaScript literal, so CR, LF, single quotes and
        ' double quotes are removed; for example "can't" followed by a line break and "save"
        ' becomes "cantsave".
        pMsg2 = pMsg2.Replace(Chr(13), "").Replace(Chr(10), "").Replace("'", "").Replace(Chr(34), "")
        ' The Visual Basic string "\n" is a literal backslash and n, which JavaScript reads as a
        ' line break between the title and the message.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" + pMsg1 + "\n" + pMsg2 + "'); </script>")
    End Sub
#End Region


End Class
