Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Configuration

Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports Microsoft.Owin.Security
Imports System.Security.Claims

Partial Public Class 基menu2
    Inherits System.Web.UI.Page

    '///////////////////////////////////////////////////////////////////////////////////////////////
    Private Const 選択数 As Integer = 42  'フォームの選択CHECKBOXの数
    '///////////////////////////////////////////////////////////////////////////////////////////////

    '保険者選択のために保険者マスタのトップレコード（保険者ＣＤ・保険者名）を取得する
    Private Function GetTopHcd() As Integer
        Dim DBOpenFlg As Boolean = False
        Dim Ky As OdbcDataReader = Nothing
        Dim SqlSt As String = ""
        Dim OdbcDbIf As New OdbcDbIf
        Dim Mh As String = String.Empty     'メッセージ保持用
        Dim Mg As String = String.Empty     'メッセージ内容

        ' Starts at -1, which the caller gets back when no row matches or any exception is thrown;
        ' otherwise the result is the smallest positive HCD for the prefecture, because the query
        ' sorts by HCD and keeps only the first row.
        GetTopHcd = -1
        'SQL文の作成
        SqlSt = String.Format("Select HCD, HNM From 保険者マスタ Where TCD = {0} And HCD > 0 Order by HCD Offset 0 Limit 1;", gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)    '先頭レコードを取得
        'データベースを検索してデータを取得する
        Try
            '接続文字列をもとにDBオープン
            OdbcDbIf.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            ' The flag is set only after Connect returns, so the Finally block disconnects only a
            ' connection that was actually opened.
            DBOpenFlg = True
            '保険者マスタから取得
            Ky = OdbcDbIf.ExecuteSql2(SqlSt, -1)
            '取得したデータがあれば、その内容をセット
            If Ky.HasRows = True Then
                ' HasRows has already confirmed a row, so this Read lands on the single row the
                ' Limit 1 query can return.
                Ky.Read()
                '先頭保険者CDを返す
                GetTopHcd = CInt(Ky("HCD"))
            Else
                ' The header joins class and method name with an underscore, giving
                ' "基menu2_GetTopHcd"; JMsgBox also uses it as the script key.
                Mh = String.Format("{0}_{1}", "基menu2", System.Reflection.MethodBase.GetCurrentMethod().Name)
                Mg = String.Format("指定した条件で保険者マスタからレコードを取得できませんでした。 [都道府県番号:{0}]", gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
                ' The no-row case is logged and shown to the user but not thrown, and the function
                ' still returns -1.
                cm.LogWrite(String.Format("{0}  {1}", Mh, Mg)) 'ログ出力             
                JMsgBox(Mh, Mg)
            End If

        Catch ex As Exception
            ' On an exception the return value stays -1; the message is logged and also raised as
            ' a browser alert.
            LogWrite("基menu2", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Mh = String.Format("{0}_{1}", "基menu2", System.Reflection.MethodBase.GetCurrentMethod().Name)
            JMsgBox(Mh, ex.Message)
        Finally
            ' Cleanup runs on every path: the connection is closed only if it was opened, then the
            ' interface and any reader are disposed.
            If DBOpenFlg = True Then
                OdbcDbIf.Disconnect()    'ここでクローズされる                
            End If
            OdbcDbIf.Dispose()
            If Ky IsNot Nothing Then
                Ky.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' The script is registered to run when the page is rendered back, so the popup opens only
    ''' after this postback completes. Every call uses the same type and the empty key, so within
    ''' one request only the first registered script with that key is emitted. The title becomes the
    ''' window name, and a second open under the same name reuses that window.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        'pNameのウインドウをポップアップする
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub
    ''' <summary>
    ''' Carriage returns, line feeds and both quote kinds are stripped from the message so it cannot
    ''' end the single-quoted alert literal; for example a'b, a line break, then c comes out as
    ''' "abc". The header is used unchanged and is also the script key.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        pMsg2 = pMsg2.Replace(ControlChars.Cr, "").Replace(ControlChars.Lf, "").Replace("'", "").Replace("""", "")
        ' The \n is a JavaScript escape inside the literal, so the header and the message appear
        ' on separate lines of the alert.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)
    End Sub

    '保険者選択で選択した保険者の情報と出力様式をフォームにセットする
    Private Function CSVFILE_NAME_SET(ByVal 複数様式 As String, ByVal SET表識別 As String, ByVal 様式名 As String, ByVal ファイル名 As String) As Boolean
        Dim OdbcDbIf As New OdbcDbIf
        Dim WrRet As Boolean = False
        Dim WC_CSV As String = ""
        Dim WC_MEN As String = ""

        ' The result turns True only after every hidden field below is filled, so a True result
        ' means the form is ready for the export postback.
        CSVFILE_NAME_SET = False

        ' These hidden fields carry the user, menu, year as yyyy/MM/dd, prefecture and insurer,
        ' plus the insurer name from the master, into the page that posts back to Button3_Click.
        userid.Value = guserid
        menu.Value = gmenu
        年度_SV.Value = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        TCD_SV.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        HCD_SV.Value = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        HNM_SV.Value = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")   '保険者名を取得
        Try
            WrRet = True

            WC_MEN = 様式名
            WC_CSV = ファイル名

            様式.Value = SET表識別
            ' Only the bare file name is stored; CSV出力処理 later joins it under a new per-run folder
            ' and rejects it if it resolves outside that folder.
            CSV.Value = WC_CSV
            様式名称.Value = WC_MEN
            処理.Value = "出力処理"     '印刷対象様式はテキストボックスに表識別(F01等)として配列されている
            ' Setting 処理 to "出力処理" above is what makes the next Button3_Click run CSV出力処理; without
            ' it the postback only clears 処理.
            CSVFILE_NAME_SET = True
        Catch ex As Exception
            ' Errors go to MSG_STR with MSG_KBN "1", the same pair the export and download code
            ' use to report failure.
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            Return False
        Finally
        End Try
        Return CSVFILE_NAME_SET
    End Function
    ''' <summary>
    ''' This handler serves two postbacks in order. After an export, 処理 is "ダウンロード" and the file is
    ''' streamed; after CSVFILE_NAME_SET, 処理 is "出力処理" and the export runs. The first branch clears
    ''' 処理, so a download postback ends in the Else.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If 処理.Value = "ダウンロード" Then
            処理.Value = ""
            ' The name and path are copied before the hidden fields are cleared, so a repeated
            ' postback finds nothing to send again.
            Dim PDFNAME As String = DWNAME.Value
            Dim PDFFULL As String = DWPATH.Value
            '作成されたファイルをブラウザからダウンロード
            Try
                DWNAME.Value = ""
                DWPATH.Value = ""
                ' A path that does not resolve under WorkPath is skipped without a message, so
                ' nothing is sent.
                If IsInFolder(ConfigurationManager.AppSettings("WorkPath"), PDFFULL) Then
                    With HttpContext.Current.Response
                        .Clear()
                        .Buffer = True
                        ' octet-stream with an attachment disposition makes the browser save the
                        ' file; the name is URL-encoded so Japanese characters fit in the header.
                        .ContentType = "application/octet-stream"
                        .ContentEncoding = System.Text.Encoding.GetEncoding("shift_jis")
                        .AddHeader("content-disposition",
                             "attachment; filename=" & HttpUtility.UrlEncode(PDFNAME))
                        ' TransmitFile writes the file to the response without loading it into
                        ' memory; SuppressContent then stops the page markup from being appended
                        ' after the file bytes.
                        .TransmitFile(PDFFULL)
                        .Flush()
                        .SuppressContent = True
                    End With
                End If
            Catch ex As Exception
                LogWrite("基menu2", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
                MSG_STR.Value = ex.Message
                MSG_KBN.Value = "1"
            End Try
        End If
        ' 処理 is reset before the export so the same request cannot trigger it twice. The export
        ' then sets 処理 to "ダウンロード" for the next postback when it succeeds.
        If 処理.Value = "出力処理" Then
            処理.Value = ""
            CSV出力処理(Mn.複保F, 様式名称.Value)
            実行中.Hide()
        Else
            処理.Value = ""
        End If
    End Sub
    'ファイルパスが指定フォルダの配下にあるかを判定する
    Private Function IsInFolder(ByVal baseFolder As String, ByVal target As String) As Boolean
        ' Appending the separator before normalizing makes the base end in a separator, so a
        ' sibling such as C:\Work2\a.csv does not match base C:\Work. GetFullPath also resolves
        ' "..", so C:\Work\..\a.csv becomes C:\a.csv and fails the check. The comparison ignores
        ' case.
        Dim basePath As String = System.IO.Path.GetFullPath(baseFolder & Path.DirectorySeparatorChar)
        Dim fullPath As String = System.IO.Path.GetFullPath(target)
        Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function
    Private Function CSV出力処理(ByVal 複数保険者 As Integer, ByVal 様式名 As String) As Boolean
        Dim WNENDO As String = ""
        Dim WTODOFUKEN As String = ""
        Dim WHOKENJYA As String = ""
        Dim CsObj As New CSVCLASS
        Dim DBOpenFlg As Boolean = False
        Dim DbTranFlg As Boolean = False

        CSV出力処理 = False

        WNENDO = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        WTODOFUKEN = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        WHOKENJYA = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        '出力先ディレクトリ名
        Dim folderPath As String = ConfigurationManager.AppSettings("WorkPath")
        ' The folder name is OUT_, then prefecture and insurer, then the date and the time down to
        ' milliseconds. Each run therefore writes into its own new folder under WorkPath.
        Dim folderName As String = "OUT_" & WTODOFUKEN & WHOKENJYA & "_" & DateTime.Now.ToString("yyyyMMdd") & "_" & DateTime.Now.ToString("HHmmss") & DateTime.Now.Millisecond.ToString("000")

        'データベースに接続
        Try
            ' The database is opened before anything touches the disk. DBOpenFlg makes Finally
            ' close it only when Open succeeded.
            CsObj.Open()
            DBOpenFlg = True
            System.IO.Directory.CreateDirectory(Path.Combine(folderPath, folderName))
            ' CSV.Value comes back from a hidden field. A name containing ".." or a rooted path
            ' resolves outside the new folder and throws, which the Catch below reports as a
            ' failed export.
            If Not IsInFolder(Path.Combine(folderPath, folderName), Path.Combine(folderPath, folderName, CSV.Value)) Then
                Throw New ArgumentException("出力ファイル名が不正です。")
            End If

            ' CHKCNT is reset so the check after the Select sees only what this export set. A 様式
            ' value that matches no Case leaves it at 0 and is reported as no data.
            CsObj.CHKCNT = 0
            '○帳票種類の判定後、該当様式のCSVを出力する
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Select Case 様式.Value
                ' Each code picks one export method, and all of them get the same arguments: flag,
                ' full output path, year, prefecture and insurer. Codes ending in Z select the 続
                ' variant of the same form.
                Case "K21F2"  '（基本情報2_様式2-1）
                    Call CsObj.基21F2CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K21F2Z"
                    Call CsObj.基21F2続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K21F1"  '（基本情報3_様式7.様式2-2）
                    Call CsObj.基21F1CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K21F1Z"
                    Call CsObj.基21F1続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K21F3"  '（基本情報4_様式3-1）
                    Call CsObj.基21F3CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K21F3Z"
                    Call CsObj.基21F3続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K21F4"  '（基本情報4_様式3-2）
                    Call CsObj.基21F4CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K21F4Z"
                    Call CsObj.基21F4続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K22F2"  '（基本情報2_様式2-1）
                    Call CsObj.基22F2CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K22F2Z"
                    Call CsObj.基22F2続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K22F1"  '（基本情報3_様式7.様式2-2）
                    Call CsObj.基22F1CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K22F1Z"
                    Call CsObj.基22F1続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K22F3"  '（基本情報4_様式3-1）
                    Call CsObj.基22F3CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K22F3Z"
                    Call CsObj.基22F3続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K22F4"  '（基本情報4_様式3-2）
                    Call CsObj.基22F4CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K22F4Z"
                    Call CsObj.基22F4続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K23F2"  '（基本情報2_様式2-1）
                    Call CsObj.基23F2CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K23F2Z"
                    Call CsObj.基23F2続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K23F1"  '（基本情報3_様式7.様式2-2）
                    Call CsObj.基23F1CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K23F1Z"
                    Call CsObj.基23F1続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K23F3"  '（基本情報4_様式3-1）
                    Call CsObj.基23F3CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K23F3Z"
                    Call CsObj.基23F3続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K23F4"  '（基本情報4_様式3-2）
                    Call CsObj.基23F4CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K23F4Z"
                    Call CsObj.基23F4続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K24F2"  '（基本情報2_様式2-1）
                    Call CsObj.基24F2CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K24F2Z"
                    Call CsObj.基24F2続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K24F1"  '（基本情報3_様式7.様式2-2）
                    Call CsObj.基24F1CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K24F1Z"
                    Call CsObj.基24F1続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K24F3"  '（基本情報4_様式3-1）
                    Call CsObj.基24F3CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K24F3Z"
                    Call CsObj.基24F3続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K24F4"  '（基本情報4_様式3-2）
                    Call CsObj.基24F4CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K24F4Z"
                    Call CsObj.基24F4続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K25F1"  '（基本情報2_様式2-1）
                    Call CsObj.基25F1CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K25F1Z"
                    Call CsObj.基25F1続CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K25F2"  '（基本情報3_様式7.様式2-2）
                    Call CsObj.基25F2CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                ' The two-part codes K21 to K25, K02 and K07 take the same arguments and write to
                ' the same per-run path as the form codes above.
                Case "K21"  '（全保険者ＣＳＶ様式1用）
                    Call CsObj.基21CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K22"  '（全保険者ＣＳＶ様式1用）
                    Call CsObj.基22CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K23"  '（全保険者ＣＳＶ様式1用）
                    Call CsObj.基23CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K24"  '（全保険者ＣＳＶ様式1用）
                    Call CsObj.基24CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K25"  '（全保険者ＣＳＶ様式1用）
                    Call CsObj.基25CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K02"  '（全保険者ＣＳＶ様式2用）
                    Call CsObj.基2CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
                Case "K07"  '（全保険者ＣＳＶ様式2用）
                    Call CsObj.基7CSV出力(複数保険者, Path.Combine(folderPath, folderName, CSV.Value), WNENDO, WTODOFUKEN, WHOKENJYA)
            End Select

            ' With a count of 0, no download is offered and 処理 is left as Button3_Click cleared
            ' it.
            If CsObj.CHKCNT = 0 Then
                MSG_STR.Value = "出力対象のデータが有りませんでした。"
                MSG_KBN.Value = "1"
                Return False
            Else
                'ダウンロード
                DWNAME.Value = CSV.Value
                ' Storing the full path and setting 処理 to "ダウンロード" lets the next Button3_Click
                ' stream the file. It is streamed only if IsInFolder still places it under
                ' WorkPath.
                DWPATH.Value = Path.Combine(folderPath, folderName, CSV.Value)
                処理.Value = "ダウンロード"

                '操作履歴を残す
                Call cm.CyouLog_Put(userid.Value, WNENDO, WNENDO, HNM.Text, "保険基盤", "ＣＳＶ出力処理（" & 様式名 & "）（正常終了）", "")

                Return True
            End If

        Catch ex As Exception
            '操作履歴を残す
            Call cm.CyouLog_Put(userid.Value, WNENDO, WNENDO, HNM.Text, "保険基盤", "ＣＳＶ出力処理（" & 様式名 & "）（失敗）", "")

            If DbTranFlg = True Then
                DbTranFlg = False
                CsObj.DBC.RollbackTransaction()
            End If
            ' Failures are logged as 失敗 in the operation history above and shown through MSG_STR
            ' with MSG_KBN "1"; the function returns False.
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            Return False
        Finally
            ' Close runs on every path once Open has succeeded, including the no-data and failure
            ' returns.
            If DBOpenFlg = True Then
                CsObj.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' One handler serves all 42 selection checkboxes, SEL_001 to SEL_042. The button reads 選択処理
    ''' while any box is checked and 一括処理 when none is.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles SEL_001.CheckedChanged, SEL_002.CheckedChanged, SEL_003.CheckedChanged _
        , SEL_004.CheckedChanged, SEL_005.CheckedChanged, SEL_006.CheckedChanged, SEL_007.CheckedChanged, SEL_008.CheckedChanged, SEL_009.CheckedChanged _
        , SEL_010.CheckedChanged, SEL_011.CheckedChanged, SEL_012.CheckedChanged, SEL_013.CheckedChanged, SEL_014.CheckedChanged, SEL_015.CheckedChanged _
        , SEL_016.CheckedChanged, SEL_017.CheckedChanged, SEL_018.CheckedChanged, SEL_019.CheckedChanged, SEL_020.CheckedChanged, SEL_021.CheckedChanged _
        , SEL_022.CheckedChanged, SEL_023.CheckedChanged, SEL_024.CheckedChanged, SEL_034.CheckedChanged, SEL_035.CheckedChanged, SEL_036.CheckedChanged _
        , SEL_037.CheckedChanged, SEL_038.CheckedChanged, SEL_039.CheckedChanged, SEL_040.CheckedChanged, SEL_041.CheckedChanged, SEL_025.CheckedChanged _
        , SEL_026.CheckedChanged, SEL_027.CheckedChanged, SEL_028.CheckedChanged, SEL_029.CheckedChanged, SEL_030.CheckedChanged, SEL_042.CheckedChanged _
        , SEL_031.CheckedChanged, SEL_032.CheckedChanged, SEL_033.CheckedChanged

        If SelStatus() = True Then
            一括処理.Text = "選択処理"
        Else
            一括処理.Text = "一括処理"
        End If
    End Sub
    Private Function SelStatus() As Boolean
        Dim WkCtrl As CheckBox
        Dim WIX As Integer

        SelStatus = False
        '○選択件数のカウント
        For WIX = 1 To 選択数
            ' Names are built as SEL_ plus a three-digit index, so index 7 looks up SEL_007. Every
            ' index from 1 to 選択数 must exist as a CheckBox on the page, or Checked is read on
            ' Nothing and throws.
            WkCtrl = Me.Page.FindControl("SEL_" & WIX.ToString("000"))
            If WkCtrl.Checked = True Then
                ' The loop stops at the first checked box, since one is enough to return True.
                SelStatus = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Three modes fill Psel.Sel from index 1 to 42. 0 selects all of them, 999 copies the checkbox
    ''' states, and any other value selects only that index. For example, PriSelSet(23) leaves
    ''' Sel(23) = 1 and every other index 0; a value outside 1–42 other than 0 or 999 leaves all of
    ''' them 0.
    ''' </summary>
    Private Sub PriSelSet(ByVal wSel As Integer)
        Dim WkCtrl As CheckBox
        Dim WIX As Integer

        If wSel = 0 Then        'ゼロの時は全てを選択要にする
            For WIX = 1 To 選択数
                ' ReDim Preserve grows the array one slot per pass until its upper bound is 選択数;
                ' index 0 is never assigned here.
                ReDim Preserve Psel.Sel(WIX)
                Psel.Sel(WIX) = 1
            Next
        ElseIf wSel = 999 Then
            For WIX = 1 To 選択数
                ReDim Preserve Psel.Sel(WIX)
                WkCtrl = Me.Page.FindControl("SEL_" & WIX.ToString("000"))
                If WkCtrl.Checked = True Then
                    Psel.Sel(WIX) = 1
                Else
                    Psel.Sel(WIX) = 0
                End If
            Next

        Else
            For WIX = 1 To 選択数
                ReDim Preserve Psel.Sel(WIX)
                If WIX = wSel Then
                    Psel.Sel(WIX) = 1
                Else
                    Psel.Sel(WIX) = 0
                End If
            Next
        End If
        'セッション変数に格納
        Session("PriSel") = Psel
    End Sub

    '処理済であれば１、未処理であれば０を返す
    Protected Function SysLock_Get() As Integer
        ' Returns 1 when the year is locked and 0 when it is not, and mirrors the value into
        ' pm.gLock, which is saved in Session("Param"). Callers that test gLock use it to decide
        ' whether update steps run.
        SysLock_Get = 0
        Dim Cn As New OdbcDbIf
        Dim Kn As OdbcDataReader = Nothing
        Dim SQLStr As String = ""
        Dim wYM As String = ""

        ' Clearing gLock first means the session copy always reflects this call's outcome, never a
        ' lock left from an earlier request.
        pm.gLock = 0

        Try
            Cn.ConnectKyo("klkyo", "kokuho", "YOUR_DB_PASSWORD", -1)

            SQLStr = ""
            SQLStr &= " select"
            SQLStr &= " CHKIB_YM"
            SQLStr &= " from KLSYSLOCK"
            SQLStr &= " where CHKIB = 1"
            SQLStr &= "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' The lock row is found through the logged-in user's own HCD. Single quotes in the
            ' user id are doubled so the id stays inside the SQL string literal.
            SQLStr &= "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            SQLStr &= ";"

            Kn = Cn.ExecuteSql2(SQLStr, -1)

            If Kn.HasRows Then
                Kn.Read()
                If Not IsDBNull(Kn("CHKIB_YM")) Then
                    ' The stored value is read as a year: a value Y becomes Y/01/01, January 1 of
                    ' that year. A null gives an empty string, which IsDate rejects below.
                    wYM = Kn("CHKIB_YM") & "/01/01"
                Else
                    wYM = ""
                End If
                ' No row, a null, or a value that is not a date all count as unlocked.
                If IsDate(wYM) = False Then
                    SysLock_Get = 0
                    pm.gLock = 0
                Else
                    ' Locked when January 1 of the stored year is on or after gﾈﾝﾄﾞ. If gﾈﾝﾄﾞ is
                    ' April 1 of year Y, a stored Y is earlier and the year stays open; a stored
                    ' Y+1 locks it.
                    If Date.Parse(wYM) >= gﾈﾝﾄﾞ Then
                        SysLock_Get = 1
                        pm.gLock = 1
                    Else
                        SysLock_Get = 0
                        pm.gLock = 0
                    End If
                End If
            Else
                SysLock_Get = 0
                pm.gLock = 0
            End If

            'セッション変数に格納
            Session("Param") = pm

        Catch ex As Exception
            LogWrite("基menu2", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            ' Any failure here, including a connection error, sets the lock to 1 and saves it to
            ' the session, so updates are blocked instead of allowed.
            SysLock_Get = 1
            pm.gLock = 1
            Session("Param") = pm
            JMsgBox(String.Format("{0}_{1}", "基menu2", System.Reflection.MethodBase.GetCurrentMethod().Name), ex.Message)
        Finally
            ' The reader is released first, then the connection object, on every path out of the
            ' Try.
            If Kn IsNot Nothing Then
                Kn.Dispose()
            End If
            Cn.Dispose()
            Cn.Disconnect()
        End Try
    End Function

End Class
