' Shows and saves the NAME value of each 作成者マスタ row for one TCD/HCD pair taken from the session
' parameter. On the first request, MIENAI_SET_FIRST copies the session values into fields and
' fills the header controls. INIT_RTN then inserts any missing (SCD, DIV) rows through
' SMST_RD/SMST_PT pairs that share one reader, and GAMEN_DISP binds the rows in order to the
' numbered controls 01 to 22. On 登録ボタン, DT_UPDATE uses the SCD/DIVX hidden fields written by
' GAMEN_DISP as row keys and updates every filled slot in one transaction. It then returns to
' 補助MENU.aspx or leaves an error in MSG_STR/MSG_KBN.
Imports System.Web.UI.WebControls
Imports System.Data.Odbc      '(1)

Public Class SMST2
    Inherits System.Web.UI.Page

    '共通クラス関連
    Private cm As New ClsCommon             '共通クラス
    Private pm As New ClsCommon.Param_Struct 'パラメタ受け渡し

    Private SKIP_FLG As Boolean = False

    'ログインユーザー
    Private guserid As String
    'グローバルデータ
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer              '登録先都道府県
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                  '登録先保険者
    Private gﾈﾝｹﾞﾂ As Date                        '年月
    Private gﾈﾝﾄﾞ As Date                         '年度
    Private gdiv As Integer                      '処理区分

    Private gmenu As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String

    Private gchkkey As String
    Private gupdchk(8) As String

    ''' <summary>
    ''' ページロード時処理
    ''' </summary>
    ''' <param name="sender">呼び出し元情報</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'ページロード2度呼出免れ
        If IsPostBack = False Then
            'セッションの内容をパラメータへ移送
            If Session("Param") Is Nothing Then
                'ログイン画面へ遷移
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                ' Reaching here means the session holds a parameter, and every later step reads
                ' its values through pm.
                pm = Session("Param")
            End If

            '画面表示初期処理
            MIENAI_SET_FIRST()

        End If
    End Sub

    ''' <summary>
    ''' ページ初期表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MIENAI_SET_FIRST()
        Dim i As Integer = 0

        Try
            'セッション情報よりパラメータ退避
            guserid = pm.guserid                  '(しーとゆー)ログインＩＤ
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ          '登録先都道府県
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ         '登録先保険者
            gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                     '(しーとゆー)処理年月
            gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
            gdiv = pm.gdiv

            gmenu = pm.gmenu
            gikbn1 = pm.gikbn1
            gikbn2 = pm.gikbn2
            gikbn3 = pm.gikbn3

            gskbn1 = pm.gskbn1
            gskbn2 = pm.gskbn2
            gskbn3 = pm.gskbn3

            '画面初期値設定
            'TCD
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00").ToUpper
            ' The display name is whatever cm.Refer returns for the given table, column and
            ' condition; the condition is built from the numeric code without quotes.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            ' The codes are kept in hidden fields so INIT_RTN can read them back from the form
            ' instead of from the fields.
            TCD_INI.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            'HCD
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
            HCD_INI.Value = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            'MENU
            menu.Value = gmenu

            bodyid.Style("background-color") = "#F0F8F1"

            登録ボタン.OnClientClick = "return confirm('登録してもよろしいですか？');" '(1)
            SYS.Value = cm.Refer("運用環境", "SYSTEM", "", "")

            '文字編集イベント設定
            For i = 1 To 22
                ' Each of NAME01 to NAME22 must exist as a TextBox; a missing one makes CType
                ' fail, and the Catch below shows the message.
                CType(Me.Page.FindControl("NAME" & i.ToString("00")), TextBox).Attributes.Add("onfocus", "this.select();") '(1)
            Next

            '初期フォーカスセット
            NAME01.Focus()

            '更新初期処理
            Call INIT_RTN()

        Catch ex As Exception
            '例外が発生した時の処理
            MSG_STR.Value = ex.Message
            ' Exceptions rethrown by INIT_RTN, including the procedure name it prefixes, end up
            ' here as the on-screen message.
            MSG_KBN.Value = "1"
        End Try

    End Sub

    ''' <summary>
    ''' 更新初期処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function INIT_RTN() As Boolean
        ' The local TCD and HCD below hide the page's TCD TextBox inside this function, so TCD
        ' here is always the integer.
        Const THIS_PROC_NAME As String = "INIT_RTN"

        'DBアクセス関連宣言
        Dim Db As OdbcDbIf = New OdbcDbIf   'Odbc

        '読込レコードセット
        Dim rd As OdbcDataReader = Nothing
        Dim wf As Boolean = False

        Dim TCD As Integer = 0
        Dim HCD As Integer = 0

        INIT_RTN = False

        ' Val returns 0 for an empty or non-numeric hidden value, so a missing code turns into 0
        ' in the queries.
        TCD = Val(TCD_INI.Value)
        HCD = Val(HCD_INI.Value)

        Try
            Db.Connect("kokuho", "kokuho", "kokuho", -1)    'Odbc
            ' The flag is set only after Connect returns, so Finally disconnects only a connection
            ' that was opened.
            wf = True

            '一覧データ取得 新規の場合初期データを作成
            '事業月報
            Call SMST_RD(Db, rd, TCD, HCD, 1, "A")
            Call SMST_PT(Db, rd, TCD, HCD, 1, "A")
            Call SMST_RD(Db, rd, TCD, HCD, 1, "B")
            Call SMST_PT(Db, rd, TCD, HCD, 1, "B")
            Call SMST_RD(Db, rd, TCD, HCD, 1, "C")
            Call SMST_PT(Db, rd, TCD, HCD, 1, "C")
            Call SMST_RD(Db, rd, TCD, HCD, 1, "D")
            Call SMST_PT(Db, rd, TCD, HCD, 1, "D")
            Call SMST_RD(Db, rd, TCD, HCD, 1, "E")
            Call SMST_PT(Db, rd, TCD, HCD, 1, "E")
            Call SMST_RD(Db, rd, TCD, HCD, 1, "F")
            Call SMST_PT(Db, rd, TCD, HCD, 1, "F")

            '事業年報
            Call SMST_RD(Db, rd, TCD, HCD, 2, "A")
            Call SMST_PT(Db, rd, TCD, HCD, 2, "A")
            Call SMST_RD(Db, rd, TCD, HCD, 2, "B")
            Call SMST_PT(Db, rd, TCD, HCD, 2, "B")
            Call SMST_RD(Db, rd, TCD, HCD, 2, "B2")
            Call SMST_PT(Db, rd, TCD, HCD, 2, "B2")
            Call SMST_RD(Db, rd, TCD, HCD, 2, "B3")
            Call SMST_PT(Db, rd, TCD, HCD, 2, "B3")
            Call SMST_RD(Db, rd, TCD, HCD, 2, "B4")
            Call SMST_PT(Db, rd, TCD, HCD, 2, "B4")
            Call SMST_RD(Db, rd, TCD, HCD, 2, "C")
            Call SMST_PT(Db, rd, TCD, HCD, 2, "C")
            Call SMST_RD(Db, rd, TCD, HCD, 2, "D")
            Call SMST_PT(Db, rd, TCD, HCD, 2, "D")
            Call SMST_RD(Db, rd, TCD, HCD, 2, "E")
            Call SMST_PT(Db, rd, TCD, HCD, 2, "E")
            Call SMST_RD(Db, rd, TCD, HCD, 2, "E2")
            Call SMST_PT(Db, rd, TCD, HCD, 2, "E2")
            Call SMST_RD(Db, rd, TCD, HCD, 2, "E3")
            Call SMST_PT(Db, rd, TCD, HCD, 2, "E3")
            Call SMST_RD(Db, rd, TCD, HCD, 2, "F")
            Call SMST_PT(Db, rd, TCD, HCD, 2, "F")
            Call SMST_RD(Db, rd, TCD, HCD, 2, "G")
            Call SMST_PT(Db, rd, TCD, HCD, 2, "G")

            ' GAMEN_DISP runs after all inserts so the rows it lists include the ones just
            ' created.
            Call GAMEN_DISP(Db, rd, TCD, HCD)

        Catch ex As Exception
            '例外が発生した時の処理
            Throw New Exception(THIS_PROC_NAME & " " & ex.Message, ex)
        Finally
            ' Disposes the reader left over from the last SMST_RD; GAMEN_DISP closes its own
            ' reader.
            If rd IsNot Nothing Then rd.Dispose()
            '切断
            If wf = True Then Db.Disconnect()                   'Odbc
        End Try

    End Function

    ''' <summary>
    ''' 作成対象READ
    ''' </summary>
    ''' <param name="Db"></param>
    ''' <param name="rd"></param>
    ''' <param name="TCD"></param>
    ''' <param name="HCD"></param>
    ''' <param name="SCD"></param>
    ''' <param name="DIV"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SMST_RD(ByVal Db As OdbcDbIf, ByRef rd As OdbcDataReader, _
                             ByVal TCD As Integer, ByVal HCD As Integer, ByVal SCD As Integer, ByVal DIV As String) As Boolean
        Dim sql As String = ""

        SMST_RD = False
        Try
            sql = ""
            sql += "SELECT * FROM 保険者マスタ"
            sql += " WHERE TCD = " & TCD
            sql += "   AND HCD = " & HCD
            ' The NOT EXISTS makes this return the 保険者マスタ row only while no 作成者マスタ row has this
            ' SCD and DIV, so re-running INIT_RTN inserts nothing twice.
            sql += "   AND NOT EXISTS(SELECT HCD FROM 作成者マスタ WHERE TCD=" & TCD & " AND HCD=" & HCD
            sql += "           AND SCD=" & SCD & " AND DIV='" & DIV & "')"
            sql += " ORDER BY HCD ASC"

            ' rd is ByRef and shared across calls, so the previous pair's reader is closed before
            ' this one replaces it.
            If rd IsNot Nothing Then rd.Close()
            rd = Db.ExecuteSql2(sql, -1) 'Odbc

            SMST_RD = True

        Catch ex As Exception
            Throw New Exception("作成対象READ " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' 作成対象 作成
    ''' </summary>
    ''' <param name="Db"></param>
    ''' <param name="rd"></param>
    ''' <param name="TCD"></param>
    ''' <param name="HCD"></param>
    ''' <param name="SCD"></param>
    ''' <param name="DIV"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SMST_PT(ByVal Db As OdbcDbIf, ByVal rd As OdbcDataReader, _
                             ByVal TCD As Integer, ByVal HCD As Integer, ByVal SCD As Integer, ByVal DIV As String) As Boolean
        Dim sql As String = ""

        SMST_PT = False
        Try
            ' With no rows (the SCD/DIV row already exists, or the 保険者マスタ row is absent) nothing
            ' is inserted and the function still returns True.
            If rd.HasRows Then

                Do Until Not rd.Read

                    sql = ""
                    sql += " INSERT INTO 作成者マスタ"
                    sql += " (tcd,hcd,scd,div,name)"
                    sql += " VALUES ("
                    ' TCD and HCD come from the read row, which the WHERE clause ties to the
                    ' requested codes; NAME starts empty.
                    sql &= rd("TCD")
                    sql = sql & "," & rd("HCD")
                    sql += "," & SCD
                    sql += ",'" & DIV & "'"
                    sql += ",''"
                    sql += " )"

                    Db.ExecuteSql5(sql, -1) 'Odbc

                Loop
            End If

            SMST_PT = True

        Catch ex As Exception
            Throw New Exception("作成対象 作成 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' 画面表示
    ''' </summary>
    ''' <param name="Db"></param>
    ''' <param name="rd"></param>
    ''' <param name="TCD"></param>
    ''' <param name="HCD"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GAMEN_DISP(ByVal Db As OdbcDbIf, ByVal rd As OdbcDataReader, _
                                ByVal TCD As Integer, ByVal HCD As Integer) As Boolean
        Const THIS_PROC_NAME As String = "GAMEN_DISP"

        Dim sql As String = ""
        Dim i As Integer = 0
        Dim idx As Integer = 0
        Dim lbl As Label

        GAMEN_DISP = False
        Try

            sql = ""
            sql += " SELECT * FROM 作成者マスタ"
            sql += "  WHERE TCD=" & TCD & " AND HCD=" & HCD
            ' The sort fixes the slot order: SCD 1 A to F fill slots 01 to 06, then SCD 2 A, B,
            ' B2, B3, B4, C, D, E, E2, E3, F, G fill 07 to 18, with DIV compared as text.
            sql += "   ORDER BY TCD,HCD,SCD,DIV"

            rd = Db.ExecuteSql2(sql, -1) 'Odbc

            If rd.HasRows Then

                Do Until Not rd.Read

                    i = i + 1

                    lbl = Me.Page.FindControl("KBN" & i.ToString("00"))
                    ' Any SCD other than 1 is labelled 事業年報.
                    If rd("SCD") = 1 Then
                        lbl.Text = "事業月報"
                    Else
                        lbl.Text = "事業年報"
                    End If

                    lbl = Me.Page.FindControl("DIV" & i.ToString("00"))
                    lbl.Text = rd("DIV")

                    CType(Me.Page.FindControl("NAME" & i.ToString("00")), TextBox).Text = rd("NAME")

                    ' SCD and DIV go into hidden fields so DT_UPDATE can rebuild each row's key on
                    ' postback.
                    CType(Me.Page.FindControl("SCD" & i.ToString("00")), HiddenField).Value = rd("SCD")
                    CType(Me.Page.FindControl("DIVX" & i.ToString("00")), HiddenField).Value = rd("DIV")

                Loop

            End If

            ' Slots after the last row get disabled NAME boxes; with the 18 seeded rows only,
            ' slots 19 to 22 are disabled, and with no rows all 22 are.
            For idx = i + 1 To 22
                CType(Me.Page.FindControl("NAME" & idx.ToString("00")), TextBox).Enabled = False
            Next

            GAMEN_DISP = True

        Catch ex As Exception
            Throw New Exception(THIS_PROC_NAME & ex.Message, ex)
        Finally
            If rd IsNot Nothing Then rd.Close()
        End Try

    End Function

    ''' <summary>
    ''' データ更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DT_UPDATE() As Boolean
        Dim i As Integer = 0
        Dim sql As String = ""

        'DBアクセス関連宣言
        Dim Db As OdbcDbIf = New OdbcDbIf   'Odbc

        Dim wf1 As Boolean = False
        Dim wf2 As Boolean = False

        Dim TCD As Integer = 0
        Dim HCD As Integer = 0

        Dim sCD As Integer = 0
        Dim sCD_TXT As String = ""
        Dim iNAME As String = ""

        DT_UPDATE = False

        'セッションの内容をパラメータへ移送
        If Session("Param") Is Nothing Then
            'ログイン画面へ遷移
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            ' Stops the update when the session has ended, before any connection is opened.
            Return False
        End If
        pm = Session("Param")

        ' TCD and HCD come from the session, not from the form, while SCD and DIV come from the
        ' hidden fields.
        TCD = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        HCD = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        Try

            '登録処理
            Db.Connect("kokuho", "kokuho", "kokuho", -1)    'Odbc
            wf1 = True

            'トランザクションを開始する
            Call Db.BeginTransaction()     'トランザクションの開始
            wf2 = True

            For i = 1 To 22

                Dim CHIDX As HiddenField = CType(Me.Page.FindControl("SCD" & i.ToString("00")), HiddenField)
                ' An empty SCD value marks a slot GAMEN_DISP never filled, so it is skipped and
                ' yields no UPDATE.
                If CHIDX.Value <> "" Then

                    ' A non-numeric value throws here, which rolls back every UPDATE already
                    ' issued in this loop.
                    sCD = Integer.Parse(CHIDX.Value)

                    CHIDX = CType(Me.Page.FindControl("DIVX" & i.ToString("00")), HiddenField)
                    sCD_TXT = CHIDX.Value

                    iNAME = CType(Me.Page.FindControl("NAME" & i.ToString("00")), TextBox).Text

                    sql = ""
                    sql += " UPDATE 作成者マスタ"
                    sql += "    SET NAME='" & cm.SanitizeSQL(iNAME) & "'"
                    sql += "  WHERE TCD=" & TCD & " AND HCD=" & HCD
                    sql += "    AND SCD=" & sCD & " AND DIV='" & cm.SanitizeSQL(sCD_TXT) & "'"

                    Db.ExecuteSql5(sql, -1) 'Odbc

                End If

            Next i

            'コミットする
            Call Db.CommitTransaction()     'コミット
            ' Clearing the flag after commit keeps the Catch from rolling back a transaction that
            ' has already finished.
            wf2 = False


            DT_UPDATE = True

        Catch ex As Exception
            If wf2 = True Then
                Call Db.RollbackTransaction()  'ロールバック
            End If
            ' The message fields are set only on failure; 登録ボタン_Click then stays on this page.
            MSG_STR.Value = "データ登録に失敗しました。" & vbCrLf & ex.Message
            MSG_KBN.Value = "1"
            Return False
        Finally
            '切断
            If wf1 = True Then Db.Disconnect()                          'Odbc
        End Try

    End Function

    ''' <summary>
    ''' 登録ボタン押下
    ''' </summary>
    ''' <param name="sender">呼び出し元情報</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        Dim ret As Boolean = False

        ret = DT_UPDATE()

        '登録成功時のみMENU画面へ戻る（FALSE失敗時は画面に全項目再表示）
        If ret = True Then
            ' The redirect only happens when DT_UPDATE returns True; on failure the page stays,
            ' and the error message set by DT_UPDATE goes back with it.
            Response.Redirect("補助MENU.aspx")
        End If

    End Sub

    ''' <summary>
    ''' キャンセルボタン押下
    ''' </summary>
    ''' <param name="sender">呼び出し元情報</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Protected Sub キャンセル_Click(sender As Object, e As EventArgs) Handles キャンセル.Click
        ' Leaves without calling DT_UPDATE, so edits in the NAME boxes are discarded.
        Response.Redirect("補助MENU.aspx")
    End Sub

End Class
