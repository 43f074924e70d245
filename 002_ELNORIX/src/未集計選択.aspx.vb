' Lets the user pick which of the prefecture's insurers are included in the 'M' tally, page by
' page, and saves the choices. On first load, 保険者一覧 reads every insurer once into Session("未集計選択")
' as {HCD, HNM, SEL, KAN} rows. 頁表示 renders one page of that list, with the page number held in
' ViewState("PAGE"). The checkbox, page and select-all handlers edit only the Session list.
' 実行_Click writes every row back in one transaction, clears the Session list and redirects.
Imports System.Web.UI

Partial Public Class 未集計選択
    Inherits System.Web.UI.Page

    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    Dim GetControls As New List(Of Control)

    ''' <summary>
    ''' The prefecture's insurers (保険者マスタ, HCD StHcd全 to EdHcd全) with their selection from
    ''' 県集計保険者 (DIV 'M') and their completion from 調状況Ｆ, kept in Session while the page is
    ''' open: each row is {HCD, HNM, 集計SEL01, 完了Ｆ}. The page shows CN_DISPNUM_HOKENSYA rows at once.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        'ログインされていない場合にはログインページに遷移します。
        If Session("Param") Is Nothing Then
            ' Response.Redirect(url) ends the response here, so the copies from pm below run only
            ' for a logged-in session.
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

        If Not IsPostBack Then
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            Try
                ' Loaded only on the first request, so selections edited on later postbacks are
                ' not overwritten by a fresh read.
                Session("未集計選択") = 保険者一覧()
            Catch ex As Exception
                JMsgBox("未集計選択", ex.Message)
                ' An empty list keeps 頁表示 and the other handlers working after a load failure:
                ' every row is blanked and both page buttons are disabled.
                Session("未集計選択") = New List(Of String())
            End Try
            ViewState("PAGE") = 0
            頁表示()
        End If

    End Sub

    ' 保険者一覧（保険者マスタ・県集計保険者・調状況Ｆ）
    Private Function 保険者一覧() As List(Of String())
        Dim lst As New List(Of String())
        Dim strSQL As String = ""
        strSQL &= "SELECT H.HCD, H.HNM"
        ' COALESCE turns a missing 県集計保険者 or 調状況Ｆ row into 0, so each insurer appears as
        ' unselected or not complete rather than being dropped.
        strSQL &= ", COALESCE((SELECT S.集計SEL01 FROM 県集計保険者 AS S WHERE S.NENDO = CAST(? AS date) AND S.TCD = H.TCD AND S.HCD = H.HCD AND S.DIV = 'M' LIMIT 1), 0) AS SEL"
        strSQL &= ", COALESCE((SELECT J.完了Ｆ FROM 調状況Ｆ AS J WHERE J.NENDO = CAST(? AS date) AND J.TCD = H.TCD AND J.HCD = H.HCD AND J.DIV = 'M' LIMIT 1), 0) AS KAN"
        strSQL &= " FROM 保険者マスタ AS H"
        strSQL &= " WHERE H.TCD = ? AND H.HCD BETWEEN ? AND ?"
        strSQL &= " ORDER BY H.HCD"
        Using con As Odbc.OdbcConnection = 接続(), cmd As New Odbc.OdbcCommand(strSQL, con)
            ' ODBC placeholders are positional, so these Adds must stay in the order of the five ?
            ' marks: the year twice, then TCD and the HCD range.
            cmd.Parameters.Add("NENDO1", Odbc.OdbcType.Date).Value = gﾈﾝﾄﾞ
            cmd.Parameters.Add("NENDO2", Odbc.OdbcType.Date).Value = gﾈﾝﾄﾞ
            cmd.Parameters.Add("TCD", Odbc.OdbcType.Int).Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            cmd.Parameters.Add("SHCD", Odbc.OdbcType.Int).Value = StHcd全
            cmd.Parameters.Add("EHCD", Odbc.OdbcType.Int).Value = EdHcd全
            Using dr As Odbc.OdbcDataReader = cmd.ExecuteReader()
                While dr.Read()
                    ' A null HNM becomes "", so 頁表示 can assign the name without a null check.
                    lst.Add(New String() {dr("HCD").ToString(), If(IsDBNull(dr("HNM")), "", dr("HNM").ToString()), dr("SEL").ToString(), dr("KAN").ToString()})
                End While
            End Using
        End Using
        Return lst
    End Function

    ' OdbcDbIf.Connect と同じく、セッションの DSN があればそれを使う
    Private Function 接続() As Odbc.OdbcConnection
        Dim dsn As String = "kokuho"
        If Session("DSN") IsNot Nothing Then
            dsn = CType(Session("DSN"), String)
        End If
        Dim con As New Odbc.OdbcConnection("DSN=" & dsn & ";UID=kokuho;PWD=kokuho")
        con.Open()
        Return con
    End Function

    ' 現在の頁の保険者を表示する
    Private Sub 頁表示()
        ' Row i of the page maps to list index page*CN_DISPNUM_HOKENSYA+i-1. If
        ' CN_DISPNUM_HOKENSYA were 20, row 3 on page 2 would be index 42.
        Dim lst As List(Of String()) = CType(Session("未集計選択"), List(Of String()))
        Dim page As Integer = CInt(ViewState("PAGE"))
        For i As Integer = 1 To CN_DISPNUM_HOKENSYA
            Dim idx As Integer = page * CN_DISPNUM_HOKENSYA + i - 1
            ' The markup needs controls named HCD01, HNM01, ADD01 and so on up to
            ' CN_DISPNUM_HOKENSYA, because the "00" format builds these IDs.
            Dim txtHcd As TextBox = CType(FindControl("HCD" & i.ToString("00")), TextBox)
            Dim txtHnm As TextBox = CType(FindControl("HNM" & i.ToString("00")), TextBox)
            Dim chkAdd As CheckBox = CType(FindControl("ADD" & i.ToString("00")), CheckBox)
            Dim lblSen As Label = CType(FindControl("SEN" & i.ToString("00")), Label)
            Dim lblJou As Label = CType(FindControl("JOU" & i.ToString("00")), Label)
            If idx < lst.Count Then
                ' HCD is stored as the database text and is padded here for display, so "5" shows
                ' as "005".
                txtHcd.Text = Integer.Parse(lst(idx)(0)).ToString("000")
                txtHnm.Text = lst(idx)(1)
                chkAdd.Visible = True
                chkAdd.Checked = (lst(idx)(2) = "1")
                lblSen.Text = IIf(lst(idx)(2) = "1", "集計", "")
                lblJou.Text = IIf(lst(idx)(3) = "1", "完了", "未完了")
            Else
                txtHcd.Text = ""
                txtHnm.Text = ""
                chkAdd.Visible = False
                chkAdd.Checked = False
                lblSen.Text = ""
                lblJou.Text = ""
            End If
        Next
        前頁.Enabled = (page > 0)
        次頁.Enabled = ((page + 1) * CN_DISPNUM_HOKENSYA < lst.Count)
    End Sub

    ' 選択のチェック：その行の選択を切り替える
    Protected Sub ADD_CheckedChanged(sender As Object, e As EventArgs) Handles ADD01.CheckedChanged, ADD02.CheckedChanged, ADD03.CheckedChanged, ADD04.CheckedChanged, ADD05.CheckedChanged, ADD06.CheckedChanged, ADD07.CheckedChanged, ADD08.CheckedChanged, ADD09.CheckedChanged, ADD10.CheckedChanged, ADD11.CheckedChanged, ADD12.CheckedChanged, ADD13.CheckedChanged, ADD14.CheckedChanged, ADD15.CheckedChanged, ADD16.CheckedChanged, ADD17.CheckedChanged, ADD18.CheckedChanged, ADD19.CheckedChanged, ADD20.CheckedChanged, ADD21.CheckedChanged, ADD22.CheckedChanged, ADD23.CheckedChanged, ADD24.CheckedChanged, ADD25.CheckedChanged, ADD26.CheckedChanged, ADD27.CheckedChanged, ADD28.CheckedChanged, ADD29.CheckedChanged, ADD30.CheckedChanged, ADD31.CheckedChanged, ADD32.CheckedChanged, ADD33.CheckedChanged, ADD34.CheckedChanged, ADD35.CheckedChanged, ADD36.CheckedChanged, ADD37.CheckedChanged, ADD38.CheckedChanged, ADD39.CheckedChanged, ADD40.CheckedChanged, ADD41.CheckedChanged, ADD42.CheckedChanged, ADD43.CheckedChanged, ADD44.CheckedChanged, ADD45.CheckedChanged, ADD46.CheckedChanged, ADD47.CheckedChanged, ADD48.CheckedChanged, ADD49.CheckedChanged, ADD50.CheckedChanged, ADD51.CheckedChanged, ADD52.CheckedChanged, ADD53.CheckedChanged, ADD54.CheckedChanged, ADD55.CheckedChanged, ADD56.CheckedChanged, ADD57.CheckedChanged, ADD58.CheckedChanged, ADD59.CheckedChanged, ADD60.CheckedChanged, ADD61.CheckedChanged, ADD62.CheckedChanged, ADD63.CheckedChanged
        Dim chk As CheckBox = CType(sender, CheckBox)
        ' The row number comes from the control ID, so ADD07 gives "07" and then 7.
        Dim no As Integer = Integer.Parse(chk.ID.Substring(3))
        ' ASP.NET raises checkbox change events before button click events, so a tick is recorded
        ' against the page that was shown, even when the same postback also changes the page.
        Dim lst As List(Of String()) = CType(Session("未集計選択"), List(Of String()))
        Dim idx As Integer = CInt(ViewState("PAGE")) * CN_DISPNUM_HOKENSYA + no - 1
        If idx < lst.Count Then
            lst(idx)(2) = IIf(chk.Checked, "1", "0")
            CType(FindControl("SEN" & no.ToString("00")), Label).Text = IIf(chk.Checked, "集計", "")
        End If
    End Sub

    Protected Sub 前頁_Click(sender As Object, e As EventArgs) Handles 前頁.Click
        ' The guard repeats the Enabled check in case a postback arrives while the button is
        ' disabled.
        If CInt(ViewState("PAGE")) > 0 Then
            ViewState("PAGE") = CInt(ViewState("PAGE")) - 1
        End If
        頁表示()
    End Sub

    Protected Sub 次頁_Click(sender As Object, e As EventArgs) Handles 次頁.Click
        Dim lst As List(Of String()) = CType(Session("未集計選択"), List(Of String()))
        If (CInt(ViewState("PAGE")) + 1) * CN_DISPNUM_HOKENSYA < lst.Count Then
            ViewState("PAGE") = CInt(ViewState("PAGE")) + 1
        End If
        頁表示()
    End Sub

    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click
        全設定("1")
    End Sub

    Protected Sub 選択解除_Click(sender As Object, e As EventArgs) Handles 選択解除.Click
        全設定("0")
    End Sub

    Private Sub 全設定(ByVal pSel As String)
        ' Changes every row in the Session list, including rows on pages that are not shown.
        For Each r As String() In CType(Session("未集計選択"), List(Of String()))
            r(2) = pSel
        Next
        頁表示()
    End Sub

    ' 実行：県集計保険者の集計SEL01 を保存して呼出元へ戻る
    Protected Sub 実行_Click(sender As Object, e As EventArgs) Handles 実行.Click
        Dim lst As List(Of String()) = CType(Session("未集計選択"), List(Of String()))
        Try
            Using con As Odbc.OdbcConnection = 接続()
                ' All rows are written in one transaction. If any statement throws, Commit is
                ' never reached and nothing is committed.
                Dim trn As Odbc.OdbcTransaction = con.BeginTransaction()
                For Each r As String() In lst
                    Dim cmd As New Odbc.OdbcCommand("UPDATE 県集計保険者 SET 集計SEL01 = ? WHERE NENDO = CAST(? AS date) AND TCD = ? AND HCD = ? AND DIV = 'M'", con, trn)
                    cmd.Parameters.Add("SEL", Odbc.OdbcType.Int).Value = Integer.Parse(r(2))
                    cmd.Parameters.Add("NENDO", Odbc.OdbcType.Date).Value = gﾈﾝﾄﾞ
                    cmd.Parameters.Add("TCD", Odbc.OdbcType.Int).Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                    cmd.Parameters.Add("HCD", Odbc.OdbcType.Int).Value = Integer.Parse(r(0))
                    ' With no existing 県集計保険者 row, the UPDATE affects 0 rows and the same command
                    ' is reused as an INSERT. Its four parameters are already in the order of the
                    ' INSERT's placeholders: SEL, NENDO, TCD, HCD.
                    If cmd.ExecuteNonQuery() = 0 Then
                        cmd.CommandText = "INSERT INTO 県集計保険者(集計SEL01,NENDO,TCD,HCD,DIV) VALUES (?, CAST(? AS date), ?, ?, 'M')"
                        cmd.ExecuteNonQuery()
                    End If
                    cmd.Dispose()
                Next
                trn.Commit()
            End Using
        Catch ex As Exception
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, Request.UserHostAddress, Request.Browser.Browser + Request.Browser.Version, guserid, "未集計選択", "実行_Click", ex.Source, ex.Message))
            JMsgBox("実行", ex.Message)
            ' The Session list is kept on failure, so the user's selections survive for another
            ' try.
            Exit Sub
        End Try
        ' Removed only after the commit, so the next visit reloads the list from the database.
        Session.Remove("未集計選択")
        If gmenu = "" Then
            Response.Redirect("未menu3.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    'メッセージボックス出力処理（クライアント側で出力）
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Newlines and quotes are stripped so the message cannot break out of the single-quoted
        ' JavaScript string.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' Blocks are registered under the fixed key "Mess1", so only the first message per request
        ' is emitted.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub


End Class
