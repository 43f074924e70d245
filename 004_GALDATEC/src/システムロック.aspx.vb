' Keeps a lock table, KLSYSLOCK, in step with the insurers of the logged-in prefecture and lets
' the user set its locks in bulk. Each row has one insurer code and, for each of several tasks, an
' on/off flag and a year or year-month value. On the first request Page_Load copies the session
' parameters into fields. It then calls Data_Create, which brings KLSYSLOCK into line with the
' TCD/HCD pairs in KLUSER, and Data_Set, which loads one row into the checkboxes and text boxes.
' The bulk-setting button first runs Data_Chk, which checks and tidies only the tasks whose SEL_
' checkbox is ticked. It then runs Data_Upd, which writes those tasks to every row of the
' prefecture. Messages and pop-up windows reach the browser as startup scripts built by JMsgBox
' and Window_Open.
Imports System.Data.Odbc
Imports System.Web.UI

Public Class システムロック
    Inherits System.Web.UI.Page

    Dim guserid As String                        'ログインユーザーID

    ''' <summary>
    ''' Filters every KLUSER and KLSYSLOCK query on this page except the orphan-row delete, and is
    ''' also the value the bulk update assigns to TCD.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer              '都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                  '保険者番号
    '国保支払基金手数料テーブル内に保持するキー項目
    Dim gﾈﾝｹﾞﾂ As DateTime                  '対象年月
    Dim gﾈﾝﾄﾞ As DateTime                  '開始年度

    Dim gdiv As Integer                         '1:国保連ｼｽﾃﾑ , 2:総合事業ｼｽﾃﾑ

    Dim gmenu As String                         'MENU NAME
    Dim gmenu1 As String                        'MENU NAME1
    Dim gmenu2 As String                        'MENU NAME2
    Dim gmenu3 As String                        'MENU NAME3
    Dim gikbn1 As Integer                       '保険者処理区分
    Dim gikbn2 As Integer                       '保険者処理区分
    Dim gikbn3 As Integer                       '保険者処理区分
    Dim gskbn1 As String                        '作業区分
    Dim gskbn2 As String                        '作業区分
    Dim gskbn3 As String                        '作業区分
    Dim gchkkey As String                       '対象保険者ＣＨＥＣＫ
    Dim gupdchk(8) As String                    '対象保険者ＣＨＥＣＫ

    '共通クラス
    Dim cm As New ClsCommon
    '共通クラス パラメータ
    Dim pm As ClsCommon.Param_Struct
    '処理区分別集計・総括表クラス
    Dim gpi As New ClsSummGpig

    '西暦和暦計算
    Private dtNen As DateTime
    Private dtNenG As DateTime
    Private sNen As Integer = 0
    Private eNen As Integer = 0
    Private gNen As Integer = 0
    Private cnt As Integer = 0

    ''' <summary>
    ''' Runs on every request. The session struct must exist; without it the user goes to the login
    ''' page with mode=timeout, and Response.Redirect ends the response so nothing below runs.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '最初のアクセス時のみ実行
        If Session.Item("Param") Is Nothing Then
            ''最初のアクセス時の場合
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ''セッション情報の取得
            pm = CType(Session.Item("Param"), ClsCommon.Param_Struct)
        End If

        ''ログインユーザー（後でセッションから取得）
        guserid = pm.guserid
        ' The page object is rebuilt on each request, so these copies are made on postbacks too;
        ' Data_Create, Data_Set and Data_Upd read the prefecture number from here.
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ

        gdiv = pm.gdiv

        gmenu = pm.gmenu
        gmenu1 = pm.gmenu1
        gmenu2 = pm.gmenu2
        gmenu3 = pm.gmenu3

        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' Sync and loading run only on the first request, so values the user has typed are not
        ' overwritten on postback.
        If Not Page.IsPostBack Then
            '一括設定 ｸﾘｯｸ時Confirm表示
            一括設定.OnClientClick = "return confirm('選択された業務を全保険者に設定します。')"

            ' Selecting all the text on focus lets a year or year-month value be overtyped in one
            ' go.
            KLGET_YM.Attributes.Add("onfocus", "this.select();")
            KLNEN_YM.Attributes.Add("onfocus", "this.select();")
            KLHEN_YM.Attributes.Add("onfocus", "this.select();")
            KLJIS_YM.Attributes.Add("onfocus", "this.select();")
            ALLANEX_YM.Attributes.Add("onfocus", "this.select();")
            CHKIB_YM.Attributes.Add("onfocus", "this.select();")
            ELNORIX_YM.Attributes.Add("onfocus", "this.select();")
            TELVENIA_YM.Attributes.Add("onfocus", "this.select();")
            CHJIG_YM.Attributes.Add("onfocus", "this.select();")
            CHHEN_YM.Attributes.Add("onfocus", "this.select();")

            ' Labels start blank; Data_Set then sets ＯＮ for each flag stored as 1.
            lbl_KLGET.Text = ""
            lbl_KLNEN.Text = ""
            lbl_KLHEN.Text = ""
            lbl_KLJIS.Text = ""
            lbl_ALLANEX.Text = ""
            lbl_CHKIB.Text = ""
            lbl_ELNORIX.Text = ""
            lbl_TELVENIA.Text = ""
            lbl_CHJIG.Text = ""
            lbl_CHHEN.Text = ""

            '条件指定画面作成・クラス名
            Call Data_Create()
            ' Data_Set runs whatever Data_Create returns, so the form shows whatever KLSYSLOCK
            ' holds even if the sync stopped part-way.
            Call Data_Set()

        End If

    End Sub
    ' ''' <summary>
    ' ''' データ初期表示設定
    ' ''' </summary>
    ' ''' <returns>True:正常、False:異常</returns>
    Private Function Data_Create() As Boolean

        ' Stays False unless every step through the orphan delete finishes; any exception goes to
        ' the Catch, which shows the message and returns False.
        Data_Create = False

        ' Two connections are used: OdbcDB reaches the kokuho database holding 保険者マスタ, and OdbcDB2
        ' reaches klkyo, holding KLUSER and KLSYSLOCK.
        Dim OdbcDB As New OdbcDbIf
        Dim OdbcDB2 As New OdbcDbIf
        Dim OdbcDT As OdbcDataReader = Nothing
        Dim OdbcDT2 As OdbcDataReader = Nothing
        Dim OdbcDT3 As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim ckhnm As String = ""

        Try
            'ＤＢ接続
            OdbcDB.Connect("kokuho", "kokuho", "kokuho", -1)
            OdbcDB2.ConnectKyo("klkyo", "kokuho", "kokuho", -1)

            ' The group by returns each TCD/HCD pair once, however many users share it, so the
            ' loop handles each insurer once.
            SQLtxt = ""
            SQLtxt += " select"
            SQLtxt += " tb1.TCD as tb1_TCD"
            SQLtxt += ",tb1.HCD as tb1_HCD"
            SQLtxt += " from KLUSER as tb1"
            SQLtxt += " where tb1.TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            SQLtxt += " group by tb1.TCD , tb1.HCD"
            SQLtxt += " order by tb1.TCD , tb1.HCD"
            SQLtxt += ";"

            OdbcDT = OdbcDB2.ExecuteSql2(SQLtxt, -1)
            If OdbcDT.HasRows = True Then
                Do While OdbcDT.Read
                    ' Reset on each pass so an insurer with no master row gets an empty name, not
                    ' the name of the previous insurer.
                    ckhnm = ""
                    SQLtxt = ""
                    SQLtxt += " select"
                    SQLtxt += " tb1.TCD as tb1_TCD"
                    SQLtxt += ",tb1.HCD as tb1_HCD"
                    SQLtxt += ",tb1.HNM as tb1_HNM"
                    SQLtxt += " from 保険者マスタ as tb1"
                    SQLtxt += " where tb1.TCD = " & OdbcDT("tb1_TCD")
                    SQLtxt += "   and tb1.HCD = " & OdbcDT("tb1_HCD")
                    SQLtxt += ";"
                    OdbcDT2 = OdbcDB.ExecuteSql2(SQLtxt, -1)
                    ' Only the first master row is read; with no row the name stays empty.
                    If OdbcDT2.HasRows = True Then
                        OdbcDT2.Read()
                        ckhnm = OdbcDT2("tb1_HNM")
                    End If
                    ' Disposed on each pass so only one master reader is open at a time.
                    OdbcDT2.Dispose()

                    SQLtxt = ""
                    SQLtxt += " select"
                    SQLtxt += " tb1.TCD as tb1_TCD"
                    SQLtxt += ",tb1.HCD as tb1_HCD"
                    SQLtxt += ",tb1.HNM as tb1_HNM"
                    SQLtxt += " from KLSYSLOCK as tb1"
                    SQLtxt += " where tb1.TCD = " & OdbcDT("tb1_TCD")
                    SQLtxt += "   and tb1.HCD = " & OdbcDT("tb1_HCD")
                    SQLtxt += ";"
                    OdbcDT3 = OdbcDB2.ExecuteSql2(SQLtxt, -1)
                    ' An existing row only has its name refreshed, so locks set earlier survive; a
                    ' new row starts with every flag 0 and every value empty.
                    If OdbcDT3.HasRows = True Then
                        'Update
                        SQLtxt = ""
                        SQLtxt += " update KLSYSLOCK set"
                        ' Single quotes in the name are doubled so the name fits inside the SQL
                        ' string literal.
                        SQLtxt += " HNM = '" & Replace(ckhnm, "'", "''") & "'"
                        SQLtxt += " where TCD = " & OdbcDT("tb1_TCD")
                        SQLtxt += "   and HCD = " & OdbcDT("tb1_HCD")
                        SQLtxt += ";"
                        OdbcDB2.ExecuteSql(SQLtxt, -1)
                    Else
                        'insert
                        SQLtxt = ""
                        ' Seventeen flag/value column pairs are set up here. This page reads and
                        ' writes only ten of them: KLBET, KLGYO, CHTUI, CHGYO, KLNOU, KLTAN and
                        ' KLIBU appear only in this insert.
                        SQLtxt += " insert into KLSYSLOCK ("
                        SQLtxt += " TCD"
                        SQLtxt += ",HCD"
                        SQLtxt += ",HNM"
                        SQLtxt += ",KLGET , KLGET_YM"
                        SQLtxt += ",KLNEN , KLNEN_YM"
                        SQLtxt += ",KLHEN , KLHEN_YM"
                        SQLtxt += ",KLJIS , KLJIS_YM"
                        SQLtxt += ",KLBET , KLBET_YM"
                        SQLtxt += ",ALLANEX , ALLANEX_YM"
                        SQLtxt += ",KLGYO , KLGYO_YM"
                        SQLtxt += ",CHTUI , CHTUI_YM"
                        SQLtxt += ",CHKIB , CHKIB_YM"
                        SQLtxt += ",ELNORIX , ELNORIX_YM"
                        SQLtxt += ",TELVENIA , TELVENIA_YM"
                        SQLtxt += ",CHJIG , CHJIG_YM"
                        SQLtxt += ",CHHEN , CHHEN_YM"
                        SQLtxt += ",CHGYO , CHGYO_YM"
                        SQLtxt += ",KLNOU , KLNOU_YM"
                        SQLtxt += ",KLTAN , KLTAN_YM"
                        SQLtxt += ",KLIBU , KLIBU_YM"
                        SQLtxt += ")"
                        SQLtxt += " values ("
                        SQLtxt += "  " & OdbcDT("tb1_TCD")
                        SQLtxt += ", " & OdbcDT("tb1_HCD")
                        SQLtxt += ",'" & Replace(ckhnm, "'", "''") & "'"
                        ' One 0,'' pair for each column pair listed above, in the same order.
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ",0,''"
                        SQLtxt += ");"
                        OdbcDB2.ExecuteSql(SQLtxt, -1)
                    End If
                    ' Disposed on each pass before the next existence check opens another reader.
                    OdbcDT3.Dispose()
                Loop
            End If

            ' Deletes lock rows whose TCD/HCD pair no longer appears in KLUSER. This statement has
            ' no TCD filter, so it covers every prefecture, not only the logged-in one.
            SQLtxt = ""
            SQLtxt += " delete from KLSYSLOCK as tb1"
            SQLtxt += " where not exists(select HCD from KLUSER as tb2 where tb1.TCD = tb2.TCD and tb1.HCD = tb2.HCD);"
            OdbcDB2.ExecuteSql(SQLtxt, -1)

            Data_Create = True

        Catch ex As Exception
            JMsgBox("Data_Create", ex.Message)
        Finally
            ' Readers are also closed here because an exception inside the loop can leave one
            ' open.
            If OdbcDT2 IsNot Nothing Then OdbcDT2.Dispose()
            If OdbcDT3 IsNot Nothing Then OdbcDT3.Dispose()
            If OdbcDT IsNot Nothing Then OdbcDT.Dispose()
            OdbcDB.Dispose()
            OdbcDB2.Dispose()

            OdbcDB.Disconnect()
            OdbcDB2.Disconnect()
        End Try

    End Function
    ''' <summary>
    ''' データ初期表示設定
    ''' </summary>
    ''' <returns>True:正常、False:異常</returns>
    Private Function Data_Set() As Boolean

        ' Returns True even when the prefecture has no lock row; the controls then keep the empty
        ' state set in Page_Load.
        Data_Set = False

        Dim OdbcDB As New OdbcDbIf
        Dim OdbcDB2 As New OdbcDbIf
        Dim OdbcDT As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""

        Try
            'ＤＢ接続
            OdbcDB2.ConnectKyo("klkyo", "kokuho", "kokuho", -1)

            SQLtxt = ""
            SQLtxt += " select"
            SQLtxt += " tb1.TCD as tb1_TCD"
            SQLtxt += ",tb1.HCD as tb1_HCD"
            SQLtxt += ",tb1.HNM as tb1_HNM"
            ' The sort key maps HCD 0 to 999, so that row sorts after every other insurer. For
            ' example, HCD values 0, 3 and 7 give keys 999, 3 and 7, and the HCD 3 row comes
            ' first.
            SQLtxt += ",case when tb1.HCD <> 0 then tb1.HCD else 999 end as tb1_HCD_St"
            SQLtxt += ",tb1.KLGET as tb1_KLGET , tb1.KLGET_YM as tb1_KLGET_YM"
            SQLtxt += ",tb1.KLNEN as tb1_KLNEN , tb1.KLNEN_YM as tb1_KLNEN_YM"
            SQLtxt += ",tb1.KLHEN as tb1_KLHEN , tb1.KLHEN_YM as tb1_KLHEN_YM"
            SQLtxt += ",tb1.KLJIS as tb1_KLJIS , tb1.KLJIS_YM as tb1_KLJIS_YM"
            SQLtxt += ",tb1.ALLANEX as tb1_ALLANEX , tb1.ALLANEX_YM as tb1_ALLANEX_YM"
            SQLtxt += ",tb1.CHKIB as tb1_CHKIB , tb1.CHKIB_YM as tb1_CHKIB_YM"
            SQLtxt += ",tb1.ELNORIX as tb1_ELNORIX , tb1.ELNORIX_YM as tb1_ELNORIX_YM"
            SQLtxt += ",tb1.TELVENIA as tb1_TELVENIA , tb1.TELVENIA_YM as tb1_TELVENIA_YM"
            SQLtxt += ",tb1.CHJIG as tb1_CHJIG , tb1.CHJIG_YM as tb1_CHJIG_YM"
            SQLtxt += ",tb1.CHHEN as tb1_CHHEN , tb1.CHHEN_YM as tb1_CHHEN_YM"
            SQLtxt += " from KLSYSLOCK as tb1"
            SQLtxt += " where tb1.TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            SQLtxt += " order by tb1.TCD , tb1_HCD_St"
            SQLtxt += ";"
            OdbcDT = OdbcDB2.ExecuteSql2(SQLtxt, -1)
            If OdbcDT.HasRows = True Then
                ' Only the first row is read, so the form shows the lowest nonzero HCD, or the HCD
                ' 0 row when it is the only one. After a bulk update all rows agree on the tasks
                ' that were written.
                OdbcDT.Read()

                ' NULL values become empty text; other values are shown as stored.
                KLGET_YM.Text = If(Not IsDBNull(OdbcDT("tb1_KLGET_YM")), OdbcDT("tb1_KLGET_YM"), "")
                KLNEN_YM.Text = If(Not IsDBNull(OdbcDT("tb1_KLNEN_YM")), OdbcDT("tb1_KLNEN_YM"), "")
                KLHEN_YM.Text = If(Not IsDBNull(OdbcDT("tb1_KLHEN_YM")), OdbcDT("tb1_KLHEN_YM"), "")
                KLJIS_YM.Text = If(Not IsDBNull(OdbcDT("tb1_KLJIS_YM")), OdbcDT("tb1_KLJIS_YM"), "")
                ALLANEX_YM.Text = If(Not IsDBNull(OdbcDT("tb1_ALLANEX_YM")), OdbcDT("tb1_ALLANEX_YM"), "")
                CHKIB_YM.Text = If(Not IsDBNull(OdbcDT("tb1_CHKIB_YM")), OdbcDT("tb1_CHKIB_YM"), "")
                ELNORIX_YM.Text = If(Not IsDBNull(OdbcDT("tb1_ELNORIX_YM")), OdbcDT("tb1_ELNORIX_YM"), "")
                TELVENIA_YM.Text = If(Not IsDBNull(OdbcDT("tb1_TELVENIA_YM")), OdbcDT("tb1_TELVENIA_YM"), "")
                CHJIG_YM.Text = If(Not IsDBNull(OdbcDT("tb1_CHJIG_YM")), OdbcDT("tb1_CHJIG_YM"), "")
                CHHEN_YM.Text = If(Not IsDBNull(OdbcDT("tb1_CHHEN_YM")), OdbcDT("tb1_CHHEN_YM"), "")

                ' A task counts as locked only when its flag equals 1; any other value leaves the
                ' box unchecked.
                KLGET.Checked = If(OdbcDT("tb1_KLGET") = 1, True, False)
                KLNEN.Checked = If(OdbcDT("tb1_KLNEN") = 1, True, False)
                KLHEN.Checked = If(OdbcDT("tb1_KLHEN") = 1, True, False)
                KLJIS.Checked = If(OdbcDT("tb1_KLJIS") = 1, True, False)
                ALLANEX.Checked = If(OdbcDT("tb1_ALLANEX") = 1, True, False)
                CHKIB.Checked = If(OdbcDT("tb1_CHKIB") = 1, True, False)
                ELNORIX.Checked = If(OdbcDT("tb1_ELNORIX") = 1, True, False)
                TELVENIA.Checked = If(OdbcDT("tb1_TELVENIA") = 1, True, False)
                CHJIG.Checked = If(OdbcDT("tb1_CHJIG") = 1, True, False)
                CHHEN.Checked = If(OdbcDT("tb1_CHHEN") = 1, True, False)

                ' Labels mirror the checkboxes as loaded; ロック表示 keeps them in step when a checkbox
                ' changes later.
                lbl_KLGET.Text = If(OdbcDT("tb1_KLGET") = 1, "ＯＮ", "")
                lbl_KLNEN.Text = If(OdbcDT("tb1_KLNEN") = 1, "ＯＮ", "")
                lbl_KLHEN.Text = If(OdbcDT("tb1_KLHEN") = 1, "ＯＮ", "")
                lbl_KLJIS.Text = If(OdbcDT("tb1_KLJIS") = 1, "ＯＮ", "")
                lbl_ALLANEX.Text = If(OdbcDT("tb1_ALLANEX") = 1, "ＯＮ", "")
                lbl_CHKIB.Text = If(OdbcDT("tb1_CHKIB") = 1, "ＯＮ", "")
                lbl_ELNORIX.Text = If(OdbcDT("tb1_ELNORIX") = 1, "ＯＮ", "")
                lbl_TELVENIA.Text = If(OdbcDT("tb1_TELVENIA") = 1, "ＯＮ", "")
                lbl_CHJIG.Text = If(OdbcDT("tb1_CHJIG") = 1, "ＯＮ", "")
                lbl_CHHEN.Text = If(OdbcDT("tb1_CHHEN") = 1, "ＯＮ", "")
            End If

            Data_Set = True

        Catch ex As Exception
            JMsgBox("Data_Create", ex.Message)
        Finally
            If OdbcDT IsNot Nothing Then OdbcDT.Dispose()
            OdbcDB2.Disconnect()
        End Try

    End Function
    ''' <summary>
    ''' ﾁｪｯｸ＆変換
    ''' </summary>
    Private Function Data_Chk() As Boolean

        ' Returns False at the first failure, after showing a message and focusing the failing
        ' box; the tasks after it are not checked.
        Data_Chk = False

        Dim strWork As String = ""

        ' At least one SEL_ checkbox must be ticked, because only ticked tasks are checked here
        ' and written by Data_Upd.
        If SEL_KLGET.Checked = False _
            And SEL_KLNEN.Checked = False _
            And SEL_KLHEN.Checked = False _
            And SEL_KLJIS.Checked = False _
            And SEL_ALLANEX.Checked = False _
            And SEL_CHKIB.Checked = False _
            And SEL_ELNORIX.Checked = False _
            And SEL_TELVENIA.Checked = False _
            And SEL_CHJIG.Checked = False _
            And SEL_CHHEN.Checked = False Then
            JMsgBox("確認", "対象業務を選択して下さい。")
            Exit Function
        End If

        ' An unticked task is skipped entirely; its text box keeps what it holds and Data_Upd does
        ' not write it.
        If SEL_KLGET.Checked = True Then
            strWork = Trim(KLGET_YM.Text)
            If strWork <> "" Then
                ' This task holds a year-month. Appending /01 makes a full date, and the value is
                ' rewritten as yyyy/MM; under a year-first date culture, 2023/4 becomes 2023/04.
                If IsDate(strWork & "/01") = True Then
                    KLGET_YM.Text = DateTime.Parse(strWork & "/01").ToString("yyyy/MM")
                Else
                    JMsgBox("事業月報エラー", "至確定年月に誤りがあります。")
                    KLGET_YM.Focus()
                    Exit Function
                End If
            Else
                ' An empty value is accepted only when the lock box is off, and it is then stored
                ' as an empty string. An empty value with the lock on is rejected.
                If KLGET.Checked = True Then
                    JMsgBox("事業月報エラー", "至確定年月を設定して下さい。")
                    KLGET_YM.Focus()
                    Exit Function
                End If
            End If
        End If

        If SEL_KLNEN.Checked = True Then
            strWork = Trim(KLNEN_YM.Text)
            If strWork <> "" Then
                ' The other tasks hold a year. Appending /01/01 makes a date, and the value is
                ' rewritten as four digits, so 2023 stays 2023; text that is not a year followed
                ' by /01/01 is rejected.
                If IsDate(strWork & "/01/01") = True Then
                    KLNEN_YM.Text = DateTime.Parse(strWork & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("事業年報エラー", "至確定年度に誤りがあります。")
                    KLNEN_YM.Focus()
                    Exit Function
                End If
            Else
                If KLNEN.Checked = True Then
                    JMsgBox("事業年報エラー", "至確定年度を設定して下さい。")
                    KLNEN_YM.Focus()
                    Exit Function
                End If
            End If
        End If

        ' Same year rule as above; each remaining block differs only in its controls and message
        ' title.
        If SEL_KLHEN.Checked = True Then
            strWork = Trim(KLHEN_YM.Text)
            If strWork <> "" Then
                If IsDate(strWork & "/01/01") = True Then
                    KLHEN_YM.Text = DateTime.Parse(strWork & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("変更申請エラー", "至確定年度に誤りがあります。")
                    KLHEN_YM.Focus()
                    Exit Function
                End If
            Else
                If KLHEN.Checked = True Then
                    JMsgBox("変更申請エラー", "至確定年度を設定して下さい。")
                    KLHEN_YM.Focus()
                    Exit Function
                End If
            End If
        End If

        If SEL_KLJIS.Checked = True Then
            strWork = Trim(KLJIS_YM.Text)
            If strWork <> "" Then
                If IsDate(strWork & "/01/01") = True Then
                    KLJIS_YM.Text = DateTime.Parse(strWork & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("実績報告エラー", "至確定年度に誤りがあります。")
                    KLJIS_YM.Focus()
                    Exit Function
                End If
            Else
                If KLJIS.Checked = True Then
                    JMsgBox("実績報告エラー", "至確定年度を設定して下さい。")
                    KLJIS_YM.Focus()
                    Exit Function
                End If
            End If
        End If

        If SEL_ALLANEX.Checked = True Then
            strWork = Trim(ALLANEX_YM.Text)
            If strWork <> "" Then
                If IsDate(strWork & "/01/01") = True Then
                    ALLANEX_YM.Text = DateTime.Parse(strWork & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("実態調査エラー", "至確定年度に誤りがあります。")
                    ALLANEX_YM.Focus()
                    Exit Function
                End If
            Else
                If ALLANEX.Checked = True Then
                    JMsgBox("実態調査エラー", "至確定年度を設定して下さい。")
                    ALLANEX_YM.Focus()
                    Exit Function
                End If
            End If
        End If

        If SEL_CHKIB.Checked = True Then
            strWork = Trim(CHKIB_YM.Text)
            If strWork <> "" Then
                If IsDate(strWork & "/01/01") = True Then
                    CHKIB_YM.Text = DateTime.Parse(strWork & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("保険基盤エラー", "至確定年度に誤りがあります。")
                    CHKIB_YM.Focus()
                    Exit Function
                End If
            Else
                If CHKIB.Checked = True Then
                    JMsgBox("保険基盤エラー", "至確定年度を設定して下さい。")
                    CHKIB_YM.Focus()
                    Exit Function
                End If
            End If
        End If

        If SEL_ELNORIX.Checked = True Then
            strWork = Trim(ELNORIX_YM.Text)
            If strWork <> "" Then
                If IsDate(strWork & "/01/01") = True Then
                    ELNORIX_YM.Text = DateTime.Parse(strWork & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("未就学児エラー", "至確定年度に誤りがあります。")
                    ELNORIX_YM.Focus()
                    Exit Function
                End If
            Else
                If ELNORIX.Checked = True Then
                    JMsgBox("未就学児エラー", "至確定年度を設定して下さい。")
                    ELNORIX_YM.Focus()
                    Exit Function
                End If
            End If
        End If

        If SEL_TELVENIA.Checked = True Then
            strWork = Trim(TELVENIA_YM.Text)
            If strWork <> "" Then
                If IsDate(strWork & "/01/01") = True Then
                    TELVENIA_YM.Text = DateTime.Parse(strWork & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("産前産後エラー", "至確定年度に誤りがあります。")
                    TELVENIA_YM.Focus()
                    Exit Function
                End If
            Else
                If TELVENIA.Checked = True Then
                    JMsgBox("産前産後エラー", "至確定年度を設定して下さい。")
                    TELVENIA_YM.Focus()
                    Exit Function
                End If
            End If
        End If

        If SEL_CHJIG.Checked = True Then
            strWork = Trim(CHJIG_YM.Text)
            If strWork <> "" Then
                If IsDate(strWork & "/01/01") = True Then
                    CHJIG_YM.Text = DateTime.Parse(strWork & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("保健事業エラー", "至確定年度に誤りがあります。")
                    CHJIG_YM.Focus()
                    Exit Function
                End If
            Else
                If CHJIG.Checked = True Then
                    JMsgBox("保健事業エラー", "至確定年度を設定して下さい。")
                    CHJIG_YM.Focus()
                    Exit Function
                End If
            End If
        End If

        If SEL_CHHEN.Checked = True Then
            strWork = Trim(CHHEN_YM.Text)
            If strWork <> "" Then
                If IsDate(strWork & "/01/01") = True Then
                    CHHEN_YM.Text = DateTime.Parse(strWork & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("変更決定エラー", "至確定年度に誤りがあります。")
                    CHHEN_YM.Focus()
                    Exit Function
                End If
            Else
                If CHHEN.Checked = True Then
                    JMsgBox("変更決定エラー", "至確定年度を設定して下さい。")
                    CHHEN_YM.Focus()
                    Exit Function
                End If
            End If
        End If

        ' Reached only when every ticked task passed. The text boxes now hold the tidied values
        ' that Data_Upd writes.
        Data_Chk = True

    End Function
    ''' <returns>True:正常、False:異常</returns>
    Private Function Data_Upd() As Boolean

        ' One UPDATE writes the ticked tasks to every KLSYSLOCK row of the prefecture, which
        ' covers all its insurers at once.
        Data_Upd = False

        Dim OdbcDB As New OdbcDbIf
        Dim SQLtxt As String = ""

        Try
            'ＤＢ接続
            OdbcDB.ConnectKyo("klkyo", "kokuho", "kokuho", -1)

            SQLtxt = ""
            SQLtxt += " update KLSYSLOCK"
            SQLtxt += " set"
            ' TCD is set to its own value so the SET list always has a first item and each
            ' optional pair below can start with a comma; Data_Chk ensures at least one pair
            ' follows.
            SQLtxt += " TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            '事業月報
            If SEL_KLGET.Checked = True Then
                ' The flag is stored as 1 or 0 from the checkbox. The value is the text tidied by
                ' Data_Chk, with single quotes doubled.
                SQLtxt += ",KLGET    = " & If(KLGET.Checked = True, 1, 0)
                SQLtxt += ",KLGET_YM ='" & Replace(KLGET_YM.Text, "'", "''") & "'"
            End If
            '事業年報
            If SEL_KLNEN.Checked = True Then
                SQLtxt += ",KLNEN    = " & If(KLNEN.Checked = True, 1, 0)
                SQLtxt += ",KLNEN_YM ='" & Replace(KLNEN_YM.Text, "'", "''") & "'"
            End If
            '変更申請
            If SEL_KLHEN.Checked = True Then
                SQLtxt += ",KLHEN    = " & If(KLHEN.Checked = True, 1, 0)
                SQLtxt += ",KLHEN_YM ='" & Replace(KLHEN_YM.Text, "'", "''") & "'"
            End If
            '実績報告 
            If SEL_KLJIS.Checked = True Then
                SQLtxt += ",KLJIS    = " & If(KLJIS.Checked = True, 1, 0)
                SQLtxt += ",KLJIS_YM ='" & Replace(KLJIS_YM.Text, "'", "''") & "'"
            End If
            '実態調査
            If SEL_ALLANEX.Checked = True Then
                SQLtxt += ",ALLANEX    = " & If(ALLANEX.Checked = True, 1, 0)
                SQLtxt += ",ALLANEX_YM ='" & Replace(ALLANEX_YM.Text, "'", "''") & "'"
            End If
            '保険基盤
            If SEL_CHKIB.Checked = True Then
                SQLtxt += ",CHKIB    = " & If(CHKIB.Checked = True, 1, 0)
                SQLtxt += ",CHKIB_YM ='" & Replace(CHKIB_YM.Text, "'", "''") & "'"
            End If
            '未就学児
            If SEL_ELNORIX.Checked = True Then
                SQLtxt += ",ELNORIX    = " & If(ELNORIX.Checked = True, 1, 0)
                SQLtxt += ",ELNORIX_YM ='" & Replace(ELNORIX_YM.Text, "'", "''") & "'"
            End If
            '産前産後
            If SEL_TELVENIA.Checked = True Then
                SQLtxt += ",TELVENIA    = " & If(TELVENIA.Checked = True, 1, 0)
                SQLtxt += ",TELVENIA_YM ='" & Replace(TELVENIA_YM.Text, "'", "''") & "'"
            End If
            '保健事業
            If SEL_CHJIG.Checked = True Then
                SQLtxt += ",CHJIG    = " & If(CHJIG.Checked = True, 1, 0)
                SQLtxt += ",CHJIG_YM ='" & Replace(CHJIG_YM.Text, "'", "''") & "'"
            End If
            '変更決定
            If SEL_CHHEN.Checked = True Then
                SQLtxt += ",CHHEN    = " & If(CHHEN.Checked = True, 1, 0)
                SQLtxt += ",CHHEN_YM ='" & Replace(CHHEN_YM.Text, "'", "''") & "'"
            End If
            ' Matching on TCD alone selects every insurer row of the prefecture; unticked tasks
            ' keep their stored values.
            SQLtxt += " where"
            SQLtxt += " TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            SQLtxt += ";"
            OdbcDB.ExecuteSql(SQLtxt, -1)

            ' True whenever ExecuteSql returns without an exception; the number of rows changed is
            ' not checked.
            Data_Upd = True

        Catch ex As Exception
            JMsgBox("Data_Upd", ex.Message)
        Finally
            OdbcDB.Disconnect()
        End Try

    End Function
    ''' <summary>
    ''' ヘルプ
    ''' </summary>
    Protected Sub ヘルプ_Click(sender As Object, e As EventArgs) Handles ヘルプ.Click

        ' Opens the help PDF in a separate browser window through a startup script.
        Window_Open("PDF/HELP_LOCK.pdf", "ヘルプ")

    End Sub
    ''' <summary>
    ''' 一括設定
    ''' </summary>
    Protected Sub 一括設定_Click(sender As Object, e As EventArgs) Handles 一括設定.Click

        ' The browser confirm set in Page_Load has already run. A failed check leaves the database
        ' untouched.
        If Data_Chk() = False Then
            Exit Sub
        End If

        ' This reports only the result of Data_Upd; on an exception Data_Upd has already queued
        ' its own message under a different key, so both alerts appear.
        If Data_Upd() = True Then
            JMsgBox("確認", "一括設定を行いました。")
        Else
            JMsgBox("エラー", "一括設定に失敗しました。")
        End If

    End Sub
    ''' <summary>
    ''' 個別設定
    ''' </summary>
    Protected Sub 個別設定_Click(sender As Object, e As EventArgs) Handles 個別設定.Click

        ' Per-insurer settings are made on the list page rather than here.
        Response.Redirect("システムロック一覧.aspx")

    End Sub
    ''' <summary>
    ''' 終了
    ''' </summary>
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        '終了
        Response.Redirect("補助MENU.aspx")

    End Sub

    ''' <summary>
    ''' Registers a script that opens pName in a new 900 by 750 window named pTitle when the page
    ''' reaches the browser. Because the script key is empty, a second call in the same request with
    ''' this page type is ignored.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim msg As String
        '別ウィンドウ　起動
        msg = "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');"
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "", msg, True)
    End Sub
    ' JavaScript アラートを表示するサブルーチン
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        ' CR, LF and both kinds of quote are removed from the body so it cannot end the
        ' single-quoted JavaScript string; the title is inserted as given.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The title doubles as the script key, so if two alerts share a title in one request, only
        ' the first is shown.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)
    End Sub
    ''' <summary>
    ''' ロック表示ラベル表示
    ''' </summary>
    Protected Sub ロック表示(sender As Object, e As EventArgs) Handles _
                KLGET.CheckedChanged, _
                KLNEN.CheckedChanged, _
                KLHEN.CheckedChanged, _
                KLJIS.CheckedChanged, _
                ALLANEX.CheckedChanged, _
                CHKIB.CheckedChanged, _
                ELNORIX.CheckedChanged, _
                TELVENIA.CheckedChanged, _
                CHJIG.CheckedChanged, _
                CHHEN.CheckedChanged

        '国保連
        lbl_KLGET.Text = If(KLGET.Checked = True, "ＯＮ", "")
        ' All ten labels are refreshed whichever checkbox raised the event, so one handler serves
        ' every lock checkbox.
        lbl_KLNEN.Text = If(KLNEN.Checked = True, "ＯＮ", "")
        lbl_KLHEN.Text = If(KLHEN.Checked = True, "ＯＮ", "")
        lbl_KLJIS.Text = If(KLJIS.Checked = True, "ＯＮ", "")
        lbl_ALLANEX.Text = If(ALLANEX.Checked = True, "ＯＮ", "")

        '総括支援
        lbl_CHKIB.Text = If(CHKIB.Checked = True, "ＯＮ", "")
        lbl_ELNORIX.Text = If(ELNORIX.Checked = True, "ＯＮ", "")
        lbl_TELVENIA.Text = If(TELVENIA.Checked = True, "ＯＮ", "")
        lbl_CHJIG.Text = If(CHJIG.Checked = True, "ＯＮ", "")
        lbl_CHHEN.Text = If(CHHEN.Checked = True, "ＯＮ", "")

    End Sub
End Class
