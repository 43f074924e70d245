' Code-behind for a read-only calculation sheet screen. On every request it copies the session
' parameter structure into page-level fields and builds a key from the year, month and codes. On
' the first request only, it locks and sets up the many numeric text boxes, fills the headings and
' loads one database row into the screen. The two Data_Set overloads differ in connection
' ownership: the parameterless one opens and closes its own connection and shows errors as a
' message, while the other uses the caller's connection, logs and rethrows. Data_Update stamps the
' lock array, runs the update and stores the array back into session.
Imports System.Data.Odbc

Partial Public Class 基025F2画
    Inherits System.Web.UI.Page

    '''<summary>
    '''Label375 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents Label375 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''登録ボタン コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 登録ボタン As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''仕様ボタン コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 仕様ボタン As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''戻るボタン コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '''</remarks>
    Protected WithEvents 戻るボタン As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Runs on every request. The parameter fields are filled again each time because page fields
    ''' do not survive between requests. Control setup and the data load run only on the first,
    ''' non-postback request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' With no "Param" entry in session, the user is sent to the login page in timeout mode.
        ' Response.Redirect(url) ends the response, so the cast below is never reached with a
        ' missing entry.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            'ﾊﾟﾗﾒｰﾀ情報
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        'ﾊﾟﾗﾒｰﾀ
        guserid = pm.guserid   ''ﾕｰｻﾞｰID
        ' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ are formatted with "d2"/"d3" and "00"/"000" below, so
        ' they must be integer types. gﾈﾝｹﾞﾂ and gﾈﾝﾄﾞ are formatted with date patterns.
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv      ''入力区分
        gmenu = pm.gmenu    ''表示するメニュー
        gikbn1 = pm.gikbn1  ''入力区分[1]
        gikbn2 = pm.gikbn2  ''入力区分[2]
        gikbn3 = pm.gikbn3  ''入力区分[3]
        gskbn1 = pm.gskbn1  ''処理区分[1]
        gskbn2 = pm.gskbn2  ''処理区分[2]
        gskbn3 = pm.gskbn3  ''処理区分[3]

        ' The key is the four-digit year of gﾈﾝﾄﾞ, then year and month of gﾈﾝｹﾞﾂ (6 characters),
        ' then the prefecture code padded to 2, the insurer code padded to 3 and gdiv padded to 2.
        ' That gives 17 characters; for example, codes 7, 12 and 3 end the key with "0701203". "d"
        ' formats pad but never cut, so a code wider than its pad makes the key longer.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' 排他用   20130531
        If Not Session("UpdChk") Is Nothing Then
            ' The array is replaced only when the session holds one. Data_Update reads and writes
            ' elements 0 and 1 of it.
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' Read-only flags, onfocus attributes and text values set in this block are kept in view
        ' state, so postbacks do not repeat the setup or the database read.
        If Not IsPostBack Then

            '戻るボタンクリック時の警告ﾒｯｾｰｼﾞを表示
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ' When gLock is 1 nothing can be saved. The register button is hidden, and the back
            ' button's confirm is cleared so leaving gives no unsaved-data warning.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            ' NENDO is not rendered, but its Text (set further down) stays on the server in view
            ' state.
            NENDO.Visible = False
            ' Every listed box is server-side read-only. An ASP.NET TextBox with ReadOnly set does
            ' not take its posted value, so these boxes keep what Gamen_Set put in them. A box
            ' added to the screen must also be added to the onfocus list below; the two lists
            ' follow the same order.
            A014.ReadOnly = True
            A015.ReadOnly = True
            A016.ReadOnly = True
            A024.ReadOnly = True
            A025.ReadOnly = True
            A026.ReadOnly = True
            A284.ReadOnly = True
            A285.ReadOnly = True
            A286.ReadOnly = True
            A411.ReadOnly = True
            A412.ReadOnly = True
            A413.ReadOnly = True
            A164.ReadOnly = True
            A165.ReadOnly = True
            A166.ReadOnly = True
            A174.ReadOnly = True
            A175.ReadOnly = True
            A176.ReadOnly = True
            A294.ReadOnly = True
            A295.ReadOnly = True
            A296.ReadOnly = True
            A034.ReadOnly = True
            A035.ReadOnly = True
            A036.ReadOnly = True
            A044.ReadOnly = True
            A045.ReadOnly = True
            A046.ReadOnly = True
            A421.ReadOnly = True
            A422.ReadOnly = True
            A423.ReadOnly = True
            A184.ReadOnly = True
            A185.ReadOnly = True
            A186.ReadOnly = True
            A194.ReadOnly = True
            A195.ReadOnly = True
            A196.ReadOnly = True
            A431.ReadOnly = True
            A432.ReadOnly = True
            A433.ReadOnly = True
            A054.ReadOnly = True
            A056.ReadOnly = True
            A114.ReadOnly = True
            A115.ReadOnly = True
            A116.ReadOnly = True
            A124.ReadOnly = True
            A125.ReadOnly = True
            A126.ReadOnly = True
            A304.ReadOnly = True
            A305.ReadOnly = True
            A306.ReadOnly = True
            A441.ReadOnly = True
            A442.ReadOnly = True
            A443.ReadOnly = True
            A204.ReadOnly = True
            A205.ReadOnly = True
            A206.ReadOnly = True
            A214.ReadOnly = True
            A215.ReadOnly = True
            A216.ReadOnly = True
            A314.ReadOnly = True
            A315.ReadOnly = True
            A316.ReadOnly = True
            A134.ReadOnly = True
            A135.ReadOnly = True
            A136.ReadOnly = True
            A144.ReadOnly = True
            A145.ReadOnly = True
            A146.ReadOnly = True
            A451.ReadOnly = True
            A452.ReadOnly = True
            A453.ReadOnly = True
            A224.ReadOnly = True
            A225.ReadOnly = True
            A226.ReadOnly = True
            A234.ReadOnly = True
            A235.ReadOnly = True
            A236.ReadOnly = True
            A461.ReadOnly = True
            A462.ReadOnly = True
            A463.ReadOnly = True
            A154.ReadOnly = True
            A156.ReadOnly = True
            A064.ReadOnly = True
            A065.ReadOnly = True
            A066.ReadOnly = True
            A074.ReadOnly = True
            A075.ReadOnly = True
            A076.ReadOnly = True
            A324.ReadOnly = True
            A325.ReadOnly = True
            A326.ReadOnly = True
            A471.ReadOnly = True
            A472.ReadOnly = True
            A473.ReadOnly = True
            A244.ReadOnly = True
            A245.ReadOnly = True
            A246.ReadOnly = True
            A254.ReadOnly = True
            A255.ReadOnly = True
            A256.ReadOnly = True
            A334.ReadOnly = True
            A335.ReadOnly = True
            A336.ReadOnly = True
            A084.ReadOnly = True
            A085.ReadOnly = True
            A086.ReadOnly = True
            A094.ReadOnly = True
            A095.ReadOnly = True
            A096.ReadOnly = True
            A481.ReadOnly = True
            A482.ReadOnly = True
            A483.ReadOnly = True
            A264.ReadOnly = True
            A265.ReadOnly = True
            A266.ReadOnly = True
            A274.ReadOnly = True
            A275.ReadOnly = True
            A276.ReadOnly = True
            A491.ReadOnly = True
            A492.ReadOnly = True
            A493.ReadOnly = True
            A104.ReadOnly = True
            A106.ReadOnly = True
            A344.ReadOnly = True
            A345.ReadOnly = True
            A346.ReadOnly = True
            A354.ReadOnly = True
            A355.ReadOnly = True
            A356.ReadOnly = True
            A364.ReadOnly = True
            A365.ReadOnly = True
            A366.ReadOnly = True
            A501.ReadOnly = True
            A502.ReadOnly = True
            A503.ReadOnly = True
            A374.ReadOnly = True
            A375.ReadOnly = True
            A376.ReadOnly = True
            A384.ReadOnly = True
            A385.ReadOnly = True
            A386.ReadOnly = True
            A394.ReadOnly = True
            A395.ReadOnly = True
            A396.ReadOnly = True
            A404.ReadOnly = True
            A405.ReadOnly = True
            A406.ReadOnly = True
            A414.ReadOnly = True
            A415.ReadOnly = True
            A416.ReadOnly = True
            A511.ReadOnly = True
            A512.ReadOnly = True
            A513.ReadOnly = True
            A424.ReadOnly = True
            A425.ReadOnly = True
            A426.ReadOnly = True
            A434.ReadOnly = True
            A435.ReadOnly = True
            A436.ReadOnly = True
            A521.ReadOnly = True
            A522.ReadOnly = True
            A523.ReadOnly = True
            A444.ReadOnly = True
            A446.ReadOnly = True

            ' Selecting the text on focus lets the user highlight a whole value in one click, even
            ' though the box cannot be edited.
            A014.Attributes.Add("onfocus", "this.select();")
            A015.Attributes.Add("onfocus", "this.select();")
            A016.Attributes.Add("onfocus", "this.select();")
            A024.Attributes.Add("onfocus", "this.select();")
            A025.Attributes.Add("onfocus", "this.select();")
            A026.Attributes.Add("onfocus", "this.select();")
            A284.Attributes.Add("onfocus", "this.select();")
            A285.Attributes.Add("onfocus", "this.select();")
            A286.Attributes.Add("onfocus", "this.select();")
            A411.Attributes.Add("onfocus", "this.select();")
            A412.Attributes.Add("onfocus", "this.select();")
            A413.Attributes.Add("onfocus", "this.select();")
            A164.Attributes.Add("onfocus", "this.select();")
            A165.Attributes.Add("onfocus", "this.select();")
            A166.Attributes.Add("onfocus", "this.select();")
            A174.Attributes.Add("onfocus", "this.select();")
            A175.Attributes.Add("onfocus", "this.select();")
            A176.Attributes.Add("onfocus", "this.select();")
            A294.Attributes.Add("onfocus", "this.select();")
            A295.Attributes.Add("onfocus", "this.select();")
            A296.Attributes.Add("onfocus", "this.select();")
            A034.Attributes.Add("onfocus", "this.select();")
            A035.Attributes.Add("onfocus", "this.select();")
            A036.Attributes.Add("onfocus", "this.select();")
            A044.Attributes.Add("onfocus", "this.select();")
            A045.Attributes.Add("onfocus", "this.select();")
            A046.Attributes.Add("onfocus", "this.select();")
            A421.Attributes.Add("onfocus", "this.select();")
            A422.Attributes.Add("onfocus", "this.select();")
            A423.Attributes.Add("onfocus", "this.select();")
            A184.Attributes.Add("onfocus", "this.select();")
            A185.Attributes.Add("onfocus", "this.select();")
            A186.Attributes.Add("onfocus", "this.select();")
            A194.Attributes.Add("onfocus", "this.select();")
            A195.Attributes.Add("onfocus", "this.select();")
            A196.Attributes.Add("onfocus", "this.select();")
            A431.Attributes.Add("onfocus", "this.select();")
            A432.Attributes.Add("onfocus", "this.select();")
            A433.Attributes.Add("onfocus", "this.select();")
            A054.Attributes.Add("onfocus", "this.select();")
            A056.Attributes.Add("onfocus", "this.select();")
            A114.Attributes.Add("onfocus", "this.select();")
            A115.Attributes.Add("onfocus", "this.select();")
            A116.Attributes.Add("onfocus", "this.select();")
            A124.Attributes.Add("onfocus", "this.select();")
            A125.Attributes.Add("onfocus", "this.select();")
            A126.Attributes.Add("onfocus", "this.select();")
            A304.Attributes.Add("onfocus", "this.select();")
            A305.Attributes.Add("onfocus", "this.select();")
            A306.Attributes.Add("onfocus", "this.select();")
            A441.Attributes.Add("onfocus", "this.select();")
            A442.Attributes.Add("onfocus", "this.select();")
            A443.Attributes.Add("onfocus", "this.select();")
            A204.Attributes.Add("onfocus", "this.select();")
            A205.Attributes.Add("onfocus", "this.select();")
            A206.Attributes.Add("onfocus", "this.select();")
            A214.Attributes.Add("onfocus", "this.select();")
            A215.Attributes.Add("onfocus", "this.select();")
            A216.Attributes.Add("onfocus", "this.select();")
            A314.Attributes.Add("onfocus", "this.select();")
            A315.Attributes.Add("onfocus", "this.select();")
            A316.Attributes.Add("onfocus", "this.select();")
            A134.Attributes.Add("onfocus", "this.select();")
            A135.Attributes.Add("onfocus", "this.select();")
            A136.Attributes.Add("onfocus", "this.select();")
            A144.Attributes.Add("onfocus", "this.select();")
            A145.Attributes.Add("onfocus", "this.select();")
            A146.Attributes.Add("onfocus", "this.select();")
            A451.Attributes.Add("onfocus", "this.select();")
            A452.Attributes.Add("onfocus", "this.select();")
            A453.Attributes.Add("onfocus", "this.select();")
            A224.Attributes.Add("onfocus", "this.select();")
            A225.Attributes.Add("onfocus", "this.select();")
            A226.Attributes.Add("onfocus", "this.select();")
            A234.Attributes.Add("onfocus", "this.select();")
            A235.Attributes.Add("onfocus", "this.select();")
            A236.Attributes.Add("onfocus", "this.select();")
            A461.Attributes.Add("onfocus", "this.select();")
            A462.Attributes.Add("onfocus", "this.select();")
            A463.Attributes.Add("onfocus", "this.select();")
            A154.Attributes.Add("onfocus", "this.select();")
            A156.Attributes.Add("onfocus", "this.select();")
            A064.Attributes.Add("onfocus", "this.select();")
            A065.Attributes.Add("onfocus", "this.select();")
            A066.Attributes.Add("onfocus", "this.select();")
            A074.Attributes.Add("onfocus", "this.select();")
            A075.Attributes.Add("onfocus", "this.select();")
            A076.Attributes.Add("onfocus", "this.select();")
            A324.Attributes.Add("onfocus", "this.select();")
            A325.Attributes.Add("onfocus", "this.select();")
            A326.Attributes.Add("onfocus", "this.select();")
            A471.Attributes.Add("onfocus", "this.select();")
            A472.Attributes.Add("onfocus", "this.select();")
            A473.Attributes.Add("onfocus", "this.select();")
            A244.Attributes.Add("onfocus", "this.select();")
            A245.Attributes.Add("onfocus", "this.select();")
            A246.Attributes.Add("onfocus", "this.select();")
            A254.Attributes.Add("onfocus", "this.select();")
            A255.Attributes.Add("onfocus", "this.select();")
            A256.Attributes.Add("onfocus", "this.select();")
            A334.Attributes.Add("onfocus", "this.select();")
            A335.Attributes.Add("onfocus", "this.select();")
            A336.Attributes.Add("onfocus", "this.select();")
            A084.Attributes.Add("onfocus", "this.select();")
            A085.Attributes.Add("onfocus", "this.select();")
            A086.Attributes.Add("onfocus", "this.select();")
            A094.Attributes.Add("onfocus", "this.select();")
            A095.Attributes.Add("onfocus", "this.select();")
            A096.Attributes.Add("onfocus", "this.select();")
            A481.Attributes.Add("onfocus", "this.select();")
            A482.Attributes.Add("onfocus", "this.select();")
            A483.Attributes.Add("onfocus", "this.select();")
            A264.Attributes.Add("onfocus", "this.select();")
            A265.Attributes.Add("onfocus", "this.select();")
            A266.Attributes.Add("onfocus", "this.select();")
            A274.Attributes.Add("onfocus", "this.select();")
            A275.Attributes.Add("onfocus", "this.select();")
            A276.Attributes.Add("onfocus", "this.select();")
            A491.Attributes.Add("onfocus", "this.select();")
            A492.Attributes.Add("onfocus", "this.select();")
            A493.Attributes.Add("onfocus", "this.select();")
            A104.Attributes.Add("onfocus", "this.select();")
            A106.Attributes.Add("onfocus", "this.select();")
            A344.Attributes.Add("onfocus", "this.select();")
            A345.Attributes.Add("onfocus", "this.select();")
            A346.Attributes.Add("onfocus", "this.select();")
            A354.Attributes.Add("onfocus", "this.select();")
            A355.Attributes.Add("onfocus", "this.select();")
            A356.Attributes.Add("onfocus", "this.select();")
            A364.Attributes.Add("onfocus", "this.select();")
            A365.Attributes.Add("onfocus", "this.select();")
            A366.Attributes.Add("onfocus", "this.select();")
            A501.Attributes.Add("onfocus", "this.select();")
            A502.Attributes.Add("onfocus", "this.select();")
            A503.Attributes.Add("onfocus", "this.select();")
            A374.Attributes.Add("onfocus", "this.select();")
            A375.Attributes.Add("onfocus", "this.select();")
            A376.Attributes.Add("onfocus", "this.select();")
            A384.Attributes.Add("onfocus", "this.select();")
            A385.Attributes.Add("onfocus", "this.select();")
            A386.Attributes.Add("onfocus", "this.select();")
            A394.Attributes.Add("onfocus", "this.select();")
            A395.Attributes.Add("onfocus", "this.select();")
            A396.Attributes.Add("onfocus", "this.select();")
            A404.Attributes.Add("onfocus", "this.select();")
            A405.Attributes.Add("onfocus", "this.select();")
            A406.Attributes.Add("onfocus", "this.select();")
            A414.Attributes.Add("onfocus", "this.select();")
            A415.Attributes.Add("onfocus", "this.select();")
            A416.Attributes.Add("onfocus", "this.select();")
            A511.Attributes.Add("onfocus", "this.select();")
            A512.Attributes.Add("onfocus", "this.select();")
            A513.Attributes.Add("onfocus", "this.select();")
            A424.Attributes.Add("onfocus", "this.select();")
            A425.Attributes.Add("onfocus", "this.select();")
            A426.Attributes.Add("onfocus", "this.select();")
            A434.Attributes.Add("onfocus", "this.select();")
            A435.Attributes.Add("onfocus", "this.select();")
            A436.Attributes.Add("onfocus", "this.select();")
            A521.Attributes.Add("onfocus", "this.select();")
            A522.Attributes.Add("onfocus", "this.select();")
            A523.Attributes.Add("onfocus", "this.select();")
            A444.Attributes.Add("onfocus", "this.select();")
            A446.Attributes.Add("onfocus", "this.select();")

            ' The "/" in this custom pattern is the culture's date separator, so the hidden text
            ' follows the server culture.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' GetWareki receives the fiscal-year date as an eight-digit "yyyyMMdd" string. Its
            ' result is joined with the fixed sheet title to form the heading.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表(保険者支援分･不均一賦課)"
            ' "00" gives the same zero padding as "d2" in the key, so the shown code matches the
            ' key.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            ' The padded code is placed unquoted into the condition text, for example "TCD = 07",
            ' so it is a bare numeric literal there.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            ' Padded to three digits, like the insurer part of the key.
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' Same lookup pattern as the prefecture name, for the insurer name.
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            ' データセット
            Data_Set()

            'キーフォーカス設定
            For Each ctl As Object In Me.Page.Controls
                ' Only the page's top-level controls and their direct children are searched. A
                ' text box nested deeper is never chosen for focus.
                For Each ctl2 As Object In ctl.Controls
                    ' The type is compared by its exact full name, so a class derived from TextBox
                    ' does not match. Late binding on Object is what allows the Visible and
                    ' ReadOnly checks below.
                    If ctl2.GetType().ToString = "System.Web.UI.WebControls.TextBox" Then
                        ' Every A-box is read-only, so focus goes to a visible, editable text box
                        ' other than those boxes, if one exists at this depth.
                        If ctl2.Visible = True And ctl2.ReadOnly = False Then
                            ctl2.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next

        End If

    End Sub

    ' *-------------------------------------------------------------------------------------*
    ' * PROCEDURE NAME   : Data_Set()
    ' * 
    ' * FUNCTION         : データセット
    ' * ARGUMENT         : 
    ' * RETURN VALUE     : 
    ' *
    ' *-------------------------------------------------------------------------------------*
    Private Function Data_Set() As Boolean

        ' The reader starts as Nothing so the Catch block can tell whether the SELECT ever
        ' returned one.
        Dim dr As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        ' This overload owns its connection: it creates, connects and disconnects it itself.
        Dim Db As New OdbcDbIf
        Dim blnDataSet As Boolean = False

        '対象データＳＥＬＥＣＴ文作成
        strSQL = Sql_Select_Set()

        ' Connection, query and screen fill share one Try, so a failure at any step takes the same
        ' path: disconnect, then show a message.
        Try
            'DB接続
            Db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)

            'SELECT発行
            dr = Db.ExecuteSql2(strSQL, -1)

            ' Only the first row is read. With no rows the controls keep their markup values, and
            ' the method still returns True.
            If dr.HasRows = True Then
                ' Read must be called before Gamen_Set so the reader is on the first row when the
                ' fields are read.
                dr.Read()
                Gamen_Set(dr)
            End If

            ' The connection is closed before the reader is disposed.
            Db.Disconnect()
            dr.Dispose()

            ' True is set only after every step above finished without an exception. Page_Load
            ' does not look at the result.
            blnDataSet = True

        Catch ex As Exception
            '例外が発生した時の処理
            If dr IsNot Nothing Then dr.Dispose()
            ' Disconnect is called even when Connect itself was what failed.
            Db.Disconnect()
            ' The error is shown through JMsgBox and not rethrown, so the page still renders and
            ' the method returns False.
            JMsgBox("Data_Set", ex.Message)
        End Try

        Return blnDataSet

    End Function

    ' *-------------------------------------------------------------------------------------*
    ' * PROCEDURE NAME   : Data_Set()
    ' * 
    ' * FUNCTION         : データセット
    ' * ARGUMENT         : 
    ' * RETURN VALUE     : 
    ' *
    ' *-------------------------------------------------------------------------------------*
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean

        ' This overload uses a connection owned by the caller. It never connects or disconnects,
        ' so the caller keeps the connection open across this call.
        Dim dr As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim blnDataSet As Boolean = False
        ' The running method's name is taken by reflection and passed into the error log entry.
        Dim method As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        '対象データＳＥＬＥＣＴ文作成
        strSQL = Sql_Select_Set()

        ' Unlike the parameterless overload, errors here are logged and passed on, so the caller
        ' decides how to recover.
        Try
            'SELECT発行
            dr = db.ExecuteSql2(strSQL, -1)

            ' As in the other overload, only the first row fills the screen, and no rows still
            ' counts as success.
            If dr.HasRows = True Then
                dr.Read()
                Gamen_Set(dr)
            End If

            ' The reader is disposed here, but the connection stays open for the caller.
            dr.Dispose()

            ' True means the query and screen fill both finished without an exception, whether or
            ' not any row came back.
            blnDataSet = True

        Catch ex As Exception
            ' Client address, browser name and version, user id, the page name and the method name
            ' fill the shared error log format, together with the exception source and message.
            Dim clientIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, clientIP, browser, guserid, "基025F2画", method, ex.Source, ex.Message))
            ' Rethrowing lets the caller's own handling see the same exception after it has been
            ' logged.
            Throw ex
        End Try

        Return blnDataSet

    End Function

    '更新用データ作成
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        ' This method uses the caller's connection and returns True only when the update changed
        ' at least one row.
        Dim strSQL As String = ""
        Dim blnDataUP As Boolean = False
        Dim method As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' The stamp is built before the UPDATE text so that Sql_Update_Set_01 can read the new
        ' value from gupdchk(0).
        Dim nowdate As DateTime = DateTime.Now
        ' With a one-character date separator the date and time part is 19 characters, and the
        ' millisecond is appended without padding. For example, 7 ms gives "…:ss7", 45 ms gives
        ' "…:ss45" and 123 ms gives "…:ss123".
        gupdchk(0) = nowdate.ToString("yyyy/MM/dd HH:mm:ss") & nowdate.Millisecond
        ' Cutting to 20 characters keeps only the first millisecond digit: "…:ss45" becomes
        ' "…:ss4" and "…:ss123" becomes "…:ss1". The base is at least 20 characters long, so
        ' Substring does not throw.
        gupdchk(0) = gupdchk(0).Substring(0, 20)
        ' The lock check and the logging both sit inside this Try, so a lost-lock exception is
        ' logged like any database error before it is rethrown.
        Try
            '更新対象データＵＰＤＡＴＥ文作成
            strSQL = Sql_Update_Set_01()

            ' ＤＢ更新処理実行
            ' 排他処理
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                ' This message is thrown into the Catch below, so it is logged and then rethrown
                ' to the caller.
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            Else
                ' gupdchk(1) takes the new stamp only after a successful update. gupdchk(0)
                ' already holds the new stamp even when the update failed.
                gupdchk(1) = gupdchk(0)
                ' Storing the array back in session lets the next request's Page_Load reload it
                ' into gupdchk.
                Session("UpdChk") = gupdchk
            End If

            ' Set only after the row count was checked and the stamp was saved to session.
            blnDataUP = True

        Catch ex As Exception
            Dim clientIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, clientIP, browser, guserid, "基025F2画", method, ex.Source, ex.Message))
            Throw ex
        End Try

        ' Any failure leaves through the rethrow in the Catch, so a return value here is always
        ' True.
        Return blnDataUP
    End Function

End Class
