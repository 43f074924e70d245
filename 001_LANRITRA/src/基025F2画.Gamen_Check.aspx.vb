' Runs the data-entry page that saves the values typed into its numeric text boxes to table
' 様式24HF2, and handles its register, spec, and back buttons. On register, the click handler checks
' the screen and snapshots the session's UPDCHK pair. It then runs the update, a follow-up
' recalculation through ClsKousin, and a reload of the screen inside one ODBC transaction, and
' either commits or rolls back and restores the pair. The UPDATE text built here guards the row
' with an UPDCHK token, so the write only lands if the row still carries the token this screen
' read. Window_Open and JMsgBox turn server-side results into client script, as a popup window or
' an alert, emitted with the page response.
Imports System.Data.Odbc
Imports System.Web.UI.WebControls
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class 基025F2画

    Inherits System.Web.UI.Page

    '共通クラス

    ''' <summary>
    ''' 画面チェック(値範囲チェックでエラーの場合、処理を中断)
    ''' </summary>
    ''' <returns>チェック結果</returns>
    ''' <remarks></remarks>
    Private Function Gamen_Check() As Boolean
        Dim chkerr As Integer = 0
        Dim errCtrl As TextBox = Nothing
        ' The return value starts as False so that the Exit Function in the error branch reports
        ' failure to the caller without setting it again.
        Gamen_Check = False

        ' When a check has failed, the user gets one alert, focus moves to the offending box, and
        ' the function leaves with the False set above. Otherwise it falls through to True and the
        ' register handler continues.
        If chkerr <> 0 Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            errCtrl.Focus()
            Exit Function
        End If

        ' Reaching this line means no check failed, which lets 登録ボタン_Click open the connection and
        ' write.
        Return True
    End Function

    ''' <summary>
    ''' SQL 更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Sql_Update_Set_01() As String
        ' Builds one UPDATE statement as text, setting every amount column from the text box with
        ' the same name, then the two key numbers, the 省令8条 text and the new UPDCHK token. The
        ' WHERE part limits it to the current year, prefecture and insurer row.
        Sql_Update_Set_01 = "UPDATE 様式24HF2 SET "
        ' Each box goes through Decimal.Parse and back to text before being spliced in, so only a
        ' parsed number reaches the SQL. For example, " 1200 " becomes 1200. Empty or non-numeric
        ' text throws here and stops the whole build at that box.
        Sql_Update_Set_01 &= " A014 =  " & Decimal.Parse(A014.Text).ToString()
        Sql_Update_Set_01 &= ",A015 =  " & Decimal.Parse(A015.Text).ToString()
        Sql_Update_Set_01 &= ",A016 =  " & Decimal.Parse(A016.Text).ToString()
        Sql_Update_Set_01 &= ",A024 =  " & Decimal.Parse(A024.Text).ToString()
        Sql_Update_Set_01 &= ",A025 =  " & Decimal.Parse(A025.Text).ToString()
        Sql_Update_Set_01 &= ",A026 =  " & Decimal.Parse(A026.Text).ToString()
        Sql_Update_Set_01 &= ",A284 =  " & Decimal.Parse(A284.Text).ToString()
        Sql_Update_Set_01 &= ",A285 =  " & Decimal.Parse(A285.Text).ToString()
        Sql_Update_Set_01 &= ",A286 =  " & Decimal.Parse(A286.Text).ToString()
        Sql_Update_Set_01 &= ",A411 =  " & Decimal.Parse(A411.Text).ToString()
        Sql_Update_Set_01 &= ",A412 =  " & Decimal.Parse(A412.Text).ToString()
        Sql_Update_Set_01 &= ",A413 =  " & Decimal.Parse(A413.Text).ToString()
        Sql_Update_Set_01 &= ",A164 =  " & Decimal.Parse(A164.Text).ToString()
        Sql_Update_Set_01 &= ",A165 =  " & Decimal.Parse(A165.Text).ToString()
        Sql_Update_Set_01 &= ",A166 =  " & Decimal.Parse(A166.Text).ToString()
        Sql_Update_Set_01 &= ",A174 =  " & Decimal.Parse(A174.Text).ToString()
        Sql_Update_Set_01 &= ",A175 =  " & Decimal.Parse(A175.Text).ToString()
        Sql_Update_Set_01 &= ",A176 =  " & Decimal.Parse(A176.Text).ToString()
        Sql_Update_Set_01 &= ",A294 =  " & Decimal.Parse(A294.Text).ToString()
        Sql_Update_Set_01 &= ",A295 =  " & Decimal.Parse(A295.Text).ToString()
        Sql_Update_Set_01 &= ",A296 =  " & Decimal.Parse(A296.Text).ToString()
        Sql_Update_Set_01 &= ",A034 =  " & Decimal.Parse(A034.Text).ToString()
        Sql_Update_Set_01 &= ",A035 =  " & Decimal.Parse(A035.Text).ToString()
        Sql_Update_Set_01 &= ",A036 =  " & Decimal.Parse(A036.Text).ToString()
        Sql_Update_Set_01 &= ",A044 =  " & Decimal.Parse(A044.Text).ToString()
        Sql_Update_Set_01 &= ",A045 =  " & Decimal.Parse(A045.Text).ToString()
        Sql_Update_Set_01 &= ",A046 =  " & Decimal.Parse(A046.Text).ToString()
        Sql_Update_Set_01 &= ",A421 =  " & Decimal.Parse(A421.Text).ToString()
        Sql_Update_Set_01 &= ",A422 =  " & Decimal.Parse(A422.Text).ToString()
        Sql_Update_Set_01 &= ",A423 =  " & Decimal.Parse(A423.Text).ToString()
        Sql_Update_Set_01 &= ",A184 =  " & Decimal.Parse(A184.Text).ToString()
        Sql_Update_Set_01 &= ",A185 =  " & Decimal.Parse(A185.Text).ToString()
        Sql_Update_Set_01 &= ",A186 =  " & Decimal.Parse(A186.Text).ToString()
        Sql_Update_Set_01 &= ",A194 =  " & Decimal.Parse(A194.Text).ToString()
        Sql_Update_Set_01 &= ",A195 =  " & Decimal.Parse(A195.Text).ToString()
        Sql_Update_Set_01 &= ",A196 =  " & Decimal.Parse(A196.Text).ToString()
        Sql_Update_Set_01 &= ",A431 =  " & Decimal.Parse(A431.Text).ToString()
        Sql_Update_Set_01 &= ",A432 =  " & Decimal.Parse(A432.Text).ToString()
        Sql_Update_Set_01 &= ",A433 =  " & Decimal.Parse(A433.Text).ToString()
        Sql_Update_Set_01 &= ",A054 =  " & Decimal.Parse(A054.Text).ToString()
        Sql_Update_Set_01 &= ",A056 =  " & Decimal.Parse(A056.Text).ToString()
        Sql_Update_Set_01 &= ",A114 =  " & Decimal.Parse(A114.Text).ToString()
        Sql_Update_Set_01 &= ",A115 =  " & Decimal.Parse(A115.Text).ToString()
        Sql_Update_Set_01 &= ",A116 =  " & Decimal.Parse(A116.Text).ToString()
        Sql_Update_Set_01 &= ",A124 =  " & Decimal.Parse(A124.Text).ToString()
        Sql_Update_Set_01 &= ",A125 =  " & Decimal.Parse(A125.Text).ToString()
        Sql_Update_Set_01 &= ",A126 =  " & Decimal.Parse(A126.Text).ToString()
        Sql_Update_Set_01 &= ",A304 =  " & Decimal.Parse(A304.Text).ToString()
        Sql_Update_Set_01 &= ",A305 =  " & Decimal.Parse(A305.Text).ToString()
        Sql_Update_Set_01 &= ",A306 =  " & Decimal.Parse(A306.Text).ToString()
        Sql_Update_Set_01 &= ",A441 =  " & Decimal.Parse(A441.Text).ToString()
        Sql_Update_Set_01 &= ",A442 =  " & Decimal.Parse(A442.Text).ToString()
        Sql_Update_Set_01 &= ",A443 =  " & Decimal.Parse(A443.Text).ToString()
        Sql_Update_Set_01 &= ",A204 =  " & Decimal.Parse(A204.Text).ToString()
        Sql_Update_Set_01 &= ",A205 =  " & Decimal.Parse(A205.Text).ToString()
        Sql_Update_Set_01 &= ",A206 =  " & Decimal.Parse(A206.Text).ToString()
        Sql_Update_Set_01 &= ",A214 =  " & Decimal.Parse(A214.Text).ToString()
        Sql_Update_Set_01 &= ",A215 =  " & Decimal.Parse(A215.Text).ToString()
        Sql_Update_Set_01 &= ",A216 =  " & Decimal.Parse(A216.Text).ToString()
        Sql_Update_Set_01 &= ",A314 =  " & Decimal.Parse(A314.Text).ToString()
        Sql_Update_Set_01 &= ",A315 =  " & Decimal.Parse(A315.Text).ToString()
        Sql_Update_Set_01 &= ",A316 =  " & Decimal.Parse(A316.Text).ToString()
        Sql_Update_Set_01 &= ",A134 =  " & Decimal.Parse(A134.Text).ToString()
        Sql_Update_Set_01 &= ",A135 =  " & Decimal.Parse(A135.Text).ToString()
        Sql_Update_Set_01 &= ",A136 =  " & Decimal.Parse(A136.Text).ToString()
        Sql_Update_Set_01 &= ",A144 =  " & Decimal.Parse(A144.Text).ToString()
        Sql_Update_Set_01 &= ",A145 =  " & Decimal.Parse(A145.Text).ToString()
        Sql_Update_Set_01 &= ",A146 =  " & Decimal.Parse(A146.Text).ToString()
        Sql_Update_Set_01 &= ",A451 =  " & Decimal.Parse(A451.Text).ToString()
        Sql_Update_Set_01 &= ",A452 =  " & Decimal.Parse(A452.Text).ToString()
        Sql_Update_Set_01 &= ",A453 =  " & Decimal.Parse(A453.Text).ToString()
        Sql_Update_Set_01 &= ",A224 =  " & Decimal.Parse(A224.Text).ToString()
        Sql_Update_Set_01 &= ",A225 =  " & Decimal.Parse(A225.Text).ToString()
        Sql_Update_Set_01 &= ",A226 =  " & Decimal.Parse(A226.Text).ToString()
        Sql_Update_Set_01 &= ",A234 =  " & Decimal.Parse(A234.Text).ToString()
        Sql_Update_Set_01 &= ",A235 =  " & Decimal.Parse(A235.Text).ToString()
        Sql_Update_Set_01 &= ",A236 =  " & Decimal.Parse(A236.Text).ToString()
        Sql_Update_Set_01 &= ",A461 =  " & Decimal.Parse(A461.Text).ToString()
        Sql_Update_Set_01 &= ",A462 =  " & Decimal.Parse(A462.Text).ToString()
        Sql_Update_Set_01 &= ",A463 =  " & Decimal.Parse(A463.Text).ToString()
        Sql_Update_Set_01 &= ",A154 =  " & Decimal.Parse(A154.Text).ToString()
        Sql_Update_Set_01 &= ",A156 =  " & Decimal.Parse(A156.Text).ToString()
        Sql_Update_Set_01 &= ",A064 =  " & Decimal.Parse(A064.Text).ToString()
        Sql_Update_Set_01 &= ",A065 =  " & Decimal.Parse(A065.Text).ToString()
        Sql_Update_Set_01 &= ",A066 =  " & Decimal.Parse(A066.Text).ToString()
        Sql_Update_Set_01 &= ",A074 =  " & Decimal.Parse(A074.Text).ToString()
        Sql_Update_Set_01 &= ",A075 =  " & Decimal.Parse(A075.Text).ToString()
        Sql_Update_Set_01 &= ",A076 =  " & Decimal.Parse(A076.Text).ToString()
        Sql_Update_Set_01 &= ",A324 =  " & Decimal.Parse(A324.Text).ToString()
        Sql_Update_Set_01 &= ",A325 =  " & Decimal.Parse(A325.Text).ToString()
        Sql_Update_Set_01 &= ",A326 =  " & Decimal.Parse(A326.Text).ToString()
        Sql_Update_Set_01 &= ",A471 =  " & Decimal.Parse(A471.Text).ToString()
        Sql_Update_Set_01 &= ",A472 =  " & Decimal.Parse(A472.Text).ToString()
        Sql_Update_Set_01 &= ",A473 =  " & Decimal.Parse(A473.Text).ToString()
        Sql_Update_Set_01 &= ",A244 =  " & Decimal.Parse(A244.Text).ToString()
        Sql_Update_Set_01 &= ",A245 =  " & Decimal.Parse(A245.Text).ToString()
        Sql_Update_Set_01 &= ",A246 =  " & Decimal.Parse(A246.Text).ToString()
        Sql_Update_Set_01 &= ",A254 =  " & Decimal.Parse(A254.Text).ToString()
        Sql_Update_Set_01 &= ",A255 =  " & Decimal.Parse(A255.Text).ToString()
        Sql_Update_Set_01 &= ",A256 =  " & Decimal.Parse(A256.Text).ToString()
        Sql_Update_Set_01 &= ",A334 =  " & Decimal.Parse(A334.Text).ToString()
        Sql_Update_Set_01 &= ",A335 =  " & Decimal.Parse(A335.Text).ToString()
        Sql_Update_Set_01 &= ",A336 =  " & Decimal.Parse(A336.Text).ToString()
        Sql_Update_Set_01 &= ",A084 =  " & Decimal.Parse(A084.Text).ToString()
        Sql_Update_Set_01 &= ",A085 =  " & Decimal.Parse(A085.Text).ToString()
        Sql_Update_Set_01 &= ",A086 =  " & Decimal.Parse(A086.Text).ToString()
        Sql_Update_Set_01 &= ",A094 =  " & Decimal.Parse(A094.Text).ToString()
        Sql_Update_Set_01 &= ",A095 =  " & Decimal.Parse(A095.Text).ToString()
        Sql_Update_Set_01 &= ",A096 =  " & Decimal.Parse(A096.Text).ToString()
        Sql_Update_Set_01 &= ",A481 =  " & Decimal.Parse(A481.Text).ToString()
        Sql_Update_Set_01 &= ",A482 =  " & Decimal.Parse(A482.Text).ToString()
        Sql_Update_Set_01 &= ",A483 =  " & Decimal.Parse(A483.Text).ToString()
        Sql_Update_Set_01 &= ",A264 =  " & Decimal.Parse(A264.Text).ToString()
        Sql_Update_Set_01 &= ",A265 =  " & Decimal.Parse(A265.Text).ToString()
        Sql_Update_Set_01 &= ",A266 =  " & Decimal.Parse(A266.Text).ToString()
        Sql_Update_Set_01 &= ",A274 =  " & Decimal.Parse(A274.Text).ToString()
        Sql_Update_Set_01 &= ",A275 =  " & Decimal.Parse(A275.Text).ToString()
        Sql_Update_Set_01 &= ",A276 =  " & Decimal.Parse(A276.Text).ToString()
        Sql_Update_Set_01 &= ",A491 =  " & Decimal.Parse(A491.Text).ToString()
        Sql_Update_Set_01 &= ",A492 =  " & Decimal.Parse(A492.Text).ToString()
        Sql_Update_Set_01 &= ",A493 =  " & Decimal.Parse(A493.Text).ToString()
        Sql_Update_Set_01 &= ",A104 =  " & Decimal.Parse(A104.Text).ToString()
        Sql_Update_Set_01 &= ",A106 =  " & Decimal.Parse(A106.Text).ToString()
        Sql_Update_Set_01 &= ",A344 =  " & Decimal.Parse(A344.Text).ToString()
        Sql_Update_Set_01 &= ",A345 =  " & Decimal.Parse(A345.Text).ToString()
        Sql_Update_Set_01 &= ",A346 =  " & Decimal.Parse(A346.Text).ToString()
        Sql_Update_Set_01 &= ",A354 =  " & Decimal.Parse(A354.Text).ToString()
        Sql_Update_Set_01 &= ",A355 =  " & Decimal.Parse(A355.Text).ToString()
        Sql_Update_Set_01 &= ",A356 =  " & Decimal.Parse(A356.Text).ToString()
        Sql_Update_Set_01 &= ",A364 =  " & Decimal.Parse(A364.Text).ToString()
        Sql_Update_Set_01 &= ",A365 =  " & Decimal.Parse(A365.Text).ToString()
        Sql_Update_Set_01 &= ",A366 =  " & Decimal.Parse(A366.Text).ToString()
        Sql_Update_Set_01 &= ",A501 =  " & Decimal.Parse(A501.Text).ToString()
        Sql_Update_Set_01 &= ",A502 =  " & Decimal.Parse(A502.Text).ToString()
        Sql_Update_Set_01 &= ",A503 =  " & Decimal.Parse(A503.Text).ToString()
        Sql_Update_Set_01 &= ",A374 =  " & Decimal.Parse(A374.Text).ToString()
        Sql_Update_Set_01 &= ",A375 =  " & Decimal.Parse(A375.Text).ToString()
        Sql_Update_Set_01 &= ",A376 =  " & Decimal.Parse(A376.Text).ToString()
        Sql_Update_Set_01 &= ",A384 =  " & Decimal.Parse(A384.Text).ToString()
        Sql_Update_Set_01 &= ",A385 =  " & Decimal.Parse(A385.Text).ToString()
        Sql_Update_Set_01 &= ",A386 =  " & Decimal.Parse(A386.Text).ToString()
        Sql_Update_Set_01 &= ",A394 =  " & Decimal.Parse(A394.Text).ToString()
        Sql_Update_Set_01 &= ",A395 =  " & Decimal.Parse(A395.Text).ToString()
        Sql_Update_Set_01 &= ",A396 =  " & Decimal.Parse(A396.Text).ToString()
        Sql_Update_Set_01 &= ",A404 =  " & Decimal.Parse(A404.Text).ToString()
        Sql_Update_Set_01 &= ",A405 =  " & Decimal.Parse(A405.Text).ToString()
        Sql_Update_Set_01 &= ",A406 =  " & Decimal.Parse(A406.Text).ToString()
        Sql_Update_Set_01 &= ",A414 =  " & Decimal.Parse(A414.Text).ToString()
        Sql_Update_Set_01 &= ",A415 =  " & Decimal.Parse(A415.Text).ToString()
        Sql_Update_Set_01 &= ",A416 =  " & Decimal.Parse(A416.Text).ToString()
        Sql_Update_Set_01 &= ",A511 =  " & Decimal.Parse(A511.Text).ToString()
        Sql_Update_Set_01 &= ",A512 =  " & Decimal.Parse(A512.Text).ToString()
        Sql_Update_Set_01 &= ",A513 =  " & Decimal.Parse(A513.Text).ToString()
        Sql_Update_Set_01 &= ",A424 =  " & Decimal.Parse(A424.Text).ToString()
        Sql_Update_Set_01 &= ",A425 =  " & Decimal.Parse(A425.Text).ToString()
        Sql_Update_Set_01 &= ",A426 =  " & Decimal.Parse(A426.Text).ToString()
        Sql_Update_Set_01 &= ",A434 =  " & Decimal.Parse(A434.Text).ToString()
        Sql_Update_Set_01 &= ",A435 =  " & Decimal.Parse(A435.Text).ToString()
        Sql_Update_Set_01 &= ",A436 =  " & Decimal.Parse(A436.Text).ToString()
        Sql_Update_Set_01 &= ",A521 =  " & Decimal.Parse(A521.Text).ToString()
        Sql_Update_Set_01 &= ",A522 =  " & Decimal.Parse(A522.Text).ToString()
        Sql_Update_Set_01 &= ",A523 =  " & Decimal.Parse(A523.Text).ToString()
        Sql_Update_Set_01 &= ",A444 =  " & Decimal.Parse(A444.Text).ToString()
        Sql_Update_Set_01 &= ",A446 =  " & Decimal.Parse(A446.Text).ToString()
        ' The row's prefecture and insurer numbers are rewritten from the TCD and HCD boxes. The
        ' WHERE clause still finds the row by the session values gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.
        Sql_Update_Set_01 &= ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString()
        Sql_Update_Set_01 &= ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString()
        ' This is the only text column in the SET list. It is wrapped in single quotes after
        ' passing through cm.SanitizeSQL, unlike the numeric columns, which are left unquoted.
        Sql_Update_Set_01 &= ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' gupdchk(0) is written as the row's new token, so a later save must present this value to
        ' match.
        Sql_Update_Set_01 &= ",UPDCHK = '" & gupdchk(0) & "'"
        ' 年度 is compared as a quoted string. The two numbers are compared unquoted, so they must
        ' render as plain digits through ToString.
        Sql_Update_Set_01 &= "  where 年度 =  '" & gﾈﾝﾄﾞ & "'   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The row only changes if its UPDCHK still equals gupdchk(1), the token this screen holds.
        ' If another session saved first, the tokens differ and no row is updated.
        Sql_Update_Set_01 &= " AND UPDCHK = '" & gupdchk(1) & "';"
    End Function

    ''' <summary>
    ''' 登録ボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        Dim cn As New OdbcDbIf
        ' An upper bound of 8 gives nine slots, matching the nine elements that Array.Copy moves
        ' in both directions. gupdchk therefore needs at least nine entries, or the copy throws.
        Dim updchk(8) As String
        Dim ProcName As String =
            System.Reflection.MethodBase.GetCurrentMethod().Name

        '画面チェック
        If Gamen_Check() = False Then
            Exit Sub
        End If

        'ロック対策
        Array.Copy(gupdchk, updchk, 9)

        ' The snapshot is taken before Try, so the Catch can put gupdchk back exactly as it was
        ' before any step inside changed it.
        Try
            cn.Connect("kokuho", "kokuho", "<password>", -1)
            ' Data_Update, ClsKousin and Data_Set all receive this same connection after
            ' BeginTransaction. The commit below, or the rollback in Catch, therefore covers what
            ' they do through it.
            cn.BeginTransaction()

            ' This runs before the recalculation, so ClsKousin works on the values just entered in
            ' the same transaction.
            Call Data_Update(cn)

            '更新処理
            Dim cls As New ClsKousin(cn)
            cls.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            cls.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            cls.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            ' The year, prefecture and insurer key is copied onto the ClsKousin instance first,
            ' because 基025F2更 takes only the single argument 0.
            cls.基025F2更(0)
            '再表示
            Data_Set(cn)

            ' Commit happens only after the update, the recalculation and the reload all succeed.
            ' Clearing 戻るボタン.OnClientClick next is what makes the back handler treat the visit as
            ' a completed entry instead of a cancel.
            cn.CommitTransaction()
            戻るボタン.OnClientClick = ""
            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()
        Catch ex As Exception
            'ロック対策
            Array.Copy(updchk, gupdchk, 9)
            ' After restoring the snapshot, the first token is blanked, and the array is put back
            ' into Session so the next postback starts from it.
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            ' Rollback undoes everything done through cn since BeginTransaction, including the
            ' data update and the recalculation.
            cn.RollbackTransaction()
            'ログ出力
            Dim hostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browserName As String = Request.Browser.Browser + Request.Browser.Version
            ' The log line records the client address, browser name and version, user, screen
            ' name, method name and exception source and message, in the order
            ' cm.ErrorLogMessageFormat expects.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, hostAddress, browserName, guserid, "基025F2画", ProcName, ex.Source, ex.Message))
            JMsgBox(ProcName, ex.Message)
        Finally
            ' Disconnect runs on both success and failure, after the commit or the rollback.
            cn.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' 仕様ボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' The spec PDF is picked by the four-digit year of gﾈﾝﾄﾞ, so each year needs its own
        ' K020502F_ file under PDF.
        Window_Open("PDF/K020502F_" + gﾈﾝﾄﾞ.ToString("yyyy") + ".pdf", "計算式表示")
    End Sub

    ''' <summary>
    ''' 戻るボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' With gLock equal to 1, the user is sent back at once. Response.Redirect ends the
        ' request, so none of the logging below runs.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        'ログ出力
        If 戻るボタン.OnClientClick = "" Then
            ' OnClientClick is empty only after a successful save, so 基S画 and the normal log entry
            ' happen only for a completed entry.
            Dim cls As New ClsKan
            cls.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－５号附表（その２））", "")
        Else
            ' Any other path is logged with the cancel label and skips 基S画.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－５号附表（その２））（キャンセル）", "")
        End If

        ' gmenu holds the page to return to. When it is empty, the fixed menu page is used.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    ''' <summary>
    ''' 印刷画面呼出
    ''' </summary>
    ''' <param name="pName"></param>
    ''' <param name="pTitle"></param>
    ''' <remarks></remarks>
    Private Sub Window_Open(ByVal pName As String, Optional pTitle As String = "印刷画面")
        ' A random key lets several window.open scripts coexist in one response.
        Dim r As New Random(), key As Integer
        ' Next(99999) gives 0 to 99998, which is formatted to five digits, so 42 becomes the key
        ' "Key00042".
        key = r.Next(99999)
        ' pTitle is passed as the window name to window.open, and the window opens at the top-left
        ' corner at 900 by 750 pixels.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" + key.ToString("00000"), "<script type='text/javascript'>window.open('" + pName + "','" + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    ''' <summary>
    ''' MSG BOX
    ''' </summary>
    ''' <param name="pMsg1"></param>
    ''' <param name="pMsg2"></param>
    ''' <remarks></remarks>
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        ' CR, LF and both quote marks are removed from pMsg2 so it cannot break out of the
        ' single-quoted JavaScript literal. For example, "can't" becomes "cant". pMsg1 is inserted
        ' unchanged.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The key "Mess1" is fixed, so only the first alert registered in a request is emitted.
        ' The "\n" reaches JavaScript as an escape that puts the two messages on separate lines.
        ClientScript.RegisterClientScriptBlock([GetType](), "Mess1", "<script type='text/javascript'>alert('" + pMsg1 + "\n" + pMsg2 + "'); </script>")
    End Sub
End Class
