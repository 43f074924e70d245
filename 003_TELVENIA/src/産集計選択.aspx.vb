''' <summary>
''' 産前産後の集計保険者選択（未集計選択 と同じ流れ、DIV 'S'）：都道府県の保険者を 県集計保険者 の 集計SEL01 とともに
''' 並べ、実行で保存して呼出元（産menu3）へ戻る。ClsSumm の集計と国への出力は 集計SEL01 = 1 の保険者だけを扱う。
''' </summary>
Partial Public Class 産集計選択
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' cm serves the 都道府県ﾏｽﾀ lookup and the error log. pm is reloaded from the session on every
    ''' request, postbacks included, because 実行_Click needs its year, prefecture, user and menu.
    ''' </summary>
    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct
    Const StHcd全 = 1
    Const EdHcd全 = 887

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Session("Param") Is Nothing Then
            ' Response.Redirect ends the response here, so pm is never read from an empty session.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        End If
        pm = Session("Param")
        If Not IsPostBack Then
            TCD.Text = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD=" & pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            ' The correlated subquery gives SEL = 0 to an insurer that has no DIV 'S' row for the
            ' year. ODBC binds the ? markers by position, so the parameters must be added in the
            ' order NENDO, TCD, start HCD, end HCD, and their names are ignored.
            Using con As OdbcConnection = 接続(), cmd As New OdbcCommand("SELECT H.HCD, H.HNM" &
                    ", COALESCE((SELECT S.集計SEL01 FROM 県集計保険者 AS S WHERE S.NENDO = CAST(? AS date) AND S.TCD = H.TCD AND S.HCD = H.HCD AND S.DIV = 'S' LIMIT 1), 0) AS SEL" &
                    " FROM 保険者マスタ AS H WHERE H.TCD = ? AND H.HCD BETWEEN ? AND ? ORDER BY H.HCD", con)
                cmd.Parameters.Add("NENDO", OdbcType.Date).Value = pm.gﾈﾝﾄﾞ
                cmd.Parameters.Add("TCD", OdbcType.Int).Value = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                cmd.Parameters.Add("SHCD", OdbcType.Int).Value = StHcd全
                cmd.Parameters.Add("EHCD", OdbcType.Int).Value = EdHcd全
                Using dr As OdbcDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        Dim it As New ListItem(CInt(dr("HCD")).ToString("000") & " " & dr("HNM").ToString(), dr("HCD").ToString())
                        ' An item starts checked only when the stored 集計SEL01 is exactly 1.
                        it.Selected = (CInt(dr("SEL")) = 1)
                        ADD.Items.Add(it)
                    End While
                End Using
            End Using
        End If
    End Sub

    ' OdbcDbIf.Connect と同じく、セッションの DSN があればそれを使う
    Private Function 接続() As OdbcConnection
        Dim con As New OdbcConnection("DSN=" & If(Session("DSN"), "kokuho") & ";UID=kokuho;PWD=kokuho")
        con.Open()
        Return con
    End Function

    ' 実行：県集計保険者（DIV 'S'）の集計SEL01 を保存して呼出元へ戻る
    Protected Sub 実行_Click(sender As Object, e As EventArgs) Handles 実行.Click
        Try
            Using con As OdbcConnection = 接続()
                Dim trn As OdbcTransaction = con.BeginTransaction()
                ' Every item is written, checked or not, so clearing a box stores 0 instead of
                ' keeping the old value.
                For Each it As ListItem In ADD.Items
                    Using cmd As New OdbcCommand("UPDATE 県集計保険者 SET 集計SEL01 = ? WHERE NENDO = CAST(? AS date) AND TCD = ? AND HCD = ? AND DIV = 'S'", con, trn)
                        cmd.Parameters.Add("SEL", OdbcType.Int).Value = If(it.Selected, 1, 0)
                        cmd.Parameters.Add("NENDO", OdbcType.Date).Value = pm.gﾈﾝﾄﾞ
                        cmd.Parameters.Add("TCD", OdbcType.Int).Value = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                        cmd.Parameters.Add("HCD", OdbcType.Int).Value = CInt(it.Value)
                        ' When no row matched, the same command is reused for an INSERT whose ?
                        ' markers take the same four parameters in the same order: SEL, NENDO,
                        ' TCD, HCD.
                        If cmd.ExecuteNonQuery() = 0 Then
                            cmd.CommandText = "INSERT INTO 県集計保険者(集計SEL01,NENDO,TCD,HCD,DIV) VALUES (?, CAST(? AS date), ?, ?, 'S')"
                            cmd.ExecuteNonQuery()
                        End If
                    End Using
                Next
                ' Commit is reached only after every item is written; an exception skips it.
                trn.Commit()
            End Using
        Catch ex As Exception
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, Request.UserHostAddress, Request.Browser.Browser, pm.guserid, "産集計選択", "実行_Click", ex.Source, ex.Message))
            ' Quotes and line breaks are stripped so the message cannot close the JavaScript
            ' string early. Exit Sub keeps the user on this page.
            ClientScript.RegisterStartupScript(Me.GetType(), "msg", "alert('実行\n" & ex.Message.Replace("'", "").Replace(vbCr, "").Replace(vbLf, "") & "');", True)
            Exit Sub
        End Try
        ' The redirect sits outside Try, so the abort it raises to end the response is not caught
        ' and logged. An empty gmenu falls back to 産menu3.aspx.
        Response.Redirect(If(pm.gmenu = "", "産menu3.aspx", pm.gmenu))
    End Sub

End Class
