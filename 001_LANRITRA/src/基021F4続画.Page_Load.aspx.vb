' Serves a data-entry screen that on every request reads the "Param" session object into page
' fields. On the first request it also locks and prepares a fixed grid of text boxes, fills the
' heading and name labels, and loads one database row into the controls. Control runs Page_Load,
' then Data_Set, then Sql_Select_Set and Gamen_Set, so every field set in Page_Load is in place
' before any query text is built. The Data_Set overload that takes a connection, and Data_Update,
' work on a connection the caller owns, and they report failure by logging and rethrowing.
' Data_Update stamps gupdchk, runs three update statements in a fixed order that must each change
' at least one row, and then stores gupdchk in Session("UpdChk"), which Page_Load reads back on
' the next request.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基021F4続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, including postbacks, so the field copying and gchkkey building happen
    ''' each time; only the block guarded by IsPostBack is limited to the first display.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'セッションが無効の場合ログイン画面に遷移
        If Session("Param") Is Nothing Then
            ' Response.Redirect with only a URL ends the current response, so the lines below
            ' never run with pm unset when the session has expired.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If

        ' The copy runs on postbacks too, so later handlers see the values from the current
        ' session and not only those from the first load.
        guserid = pm.guserid                         ' ﾛｸ゙ｲﾝIDをｾｯﾄ
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ      ' 画面引継ぎデータを変数にｾｯﾄ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ          ' 画面引継ぎデータを変数にｾｯﾄ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                          ' 画面引継ぎデータを変数にｾｯﾄ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                            ' 画面引継ぎデータを変数にｾｯﾄ
        gdiv = pm.gdiv                               ' 画面引継ぎデータを変数にｾｯﾄ
        gmenu = pm.gmenu                             ' 画面引継ぎデータを変数にｾｯﾄ
        gikbn1 = pm.gikbn1                           ' 画面引継ぎデータを変数にｾｯﾄ
        gikbn2 = pm.gikbn2                           ' 画面引継ぎデータを変数にｾｯﾄ
        gikbn3 = pm.gikbn3                           ' 画面引継ぎデータを変数にｾｯﾄ
        gskbn1 = pm.gskbn1                           ' 画面引継ぎデータを変数にｾｯﾄ
        gskbn2 = pm.gskbn2                           ' 画面引継ぎデータを変数にｾｯﾄ
        gskbn3 = pm.gskbn3                           ' 画面引継ぎデータを変数にｾｯﾄ
        ' The key joins five fixed-width pieces: four digits of the gﾈﾝﾄﾞ year, six digits of year
        ' and month from gﾈﾝｹﾞﾂ, then codes padded to 2, 3 and 2 digits. For example, code 7, code
        ' 5 and gdiv 1 give "07", "005" and "01", for 17 characters in all; "d" formats pad but
        ' never cut, so a wider code makes the key longer.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' gupdchk is only replaced when an earlier Data_Update has stored it; on a first visit it
        ' keeps its declared value.
        If Session("UpdChk") IsNot Nothing Then         ' 更新チェック 
            gupdchk = Session("UpdChk")
        End If

        ' Control setup happens only on the first display; the ReadOnly flags, attributes and
        ' label texts set here are carried to postbacks by view state and are not rebuilt.
        If IsPostBack = False Then
            戻るボタン.OnClientClick = ("return confirm('データの登録がされていません。よろしいですか？');")

            ' A gLock of exactly 1 makes the screen view-only: it hides both action buttons and
            ' clears the confirm prompt, so leaving asks nothing because nothing can be
            ' registered. Any other value leaves the confirm set just above.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ("")
            End If

            ' NENDO still receives the date text below and keeps it on the server side; it is only
            ' kept from being shown.
            NENDO.Visible = False

            ' 読み取り専用設定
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

            ' GotFocus設定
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

            ' Same focus handler for the 02 column of field codes.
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

            ' Same focus handler for the 03 column of field codes.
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

            ' Same focus handler for the 04 column of field codes.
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

            ' Same focus handler for the 32 "I" boxes; as in the ReadOnly block, H010 has no "I"
            ' box here.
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

            ' The full date is kept in the hidden NENDO box, while the heading below shows only
            ' the GetWareki form of the same date followed by the fixed title text.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(医療分･不均一賦課)"

            ' The codes are padded to 2 and 3 digits, so code 7 shows as "07"; the padded text is
            ' then used as is in the lookup conditions below.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The condition is built by joining the column name with the label text, so it depends
            ' on TCD and HCD having been filled on the two lines above.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            ' Must come after the labels and header fields are set; its Boolean result is not
            ' checked here, because this overload reports its own errors to the user.
            Data_Set()

            Dim cont As Object
            Dim ctl As Object

            ' Goes only two levels deep: top-level page controls and their direct children. Exit
            ' For leaves only the inner loop, so each top-level container can call Focus once, and
            ' the last Focus call made takes effect. Every H box was made ReadOnly above, so those
            ' are always passed over here.
            For Each cont In Page.Controls
                For Each ctl In cont.Controls
                    If ctl.GetType.ToString = "System.Web.UI.WebControls.TextBox" Then
                        If ctl.Visible = True And ctl.ReadOnly = False Then
                            ctl.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Standalone loader for the first display: it opens and closes its own connection, copies at
    ''' most the first row into the screen and shows errors in a message box instead of throwing. It
    ''' returns True whenever the query ran, even when no row came back, and False only after an
    ''' exception.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim sql_text As String = ""
        Dim ocn As New OdbcDbIf
        Dim sel_flg As Boolean = False

        ' The SQL text is built before the connection opens, so an error while building it escapes
        ' the Try and is not shown through JMsgBox.
        sql_text = Sql_Select_Set()

        Try
            ocn.Connect("kokuho", "kokuho", "kokuho", -1)
            dr = ocn.ExecuteSql2(sql_text, -1)

            ' With no matching row, Gamen_Set is skipped and the controls keep whatever they held
            ' before.
            If dr.HasRows Then
                dr.Read()
                Gamen_Set(dr)
            End If

            ' The connection is closed before the reader is disposed.
            ocn.Disconnect()
            dr.Dispose()
            sel_flg = True

        Catch ex As Exception
            ' dr is still Nothing if the failure came from Connect or ExecuteSql2, so the check
            ' avoids disposing a reader that was never made.
            If dr IsNot Nothing Then dr.Dispose()
            ocn.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try

        Return sel_flg

    End Function

    ''' <summary>
    ''' Variant for callers that already hold an open connection: it neither connects nor
    ''' disconnects, so the caller decides when the connection ends. It reads the same single row as
    ''' the overload above.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim sql_text As String = ""
        Dim sel_flg As Boolean = False
        ' Reflection gives "Data_Set" here, so the log entry names this method without a
        ' hard-coded string.
        Dim Ctlname As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        sql_text = Sql_Select_Set()

        Try
            dr = db.ExecuteSql2(sql_text, -1)
            If dr.HasRows Then
                dr.Read()
                Gamen_Set(dr)
            End If

            ' The reader is disposed only on success; on the error path it is left to the caller's
            ' handling of the connection.
            dr.Dispose()
            sel_flg = True

        Catch ex As Exception
            ' The log line records client address, browser name with version, the user from the
            ' session, the page name and the method name, in the order given by
            ' ErrorLogMessageFormat.
            Dim UserHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, UserHostAddress, browser, guserid, "基021F4続画", Ctlname, ex.Source, ex.Message))
            ' Rethrowing, after logging, lets the caller that owns the connection decide what to
            ' do with it, so this method never returns False.
            Throw ex
        End Try

        Return sel_flg

    End Function

    ''' <summary>
    ''' Writes the screen back with three statements on the caller's connection. A statement that
    ''' changes zero rows counts as a lost race with another user and stops the method with an
    ''' exception. On success the new stamp is copied into every gupdchk slot and stored in the
    ''' session.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim sql_text As String = ""
        Dim upd_flg As Boolean = False
        Dim Ctlname As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        Dim nowDate As Date = System.DateTime.Now                 ' 現在時刻（更新チェック用）
        ' The pattern gives 19 characters and Millisecond is added without padding, so the string
        ' is always at least 20 long and the cut below is safe. For example, millisecond 456
        ' appends "456" and the cut keeps only "4"; millisecond 7 keeps "7".
        gupdchk(0) = nowDate.ToString("yyyy/MM/dd HH:mm:ss") & nowDate.Millisecond ' 更新チェック情報作成（０番目）
        ' Slot 0 is set before any statement text is built and before the Try, so it has already
        ' changed even when an update then fails.
        gupdchk(0) = gupdchk(0).Substring(0, 20)               ' 更新チェック情報作成（０番目）

        Try
            ' The three statements run in this order and each must report a changed row; if one
            ' fails, the statements before it have already been sent on the caller's connection.
            sql_text = Sql_Update_Set_01()

            ' A zero row count stops the method here with a message asking the user to go back to
            ' the menu; the Catch below logs it and passes it on.
            If db.ExecuteSql5(sql_text, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If


            sql_text = Sql_Update_Set_02()

            ' Same zero-row check for the second statement.
            If db.ExecuteSql5(sql_text, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            sql_text = Sql_Update_Set_03()

            ' Same zero-row check for the third statement.
            If db.ExecuteSql5(sql_text, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If


            ' Slots 1 to 3 get the same stamp as slot 0 only after all three statements have
            ' succeeded.
            gupdchk(1) = gupdchk(0)                                     ' 更新チェック情報作成（１番目）
            gupdchk(2) = gupdchk(0)                                     ' 更新チェック情報作成（２番目）
            gupdchk(3) = gupdchk(0)                                     ' 更新チェック情報作成（３番目）
            ' Storing the array here is what lets Page_Load pick up the new stamps at its UpdChk
            ' check on the next request.
            Session("UpdChk") = gupdchk                              ' 更新チェック情報をセッションに登録

            upd_flg = True

        Catch ex As Exception
            ' Logs in the same format as Data_Set, including the zero-row exceptions thrown above,
            ' then rethrows, so the caller sees every failure and upd_flg is only ever returned as
            ' True.
            Dim UserHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, UserHostAddress, browser, guserid, "基021F4続画", Ctlname, ex.Source, ex.Message))
            Throw ex
        End Try

        Return upd_flg
    End Function

End Class
