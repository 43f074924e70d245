' Shows and edits the input flags (入力フラグ columns) of several 様式 tables for one 年度, 都道府県番号 and
' 保険者番号, one checkbox per flag. Page_Load reads the session parameter block, asks cm.Refer2 which
' 附表 tables apply, and builds UpdateTableInfoTbl, which maps each checkbox ID to a table, a column
' and an optional 区分/Div value; the list is kept in Session between postbacks. On the first load,
' Data_Set runs the three SELECTs built by the Sql_Select_Set_* functions, and Gamen_Set copies
' each returned row onto the checkboxes. 登録ボタン runs Data_Update, which writes the listed
' checkboxes back as 1 or 0 inside one transaction and stamps updchk. gupdchk carries the UPDCHK
' values between loading and saving through Session("UpdChk").
Imports System
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text

Public Class 入力制御調交2
    Inherits System.Web.UI.Page

    Private guserid As String                   'ログインＩＤ
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                   '都道府県コード
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                   '保険者コード
    Private gﾈﾝｹﾞﾂ As Date                   '年月
    ''' <summary>
    ''' Held as a Date, but inserted into SQL by string conversion inside quotes. It is also
    ''' compared against literal cutoff dates to decide which 様式 checkboxes are active.
    ''' </summary>
    Private gﾈﾝﾄﾞ As Date                   '年度
    Private gdiv As Integer
    ''' <summary>
    ''' Return URL for the cancel button; an empty value sends the user to 補助MENU.aspx instead.
    ''' </summary>
    Private gmenu As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    Private gchkkey As String
    ''' <summary>
    ''' Nine slots. Gamen_Set fills slots 1 to 4 with UPDCHK values and clears slot 0. Data_Update
    ''' puts a new timestamp in slot 0 and, after commit, copies it into slots 1 to 4. The array
    ''' travels between requests as Session("UpdChk").
    ''' </summary>
    Private gupdchk(8) As String
    Private cm As New ClsCommon
    ''' <summary>
    ''' Replaced on every load by the object stored in Session("Param"), so the New instance here is
    ''' only a placeholder until Page_Load runs.
    ''' </summary>
    Private pm As New ClsCommon.Param_Struct
    ''' <summary>
    ''' Each g有無 field is the Integer form of a Y02xF/FN column of 基様式選択表 for this year and insurer.
    ''' Only the value 1 counts as present. The same tests decide list entries, checkbox enabling
    ''' and joins in Sql_Select_Set_Kb, so all three stay consistent.
    ''' </summary>
    Private g有無21F As Integer
    Private g有無21FN As Integer
    Private g有無22F As Integer
    Private g有無22FN As Integer
    Private g有無23F As Integer
    Private g有無23FN As Integer
    Private g有無24F As Integer
    Private g有無24FN As Integer

#Region " Windows フォーム デザイナーで生成されたコード "

#End Region

    ''' <summary>
    ''' Every load, save and bulk-toggle routine walks this list rather than the page controls, so a
    ''' checkbox with no entry is never read or written. The list is stored in
    ''' Session("UpdateTableInfoTbl") so postbacks reuse the list built on the first load.
    ''' </summary>
    Private UpdateTableInfoTbl As New List(Of ControlTargetTableInfo)

    ''' <summary>
    ''' Page Load Processing
    ''' </summary>
    ''' <param name="sender">Standard</param>
    ''' <param name="e">Standard</param>
    ''' <remarks>
    ''' <para>Create: 2019/02/08</para>
    ''' </remarks>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Param Get
        If Session("Param") Is Nothing Then
            ' Response.Redirect ends the request, so the field copies below never run without a
            ' session parameter block.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If
        guserid = pm.guserid                                                'ユーザーID
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                                                 '処理年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gmenu = pm.gmenu
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Restores the UPDCHK values saved by an earlier request so Data_Update on a postback sees
        ' them; without a session copy the array keeps its empty nine slots.
        If Session("UpdChk") IsNot Nothing Then gupdchk = Session("UpdChk")
        ' All eight lookups use the same NENDO/TCD/HCD filter and differ only in the column read.
        ' Each result is converted to Integer and stored in its own field for the checks that
        ' follow.
        g有無21F = CType(cm.Refer2("基様式選択表", "Y021F", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), Integer)
        g有無21FN = CType(cm.Refer2("基様式選択表", "Y021FN", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), Integer)
        g有無22F = CType(cm.Refer2("基様式選択表", "Y022F", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), Integer)
        g有無22FN = CType(cm.Refer2("基様式選択表", "Y022FN", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), Integer)
        g有無23F = CType(cm.Refer2("基様式選択表", "Y023F", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), Integer)
        g有無23FN = CType(cm.Refer2("基様式選択表", "Y023FN", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), Integer)
        g有無24F = CType(cm.Refer2("基様式選択表", "Y024F", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), Integer)
        g有無24FN = CType(cm.Refer2("基様式選択表", "Y024FN", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), Integer)

        ' The list is rebuilt on a first GET, or when the session copy is gone; 登録ボタン and キャンセルボタン
        ' remove it. On other postbacks the stored list is reused, so the set of entries is fixed
        ' until the next fresh load even if the g有無 values change.
        If Session("UpdateTableInfoTbl") Is Nothing OrElse IsPostBack = False Then
            UpdateTableInfoTbl.Clear()
            ' Arguments are the checkbox ID, the group (1 = 様式第２ tables read by Sql_Select_Set_Kb,
            ' 2 = 様式30 rows, 3 = tables read by Sql_Select_Set_Hk), a display name, the table, the
            ' flag column, and an optional 区分/Div. Each 様式第２ base table gets three entries, one
            ' for each of 入力フラグ, 入力フラグ２ and 入力フラグ３.
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR1C1", 1, "様式第２－１号", "様式2H", "入力フラグ"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR1C2", 1, "様式第２－１号", "様式2H", "入力フラグ２"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR1C3", 1, "様式第２－１号", "様式2H", "入力フラグ３"))
            ' A 附表 entry exists only when its g有無 value is 1. Otherwise the FlagR1C4/C5 checkbox
            ' has no entry, and nothing loads or saves it.
            If g有無21F = 1 Then UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR1C4", 1, "様式第２－１号附表（その３）", "様式21HF32", "入力フラグ"))
            If g有無21FN = 1 Then UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR1C5", 1, "様式第２－１号附表（その３）続き", "様式21HF32N", "入力フラグ"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR2C1", 1, "様式第２－２号", "様式22H", "入力フラグ"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR2C2", 1, "様式第２－２号", "様式22H", "入力フラグ２"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR2C3", 1, "様式第２－２号", "様式22H", "入力フラグ３"))
            If g有無22F = 1 Then UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR2C4", 1, "様式第２－２号附表（その３）", "様式22HF32", "入力フラグ"))
            If g有無22FN = 1 Then UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR2C5", 1, "様式第２－２号附表（その３）続き", "様式22HF32N", "入力フラグ"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR3C1", 1, "様式第２－３号", "様式23H0", "入力フラグ"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR3C2", 1, "様式第２－３号", "様式23H0", "入力フラグ２"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR3C3", 1, "様式第２－３号", "様式23H0", "入力フラグ３"))
            If g有無23F = 1 Then UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR3C4", 1, "様式第２－３号附表（その３）", "様式23HF03", "入力フラグ"))
            If g有無23FN = 1 Then UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR3C5", 1, "様式第２－３号附表（その３）続き", "様式23HF03N", "入力フラグ"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR4C1", 1, "様式第２－４号", "様式24H0", "入力フラグ"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR4C2", 1, "様式第２－４号", "様式24H0", "入力フラグ２"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR4C3", 1, "様式第２－４号", "様式24H0", "入力フラグ３"))
            If g有無24F = 1 Then UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR4C4", 1, "様式第２－４号附表（その３）", "様式24HF032", "入力フラグ"))
            If g有無24FN = 1 Then UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR4C5", 1, "様式第２－４号附表（その３）続き", "様式24HF032N", "入力フラグ"))
            ' The row-5 box maps to table 様式24H, which is distinct from 様式24H0 used by row 4.
            ' Gamen_Set reads them through the aliases tb4 and tb11 respectively.
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR5C1", 1, "様式第２－５号", "様式24H", "入力フラグ"))
            ' These 24 entries share table 様式30 and column 入力フラグ and differ only in 区分, 1 to 24.
            ' Gamen_Set matches each 様式30 row by 区分, and Data_Update issues one UPDATE per entry
            ' with 区分 in its WHERE clause. FlagR6C1 and the all-checked test find these entries by
            ' the full-width text 様式３０ in the display name, so that text must be kept.
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR7C1", 2, "様式３０（その１）", "様式30", "入力フラグ", 1))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR7C2", 2, "様式３０（その２）", "様式30", "入力フラグ", 2))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR7C3", 2, "様式３０（その３）", "様式30", "入力フラグ", 3))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR7C4", 2, "様式３０（その４）", "様式30", "入力フラグ", 4))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR7C5", 2, "様式３０（その５）", "様式30", "入力フラグ", 5))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR7C6", 2, "様式３０（その６）", "様式30", "入力フラグ", 6))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR8C1", 2, "様式３０（その７）", "様式30", "入力フラグ", 7))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR8C2", 2, "様式３０（その８）", "様式30", "入力フラグ", 8))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR8C3", 2, "様式３０（その９）", "様式30", "入力フラグ", 9))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR8C4", 2, "様式３０（その10）", "様式30", "入力フラグ", 10))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR8C5", 2, "様式３０（その11）", "様式30", "入力フラグ", 11))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR8C6", 2, "様式３０（その12）", "様式30", "入力フラグ", 12))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR9C1", 2, "様式３０（その13）", "様式30", "入力フラグ", 13))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR9C2", 2, "様式３０（その14）", "様式30", "入力フラグ", 14))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR9C3", 2, "様式３０（その15）", "様式30", "入力フラグ", 15))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR9C4", 2, "様式３０（その16）", "様式30", "入力フラグ", 16))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR9C5", 2, "様式３０（その17）", "様式30", "入力フラグ", 17))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR9C6", 2, "様式３０（その18）", "様式30", "入力フラグ", 18))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR10C1", 2, "様式３０（その19）", "様式30", "入力フラグ", 19))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR10C2", 2, "様式３０（その20）", "様式30", "入力フラグ", 20))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR10C3", 2, "様式３０（その21）", "様式30", "入力フラグ", 21))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR10C4", 2, "様式３０（その22）", "様式30", "入力フラグ", 22))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR10C5", 2, "様式３０（その23）", "様式30", "入力フラグ", 23))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR10C6", 2, "様式３０（その24）", "様式30", "入力フラグ", 24))
            ' Group-3 entries take their display name from the checkbox's current Text. The
            ' mapping is by column name, so FlagR11C4 writes 入力フラグ06 even though it sits before
            ' the 04 and 05 boxes on screen.
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR11C1", 3, FlagR11C1.Text, "様式X4", "入力フラグ01"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR11C2", 3, FlagR11C2.Text, "様式X4", "入力フラグ02"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR11C3", 3, FlagR11C3.Text, "様式X4", "入力フラグ03"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR11C4", 3, FlagR11C4.Text, "様式X4", "入力フラグ06"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR11C5", 3, FlagR11C5.Text, "様式X4", "入力フラグ04"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR11C6", 3, FlagR11C6.Text, "様式X4", "入力フラグ05"))
            ' For 様式Y12 the last argument is the Div value, used both in Data_Update's WHERE
            ' clause and in Gamen_Set's Select Case. The Div values covered are 1, 2, 4, 5, 6 and
            ' 7, matching the CTEs in Sql_Select_Set_Hk.
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR12C1", 3, FlagR13C1.Text, "様式Y12", "入力フラグ", 1))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR13C1", 3, FlagR14C1.Text, "様式Y12", "入力フラグ", 2))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR14C1", 3, FlagR15C1.Text, "様式Y12", "入力フラグ", 6))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR15C1", 3, FlagR16C1.Text, "様式Y12", "入力フラグ", 7))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR16C1", 3, FlagR17C1.Text, "様式Y12", "入力フラグ", 5))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR17C1", 3, FlagR12C1.Text, "様式Y12", "入力フラグ", 4))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR18C1", 3, FlagR18C1.Text, "様式2", "入力フラグ01"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR18C2", 3, FlagR18C2.Text, "様式2", "入力フラグ02"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR19C1", 3, FlagR19C1.Text, "様式2", "入力フラグ03"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR20C1", 3, FlagR20C1.Text, "様式Z", "入力フラグ01"))

            ' Saved so that later postbacks, including the FlagR6C1 auto-postback and the 登録
            ' click, work from this same mapping.
            Session("UpdateTableInfoTbl") = UpdateTableInfoTbl
        Else
            UpdateTableInfoTbl = Session("UpdateTableInfoTbl")
        End If

        If IsPostBack = False Then
            'ボタンＯｎＣｌｉｅｎｔ設定
            キャンセルボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            登録ボタン.OnClientClick = "return confirm('登録してもよろしいですか？');"
            年度.Visible = False
            年度.Attributes.Add("onfocus", "this.select();")
            都道府県番号.Attributes.Add("onfocus", "this.select();")
            都道府県名.Attributes.Add("onfocus", "this.select();")
            保険者番号.Attributes.Add("onfocus", "this.select();")
            保険者名.Attributes.Add("onfocus", "this.select();")
            都道府県番号.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            保険者番号.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            都道府県名.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & 都道府県番号.Text, "")
            保険者名.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & 保険者番号.Text, "")

            ' Lets a click on the master box post back at once, so FlagR6C1_CheckedChanged can
            ' copy its state to all 様式30 boxes.
            FlagR6C1.AutoPostBack = True

            ' For each 様式第２ row: when its 附表 exists, column 3 is locked; otherwise columns 2 and 4
            ' are locked. Column 5 is locked when the continuation table is absent. The same
            ' pattern repeats for rows 2 to 4.
            If g有無21F = 1 Then
                FlagR1C3.Enabled = False
                FlagR1C3.ForeColor = Drawing.Color.Gray
            Else
                FlagR1C2.Enabled = False
                FlagR1C2.ForeColor = Drawing.Color.Gray
                FlagR1C4.Enabled = False
                FlagR1C4.ForeColor = Drawing.Color.Gray
            End If
            If g有無21FN <> 1 Then
                FlagR1C5.Enabled = False
                FlagR1C5.ForeColor = Drawing.Color.Gray
            End If

            If g有無22F = 1 Then
                FlagR2C3.Enabled = False
                FlagR2C3.ForeColor = Drawing.Color.Gray
            Else
                FlagR2C2.Enabled = False
                FlagR2C2.ForeColor = Drawing.Color.Gray
                FlagR2C4.Enabled = False
                FlagR2C4.ForeColor = Drawing.Color.Gray
            End If
            If g有無22FN <> 1 Then
                FlagR2C5.Enabled = False
                FlagR2C5.ForeColor = Drawing.Color.Gray
            End If

            If g有無23F = 1 Then
                FlagR3C3.Enabled = False
                FlagR3C3.ForeColor = Drawing.Color.Gray
            Else
                FlagR3C2.Enabled = False
                FlagR3C2.ForeColor = Drawing.Color.Gray
                FlagR3C4.Enabled = False
                FlagR3C4.ForeColor = Drawing.Color.Gray
            End If
            If g有無23FN <> 1 Then
                FlagR3C5.Enabled = False
                FlagR3C5.ForeColor = Drawing.Color.Gray
            End If

            If g有無24F = 1 Then
                FlagR4C3.Enabled = False
                FlagR4C3.ForeColor = Drawing.Color.Gray
            Else
                FlagR4C2.Enabled = False
                FlagR4C2.ForeColor = Drawing.Color.Gray
                FlagR4C4.Enabled = False
                FlagR4C4.ForeColor = Drawing.Color.Gray
            End If
            If g有無24FN <> 1 Then
                FlagR4C5.Enabled = False
                FlagR4C5.ForeColor = Drawing.Color.Gray
            End If

            ' Before the first cutoff date the label text is replaced with 様式Ｚ; otherwise the text
            ' from the markup is kept.
            LblYoushiki15.Text = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), "様式Ｚ", LblYoushiki15.Text)   '2017年度までは「様式Ｚ」と表示

            ' 様式X4 boxes are enabled and black only for years before the cutoff, and disabled and
            ' grey from then on. Sql_Select_Set_Hk likewise selects X4 columns only for the
            ' earlier years, and the group-3 save skips disabled boxes.
            For Each ci As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames.Equals("様式X4"))
                Dim chk As CheckBox = CType(Page.FindControl(ci._Id), CheckBox)

                chk.Enabled = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), True, False)   'Eraに応じて有効/無効を切換(2017年までは有効)
                chk.ForeColor = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), Drawing.Color.Black, Drawing.Color.Gray)   'Eraに応じて色を切換
            Next

            ' Only the 様式Y12 entry with Div 4 follows the X4 rule; the other Div entries are left
            ' as the markup set them.
            For Each ci As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames.Equals("様式Y12") And x._Kbn = 4)
                Dim chk As CheckBox = CType(Page.FindControl(ci._Id), CheckBox)

                chk.Enabled = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), True, False)   'Eraに応じて有効/無効を切換(2017年までは有効)
                chk.ForeColor = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), Drawing.Color.Black, Drawing.Color.Gray)   'Eraに応じて色を切換
            Next

            For Each ci As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames.Equals("様式2"))
                Dim chk As CheckBox = CType(Page.FindControl(ci._Id), CheckBox)

                chk.Enabled = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), True, False)   'Eraに応じて有効/無効を切換(2017年までは有効)
                chk.ForeColor = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), Drawing.Color.Black, Drawing.Color.Gray)   'Eraに応じて色を切換
            Next

            ' 様式Z works the other way round: disabled before the cutoff and enabled from it on.
            ' The Enabled test uses < while the colour test uses >=, which gives the same split.
            For Each ci As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames.Equals("様式Z"))
                Dim chk As CheckBox = CType(Page.FindControl(ci._Id), CheckBox)

                chk.Enabled = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), False, True)   'Eraに応じて有効/無効を切換(2018年から有効)
                chk.ForeColor = If(gﾈﾝﾄﾞ >= CType("2018/01/01", Date), Drawing.Color.Black, Drawing.Color.Gray)   'Eraに応じて色を切換
            Next

            ' The Div 6 box of 様式Y12 uses a second, later cutoff literal and is locked from that
            ' year on.
            For Each ci As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames.Equals("様式Y12") And x._Kbn = 6)
                Dim chk As CheckBox = CType(Page.FindControl(ci._Id), CheckBox)

                chk.Enabled = If(gﾈﾝﾄﾞ < CType("2020/01/01", Date), True, False)   'Eraに応じて有効/無効を切換(2020年から無効)
                chk.ForeColor = If(gﾈﾝﾄﾞ < CType("2020/01/01", Date), Drawing.Color.Black, Drawing.Color.Gray)   'Eraに応じて色を切換
            Next

            'execute data set
            Call Data_Set()

            ' Runs after Data_Set has set the 様式30 boxes. The master box FlagR6C1 starts checked
            ' only when every one of the 24 is checked; for example, 24 checked sets it and 23
            ' checked leaves it as the markup set it.
            Dim nInputFlagValOnYS As Integer = 0
            For Each ci As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._YoshikiName.Contains("様式３０"))
                Dim wChk As CheckBox = CType(Page.FindControl(ci._Id), CheckBox)
                If wChk.Checked Then
                    nInputFlagValOnYS += 1
                End If
            Next
            If nInputFlagValOnYS = UpdateTableInfoTbl.Where(Function(x) x._YoshikiName.Contains("様式３０")).Count Then FlagR6C1.Checked = True

            'Set focus
            For Each pobj In Page.Controls
                ' Looks only one level below each top-level control, and only at TextBox controls.
                ' The late-bound Visible and ReadOnly checks rely on the type test just above.
                For Each obj In pobj.Controls
                    If obj.GetType().ToString() = "System.Web.UI.WebControls.TextBox" Then
                        If obj.Visible = True And obj.ReadOnly = False Then
                            obj.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Three reads share one connection: a single joined row for group 1, one row per 区分 for group
    ''' 2, and one row for group 3. Whenever a query returns no rows, every checkbox of that group
    ''' is disabled and greyed, on top of the year rules already applied. Returns True only when all
    ''' three reads finished; an exception is logged and shown through JMsgBox.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Dim myDr As OdbcDataReader = Nothing
        Dim strSql As String = ""
        Dim strSql1 As String = ""
        Dim strSql2 As String = ""
        Dim cn As New OdbcDbIf
        Dim fl_cn As Boolean = False
        Dim fl_rtn As Boolean = False

        Data_Set = False

        '制御対象テーブルを参照してコントロール項目内容毎の検索語文を生成

        strSql = Sql_Select_Set_Kb()    'SQL区分
        ' All three statements are built before connecting, since the builders only read page
        ' fields.
        strSql1 = Sql_Select_Set_Jg()    'SQL区分30
        strSql2 = Sql_Select_Set_Hk()   '制御対象テーブル複数参照SQL(※注: X4,Y14,様式2,様式Zなど区分や被保険者区分があるもの)

        Try
            'データベース接続オープン
            Call cn.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)

            ' Set only after Connect returns, so the Finally block disconnects only an open
            ' connection.
            fl_cn = True

            'SQL実行
            myDr = cn.ExecuteSql2(strSql, -1)
            ' Only the first row is used. Because Sql_Select_Set_Kb uses inner joins, a row comes
            ' back only when every joined table has a row for the key. For example, if g有無21F is 1
            ' but 様式21HF32 has no row, the query returns nothing and all group-1 boxes are locked.
            If myDr.HasRows Then
                myDr.Read()
                Call Gamen_Set(myDr, 1)
            Else
                For Each ci As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._SubSysId = 1)
                    Dim chk As CheckBox = CType(Page.FindControl(ci._Id), CheckBox)
                    chk.Enabled = False
                    chk.ForeColor = Drawing.Color.Gray
                Next
            End If

            'SQL実行
            myDr.Dispose()
            ' The previous reader is disposed before the next query runs on the same connection.
            myDr = cn.ExecuteSql2(strSql1, -1)
            If myDr.HasRows Then
                ' Each 様式30 row gets its own Gamen_Set call, and each call overwrites gupdchk(1).
                ' After Data_Set, Session("UpdChk") therefore reflects the last group that
                ' returned rows.
                Do While myDr.Read
                    Call Gamen_Set(myDr, 2)
                Loop
            Else
                For Each ci As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._SubSysId = 2)
                    Dim chk As CheckBox = CType(Page.FindControl(ci._Id), CheckBox)
                    chk.Enabled = False
                    chk.ForeColor = Drawing.Color.Gray
                Next
            End If

            'SQL実行
            myDr.Dispose()
            myDr = cn.ExecuteSql2(strSql2, -1)

            ' The group-3 query is driven from 様式Z and only left-joins the other tables. With no
            ' 様式Z row for the key, the whole group is locked even if Y12, X4 or 様式2 rows exist.
            If myDr.HasRows Then
                Do While myDr.Read
                    Call Gamen_Set(myDr, 3)
                Loop
            Else
                For Each ci As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._SubSysId = 3)
                    Dim chk As CheckBox = CType(Page.FindControl(ci._Id), CheckBox)
                    chk.Enabled = False
                    chk.ForeColor = Drawing.Color.Gray
                Next
            End If

            fl_rtn = True

        Catch ex As Exception
            ' The log line carries the fixed label 入力制御調交 and this method's name, obtained by
            ' reflection.
            Call LogWrite("入力制御調交", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Call JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        Finally
            'データベース切断
            If fl_cn = True Then cn.Disconnect()
            ' Disposing the reader here covers an exception thrown between queries as well as the
            ' normal path.
            If Not myDr Is Nothing Then myDr.Dispose()

        End Try

        Return fl_rtn

    End Function

    ''' <summary>
    ''' Writes three groups in one transaction. 様式第２ tables get one UPDATE per distinct table
    ''' covering all of that table's columns. 様式30 gets one UPDATE per 区分 entry. Group-3 tables get
    ''' one UPDATE per Div for 様式Y12 and one per table otherwise. Any exception rolls everything
    ''' back and returns False; an UPDATE that matches no row is only logged and does not stop the
    ''' save.
    ''' </summary>
    Private Function Data_Update() As Boolean
        Dim sql As New StringBuilder
        Dim oCm As New OdbcDbIf
        Dim fl_cn As Boolean = False
        Dim fl_rtn As Boolean = False

        Data_Update = False

        Try
            Dim nUpdateFlag As Integer

            '【処理概要】
            'UpdateTableInfoTblに保持する更新対象テーブル情報のうち様式第２用のものを取り出して
            'テーブル名を格納するSQL用リストに詰める
            Dim sqlParams As New List(Of String)

            ' A table is listed once for each of its enabled boxes, and Distinct below reduces
            ' that to one statement per table. When any box of a table is enabled, the inner loop
            ' writes every column mapped to that table, including locked ones, using their current
            ' Checked state.
            For Each UpdateTableInfoElement As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._YoshikiName.Contains("様式第２") And CType(Page.FindControl(x._Id), CheckBox).Enabled)
                sqlParams.Add(UpdateTableInfoElement._TableNames)
            Next

            Dim dtNow As DateTime = DateTime.Now
            ' The 19-character date-time text is followed by the unpadded millisecond count, and
            ' the cut to 20 characters keeps only its first digit. For example, 250 ms keeps "2"
            ' and 7 ms keeps "7". Since Millisecond always adds at least one digit, the string
            ' always has at least 20 characters.
            gupdchk(0) = dtNow.ToString("yyyy/MM/dd HH:mm:ss") & dtNow.Millisecond
            gupdchk(0) = gupdchk(0).Substring(0, 20) '先頭20文字まで取得

            'トランザクション開始
            oCm.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)
            fl_cn = True
            ' Every UPDATE below runs inside this transaction, so either all groups are saved or
            ' none are.
            oCm.BeginTransaction()

            Dim nExecutedUpdateNum As Integer = 0 'SQL実行の成功数をカウント
            Dim nConfirmedUpdateNum As Integer = sqlParams.Distinct.Count   '予定されているSQL実行数(重複除去後)を取得

            '様式第２のリストから重複を除去した上で全件をループ
            For Each TableItem In sqlParams.Distinct()
                'UpdateTableInfoTbl ・・・コントロールID・サブシステムID・入力フラグ条件 等を保持する
                Dim ItemToBeRegisterd As ControlTargetTableInfo

                sql.Clear()
                ' Worked example for 様式2H with C1 checked, C2 unchecked and C3 checked: "Update
                ' 様式2H Set updchk = '<stamp>', 入力フラグ = 1, 入力フラグ２ = 0, 入力フラグ３ = 1 Where 年度 = ...
                ' ;".
                sql.Append(String.Format("Update {0} Set updchk = '{1}'", TableItem, gupdchk(0)))

                'UpdateTableInfoTblに登録されている更新制御対象項目を取り出してSet句を作成     
                For Each ItemToBeRegisterd In UpdateTableInfoTbl.Where(Function(x) x._TableNames = TableItem)
                    ' Checked writes 1 and unchecked 0. Locked 様式第２ boxes were left out above, so
                    ' their tables keep the flags already stored.
                    nUpdateFlag = IIf(CType(Page.FindControl(ItemToBeRegisterd._Id), CheckBox).Checked, 1, 0)
                    sql.Append(String.Format(", {0} = {1}", ItemToBeRegisterd._TableItem, nUpdateFlag.ToString))
                Next

                ' Uses the same three-part key as the SELECTs, so the update targets the rows that
                ' were displayed. 年度 is written from the Date value inside quotes, as in the
                ' reads.
                sql.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))
                sql.Append(";")

                'update実行
                If oCm.ExecuteSql5(sql.ToString, -1) = 0 Then
                    Call LogWrite("入力制御調交", System.Reflection.MethodBase.GetCurrentMethod().Name, String.Format("{0}テーブルに更新対象レコードがありませんでした [年度:{1} 都道府県番号:{2} 保険者番号:{3}]", TableItem, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))
                Else
                    nExecutedUpdateNum += 1 'update実行件数を加算
                End If
            Next

            sqlParams.Clear()   '様式３０SQL実行処理のため一旦クリア

            ' Unlike the other groups, no Enabled filter is applied here. All 24 entries produce
            ' an UPDATE even when Data_Set locked them after finding no 様式30 rows; those
            ' statements just log zero rows.
            For Each UpdateTableInfoElement As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._YoshikiName.Contains("様式３０"))
                sqlParams.Add(UpdateTableInfoElement._TableNames)
            Next

            Dim nExecutedUpdate As Integer = 0

            nConfirmedUpdateNum += sqlParams.Distinct.Count

            For Each TableItem In sqlParams.Distinct()
                Dim ItemToBeRegisterd As ControlTargetTableInfo

                ' One statement per 区分 entry. For example, a checked box with 区分 3 produces
                ' "Update 様式30 Set updchk = '<stamp>', 入力フラグ = 1 Where ... And 区分=3;".
                For Each ItemToBeRegisterd In UpdateTableInfoTbl.Where(Function(x) x._TableNames = TableItem)
                    sql.Clear()
                    sql.Append(String.Format("Update {0} Set updchk = '{1}'", TableItem, gupdchk(0)))
                    nUpdateFlag = IIf(CType(Page.FindControl(ItemToBeRegisterd._Id), CheckBox).Checked, 1, 0)
                    sql.Append(String.Format(", {0} = {1}", ItemToBeRegisterd._TableItem, nUpdateFlag.ToString))
                    sql.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And 区分={3}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ItemToBeRegisterd._Kbn.ToString))
                    sql.Append(";")

                    If oCm.ExecuteSql5(sql.ToString, -1) = 0 Then
                        Call LogWrite("入力制御調交", System.Reflection.MethodBase.GetCurrentMethod().Name, String.Format("{0}テーブルに更新対象レコードがありませんでした [年度:{1} 都道府県番号:{2} 保険者番号:{3} 区分:{4}]", TableItem, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ItemToBeRegisterd._Kbn))
                    Else
                        nExecutedUpdate += 1
                    End If
                Next
            Next

            If nExecutedUpdate = sqlParams.Count Then
                nExecutedUpdateNum += 1
            End If

            sqlParams.Clear()

            ' Only enabled group-3 boxes list their tables, so the year rules in Page_Load decide
            ' which group-3 tables are touched. For example, X4 and 様式2 are skipped from the
            ' cutoff on, and 様式Z before it.
            For Each UpdateTableInfoElement As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._SubSysId = 3 And CType(Page.FindControl(x._Id), CheckBox).Enabled)
                sqlParams.Add(UpdateTableInfoElement._TableNames)
            Next

            ' Group 3 gets a fresh stamp, which can differ from the one used for the earlier
            ' groups. This later value is the one copied into gupdchk slots 1 to 4 after commit.
            dtNow = DateTime.Now
            gupdchk(0) = dtNow.ToString("yyyy/MM/dd HH:mm:ss") & dtNow.Millisecond
            gupdchk(0) = gupdchk(0).Substring(0, 20) '先頭20文字まで取得

            nConfirmedUpdateNum += sqlParams.Distinct.Count

            For Each TableItem In sqlParams.Distinct()
                Dim ItemToBeRegisterd As ControlTargetTableInfo

                sql.Clear()

                ' Each Div is a separate 様式Y12 row with the same column name, so each entry needs
                ' its own WHERE on Div. Once any Y12 box is enabled, every Y12 entry is written,
                ' including locked ones, for example Div 4 in later years.
                If TableItem.Equals("様式Y12") Then
                    Dim nExecutedYoushiki14UpdateCnt As Integer = 0

                    For Each ItemToBeRegisterd In UpdateTableInfoTbl.Where(Function(x) x._TableNames = TableItem)
                        sql.Clear()
                        sql.Append(String.Format("Update {0} Set updchk = '{1}'", TableItem, gupdchk(0)))
                        nUpdateFlag = If(CType(Page.FindControl(ItemToBeRegisterd._Id), CheckBox).Checked, 1, 0)
                        sql.Append(String.Format(", {0} = {1}", ItemToBeRegisterd._TableItem, nUpdateFlag.ToString))
                        sql.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div={3}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ItemToBeRegisterd._Kbn.ToString))
                        sql.Append(";")

                        If oCm.ExecuteSql5(sql.ToString, -1) = 0 Then
                            Call LogWrite("入力制御調交", System.Reflection.MethodBase.GetCurrentMethod().Name, String.Format("{0}テーブルに更新対象レコードがありませんでした [年度:{1} 都道府県番号:{2} 保険者番号:{3} DIV:{4}]", TableItem, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ItemToBeRegisterd._Kbn))
                        Else
                            nExecutedYoushiki14UpdateCnt += 1
                        End If
                    Next
                    If nExecutedYoushiki14UpdateCnt = UpdateTableInfoTbl.Where(Function(x) x._TableNames = TableItem).Count Then nExecutedUpdateNum += 1
                Else
                    ' Other group-3 tables have one row per key, so all their columns are combined
                    ' into a single statement, in the same way as the 様式第２ group.
                    sql.Append(String.Format("Update {0} Set updchk = '{1}'", TableItem, gupdchk(0)))

                    For Each ItemToBeRegisterd In UpdateTableInfoTbl.Where(Function(x) x._TableNames = TableItem)
                        nUpdateFlag = If(CType(Page.FindControl(ItemToBeRegisterd._Id), CheckBox).Checked, 1, 0)
                        sql.Append(String.Format(", {0} = {1}", ItemToBeRegisterd._TableItem, nUpdateFlag.ToString))
                    Next

                    sql.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))
                    sql.Append(";")

                    If oCm.ExecuteSql5(sql.ToString, -1) = 0 Then
                        Call LogWrite("入力制御調交", System.Reflection.MethodBase.GetCurrentMethod().Name, String.Format("{0}テーブルに更新対象レコードがありませんでした [年度:{1} 都道府県番号:{2} 保険者番号:{3}]", TableItem, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))
                    Else
                        nExecutedUpdateNum += 1
                    End If
                End If
            Next

            ' Reached only when no statement threw. Zero-row updates do not prevent the commit.
            oCm.CommitTransaction() 'トランザクション確定

            ' After a successful save, slots 1 to 4 hold the new stamp and are written back to
            ' Session, replacing the values Gamen_Set stored during loading.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)
            gupdchk(4) = gupdchk(0)
            Session("UpdChk") = gupdchk

            fl_rtn = True

        Catch ex As Exception
            ' Rollback is attempted only after the connection was opened, since the transaction
            ' cannot exist before that.
            If fl_cn Then oCm.RollbackTransaction() '接続中ならトランザクションをロールバック
            Call LogWrite("入力制御調交", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Call JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        Finally
            If fl_cn = True Then
                oCm.Disconnect() 'コネクションオープン中なら状況に関わらず切断
            End If
        End Try

        Return fl_rtn

    End Function

    ''' <summary>
    ''' Builds one SELECT that inner-joins 様式2H (tb1) with 様式22H, 様式23H0, 様式24H and 様式24H0, plus
    ''' each 附表 table whose g有無 value is 1, all on the same key. With every flag at 0 the result has
    ''' 20 columns from five tables, and each flag at 1 adds two columns and one join. The tbN_
    ''' aliases are the names Gamen_Set type 1 reads.
    ''' </summary>
    Private Function Sql_Select_Set_Kb() As String

        Dim sql_value As String = ""

        sql_value = "select "
        sql_value += " tb1.年度 as tb1_年度"
        sql_value += ", tb1.都道府県番号 as tb1_都道府県番号"
        sql_value += ", tb1.保険者番号 as tb1_保険者番号"
        sql_value += ", tb1.UPDCHK as tb1_UPDCHK"
        sql_value += ", tb2.UPDCHK as tb2_UPDCHK"
        sql_value += ", tb3.UPDCHK as tb3_UPDCHK"
        sql_value += ", tb4.UPDCHK as tb4_UPDCHK"
        sql_value += ", tb1.入力フラグ as tb1_入力フラグ"
        sql_value += ", tb1.入力フラグ２ as tb1_入力フラグ２"
        sql_value += ", tb1.入力フラグ３ as tb1_入力フラグ３"
        sql_value += ", tb2.入力フラグ as tb2_入力フラグ"
        sql_value += ", tb2.入力フラグ２ as tb2_入力フラグ２"
        sql_value += ", tb2.入力フラグ３ as tb2_入力フラグ３"
        sql_value += ", tb3.入力フラグ as tb3_入力フラグ"
        sql_value += ", tb3.入力フラグ２ as tb3_入力フラグ２"
        sql_value += ", tb3.入力フラグ３ as tb3_入力フラグ３"
        sql_value += ", tb4.入力フラグ as tb4_入力フラグ"

        ' The column and join for each 附表 depend on the same g有無 test that adds its list entry.
        ' Gamen_Set therefore asks only for the tb5 to tb13 columns that were actually selected.
        If g有無21F = 1 Then
            sql_value += ", tb5.UPDCHK as tb5_UPDCHK"
            sql_value += ", tb5.入力フラグ as tb5_入力フラグ"
        End If
        If g有無21FN = 1 Then
            sql_value += ", tb6.UPDCHK as tb6_UPDCHK"
            sql_value += ", tb6.入力フラグ as tb6_入力フラグ"
        End If
        If g有無22F = 1 Then
            sql_value += ", tb7.UPDCHK as tb7_UPDCHK"
            sql_value += ", tb7.入力フラグ as tb7_入力フラグ"
        End If
        If g有無22FN = 1 Then
            sql_value += ", tb8.UPDCHK as tb8_UPDCHK"
            sql_value += ", tb8.入力フラグ as tb8_入力フラグ"
        End If
        If g有無23F = 1 Then
            sql_value += ", tb9.UPDCHK as tb9_UPDCHK"
            sql_value += ", tb9.入力フラグ as tb9_入力フラグ"
        End If
        If g有無23FN = 1 Then
            sql_value += ", tb10.UPDCHK as tb10_UPDCHK"
            sql_value += ", tb10.入力フラグ as tb10_入力フラグ"
        End If
        sql_value += ", tb11.入力フラグ as tb11_入力フラグ"
        sql_value += ", tb11.入力フラグ２ as tb11_入力フラグ２"
        sql_value += ", tb11.入力フラグ３ as tb11_入力フラグ３"
        If g有無24F = 1 Then
            sql_value += ", tb12.UPDCHK as tb12_UPDCHK"
            sql_value += ", tb12.入力フラグ as tb12_入力フラグ"
        End If
        If g有無24FN = 1 Then
            sql_value += ", tb13.UPDCHK as tb13_UPDCHK"
            sql_value += ", tb13.入力フラグ as tb13_入力フラグ"
        End If
        sql_value += " from 様式2H as tb1"
        sql_value += " inner join 様式22H as tb2 on tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        sql_value += " inner join 様式23H0 as tb3 on tb1.年度 = tb3.年度 And tb1.都道府県番号 = tb3.都道府県番号 And tb1.保険者番号 = tb3.保険者番号"
        sql_value += " inner join 様式24H as tb4 on tb1.年度 = tb4.年度 And tb1.都道府県番号 = tb4.都道府県番号 And tb1.保険者番号 = tb4.保険者番号"
        sql_value += " inner join 様式24H0 as tb11 on tb1.年度 = tb11.年度 And tb1.都道府県番号 = tb11.都道府県番号 And tb1.保険者番号 = tb11.保険者番号"
        If g有無21F = 1 Then
            sql_value += " inner join 様式21HF32 as tb5 on tb1.年度 = tb5.年度 And tb1.都道府県番号 = tb5.都道府県番号 And tb1.保険者番号 = tb5.保険者番号"
        End If
        If g有無21FN = 1 Then
            sql_value += " inner join 様式21HF32N as tb6 on tb1.年度 = tb6.年度 And tb1.都道府県番号 = tb6.都道府県番号 And tb1.保険者番号 = tb6.保険者番号"
        End If
        If g有無22F = 1 Then
            sql_value += " inner join 様式22HF32 as tb7 on tb1.年度 = tb7.年度 And tb1.都道府県番号 = tb7.都道府県番号 And tb1.保険者番号 = tb7.保険者番号"
        End If
        If g有無22FN = 1 Then
            sql_value += " inner join 様式22HF32N as tb8 on tb1.年度 = tb8.年度 And tb1.都道府県番号 = tb8.都道府県番号 And tb1.保険者番号 = tb8.保険者番号"
        End If
        If g有無23F = 1 Then
            sql_value += " inner join 様式23HF03 as tb9 on tb1.年度 = tb9.年度 And tb1.都道府県番号 = tb9.都道府県番号 And tb1.保険者番号 = tb9.保険者番号"
        End If
        If g有無23FN = 1 Then
            sql_value += " inner join 様式23HF03N as tb10 on tb1.年度 = tb10.年度 And tb1.都道府県番号 = tb10.都道府県番号 And tb1.保険者番号 = tb10.保険者番号"
        End If
        If g有無24F = 1 Then
            sql_value += " inner join 様式24HF032 as tb12 on tb1.年度 = tb12.年度 And tb1.都道府県番号 = tb12.都道府県番号 And tb1.保険者番号 = tb12.保険者番号"
        End If
        If g有無24FN = 1 Then
            sql_value += " inner join 様式24HF032N as tb13 on tb1.年度 = tb13.年度 And tb1.都道府県番号 = tb13.都道府県番号 And tb1.保険者番号 = tb13.保険者番号"
        End If
        ' Only tb1 is filtered; the inner joins carry the key to every other table.
        sql_value += String.Format(" Where tb1.年度 = '{0}' and tb1.都道府県番号 = {1} and tb1.保険者番号 = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString)

        sql_value += ";"

        Sql_Select_Set_Kb = sql_value

    End Function

    ''' <summary>
    ''' Returns every 様式30 row for the key, whatever its 区分. Data_Set passes each row to Gamen_Set
    ''' type 2, which matches it to a checkbox by 区分.
    ''' </summary>
    Private Function Sql_Select_Set_Jg() As String

        Dim sql_value As String = ""

        sql_value = "select "
        sql_value += " tb1.年度 as tb1_年度"
        sql_value += ", tb1.都道府県番号 as tb1_都道府県番号"
        sql_value += ", tb1.保険者番号 as tb1_保険者番号"
        sql_value += ", tb1.区分 as tb1_区分"
        sql_value += ", tb1.UPDCHK as tb1_UPDCHK"
        sql_value += ", tb1.入力フラグ as tb1_入力フラグ"
        sql_value += " from 様式30 as tb1"
        sql_value += String.Format(" Where tb1.年度 = '{0}' and tb1.都道府県番号 = {1} and tb1.保険者番号 = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString)

        sql_value += ";"

        Sql_Select_Set_Jg = sql_value

    End Function

    ''' <summary>
    ''' Builds one CTE per 様式Y12 Div (1, 2, 4, 5, 6, 7) filtered by the key, then selects from 様式Z
    ''' and left-joins each CTE. A missing Y12 row therefore reads as 0 through coalesce rather than
    ''' removing the 様式Z row. The YY14_n aliases are the names Gamen_Set type 3 reads.
    ''' </summary>
    Private Function Sql_Select_Set_Hk() As String
        Dim sql As New StringBuilder

        sql.Append("With")
        sql.Append(" 様式Y12_1 as (Select 年度, 都道府県番号, 保険者番号, 入力フラグ From 様式Y12")
        sql.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div = 1)", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
        sql.Append(", 様式Y12_2 as (Select 年度, 都道府県番号, 保険者番号, 入力フラグ From 様式Y12")
        sql.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div = 2)", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
        sql.Append(", 様式Y12_4 as (Select 年度, 都道府県番号, 保険者番号, 入力フラグ From 様式Y12")
        sql.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div = 4)", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
        sql.Append(", 様式Y12_5 as (Select 年度, 都道府県番号, 保険者番号, 入力フラグ From 様式Y12")
        sql.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div = 5)", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
        sql.Append(", 様式Y12_6 as (Select 年度, 都道府県番号, 保険者番号, 入力フラグ From 様式Y12")
        sql.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div = 6)", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
        sql.Append(", 様式Y12_7 as (Select 年度, 都道府県番号, 保険者番号, 入力フラグ From 様式Y12")
        sql.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div = 7)", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
        sql.Append("Select")
        sql.Append(" Y0Z.UPDCHK as Y0Z_UPDCHK")
        sql.Append(", coalesce(Y0Z.入力フラグ01, 0) as Y0Z_入力フラグ01")
        sql.Append(", coalesce(YY14_1.入力フラグ, 0) as YY14_入力フラグ1")
        sql.Append(", coalesce(YY14_2.入力フラグ, 0) as YY14_入力フラグ2")
        sql.Append(", coalesce(YY14_4.入力フラグ, 0) as YY14_入力フラグ4")
        sql.Append(", coalesce(YY14_5.入力フラグ, 0) as YY14_入力フラグ5")
        sql.Append(", coalesce(YY14_6.入力フラグ, 0) as YY14_入力フラグ6")
        sql.Append(", coalesce(YY14_7.入力フラグ, 0) as YY14_入力フラグ7")

        ' The X4 and 様式2 columns and joins are added only before the cutoff date. Gamen_Set uses
        ' the same test before reading the YX4_ and Y02_ columns.
        If gﾈﾝﾄﾞ < CType("2018/01/01", Date) Then
            sql.Append(", coalesce(YX4.入力フラグ01, 0) as YX4_入力フラグ01")
            sql.Append(", coalesce(YX4.入力フラグ02, 0) as YX4_入力フラグ02")
            sql.Append(", coalesce(YX4.入力フラグ03, 0) as YX4_入力フラグ03")
            sql.Append(", coalesce(YX4.入力フラグ06, 0) as YX4_入力フラグ06")
            sql.Append(", coalesce(YX4.入力フラグ04, 0) as YX4_入力フラグ04")
            sql.Append(", coalesce(YX4.入力フラグ05, 0) as YX4_入力フラグ05")
            sql.Append(", coalesce(Y02.入力フラグ01, 0) as Y02_入力フラグ01")
            sql.Append(", coalesce(Y02.入力フラグ02, 0) as Y02_入力フラグ02")
            sql.Append(", coalesce(Y02.入力フラグ03, 0) as Y02_入力フラグ03")
        End If
        sql.Append(" From 様式Z as Y0Z")
        sql.Append(" Left Join 様式Y12_1 as YY14_1 On Y0Z.年度 = YY14_1.年度 And Y0Z.都道府県番号 = YY14_1.都道府県番号 And Y0Z.保険者番号 = YY14_1.保険者番号")
        sql.Append(" Left Join 様式Y12_2 as YY14_2 On Y0Z.年度 = YY14_2.年度 And Y0Z.都道府県番号 = YY14_2.都道府県番号 And Y0Z.保険者番号 = YY14_2.保険者番号")
        sql.Append(" Left Join 様式Y12_4 as YY14_4 On Y0Z.年度 = YY14_4.年度 And Y0Z.都道府県番号 = YY14_4.都道府県番号 And Y0Z.保険者番号 = YY14_4.保険者番号")
        sql.Append(" Left Join 様式Y12_5 as YY14_5 On Y0Z.年度 = YY14_5.年度 And Y0Z.都道府県番号 = YY14_5.都道府県番号 And Y0Z.保険者番号 = YY14_5.保険者番号")
        sql.Append(" Left Join 様式Y12_6 as YY14_6 On Y0Z.年度 = YY14_6.年度 And Y0Z.都道府県番号 = YY14_6.都道府県番号 And Y0Z.保険者番号 = YY14_6.保険者番号")
        sql.Append(" Left Join 様式Y12_7 as YY14_7 On Y0Z.年度 = YY14_7.年度 And Y0Z.都道府県番号 = YY14_7.都道府県番号 And Y0Z.保険者番号 = YY14_7.保険者番号")

        If gﾈﾝﾄﾞ < CType("2018/01/01", Date) Then
            sql.Append(" Left Join 様式X4 as YX4 On Y0Z.年度 = YX4.年度 And Y0Z.都道府県番号 = YX4.都道府県番号 And Y0Z.保険者番号 = YX4.保険者番号")
            sql.Append(" Left Join 様式2 as Y02 On Y0Z.年度 = Y02.年度 And Y0Z.都道府県番号 = Y02.都道府県番号 And Y0Z.保険者番号 = Y02.保険者番号")
        End If

        ' Only 様式Z is filtered by the key; the CTEs are already restricted to it, and the X4 and
        ' 様式2 joins carry the key.
        sql.Append(String.Format(" where Y0Z.年度='{0}' And Y0Z.都道府県番号 = {1} And Y0Z.保険者番号 = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))

        sql.Append(";")

        Return sql.ToString
    End Function

    ''' <summary>
    ''' Copies one reader row onto the checkboxes, using the column aliases of the query selected by
    ''' YoshikiType (1, 2 or 3). Each branch clears gupdchk(0), stores the row's UPDCHK values, and
    ''' saves the array to Session. The function returns True in every case.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader, ByVal YoshikiType As Integer) As Boolean

        If YoshikiType = 1 Then
            gupdchk(0) = String.Empty
            ' Slots 1 to 4 receive the UPDCHK of 様式2H, 様式22H, 様式23H0 and 様式24H in that order.
            gupdchk(1) = Rd("tb1_UPDCHK")
            gupdchk(2) = Rd("tb2_UPDCHK")
            gupdchk(3) = Rd("tb3_UPDCHK")
            gupdchk(4) = Rd("tb4_UPDCHK")
            Session("UpdChk") = gupdchk

            ' Each table name selects its alias. 様式24H0 is read as tb11 and 様式24H as tb4, so the
            ' aliases do not follow the row order on screen.
            For Each ci As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._YoshikiName.Contains("様式第２"))
                If ci._TableNames.Equals("様式2H") Then
                    If ci._TableItem.Equals("入力フラグ") Then
                        ' A box is checked only when the column equals 1; 0 or any other value
                        ' leaves it unchecked.
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb1_入力フラグ") = 1, True, False)
                    ElseIf ci._TableItem.Equals("入力フラグ２") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb1_入力フラグ２") = 1, True, False)
                    ElseIf ci._TableItem.Equals("入力フラグ３") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb1_入力フラグ３") = 1, True, False)
                    End If
                ElseIf ci._TableNames.Equals("様式22H") Then
                    If ci._TableItem.Equals("入力フラグ") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb2_入力フラグ") = 1, True, False)
                    ElseIf ci._TableItem.Equals("入力フラグ２") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb2_入力フラグ２") = 1, True, False)
                    ElseIf ci._TableItem.Equals("入力フラグ３") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb2_入力フラグ３") = 1, True, False)
                    End If
                ElseIf ci._TableNames.Equals("様式23H0") Then
                    If ci._TableItem.Equals("入力フラグ") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb3_入力フラグ") = 1, True, False)
                    ElseIf ci._TableItem.Equals("入力フラグ２") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb3_入力フラグ２") = 1, True, False)
                    ElseIf ci._TableItem.Equals("入力フラグ３") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb3_入力フラグ３") = 1, True, False)
                    End If
                ElseIf ci._TableNames.Equals("様式24H0") Then
                    If ci._TableItem.Equals("入力フラグ") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb11_入力フラグ") = 1, True, False)
                    ElseIf ci._TableItem.Equals("入力フラグ２") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb11_入力フラグ２") = 1, True, False)
                    ElseIf ci._TableItem.Equals("入力フラグ３") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb11_入力フラグ３") = 1, True, False)
                    End If
                ElseIf ci._TableNames.Equals("様式24H") Then
                    If ci._TableItem.Equals("入力フラグ") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb4_入力フラグ") = 1, True, False)
                    End If
                ElseIf ci._TableNames.Equals("様式21HF32") Then
                    If ci._TableItem.Equals("入力フラグ") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb5_入力フラグ") = 1, True, False)
                    End If
                ElseIf ci._TableNames.Equals("様式21HF32N") Then
                    If ci._TableItem.Equals("入力フラグ") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb6_入力フラグ") = 1, True, False)
                    End If
                ElseIf ci._TableNames.Equals("様式22HF32") Then
                    If ci._TableItem.Equals("入力フラグ") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb7_入力フラグ") = 1, True, False)
                    End If
                ElseIf ci._TableNames.Equals("様式22HF32N") Then
                    If ci._TableItem.Equals("入力フラグ") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb8_入力フラグ") = 1, True, False)
                    End If
                ElseIf ci._TableNames.Equals("様式23HF03") Then
                    If ci._TableItem.Equals("入力フラグ") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb9_入力フラグ") = 1, True, False)
                    End If
                ElseIf ci._TableNames.Equals("様式23HF03N") Then
                    If ci._TableItem.Equals("入力フラグ") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb10_入力フラグ") = 1, True, False)
                    End If
                ElseIf ci._TableNames.Equals("様式24HF032") Then
                    If ci._TableItem.Equals("入力フラグ") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb12_入力フラグ") = 1, True, False)
                    End If
                ElseIf ci._TableNames.Equals("様式24HF032N") Then
                    If ci._TableItem.Equals("入力フラグ") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("tb13_入力フラグ") = 1, True, False)
                    End If
                End If
            Next

        ElseIf YoshikiType = 2 Then
            gupdchk(0) = String.Empty
            gupdchk(1) = Rd("tb1_UPDCHK")
            gupdchk(2) = String.Empty
            gupdchk(3) = String.Empty
            gupdchk(4) = String.Empty
            Session("UpdChk") = gupdchk


            Dim tempTable As ControlTargetTableInfo = New ControlTargetTableInfo

            ' Picks the 様式30 entry whose _Kbn equals the row's 区分; for example, a row with 区分 13
            ' sets FlagR9C1.
            tempTable = UpdateTableInfoTbl.Find(Function(x) x._YoshikiName.Contains("様式３０") And x._Kbn = Rd("tb1_区分"))

            If Not IsNothing(tempTable) Then CType(Page.FindControl(tempTable._Id), CheckBox).Checked = If(Rd("tb1_入力フラグ") = 1, True, False)
        ElseIf YoshikiType = 3 Then
            gupdchk(0) = String.Empty
            gupdchk(1) = Rd("Y0Z_UPDCHK")
            gupdchk(2) = String.Empty
            gupdchk(3) = String.Empty
            gupdchk(4) = String.Empty
            Session("UpdChk") = gupdchk

            ' Walks the whole list, but only 様式X4, 様式2, 様式Y12 and 様式Z entries match a branch;
            ' entries from the other groups fall through unchanged.
            For Each ci As ControlTargetTableInfo In UpdateTableInfoTbl
                If ci._TableNames.Equals("様式X4") Then
                    If ci._TableItem.Equals("入力フラグ01") Then
                        ' The If operator evaluates only the chosen branch, so in later years the
                        ' YX4_ columns, which the query does not return then, are never read and
                        ' the box is forced unchecked.
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), If(Rd("YX4_入力フラグ01") = 1, True, False), False)
                    ElseIf ci._TableItem.Equals("入力フラグ02") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), If(Rd("YX4_入力フラグ02") = 1, True, False), False)
                    ElseIf ci._TableItem.Equals("入力フラグ03") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), If(Rd("YX4_入力フラグ03") = 1, True, False), False)
                    ElseIf ci._TableItem.Equals("入力フラグ06") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), If(Rd("YX4_入力フラグ06") = 1, True, False), False)
                    ElseIf ci._TableItem.Equals("入力フラグ04") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), If(Rd("YX4_入力フラグ04") = 1, True, False), False)
                    ElseIf ci._TableItem.Equals("入力フラグ05") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), If(Rd("YX4_入力フラグ05") = 1, True, False), False)
                    End If
                ElseIf ci._TableNames.Equals("様式2") Then
                    If ci._TableItem.Equals("入力フラグ01") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), If(Rd("Y02_入力フラグ01") = 1, True, False), False)
                    ElseIf ci._TableItem.Equals("入力フラグ02") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), If(Rd("Y02_入力フラグ02") = 1, True, False), False)
                    ElseIf ci._TableItem.Equals("入力フラグ03") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(gﾈﾝﾄﾞ < CType("2018/01/01", Date), If(Rd("Y02_入力フラグ03") = 1, True, False), False)
                    End If
                Else
                    If ci._TableNames.Equals("様式Y12") Then
                        ' Each Div value maps to its own YY14_ alias; an entry with a Div outside
                        ' these cases would be left untouched.
                        Select Case ci._Kbn
                            Case 1
                                CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("YY14_入力フラグ1") = 1, True, False)
                            Case 2
                                CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("YY14_入力フラグ2") = 1, True, False)
                            Case 4
                                CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("YY14_入力フラグ4") = 1, True, False)
                            Case 5
                                CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("YY14_入力フラグ5") = 1, True, False)
                            Case 6
                                CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("YY14_入力フラグ6") = 1, True, False)
                            Case 7
                                CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("YY14_入力フラグ7") = 1, True, False)
                        End Select
                    End If
                    If ci._TableNames.Equals("様式Z") Then
                        CType(Page.FindControl(ci._Id), CheckBox).Checked = If(Rd("Y0Z_入力フラグ01") = 1, True, False)
                    End If
                End If
            Next
        End If

        Return True

    End Function

    Private Function Gamen_Check() As Boolean
        Dim ctrl As TextBox = Nothing
        Dim retcnt As Integer = 0

        If retcnt <> 0 Then
            Call ctrl.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Copies the master box state to all 24 様式30 boxes, locked ones included; for example,
    ''' unchecking it clears every 区分. This handler runs on the auto-postback enabled in Page_Load.
    ''' </summary>
    Protected Sub FlagR6C1_CheckedChanged(sender As Object, e As EventArgs) Handles FlagR6C1.CheckedChanged

        For Each ci As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._YoshikiName.Contains("様式３０"))
            CType(Page.FindControl(ci._Id), CheckBox).Checked = If(CType(sender, CheckBox).Checked, True, False)
        Next

    End Sub

    ''' <summary>
    ''' Page_Load has already loaded the mapping list into the field, so removing the session copy
    ''' does not affect this request; it only forces a rebuild on the next load. On success, the
    ''' cancel confirmation is cleared and the user goes to 補助MENU.aspx. On failure, the page
    ''' re-renders with the alert from JMsgBox.
    ''' </summary>
    Protected Sub 登録ボタン_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 登録ボタン.Click

        Session.Remove("UpdateTableInfoTbl")
        If Gamen_Check() Then
            If Data_Update() Then
                キャンセルボタン.OnClientClick = ""
                Response.Redirect("補助MENU.aspx")
            End If
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Bound to キャンセルボタン, whose client-side confirm has already run. The session list is dropped so
    ''' the next visit starts from the database, and the user returns to gmenu or, when that is
    ''' empty, to 補助MENU.aspx.
    ''' </summary>
    Protected Sub 戻るボタン_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles キャンセルボタン.Click
        Session.Remove("UpdateTableInfoTbl")

        If gmenu = "" Then
            Response.Redirect("補助MENU.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim wGetRnd As New Random  'Ramdomオブジェクト生成
        Dim wRndNum As Integer     '乱数格納用

        wRndNum = wGetRnd.Next(99999)  '(0〜99998)までのランダムな値を取得
        ClientScript.RegisterStartupScript(Me.GetType(), _
                                           "Key" & wRndNum.ToString("00000"), _
                                           "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    ''' <summary>
    ''' Writes an alert script straight into the response, showing pMsg1 and pMsg2 on two lines.
    ''' Line breaks and quote characters are stripped from pMsg2 so the JavaScript string literal
    ''' stays intact; callers here pass a method name as pMsg1.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        'メッセージ中の改行・引用符を除去
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")

        Dim wMessage As String = "<script language=javascript>"
        wMessage = wMessage & "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        wMessage = wMessage & "</script>"
        Response.Write(wMessage)

    End Sub

    ''' <summary>
    ''' Formats one log line with client IP, browser name and version, session ID, user,
    ''' ClassName_FunctionName, ex.Source and ex.Message, and hands it to cm.LogWrite.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        Dim wIPAdd As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim wBrowser As String = Request.Browser.Browser & Request.Browser.Version
        Dim wSession As String = String.Empty
        Dim wUser As String = guserid

        ' String.Empty.Equals returns False for Nothing, so the fallback to Session("USERID")
        ' applies only when guserid is an empty string.
        If String.Empty.Equals(wUser) AndAlso Not IsNothing(Session("USERID")) Then wUser = Session("USERID")
        If Not IsNothing(Session) Then wSession = Session.SessionID

        cm.LogWrite(String.Format("USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}", wIPAdd, wBrowser, wSession, wUser, ClassName, FunctionName, ex.Source, ex.Message))

    End Sub

    ''' <summary>
    ''' Same layout as the exception overload, with Msg in place of the exception source and
    ''' message; Data_Update uses it to record updates that matched no row.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal Msg As String)
        Dim wIPAdd As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim wBrowser As String = Request.Browser.Browser & Request.Browser.Version
        Dim wSession As String = String.Empty
        Dim wUser As String = guserid

        If String.Empty.Equals(wUser) AndAlso Not IsNothing(Session("USERID")) Then wUser = Session("USERID")
        If Not IsNothing(Session) Then wSession = Session.SessionID

        cm.LogWrite(String.Format("USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}", wIPAdd, wBrowser, wSession, wUser, ClassName, FunctionName, Msg))

    End Sub

    ''' <summary>
    ''' A value type, so the items yielded by Where or Find are copies; changing a field on a loop
    ''' variable would not change the entry stored in the list.
    ''' </summary>
    Private Structure ControlTargetTableInfo
        Public Sub New(ByVal Id As String, ByVal SubSysId As Integer, ByVal YoshikiName As String, ByVal TableNames As String, ByVal TableItem As String, Optional ByVal Kbn As Integer = 0)

            Me._Id = Id
            Me._SubSysId = SubSysId
            Me._YoshikiName = YoshikiName
            Me._TableNames = TableNames
            Me._TableItem = TableItem
            Me._Kbn = Kbn

        End Sub

        Public _Id As String
        ''' <summary>
        ''' 1 for the 様式第２ tables, 2 for 様式30 and 3 for the tables read by Sql_Select_Set_Hk;
        ''' Data_Set locks a whole group by this value when its query returns no rows.
        ''' </summary>
        Public _SubSysId As Integer
        Public _YoshikiName As String
        Public _TableNames As String
        Public _TableItem As String
        ''' <summary>
        ''' Defaults to 0. It holds 区分 for 様式30 entries and the Div value for 様式Y12 entries, and is
        ''' used in both WHERE clauses and row matching.
        ''' </summary>
        Public _Kbn As Integer

    End Structure

End Class
