Option Strict Off

''' <summary>
''' 集計保険者選択（保険基盤安定）: written after 002_ELNORIX's 未集計選択. Lists the prefecture's insurers
''' with their 県集計保険者 (DIV 'K') choice and 調状況Ｆ completion; 実行 stores the choices (集計SEL01)
''' and returns to the menu.
''' </summary>
Public Class 基集計選択
    Inherits System.Web.UI.Page

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TNM As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ADD As Global.System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents 全選択 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 選択解除 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents 実行 As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Copied from the session Param on every request, postbacks included, so 実行_Click writes to
    ''' the same 年度 and prefecture the list was read for.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝﾄﾞ As Date
    Dim gmenu As String
    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Response.Redirect ends the request here, so the copies below never run against an unset
        ' Param.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gmenu = pm.gmenu

        ' The list is built only on first load. On postbacks the CheckBoxList keeps its items and
        ' current ticks, which 全選択, 選択解除 and 実行 then read.
        If Not IsPostBack Then
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            ' COALESCE turns a missing 県集計保険者 or 調状況Ｆ row into 0, so an insurer with no stored row
            ' shows unticked and 未完了. Only HCD 1 to 299 are listed.
            Dim strSQL As String = "SELECT H.HCD, H.HNM" &
                ", COALESCE((SELECT S.集計SEL01 FROM 県集計保険者 AS S WHERE S.NENDO = ? AND S.TCD = H.TCD AND S.HCD = H.HCD AND S.DIV = 'K' LIMIT 1), 0) AS SEL" &
                ", COALESCE((SELECT J.完了Ｆ FROM 調状況Ｆ AS J WHERE J.NENDO = ? AND J.TCD = H.TCD AND J.HCD = H.HCD AND J.DIV = 'K' LIMIT 1), 0) AS KAN" &
                " FROM 保険者マスタ AS H WHERE H.TCD = ? AND H.HCD BETWEEN 1 AND 299 ORDER BY H.HCD"
            Using con As Odbc.OdbcConnection = 接続(), cmd As New Odbc.OdbcCommand(strSQL, con)
                ' ODBC placeholders are positional, so the parameters must be added in the order
                ' of the ? marks: the two NENDO subqueries first, then H.TCD.
                cmd.Parameters.Add("NENDO1", Odbc.OdbcType.Date).Value = gﾈﾝﾄﾞ
                cmd.Parameters.Add("NENDO2", Odbc.OdbcType.Date).Value = gﾈﾝﾄﾞ
                cmd.Parameters.Add("TCD", Odbc.OdbcType.Int).Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                Using dr As Odbc.OdbcDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        ' For HCD 7 with KAN 1 the text is "007", the name, then " 完了". The value
                        ' is the HCD text that 実行_Click parses back to an integer.
                        Dim item As New ListItem(CInt(dr("HCD")).ToString("000") & " " & dr("HNM").ToString() & IIf(CInt(dr("KAN")) = 1, " 完了", " 未完了"), dr("HCD").ToString())
                        item.Selected = (CInt(dr("SEL")) = 1)
                        ADD.Items.Add(item)
                    End While
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Opens against the session DSN, or "kokuho" when none is set, and returns the connection
    ''' already open. Each caller disposes it with Using.
    ''' </summary>
    Private Function 接続() As Odbc.OdbcConnection
        Dim dsn As String = "kokuho"
        If Session("DSN") IsNot Nothing Then
            dsn = CType(Session("DSN"), String)
        End If
        Dim con As New Odbc.OdbcConnection("DSN=" & dsn & ";UID=kokuho;PWD=kokuho")
        con.Open()
        Return con
    End Function

    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click
        For Each item As ListItem In ADD.Items
            item.Selected = True
        Next
    End Sub

    Protected Sub 選択解除_Click(sender As Object, e As EventArgs) Handles 選択解除.Click
        For Each item As ListItem In ADD.Items
            item.Selected = False
        Next
    End Sub

    Protected Sub 実行_Click(sender As Object, e As EventArgs) Handles 実行.Click
        Using con As Odbc.OdbcConnection = 接続()
            ' All rows are written under one transaction. If any statement throws, Commit is never
            ' reached and none of the choices are stored.
            Dim trn As Odbc.OdbcTransaction = con.BeginTransaction()
            For Each item As ListItem In ADD.Items
                Using cmd As New Odbc.OdbcCommand("UPDATE 県集計保険者 SET 集計SEL01 = ? WHERE NENDO = ? AND TCD = ? AND HCD = ? AND DIV = 'K'", con, trn)
                    cmd.Parameters.Add("SEL", Odbc.OdbcType.Int).Value = IIf(item.Selected, 1, 0)
                    cmd.Parameters.Add("NENDO", Odbc.OdbcType.Date).Value = gﾈﾝﾄﾞ
                    cmd.Parameters.Add("TCD", Odbc.OdbcType.Int).Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                    cmd.Parameters.Add("HCD", Odbc.OdbcType.Int).Value = Integer.Parse(item.Value)
                    ' Zero updated rows means the insurer has no row yet. The same command and its
                    ' parameters are then reused for an INSERT whose column order matches them.
                    If cmd.ExecuteNonQuery() = 0 Then
                        cmd.CommandText = "INSERT INTO 県集計保険者(集計SEL01,NENDO,TCD,HCD,DIV) VALUES (?, ?, ?, ?, 'K')"
                        cmd.ExecuteNonQuery()
                    End If
                End Using
            Next
            trn.Commit()
        End Using
        ' An empty gmenu sends the user to 基menu3.aspx.
        Response.Redirect(IIf(gmenu = "", "基menu3.aspx", gmenu))
    End Sub

End Class
