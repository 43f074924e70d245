' Shows the insurers of the logged-in user's prefecture, 24 per page, each with eight report flags
' as check boxes. On the first request Page_Load checks the session, and MIENAI_SET_FIRST copies
' the login parameters into page fields and hidden inputs. It then calls HOUKOKU_READ, which loads
' the insurer and report rows into H_BUF and caches them in the session under "報告選択". GAMEN_DISP
' then renders the page named by NOW_PAGE from that cache. HOUKOKU_READ depends on TCD_INI, and
' GAMEN_DISP on NOW_PAGE, so both hidden fields must be set before these calls.
Imports System.Data.Odbc
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Partial Public Class 報告選択
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Setup runs only on the first request; a stale "報告選択" cache is removed so that data from
        ' an earlier visit is never shown.
        If Not IsPostBack Then
            If Not Session("報告選択") Is Nothing Then
                Session.Remove("報告選択")
            End If
            If Session("Param") Is Nothing Then
                ' Response.Redirect with one argument ends the response, so MIENAI_SET_FIRST is
                ' not reached when the session has no login parameters.
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                pm = CType(Session("Param"), ClsCommon.Param_Struct)
            End If
            MIENAI_SET_FIRST()
        End If
    End Sub

    Private Sub MIENAI_SET_FIRST()
        Try
            ' The login values are copied into page-level fields here; nothing else in this page
            ' sets them.
            guserid = pm.guserid
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                     'ﾛｸﾞｲﾝ者の年月取得
            gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
            gdiv = pm.gdiv
            gmenu = pm.gmenu
            gikbn1 = pm.gikbn1
            gikbn2 = pm.gikbn2
            gikbn3 = pm.gikbn3
            gskbn1 = pm.gskbn1
            gskbn2 = pm.gskbn2
            gskbn3 = pm.gskbn3
            ' The prefecture code is formatted to two digits, so 5 is shown as "05".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00").ToUpper
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            ' Each first load starts on page 1; GAMEN_DISP reads this field to pick its 24-row
            ' slice.
            NOW_PAGE.Value = "1"
            ' HOUKOKU_READ takes the prefecture filter from this hidden field, not from the login
            ' parameters, so it must be set first.
            TCD_INI.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            menu.Value = gmenu
            bodyid.Style("background-color") = "#F0F8F1"

            登録終了.OnClientClick = "return confirm('登録してもよろしいですか？');"
            SYS.Value = cm.Refer("運用環境", "SYSTEM", "", "")
            HOUKOKU_READ()
            GAMEN_DISP()
        Catch ex As Exception
            ' On any failure the cache is dropped, and the message goes into hidden fields instead
            ' of propagating out of the page.
            If Not Session("報告選択") Is Nothing Then
                Session.Remove("報告選択")
            End If
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
        End Try
    End Sub
    Private Function HOUKOKU_READ() As Boolean
        'DB
        Dim strSQL As String = ""
        Dim vi As Integer = 0
        Dim si As Integer = 0
        Dim db As OdbcDbIf = New OdbcDbIf()
        Dim dr As OdbcDataReader = Nothing
        Dim bStart As Boolean = False

        HOUKOKU_READ = False    'データが無い場合にFalseを返す

        ' Val turns the hidden text into a number, which is then concatenated into the WHERE
        ' clause.
        Dim tmpTCD As Integer = Val(TCD_INI.Value)

        ' The cache is cleared before reading, so a failed or empty read leaves no earlier data in
        ' the session.
        If Not Session("報告選択") Is Nothing Then
            Session.Remove("報告選択")
        End If

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)        'DataBase:Open

            ' Set only after Connect returns, so Finally disconnects only a connection that
            ' actually opened.
            bStart = True

            ' The buffer holds 241 entries (0 to 240), and each one is reset before filling.
            ReDim H_BUF(240)

            For vi = 0 To 240
                H_BUF(vi).Initialize()
            Next

            strSQL = ""
            strSQL = strSQL & "SELECT H1.tcd"
            strSQL = strSQL & "      ,H1.hcd"
            strSQL = strSQL & "      ,H1.hnm"
            strSQL = strSQL & "      ,H2.g_add"
            strSQL = strSQL & "      ,H2.g_fpd"
            strSQL = strSQL & "      ,H2.n_add"
            strSQL = strSQL & "      ,H2.n_fpd"
            strSQL = strSQL & "      ,H2.h_add"
            strSQL = strSQL & "      ,H2.h_fpd"
            strSQL = strSQL & "      ,H2.j_add"
            strSQL = strSQL & "      ,H2.j_fpd"
            strSQL = strSQL & "  FROM 保険者マスタ AS H1"          '保険者マスタと...
            ' The LEFT JOIN keeps every insurer of the prefecture even when it has no report row;
            ' those report columns come back NULL.
            strSQL = strSQL & "     LEFT JOIN 報告マスタ AS H2"    '報告マスタ（表示用）
            strSQL = strSQL & "       ON (H1.TCD = H2.TCD AND "
            strSQL = strSQL & "           H1.HCD = H2.HCD)"
            strSQL = strSQL & " WHERE H1.TCD = " & tmpTCD
            ' Sorting by insurer number fixes each insurer's row index, and therefore the page and
            ' slot it appears on.
            strSQL = strSQL & " ORDER BY H1.HCD ASC"

            dr = db.ExecuteSql2(strSQL, -1)         'クエリー実行

            If dr.HasRows = True Then

                si = 0

                While dr.Read

                    ' The rows fill H_BUF consecutively from index 0 in query order.
                    With H_BUF(si)

                        If Not IsDBNull(dr("tcd")) Then             '都道府県ｺｰﾄﾞ
                            .tcd = dr("tcd")
                        End If
                        If Not IsDBNull(dr("hcd")) Then             '保険者番号
                            .hcd = dr("hcd")
                        End If
                        If Not IsDBNull(dr("hnm")) Then             '保険者名
                            .hnm = dr("hnm")
                        End If

                        If Not IsDBNull(dr("g_add")) Then           '計画除外(陣痛促進剤関連) [保険者]
                            .g_add = dr("g_add")
                        Else
                            ' A NULL flag becomes "0", which GAMEN_DISP shows as an unchecked box.
                            .g_add = "0"
                        End If
                        If Not IsDBNull(dr("g_fpd")) Then           '計画除外(不妊治療) [保険者]
                            .g_fpd = dr("g_fpd")
                        Else
                            .g_fpd = "0"
                        End If
                        If Not IsDBNull(dr("n_add")) Then           '計画除外(陣痛促進剤関連) [国保連]
                            .n_add = dr("n_add")
                        Else
                            .n_add = "0"
                        End If
                        If Not IsDBNull(dr("n_fpd")) Then           '計画除外(不妊治療) [国保連]
                            .n_fpd = dr("n_fpd")
                        Else
                            .n_fpd = "0"
                        End If

                        If Not IsDBNull(dr("h_add")) Then           '再審査(陣痛促進剤関連) [保険者]
                            .h_add = dr("h_add")
                        Else
                            .h_add = "0"
                        End If
                        If Not IsDBNull(dr("h_fpd")) Then           '再審査(不妊治療) [保険者]
                            .h_fpd = dr("h_fpd")
                        Else
                            .h_fpd = "0"
                        End If

                        If Not IsDBNull(dr("j_add")) Then           '事務調整(陣痛促進剤関連) [保険者]
                            .j_add = dr("j_add")
                        Else
                            .j_add = "0"
                        End If
                        If Not IsDBNull(dr("j_fpd")) Then           '事務調整(不妊治療) [保険者]
                            .j_fpd = dr("j_fpd")
                        Else
                            .j_fpd = "0"
                        End If

                        'ｴﾗｰﾌﾗｸﾞ初期化
                        For c1 As Integer = 1 To 8                  '８項目
                            ' All eight error flags are cleared for every row that is read.
                            .eflg(c1) = False
                        Next

                    End With

                    si = si + 1

                End While

                dr.Dispose()

                ' The buffer is stored in the session only when at least one row was read, so
                ' GAMEN_DISP finds no cache for a prefecture without insurers.
                If si > 0 Then
                    Session.Add("報告選択", H_BUF)
                End If

            End If

        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("HOUKOKU_READ " + ex.Message, ex)

        Finally
            If bStart = True Then
                db.Disconnect()
            End If
        End Try

    End Function

    Private Function GAMEN_DISP() As Boolean

        Dim row As Integer = 0
        Dim pget As Integer = 0
        Dim c1 As Integer = 0

        GAMEN_DISP = False

        Try
            ' No cache means nothing was read, so nothing is rendered and False is returned.
            If Session("報告選択") Is Nothing Then '関数に渡す値が無い場合はFalse
                Return False
            End If

            ReDim H_BUF(240)
            For row = 0 To 240
                H_BUF(row).Initialize()
            Next

            ' From here H_BUF refers to the cached array from the session.
            H_BUF = Session("報告選択")             '9/4

            '// 初期値セット:サイズ変更時にも初期化しないように対応 2021.07.12;
            c1 = Integer.Parse(NOW_PAGE.Value)
            '頁インジケーター制御
            頁.Text = c1.ToString()

            ' Page c1 covers rows (c1-1)*24 to (c1-1)*24+23; for example page 2 covers rows 24 to
            ' 47. The indexes stay inside 0 to 240 only for pages 1 to 10.
            For row = 0 + ((c1 - 1) * 24) To 0 + ((c1 - 1) * 24) + 23

                ' pget counts from 1 to 24 within the page and picks the control suffix "01" to
                ' "24", whatever the absolute row.
                pget = pget + 1
                With H_BUF(row)

                    ' The controls are looked up by composed ID, such as "HCD01", so the markup
                    ' must contain these IDs for all 24 slots.
                    Dim lbl = CType(Me.Page.FindControl("HCD" & pget.ToString("00")), Label)
                    Dim result As Integer
                    ' A numeric insurer number is zero-padded to three digits, so "7" becomes
                    ' "007". A non-numeric number is shown unchanged.
                    If .hcd <> "" Then
                        '// 半角数字の場合、3ケタでゼロ埋めする
                        If Integer.TryParse(.hcd, result) Then
                            lbl.Text = Val(.hcd).ToString("000")
                        Else
                            lbl.Text = .hcd
                        End If
                    Else
                        lbl.Text = ""
                    End If
                    lbl = CType(Me.Page.FindControl("HNM" & pget.ToString("00")), Label)
                    If .hnm <> "" Then
                        lbl.Text = .hnm
                    Else
                        lbl.Text = ""
                    End If
                    Dim check = CType(Me.Page.FindControl("G_ADD" & pget.ToString("00")), CheckBox)
                    ' A box is checked for any value other than "0" or empty; the other seven
                    ' flags below follow the same rule.
                    If .g_add <> "0" And .g_add <> "" Then
                        check.Checked = True
                    Else
                        check.Checked = False
                    End If
                    check = CType(Me.Page.FindControl("G_FPD" & pget.ToString("00")), CheckBox)
                    If .g_fpd <> "0" And .g_fpd <> "" Then
                        check.Checked = True
                    Else
                        check.Checked = False
                    End If
                    check = CType(Me.Page.FindControl("N_ADD" & pget.ToString("00")), CheckBox)
                    If .n_add <> "0" And .n_add <> "" Then
                        check.Checked = True
                    Else
                        check.Checked = False
                    End If
                    check = CType(Me.Page.FindControl("N_FPD" & pget.ToString("00")), CheckBox)
                    If .n_fpd <> "0" And .n_fpd <> "" Then
                        check.Checked = True
                    Else
                        check.Checked = False
                    End If
                    check = CType(Me.Page.FindControl("H_ADD" & pget.ToString("00")), CheckBox)
                    If .h_add <> "0" And .h_add <> "" Then
                        check.Checked = True
                    Else
                        check.Checked = False
                    End If
                    check = CType(Me.Page.FindControl("H_FPD" & pget.ToString("00")), CheckBox)
                    If .h_fpd <> "0" And .h_fpd <> "" Then
                        check.Checked = True
                    Else
                        check.Checked = False
                    End If
                    check = CType(Me.Page.FindControl("J_ADD" & pget.ToString("00")), CheckBox)
                    If .j_add <> "0" And .j_add <> "" Then
                        check.Checked = True
                    Else
                        check.Checked = False
                    End If
                    check = CType(Me.Page.FindControl("J_FPD" & pget.ToString("00")), CheckBox)
                    If .j_fpd <> "0" And .j_fpd <> "" Then
                        check.Checked = True
                    Else
                        check.Checked = False
                    End If

                End With

            Next

            ' True is set only after all 24 slots have been written.
            GAMEN_DISP = True

        Catch ex As Exception
            Throw New Exception("GAMEN_DISP" + ex.Message, ex)
        Finally

        End Try

    End Function

End Class
