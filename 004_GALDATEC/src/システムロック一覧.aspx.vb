Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class システムロック一覧
    Inherits System.Web.UI.Page


    Private guserid As String
    ''' <summary>
    ''' Drives both the select and every save: only rows whose TCD equals this value are listed, and
    ''' each update in btnAdd_Click writes back with the same TCD plus the row's HCD. It is reloaded
    ''' from the session on every request, so the render and the save use whatever the session holds
    ''' at that moment.
    ''' </summary>
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer

    Private gklpara As String = ""
    Private gken As String = ""
    Private ggap As String = ""
    Private gopt1 As String = ""

    Private gmenu As String
    Private gmenu1 As String
    Private gmenu2 As String
    Private gmenu3 As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    '============================================================
    Private gchkkey As String
    Private gupdchk(8) As String

    Dim cm As New ClsCommon
    ''' <summary>
    ''' Set in Page_Load from Session("Param"). Every g-prefixed field below is copied out of it
    ''' before the grid is built, so the fields hold the current session's values on each request,
    ''' postbacks included.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct

    ''' <summary>
    ''' Number of data rows that Gamen_Set built on the current request. It is also the suffix of
    ''' every dynamic control ID (1 gives "001") and the upper bound of the loops in DataCHK and
    ''' btnAdd_Click, which find controls by rebuilding those same IDs.
    ''' </summary>
    Private GNo As Integer = 0              '画面№
    ''' <summary>
    ''' Holds the Back button created in Gamen_Set so that btnAdd_Click can reach it after a save.
    ''' It is typed as Object, so OnClientClick and Focus on it are late-bound calls that only work
    ''' once Gamen_Set has replaced this placeholder with the real Button.
    ''' </summary>
    Private 戻る As Object = New Object()   '戻る 

    ''' <summary>
    ''' Runs on every request. The table and its controls are not restored from view state, so the
    ''' header, data rows and buttons are recreated here each time, before any click handler runs.
    ''' This is what lets the dynamic Add and Back buttons raise Click and lets posted check and
    ''' text values reach the recreated controls.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '☆☆ クリックしたメニューをセット ☆☆

        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' The session value is cast back to the parameter type; a value of any other type
            ' would make CType throw here.
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' Each field takes the session value on every request, postbacks included. A session
        ' change between showing the grid and saving it therefore changes which TCD the save
        ' targets.
        gklpara = pm.gklpara
        guserid = pm.guserid                    'ユーザID
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ      '道府県番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ          '保検者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                      '年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                        '年度
        gdiv = pm.gdiv


        gken = pm.gken
        ggap = pm.ggap
        gmenu = pm.gmenu
        gmenu1 = pm.gmenu1
        gmenu2 = pm.gmenu2

        gmenu3 = pm.gmenu3

        gikbn1 = pm.gikbn1         '医療・後期・国保
        gikbn2 = pm.gikbn2         '医療・後期・国保
        gikbn3 = pm.gikbn3         '医療・後期・国保

        gskbn1 = pm.gskbn1         '請求区分名
        gskbn2 = pm.gskbn2         '請求区分名
        gskbn3 = pm.gskbn3         '請求区分名

        ' Set only on the first request; the style relies on the control's view state to carry it
        ' across postbacks, so it is not reapplied.
        If IsPostBack = False Then
            bodyid.Style("background-color") = "#F0F8F1"    '背景色
        End If

        ' Order matters: Tbl_Set adds the two header rows first, then Gamen_Set appends one row
        ' per record and finally the button row. That keeps the header on top and the buttons at
        ' the bottom of tblData1.
        Call Tbl_Set()
        Call Gamen_Set()

    End Sub

    ''' <summary>
    ''' テーブル ヘッダー設定
    ''' 機能：
    ''' 引数：
    ''' 戻値：なし
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Tbl_Set()

        '表の作成
        Dim tr1 As New TableRow
        ' First header row: two name columns spanning both header rows, then ten section groups,
        ' each spanning a date column and a lock column.
        tr1.Style.Add("background-color", "#87CEEB")
        tr1.Style.Add("height", "40px")
        tr1.Font.Name = "ＭＳ ゴシック"
        tr1.Font.Size = 12
        tblData1.Rows.Add(tr1)

        '各種設定
        Dim td1 As New TableCell
        ' RowSpan 2 makes the number and name cells cover the second header row as well, which is
        ' why tr2 starts directly with the first date cell.
        td1.RowSpan = 2
        td1.Text = "保険者番号"
        td1.Style.Add("border-style", "solid")
        td1.Style.Add("border-width", "0.5px")
        td1.Style.Add("text-align", "center")
        td1.Style.Add("width", "50px")
        tr1.Cells.Add(td1)
        '各種設定
        Dim td2 As New TableCell
        td2.RowSpan = 2
        td2.Text = "保険者名"
        td2.Style.Add("border-style", "solid")
        td2.Style.Add("border-width", "0.5px")
        td2.Style.Add("text-align", "center")
        td2.Style.Add("width", "200px")
        tr1.Cells.Add(td2)
        '各種設定
        Dim td3 As New TableCell
        ' ColumnSpan 2 covers one date cell and one lock cell in the second header row and in each
        ' data row. The ten groups here must stay in the same order as the pairs built per record
        ' in Gamen_Set, because only position ties a header to its column.
        td3.ColumnSpan = 2
        td3.Text = "事業月報"
        td3.Style.Add("border-style", "solid")
        td3.Style.Add("border-width", "0.5px")
        td3.Style.Add("text-align", "center")
        td3.Style.Add("width", "150px")
        tr1.Cells.Add(td3)
        '各種設定
        Dim td4 As New TableCell
        td4.ColumnSpan = 2
        td4.Text = "事業年報"
        td4.Style.Add("border-style", "solid")
        td4.Style.Add("border-width", "0.5px")
        td4.Style.Add("text-align", "center")
        td4.Style.Add("width", "150px")
        tr1.Cells.Add(td4)
        '各種設定
        Dim td5 As New TableCell
        td5.ColumnSpan = 2
        td5.Text = "変更申請"
        td5.Style.Add("border-style", "solid")
        td5.Style.Add("border-width", "0.5px")
        td5.Style.Add("text-align", "center")
        td5.Style.Add("width", "150px")
        tr1.Cells.Add(td5)
        '各種設定
        Dim td11 As New TableCell
        td11.ColumnSpan = 2
        td11.Text = "実績報告"
        td11.Style.Add("border-style", "solid")
        td11.Style.Add("border-width", "0.5px")
        td11.Style.Add("text-align", "center")
        td11.Style.Add("width", "150px")
        tr1.Cells.Add(td11)
        '各種設定
        Dim td12 As New TableCell
        td12.ColumnSpan = 2
        td12.Text = "実態調査"
        td12.Style.Add("border-style", "solid")
        td12.Style.Add("border-width", "0.5px")
        td12.Style.Add("text-align", "center")
        td12.Style.Add("width", "150px")
        tr1.Cells.Add(td12)
        '各種設定
        Dim td13 As New TableCell
        td13.ColumnSpan = 2
        td13.Text = "保険基盤"
        td13.Style.Add("border-style", "solid")
        td13.Style.Add("border-width", "0.5px")
        td13.Style.Add("text-align", "center")
        td13.Style.Add("width", "150px")
        tr1.Cells.Add(td13)
        '各種設定
        Dim td21 As New TableCell
        td21.ColumnSpan = 2
        td21.Text = "未就学児"
        td21.Style.Add("border-style", "solid")
        td21.Style.Add("border-width", "0.5px")
        td21.Style.Add("text-align", "center")
        td21.Style.Add("width", "150px")
        tr1.Cells.Add(td21)
        '各種設定
        Dim td22 As New TableCell
        td22.ColumnSpan = 2
        td22.Text = "産前産後"
        td22.Style.Add("border-style", "solid")
        td22.Style.Add("border-width", "0.5px")
        td22.Style.Add("text-align", "center")
        td22.Style.Add("width", "150px")
        tr1.Cells.Add(td22)
        '各種設定
        Dim td23 As New TableCell
        td23.ColumnSpan = 2
        td23.Text = "保健事業"
        td23.Style.Add("border-style", "solid")
        td23.Style.Add("border-width", "0.5px")
        td23.Style.Add("text-align", "center")
        td23.Style.Add("width", "150px")
        tr1.Cells.Add(td23)
        '各種設定
        Dim td24 As New TableCell
        td24.ColumnSpan = 2
        td24.Text = "変更決定"
        td24.Style.Add("border-style", "solid")
        td24.Style.Add("border-width", "0.5px")
        td24.Style.Add("text-align", "center")
        td24.Style.Add("width", "150px")
        tr1.Cells.Add(td24)

        '表の作成
        Dim tr2 As New TableRow
        ' Second header row: twenty cells, one date label and one lock label for each of the ten
        ' groups above, alternating date then lock.
        tr2.Style.Add("background-color", "#87CEEB")
        tr2.Style.Add("height", "20px")
        tr2.Font.Name = "ＭＳ ゴシック"
        tr2.Font.Size = 10
        tblData1.Rows.Add(tr2)

        '各種設定
        Dim td101 As New TableCell
        ' Only the first group is labelled as a year-month; every later group uses a year label.
        ' This matches Gamen_Set, which gives the first text box MaxLength 7 for yyyy/MM and the
        ' others 4 for yyyy. It also matches DataCHK, which normalises the boxes to those two
        ' formats.
        td101.Text = "至確定年月"
        td101.Style.Add("border-style", "solid")
        td101.Style.Add("border-width", "0.5px")
        td101.Style.Add("text-align", "center")
        td101.Style.Add("width", "100px")
        tr2.Cells.Add(td101)
        '各種設定
        Dim td102 As New TableCell
        ' The lock column holds the row's checkbox; DataCHK clears that checkbox whenever the date
        ' beside it is blank.
        td102.Text = "ロック"
        td102.Style.Add("border-style", "solid")
        td102.Style.Add("border-width", "0.5px")
        td102.Style.Add("text-align", "center")
        td102.Style.Add("width", "50px")
        tr2.Cells.Add(td102)
        '各種設定
        Dim td103 As New TableCell
        td103.Text = "至確定年度"
        td103.Style.Add("border-style", "solid")
        td103.Style.Add("border-width", "0.5px")
        td103.Style.Add("text-align", "center")
        td103.Style.Add("width", "100px")
        tr2.Cells.Add(td103)
        '各種設定
        Dim td104 As New TableCell
        td104.Text = "ロック"
        td104.Style.Add("border-style", "solid")
        td104.Style.Add("border-width", "0.5px")
        td104.Style.Add("text-align", "center")
        td104.Style.Add("width", "50px")
        tr2.Cells.Add(td104)
        '各種設定
        Dim td105 As New TableCell
        td105.Text = "至確定年度"
        td105.Style.Add("border-style", "solid")
        td105.Style.Add("border-width", "0.5px")
        td105.Style.Add("text-align", "center")
        td105.Style.Add("width", "100px")
        tr2.Cells.Add(td105)
        '各種設定
        Dim td106 As New TableCell
        td106.Text = "ロック"
        td106.Style.Add("border-style", "solid")
        td106.Style.Add("border-width", "0.5px")
        td106.Style.Add("text-align", "center")
        td106.Style.Add("width", "50px")
        tr2.Cells.Add(td106)
        '各種設定
        Dim td107 As New TableCell
        td107.Text = "至確定年度"
        td107.Style.Add("border-style", "solid")
        td107.Style.Add("border-width", "0.5px")
        td107.Style.Add("text-align", "center")
        td107.Style.Add("width", "100px")
        tr2.Cells.Add(td107)
        '各種設定
        Dim td108 As New TableCell
        td108.Text = "ロック"
        td108.Style.Add("border-style", "solid")
        td108.Style.Add("border-width", "0.5px")
        td108.Style.Add("text-align", "center")
        td108.Style.Add("width", "50px")
        tr2.Cells.Add(td108)
        '各種設定
        Dim td109 As New TableCell
        td109.Text = "至確定年度"
        td109.Style.Add("border-style", "solid")
        td109.Style.Add("border-width", "0.5px")
        td109.Style.Add("text-align", "center")
        td109.Style.Add("width", "100px")
        tr2.Cells.Add(td109)
        '各種設定
        Dim td110 As New TableCell
        td110.Text = "ロック"
        td110.Style.Add("border-style", "solid")
        td110.Style.Add("border-width", "0.5px")
        td110.Style.Add("text-align", "center")
        td110.Style.Add("width", "50px")
        tr2.Cells.Add(td110)
        '各種設定
        Dim td111 As New TableCell
        td111.Text = "至確定年度"
        td111.Style.Add("border-style", "solid")
        td111.Style.Add("border-width", "0.5px")
        td111.Style.Add("text-align", "center")
        td111.Style.Add("width", "100px")
        tr2.Cells.Add(td111)
        '各種設定
        Dim td112 As New TableCell
        td112.Text = "ロック"
        td112.Style.Add("border-style", "solid")
        td112.Style.Add("border-width", "0.5px")
        td112.Style.Add("text-align", "center")
        td112.Style.Add("width", "50px")
        tr2.Cells.Add(td112)
        '各種設定
        Dim td113 As New TableCell
        td113.Text = "至確定年度"
        td113.Style.Add("border-style", "solid")
        td113.Style.Add("border-width", "0.5px")
        td113.Style.Add("text-align", "center")
        td113.Style.Add("width", "100px")
        tr2.Cells.Add(td113)
        '各種設定
        Dim td114 As New TableCell
        td114.Text = "ロック"
        td114.Style.Add("border-style", "solid")
        td114.Style.Add("border-width", "0.5px")
        td114.Style.Add("text-align", "center")
        td114.Style.Add("width", "50px")
        tr2.Cells.Add(td114)
        '各種設定
        Dim td115 As New TableCell
        td115.Text = "至確定年度"
        td115.Style.Add("border-style", "solid")
        td115.Style.Add("border-width", "0.5px")
        td115.Style.Add("text-align", "center")
        td115.Style.Add("width", "100px")
        tr2.Cells.Add(td115)
        '各種設定
        Dim td116 As New TableCell
        td116.Text = "ロック"
        td116.Style.Add("border-style", "solid")
        td116.Style.Add("border-width", "0.5px")
        td116.Style.Add("text-align", "center")
        td116.Style.Add("width", "50px")
        tr2.Cells.Add(td116)
        '各種設定
        Dim td117 As New TableCell
        td117.Text = "至確定年度"
        td117.Style.Add("border-style", "solid")
        td117.Style.Add("border-width", "0.5px")
        td117.Style.Add("text-align", "center")
        td117.Style.Add("width", "100px")
        tr2.Cells.Add(td117)
        '各種設定
        Dim td118 As New TableCell
        td118.Text = "ロック"
        td118.Style.Add("border-style", "solid")
        td118.Style.Add("border-width", "0.5px")
        td118.Style.Add("text-align", "center")
        td118.Style.Add("width", "50px")
        tr2.Cells.Add(td118)
        '各種設定
        Dim td119 As New TableCell
        td119.Text = "至確定年度"
        td119.Style.Add("border-style", "solid")
        td119.Style.Add("border-width", "0.5px")
        td119.Style.Add("text-align", "center")
        td119.Style.Add("width", "100px")
        tr2.Cells.Add(td119)
        '各種設定
        Dim td120 As New TableCell
        td120.Text = "ロック"
        td120.Style.Add("border-style", "solid")
        td120.Style.Add("border-width", "0.5px")
        td120.Style.Add("text-align", "center")
        td120.Style.Add("width", "50px")
        tr2.Cells.Add(td120)

    End Sub

    ''' <summary>
    ''' データ取得 および 画面表示
    ''' 機能：
    ''' 引数：
    ''' 戻値：なし
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Gamen_Set() As Boolean

        ' The connection wrapper and reader are declared outside the Try so that the Finally block
        ' can dispose and disconnect them whether the query succeeded or threw.
        Dim OdbcDb As New OdbcDbIf
        Dim Odr As Odbc.OdbcDataReader = Nothing
        Dim gsyukei As String = ""

        ' Restarted at 0 so that row numbering begins at 1 for this build; the loop below
        ' increments it once per record.
        GNo = 0
        Gamen_Set = False

        Try

            ' btnAdd_Click repeats this call and opens its own connection for the updates, because
            ' this one is closed in Finally before any handler runs.
            OdbcDb.ConnectKyo("klkyo", "kokuho", "DB_PASSWORD", -1)

            ' The select list gives each column a tb1_ alias, and the reader is indexed by those
            ' aliases below. Renaming a column therefore means changing both the select list and
            ' the matching Odr(...) lookups.
            gsyukei = ""
            gsyukei = gsyukei & " select"
            gsyukei = gsyukei & " tb1.TCD as tb1_TCD"
            gsyukei = gsyukei & ",tb1.HCD as tb1_HCD"            'HCD-1
            gsyukei = gsyukei & ",tb1.HNM as tb1_HNM"            'HNM-2
            gsyukei = gsyukei & ",tb1.KLGET as tb1_KLGET , tb1.KLGET_YM as tb1_KLGET_YM"
            gsyukei = gsyukei & ",tb1.KLNEN as tb1_KLNEN , tb1.KLNEN_YM as tb1_KLNEN_YM"
            gsyukei = gsyukei & ",tb1.KLHEN as tb1_KLHEN , tb1.KLHEN_YM as tb1_KLHEN_YM"
            gsyukei = gsyukei & ",tb1.KLJIS as tb1_KLJIS , tb1.KLJIS_YM as tb1_KLJIS_YM"
            gsyukei = gsyukei & ",tb1.KLBET as tb1_KLBET , tb1.KLBET_YM as tb1_KLBET_YM"
            gsyukei = gsyukei & ",tb1.ALLANEX as tb1_ALLANEX , tb1.ALLANEX_YM as tb1_ALLANEX_YM"
            gsyukei = gsyukei & ",tb1.KLGYO as tb1_KLGYO , tb1.KLGYO_YM as tb1_KLGYO_YM"
            gsyukei = gsyukei & ",tb1.CHTUI as tb1_CHTUI , tb1.CHTUI_YM as tb1_CHTUI_YM"
            gsyukei = gsyukei & ",tb1.CHKIB as tb1_CHKIB , tb1.CHKIB_YM as tb1_CHKIB_YM"
            gsyukei = gsyukei & ",tb1.ELNORIX as tb1_ELNORIX , tb1.ELNORIX_YM as tb1_ELNORIX_YM"
            gsyukei = gsyukei & ",tb1.TELVENIA as tb1_TELVENIA , tb1.TELVENIA_YM as tb1_TELVENIA_YM"
            gsyukei = gsyukei & ",tb1.CHJIG as tb1_CHJIG , tb1.CHJIG_YM as tb1_CHJIG_YM"
            gsyukei = gsyukei & ",tb1.CHHEN as tb1_CHHEN , tb1.CHHEN_YM as tb1_CHHEN_YM"
            gsyukei = gsyukei & ",tb1.CHGYO as tb1_CHGYO , tb1.CHGYO_YM as tb1_CHGYO_YM"
            gsyukei = gsyukei & ",tb1.KLNOU as tb1_KLNOU , tb1.KLNOU_YM as tb1_KLNOU_YM"
            gsyukei = gsyukei & ",tb1.KLTAN as tb1_KLTAN , tb1.KLTAN_YM as tb1_KLTAN_YM"
            gsyukei = gsyukei & ",tb1.KLIBU as tb1_KLIBU , tb1.KLIBU_YM as tb1_KLIBU_YM"
            ' Each row is addressed by TCD and HCD; the update in btnAdd_Click uses the same pair
            ' to write the row back.
            gsyukei = gsyukei & " from KLSYSLOCK as tb1"
            gsyukei = gsyukei & " where tb1.TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' Sorting by HCD fixes the row numbering: the first returned record becomes row 001,
            ' the second 002, and so on. The save loop depends on those same IDs to find each row
            ' again.
            gsyukei = gsyukei & " order by tb1.TCD , tb1.HCD"
            gsyukei = gsyukei & ";"
            ' Returns a reader that stays open through the whole loop; it is disposed in Finally.
            Odr = OdbcDb.ExecuteSql2(gsyukei, -1)

            ' With no matching records, no data row is added and GNo stays 0. The loops in DataCHK
            ' and btnAdd_Click then run zero times, so a save does nothing except show the success
            ' message.
            If Odr.HasRows Then

                '明細行印字
                Do While Odr.Read = True

                    'データ行
                    Dim tr As New TableRow
                    ' Every record produces 22 cells: number, name, then ten date/lock pairs,
                    ' lining up with the header columns built in Tbl_Set.
                    tr.Style.Add("height", "20px")
                    tblData1.Rows.Add(tr)

                    ' Incremented before the IDs are built, so the first record uses suffix "001".
                    GNo += 1

                    '各種設定
                    Dim td01 As New TableCell
                    td01.Style.Add("border-style", "solid")
                    td01.Style.Add("border-width", "0.5px")
                    td01.Style.Add("text-align", "center")
                    td01.Style.Add("width", "50px")
                    tr.Cells.Add(td01)
                    Dim lbl01 As New Label
                    ' Each ID is the column name plus the three-digit row number, e.g. HCD002 for
                    ' the second record. DataCHK and btnAdd_Click find controls only by rebuilding
                    ' these strings, so the prefixes here and there must match exactly.
                    lbl01.ID = "HCD" + GNo.ToString("000")
                    ' Format pads the stored number to three digits, so 5 becomes "005".
                    ' btnAdd_Click turns the label text back into 5 with CInt before putting it
                    ' into the where clause.
                    lbl01.Text = Format(Odr("tb1_HCD"), "000")
                    lbl01.Font.Name = "ＭＳ ゴシック"
                    lbl01.Font.Size = 10
                    td01.Controls.Add(lbl01)

                    '各種設定
                    Dim td02 As New TableCell
                    td02.Style.Add("border-style", "solid")
                    td02.Style.Add("border-width", "0.5px")
                    td02.Style.Add("text-align", "left")
                    td02.Style.Add("width", "200px")
                    tr.Cells.Add(td02)
                    Dim lbl02 As New Label
                    lbl02.ID = "HNM" + GNo.ToString("000")
                    ' A full-width space is prefixed as indentation inside the left-aligned cell.
                    ' DataCHK trims the label text before using it in error messages.
                    lbl02.Text = CStr("　" & Odr("tb1_HNM"))
                    lbl02.Font.Name = "ＭＳ ゴシック"
                    lbl02.Font.Size = 10
                    td02.Controls.Add(lbl02)

                    '各種設定
                    Dim td03 As New TableCell
                    td03.Style.Add("border-style", "solid")
                    td03.Style.Add("border-width", "0.5px")
                    td03.Style.Add("text-align", "center")
                    td03.Style.Add("width", "100px")
                    tr.Cells.Add(td03)
                    Dim txt03 As New TextBox
                    txt03.ID = "KLGET_YM" + GNo.ToString("000")
                    ' A NULL date column shows as an empty box. Any other value is shown as
                    ' stored, without reformatting, until DataCHK normalises it on save.
                    txt03.Text = CStr(IIf(IsDBNull(Odr("tb1_KLGET_YM")) = False, Odr("tb1_KLGET_YM"), ""))
                    txt03.Height = 14
                    txt03.Width = 50
                    ' Seven characters fit a yyyy/MM value such as 2023/04, which is the format
                    ' DataCHK writes back for this section.
                    txt03.MaxLength = 7
                    txt03.Font.Name = "ＭＳ ゴシック"
                    txt03.Font.Size = 10
                    ' Selecting the whole content on focus lets the user replace a value by typing
                    ' instead of editing it.
                    txt03.Attributes.Add("onfocus", "this.select();")
                    td03.Controls.Add(txt03)

                    '各種設定
                    Dim td04 As New TableCell
                    td04.Style.Add("border-style", "solid")
                    td04.Style.Add("border-width", "0.5px")
                    td04.Style.Add("text-align", "center")
                    td04.Style.Add("width", "50px")
                    tr.Cells.Add(td04)
                    Dim chk04 As New CheckBox
                    chk04.ID = "KLGET" + GNo.ToString("000")
                    ' A stored flag of 1 shows the box checked; any other value shows it
                    ' unchecked. btnAdd_Click writes 1 or 0 back from the checked state.
                    chk04.Checked = CBool(IIf(Odr("tb1_KLGET") = 1, True, False))
                    td04.Controls.Add(chk04)

                    '各種設定
                    Dim td05 As New TableCell
                    td05.Style.Add("border-style", "solid")
                    td05.Style.Add("border-width", "0.5px")
                    td05.Style.Add("text-align", "center")
                    td05.Style.Add("width", "100px")
                    tr.Cells.Add(td05)
                    Dim txt05 As New TextBox
                    txt05.ID = "KLNEN_YM" + GNo.ToString("000")
                    txt05.Text = CStr(IIf(IsDBNull(Odr("tb1_KLNEN_YM")) = False, Odr("tb1_KLNEN_YM"), ""))
                    txt05.Height = 14
                    txt05.Width = 50
                    ' Four characters fit a plain year such as 2023, which is the format DataCHK
                    ' writes back for every section after the first.
                    txt05.MaxLength = 4
                    txt05.Font.Name = "ＭＳ ゴシック"
                    txt05.Font.Size = 10
                    txt05.Attributes.Add("onfocus", "this.select();")
                    td05.Controls.Add(txt05)

                    '各種設定
                    Dim td06 As New TableCell
                    td06.Style.Add("border-style", "solid")
                    td06.Style.Add("border-width", "0.5px")
                    td06.Style.Add("text-align", "center")
                    td06.Style.Add("width", "50px")
                    tr.Cells.Add(td06)
                    Dim chk06 As New CheckBox
                    chk06.ID = "KLNEN" + GNo.ToString("000")
                    chk06.Checked = CBool(IIf(Odr("tb1_KLNEN") = 1, True, False))
                    td06.Controls.Add(chk06)

                    '各種設定
                    Dim td07 As New TableCell
                    td07.Style.Add("border-style", "solid")
                    td07.Style.Add("border-width", "0.5px")
                    td07.Style.Add("text-align", "center")
                    td07.Style.Add("width", "100px")
                    tr.Cells.Add(td07)
                    Dim txt07 As New TextBox
                    txt07.ID = "KLHEN_YM" + GNo.ToString("000")
                    txt07.Text = CStr(IIf(IsDBNull(Odr("tb1_KLHEN_YM")) = False, Odr("tb1_KLHEN_YM"), ""))
                    txt07.Height = 14
                    txt07.Width = 50
                    txt07.MaxLength = 4
                    txt07.Font.Name = "ＭＳ ゴシック"
                    txt07.Font.Size = 10
                    txt07.Attributes.Add("onfocus", "this.select();")
                    td07.Controls.Add(txt07)

                    '各種設定
                    Dim td08 As New TableCell
                    td08.Style.Add("border-style", "solid")
                    td08.Style.Add("border-width", "0.5px")
                    td08.Style.Add("text-align", "center")
                    td08.Style.Add("width", "50px")
                    tr.Cells.Add(td08)
                    Dim chk08 As New CheckBox
                    chk08.ID = "KLHEN" + GNo.ToString("000")
                    chk08.Checked = CBool(IIf(Odr("tb1_KLHEN") = 1, True, False))
                    td08.Controls.Add(chk08)

                    '各種設定
                    Dim td09 As New TableCell
                    td09.Style.Add("border-style", "solid")
                    td09.Style.Add("border-width", "0.5px")
                    td09.Style.Add("text-align", "center")
                    td09.Style.Add("width", "100px")
                    tr.Cells.Add(td09)
                    Dim txt09 As New TextBox
                    txt09.ID = "KLJIS_YM" + GNo.ToString("000")
                    txt09.Text = CStr(IIf(IsDBNull(Odr("tb1_KLJIS_YM")) = False, Odr("tb1_KLJIS_YM"), ""))
                    txt09.Height = 14
                    txt09.Width = 50
                    txt09.MaxLength = 4
                    txt09.Font.Name = "ＭＳ ゴシック"
                    txt09.Font.Size = 10
                    txt09.Attributes.Add("onfocus", "this.select();")
                    td09.Controls.Add(txt09)

                    '各種設定
                    Dim td10 As New TableCell
                    td10.Style.Add("border-style", "solid")
                    td10.Style.Add("border-width", "0.5px")
                    td10.Style.Add("text-align", "center")
                    td10.Style.Add("width", "50px")
                    tr.Cells.Add(td10)
                    Dim chk10 As New CheckBox
                    chk10.ID = "KLJIS" + GNo.ToString("000")
                    chk10.Checked = CBool(IIf(Odr("tb1_KLJIS") = 1, True, False))
                    td10.Controls.Add(chk10)

                    '各種設定
                    Dim td11 As New TableCell
                    td11.Style.Add("border-style", "solid")
                    td11.Style.Add("border-width", "0.5px")
                    td11.Style.Add("text-align", "center")
                    td11.Style.Add("width", "100px")
                    tr.Cells.Add(td11)
                    Dim txt11 As New TextBox
                    txt11.ID = "ALLANEX_YM" + GNo.ToString("000")
                    txt11.Text = CStr(IIf(IsDBNull(Odr("tb1_ALLANEX_YM")) = False, Odr("tb1_ALLANEX_YM"), ""))
                    txt11.Height = 14
                    txt11.Width = 50
                    txt11.MaxLength = 4
                    txt11.Font.Name = "ＭＳ ゴシック"
                    txt11.Font.Size = 10
                    txt11.Attributes.Add("onfocus", "this.select();")
                    td11.Controls.Add(txt11)

                    '各種設定
                    Dim td12 As New TableCell
                    td12.Style.Add("border-style", "solid")
                    td12.Style.Add("border-width", "0.5px")
                    td12.Style.Add("text-align", "center")
                    td12.Style.Add("width", "50px")
                    tr.Cells.Add(td12)
                    Dim chk12 As New CheckBox
                    chk12.ID = "ALLANEX" + GNo.ToString("000")
                    chk12.Checked = CBool(IIf(Odr("tb1_ALLANEX") = 1, True, False))
                    td12.Controls.Add(chk12)

                    '各種設定
                    Dim td13 As New TableCell
                    td13.Style.Add("border-style", "solid")
                    td13.Style.Add("border-width", "0.5px")
                    td13.Style.Add("text-align", "center")
                    td13.Style.Add("width", "100px")
                    tr.Cells.Add(td13)
                    Dim txt13 As New TextBox
                    ' CHKIB follows ALLANEX here, matching the sixth header group. The DataCHK
                    ' messages and the update statement use the same prefixes, so adding a section
                    ' means changing the header, this block, DataCHK and the update together.
                    txt13.ID = "CHKIB_YM" + GNo.ToString("000")
                    txt13.Text = CStr(IIf(IsDBNull(Odr("tb1_CHKIB_YM")) = False, Odr("tb1_CHKIB_YM"), ""))
                    txt13.Height = 14
                    txt13.Width = 50
                    txt13.MaxLength = 4
                    txt13.Font.Name = "ＭＳ ゴシック"
                    txt13.Font.Size = 10
                    txt13.Attributes.Add("onfocus", "this.select();")
                    td13.Controls.Add(txt13)

                    '各種設定
                    Dim td14 As New TableCell
                    td14.Style.Add("border-style", "solid")
                    td14.Style.Add("border-width", "0.5px")
                    td14.Style.Add("text-align", "center")
                    td14.Style.Add("width", "50px")
                    tr.Cells.Add(td14)
                    Dim chk14 As New CheckBox
                    chk14.ID = "CHKIB" + GNo.ToString("000")
                    chk14.Checked = CBool(IIf(Odr("tb1_CHKIB") = 1, True, False))
                    td14.Controls.Add(chk14)

                    '各種設定
                    Dim td21 As New TableCell
                    td21.Style.Add("border-style", "solid")
                    td21.Style.Add("border-width", "0.5px")
                    td21.Style.Add("text-align", "center")
                    td21.Style.Add("width", "100px")
                    tr.Cells.Add(td21)
                    Dim txt21 As New TextBox
                    txt21.ID = "ELNORIX_YM" + GNo.ToString("000")
                    txt21.Text = CStr(IIf(IsDBNull(Odr("tb1_ELNORIX_YM")) = False, Odr("tb1_ELNORIX_YM"), ""))
                    txt21.Height = 14
                    txt21.Width = 50
                    txt21.MaxLength = 4
                    txt21.Font.Name = "ＭＳ ゴシック"
                    txt21.Font.Size = 10
                    txt21.Attributes.Add("onfocus", "this.select();")
                    td21.Controls.Add(txt21)

                    '各種設定
                    Dim td22 As New TableCell
                    td22.Style.Add("border-style", "solid")
                    td22.Style.Add("border-width", "0.5px")
                    td22.Style.Add("text-align", "center")
                    td22.Style.Add("width", "50px")
                    tr.Cells.Add(td22)
                    Dim chk22 As New CheckBox
                    chk22.ID = "ELNORIX" + GNo.ToString("000")
                    chk22.Checked = CBool(IIf(Odr("tb1_ELNORIX") = 1, True, False))
                    td22.Controls.Add(chk22)

                    '各種設定
                    Dim td23 As New TableCell
                    td23.Style.Add("border-style", "solid")
                    td23.Style.Add("border-width", "0.5px")
                    td23.Style.Add("text-align", "center")
                    td23.Style.Add("width", "100px")
                    tr.Cells.Add(td23)
                    Dim txt23 As New TextBox
                    txt23.ID = "TELVENIA_YM" + GNo.ToString("000")
                    txt23.Text = CStr(IIf(IsDBNull(Odr("tb1_TELVENIA_YM")) = False, Odr("tb1_TELVENIA_YM"), ""))
                    txt23.Height = 14
                    txt23.Width = 50
                    txt23.MaxLength = 4
                    txt23.Font.Name = "ＭＳ ゴシック"
                    txt23.Font.Size = 10
                    txt23.Attributes.Add("onfocus", "this.select();")
                    td23.Controls.Add(txt23)

                    '各種設定
                    Dim td24 As New TableCell
                    td24.Style.Add("border-style", "solid")
                    td24.Style.Add("border-width", "0.5px")
                    td24.Style.Add("text-align", "center")
                    td24.Style.Add("width", "50px")
                    tr.Cells.Add(td24)
                    Dim chk24 As New CheckBox
                    chk24.ID = "TELVENIA" + GNo.ToString("000")
                    chk24.Checked = CBool(IIf(Odr("tb1_TELVENIA") = 1, True, False))
                    td24.Controls.Add(chk24)

                    '各種設定
                    Dim td31 As New TableCell
                    td31.Style.Add("border-style", "solid")
                    td31.Style.Add("border-width", "0.5px")
                    td31.Style.Add("text-align", "center")
                    td31.Style.Add("width", "100px")
                    tr.Cells.Add(td31)
                    Dim txt31 As New TextBox
                    txt31.ID = "CHJIG_YM" + GNo.ToString("000")
                    txt31.Text = CStr(IIf(IsDBNull(Odr("tb1_CHJIG_YM")) = False, Odr("tb1_CHJIG_YM"), ""))
                    txt31.Height = 14
                    txt31.Width = 50
                    txt31.MaxLength = 4
                    txt31.Font.Name = "ＭＳ ゴシック"
                    txt31.Font.Size = 10
                    txt31.Attributes.Add("onfocus", "this.select();")
                    td31.Controls.Add(txt31)

                    '各種設定
                    Dim td32 As New TableCell
                    td32.Style.Add("border-style", "solid")
                    td32.Style.Add("border-width", "0.5px")
                    td32.Style.Add("text-align", "center")
                    td32.Style.Add("width", "50px")
                    tr.Cells.Add(td32)
                    Dim chk32 As New CheckBox
                    chk32.ID = "CHJIG" + GNo.ToString("000")
                    chk32.Checked = CBool(IIf(Odr("tb1_CHJIG") = 1, True, False))
                    td32.Controls.Add(chk32)

                    '各種設定
                    Dim td33 As New TableCell
                    td33.Style.Add("border-style", "solid")
                    td33.Style.Add("border-width", "0.5px")
                    td33.Style.Add("text-align", "center")
                    td33.Style.Add("width", "100px")
                    tr.Cells.Add(td33)
                    Dim txt33 As New TextBox
                    txt33.ID = "CHHEN_YM" + GNo.ToString("000")
                    txt33.Text = CStr(IIf(IsDBNull(Odr("tb1_CHHEN_YM")) = False, Odr("tb1_CHHEN_YM"), ""))
                    txt33.Height = 14
                    txt33.Width = 50
                    txt33.MaxLength = 4
                    txt33.Font.Name = "ＭＳ ゴシック"
                    txt33.Font.Size = 10
                    txt33.Attributes.Add("onfocus", "this.select();")
                    td33.Controls.Add(txt33)

                    '各種設定
                    Dim td34 As New TableCell
                    td34.Style.Add("border-style", "solid")
                    td34.Style.Add("border-width", "0.5px")
                    td34.Style.Add("text-align", "center")
                    td34.Style.Add("width", "50px")
                    tr.Cells.Add(td34)
                    Dim chk34 As New CheckBox
                    chk34.ID = "CHHEN" + GNo.ToString("000")
                    chk34.Checked = CBool(IIf(Odr("tb1_CHHEN") = 1, True, False))
                    td34.Controls.Add(chk34)

                Loop

            End If

            '表の作成
            Dim tr9 As New TableRow
            ' The button row is added after the data loop and still inside the Try. If the query
            ' throws, the alert is shown and this row is never built, so the page has no Add or
            ' Back button on that request.
            tr9.Style.Add("height", "60px")
            tblData1.Rows.Add(tr9)

            '各種設定
            Dim td901 As New TableCell
            ' The two buttons sit under the number and name columns: the first cell spans two
            ' columns and the second spans three.
            td901.ColumnSpan = 2
            td901.Style.Add("border-style", "none")
            td901.Style.Add("text-align", "center")
            tr9.Cells.Add(td901)
            '各データ項目
            Dim btnAdd As New Button()
            ' The fixed ID matters: the button must be recreated with the same ID on the postback
            ' for ASP.NET to route its click to btnAdd_Click.
            btnAdd.ID = "btnAdd"
            btnAdd.Text = "データの登録"
            btnAdd.Style.Add("height", "40px")
            btnAdd.Style.Add("width", "150px")
            btnAdd.Font.Name = "ＭＳ ゴシック"
            btnAdd.Font.Size = 12
            ' The button is a new object on each request, so the handler is attached on every
            ' build. Without this line a click would post back but nothing would be saved.
            AddHandler btnAdd.Click, AddressOf btnAdd_Click
            td901.Controls.Add(btnAdd)

            '各種設定
            Dim td902 As New TableCell
            td902.ColumnSpan = 3
            td902.Style.Add("border-style", "none")
            td902.Style.Add("text-align", "center")
            td902.Style.Add("width", "50px")
            tr9.Cells.Add(td902)
            '各データ項目
            Dim btnEnd As New Button()
            btnEnd.ID = "btnEnd"
            btnEnd.Text = "戻る"
            btnEnd.Style.Add("height", "40px")
            btnEnd.Style.Add("width", "150px")
            btnEnd.Font.Name = "ＭＳ ゴシック"
            btnEnd.Font.Size = 12
            ' The browser asks for confirmation before posting. Cancelling returns false and
            ' suppresses the postback, so btnEnd_Click runs only when the user agrees.
            ' btnAdd_Click clears this text after a successful save, so the page rendered after a
            ' save leaves without asking.
            btnEnd.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            AddHandler btnEnd.Click, AddressOf btnEnd_Click
            td902.Controls.Add(btnEnd)

            戻る = btnEnd

        Catch ex As Exception
            ' JMsgBox registers a browser alert titled with the first argument. It strips line
            ' breaks and quotes from the exception message so the text can sit inside the
            ' generated script literal; the literal \n in that script becomes a line break between
            ' title and message.
            JMsgBox("データ取得エラー", ex.Message)
        Finally
            ' Runs after success or failure; the reader is closed before the connection is
            ' dropped.
            If Odr IsNot Nothing Then Odr.Dispose()
            OdbcDb.Disconnect()
        End Try

    End Function

    ''' <summary>
    ''' Validates and normalises every date box before a save, row by row and section by section. A
    ''' non-blank box must parse as a date once the missing parts are appended, and it is then
    ''' rewritten in canonical form. A blank box also clears its lock checkbox. The first invalid
    ''' box stops the whole check with an alert and returns False, so btnAdd_Click writes nothing.
    ''' </summary>
    Private Function DataCHK() As Boolean

        Dim Hnm As String
        Dim lymd As String

        ' Stays False unless the loop finishes, so each Exit Function below reports failure.
        DataCHK = False

        ' Relies on Gamen_Set having set GNo earlier in the same request, so the bound equals the
        ' number of rows on the page that was just rebuilt.
        For i = 1 To GNo

            '各種設定
            Hnm = Trim(DirectCast(Me.Page.FindControl("HNM" + i.ToString("000")), Label).Text)

            '●事業月報
            lymd = Trim(DirectCast(Me.Page.FindControl("KLGET_YM" + i.ToString("000")), TextBox).Text)

            ' Month section: "/01" is appended to make a full date. For example, "2023/4" becomes
            ' "2023/4/01", which parses and is rewritten as "2023/04". Text such as "2023/13"
            ' fails IsDate and stops the check.
            If lymd <> "" Then
                If IsDate(lymd & "/01") Then
                    DirectCast(Me.Page.FindControl("KLGET_YM" + i.ToString("000")), TextBox).Text = Date.Parse(lymd & "/01").ToString("yyyy/MM")
                Else
                    ' The alert identifies the row by the trimmed text of its HNM label. JMsgBox
                    ' keys its script by the title, so only one alert with a given title can be
                    ' registered per request.
                    JMsgBox("事業月報エラー", "「" & Hnm & "」の至確定年月に誤りがあります。")
                    ' Focus puts the cursor on the offending box in the returned page. Exit
                    ' Function leaves later rows and sections unchecked, while boxes that passed
                    ' earlier keep their rewritten text.
                    DirectCast(Me.Page.FindControl("KLGET_YM" + i.ToString("000")), TextBox).Focus()
                    Exit Function
                End If
            Else
                ' A lock without a date is not kept: a blank date unchecks the box, so
                ' btnAdd_Click writes 0 and an empty string for that section.
                DirectCast(Me.Page.FindControl("KLGET" + i.ToString("000")), CheckBox).Checked = False
                DirectCast(Me.Page.FindControl("KLGET_YM" + i.ToString("000")), TextBox).Text = ""
            End If

            '●事業年報
            lymd = Trim(DirectCast(Me.Page.FindControl("KLNEN_YM" + i.ToString("000")), TextBox).Text)

            If lymd <> "" Then
                ' Year sections: "/01/01" is appended, so "2023" becomes "2023/01/01" and is
                ' rewritten as "2023"; an entry such as "abcd" fails and stops the check. Every
                ' section from here to the end of the loop follows this same pattern with its own
                ' prefix and alert title.
                If IsDate(lymd & "/01/01") Then
                    ' Rewriting the box matters because btnAdd_Click reads the box text directly
                    ' into the update. The database therefore stores the normalised value, not
                    ' what was typed.
                    DirectCast(Me.Page.FindControl("KLNEN_YM" + i.ToString("000")), TextBox).Text = Date.Parse(lymd & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("事業年報エラー", "「" & Hnm & "」の至確定年度に誤りがあります。")
                    DirectCast(Me.Page.FindControl("KLNEN_YM" + i.ToString("000")), TextBox).Focus()
                    Exit Function
                End If
            Else
                DirectCast(Me.Page.FindControl("KLNEN" + i.ToString("000")), CheckBox).Checked = False
                DirectCast(Me.Page.FindControl("KLNEN_YM" + i.ToString("000")), TextBox).Text = ""
            End If

            '●変更申請
            lymd = Trim(DirectCast(Me.Page.FindControl("KLHEN_YM" + i.ToString("000")), TextBox).Text)

            If lymd <> "" Then
                If IsDate(lymd & "/01/01") Then
                    DirectCast(Me.Page.FindControl("KLHEN_YM" + i.ToString("000")), TextBox).Text = Date.Parse(lymd & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("変更申請エラー", "「" & Hnm & "」の至確定年度に誤りがあります。")
                    DirectCast(Me.Page.FindControl("KLHEN_YM" + i.ToString("000")), TextBox).Focus()
                    Exit Function
                End If
            Else
                DirectCast(Me.Page.FindControl("KLHEN" + i.ToString("000")), CheckBox).Checked = False
                DirectCast(Me.Page.FindControl("KLHEN_YM" + i.ToString("000")), TextBox).Text = ""
            End If

            '●実績報告
            lymd = Trim(DirectCast(Me.Page.FindControl("KLJIS_YM" + i.ToString("000")), TextBox).Text)

            If lymd <> "" Then
                If IsDate(lymd & "/01/01") Then
                    DirectCast(Me.Page.FindControl("KLJIS_YM" + i.ToString("000")), TextBox).Text = Date.Parse(lymd & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("実績報告エラー", "「" & Hnm & "」の至確定年度に誤りがあります。")
                    DirectCast(Me.Page.FindControl("KLJIS_YM" + i.ToString("000")), TextBox).Focus()
                    Exit Function
                End If
            Else
                DirectCast(Me.Page.FindControl("KLJIS" + i.ToString("000")), CheckBox).Checked = False
                DirectCast(Me.Page.FindControl("KLJIS_YM" + i.ToString("000")), TextBox).Text = ""
            End If

            '●実態調査
            lymd = Trim(DirectCast(Me.Page.FindControl("ALLANEX_YM" + i.ToString("000")), TextBox).Text)

            If lymd <> "" Then
                If IsDate(lymd & "/01/01") Then
                    DirectCast(Me.Page.FindControl("ALLANEX_YM" + i.ToString("000")), TextBox).Text = Date.Parse(lymd & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("実態調査エラー", "「" & Hnm & "」の至確定年度に誤りがあります。")
                    DirectCast(Me.Page.FindControl("ALLANEX_YM" + i.ToString("000")), TextBox).Focus()
                    Exit Function
                End If
            Else
                DirectCast(Me.Page.FindControl("ALLANEX" + i.ToString("000")), CheckBox).Checked = False
                DirectCast(Me.Page.FindControl("ALLANEX_YM" + i.ToString("000")), TextBox).Text = ""
            End If

            '●保険基盤
            lymd = Trim(DirectCast(Me.Page.FindControl("CHKIB_YM" + i.ToString("000")), TextBox).Text)

            If lymd <> "" Then
                If IsDate(lymd & "/01/01") Then
                    DirectCast(Me.Page.FindControl("CHKIB_YM" + i.ToString("000")), TextBox).Text = Date.Parse(lymd & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("保険基盤エラー", "「" & Hnm & "」の至確定年度に誤りがあります。")
                    DirectCast(Me.Page.FindControl("CHKIB_YM" + i.ToString("000")), TextBox).Focus()
                    Exit Function
                End If
            Else
                DirectCast(Me.Page.FindControl("CHKIB" + i.ToString("000")), CheckBox).Checked = False
                DirectCast(Me.Page.FindControl("CHKIB_YM" + i.ToString("000")), TextBox).Text = ""
            End If

            '●未就学児
            lymd = Trim(DirectCast(Me.Page.FindControl("ELNORIX_YM" + i.ToString("000")), TextBox).Text)

            If lymd <> "" Then
                If IsDate(lymd & "/01/01") Then
                    DirectCast(Me.Page.FindControl("ELNORIX_YM" + i.ToString("000")), TextBox).Text = Date.Parse(lymd & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("未就学児エラー", "「" & Hnm & "」の至確定年度に誤りがあります。")
                    DirectCast(Me.Page.FindControl("ELNORIX_YM" + i.ToString("000")), TextBox).Focus()
                    Exit Function
                End If
            Else
                DirectCast(Me.Page.FindControl("ELNORIX" + i.ToString("000")), CheckBox).Checked = False
                DirectCast(Me.Page.FindControl("ELNORIX_YM" + i.ToString("000")), TextBox).Text = ""
            End If

            '●産前産後
            lymd = Trim(DirectCast(Me.Page.FindControl("TELVENIA_YM" + i.ToString("000")), TextBox).Text)

            If lymd <> "" Then
                If IsDate(lymd & "/01/01") Then
                    DirectCast(Me.Page.FindControl("TELVENIA_YM" + i.ToString("000")), TextBox).Text = Date.Parse(lymd & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("産前産後エラー", "「" & Hnm & "」の至確定年度に誤りがあります。")
                    DirectCast(Me.Page.FindControl("TELVENIA_YM" + i.ToString("000")), TextBox).Focus()
                    Exit Function
                End If
            Else
                DirectCast(Me.Page.FindControl("TELVENIA" + i.ToString("000")), CheckBox).Checked = False
                DirectCast(Me.Page.FindControl("TELVENIA_YM" + i.ToString("000")), TextBox).Text = ""
            End If

            '●保健事業
            lymd = Trim(DirectCast(Me.Page.FindControl("CHJIG_YM" + i.ToString("000")), TextBox).Text)

            If lymd <> "" Then
                If IsDate(lymd & "/01/01") Then
                    DirectCast(Me.Page.FindControl("CHJIG_YM" + i.ToString("000")), TextBox).Text = Date.Parse(lymd & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("保健事業エラー", "「" & Hnm & "」の至確定年度に誤りがあります。")
                    DirectCast(Me.Page.FindControl("CHJIG_YM" + i.ToString("000")), TextBox).Focus()
                    Exit Function
                End If
            Else
                DirectCast(Me.Page.FindControl("CHJIG" + i.ToString("000")), CheckBox).Checked = False
                DirectCast(Me.Page.FindControl("CHJIG_YM" + i.ToString("000")), TextBox).Text = ""
            End If

            '●変更決定
            lymd = Trim(DirectCast(Me.Page.FindControl("CHHEN_YM" + i.ToString("000")), TextBox).Text)

            If lymd <> "" Then
                If IsDate(lymd & "/01/01") Then
                    DirectCast(Me.Page.FindControl("CHHEN_YM" + i.ToString("000")), TextBox).Text = Date.Parse(lymd & "/01/01").ToString("yyyy")
                Else
                    JMsgBox("変更決定エラー", "「" & Hnm & "」の至確定年度に誤りがあります。")
                    DirectCast(Me.Page.FindControl("CHHEN_YM" + i.ToString("000")), TextBox).Focus()
                    Exit Function
                End If
            Else
                DirectCast(Me.Page.FindControl("CHHEN" + i.ToString("000")), CheckBox).Checked = False
                DirectCast(Me.Page.FindControl("CHHEN_YM" + i.ToString("000")), TextBox).Text = ""
            End If

        Next

        DataCHK = True

    End Function

    ''' <summary>
    ''' 登録処理
    ''' 機能：
    ''' 引数：sender Object イベントハンドラ
    '''       e      EventArgs データなし
    ''' 戻値：なし
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs)

        ' This connection is separate from the one in Gamen_Set, which Finally already closed
        ' earlier in the same request.
        Dim OdbcDb As New OdbcDbIf
        Dim strsql As String = ""
        ' Receives the record key recovered from each row's HCD label for the where clause.
        Dim hcd As Integer = 0

        '入力チェック
        If DataCHK() = True Then

            ' Reached only when DataCHK returned True. At that point every date box holds either
            ' an empty string or a normalised value, and every blank date has its lock unchecked.
            Try

                ' Opened only after validation passed, so a failed DataCHK never opens a
                ' connection.
                OdbcDb.ConnectKyo("klkyo", "kokuho", "DB_PASSWORD", -1)

                ' Runs one UPDATE per row shown, in row order. Rows are matched by the session's
                ' TCD and the HCD on the label, not by row number.
                For cnt = 1 To GNo

                    ' Gamen_Set zero-padded the label text with Format; CInt turns "005" back into
                    ' 5.
                    hcd = CInt(Trim(DirectCast(Me.Page.FindControl("HCD" + cnt.ToString("000")), Label).Text))

                    strsql = ""
                    ' Every lock column of the record is written on each save, not only the ones
                    ' the user changed.
                    strsql = strsql & " update KLSYSLOCK set"
                    ' A checked box gives "1" and an unchecked one "0", the same values Gamen_Set
                    ' tests for when setting Checked.
                    strsql = strsql & " KLGET =    " & IIf(DirectCast(Me.Page.FindControl("KLGET" + cnt.ToString("000")), CheckBox).Checked, "1", "0")
                    ' The normalised text goes between single quotes, so a blank box stores an
                    ' empty string rather than NULL; Gamen_Set shows both as an empty box.
                    strsql = strsql & ",KLGET_YM ='" & DirectCast(Me.Page.FindControl("KLGET_YM" + cnt.ToString("000")), TextBox).Text & "'"
                    strsql = strsql & ",KLNEN =    " & IIf(DirectCast(Me.Page.FindControl("KLNEN" + cnt.ToString("000")), CheckBox).Checked, "1", "0")
                    strsql = strsql & ",KLNEN_YM ='" & DirectCast(Me.Page.FindControl("KLNEN_YM" + cnt.ToString("000")), TextBox).Text & "'"
                    strsql = strsql & ",KLHEN =    " & IIf(DirectCast(Me.Page.FindControl("KLHEN" + cnt.ToString("000")), CheckBox).Checked, "1", "0")
                    strsql = strsql & ",KLHEN_YM ='" & DirectCast(Me.Page.FindControl("KLHEN_YM" + cnt.ToString("000")), TextBox).Text & "'"
                    strsql = strsql & ",KLJIS =    " & IIf(DirectCast(Me.Page.FindControl("KLJIS" + cnt.ToString("000")), CheckBox).Checked, "1", "0")
                    strsql = strsql & ",KLJIS_YM ='" & DirectCast(Me.Page.FindControl("KLJIS_YM" + cnt.ToString("000")), TextBox).Text & "'"
                    ' Sections that have no control on this page are set to 0 and an empty string
                    ' on every save, whatever they held before.
                    strsql = strsql & ",KLBET =   0"
                    strsql = strsql & ",KLBET_YM =''"
                    strsql = strsql & ",ALLANEX =    " & IIf(DirectCast(Me.Page.FindControl("ALLANEX" + cnt.ToString("000")), CheckBox).Checked, "1", "0")
                    strsql = strsql & ",ALLANEX_YM ='" & DirectCast(Me.Page.FindControl("ALLANEX_YM" + cnt.ToString("000")), TextBox).Text & "'"
                    strsql = strsql & ",KLGYO =   0"
                    strsql = strsql & ",KLGYO_YM =''"
                    strsql = strsql & ",CHTUI =   0"
                    strsql = strsql & ",CHTUI_YM =''"
                    strsql = strsql & ",CHKIB =    " & IIf(DirectCast(Me.Page.FindControl("CHKIB" + cnt.ToString("000")), CheckBox).Checked, "1", "0")
                    strsql = strsql & ",CHKIB_YM ='" & DirectCast(Me.Page.FindControl("CHKIB_YM" + cnt.ToString("000")), TextBox).Text & "'"
                    strsql = strsql & ",ELNORIX =    " & IIf(DirectCast(Me.Page.FindControl("ELNORIX" + cnt.ToString("000")), CheckBox).Checked, "1", "0")
                    strsql = strsql & ",ELNORIX_YM ='" & DirectCast(Me.Page.FindControl("ELNORIX_YM" + cnt.ToString("000")), TextBox).Text & "'"
                    strsql = strsql & ",TELVENIA =    " & IIf(DirectCast(Me.Page.FindControl("TELVENIA" + cnt.ToString("000")), CheckBox).Checked, "1", "0")
                    strsql = strsql & ",TELVENIA_YM ='" & DirectCast(Me.Page.FindControl("TELVENIA_YM" + cnt.ToString("000")), TextBox).Text & "'"
                    strsql = strsql & ",CHJIG =    " & IIf(DirectCast(Me.Page.FindControl("CHJIG" + cnt.ToString("000")), CheckBox).Checked, "1", "0")
                    strsql = strsql & ",CHJIG_YM ='" & DirectCast(Me.Page.FindControl("CHJIG_YM" + cnt.ToString("000")), TextBox).Text & "'"
                    strsql = strsql & ",CHHEN =    " & IIf(DirectCast(Me.Page.FindControl("CHHEN" + cnt.ToString("000")), CheckBox).Checked, "1", "0")
                    strsql = strsql & ",CHHEN_YM ='" & DirectCast(Me.Page.FindControl("CHHEN_YM" + cnt.ToString("000")), TextBox).Text & "'"
                    strsql = strsql & ",CHGYO =   0"
                    strsql = strsql & ",CHGYO_YM =''"
                    strsql = strsql & ",KLNOU =   0"
                    strsql = strsql & ",KLNOU_YM =''"
                    strsql = strsql & ",KLTAN =   0"
                    strsql = strsql & ",KLTAN_YM =''"
                    strsql = strsql & ",KLIBU =   0"
                    strsql = strsql & ",KLIBU_YM =''"
                    ' For a row whose label shows "005", the statement ends with TCD equal to the
                    ' session's gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and HCD = 5, so only that record changes.
                    strsql = strsql & " where TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                    strsql = strsql & "   and HCD = " & hcd
                    strsql = strsql & ";"

                    ' Runs each statement on its own. Any exception ends the loop and skips the
                    ' success alert and the Back-button change that follow.
                    OdbcDb.ExecuteSql(strsql, -1)

                Next

                ' Registered only after all GNo rows were updated. The next two lines then clear
                ' the Back button's confirmation and focus it on the returned page, since the
                ' shown data now matches what was saved.
                Call JMsgBox("データ登録", "入力したデータを登録しました。")

                戻る.OnClientClick = ""
                戻る.Focus()

            Catch ex As Exception

            Finally
                ' Disconnects whether the updates succeeded or threw.
                OdbcDb.Disconnect()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Runs only after the browser confirmation set in Gamen_Set was accepted, or without any
    ''' prompt once a save has cleared it.
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Goes to システムロック.aspx in the same folder; leaving this way saves nothing from the grid.
        Response.Redirect("システムロック.aspx")

    End Sub

#Region "Window.Open"

    ''' <summary>
    ''' Window_Open
    ''' 機能：指定されたページを新しいウィンドウで開く
    ''' 引数：Page_Name    ページ名
    '''       Page_Title    開くウィンドウ表題
    ''' 戻値：なし
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")

        ' Opens pName in a new browser window once the page loads, with scrollbars and resizing
        ' enabled at 900 by 750. pTitle becomes the window name, so opening again with the same
        ' title reuses that window. Both values are placed unchanged inside single-quoted script
        ' literals.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)

    End Sub

    ''' <summary>
    ''' JMsgBox
    ''' 機能：Message_Box メッセージボックスを表示
    ''' 引数：PMSG1   Window表題
    '''       PMSG2   メッセージ
    ''' 戻値：なし
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        'メッセージ中のクォーテーションを削除（エラーになるため）
        pMsg2 = pMsg2.Replace(ControlChars.Cr, "").Replace(ControlChars.Lf, "").Replace("'", "").Replace("""", "")

        'アラートの表示
        ScriptManager.RegisterStartupScript(Me, Me.GetType, pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)

    End Sub

#End Region

End Class
