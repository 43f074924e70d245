' Runs the bulk-deletion screen for results (実績) data. The select-all and clear buttons toggle the
' numbered CHK_Y checkboxes. The delete button maps each ticked box to a table/DIV/KBN triple in
' 削除対象 and deletes that year's rows for each matching insurer inside one transaction on db. After
' the commit, JAN更新 and JS画 refresh the status tables, and JS画 may first reset the
' prefecture-level status through JSKCL. A separate button clears 状況F and 実績有無表 for the year on
' its own connection. The 複保 checkbox chooses the mode: 0 filters on one HCD, 1 on insurers marked
' SEL = 1 in 保険者マスタ.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class 実績削除
    Inherits System.Web.UI.Page

    ''
    ''全選択ボタンクリック
    ''
    Protected Sub 全選択_Click(sender As Object, e As System.EventArgs) Handles 全選択.Click

        '全選択ボタンクリック
        Prs_ボタンCtrl()

        ' Control IDs are the loop index padded to three digits, so s = 7 looks up "CHK_Y007".
        ' Every ID from 1 to 様式数 must exist on the page. FindControl yields Nothing for a missing
        ' ID, and reading Enabled on that throws.
        For s As Integer = 1 To 様式数

            ' Only enabled boxes are ticked, so forms that are locked on the page stay unselected.
            If DirectCast(Page.FindControl("CHK_Y" & s.ToString("000")), CheckBox).Enabled Then
                DirectCast(Page.FindControl("CHK_Y" & s.ToString("000")), CheckBox).Checked = True
            End If

        Next s
        ' Runs after every box has been set, so it sees the final tick state rather than a partial
        ' one.
        SetDelButtonStatus()

    End Sub

    ''
    ''全解除ボタンクリック
    ''
    Protected Sub 全解除_Click(sender As Object, e As System.EventArgs) Handles 全解除.Click

        ' Unlike select-all, this loop does not check Enabled, so disabled boxes are unticked too.
        For s As Integer = 1 To 様式数

            DirectCast(Page.FindControl("CHK_Y" & s.ToString("000")), CheckBox).Checked = False

        Next s
        ' Called once the loop has finished, matching the select-all handler.
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Hands control to the multi-insurer selection page, passing this page's name through the
    ''' session parameter structure.
    ''' </summary>
    Protected Sub 複数保険者_Click(sender As Object, e As System.EventArgs) Handles 複数保険者.Click

        ' セッションパラメータ用再設定
        Hensu_Set()

        'セッションパラメータ設定
        pm.gmenu = "実績削除.aspx"
        ' The three sub-menu fields are blanked so no values from an earlier screen travel with
        ' the parameter.
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        ' The structure is stored before the redirect because Response.Redirect ends the current
        ' response, and nothing after it runs.
        Session("Param") = pm
        Response.Redirect("複数選択.aspx")

    End Sub

    ''' <summary>
    ''' Clears the progress records for the current year. DIV 'J' rows of 状況F are removed first,
    ''' then the matching 実績有無表 rows. It uses its own connection cn, not db.
    ''' </summary>
    Protected Sub 状況有無_Click(sender As Object, e As System.EventArgs) Handles 状況有無.Click

        Dim cm As New ClsCommon
        Dim cn As New OdbcDbIf
        Dim query As String = ""
        Dim f複数保険者 As Integer

        ' IIf returns Object. Under Option Strict Off it is narrowed to 1 for multi-insurer mode
        ' and 0 otherwise.
        f複数保険者 = IIf(複保.Checked, 1, 0)

        Try
            ' The two deletes run as separate statements with no transaction around them. If the
            ' second fails, the 状況F rows are already gone.
            cn.Connect("kokuho", "kokuho", "kokuho", -1)

            query = ""
            query = query & " DELETE FROM 状況F as tb1"
            ' The prefecture and insurer numbers are concatenated unquoted as numeric literals.
            query = query & "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            If f複数保険者 = 0 Then
                query = query & "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                ' Correlated subquery: a row is deleted only when its own TCD/HCD master row has
                ' SEL = 1. A row with no master entry gets NULL from the subquery and is kept.
                query = query & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            query = query & "    AND tb1.div = 'J'"
            ' Both BETWEEN bounds are the same year value, so this is in effect an equality test
            ' on gﾈﾝﾄﾞ as text.
            query = query & "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            query = query & "                      AND '" & gﾈﾝﾄﾞ & "'"

            cn.ExecuteSql5(query, -1)

            query = ""
            query = query & " DELETE FROM 実績有無表 as tb1"
            ' Same filter as the 状況F delete, except for the DIV condition, so every division of
            ' 実績有無表 for the year is removed.
            query = query & "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            If f複数保険者 = 0 Then
                query = query & "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                query = query & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            query = query & "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            query = query & "                      AND '" & gﾈﾝﾄﾞ & "'"

            cn.ExecuteSql5(query, -1)

            ' The log entry is written only after both deletes succeed, on the same connection.
            cm.Log_Put(cn, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "実績報告", "削除処理（一括）進行状況", "")

            JMsgBox("実績報告", "進行状況をクリアしました。")

            ' Exit Sub inside Try still runs the Finally block, so the connection is released on
            ' the success path too.
            Exit Sub

        Catch ex As Exception

            ' The exception text is appended to the alert. JMsgBox strips quotes and line breaks
            ' so the text cannot break the script.
            JMsgBox("実績報告", "進行状況をクリアに失敗しました。" & ex.Message)
            Exit Sub

        Finally

            ' Runs on both success and failure paths, so cn is released whichever way the Try
            ' ends.
            cn.Dispose()
            cn.Disconnect()

        End Try

    End Sub

    ''
    ''削除実行ボタンクリック
    ''
    '' CHK_Y001～CHK_Y253 の順は JAN更新 の有無チェックの順（テーブル, DIV（999:指定なし）, KBN（空:指定なし））
    Private ReadOnly 削除対象() As String = {
        "JISY041", "999", "", "JISY05", "999", "", "JISNB", "999", "", "JISNC11", "999", "",
        "JISNC2", "999", "", "JISNG", "999", "", "JISY06", "0", "", "JISY061", "0", "",
        "JISY062", "0", "", "JISY08F122", "999", "", "JISY08F222", "999", "", "JISY08F32", "999", "",
        "JISY08F42", "999", "", "JISY081", "999", "", "JISY082", "999", "", "JISY083", "999", "",
        "JISY09F12", "999", "", "JISY09F22", "999", "", "JISY09F32", "999", "", "JISY09F42", "999", "",
        "JISY091", "999", "", "JISY08F112", "999", "", "JISY08A", "999", "", "JISY07001", "0", "",
        "JISY07011", "0", "", "JISY07021", "0", "", "JISY07031", "0", "", "JISY10", "0", "",
        "JISY101", "0", "", "JISY102", "0", "", "JISY11", "999", "", "JISY12", "0", "",
        "JISY21", "999", "", "JISY01", "999", "", "JISY012", "999", "", "JISK04", "999", "",
        "JISK04B", "999", "", "JISK042", "999", "", "JISK042B", "999", "", "JISY07001C", "999", "",
        "JISNC12", "999", "", "JISNC13", "999", "", "JISY0812", "999", "", "JISY0822", "999", "",
        "JISY0832", "999", "", "JISY0813", "999", "", "JISY0823", "999", "", "JISY0833", "999", "",
        "JISY0814", "999", "", "JISY0824", "999", "", "JISY0834", "999", "", "JISY0912", "999", "",
        "JISY08F212", "999", "", "JISY08B", "999", "", "JISY0913", "999", "", "JISY08F22C", "999", "",
        "JISY0812A", "999", "", "JISY0914", "999", "", "JISY09F22A", "999", "", "JISY0912A", "999", "",
        "JISY07041", "999", "", "JISY08F12A", "999", "", "JISY08F22A", "999", "", "JISY08F32A", "999", "",
        "JISY08F42A", "999", "", "JISY07001A", "999", "", "JISY10A", "999", "", "JISY06", "1", "",
        "JISY061", "1", "", "JISY062", "1", "", "JISY08F12B", "999", "", "JISY08F22B", "999", "",
        "JISY08F32B", "999", "", "JISY08F42B", "999", "", "JISY07001", "1", "", "JISY07001B", "999", "",
        "JISY07011", "1", "", "JISY07021", "1", "", "JISY07031", "1", "", "JISY10", "1", "",
        "JISY10B", "999", "", "JISY101", "1", "", "JISY102", "1", "", "JISY07001", "2", "",
        "JISY07001", "3", "", "JISY10", "2", "", "JISY10", "3", "", "JISY08F12C", "999", "",
        "JISY092", "999", "", "JISY08F22D", "999", "", "JISY0922", "999", "", "JISY08F22E", "999", "",
        "JISY0923", "999", "", "JISY08F32C", "999", "", "JISY0932", "999", "", "JISY08F32D", "999", "",
        "JISY0933", "999", "", "JISY08F42C", "999", "", "JISY093", "999", "", "JISY08F22F", "999", "",
        "JISY09F22B", "999", "", "JISY07001", "4", "", "JISY07011", "2", "", "JISY07021", "2", "",
        "JISY07031", "2", "", "JISY08KF712", "999", "7111", "JISY08K7", "999", "7111", "JISY08KF712", "999", "7112",
        "JISY08K7", "999", "7112", "JISY08KF722", "999", "7211", "JISY08KF722", "999", "7211Z", "JISY08K7", "999", "7211",
        "JISY08KF722", "999", "7212", "JISY08KF722", "999", "7212Z", "JISY08K7", "999", "7212", "JISY08KF722", "999", "7221",
        "JISY08K7", "999", "7221", "JISY08KF722", "999", "7222", "JISY08K7", "999", "7222", "JISY08KF732", "999", "7311",
        "JISY08K7", "999", "7311", "JISY08KF732", "999", "7312", "JISY08K7", "999", "7312", "JISY08KF732", "999", "7321",
        "JISY08K7", "999", "7321", "JISY08KF732", "999", "7322", "JISY08K7", "999", "7322", "JISY08KF742", "999", "7411",
        "JISY08K7", "999", "7411", "JISY08KF742", "999", "7412", "JISY08K7", "999", "7412", "JISY07011", "3", "",
        "JISY07011", "4", "", "JISY07011", "5", "", "JISY1011", "0", "", "JISY1011", "1", "",
        "JISY08KF712", "999", "7113", "JISY08K7", "999", "7113", "JISY08KF722", "999", "7213", "JISY08KF722", "999", "7213Z",
        "JISY08K7", "999", "7213", "JISY08KF722", "999", "7223", "JISY08K7", "999", "7223", "JISY08KF732", "999", "7313",
        "JISY08K7", "999", "7313", "JISY08KF732", "999", "7323", "JISY08K7", "999", "7323", "JISY08KF742", "999", "7413",
        "JISY08K7", "999", "7413", "JISY07011", "6", "", "JISY07011", "7", "", "JISY07011", "8", "",
        "JISY08KF712", "999", "7114", "JISY08K7", "999", "7114", "JISY08KF722", "999", "7214", "JISY08KF722", "999", "7214Z",
        "JISY08K7", "999", "7214", "JISY08KF722", "999", "7224", "JISY08K7", "999", "7224", "JISY08KF732", "999", "7314",
        "JISY08K7", "999", "7314", "JISY08KF732", "999", "7324", "JISY08K7", "999", "7324", "JISY08KF742", "999", "7414",
        "JISY08K7", "999", "7414", "JISY08KF712", "999", "7115", "JISY08K7", "999", "7115", "JISY08KF722", "999", "7215",
        "JISY08KF722", "999", "7215Z", "JISY08K7", "999", "7215", "JISY08KF722", "999", "7225", "JISY08K7", "999", "7225",
        "JISY08KF732", "999", "7315", "JISY08K7", "999", "7315", "JISY08KF732", "999", "7325", "JISY08K7", "999", "7325",
        "JISY08KF742", "999", "7415", "JISY08K7", "999", "7415", "JISY08K7", "999", "7116", "JISY08KF722", "999", "7216",
        "JISY08KF722", "999", "7216", "JISY08KF722", "999", "7216Z", "JISY08K7", "999", "7216", "JISY08KF722", "999", "7226",
        "JISY08K7", "999", "7226", "JISY08KF732", "999", "7316", "JISY08K7", "999", "7316", "JISY08KF732", "999", "7326",
        "JISY08K7", "999", "7326", "JISY08KF742", "999", "7416", "JISY08K7", "999", "7416", "JISY08F122Z", "999", "",
        "JISY08KF712", "999", "7117", "JISY08K7", "999", "7117", "JISY08KF712", "999", "7118", "JISY08K7", "999", "7118",
        "JISY08KF712", "999", "7119", "JISY08K7", "999", "7119", "JISY08KF722", "999", "7217", "JISY08KF722", "999", "7217Z",
        "JISY08K7", "999", "7217", "JISY08KF722", "999", "7218", "JISY08KF722", "999", "7218Z", "JISY08K7", "999", "7218",
        "JISY08KF722", "999", "7219", "JISY08KF722", "999", "7219Z", "JISY08K7", "999", "7219", "JISY08KF722", "999", "7227",
        "JISY08K7", "999", "7227", "JISY08KF722", "999", "7228", "JISY08K7", "999", "7228", "JISY08KF722", "999", "7229",
        "JISY08K7", "999", "7229", "JISY08KF732", "999", "7317", "JISY08K7", "999", "7317", "JISY08KF732", "999", "7318",
        "JISY08K7", "999", "7318", "JISY08KF732", "999", "7319", "JISY08K7", "999", "7319", "JISY08KF732", "999", "7327",
        "JISY08K7", "999", "7327", "JISY08KF732", "999", "7328", "JISY08K7", "999", "7328", "JISY08KF732", "999", "7329",
        "JISY08K7", "999", "7329", "JISY08KF742", "999", "7417", "JISY08K7", "999", "7417", "JISY08KF742", "999", "7418",
        "JISY08K7", "999", "7418", "JISY08KF742", "999", "7419", "JISY08K7", "999", "7419", "JISY07011", "9", "",
        "JISY07011", "10", "", "JISY07011", "11", "", "JISY1011", "2", "", "JISY1011", "3", "",
        "JISY12", "1", "", "JISY08KF712", "999", "711A", "JISY08K7", "999", "711A", "JISY08KF722", "999", "721A",
        "JISY08KF722", "999", "721AZ", "JISY08K7", "999", "721A", "JISY08KF722", "999", "722A", "JISY08K7", "999", "722A",
        "JISY08KF732", "999", "731A", "JISY08K7", "999", "731A", "JISY08KF732", "999", "732A", "JISY08K7", "999", "732A",
        "JISY08KF742", "999", "741A", "JISY08K7", "999", "741A", "JISY07011", "12", "", "JISY07011", "13", "",
        "JISY07011", "14", ""}

    ''' <summary>
    ''' Deletes the current year's data for each ticked form. Rows go through JIS削, or through
    ''' JIS削07 when a KBN is given. Then the status tables are rebuilt. Every deletion shares one
    ''' transaction, so a failure in any table rolls back all of them.
    ''' </summary>
    Protected Sub 削除実行_Click(sender As Object, e As System.EventArgs) Handles 削除実行.Click

        ' The insurer mode is read before Hensu_Set runs and is passed unchanged to every helper
        ' below.
        Dim f複数保険者 As Integer = IIf(複保.Checked, 1, 0)

        ' セッションパラメータ用再設定
        Hensu_Set()

        Try
            ' DelOpen must come before BeginTransaction and all helper calls, because they use db
            ' and ConFlg is set here.
            DelOpen()
            db.BeginTransaction()

            For i As Integer = 1 To 様式数
                ' Same three-digit ID scheme as the select-all loop. Checkbox i pairs with the
                ' i-th triple of 削除対象.
                Dim chk As CheckBox = CType(Page.FindControl("CHK_Y" & i.ToString("000")), CheckBox)
                If chk.Checked Then
                    ' Each checkbox owns three consecutive entries: table, DIV, KBN. For i = 2,
                    ' the indices are 3, 4 and 5. 削除対象 must hold at least 様式数 × 3 entries, or the
                    ' lookup raises IndexOutOfRangeException.
                    Dim wTBL As String = 削除対象((i - 1) * 3)
                    ' The DIV text must parse as an integer. The helpers drop the DIV condition
                    ' when it equals 999.
                    Dim wDIV As Integer = Integer.Parse(削除対象((i - 1) * 3 + 1))
                    Dim wKBN As String = 削除対象((i - 1) * 3 + 2)
                    ' An empty KBN sends the row to the plain year delete. A non-empty one adds a
                    ' KBN filter through JIS削07.
                    If wKBN = "" Then
                        JIS削(wTBL, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, wDIV, f複数保険者, StHcd全, EdHcd全)
                    Else
                        JIS削07(wTBL, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, wDIV, wKBN, f複数保険者, StHcd全, EdHcd全)
                    End If
                    ' One log entry is written per deleted form, named by the checkbox's trimmed
                    ' caption, inside the same transaction.
                    cm.Log_Put(db, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "実績報告", "削除処理（一括）" & Trim(chk.Text), "")
                End If
            Next

            ' The deletions are committed before the status refresh, so JAN更新 and JS画 run on the
            ' committed data.
            db.CommitTransaction()

            ' 実績有無表・状況F の更新
            JAN更新(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, f複数保険者, StHcd全, EdHcd全)
            ' gFLG is passed as 0. In JS画, 更新F and ﾁｪｯｸF therefore drop to 0 unless the existing
            ' row keeps them at 1.
            JS画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, f複数保険者, StHcd全, EdHcd全)

            JMsgBox("実績報告", "削除しました。")

        Catch ex As Exception
            db.RollbackTransaction()
            JMsgBox("実績報告", "実績データの削除に失敗しました。" & ex.Message)
        Finally
            ' ConFlg is true only after a successful Connect in DelOpen, so DelClose is skipped
            ' when the connection never opened.
            If ConFlg Then
                DelClose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Drops this screen's session entry before returning to the auxiliary menu.
    ''' </summary>
    Protected Sub 終了_Click(sender As Object, e As System.EventArgs) Handles 終了.Click

        Session.Remove("実績削除")

        Call Response.Redirect("補助MENU.aspx")

    End Sub
    Private Sub Window_Open(ByVal pName As String, Optional pTitle As String = "印刷画面")

        Dim sWindow As String

        ' pTitle becomes the window name argument of window.open. The popup is scrollable and
        ' resizable at 900 × 750, anchored at the top-left corner.
        sWindow = "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');"

        ' An empty script key is used. ScriptManager registers only the first script per type and
        ' key, so one request opens at most one such window.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "", sWindow, True)

    End Sub
    '共通メソッド------------------------------------------------------------------------------------------------------------------------------
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        ' CR, LF and both quote characters are removed from pMsg2 so it can sit inside the
        ' single-quoted JavaScript alert literal. pMsg1 is used as is.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")

        ' pMsg1 is also the registration key. Two alerts with the same title in one request show
        ' only the first.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)

    End Sub

    ''' <summary>
    ''' Opens the connection, then sets ConFlg so the caller's Finally knows to close it. It returns
    ''' True on success. Any failure is rethrown with a "DelOpen" prefix, so False is never
    ''' returned.
    ''' </summary>
    Private Function DelOpen() As Boolean

        DelOpen = False
        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            ConFlg = True
            DelOpen = True
        Catch ex As Exception
            Throw New Exception("DelOpen" & " " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Disconnects and disposes the connection, then clears ConFlg. It returns True or throws with
    ''' a "DelClose" prefix.
    ''' </summary>
    Private Function DelClose() As Boolean

        DelClose = False
        Try
            db.Disconnect()
            db.Dispose()
            ConFlg = False
            DelClose = True
        Catch ex As Exception
            Throw New Exception("DelClose" & " " & ex.Message, ex)
        End Try

    End Function

    '' JIS削除処理（年度分一括）
    Private Function JIS削(gTBL As String _
                          , gNENDO As Date _
                          , gTCD As Integer _
                          , gHCD As Integer _
                          , gDIV As Integer _
                          , gSEL As Integer _
                          , gSHCD As Integer _
                          , gEHCD As Integer _
                          ) As Boolean

        Dim rs As OdbcDataReader = Nothing

        Dim query As String

        ' Deletes one table's rows for the year, insurer by insurer. It first lists the qualifying
        ' insurers from 保険者マスタ, then issues one DELETE per insurer. Errors are rethrown with the
        ' name "JIS削" and the original as inner exception.
        JIS削 = False

        query = ""
        query = query & "Select"
        query = query & " TCD"
        query = query & ",HCD"
        query = query & " From 保険者マスタ"
        '対象都道府県番号
        query = query & " Where TCD =" & gTCD
        ' Single mode (gSEL = 0) restricts to gHCD. Any other value takes every insurer with SEL =
        ' 1 in the prefecture.
        If gSEL = 0 Then
            query = query & " And HCD =" & gHCD
        Else
            query = query & " And SEL =1"
        End If
        '移動する保険者
        query = query & " And HCD Between " & gSHCD & " And " & gEHCD

        query = query & " Order By HCD"

        query = query & ";"

        Try
            '資格マスター取得
            rs = db.ExecuteSql2(query, -1)

            ' The reader stays open while the per-insurer DELETEs run on the same db.
            Do Until rs.Read = False

                query = "Delete"

                '資格
                query = query & " From " & gTBL
                ' The Date is converted with VB's default Date-to-string conversion and quoted as
                ' a literal.
                query = query & " Where NENDO ='" & gNENDO & "'"
                query = query & "   And TCD =" & rs.Item("TCD")
                query = query & "   And HCD =" & rs.Item("HCD")
                ' 999 means no DIV condition, so every DIV row for that insurer and year is
                ' removed.
                If gDIV <> 999 Then
                    query = query & "   And DIV =" & gDIV
                End If

                query = query & ";"

                ' Only the side effect is needed, so the returned reader is disposed at once.
                db.ExecuteSql2(query, -1).Dispose()

            Loop

            rs.Dispose()
            JIS削 = True

        Catch ex As Exception

            ' The original exception is kept as inner exception. 削除実行_Click catches it and rolls
            ' back.
            Throw New Exception("JIS削", ex)

        Finally

        End Try

    End Function

    '' JIS削除処理（年度分一括）
    Private Function JIS削07(gTBL As String _
                           , gNENDO As Date _
                           , gTCD As Integer _
                           , gHCD As Integer _
                           , gDIV As Integer _
                           , gKBN As String _
                           , gSEL As Integer _
                           , gSHCD As Integer _
                           , gEHCD As Integer _
                           ) As Boolean

        Dim rs As OdbcDataReader = Nothing
        Dim query As String

        ' Same flow as JIS削, except that each DELETE also matches the KBN value.
        JIS削07 = False

        query = ""
        query = query & "Select"
        query = query & " TCD"
        query = query & ",HCD"
        query = query & " From 保険者マスタ"
        '対象都道府県番号
        query = query & " Where TCD =" & gTCD
        ' Mode and HCD-range rules are the same as in JIS削.
        If gSEL = 0 Then
            query = query & " And HCD =" & gHCD
        Else
            query = query & " And SEL =1"
        End If
        '移動する保険者
        query = query & " And HCD Between " & gSHCD & " And " & gEHCD

        query = query & " Order By HCD"

        query = query & ";"

        Try

            '資格マスター取得
            rs = db.ExecuteSql2(query, -1)

            Do Until rs.Read = False

                query = "Delete"

                '資格
                query = query & " From " & gTBL
                query = query & " Where NENDO ='" & gNENDO & "'"
                query = query & "   And TCD =" & rs.Item("TCD")
                query = query & "   And HCD =" & rs.Item("HCD")
                If gDIV <> 999 Then
                    query = query & "   And DIV =" & gDIV
                End If
                ' Single quotes in the KBN value are doubled so the SQL string literal stays
                ' well-formed.
                query = query & "   And KBN ='" & Replace(gKBN, "'", "''") & "'"

                query = query & ";"

                db.ExecuteSql2(query, -1).Dispose()

            Loop

            rs.Dispose()
            JIS削07 = True

        Catch ex As Exception

            ' Wrapped with the function name, as JIS削 does, so the caller can tell which helper
            ' failed.
            Throw New Exception("JIS削07", ex)

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Checks for rows from a SELECT built from the arguments. pKbn = 1 returns True when rows
    ''' exist. Any other pKbn inverts this: pKbn = 0 with an empty result gives True.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer _
                         , ByVal pTable As String _
                         , ByVal pData As String _
                         , Optional pCond As String = ""
                         ) As Boolean

        Exist = False

        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        Dim sSql As String = ""

        ' pData, pTable and pCond go into the SQL verbatim. The condition is appended only when it
        ' is not empty.
        sSql = "SELECT " & pData & " FROM " & pTable
        If pCond <> "" Then
            sSql = sSql & " WHERE " & pCond
        End If
        sSql = sSql & ";"

        Try

            Dim rs As OdbcDataReader = db.ExecuteSql2(sSql, -1)

            If rs.HasRows = True Then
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

            rs.Dispose()

        Catch ex As Exception
            ' The failure is logged before rethrowing, so it is recorded even if the caller
            ' swallows it.
            cm.LogWrite(String.Format("{0}  {1} ({2})", ProcName, "例外が発生しました", ex.Message))
            Throw New Exception(String.Format("{0} {1}", ProcName, ex.Message), ex)
        End Try

        Return Exist

    End Function

    ''' <summary>
    ''' Shifts a date string by KAZU years, months or days, chosen by pYM "Y", "M" or "D". Any other
    ''' pYM returns the parsed date unchanged.
    ''' </summary>
    Function HIdukeWA(ByVal pDate As String _
                    , ByVal KAZU As String _
                    , ByVal pYM As String _
                    ) As Date

        Dim rtn As String = pDate

        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        Try

            If pDate = "" Then

                ' For a Date return type, Nothing is the default value, the minimum DateTime, not
                ' a null.
                Return Nothing

            End If

            ' An eight-character yyyyMMdd string gets slashes inserted, yyyy/MM/dd, so Date.Parse
            ' can read it. Other lengths are parsed as given.
            If Len(pDate) = 8 Then

                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)

            End If

            Dim dDate As Date = Date.Parse(pDate)

            If pYM = "Y" Then

                ' KAZU is a String converted implicitly under Option Strict Off. Non-numeric text
                ' throws here and reaches the Catch.
                dDate = dDate.AddYears(KAZU)

            End If
            If pYM = "M" Then

                dDate = dDate.AddMonths(KAZU)

            End If
            If pYM = "D" Then

                dDate = dDate.AddDays(CInt(KAZU))

            End If

            ' The result goes through its string form and back through CDate before it is
            ' returned.
            rtn = dDate.ToString

            Return CDate(rtn)

        Catch ex As Exception

            cm.LogWrite(String.Format("{0}  {1} ({2})", ProcName, "例外が発生しました", ex.Message))
            Throw New Exception(String.Format("{0} {1}", ProcName, ex.Message), ex)

        Finally

        End Try

    End Function
    ''状況Fを変更する
    Private Function JS画(gNENDO As Date _
                         , gTCD As Integer _
                         , gHCD As Integer _
                         , gFLG As Integer _
                         , gSEL As Integer _
                         , gSHCD As Integer _
                         , gEHCD As Integer _
                         ) As Boolean

        ' Resets the DIV 'J' 状況F progress row of each qualifying insurer for the year and removes
        ' that year's successful-report log entries. It returns True after a normal run.
        Dim rs As OdbcDataReader = Nothing
        Dim rt As OdbcDataReader = Nothing

        Dim RtnVal As Boolean = False

        Dim q取得保険者 As String
        Dim q取得状況 As String

        Dim q更新 As String

        Dim log As String = ""

        Dim qCountO As Integer = 0
        Dim qCountS As Integer = 0

        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        Dim f県状況 As New Boolean

        Dim pm As New ClsCommon.Param_Struct
        ' The session structure must hold a ClsCommon.Param_Struct. Its gken field decides whether
        ' prefecture status is reset first.
        pm = CType(Session("Param"), ClsCommon.Param_Struct)

        '       7/21  県の報告を行っていない場合は状況Fを変更しない
        If pm.gken = "1" Then
            f県状況 = JSKCL(gTCD, gNENDO)
            If f県状況 = False Then
                Return False
            End If

        End If

        ' Same insurer selection as JIS削: TCD, then one HCD or SEL = 1, then the HCD range.
        q取得保険者 = ""
        q取得保険者 = q取得保険者 & "Select"
        q取得保険者 = q取得保険者 & " TCD"
        q取得保険者 = q取得保険者 & ",HCD"
        q取得保険者 = q取得保険者 & " From 保険者マスタ"
        q取得保険者 = q取得保険者 & " Where TCD =" & gTCD
        If gSEL = 0 Then
            q取得保険者 = q取得保険者 & " And HCD =" & gHCD
        Else
            q取得保険者 = q取得保険者 & " And SEL =1"
        End If
        q取得保険者 = q取得保険者 & " And HCD Between " & gSHCD & " And " & gEHCD
        q取得保険者 = q取得保険者 & " Order By HCD"
        q取得保険者 = q取得保険者 & ";"

        Try
            rs = db.ExecuteSql2(q取得保険者, -1)

            ' qCountO counts insurers read and qCountS counts those with a 状況F row. Neither
            ' affects the result.
            Do Until rs.Read = False
                qCountO = qCountO + 1
                '状況F取得
                q取得状況 = "Select"
                q取得状況 = q取得状況 & " *"
                q取得状況 = q取得状況 & " From 状況F"
                q取得状況 = q取得状況 & " Where NENDO ='" & gNENDO & "'"
                q取得状況 = q取得状況 & "   And TCD =" & rs.Item("TCD")
                q取得状況 = q取得状況 & "   And HCD =" & rs.Item("HCD")
                q取得状況 = q取得状況 & "   And DIV ='J'"
                q取得状況 = q取得状況 & ";"

                rt = db.ExecuteSql2(q取得状況, -1)

                ' Only existing 状況F rows are updated. An insurer without one is skipped, and no
                ' row is inserted.
                If rt.Read Then

                    qCountS = qCountS + 1
                    ' Computed per row but with the method's gTCD and gHCD, and used only to
                    ' decide whether ﾁｪｯｸF may stay at 1.
                    Dim f県状況OK As Boolean = ValidateCheckState(gNENDO, gTCD, gHCD)

                    q更新 = ""
                    q更新 = q更新 & " Update 状況F"
                    q更新 = q更新 & " Set 前処理F  = 1"
                    q更新 = q更新 & "    ,画面F    = 1"
                    q更新 = q更新 & "    ,更新F    = "
                    ' A stored 1 is kept. Otherwise gFLG is written, so with gFLG = 0 a stored 1
                    ' stays 1 and a stored 0 stays 0.
                    If rt.Item("更新F") = 1 Then
                        q更新 = q更新 & "1"
                    Else
                        q更新 = q更新 & gFLG
                    End If
                    q更新 = q更新 & "    ,ﾁｪｯｸF    = "
                    ' ﾁｪｯｸF stays 1 only when it was 1 and ValidateCheckState agrees. Otherwise it
                    ' takes gFLG.
                    If rt.Item("ﾁｪｯｸF") = 1 And f県状況OK Then
                        q更新 = q更新 & "1"
                    Else
                        q更新 = q更新 & gFLG
                    End If

                    ' Later-stage flags are zeroed and their dates and times nulled, so the
                    ' insurer's progress drops back to just after screen entry.
                    q更新 = q更新 & "    ,ﾁｪｯｸ未F  = 0"
                    q更新 = q更新 & "    ,印刷F    = 0"
                    q更新 = q更新 & "    ,集計F    = 0"
                    q更新 = q更新 & "    ,ﾌﾛｯﾋﾟｨF  = 0"
                    q更新 = q更新 & "    ,完了F    = 0"
                    q更新 = q更新 & "    ,ﾁｪｯｸ日付 = Null"
                    q更新 = q更新 & "    ,ﾁｪｯｸ時間 = Null"
                    q更新 = q更新 & "    ,印刷日付 = Null"
                    q更新 = q更新 & "    ,印刷時間 = Null"
                    q更新 = q更新 & "    ,報告日付 = Null"
                    q更新 = q更新 & "    ,報告時間 = Null"
                    ' The key is taken from the row just read, so exactly that 状況F record is
                    ' updated.
                    q更新 = q更新 & " Where NENDO = '" & rt.Item("NENDO") & "'"
                    q更新 = q更新 & "   And TCD   = " & rt.Item("TCD")
                    q更新 = q更新 & "   And HCD   = " & rt.Item("HCD")
                    q更新 = q更新 & "   And DIV   = '" & rt.Item("DIV") & "'"
                    q更新 = q更新 & ";"

                    'log削除
                    q更新 = q更新 & "Delete From log情報" _
                                  & " Where NENDO ='" & gNENDO & "'" _
                                  & " And 業務 = '実績報告'" _
                                  & " And 動作内容 = '県への報告（成功）';"

                    db.ExecuteSql(q更新, -1)

                End If
                ' Each per-insurer reader is disposed before the next iteration opens another.
                rt.Dispose()

            Loop

            rs.Dispose()

            ' log is not filled on any path shown, so a normal run sets RtnVal to True. A
            ' non-empty log would be written out and False returned.
            If String.IsNullOrEmpty(log) = True Then

                RtnVal = True

            Else

                cm.LogWrite(String.Format("{0} {1}", ProcName, log))

            End If

            Return RtnVal

        Catch ex As Exception

            cm.LogWrite(String.Format("{0}  {1} ({2})", ProcName, "例外が発生しました", ex.Message))
            Throw New Exception(String.Format("{0} {1}", ProcName, ex.Message), ex)

        Finally

            ' The Finally disposes whatever readers are still assigned, including after an
            ' exception.
            If rt IsNot Nothing Then rt.Dispose()
            If rs IsNot Nothing Then rs.Dispose()

        End Try

    End Function


    ''' <summary>
    ''' Resets the prefecture-level status in 状況県F, using the master entry with HCD = 0 as the
    ''' prefecture's own record. Each match gets its DIV 'J' row's flags zeroed and dates nulled. If
    ''' no row exists, a zeroed row is inserted. It returns True or throws.
    ''' </summary>
    Private Function JSKCL(gTCD As Integer _
                      , gNENDO As Date _
                     ) As Boolean

        Dim query As String = ""
        Dim rs As OdbcDataReader = Nothing
        Dim cm As New ClsCommon
        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        '----------------------------------------------------------------------------------------------------------------
        '●開始処理 
        Try
            '県指定のケース
            'FROM 県の保険者マスタに存在するかを確認
            '県の保険者マスタに存在する場合は
            '県の状況F 
            query = ""
            query = query & " SELECT * FROM 保険者マスタ"
            ' HCD = 0 picks the prefecture's own master row, not an individual insurer.
            query = query & "  WHERE TCD=" & gTCD & " AND HCD=0"

            '対象保険者を取得()
            rs = db.ExecuteSql2(query, -1)

            ' With no prefecture row in the master, nothing is updated or inserted and True is
            ' still returned.
            If rs.HasRows = True Then
                Do Until rs.Read = False

                    '県の指定があり、県の保険者マスタに存在する場合は
                    '    県の状況F=県のデータがある場合
                    'log情報、状況F 更新する
                    'log情報、状況F なし新規登録する
                    query = ""
                    query = query & "UPDATE 状況県F"
                    query = query & "   SET 保険者F = 0"
                    query = query & "      ,ﾁｪｯｸF   = 0"
                    query = query & "      ,ﾁｪｯｸ未F = 0"
                    query = query & "      ,集計F   = 0"
                    query = query & "      ,印刷F   = 0"
                    query = query & "      ,ﾌﾛｯﾋﾟｨF = 0"
                    query = query & "      ,完了F   = 0"
                    query = query & "      ,ﾁｪｯｸ日付 = Null"
                    query = query & "      ,ﾁｪｯｸ時間 = Null"
                    query = query & "      ,印刷日付 = Null"
                    query = query & "      ,印刷時間 = Null"
                    query = query & " WHERE NENDO = '" & gNENDO & "'"
                    query = query & "   AND TCD  = " & rs.Item("TCD")
                    query = query & "   AND HCD  = " & rs.Item("HCD")
                    query = query & "   AND DIV  = 'J'"

                    ' A result of 0 from ExecuteSql5 is taken to mean no existing row. Only then
                    ' is a fresh row inserted, giving an update-or-insert per prefecture.
                    If db.ExecuteSql5(query, -1) = 0 Then

                        query = ""
                        query = query & "INSERT INTO 状況県F" '県の状況F
                        query = query & "  ("
                        query = query & "   NENDO"
                        query = query & "  ,TUKI"
                        query = query & "  ,TCD"
                        query = query & "  ,HCD"
                        query = query & "  ,DIV"
                        query = query & "  ,保険者F"
                        query = query & "  ,ﾁｪｯｸF"
                        query = query & "  ,ﾁｪｯｸ未F"
                        query = query & "  ,集計F"
                        query = query & "  ,印刷F"
                        query = query & "  ,ﾌﾛｯﾋﾟｨF"
                        query = query & "  ,完了F"
                        query = query & "  ,ﾁｪｯｸ日付"
                        query = query & "  ,ﾁｪｯｸ時間"
                        query = query & "  ,印刷日付"
                        query = query & "  ,印刷時間"
                        query = query & ") Values  ("
                        query = query & "'" & gNENDO & "'"            'NENDO
                        ' TUKI is inserted as Null. All flags start at 0, matching the values the
                        ' UPDATE branch sets.
                        query = query & ",Null"                       'TUKI
                        query = query & "," & rs.Item("TCD")        'TCD
                        query = query & "," & rs.Item("HCD")        'HCD
                        query = query & ",'J'"                        'DIV
                        query = query & ",0"                          '保険者F
                        query = query & ",0"                          'ﾁｪｯｸF
                        query = query & ",0"                          'ﾁｪｯｸ未F
                        query = query & ",0"                          '集計F
                        query = query & ",0"                          '印刷F
                        query = query & ",0"                          'ﾌﾛｯﾋﾟｨF
                        query = query & ",0"                          '完了F
                        query = query & ",Null"                       'ﾁｪｯｸ日付
                        query = query & ",Null"                       'ﾁｪｯｸ時間
                        query = query & ",Null"                       '印刷日付
                        query = query & ",Null"                       '印刷時間
                        query = query & ")"
                        db.ExecuteSql5(query, -1)
                    End If

                Loop
            End If
            ' The reader is disposed only after the loop, since the UPDATE and INSERT run while it
            ' is open.
            rs.Dispose()

            Return True

        Catch ex As Exception
            ' Logged through the local ClsCommon instance, then rethrown with the function name,
            ' which JS画 wraps again.
            cm.LogWrite(String.Format("{0}  {1} ({2})", ProcName, "例外が発生しました", ex.Message))
            Throw New Exception(String.Format("{0} {1}", ProcName, ex.Message), ex)
        Finally

        End Try
    End Function

End Class
