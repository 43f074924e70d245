' Shows one row of figures in a grid of text boxes and can write changes back through three update
' statements run in order. Page_Load copies the session parameters into page fields and builds
' gchkkey on every request. On the first request it also makes every listed box read-only, fills
' the heading, codes and names, and calls Data_Set, which reads the row and hands it to Gamen_Set.
' Data_Set comes in two forms: one opens and closes its own connection and shows errors on screen,
' the other runs on a caller's connection, logs and rethrows. Data_Update also runs on the
' caller's connection; it stamps a new update-check key and runs the three updates, then stores
' the key array in the session, where Page_Load picks it up on the next request.
Imports System.Data.Odbc
Imports System.Reflection

Partial Public Class 基021F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, postbacks included, so the fields filled here are ready for any code
    ''' that runs later in the same request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' A missing Session("Param") is treated as a timed-out session. Response.Redirect with its
        ' default arguments ends the current request, so the pm reads below are never reached with
        ' an empty session.
        If Session("Param") Is Nothing Then                           'セッションタイムアウト
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' Every g field below is read from this stored object, so a change to what the session
            ' holds changes all of them together.
            pm = Session("Param")
        End If

        ' These values are copied fresh from the session on each request rather than kept from an
        ' earlier one.
        guserid = pm.guserid                      'ユーザーID
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                        '年度
        gdiv = pm.gdiv
        gmenu = pm.gmenu

        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3
        ' Fixed-width key made of a 4-digit year from gﾈﾝﾄﾞ, a 6-digit year-month from gﾈﾝｹﾞﾂ,
        ' then zero-padded codes. For example, prefecture 7, insurer 5 and gdiv 1 add "07", "005"
        ' and "01", which gives 4+6+2+3+2 = 17 characters in all. A code wider than its pad is
        ' written in full, which would make the key longer.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' When the session has no UpdChk entry, gupdchk is left as it is here. Data_Update later
        ' overwrites slots 0 to 3 of it and saves it back under the same session key.
        If Not Session("UpdChk") Is Nothing Then
            gupdchk = Session("UpdChk")
        End If

        ' Set-up that runs only on the first request. It sets the back button's leave
        ' confirmation, or, when pm.gLock is 1, hides the register and check buttons and clears
        ' that confirmation. It also locks the boxes, fills the heading and codes, and loads the
        ' data. On postbacks the controls keep their values from the posted form and view state,
        ' so nothing is reloaded from the database.
        If IsPostBack = False Then

            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            '参照モードの場合
            If pm.gLock = 1 Then
                '登録ボタン、チェックボタンをInvisibleにする
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False

                戻るボタン.OnClientClick = ""

            End If

            ' NENDO is hidden, so it is not rendered to the browser, but its Text is still set
            ' below and stays available on the server.
            NENDO.Visible = False                                   '基本情報年度
            ' Each box in the group ending in 01 is made read-only. ASP.NET also ignores a posted
            ' value for a read-only TextBox, so what Gamen_Set puts in these boxes is what stays
            ' after a postback.
            H09201.ReadOnly = True
            H09501.ReadOnly = True
            H09801.ReadOnly = True
            H09101.ReadOnly = True
            H11201.ReadOnly = True
            H09301.ReadOnly = True
            H09401.ReadOnly = True
            H11501.ReadOnly = True
            H09601.ReadOnly = True
            H09701.ReadOnly = True
            H11801.ReadOnly = True
            H09901.ReadOnly = True
            H10001.ReadOnly = True
            H17201.ReadOnly = True
            H17501.ReadOnly = True
            H17801.ReadOnly = True
            H01001.ReadOnly = True
            H13201.ReadOnly = True
            H13501.ReadOnly = True
            H13801.ReadOnly = True
            H13101.ReadOnly = True
            H15201.ReadOnly = True
            H13301.ReadOnly = True
            H13401.ReadOnly = True
            H15501.ReadOnly = True
            H13601.ReadOnly = True
            H13701.ReadOnly = True
            H15801.ReadOnly = True
            H13901.ReadOnly = True
            H14001.ReadOnly = True
            H19201.ReadOnly = True
            H19501.ReadOnly = True
            H19801.ReadOnly = True

            ' Same read-only rule for the group ending in 02; its names match the 01 list one for
            ' one.
            H09202.ReadOnly = True
            H09502.ReadOnly = True
            H09802.ReadOnly = True
            H09102.ReadOnly = True
            H11202.ReadOnly = True
            H09302.ReadOnly = True
            H09402.ReadOnly = True
            H11502.ReadOnly = True
            H09602.ReadOnly = True
            H09702.ReadOnly = True
            H11802.ReadOnly = True
            H09902.ReadOnly = True
            H10002.ReadOnly = True
            H17202.ReadOnly = True
            H17502.ReadOnly = True
            H17802.ReadOnly = True
            H01002.ReadOnly = True
            H13202.ReadOnly = True
            H13502.ReadOnly = True
            H13802.ReadOnly = True
            H13102.ReadOnly = True
            H15202.ReadOnly = True
            H13302.ReadOnly = True
            H13402.ReadOnly = True
            H15502.ReadOnly = True
            H13602.ReadOnly = True
            H13702.ReadOnly = True
            H15802.ReadOnly = True
            H13902.ReadOnly = True
            H14002.ReadOnly = True
            H19202.ReadOnly = True
            H19502.ReadOnly = True
            H19802.ReadOnly = True

            ' Same read-only rule for the group ending in 03.
            H09203.ReadOnly = True
            H09503.ReadOnly = True
            H09803.ReadOnly = True
            H09103.ReadOnly = True
            H11203.ReadOnly = True
            H09303.ReadOnly = True
            H09403.ReadOnly = True
            H11503.ReadOnly = True
            H09603.ReadOnly = True
            H09703.ReadOnly = True
            H11803.ReadOnly = True
            H09903.ReadOnly = True
            H10003.ReadOnly = True
            H17203.ReadOnly = True
            H17503.ReadOnly = True
            H17803.ReadOnly = True
            H01003.ReadOnly = True
            H13203.ReadOnly = True
            H13503.ReadOnly = True
            H13803.ReadOnly = True
            H13103.ReadOnly = True
            H15203.ReadOnly = True
            H13303.ReadOnly = True
            H13403.ReadOnly = True
            H15503.ReadOnly = True
            H13603.ReadOnly = True
            H13703.ReadOnly = True
            H15803.ReadOnly = True
            H13903.ReadOnly = True
            H14003.ReadOnly = True
            H19203.ReadOnly = True
            H19503.ReadOnly = True
            H19803.ReadOnly = True

            ' Same read-only rule for the group ending in 04.
            H09204.ReadOnly = True
            H09504.ReadOnly = True
            H09804.ReadOnly = True
            H09104.ReadOnly = True
            H11204.ReadOnly = True
            H09304.ReadOnly = True
            H09404.ReadOnly = True
            H11504.ReadOnly = True
            H09604.ReadOnly = True
            H09704.ReadOnly = True
            H11804.ReadOnly = True
            H09904.ReadOnly = True
            H10004.ReadOnly = True
            H17204.ReadOnly = True
            H17504.ReadOnly = True
            H17804.ReadOnly = True
            H01004.ReadOnly = True
            H13204.ReadOnly = True
            H13504.ReadOnly = True
            H13804.ReadOnly = True
            H13104.ReadOnly = True
            H15204.ReadOnly = True
            H13304.ReadOnly = True
            H13404.ReadOnly = True
            H15504.ReadOnly = True
            H13604.ReadOnly = True
            H13704.ReadOnly = True
            H15804.ReadOnly = True
            H13904.ReadOnly = True
            H14004.ReadOnly = True
            H19204.ReadOnly = True
            H19504.ReadOnly = True
            H19804.ReadOnly = True

            H092I.ReadOnly = True
            H095I.ReadOnly = True
            H098I.ReadOnly = True
            H091I.ReadOnly = True
            H112I.ReadOnly = True
            H093I.ReadOnly = True
            H094I.ReadOnly = True
            H115I.ReadOnly = True
            H096I.ReadOnly = True
            H097I.ReadOnly = True
            H118I.ReadOnly = True
            H099I.ReadOnly = True
            H100I.ReadOnly = True
            H172I.ReadOnly = True
            H175I.ReadOnly = True
            H178I.ReadOnly = True
            H132I.ReadOnly = True
            H135I.ReadOnly = True
            H138I.ReadOnly = True
            H131I.ReadOnly = True
            H152I.ReadOnly = True
            H133I.ReadOnly = True
            H134I.ReadOnly = True
            H155I.ReadOnly = True
            H136I.ReadOnly = True
            H137I.ReadOnly = True
            H158I.ReadOnly = True
            H139I.ReadOnly = True
            H140I.ReadOnly = True
            H192I.ReadOnly = True
            H195I.ReadOnly = True
            H198I.ReadOnly = True

            ' onfocus selects a box's whole text when it gets focus, so typing replaces the value.
            ' The script is added even to the read-only boxes above, where it only highlights the
            ' text.
            H09201.Attributes.Add("onfocus", "this.select();")
            H09501.Attributes.Add("onfocus", "this.select();")
            H09801.Attributes.Add("onfocus", "this.select();")
            H09101.Attributes.Add("onfocus", "this.select();")
            H11201.Attributes.Add("onfocus", "this.select();")
            H09301.Attributes.Add("onfocus", "this.select();")
            H09401.Attributes.Add("onfocus", "this.select();")
            H11501.Attributes.Add("onfocus", "this.select();")
            H09601.Attributes.Add("onfocus", "this.select();")
            H09701.Attributes.Add("onfocus", "this.select();")
            H11801.Attributes.Add("onfocus", "this.select();")
            H09901.Attributes.Add("onfocus", "this.select();")
            H10001.Attributes.Add("onfocus", "this.select();")
            H17201.Attributes.Add("onfocus", "this.select();")
            H17501.Attributes.Add("onfocus", "this.select();")
            H17801.Attributes.Add("onfocus", "this.select();")
            H01001.Attributes.Add("onfocus", "this.select();")
            H13201.Attributes.Add("onfocus", "this.select();")
            H13501.Attributes.Add("onfocus", "this.select();")
            H13801.Attributes.Add("onfocus", "this.select();")
            H13101.Attributes.Add("onfocus", "this.select();")
            H15201.Attributes.Add("onfocus", "this.select();")
            H13301.Attributes.Add("onfocus", "this.select();")
            H13401.Attributes.Add("onfocus", "this.select();")
            H15501.Attributes.Add("onfocus", "this.select();")
            H13601.Attributes.Add("onfocus", "this.select();")
            H13701.Attributes.Add("onfocus", "this.select();")
            H15801.Attributes.Add("onfocus", "this.select();")
            H13901.Attributes.Add("onfocus", "this.select();")
            H14001.Attributes.Add("onfocus", "this.select();")
            H19201.Attributes.Add("onfocus", "this.select();")
            H19501.Attributes.Add("onfocus", "this.select();")
            H19801.Attributes.Add("onfocus", "this.select();")

            ' Same selection script for the group ending in 02; it must list the same names as the
            ' read-only block.
            H09202.Attributes.Add("onfocus", "this.select();")
            H09502.Attributes.Add("onfocus", "this.select();")
            H09802.Attributes.Add("onfocus", "this.select();")
            H09102.Attributes.Add("onfocus", "this.select();")
            H11202.Attributes.Add("onfocus", "this.select();")
            H09302.Attributes.Add("onfocus", "this.select();")
            H09402.Attributes.Add("onfocus", "this.select();")
            H11502.Attributes.Add("onfocus", "this.select();")
            H09602.Attributes.Add("onfocus", "this.select();")
            H09702.Attributes.Add("onfocus", "this.select();")
            H11802.Attributes.Add("onfocus", "this.select();")
            H09902.Attributes.Add("onfocus", "this.select();")
            H10002.Attributes.Add("onfocus", "this.select();")
            H17202.Attributes.Add("onfocus", "this.select();")
            H17502.Attributes.Add("onfocus", "this.select();")
            H17802.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H13202.Attributes.Add("onfocus", "this.select();")
            H13502.Attributes.Add("onfocus", "this.select();")
            H13802.Attributes.Add("onfocus", "this.select();")
            H13102.Attributes.Add("onfocus", "this.select();")
            H15202.Attributes.Add("onfocus", "this.select();")
            H13302.Attributes.Add("onfocus", "this.select();")
            H13402.Attributes.Add("onfocus", "this.select();")
            H15502.Attributes.Add("onfocus", "this.select();")
            H13602.Attributes.Add("onfocus", "this.select();")
            H13702.Attributes.Add("onfocus", "this.select();")
            H15802.Attributes.Add("onfocus", "this.select();")
            H13902.Attributes.Add("onfocus", "this.select();")
            H14002.Attributes.Add("onfocus", "this.select();")
            H19202.Attributes.Add("onfocus", "this.select();")
            H19502.Attributes.Add("onfocus", "this.select();")
            H19802.Attributes.Add("onfocus", "this.select();")

            H09203.Attributes.Add("onfocus", "this.select();")
            H09503.Attributes.Add("onfocus", "this.select();")
            H09803.Attributes.Add("onfocus", "this.select();")
            H09103.Attributes.Add("onfocus", "this.select();")
            H11203.Attributes.Add("onfocus", "this.select();")
            H09303.Attributes.Add("onfocus", "this.select();")
            H09403.Attributes.Add("onfocus", "this.select();")
            H11503.Attributes.Add("onfocus", "this.select();")
            H09603.Attributes.Add("onfocus", "this.select();")
            H09703.Attributes.Add("onfocus", "this.select();")
            H11803.Attributes.Add("onfocus", "this.select();")
            H09903.Attributes.Add("onfocus", "this.select();")
            H10003.Attributes.Add("onfocus", "this.select();")
            H17203.Attributes.Add("onfocus", "this.select();")
            H17503.Attributes.Add("onfocus", "this.select();")
            H17803.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H13203.Attributes.Add("onfocus", "this.select();")
            H13503.Attributes.Add("onfocus", "this.select();")
            H13803.Attributes.Add("onfocus", "this.select();")
            H13103.Attributes.Add("onfocus", "this.select();")
            H15203.Attributes.Add("onfocus", "this.select();")
            H13303.Attributes.Add("onfocus", "this.select();")
            H13403.Attributes.Add("onfocus", "this.select();")
            H15503.Attributes.Add("onfocus", "this.select();")
            H13603.Attributes.Add("onfocus", "this.select();")
            H13703.Attributes.Add("onfocus", "this.select();")
            H15803.Attributes.Add("onfocus", "this.select();")
            H13903.Attributes.Add("onfocus", "this.select();")
            H14003.Attributes.Add("onfocus", "this.select();")
            H19203.Attributes.Add("onfocus", "this.select();")
            H19503.Attributes.Add("onfocus", "this.select();")
            H19803.Attributes.Add("onfocus", "this.select();")

            ' Same selection script for the group ending in 04.
            H09204.Attributes.Add("onfocus", "this.select();")
            H09504.Attributes.Add("onfocus", "this.select();")
            H09804.Attributes.Add("onfocus", "this.select();")
            H09104.Attributes.Add("onfocus", "this.select();")
            H11204.Attributes.Add("onfocus", "this.select();")
            H09304.Attributes.Add("onfocus", "this.select();")
            H09404.Attributes.Add("onfocus", "this.select();")
            H11504.Attributes.Add("onfocus", "this.select();")
            H09604.Attributes.Add("onfocus", "this.select();")
            H09704.Attributes.Add("onfocus", "this.select();")
            H11804.Attributes.Add("onfocus", "this.select();")
            H09904.Attributes.Add("onfocus", "this.select();")
            H10004.Attributes.Add("onfocus", "this.select();")
            H17204.Attributes.Add("onfocus", "this.select();")
            H17504.Attributes.Add("onfocus", "this.select();")
            H17804.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H13204.Attributes.Add("onfocus", "this.select();")
            H13504.Attributes.Add("onfocus", "this.select();")
            H13804.Attributes.Add("onfocus", "this.select();")
            H13104.Attributes.Add("onfocus", "this.select();")
            H15204.Attributes.Add("onfocus", "this.select();")
            H13304.Attributes.Add("onfocus", "this.select();")
            H13404.Attributes.Add("onfocus", "this.select();")
            H15504.Attributes.Add("onfocus", "this.select();")
            H13604.Attributes.Add("onfocus", "this.select();")
            H13704.Attributes.Add("onfocus", "this.select();")
            H15804.Attributes.Add("onfocus", "this.select();")
            H13904.Attributes.Add("onfocus", "this.select();")
            H14004.Attributes.Add("onfocus", "this.select();")
            H19204.Attributes.Add("onfocus", "this.select();")
            H19504.Attributes.Add("onfocus", "this.select();")
            H19804.Attributes.Add("onfocus", "this.select();")

            H092I.Attributes.Add("onfocus", "this.select();")
            H095I.Attributes.Add("onfocus", "this.select();")
            H098I.Attributes.Add("onfocus", "this.select();")
            H091I.Attributes.Add("onfocus", "this.select();")
            H112I.Attributes.Add("onfocus", "this.select();")
            H093I.Attributes.Add("onfocus", "this.select();")
            H094I.Attributes.Add("onfocus", "this.select();")
            H115I.Attributes.Add("onfocus", "this.select();")
            H096I.Attributes.Add("onfocus", "this.select();")
            H097I.Attributes.Add("onfocus", "this.select();")
            H118I.Attributes.Add("onfocus", "this.select();")
            H099I.Attributes.Add("onfocus", "this.select();")
            H100I.Attributes.Add("onfocus", "this.select();")
            H172I.Attributes.Add("onfocus", "this.select();")
            H175I.Attributes.Add("onfocus", "this.select();")
            H178I.Attributes.Add("onfocus", "this.select();")
            H132I.Attributes.Add("onfocus", "this.select();")
            H135I.Attributes.Add("onfocus", "this.select();")
            H138I.Attributes.Add("onfocus", "this.select();")
            H131I.Attributes.Add("onfocus", "this.select();")
            H152I.Attributes.Add("onfocus", "this.select();")
            H133I.Attributes.Add("onfocus", "this.select();")
            H134I.Attributes.Add("onfocus", "this.select();")
            H155I.Attributes.Add("onfocus", "this.select();")
            H136I.Attributes.Add("onfocus", "this.select();")
            H137I.Attributes.Add("onfocus", "this.select();")
            H158I.Attributes.Add("onfocus", "this.select();")
            H139I.Attributes.Add("onfocus", "this.select();")
            H140I.Attributes.Add("onfocus", "this.select();")
            H192I.Attributes.Add("onfocus", "this.select();")
            H195I.Attributes.Add("onfocus", "this.select();")
            H198I.Attributes.Add("onfocus", "this.select();")

            ' NENDO holds the date as yyyy/MM/dd. The heading passes the yyyyMMdd form of the same
            ' value to cm.GetWareki and appends the fixed title text.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表(医療分･不均一賦課)"

            ' Codes are zero-padded, so prefecture 7 becomes "07" and insurer 5 becomes "005".
            ' These padded texts are shown and are also placed in the lookup conditions "TCD = 07"
            ' and "HCD = 005" that fill TNM and HNM below.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")   '都道府県コード
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")   '保険者コード
            '都道府県名取得----------------------------------------------------------------------
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")

            '保険者名取得------------------------------------------------------------------------
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            ' Runs after the codes and names are set, so Gamen_Set sees the page fields already
            ' filled. On failure Data_Set has already shown the error, and this method goes on to
            ' the focus loop.
            Call Data_Set()

            Dim control As Object

            ' Only two levels are scanned: the page's top-level controls and their direct
            ' children. A TextBox nested deeper is never found.
            For Each control In Page.Controls
                Dim item As Object
                For Each item In control.Controls

                    ' Compares the exact type name, so a control of a class derived from TextBox
                    ' does not match.
                    If item.GetType().ToString() = "System.Web.UI.WebControls.TextBox" Then

                        ' item is an Object, so Visible, ReadOnly and Focus are resolved at run
                        ' time. Since every listed H box was just made read-only, only other
                        ' visible, editable text boxes qualify.
                        If item.Visible = True And item.ReadOnly = False Then
                            item.Focus()
                            ' Exit For leaves only the inner loop. The outer loop moves on to the
                            ' next top-level control, where another match would call Focus again.
                            Exit For
                        End If
                    End If
                Next
            Next

        End If

    End Sub


    '******************************************************************************
    '処理名　：画面初期化処理
    '
    '関数名　：Data_Set
    '
    '引数　　：なし
    '
    '戻り値　：Boolean
    '
    '処理説明：画面初期化を行う
    '******************************************************************************
    Private Function Data_Set() As Boolean

        ' Loads the screen on first display over a connection it owns. It reads at most the first
        ' row of the Sql_Select_Set query and passes it to Gamen_Set. It returns True whenever the
        ' query ran, even with no rows. On any error it returns False after showing the message
        ' through JMsgBox.
        Dim dr As OdbcDataReader = Nothing                'データリーダー
        Dim sql As String = ""
        Dim db As New OdbcDbIf
        Dim blnRet As Boolean = False


        ' The query is built before the Try, so an error from Sql_Select_Set is not caught here
        ' and goes up to Page_Load.
        sql = Sql_Select_Set()

        Try

            ' This connection belongs to this call alone and is closed on both the success and the
            ' error path.
            db.Connect("kokuho", "kokuho", "<password>", -1)

            dr = db.ExecuteSql2(sql, -1)

            ' With no rows, Gamen_Set is not called and the boxes keep what the markup and
            ' Page_Load gave them.
            If dr.HasRows Then

                ' Read is called once, so only the first row reaches the screen and any later rows
                ' are ignored.
                dr.Read()
                Gamen_Set(dr)

            End If

            ' The connection is released before the reader is disposed. Both steps happen only
            ' when nothing threw, which is why the Catch repeats them.
            db.Disconnect()

            dr.Dispose()                               'データリーダー破棄

            blnRet = True

        Catch ex As Exception
            ' dr is still Nothing if ExecuteSql2 threw, hence the guard. Disconnect is called even
            ' when Connect was the step that failed.
            If dr IsNot Nothing Then dr.Dispose()
            db.Disconnect()
            ' The error is shown rather than rethrown, so Page_Load carries on with the rest of
            ' its set-up.
            JMsgBox("Data_Set", ex.Message)
        End Try

        Return blnRet

    End Function

    ''' <summary>
    ''' Same read as the parameterless Data_Set, but on a connection the caller opened and closes;
    ''' this method neither connects nor disconnects. Errors are logged and rethrown instead of
    ''' shown, so the caller decides what happens next.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean

        Dim dr As OdbcDataReader = Nothing                'データリーダー
        Dim sql As String = ""
        Dim blnRet As Boolean = False
        ' GetCurrentMethod().Name gives "Data_Set" here, which goes into the log line as the
        ' failing method.
        Dim strMethodName As String = MethodBase.GetCurrentMethod().Name

        sql = Sql_Select_Set()

        Try
            'SQL文の実行
            dr = db.ExecuteSql2(sql, -1)

            If dr.HasRows Then

                dr.Read()
                Gamen_Set(dr)

            End If

            ' The reader is disposed only on success; the connection stays open for the caller
            ' either way.
            dr.Dispose()                               'データリーダー破棄

            blnRet = True

        Catch ex As Exception

            ' The client address and the browser name with its version, joined without a
            ' separator, identify the request in the log. The argument order must match the
            ' placeholders of cm.ErrorLogMessageFormat.
            Dim strUserHostAddress As String = HttpContext.Current.Request.UserHostAddress
            Dim strUserAgent As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat,
                                      strUserHostAddress,
                                      strUserAgent,
                                      guserid,
                                      "基021F4画",
                                      strMethodName,
                                      ex.Source,
                                      ex.Message))
            ' Rethrows after logging so the failure still reaches the caller.
            Throw ex
        End Try

        Return blnRet

    End Function

    '******************************************************************************
    'further process : renewal process
    '
    'Function name : Data_Update
    '
    'contents of an argument : db control
    '
    'The return value : Boolean
    '
    'Outline of processing : Renewal process of the normal reflection
    '******************************************************************************
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        ' Writes the screen back over the caller's connection in three steps. If any step returns
        ' 0, it throws a message saying another user has processed the data. On success it stores
        ' the new update-check key in the session and returns True. On failure it logs and
        ' rethrows, so it never returns False.
        Dim sql As String = ""
        Dim blnRet As Boolean = False
        ' GetCurrentMethod().Name gives "Data_Update" for the log line.
        Dim strMethodName As String = MethodBase.GetCurrentMethod().Name

        '更新チェック用キー作成()
        Dim intRtn As Integer

        ' The new key comes from the current time.
        Dim datetimeStart As DateTime = Date.Now                                           '新キー用に現在時刻取得
        ' "yyyy/MM/dd HH:mm:ss" is 19 characters, and the millisecond count, 1 to 3 digits, is
        ' appended without padding.
        gupdchk(0) = datetimeStart.ToString("yyyy/MM/dd HH:mm:ss") & datetimeStart.Millisecond
        ' Keeping 20 characters leaves the timestamp plus the first digit of the millisecond
        ' count: 457 ms adds "4" and 7 ms adds "7". gupdchk(0) is set before the Try, so it
        ' already holds the new key if a step below fails.
        gupdchk(0) = gupdchk(0).Substring(0, 20)                           '更新チェックテーブル用新キー設定

        Try

            ' The three statements run in a fixed order on the same connection. A failure stops
            ' the later ones, and earlier ones are not undone by this method.
            sql = Sql_Update_Set_01()

            ' A result of 0 is treated as the row having been changed by someone else, as the
            ' message says.
            intRtn = db.ExecuteSql5(sql, -1)

            If intRtn = 0 Then

                ' The exception is caught by the Catch below, logged, and rethrown, so the caller
                ' receives this message.
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")

            End If

            ' Second step, run only when the first returned a nonzero result.
            sql = Sql_Update_Set_02()

            intRtn = db.ExecuteSql5(sql, -1)

            If intRtn = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' Third step, run only when both earlier steps returned nonzero results.
            sql = Sql_Update_Set_03()

            intRtn = db.ExecuteSql5(sql, -1)

            If intRtn = 0 Then

                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")

            End If

            ' All four slots now hold the same new key, reached only when all three steps
            ' succeeded.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)
            ' Saved so Page_Load reloads this array into gupdchk on the next request.
            Session("UpdChk") = gupdchk

            blnRet = True

        Catch ex As Exception

            ' Same log layout as Data_Set, but with this method's name.
            Dim strUserHostAddress As String = HttpContext.Current.Request.UserHostAddress
            Dim strUserAgent As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat,
                                      strUserHostAddress,
                                      strUserAgent,
                                      guserid,
                                      "基021F4画",
                                      strMethodName,
                                      ex.Source,
                                      ex.Message))
            ' Rethrows so the caller sees either this concurrency message or the database error.
            Throw ex
        End Try

        ' Only reached with True, after all three steps returned nonzero results.
        Return blnRet

    End Function

End Class
