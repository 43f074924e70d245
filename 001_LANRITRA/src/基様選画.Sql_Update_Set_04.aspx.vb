' Lets the user tick numbered checkboxes SELnn, each mirrored by a TextBox 選択nn, and builds the
' ODBC SQL that records the result. The click handlers keep each text box in step with its box.
' LoadComplete then sets the client-side confirm or blocking alert on 実行ボタン, based on which boxes
' are ticked now and which were ticked before according to CurrentSelList. The execute click
' compares the same states, stops when nothing changed, and otherwise runs Gamen_Check and
' Data_Update before redirecting. Errors are logged through LogWrite and reported through JMsgBox,
' which writes an alert script into the response.
Imports System.Data.Odbc
Imports System.Text
Imports System.Web.UI.WebControls

Partial Public Class 基様選画
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Redirect target for the execute and cancel handlers; when it equals "", both fall back to
    ''' 基MENU1.aspx.
    ''' </summary>
    Private gmenu As String

    ''' <summary>
    ''' Pairs a checkbox number, the two-digit suffix after "SEL", with a checked state; entries are
    ''' looked up by _CtlNo and compared with the live checkbox to detect newly ticked or unticked
    ''' boxes.
    ''' </summary>
    Private Structure CurrentSelected
        Dim _CtlNo As String                                                       ' CheckBoxのコントロール番号
        Dim _Checked As Boolean                                                    ' Checked情報
        Public Sub New(CtlNo As String, Checked As Boolean)
            _CtlNo = CtlNo
            _Checked = Checked
        End Sub
    End Structure

    ''' <summary>
    ''' Holds a YoshikiName and TableName pair, set together through the constructor.
    ''' </summary>
    Private Structure PreProcessCtlInfo
        Dim _YoshikiName As String
        Dim _TableName As String
        Public Sub New(YoshikiName As String, TableName As String)
            _YoshikiName = YoshikiName
            _TableName = TableName
        End Sub
    End Structure

    ''' <summary>
    ''' SetCtlNo is the two-digit suffix, so "SEL" &amp; SetCtlNo names the checkbox; YoshikiName is
    ''' matched with Contains against 附表, 様式第２－n号 and " 続き" in SelectComfirmMessage.
    ''' </summary>
    Private Structure YoshikiDef
        Dim SetCtlNo As String                                                    ' CheckBoxにセットするコントロール番号
        Dim YoshikiName As String                                                 ' 様式の名前
        Public Sub New(CtlNo As String, Name As String)
            SetCtlNo = CtlNo
            YoshikiName = Name
        End Sub
    End Structure

    ''' <summary>
    ''' Returns an UPDATE on 調状況Ｆ followed by a DELETE on 調log情報 as one text, or "" if any step
    ''' fails; the four status reads all filter on the same gﾈﾝﾄﾞ/TCD/HCD key, and the first two
    ''' also on DIV='K'.
    ''' </summary>
    Private Function Sql_Update_Set_04(db As OdbcDbIf, Flg As Integer) As String
        Dim SqlStrBuilder As New StringBuilder
        Dim chkFlg As Integer
        Dim ScreenFlg As Integer
        Dim ShikiCount1 As Integer
        Dim ShikiCount2 As Integer

        Try
            ' Refer2 returns 0 when no row matches, so a missing status row counts as flag 0 here
            ' and as a count of 0 below.
            chkFlg = Convert.ToInt32(Refer2(db, "調状況Ｆ", "ﾁｪｯｸＦ", String.Format("NENDO = '{0}' And TCD = {1} And HCD = {2} AND DIV='K'", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString(), gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString())))
            ScreenFlg = Convert.ToInt32(Refer2(db, "調状況Ｆ", "画面Ｆ", String.Format("NENDO = '{0}' And TCD = {1} And HCD = {2} AND DIV='K'", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString(), gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString())))
            ShikiCount1 = Convert.ToInt32(Refer2(db, "基盤有無表", "TOTAL", String.Format("NENDO = '{0}' And TCD = {1} And HCD = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString(), gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString())))
            ShikiCount2 = Convert.ToInt32(Refer2(db, "基様式選択表", "様式合計", String.Format("NENDO = '{0}' And TCD = {1} And HCD = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString(), gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString())))

            ' The key columns are set to the same values as the WHERE clause; every other flag
            ' becomes 0 and the check, print and report date/time columns become null, except the
            ' two flags computed from Flg.
            SqlStrBuilder.Append("UPDATE 調状況Ｆ SET ")
            SqlStrBuilder.Append(String.Format("nendo = '{0}'", gﾈﾝﾄﾞ))
            SqlStrBuilder.Append(String.Format(",tcd = {0}", gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()))
            SqlStrBuilder.Append(String.Format(",hcd = {0}", gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()))
            SqlStrBuilder.Append(String.Format(",div = '{0}'", "K"))
            SqlStrBuilder.Append(String.Format(",選択Ｆ = {0}", "1"))
            SqlStrBuilder.Append(String.Format(",前処理Ｆ = {0}", "0"))
            ' Flg=1 always gives 1. Flg=2 gives 1 when TOTAL equals 様式合計 or the stored 画面Ｆ is 1,
            ' else 0. Any other Flg gives 0. Example: Flg=2, TOTAL=5, 様式合計=4, stored 画面Ｆ=0 gives
            ' 0.
            SqlStrBuilder.Append(String.Format(",画面Ｆ = {0}", IIf(Flg = 2 And ShikiCount1 = ShikiCount2, 1, IIf(Flg = 2 And ScreenFlg = 1, 1, IIf(Flg = 1, 1, 0)))))
            SqlStrBuilder.Append(String.Format(",更新Ｆ = {0}", "0"))
            ' The stored check flag survives only when Flg=2 and it was 1; with Flg=1 it is reset
            ' to 0.
            SqlStrBuilder.Append(String.Format(",ﾁｪｯｸＦ = {0}", IIf(Flg = 2 And chkFlg = 1, 1, 0)))
            SqlStrBuilder.Append(String.Format(",ﾁｪｯｸ未Ｆ = {0}", "0"))
            SqlStrBuilder.Append(String.Format(",印刷Ｆ = {0}", "0"))
            SqlStrBuilder.Append(String.Format(",集計Ｆ = {0}", "0"))
            SqlStrBuilder.Append(String.Format(",ﾌﾛｯﾋﾟｨＦ = {0}", "0"))
            SqlStrBuilder.Append(String.Format(",完了Ｆ = {0}", "0"))
            SqlStrBuilder.Append(String.Format(",ﾁｪｯｸ日付 = null"))
            SqlStrBuilder.Append(String.Format(",ﾁｪｯｸ時間 = null"))
            SqlStrBuilder.Append(String.Format(",印刷日付 = null"))
            SqlStrBuilder.Append(String.Format(",印刷時間 = null"))
            SqlStrBuilder.Append(String.Format(",報告日付 = null"))
            SqlStrBuilder.Append(String.Format(",報告時間 = null"))

            SqlStrBuilder.Append(String.Format("  where nendo = '{0}' and tcd = {1} and hcd = {2} and DIV='K';", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString(), gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()))
            ' The statements are separated by semicolons so that both travel in the single
            ' returned string.
            SqlStrBuilder.Append(";")
            ' This delete filters only on NENDO1 and the two fixed texts, not on TCD or HCD.
            SqlStrBuilder.Append("Delete From 調log情報 Where NENDO1 ='" & gﾈﾝﾄﾞ & "' And 業務 = '保険基盤' And 動作内容 = '県への報告（成功）';")

        Catch ex As Exception
            ' After logging and queuing the alert, the builder is cleared so the caller receives
            ' "" instead of a partial statement.
            LogWrite("基様選画", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, "更新SQLの生成に失敗しました。")
            SqlStrBuilder.Clear()
        Finally
        End Try
        Return SqlStrBuilder.ToString()
    End Function
    ''' <summary>
    ''' Builds "SELECT pItem FROM pTable [Where pCond];" and returns the first column of the first
    ''' row, or 0 when there are no rows. A value that cannot convert to Decimal ends in the
    ''' rethrown exception with the "Refer2 " prefix. The reader is disposed in Finally on both
    ''' paths.
    ''' </summary>
    Function Refer2(ByVal db As OdbcDbIf, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "", Optional ByVal pDsn As String = "") As Decimal
        Refer2 = 0
        Dim odrSQL As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim dtSQL As New DataTable
        ' An item holding + - * or / is treated as an expression and given the alias "item", e.g.
        ' "A+B" becomes "SELECT A+B as item FROM T;"; a hyphen inside a plain column name also
        ' triggers this.
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            pItem = pItem + " as item"
        End If
        strSQL = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then strSQL = strSQL + " Where " + pCond
        strSQL = strSQL + ";"
        Try
            odrSQL = db.ExecuteSql2(strSQL, -1)
            If odrSQL.HasRows = True Then
                odrSQL.Read()
                Refer2 = odrSQL.Item(0)
            End If
        Catch ex As Exception
            Throw New Exception("Refer2 " + ex.Message, ex)
        Finally
            If odrSQL IsNot Nothing Then odrSQL.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' データ取得共通関数
    ''' </summary>
    ''' <param name="pKbn">１＝一致のみ、それ以外＝一致以外</param>
    Public Function Exist(db As OdbcDbIf, pKbn As Integer, pData As String, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        ' Looks for rows where pItem equals pData as a quoted string, with single quotes doubled
        ' and Nothing treated as "", plus an optional AND condition. pKbn=1 returns True only when
        ' rows exist; any other pKbn inverts this, e.g. pKbn=0 with no match returns True.
        Exist = False
        Dim odrSQL As OdbcDataReader = Nothing

        Dim strSQL As String = ""
        ' 新規
        strSQL = "SELECT " & pItem & " FROM " & pTable & " Where " + pItem + " = '" + If(pData, String.Empty).Replace("'", "''") + "'"
        If pCond <> "" Then strSQL = strSQL & " AND " & pCond
        strSQL = strSQL + ";"
        Try
            odrSQL = db.ExecuteSql2(strSQL, -1)
            If odrSQL.HasRows = True Then
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        Finally
            If odrSQL IsNot Nothing Then odrSQL.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' 実行ボタン.Click
    ''' </summary>
    Protected Sub 実行ボタン_Click(sender As Object, e As EventArgs) Handles 実行ボタン.Click

        ' NewAdditon becomes True when the HCD lookup in 基様式選択表 for the current key comes back
        ' empty, marking a first registration.
        Me.NewAdditon = False
        If String.IsNullOrEmpty(cm.Refer("基様式選択表", "HCD", String.Format("nendo = '{0}' and tcd = {1} and hcd = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ), "")) Then
            ' レコードが存在しない場合、新規追加
            Me.NewAdditon = True
        End If
        Me.ModifiedFlg = False
        Me.DeletedFlg = False

        ' Both flags can end up True in one pass when some boxes were newly ticked and others
        ' unticked.
        For Each yoshiki In Me.YoshikiListDef
            ' 前回選択されてる様式かチェック
            If CurrentSelList.Find(Function(x) x._CtlNo.Equals(yoshiki.SetCtlNo))._Checked <> DirectCast(Page.FindControl(String.Format("SEL{0}", yoshiki.SetCtlNo)), CheckBox).Checked Then
                If DirectCast(Page.FindControl(String.Format("SEL{0}", yoshiki.SetCtlNo)), CheckBox).Checked = True Then
                    ' 元FalseがTrueに変更された
                    Me.ModifiedFlg = True
                Else
                    ' 元TrueがFalseに変更された
                    Me.DeletedFlg = True
                End If
            End If
        Next

        ' With no change, Gamen_Check and Data_Update are skipped.
        If (Me.ModifiedFlg = False And Me.DeletedFlg = False) Then
            ' 様式の選択不変の場合は、何もせずに、画面にも変更しないので、再度一覧を表示する。
            JMsgBox("変更箇所がありませんでしたので、\r\n選択内容の更新を行いませんでした。", "")
            Exit Sub
        End If

        If (Gamen_Check() = False) Then
            Exit Sub
        End If

        ' The redirect happens only when Data_Update returns True; otherwise the page is shown
        ' again.
        If (Data_Update()) Then
            'キャンセルボタンクリック可
            キャンセルボタン.OnClientClick = ""
            If gmenu = "" Then
                Response.Redirect("基MENU1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If
    End Sub

    ''' <summary>
    ''' キャンセルボタン.Click
    ''' </summary>
    Protected Sub キャンセルボタン_Click(sender As Object, e As EventArgs) Handles キャンセルボタン.Click
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    ''' <summary>
    ''' ページロードコンプリート
    ''' </summary>
    Private Sub 基様選画_LoadComplete(sender As Object, e As EventArgs) Handles Me.LoadComplete
        ' LoadComplete runs after the postback's click and CheckedChanged handlers, so the confirm
        ' or alert set here reflects the checkbox states those handlers left.
        SelectComfirmMessage()
    End Sub

    ''' <summary>
    ''' 全様式選択ボタンクリック
    ''' </summary>
    Private Sub 全様式選択ボタン_Click(sender As Object, e As EventArgs) Handles 全様式選択ボタン.Click
        ' 各チェックボックの選択状態をを設定
        Dim chkBoxIdList() As String = New String() {"SEL01", "SEL02", "SEL03", "SEL04", "SEL05", "SEL06", "SEL07", "SEL08", "SEL09", "SEL10", "SEL12", "SEL13", "SEL14", "SEL15", "SEL16", "SEL17", "SEL23"}

        ' The list holds 17 ids, 01–10, 12–17 and 23, so SEL11, SEL18–SEL22 and SEL24 onward are
        ' left unchanged by this button.
        Try
            For Each chkBoxId As String In chkBoxIdList
                DirectCast(Page.FindControl(chkBoxId), CheckBox).Checked = True
                ' The last two characters of the ID give the number, reformatted with "00" to find
                ' the paired text box, e.g. SEL05 gives 5 and then 選択05.
                Dim No As Integer = CInt(Right(DirectCast(Page.FindControl(chkBoxId), CheckBox).ID, 2))
                DirectCast(Page.FindControl("選択" + No.ToString("00")), TextBox).Text = "選択"
            Next

        Catch ex As Exception
            LogWrite("基様選画", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, "全様式の選択に失敗しました。")
        End Try
    End Sub

    ''' <summary>
    ''' 全様式解除ボタンクリック
    ''' </summary>
    Private Sub 全様式解除ボタン_Click(sender As Object, e As EventArgs) Handles 全様式解除ボタン.Click
        ' 各チェックボックの選択状態をを設定
        Dim chkBoxIdList() As String = New String() {"SEL01", "SEL02", "SEL03", "SEL04", "SEL05", "SEL06", "SEL07", "SEL08", "SEL09", "SEL10", "SEL12", "SEL13", "SEL14", "SEL15", "SEL16", "SEL17", "SEL23"}

        Try
            ' Clears the same 17 boxes and their text boxes that the select-all button sets.
            For Each chkBoxId As String In chkBoxIdList
                DirectCast(Page.FindControl(chkBoxId), CheckBox).Checked = False
                Dim No As Integer = CInt(Right(DirectCast(Page.FindControl(chkBoxId), CheckBox).ID, 2))
                DirectCast(Page.FindControl("選択" + No.ToString("00")), TextBox).Text = String.Empty
            Next

        Catch ex As Exception
            LogWrite("基様選画", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, "全様式の選択解除に失敗しました。")
        End Try
    End Sub

    ''' <summary>
    ''' CheckBoxのCheckedプロパティ変更イベントハンドラ
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles SEL01.CheckedChanged, SEL02.CheckedChanged, SEL03.CheckedChanged, SEL04.CheckedChanged, SEL05.CheckedChanged,
                                                                                SEL06.CheckedChanged, SEL07.CheckedChanged, SEL08.CheckedChanged, SEL09.CheckedChanged, SEL10.CheckedChanged,
                                                                                SEL11.CheckedChanged, SEL12.CheckedChanged, SEL13.CheckedChanged, SEL14.CheckedChanged, SEL15.CheckedChanged,
                                                                                SEL16.CheckedChanged, SEL17.CheckedChanged, SEL18.CheckedChanged, SEL19.CheckedChanged, SEL20.CheckedChanged,
                                                                                SEL21.CheckedChanged, SEL22.CheckedChanged, SEL23.CheckedChanged, SEL24.CheckedChanged, SEL25.CheckedChanged,
                                                                                SEL26.CheckedChanged, SEL27.CheckedChanged, SEL28.CheckedChanged, SEL29.CheckedChanged, SEL30.CheckedChanged,
                                                                                SEL31.CheckedChanged, SEL32.CheckedChanged, SEL33.CheckedChanged, SEL34.CheckedChanged, SEL35.CheckedChanged,
                                                                                SEL36.CheckedChanged, SEL37.CheckedChanged, SEL38.CheckedChanged, SEL39.CheckedChanged, SEL40.CheckedChanged,
                                                                                SEL41.CheckedChanged, SEL42.CheckedChanged, SEL43.CheckedChanged, SEL44.CheckedChanged
        ' The same handler serves SEL01 to SEL44; e.g. ticking SEL23 writes "選択" into 選択23, and
        ' unticking it writes "".
        Dim No As Integer = CInt(Right(TryCast(sender, CheckBox).ID, 2))

        If DirectCast(Page.FindControl("SEL" + No.ToString("00")), CheckBox).Checked Then
            DirectCast(Page.FindControl("選択" + No.ToString("00")), TextBox).Text = "選択"
        Else
            DirectCast(Page.FindControl("選択" + No.ToString("00")), TextBox).Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Later assignments to OnClientClick replace earlier ones: the default confirm, then the 附表
    ''' confirm, then a blocking alert from either 内訳表 check. Returning false from the alert stops
    ''' the postback in the browser.
    ''' </summary>
    Private Sub SelectComfirmMessage()
        ' 実行ボタンのデフォルトメッセージをセット
        実行ボタン.OnClientClick = "return confirm('登録してもよろしいですか？');"

        ' 附表の場合
        Dim FuhyoSelected = From x In Me.YoshikiListDef Where x.YoshikiName.Contains("附表")
        For Each Selected In FuhyoSelected
            If Not String.IsNullOrEmpty(Selected.YoshikiName) = True Then
                ' 選択されてる様式が附表の場合
                If DirectCast(Page.FindControl(String.Format("SEL{0}", Selected.SetCtlNo)), CheckBox).Checked = True Then
                    Dim msg As New StringBuilder
                    ' gﾈﾝﾄﾞ is formatted as yyyyMMdd text before being passed on for the wareki
                    ' string.
                    Dim wareki As String = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd"))
                    ' The \n written here is not a VB escape; it stays as backslash-n, which the
                    ' JavaScript confirm reads as a line break.
                    msg.Append("附表は" & wareki & "年4月1日以前に市町村合併を行い、\n")
                    msg.Append("かつ不均一賦課を行っている保険者が対象となります。\n")
                    msg.Append("このまま附表を作成しますか？")
                    実行ボタン.OnClientClick = String.Format("return confirm('{0}');", msg.ToString)
                    ' The first ticked 附表 definition sets the message; further matches are not
                    ' checked.
                    Exit For
                End If
            End If
        Next

        ' 内訳表１の新規選択チェック
        Dim Naiwake1 = From x In Me.YoshikiListDef Where x.SetCtlNo = "01" Or x.SetCtlNo = "02" Or x.SetCtlNo = "03" Or x.SetCtlNo = "04"
        ' Only definitions 01–04 are tested, and only when previously unchecked and now checked.
        For Each Selected In Naiwake1
            If CurrentSelList.Find(Function(x) x._CtlNo.Equals(Selected.SetCtlNo))._Checked = False And DirectCast(Page.FindControl(String.Format("SEL{0}", Selected.SetCtlNo)), CheckBox).Checked = True Then
                ' 新規にTrueの様式選択がある場合
                Dim ColumnNAME As String = String.Empty
                ' Maps the form name to the flag column read below, e.g. a name containing 様式第２－４号
                ' uses flg42.
                Select Case True
                    Case Selected.YoshikiName.Contains("様式第２－１号")
                        ColumnNAME = "flg15"
                    Case Selected.YoshikiName.Contains("様式第２－２号")
                        ColumnNAME = "flg16"
                    Case Selected.YoshikiName.Contains("様式第２－３号")
                        ColumnNAME = "flg17"
                    Case Selected.YoshikiName.Contains("様式第２－４号")
                        ColumnNAME = "flg42"
                    Case Selected.YoshikiName.Contains("様式第２－５号")
                        ColumnNAME = "flg18"
                End Select

                ' 内訳表のチェック
                If cm.Refer2("基盤有無表", ColumnNAME, String.Format("nendo = '{0}' and tcd = {1} and hcd = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString(), gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()), "") = 1 Then

                    ' 選択すると作成される様式名 = 選択された様式名
                    実行ボタン.OnClientClick = String.Format("alert('{0}が既に作成されております。\r\n{1}の削除処理を行ってから\r\n{2}を選択して下さい。'); return false;", Selected.YoshikiName.Replace("附表", ""), Selected.YoshikiName.Replace("附表", ""), Selected.YoshikiName)
                    ' When that flag is 1, the alert names the form with "附表" removed and blocks
                    ' submission. Exit Sub skips the 内訳表２ check, so this alert is not replaced.
                    Exit Sub
                End If
            End If
        Next

        ' 内訳表２の新規選択チェック
        Dim Naiwake2 = From x In Me.YoshikiListDef Where x.SetCtlNo = "06" Or x.SetCtlNo = "07" Or x.SetCtlNo = "08" Or x.SetCtlNo = "09" Or x.SetCtlNo = "10"
        ' For a ticked box among 06–10, " 続き" is stripped from its name and the first definition
        ' whose name contains the rest is looked up.
        For Each Selected In Naiwake2
            If DirectCast(Page.FindControl(String.Format("SEL{0}", Selected.SetCtlNo)), CheckBox).Checked = True Then
                ' 選択されてる様式が「続き」の場合
                Dim preSelected = YoshikiListDef.Find(Function(y) y.YoshikiName.Contains(Selected.YoshikiName.Replace(" 続き", "")))
                ' Find returns the first match in list order, so the base definition must come
                ' before its continuation for this test to check the base box; an unticked base
                ' blocks submission.
                If DirectCast(Page.FindControl(String.Format("SEL{0}", preSelected.SetCtlNo)), CheckBox).Checked = False Then
                    ' 続きしか選択されなかった場合
                    実行ボタン.OnClientClick = "alert('「続き」のみの選択は、できません。'); return false;"
                    Exit For
                End If
            End If
        Next

    End Sub

#Region "共通処理 LogWrite文"
    '------------------------------------------------------------------------------
    '　機能：共通関数：ログ情報を書き込む
    '　引数：ClassName      - クラス名
    '　　　：FunctionName   - 関数名
    '　　　：ex       - 例外情報
    '　戻値：なし
    '------------------------------------------------------------------------------
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        ' ユーザーIPアドレス
        Dim hostName As String = System.Web.HttpContext.Current.Request.UserHostAddress()

        ' ブラウザ
        Dim browser As String = Me.Request.Browser.Browser & Me.Request.Browser.Version

        ' セッションID
        Dim sessionID As String = String.Empty

        ' ユーザーID
        Dim userId As String = Me.guserid
        ' The session fallback applies only when guserid equals "", not when it is Nothing.
        If String.Empty.Equals(userId) Then
            If Not Me.Session("USERID") Is Nothing Then
                userId = CType(Me.Session("USERID"), String)
            End If
        End If

        ' With no session, SSID is logged as "".
        If Not Me.Session Is Nothing Then
            sessionID = Me.Session.SessionID
        End If

        ' Produces e.g. "USERIP=… BROWSER=IE11 SSID=… USER=… 基様選画_全様式選択ボタン_Click  source:
        ' message".
        Dim msgFormat As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"
        cm.LogWrite(String.Format(msgFormat, hostName, browser, sessionID, userId, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub
#End Region

#Region "ウィンドウオープン処理"
    '------------------------------------------------------------------------------
    '　機能：ウィンドウオープン処理
    '　引数：pName    - 
    '　　　：pTitle   - 
    '　戻値：なし
    '------------------------------------------------------------------------------
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' Next(99999) yields 0 to 99998, padded to five digits, so repeated calls in one request
        ' normally get distinct script keys.
        Dim NewKey As New Random
        Dim rnd As Integer = NewKey.Next(99999)

        ClientScript.RegisterStartupScript(Me.GetType, "Key" & rnd.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    '------------------------------------------------------------------------------
    '　機能：メッセージボックス表示
    '　引数：pMsg1  - メッセージボックスに表示するメッセージ
    '　　　：pMsg2  - メッセージボックスに表示するメッセージ
    '　戻値：なし
    '------------------------------------------------------------------------------
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Only pMsg2 loses CR, LF and quote characters; pMsg1 is inserted into the script as
        ' given.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")

        Dim strScript As String = "<script language=javascript>"
        strScript += "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        strScript += "</script>"
        ' The script tag is written straight into the response output at the point of the call.
        Response.Write(strScript)
    End Sub
#End Region

End Class
