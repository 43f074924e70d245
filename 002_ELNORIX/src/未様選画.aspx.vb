''' <summary>
''' 未就学児の様式選択：保険者が提出する様式（SEL01 繰入金額、SEL02 様式第２、SEL03 様式第７）を
''' 未様式選択表に記録し、選択の変更を 未選択表ログ に残す（001 の 基様選画 にならう）。
''' 様式合計は選択数、最終様式は選択された最後の様式（HK実行中 の 未様作 と同じ）。
''' </summary>
Partial Public Class 未様選画
    Inherits System.Web.UI.Page

    Private guserid As String                   'ログインユーザーID
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer            '都道府県番号
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer              '保険者番号
    Private gﾈﾝﾄﾞ As Date                        '年度
    Private gmenu As String                     '呼出元メニュー
    Private cm As New ClsCommon                 'ｺﾓﾝｸﾗｽ
    Public pm As ClsCommon.Param_Struct = Nothing   'ﾊﾟﾗﾒｰﾀ構造体

    '未様式選択表の列と画面の SEL 番号、最終様式の名前（後ろの様式ほど優先）
    Private Shared ReadOnly 選択列() As String = {"Y繰入金額", "Y02", "Y07"}
    Private Shared ReadOnly 選択SEL() As String = {"01", "02", "03"}
    Private Shared ReadOnly 様式名() As String = {"Y繰", "Y02", "Y07"}

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        'ログインされていない場合にはログインページに遷移します。
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gmenu = pm.gmenu

        If Not IsPostBack Then
            キャンセルボタン.OnClientClick = "return confirm('様式の選択が登録されていません。よろしいですか？');"
            If pm.gLock = 1 Then
                実行ボタン.Visible = False
                キャンセルボタン.OnClientClick = ""
            End If
            見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度 未就学児 様式選択"
            年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            都道府県番号.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            保険者番号.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            保険者名.Text = cm.Refer("保険者マスタ", "HNM", "TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
            Data_Set()
        End If

    End Sub

    ' OdbcDbIf.Connect と同じく、セッションの DSN があればそれを使う
    Private Function 接続() As OdbcConnection
        Dim dsn As String = "kokuho"
        If Session("DSN") IsNot Nothing Then
            dsn = CType(Session("DSN"), String)
        End If
        Dim con As New OdbcConnection("DSN=" & dsn & ";UID=kokuho;PWD=kokuho")
        con.Open()
        Return con
    End Function

    Private Function コマンド(ByVal con As OdbcConnection, ByVal trn As OdbcTransaction, ByVal pSql As String, ByVal ParamArray pVal() As Object) As OdbcCommand
        Dim cmd As New OdbcCommand(pSql, con, trn)
        For Each v As Object In pVal
            If TypeOf v Is Date Then
                cmd.Parameters.Add("P", OdbcType.Date).Value = v
            ElseIf TypeOf v Is String Then
                cmd.Parameters.Add("P", OdbcType.NVarChar).Value = v
            Else
                cmd.Parameters.Add("P", OdbcType.Int).Value = v
            End If
        Next
        Return cmd
    End Function

    Private Function 選択(ByVal i As Integer) As CheckBox
        Return CType(FindControl("SEL" & 選択SEL(i)), CheckBox)
    End Function

    ' 未様式選択表の選択を画面へ（行が無いときは全て未選択）
    Private Sub Data_Set()
        Try
            Using con As OdbcConnection = 接続(),
                  cmd As OdbcCommand = コマンド(con, Nothing, "SELECT Y繰入金額, Y02, Y07, 様式合計, 最終様式 FROM 未様式選択表 WHERE NENDO = CAST(? AS date) AND TCD = ? AND HCD = ?",
                                             gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ),
                  dr As OdbcDataReader = cmd.ExecuteReader()
                Dim ari As Boolean = dr.Read()
                For i As Integer = 0 To 選択列.Length - 1
                    選択(i).Checked = ari AndAlso Not IsDBNull(dr(i)) AndAlso CInt(dr(i)) = 1
                Next
                ViewState("選択") = String.Join(",", Enumerable.Range(0, 選択列.Length).Select(Function(i) If(選択(i).Checked, "1", "0")))
                選択表示()
            End Using
        Catch ex As Exception
            LogWrite(MethodBase.GetCurrentMethod().Name, ex)
            JMsgBox("Data_Set", ex.Message)
        End Try
    End Sub

    ' 選択欄・様式合計・最終様式を選択に合わせる
    Private Sub 選択表示()
        Dim total As Integer = 0
        最終様式.Text = ""
        For i As Integer = 0 To 選択列.Length - 1
            CType(FindControl("選択" & 選択SEL(i)), TextBox).Text = If(選択(i).Checked, "選択", "")
            If 選択(i).Checked Then
                total += 1
                最終様式.Text = 様式名(i)
            End If
        Next
        様式合計.Text = total.ToString()
    End Sub

    Protected Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles SEL01.CheckedChanged, SEL02.CheckedChanged, SEL03.CheckedChanged
        選択表示()
    End Sub

    Protected Sub 全様式選択ボタン_Click(sender As Object, e As EventArgs) Handles 全様式選択ボタン.Click
        For i As Integer = 0 To 選択列.Length - 1
            選択(i).Checked = True
        Next
        選択表示()
    End Sub

    Protected Sub 全様式解除ボタン_Click(sender As Object, e As EventArgs) Handles 全様式解除ボタン.Click
        For i As Integer = 0 To 選択列.Length - 1
            選択(i).Checked = False
        Next
        選択表示()
    End Sub

    ' 実行：選択を 未様式選択表 に記録（行が無ければ追加）し、未選択表ログ に残して呼出元へ戻る
    Protected Sub 実行ボタン_Click(sender As Object, e As EventArgs) Handles 実行ボタン.Click

        選択表示()
        Dim 今回 As String = String.Join(",", Enumerable.Range(0, 選択列.Length).Select(Function(i) If(選択(i).Checked, "1", "0")))
        If 今回 = CStr(ViewState("選択")) Then
            JMsgBox("変更箇所がありませんでしたので、\r\n選択内容の更新を行いませんでした。", "")
            Exit Sub
        End If
        If 様式合計.Text = "0" Then
            JMsgBox("様式選択", "様式が選択されていません。")
            Exit Sub
        End If

        Dim v(選択列.Length - 1) As Object
        For i As Integer = 0 To 選択列.Length - 1
            v(i) = If(選択(i).Checked, 1, 0)
        Next
        Dim 区分 As String = "変更"
        Try
            Using con As OdbcConnection = 接続()
                Dim trn As OdbcTransaction = con.BeginTransaction()
                Dim cnt As Integer
                Using cmd As OdbcCommand = コマンド(con, trn, "UPDATE 未様式選択表 SET Y繰入金額 = ?, Y02 = ?, Y07 = ?, 様式合計 = ?, 最終様式 = ? WHERE NENDO = CAST(? AS date) AND TCD = ? AND HCD = ?",
                                                    v(0), v(1), v(2), CInt(様式合計.Text), 最終様式.Text, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
                    cnt = cmd.ExecuteNonQuery()
                End Using
                If cnt = 0 Then
                    区分 = "新規"
                    Using cmd As OdbcCommand = コマンド(con, trn, "INSERT INTO 未様式選択表 (Y繰入金額, Y02, Y07, 様式合計, 最終様式, NENDO, TCD, HCD) VALUES (?, ?, ?, ?, ?, CAST(? AS date), ?, ?)",
                                                        v(0), v(1), v(2), CInt(様式合計.Text), 最終様式.Text, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
                Using cmd As OdbcCommand = コマンド(con, trn, "INSERT INTO 未選択表ログ (区分, 処理日付, 処理時刻, NENDO, TCD, HCD, Y繰入金額, Y02, Y07, 様式合計, 最終様式) VALUES (?, ?, ?, CAST(? AS date), ?, ?, ?, ?, ?, ?, ?)",
                                                    区分, Date.Now.ToString("yyyy/MM/dd"), Date.Now.ToString("HH:mm:ss"), gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ,
                                                    v(0), v(1), v(2), CInt(様式合計.Text), 最終様式.Text)
                    cmd.ExecuteNonQuery()
                End Using
                trn.Commit()
            End Using
        Catch ex As Exception
            LogWrite(MethodBase.GetCurrentMethod().Name, ex)
            JMsgBox("実行", ex.Message)
            Exit Sub
        End Try

        cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, 保険者名.Text, "未就学児", "様式選択", "")
        キャンセルボタン.OnClientClick = ""
        If gmenu = "" Then
            Response.Redirect("未MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    Protected Sub キャンセルボタン_Click(sender As Object, e As EventArgs) Handles キャンセルボタン.Click
        If gmenu = "" Then
            Response.Redirect("未MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    Private Sub LogWrite(ByVal FunctionName As String, ByVal ex As Exception)
        Dim userHostAddress As String = HttpContext.Current.Request.UserHostAddress
        Dim browserInfo As String = Request.Browser.Browser + Request.Browser.Version
        cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, userHostAddress, browserInfo, guserid, "未様選画", FunctionName, ex.Source, ex.Message))
    End Sub

    'メッセージボックス出力処理（クライアント側で出力）
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub

End Class
