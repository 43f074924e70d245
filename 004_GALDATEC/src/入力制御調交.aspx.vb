' Lets a user view and change a set of per-form input flags for the gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and
' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ key taken from the session parameter, each flag shown as a checkbox and stored in a
' column of one of several form tables. Page_Load builds a list mapping each checkbox ID to a
' subsystem, table, column and row value, and keeps it in Session across postbacks. On first load
' it also sets which boxes are enabled before Data_Set fills them. Data_Set runs three SELECTs
' built by the Sql_Select_Set_* functions and passes each row to Gamen_Set, which also records
' UPDCHK values in the shared gupdchk array and Session("UpdChk"). On registration Data_Update
' turns the same list back into UPDATE statements inside one transaction and stamps each updated
' row with a new timestamp.
Imports System.Text
Imports System.Data.Odbc

Public Class 入力制御調交
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Maps one checkbox to where its flag is stored. _SubSysId picks which of the three
    ''' SELECT/UPDATE groups handles it (1, 2 or 3), and _TableNames and _TableItem give the table
    ''' and column. _Kbn is the extra row key: it is used as 区分 for 様式30 rows and as Div for 様式Y12
    ''' rows, and stays 0 for tables with one row per key.
    ''' </summary>
    Private Structure ControlTargetTableInfo
        Public _Id As String             '対象コントロールID
        Public _SubSysId As Integer      'サブシステムID
        Public _YoshikiName As String    '様式名
        Public _TableNames As String     '対象テーブル名
        Public _TableItem As String      '対象テーブル項目
        Public _Kbn As Int32             '区分
        ''' <summary>
        ''' Kbn is optional, so entries for single-row tables can omit it and get 0.
        ''' </summary>
        Sub New(ByVal Id As String, ByVal SubSysId As Integer, ByVal YoshikiName As String, ByVal TableNames As String, ByVal TableItem As String, Optional ByVal Kbn As Int32 = 0)
            Me._Id = Id
            Me._SubSysId = SubSysId
            Me._YoshikiName = YoshikiName
            Me._TableNames = TableNames
            Me._TableItem = TableItem
            Me._Kbn = Kbn
        End Sub
    End Structure

    ''' <summary>
    ''' Copied from the session parameter; LogWrite falls back to Session("USERID") when it is
    ''' empty.
    ''' </summary>
    Private guserid As String

    ''' <summary>
    ''' Key values copied from the session parameter in Page_Load. Every SELECT and UPDATE in this
    ''' page filters on gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and gﾈﾝﾄﾞ is also compared with the
    ''' cutoff literals that decide which forms are available.
    ''' </summary>
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer

    ''' <summary>
    ''' Return URL used by 戻るボタン_Click; an empty value sends the user to 補助MENU.aspx instead.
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
    ''' Nine slots, indices 0 to 8, of which this page uses only 0 to 4. Slot 0 holds the timestamp
    ''' being written, and slots 1 to 4 hold the UPDCHK values last read or written. The array is
    ''' copied into Session("UpdChk") after each change so the next request reloads it in Page_Load.
    ''' </summary>
    Private gupdchk(8) As String

    Private cm As New ClsCommon
    Private pm As ClsCommon.Param_Struct = Nothing

    ''' <summary>
    ''' Read from 基様式選択表 in Page_Load, and only the value 1 counts as present. Each flag decides
    ''' three things that must stay in step: whether an attachment table is joined in
    ''' Sql_Select_Set_Kb, whether its checkbox entry is added to UpdateTableInfoTbl, and which
    ''' boxes are greyed out.
    ''' </summary>
    Private g有無21F, g有無21FN As Integer
    Private g有無22F, g有無22FN As Integer
    Private g有無23F, g有無23FN As Integer

    ''' <summary>
    ''' Central map from checkbox to table column. It is filled on first load and stored in Session,
    ''' and on postbacks this field is replaced by the stored list, so Data_Update and
    ''' FlagR6C1_CheckedChanged see the same entries that Data_Set used.
    ''' </summary>
    Private UpdateTableInfoTbl As New List(Of ControlTargetTableInfo)

    ''' <summary>
    ''' On a postback this runs before the button and checkbox event handlers, so the fields and
    ''' list it restores are ready for them. Only the first load reads the database into the
    ''' checkboxes; postbacks keep the posted checkbox state.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Response.Redirect with one argument ends the response, so without a session parameter
        ' nothing below runs.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        With pm
            guserid = .guserid
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = .gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = .gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            gﾈﾝｹﾞﾂ = .gﾈﾝｹﾞﾂ
            gﾈﾝﾄﾞ = .gﾈﾝﾄﾞ
            gdiv = .gdiv
            gmenu = .gmenu
            gikbn1 = .gikbn1
            gikbn2 = .gikbn2
            gikbn3 = .gikbn3
            gskbn1 = .gskbn1
            gskbn2 = .gskbn2
            gskbn3 = .gskbn3
        End With

        ' Joins the year of gﾈﾝﾄﾞ (4 digits), the year and month of gﾈﾝｹﾞﾂ (6 digits), and the
        ' zero-padded gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ (2), gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ (3) and gdiv (2) into a 17-character key.
        ' For example, values 5, 7 and 1 add 05, 007 and 01 after the ten date digits. A number
        ' wider than its pad, such as 123 in a d2 field, is not cut and makes the key longer.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' Restores the UPDCHK values stored by an earlier request; without a stored array, the
        ' nine-slot array from the field declaration stays empty.
        If Session("UpdChk") IsNot Nothing Then
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' Re-read on every request, including postbacks, even though the list below may come from
        ' Session. Convert.ToInt32 turns the returned value into an integer, and any value other
        ' than 1 is treated as absent.
        g有無21F = Convert.ToInt32(cm.Refer2("基様式選択表", "Y021F", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""))
        g有無21FN = Convert.ToInt32(cm.Refer2("基様式選択表", "Y021FN", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""))
        g有無22F = Convert.ToInt32(cm.Refer2("基様式選択表", "Y022F", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""))
        g有無22FN = Convert.ToInt32(cm.Refer2("基様式選択表", "Y022FN", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""))
        g有無23F = Convert.ToInt32(cm.Refer2("基様式選択表", "Y023F", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""))
        g有無23FN = Convert.ToInt32(cm.Refer2("基様式選択表", "Y023FN", "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""))

        ' The list is built on each first load and kept in Session, so postbacks reuse the
        ' entries chosen by the g有無 values of that load.
        If Not IsPostBack OrElse Session("UpdateTableInfoTbl") Is Nothing Then
            ' Clear guards against a reused instance. The order of Add calls fixes the order in
            ' which Data_Update walks tables and columns. The g有無 checks keep attachment entries
            ' out when their tables are not joined in Sql_Select_Set_Kb, so Gamen_Set never asks
            ' for a tb5 to tb10 column that the query lacks.
            With UpdateTableInfoTbl
                .Clear()
                ' Three boxes share table 様式2H and differ only in column, so Data_Update writes
                ' them in one UPDATE; the same pattern repeats for 様式22H and 様式23H0.
                .Add(New ControlTargetTableInfo("FlagR1C1", 1, "様式第２－１号", "様式2H", "入力フラグ"))
                .Add(New ControlTargetTableInfo("FlagR1C2", 1, "様式第２－１号", "様式2H", "入力フラグ２"))
                .Add(New ControlTargetTableInfo("FlagR1C3", 1, "様式第２－１号", "様式2H", "入力フラグ３"))
                If g有無21F = 1 Then .Add(New ControlTargetTableInfo("FlagR1C4", 1, "様式第２－１号附表（その３）", "様式21HF32", "入力フラグ"))
                If g有無21FN = 1 Then .Add(New ControlTargetTableInfo("FlagR1C5", 1, "様式第２－１号附表（その３）続き", "様式21HF32N", "入力フラグ"))

                .Add(New ControlTargetTableInfo("FlagR2C1", 1, "様式第２－２号", "様式22H", "入力フラグ"))
                .Add(New ControlTargetTableInfo("FlagR2C2", 1, "様式第２－２号", "様式22H", "入力フラグ２"))
                .Add(New ControlTargetTableInfo("FlagR2C3", 1, "様式第２－２号", "様式22H", "入力フラグ３"))
                If g有無22F = 1 Then .Add(New ControlTargetTableInfo("FlagR2C4", 1, "様式第２－２号附表（その３）", "様式22HF32", "入力フラグ"))
                If g有無22FN = 1 Then .Add(New ControlTargetTableInfo("FlagR2C5", 1, "様式第２－２号附表（その３）続き", "様式22HF32N", "入力フラグ"))

                .Add(New ControlTargetTableInfo("FlagR3C1", 1, "様式第２－３号", "様式23H0", "入力フラグ"))
                .Add(New ControlTargetTableInfo("FlagR3C2", 1, "様式第２－３号", "様式23H0", "入力フラグ２"))
                .Add(New ControlTargetTableInfo("FlagR3C3", 1, "様式第２－３号", "様式23H0", "入力フラグ３"))
                If g有無23F = 1 Then .Add(New ControlTargetTableInfo("FlagR3C4", 1, "様式第２－３号附表（その３）", "様式23HF03", "入力フラグ"))
                If g有無23FN = 1 Then .Add(New ControlTargetTableInfo("FlagR3C5", 1, "様式第２－３号附表（その３）続き", "様式23HF03N", "入力フラグ"))

                .Add(New ControlTargetTableInfo("FlagR4C1", 1, "様式第２－４号", "様式24H", "入力フラグ"))

                ' Subsystem 2: all 24 boxes point at the same column of 様式30 and differ by _Kbn 1
                ' to 24, which must equal the row's 区分. Gamen_Set finds a box by that value, and
                ' Data_Update issues one UPDATE per box.
                .Add(New ControlTargetTableInfo("FlagR7C1", 2, "様式３０（その１）", "様式30", "入力フラグ", 1))
                .Add(New ControlTargetTableInfo("FlagR7C2", 2, "様式３０（その２）", "様式30", "入力フラグ", 2))
                .Add(New ControlTargetTableInfo("FlagR7C3", 2, "様式３０（その３）", "様式30", "入力フラグ", 3))
                .Add(New ControlTargetTableInfo("FlagR7C4", 2, "様式３０（その４）", "様式30", "入力フラグ", 4))
                .Add(New ControlTargetTableInfo("FlagR7C5", 2, "様式３０（その５）", "様式30", "入力フラグ", 5))
                .Add(New ControlTargetTableInfo("FlagR7C6", 2, "様式３０（その６）", "様式30", "入力フラグ", 6))
                .Add(New ControlTargetTableInfo("FlagR8C1", 2, "様式３０（その７）", "様式30", "入力フラグ", 7))
                .Add(New ControlTargetTableInfo("FlagR8C2", 2, "様式３０（その８）", "様式30", "入力フラグ", 8))
                .Add(New ControlTargetTableInfo("FlagR8C3", 2, "様式３０（その９）", "様式30", "入力フラグ", 9))
                .Add(New ControlTargetTableInfo("FlagR8C4", 2, "様式３０（その10）", "様式30", "入力フラグ", 10))
                .Add(New ControlTargetTableInfo("FlagR8C5", 2, "様式３０（その11）", "様式30", "入力フラグ", 11))
                .Add(New ControlTargetTableInfo("FlagR8C6", 2, "様式３０（その12）", "様式30", "入力フラグ", 12))
                .Add(New ControlTargetTableInfo("FlagR9C1", 2, "様式３０（その13）", "様式30", "入力フラグ", 13))
                .Add(New ControlTargetTableInfo("FlagR9C2", 2, "様式３０（その14）", "様式30", "入力フラグ", 14))
                .Add(New ControlTargetTableInfo("FlagR9C3", 2, "様式３０（その15）", "様式30", "入力フラグ", 15))
                .Add(New ControlTargetTableInfo("FlagR9C4", 2, "様式３０（その16）", "様式30", "入力フラグ", 16))
                .Add(New ControlTargetTableInfo("FlagR9C5", 2, "様式３０（その17）", "様式30", "入力フラグ", 17))
                .Add(New ControlTargetTableInfo("FlagR9C6", 2, "様式３０（その18）", "様式30", "入力フラグ", 18))
                .Add(New ControlTargetTableInfo("FlagR10C1", 2, "様式３０（その19）", "様式30", "入力フラグ", 19))
                .Add(New ControlTargetTableInfo("FlagR10C2", 2, "様式３０（その20）", "様式30", "入力フラグ", 20))
                .Add(New ControlTargetTableInfo("FlagR10C3", 2, "様式３０（その21）", "様式30", "入力フラグ", 21))
                .Add(New ControlTargetTableInfo("FlagR10C4", 2, "様式３０（その22）", "様式30", "入力フラグ", 22))
                .Add(New ControlTargetTableInfo("FlagR10C5", 2, "様式３０（その23）", "様式30", "入力フラグ", 23))
                .Add(New ControlTargetTableInfo("FlagR10C6", 2, "様式３０（その24）", "様式30", "入力フラグ", 24))

                ' Subsystem 3 entries take _YoshikiName from a checkbox caption at build time
                ' rather than from a literal, so a caption change in markup flows into the list on
                ' the next first load.
                .Add(New ControlTargetTableInfo("FlagR11C1", 3, Me.FlagR11C1.Text, "様式X4", "入力フラグ01"))
                .Add(New ControlTargetTableInfo("FlagR11C2", 3, Me.FlagR11C2.Text, "様式X4", "入力フラグ02"))
                .Add(New ControlTargetTableInfo("FlagR11C3", 3, Me.FlagR11C3.Text, "様式X4", "入力フラグ03"))
                .Add(New ControlTargetTableInfo("FlagR11C4", 3, Me.FlagR11C4.Text, "様式X4", "入力フラグ06"))
                .Add(New ControlTargetTableInfo("FlagR11C5", 3, Me.FlagR11C5.Text, "様式X4", "入力フラグ04"))
                .Add(New ControlTargetTableInfo("FlagR11C6", 3, Me.FlagR11C6.Text, "様式X4", "入力フラグ05"))
                ' For 様式Y12 the _Kbn values 1, 2, 6, 7, 5 and 4 select the Div row. The CTEs in
                ' Sql_Select_Set_Hk and the Select Case in Gamen_Set cover exactly those six
                ' values.
                .Add(New ControlTargetTableInfo("FlagR12C1", 3, Me.FlagR13C1.Text, "様式Y12", "入力フラグ", 1))
                .Add(New ControlTargetTableInfo("FlagR13C1", 3, Me.FlagR14C1.Text, "様式Y12", "入力フラグ", 2))
                .Add(New ControlTargetTableInfo("FlagR14C1", 3, Me.FlagR15C1.Text, "様式Y12", "入力フラグ", 6))
                .Add(New ControlTargetTableInfo("FlagR15C1", 3, Me.FlagR16C1.Text, "様式Y12", "入力フラグ", 7))
                .Add(New ControlTargetTableInfo("FlagR16C1", 3, Me.FlagR17C1.Text, "様式Y12", "入力フラグ", 5))
                .Add(New ControlTargetTableInfo("FlagR17C1", 3, Me.FlagR12C1.Text, "様式Y12", "入力フラグ", 4))
                .Add(New ControlTargetTableInfo("FlagR18C1", 3, Me.FlagR18C1.Text, "様式2", "入力フラグ01"))
                .Add(New ControlTargetTableInfo("FlagR18C2", 3, Me.FlagR18C2.Text, "様式2", "入力フラグ02"))
                .Add(New ControlTargetTableInfo("FlagR19C1", 3, Me.FlagR19C1.Text, "様式2", "入力フラグ03"))
                .Add(New ControlTargetTableInfo("FlagR20C1", 3, Me.FlagR20C1.Text, "様式Z", "入力フラグ01"))


            End With

            ' Stores the list object so postbacks and the handlers reuse it. 登録ボタン_Click and
            ' 戻るボタン_Click remove it, so the next visit rebuilds it from fresh g有無 values.
            Session("UpdateTableInfoTbl") = UpdateTableInfoTbl
        Else
            ' On postbacks the stored list replaces the empty instance from the field initializer,
            ' so its entries keep the g有無 choices made on the first load even if 基様式選択表 has
            ' changed since.
            UpdateTableInfoTbl = CType(Session("UpdateTableInfoTbl"), List(Of ControlTargetTableInfo))
        End If

        ' Everything in this block prepares only the first render; on a postback, checkbox states
        ' and Enabled values come from the posted form and view state.
        If Not IsPostBack Then

            '登録ボタンにクライアントスクリプト追加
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

            ' Makes FlagR6C1 post back as soon as it changes, so FlagR6C1_CheckedChanged can tick
            ' or clear all 様式３０ boxes on the server.
            Me.FlagR6C1.AutoPostBack = True

            ' When 様式21HF32 exists, FlagR1C3 is greyed out; otherwise FlagR1C2 and the attachment
            ' box FlagR1C4 are greyed out. Data_Update skips disabled boxes when it collects table
            ' names. FlagR1C4 is also missing from the list when the flag is not 1.
            If g有無21F = 1 Then
                Me.FlagR1C3.Enabled = False
                Me.FlagR1C3.ForeColor = System.Drawing.Color.Gray
            Else
                Me.FlagR1C2.Enabled = False
                Me.FlagR1C2.ForeColor = System.Drawing.Color.Gray
                Me.FlagR1C4.Enabled = False
                Me.FlagR1C4.ForeColor = System.Drawing.Color.Gray
            End If

            ' The continuation attachment box is greyed out on its own flag, independent of the
            ' branch above; the blocks for 22 and 23 below follow the same rule.
            If g有無21FN <> 1 Then
                Me.FlagR1C5.Enabled = False
                Me.FlagR1C5.ForeColor = System.Drawing.Color.Gray
            End If

            If g有無22F = 1 Then
                Me.FlagR2C3.Enabled = False
                Me.FlagR2C3.ForeColor = System.Drawing.Color.Gray
            Else
                Me.FlagR2C2.Enabled = False
                Me.FlagR2C2.ForeColor = System.Drawing.Color.Gray
                Me.FlagR2C4.Enabled = False
                Me.FlagR2C4.ForeColor = System.Drawing.Color.Gray
            End If

            If g有無22FN <> 1 Then
                Me.FlagR2C5.Enabled = False
                Me.FlagR2C5.ForeColor = System.Drawing.Color.Gray
            End If

            If g有無23F = 1 Then
                Me.FlagR3C3.Enabled = False
                Me.FlagR3C3.ForeColor = System.Drawing.Color.Gray
            Else
                Me.FlagR3C2.Enabled = False
                Me.FlagR3C2.ForeColor = System.Drawing.Color.Gray
                Me.FlagR3C4.Enabled = False
                Me.FlagR3C4.ForeColor = System.Drawing.Color.Gray
            End If

            If g有無23FN <> 1 Then
                Me.FlagR3C5.Enabled = False
                Me.FlagR3C5.ForeColor = System.Drawing.Color.Gray
            End If

            ' gﾈﾝﾄﾞ is a Date compared with a string literal, which Visual Basic converts to Date
            ' before comparing. Years before the first cutoff show the alternative caption.
            Me.LblYoushiki15.Text = If(gﾈﾝﾄﾞ < "2018/01/01", "様式Ｚ", LblYoushiki15.Text)

            ' Boxes for 様式X4, 様式Y12 Div 4 and 様式2 are enabled only before the first cutoff. 様式Z
            ' boxes are enabled only from that cutoff onward, and 様式Y12 Div 6 only before the
            ' later cutoff. These loops run before Data_Set, which greys out a whole subsystem
            ' again if its query returns no row.
            For Each Ctrl As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames.Equals("様式X4"))
                Dim ctl As System.Web.UI.WebControls.CheckBox = CType(Me.Page.FindControl(Ctrl._Id), System.Web.UI.WebControls.CheckBox)
                ctl.Enabled = If(gﾈﾝﾄﾞ < "2018/01/01", True, False)
                ctl.ForeColor = If(gﾈﾝﾄﾞ < "2018/01/01", System.Drawing.Color.Black, System.Drawing.Color.Gray)
            Next

            ' And is the non-short-circuit operator, so both conditions are evaluated for every
            ' entry; the result is the same as with AndAlso.
            For Each Ctrl As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames.Equals("様式Y12") And x._Kbn = 4)
                Dim ctl As System.Web.UI.WebControls.CheckBox = CType(Me.Page.FindControl(Ctrl._Id), System.Web.UI.WebControls.CheckBox)
                ctl.Enabled = If(gﾈﾝﾄﾞ < "2018/01/01", True, False)
                ctl.ForeColor = If(gﾈﾝﾄﾞ < "2018/01/01", System.Drawing.Color.Black, System.Drawing.Color.Gray)
            Next

            For Each Ctrl As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames.Equals("様式2"))
                Dim ctl As System.Web.UI.WebControls.CheckBox = CType(Me.Page.FindControl(Ctrl._Id), System.Web.UI.WebControls.CheckBox)
                ctl.Enabled = If(gﾈﾝﾄﾞ < "2018/01/01", True, False)
                ctl.ForeColor = If(gﾈﾝﾄﾞ < "2018/01/01", System.Drawing.Color.Black, System.Drawing.Color.Gray)
            Next

            For Each Ctrl As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames.Equals("様式Z"))
                Dim ctl As System.Web.UI.WebControls.CheckBox = CType(Me.Page.FindControl(Ctrl._Id), System.Web.UI.WebControls.CheckBox)
                ' The reverse of the blocks above: 様式Z boxes are enabled, and black, only from the
                ' first cutoff onward.
                ctl.Enabled = If(gﾈﾝﾄﾞ < "2018/01/01", False, True)
                ctl.ForeColor = If(gﾈﾝﾄﾞ >= "2018/01/01", System.Drawing.Color.Black, System.Drawing.Color.Gray)
            Next

            For Each Ctrl As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames.Equals("様式Y12") And x._Kbn = 6)
                Dim ctl As System.Web.UI.WebControls.CheckBox = CType(Me.Page.FindControl(Ctrl._Id), System.Web.UI.WebControls.CheckBox)
                ctl.Enabled = If(gﾈﾝﾄﾞ < "2020/01/01", True, False)
                ctl.ForeColor = If(gﾈﾝﾄﾞ < "2020/01/01", System.Drawing.Color.Black, System.Drawing.Color.Gray)
            Next

            ' Loads the current flags into the boxes. On failure it logs and shows an alert
            ' itself, and the page still renders.
            Data_Set()

            ' Counts the ticked 様式３０ boxes after Data_Set has filled them; FlagR6C1 starts ticked
            ' only when every one is ticked, so 23 of 24 leaves it clear.
            Dim chk_kaisu As Integer = 0

            For Each Ctrl As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._YoshikiName.Contains("様式３０"))
                If (CType(Me.Page.FindControl(Ctrl._Id), System.Web.UI.WebControls.CheckBox).Checked) Then
                    chk_kaisu += 1
                End If
            Next

            ' Compares against the number of 様式３０ entries rather than a fixed 24, so adding or
            ' removing such entries keeps the rule.
            If (chk_kaisu = UpdateTableInfoTbl.Where(Function(x) x._YoshikiName.Contains("様式３０")).Count) Then
                Me.FlagR6C1.Checked = True
            End If

            '先頭ページの入力項目にカレントセット
            For Each ctl In Me.Page.Controls
                ' Walks only the direct children of each top-level page control. It calls members
                ' on Object through late binding, which relies on Option Strict being off.
                For Each c As Object In ctl.Controls
                    'タイプを取得してテキストボックスのみ処理
                    If c.GetType.ToString = "System.Web.UI.WebControls.TextBox" Then
                        If c.Visible = True And c.ReadOnly = False Then
                            c.Focus()
                            ' Exit For leaves only this inner loop, so each top-level control can
                            ' give Focus to its own first visible, editable TextBox; since ASP.NET
                            ' keeps one focus target, the last such call decides.
                            Exit For
                        End If
                    End If
                Next
            Next

        End If

    End Sub

    ''' <summary>
    ''' Runs three SELECTs on one ODBC connection in a fixed order: subsystem 1 (one joined row),
    ''' subsystem 2 (one row per 区分) and subsystem 3 (one 様式Z row with left-joined flags). Rows go
    ''' to Gamen_Set. A query with no rows greys out every checkbox of its subsystem. Returns True
    ''' only when all three finish; an exception is logged and shown as an alert, and the method
    ''' returns False.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Data_Set = False

        ' Declared outside Try so Finally can dispose it; it stays Nothing if the first query
        ' never runs.
        Dim rd As OdbcDataReader = Nothing

        Dim sql_Set_Kb As String = ""
        Dim sql_Set_Jg As String = ""
        Dim sql_Set_Hk As String = ""

        Dim ODBC As New OdbcDbIf
        Dim sqlConnect As Boolean = False

        ' The SQL strings are built before connecting; they depend on the g有無 fields and gﾈﾝﾄﾞ set
        ' earlier in Page_Load.
        sql_Set_Kb = Sql_Select_Set_Kb()
        sql_Set_Jg = Sql_Select_Set_Jg()
        sql_Set_Hk = Sql_Select_Set_Hk()

        Try

            ' sqlConnect is set only after Connect returns, so Finally disconnects only a
            ' connection that was opened.
            ODBC.Connect("kokuho", "kokuho", "kokuho", -1)

            sqlConnect = True

            rd = ODBC.ExecuteSql2(sql_Set_Kb, -1)

            ' Reads only the first row. With inner joins, a missing row in any joined table gives
            ' no rows at all.
            If rd.HasRows = True Then
                rd.Read()
                Call Gamen_Set(rd, 1)
            Else
                ' Greys out every subsystem 1 box, including ones Page_Load had enabled.
                For Each Ctrl As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._SubSysId = 1)
                    Dim ctl As System.Web.UI.WebControls.CheckBox = CType(Me.Page.FindControl(Ctrl._Id), System.Web.UI.WebControls.CheckBox)
                    ctl.Enabled = False
                    ctl.ForeColor = System.Drawing.Color.Gray
                Next
            End If

            ' Each reader is closed before rd is reused for the next ExecuteSql2, and Finally
            ' disposes only the last one.
            rd.Close()
            rd = ODBC.ExecuteSql2(sql_Set_Jg, -1)

            If rd.HasRows = True Then
                ' Loops until Read returns False; each row sets the box whose _Kbn equals that
                ' row's 区分. Each Gamen_Set call overwrites gupdchk and Session("UpdChk"), so the
                ' last row processed decides what they hold.
                Do Until rd.Read = False
                    Call Gamen_Set(rd, 2)
                Loop
            Else
                For Each Ctrl As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._SubSysId = 2)
                    Dim ctl As System.Web.UI.WebControls.CheckBox = CType(Me.Page.FindControl(Ctrl._Id), System.Web.UI.WebControls.CheckBox)
                    ctl.Enabled = False
                    ctl.ForeColor = System.Drawing.Color.Gray
                Next
            End If

            rd.Close()
            rd = ODBC.ExecuteSql2(sql_Set_Hk, -1)

            If rd.HasRows = True Then
                ' Sql_Select_Set_Hk filters on one 様式Z key, but every row returned is applied in
                ' turn.
                Do Until rd.Read = False
                    Call Gamen_Set(rd, 3)
                Loop
            Else
                For Each Ctrl As ControlTargetTableInfo In UpdateTableInfoTbl.Where(Function(x) x._SubSysId = 3)
                    Dim ctl As System.Web.UI.WebControls.CheckBox = CType(Me.Page.FindControl(Ctrl._Id), System.Web.UI.WebControls.CheckBox)
                    ctl.Enabled = False
                    ctl.ForeColor = System.Drawing.Color.Gray
                Next
            End If
            ' Set only after all three readers have been processed; an exception anywhere leaves
            ' the result False.
            Data_Set = True

        Catch ex As Exception
            ' LogWrite and JMsgBox both get the running method's name through reflection, here
            ' Data_Set.
            Call LogWrite("入力制御調交", CType(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo).Name, ex)
            Call JMsgBox(CType(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo).Name, ex.Message)
        Finally
            If sqlConnect = True Then
                Call ODBC.Disconnect()
            End If
            If Not rd Is Nothing Then
                rd.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Writes every mapped checkbox back in one transaction. It updates the 様式第２ tables with
    ''' enabled boxes first, then all 24 rows of 様式30, then the subsystem 3 tables with enabled
    ''' boxes; each UPDATE also sets updchk to a fresh timestamp. A zero return from ExecuteSql5 is
    ''' only logged, without stopping the loop or rolling back. An exception rolls back, logs,
    ''' alerts and returns False; success commits, saves the stamp to gupdchk and Session, and
    ''' returns True.
    ''' </summary>
    Private Function Data_Update() As Boolean

        ' One builder is cleared and reused for every statement.
        Dim sbSQL As New System.Text.StringBuilder
        Dim ODBC As New OdbcDbIf
        Dim Flag_Connect As Boolean = False
        Data_Update = False

        Try
            Dim upd_kaisu As Integer = 0
            Dim upd_tblct As Integer = 0

            Dim TableNames As New List(Of String)

            ' Only enabled boxes nominate their table, so a table whose boxes are all greyed out
            ' is not updated here. FindControl is evaluated for every 様式第２ entry.
            For Each ctlinfo In UpdateTableInfoTbl.Where(Function(x) x._YoshikiName.Contains("様式第２") And CType(Me.Page.FindControl(x._Id), System.Web.UI.WebControls.CheckBox).Enabled)
                TableNames.Add(ctlinfo._TableNames)
            Next
            Dim NowDateTime As DateTime = DateTime.Now
            ' The millisecond is appended without zero padding, so it adds one to three digits.
            gupdchk(0) = NowDateTime.ToString("yyyy/MM/dd HH:mm:ss") & NowDateTime.Millisecond

            ' Keeps the 19 date-time characters plus the first millisecond digit: 456 ms gives
            ' ...:ss4 and 7 ms gives ...:ss7. The string always has at least 20 characters, so
            ' Substring cannot fail.
            gupdchk(0) = gupdchk(0).Substring(0, 20)

            Dim flg As Integer

            ODBC.Connect("kokuho", "kokuho", "kokuho", -1)

            Flag_Connect = True

            ' BeginTransaction follows Connect; every UPDATE below shares this transaction until
            ' CommitTransaction.
            ODBC.BeginTransaction()

            upd_kaisu = 0
            upd_tblct = TableNames.Distinct.Count

            ' Distinct gives one UPDATE per table even when several enabled boxes name it.
            For Each name In TableNames.Distinct
                sbSQL.Clear()
                sbSQL.Append(String.Format("Update {0} Set updchk = '{1}'", name, gupdchk(0)))
                ' Every entry of the table is written, enabled or not, so a greyed box's column is
                ' set from its current Checked state. For 様式2H with boxes ticked, clear and
                ' ticked, this builds: Update 様式2H Set updchk = '<stamp>', 入力フラグ = 1, 入力フラグ２ = 0,
                ' 入力フラグ３ = 1 Where ...;
                For Each ctlinfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames = name)
                    ' IIf returns an Object holding 1 or 0, which is converted on assignment to
                    ' the Integer flg.
                    flg = IIf(CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked, 1, 0)
                    sbSQL.Append(String.Format(", {0} = {1}", ctlinfo._TableItem, flg.ToString))
                Next
                sbSQL.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

                sbSQL.Append(";")

                ' A zero return is treated as no matching row: the table is logged and the
                ' transaction goes on.
                If ODBC.ExecuteSql5(sbSQL.ToString, -1) = 0 Then
                    Call LogWrite("入力制御調交", CType(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo).Name, String.Format("{0}テーブルに更新対象レコードがありませんでした [年度:{1} 都道府県番号:{2} 保険者番号:{3}]", name, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))
                Else
                    upd_kaisu += 1
                End If
            Next

            TableNames.Clear()

            '様式30（その1）～（その24）（全て同テーブルだからひとくくり）
            For Each ctlinfo In UpdateTableInfoTbl.Where(Function(x) x._YoshikiName.Contains("様式３０"))
                TableNames.Add(ctlinfo._TableNames)
            Next

            Dim upd_count1 As Integer = 0

            upd_tblct += TableNames.Distinct.Count

            ' Distinct yields the single table 様式30, and the inner loop issues one UPDATE per
            ' entry keyed by 区分 = _Kbn, 24 in all.
            For Each name In TableNames.Distinct
                For Each ctlinfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames = name)

                    sbSQL.Clear()

                    sbSQL.Append(String.Format("Update {0} Set updchk = '{1}'", name, gupdchk(0)))

                    flg = IIf(CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked, 1, 0)

                    sbSQL.Append(String.Format(", {0} = {1}", ctlinfo._TableItem, flg.ToString))
                    ' 区分 is the column that separates the 24 rows of 様式30 sharing one key.
                    sbSQL.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And 区分={3}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ctlinfo._Kbn.ToString))
                    sbSQL.Append(";")

                    If ODBC.ExecuteSql5(sbSQL.ToString, -1) = 0 Then
                        Call LogWrite("入力制御調交", CType(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo).Name, String.Format("{0}テーブルに更新対象レコードがありませんでした [年度:{1} 都道府県番号:{2} 保険者番号:{3} 区分:{4}]", name, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ctlinfo._Kbn))
                    Else
                        upd_count1 += 1
                    End If
                Next
            Next

            ' TableNames still holds one name per entry (24), so this compares the number of
            ' matched rows with the number of entries.
            If upd_count1 = TableNames.Count Then
                upd_kaisu += 1
            End If

            TableNames.Clear()

            ' Subsystem 3 again keeps only tables with at least one enabled box. From the first
            ' cutoff onward, 様式X4 and 様式2, whose boxes Page_Load disabled, are left out.
            For Each ctlinfo In UpdateTableInfoTbl.Where(Function(x) x._SubSysId = 3 And CType(Me.Page.FindControl(x._Id), System.Web.UI.WebControls.CheckBox).Enabled)
                TableNames.Add(ctlinfo._TableNames)
            Next

            ' A second timestamp is taken here, so subsystem 3 rows get a later updchk than the
            ' first two groups. This stamp is the one that slots 1 to 4 receive after commit.
            NowDateTime = DateTime.Now
            gupdchk(0) = NowDateTime.ToString("yyyy/MM/dd HH:mm:ss") & NowDateTime.Millisecond

            gupdchk(0) = gupdchk(0).Substring(0, 20)

            upd_tblct += TableNames.Distinct.Count

            For Each name In TableNames.Distinct
                sbSQL.Clear()
                ' 様式Y12 has one row per Div, so each entry gets its own UPDATE keyed by Div =
                ' _Kbn.
                If name.Equals("様式Y12") Then
                    Dim upd_count As Integer = 0
                    For Each ctlinfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames = name)
                        sbSQL.Clear()
                        sbSQL.Append(String.Format("Update {0} Set updchk = '{1}'", name, gupdchk(0)))
                        flg = If(CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked, 1, 0)
                        sbSQL.Append(String.Format(", {0} = {1}", ctlinfo._TableItem, flg.ToString))

                        sbSQL.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div={3}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ctlinfo._Kbn.ToString))
                        sbSQL.Append(";")

                        If ODBC.ExecuteSql5(sbSQL.ToString, -1) = 0 Then
                            Call LogWrite("入力制御調交", CType(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo).Name, String.Format("{0}テーブルに更新対象レコードがありませんでした [年度:{1} 都道府県番号:{2} 保険者番号:{3} DIV:{4}]", name, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ctlinfo._Kbn))
                        Else
                            upd_count += 1
                        End If
                    Next
                    ' Compares the rows that matched with the number of 様式Y12 entries, six as
                    ' built in Page_Load.
                    If upd_count = UpdateTableInfoTbl.Where(Function(x) x._TableNames = name).Count Then
                        upd_kaisu += 1
                    End If
                Else
                    ' Other subsystem 3 tables have one row per key, so all their columns go into
                    ' one UPDATE; 様式Z, for example, gets only 入力フラグ01.
                    sbSQL.Append(String.Format("Update {0} Set updchk = '{1}'", name, gupdchk(0)))
                    For Each ctlinfo In UpdateTableInfoTbl.Where(Function(x) x._TableNames = name)
                        flg = If(CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked, 1, 0)
                        sbSQL.Append(String.Format(", {0} = {1}", ctlinfo._TableItem, flg.ToString))
                    Next
                    sbSQL.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))
                    sbSQL.Append(";")
                    If ODBC.ExecuteSql5(sbSQL.ToString, -1) = 0 Then
                        Call LogWrite("入力制御調交", CType(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo).Name, String.Format("{0}テーブルに更新対象レコードがありませんでした [年度:{1} 都道府県番号:{2} 保険者番号:{3}]", name, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))
                    Else
                        upd_kaisu += 1
                    End If
                End If
            Next

            ' Commit happens only if no statement threw; statements that matched no row were only
            ' logged.
            ODBC.CommitTransaction()

            ' All four UPDCHK slots get the last stamp written, replacing the values Gamen_Set
            ' read, and the array is saved before 登録ボタン_Click redirects.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)
            gupdchk(4) = gupdchk(0)

            Session("UpdChk") = gupdchk

            Return True

        Catch ex As Exception
            ' Rolls back only when Connect succeeded; if Connect itself threw, there is no
            ' transaction to undo.
            If Flag_Connect = True Then
                ODBC.RollbackTransaction()
            End If
            Call LogWrite("入力制御調交", CType(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo).Name, ex)
            Call JMsgBox(CType(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo).Name, ex.Message)
        Finally
            If Flag_Connect = True Then
                Call ODBC.Disconnect()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Builds one SELECT that joins 様式2H with 様式22H, 様式23H0 and 様式24H, plus each attachment table
    ''' whose g有無 flag is 1, all on the same three key columns. Each table's columns get a tbN_
    ''' alias prefix, and Gamen_Set reads them by those aliases, so a renamed alias must change in
    ''' both places. All joins are inner joins, so a row comes back only when every joined table has
    ''' one for the key.
    ''' </summary>
    Private Function Sql_Select_Set_Kb() As String

        Dim sql As String = ""

        sql = "select "

        '様式第２－
        sql += " tb1.年度 as tb1_年度"
        sql += ", tb1.都道府県番号 as tb1_都道府県番号"
        sql += ", tb1.保険者番号 as tb1_保険者番号"
        sql += ", tb1.UPDCHK as tb1_UPDCHK"
        sql += ", tb2.UPDCHK as tb2_UPDCHK"
        sql += ", tb3.UPDCHK as tb3_UPDCHK"
        sql += ", tb4.UPDCHK as tb4_UPDCHK"
        sql += ", tb1.入力フラグ as tb1_入力フラグ"
        sql += ", tb1.入力フラグ２ as tb1_入力フラグ２"
        sql += ", tb1.入力フラグ３ as tb1_入力フラグ３"
        sql += ", tb2.入力フラグ as tb2_入力フラグ"
        sql += ", tb2.入力フラグ２ as tb2_入力フラグ２"
        sql += ", tb2.入力フラグ３ as tb2_入力フラグ３"
        sql += ", tb3.入力フラグ as tb3_入力フラグ"
        sql += ", tb3.入力フラグ２ as tb3_入力フラグ２"
        sql += ", tb3.入力フラグ３ as tb3_入力フラグ３"
        sql += ", tb4.入力フラグ as tb4_入力フラグ"


        ' The selected columns and the joins below are added under the same flags, so each of tb5
        ' to tb10 appears in both places or in neither.
        If g有無21F = 1 Then
            sql += ", tb5.UPDCHK as tb5_UPDCHK"
            sql += ", tb5.入力フラグ as tb5_入力フラグ"
        End If
        If g有無21FN = 1 Then
            sql += ", tb6.UPDCHK as tb6_UPDCHK"
            sql += ", tb6.入力フラグ as tb6_入力フラグ"
        End If

        If g有無22F = 1 Then
            sql += ", tb7.UPDCHK as tb7_UPDCHK"
            sql += ", tb7.入力フラグ as tb7_入力フラグ"
        End If
        If g有無22FN = 1 Then
            sql += ", tb8.UPDCHK as tb8_UPDCHK"
            sql += ", tb8.入力フラグ as tb8_入力フラグ"
        End If

        If g有無23F = 1 Then
            sql += ", tb9.UPDCHK as tb9_UPDCHK"
            sql += ", tb9.入力フラグ as tb9_入力フラグ"
        End If
        If g有無23FN = 1 Then
            sql += ", tb10.UPDCHK as tb10_UPDCHK"
            sql += ", tb10.入力フラグ as tb10_入力フラグ"
        End If

        sql += " from 様式2H as tb1"
        sql += " inner join 様式22H as tb2 on tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        sql += " inner join 様式23H0 as tb3 on tb1.年度 = tb3.年度 And tb1.都道府県番号 = tb3.都道府県番号 And tb1.保険者番号 = tb3.保険者番号"
        sql += " inner join 様式24H as tb4 on tb1.年度 = tb4.年度 And tb1.都道府県番号 = tb4.都道府県番号 And tb1.保険者番号 = tb4.保険者番号"

        If g有無21F = 1 Then
            sql += " inner join 様式21HF32 as tb5 on tb1.年度 = tb5.年度 And tb1.都道府県番号 = tb5.都道府県番号 And tb1.保険者番号 = tb5.保険者番号"
        End If
        If g有無21FN = 1 Then
            sql += " inner join 様式21HF32N as tb6 on tb1.年度 = tb6.年度 And tb1.都道府県番号 = tb6.都道府県番号 And tb1.保険者番号 = tb6.保険者番号"
        End If

        If g有無22F = 1 Then
            sql += " inner join 様式22HF32 as tb7 on tb1.年度 = tb7.年度 And tb1.都道府県番号 = tb7.都道府県番号 And tb1.保険者番号 = tb7.保険者番号"
        End If
        If g有無22FN = 1 Then
            sql += " inner join 様式22HF32N as tb8 on tb1.年度 = tb8.年度 And tb1.都道府県番号 = tb8.都道府県番号 And tb1.保険者番号 = tb8.保険者番号"
        End If

        If g有無23F = 1 Then
            sql += " inner join 様式23HF03 as tb9 on tb1.年度 = tb9.年度 And tb1.都道府県番号 = tb9.都道府県番号 And tb1.保険者番号 = tb9.保険者番号"
        End If
        If g有無23FN = 1 Then
            sql += " inner join 様式23HF03N as tb10 on tb1.年度 = tb10.年度 And tb1.都道府県番号 = tb10.都道府県番号 And tb1.保険者番号 = tb10.保険者番号"
        End If

        ' gﾈﾝﾄﾞ is a Date, which String.Format writes using the current culture inside the quotes;
        ' the two numbers are inserted without padding.
        sql += String.Format(" Where tb1.年度 = '{0}' and tb1.都道府県番号 = {1} and tb1.保険者番号 = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString)
        sql += ";"

        Return sql

    End Function

    ''' <summary>
    ''' Returns every 様式30 row for the key, one per 区分, with its UPDCHK and flag; Data_Set passes
    ''' each row to Gamen_Set as type 2.
    ''' </summary>
    Private Function Sql_Select_Set_Jg() As String

        Dim sql As String = ""

        sql += "select "

        '様式３０（その１）～（その24）全て同じテーブルなので一度に参照
        sql += " tb1.年度 as tb1_年度"
        sql += ", tb1.都道府県番号 as tb1_都道府県番号"
        sql += ", tb1.保険者番号 as tb1_保険者番号"
        sql += ", tb1.区分 as tb1_区分"
        sql += ", tb1.UPDCHK as tb1_UPDCHK"
        sql += ", tb1.入力フラグ as tb1_入力フラグ"

        sql += " from 様式30 as tb1"

        sql += String.Format(" Where tb1.年度 = '{0}' and tb1.都道府県番号 = {1} and tb1.保険者番号 = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString)
        sql += ";"

        Return sql
    End Function

    ''' <summary>
    ''' Builds one query based on the 様式Z row for the key. Six CTEs each pick the 様式Y12 row of one
    ''' Div (1, 2, 4, 5, 6, 7) and are left joined, and coalesce turns a missing row into flag 0, an
    ''' unchecked box. Before the first cutoff, 様式X4 and 様式2 are left joined in the same way. With
    ''' no 様式Z row the query returns nothing, and Data_Set greys out the whole subsystem.
    ''' </summary>
    Private Function Sql_Select_Set_Hk() As String

        Dim sb As New System.Text.StringBuilder

        sb.Append("With")
        '様式Y12Div1
        sb.Append(" 様式Y12_1 as (Select 年度, 都道府県番号, 保険者番号, 入力フラグ From 様式Y12")
        sb.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div = 1)", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
        '様式Y12Div2
        sb.Append(", 様式Y12_2 as (Select 年度, 都道府県番号, 保険者番号, 入力フラグ From 様式Y12")
        sb.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div = 2)", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
        '様式Y12Div4
        sb.Append(", 様式Y12_4 as (Select 年度, 都道府県番号, 保険者番号, 入力フラグ From 様式Y12")
        sb.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div = 4)", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
        '様式Y12Div5
        sb.Append(", 様式Y12_5 as (Select 年度, 都道府県番号, 保険者番号, 入力フラグ From 様式Y12")
        sb.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div = 5)", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
        '様式Y12Div6
        sb.Append(", 様式Y12_6 as (Select 年度, 都道府県番号, 保険者番号, 入力フラグ From 様式Y12")
        sb.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div = 6)", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
        '様式Y12Div7
        sb.Append(", 様式Y12_7 as (Select 年度, 都道府県番号, 保険者番号, 入力フラグ From 様式Y12")
        sb.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2} And Div = 7)", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))

        ' Each CTE ends with a closing parenthesis, so the main Select follows directly without a
        ' separating space.
        sb.Append("Select")
        sb.Append(" Y0Z.UPDCHK as Y0Z_UPDCHK")
        sb.Append(", coalesce(Y0Z.入力フラグ01, 0) as Y0Z_入力フラグ01")

        '様式Y12
        sb.Append(", coalesce(YY14_1.入力フラグ, 0) as YY14_入力フラグ1")
        sb.Append(", coalesce(YY14_2.入力フラグ, 0) as YY14_入力フラグ2")
        sb.Append(", coalesce(YY14_4.入力フラグ, 0) as YY14_入力フラグ4")
        sb.Append(", coalesce(YY14_5.入力フラグ, 0) as YY14_入力フラグ5")
        sb.Append(", coalesce(YY14_6.入力フラグ, 0) as YY14_入力フラグ6")
        sb.Append(", coalesce(YY14_7.入力フラグ, 0) as YY14_入力フラグ7")
        '2017年度迄の既存様式
        '様式X4
        If gﾈﾝﾄﾞ < "2018/01/01" Then
            sb.Append(", coalesce(YX4.入力フラグ01, 0) as YX4_入力フラグ01")
            sb.Append(", coalesce(YX4.入力フラグ02, 0) as YX4_入力フラグ02")
            sb.Append(", coalesce(YX4.入力フラグ03, 0) as YX4_入力フラグ03")
            sb.Append(", coalesce(YX4.入力フラグ06, 0) as YX4_入力フラグ06")
            sb.Append(", coalesce(YX4.入力フラグ04, 0) as YX4_入力フラグ04")
            sb.Append(", coalesce(YX4.入力フラグ05, 0) as YX4_入力フラグ05")

            sb.Append(", coalesce(Y02.入力フラグ01, 0) as Y02_入力フラグ01")
            sb.Append(", coalesce(Y02.入力フラグ02, 0) as Y02_入力フラグ02")
            sb.Append(", coalesce(Y02.入力フラグ03, 0) as Y02_入力フラグ03")
        End If
        sb.Append(" From 様式Z as Y0Z")

        sb.Append(" Left Join 様式Y12_1 as YY14_1 On Y0Z.年度 = YY14_1.年度 And Y0Z.都道府県番号 = YY14_1.都道府県番号 And Y0Z.保険者番号 = YY14_1.保険者番号")
        sb.Append(" Left Join 様式Y12_2 as YY14_2 On Y0Z.年度 = YY14_2.年度 And Y0Z.都道府県番号 = YY14_2.都道府県番号 And Y0Z.保険者番号 = YY14_2.保険者番号")
        sb.Append(" Left Join 様式Y12_4 as YY14_4 On Y0Z.年度 = YY14_4.年度 And Y0Z.都道府県番号 = YY14_4.都道府県番号 And Y0Z.保険者番号 = YY14_4.保険者番号")
        sb.Append(" Left Join 様式Y12_5 as YY14_5 On Y0Z.年度 = YY14_5.年度 And Y0Z.都道府県番号 = YY14_5.都道府県番号 And Y0Z.保険者番号 = YY14_5.保険者番号")
        sb.Append(" Left Join 様式Y12_6 as YY14_6 On Y0Z.年度 = YY14_6.年度 And Y0Z.都道府県番号 = YY14_6.都道府県番号 And Y0Z.保険者番号 = YY14_6.保険者番号")
        sb.Append(" Left Join 様式Y12_7 as YY14_7 On Y0Z.年度 = YY14_7.年度 And Y0Z.都道府県番号 = YY14_7.都道府県番号 And Y0Z.保険者番号 = YY14_7.保険者番号")

        If gﾈﾝﾄﾞ < "2018/01/01" Then
            sb.Append(" Left Join 様式X4 as YX4 On Y0Z.年度 = YX4.年度 And Y0Z.都道府県番号 = YX4.都道府県番号 And Y0Z.保険者番号 = YX4.保険者番号")
            sb.Append(" Left Join 様式2 as Y02 On Y0Z.年度 = Y02.年度 And Y0Z.都道府県番号 = Y02.都道府県番号 And Y0Z.保険者番号 = Y02.保険者番号")
        End If


        sb.Append(String.Format(" where Y0Z.年度='{0}' And Y0Z.都道府県番号 = {1} And Y0Z.保険者番号 = {2}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
        sb.Append(";")

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Copies one reader row into the checkboxes of the given subsystem (1, 2 or 3) and records
    ''' UPDCHK values in gupdchk and Session. Each assignment uses CType(value = 1, Integer): a
    ''' column value of 1 gives True, converted to -1 and back to True; 0 gives False, 0, False.
    ''' Other YoshikiType values change nothing, and the method always returns True.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader, ByVal YoshikiType As Integer) As Boolean

        If YoshikiType = 1 Then
            ' Slot 0 is cleared, and slots 1 to 4 take the UPDCHK of the four base tables joined
            ' in every case.
            gupdchk(0) = String.Empty
            gupdchk(1) = CType(Rd("tb1_UPDCHK"), String)
            gupdchk(2) = CType(Rd("tb2_UPDCHK"), String)
            gupdchk(3) = CType(Rd("tb3_UPDCHK"), String)
            gupdchk(4) = CType(Rd("tb4_UPDCHK"), String)

            Session("UpdChk") = gupdchk

            ' The If chain matches first on table, then on column, and maps each entry to its tbN
            ' alias. tb5 to tb10 are read only for entries Page_Load added, which happens under
            ' the same g有無 flags that add those columns to the query.
            For Each ctlinfo In UpdateTableInfoTbl.Where(Function(x) x._YoshikiName.Contains("様式第２"))
                If ctlinfo._TableNames.Equals("様式2H") Then
                    If ctlinfo._TableItem.Equals("入力フラグ") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb1_入力フラグ") = 1, Integer)
                    ElseIf ctlinfo._TableItem.Equals("入力フラグ２") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb1_入力フラグ２") = 1, Integer)
                    ElseIf ctlinfo._TableItem.Equals("入力フラグ３") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb1_入力フラグ３") = 1, Integer)
                    End If
                ElseIf ctlinfo._TableNames.Equals("様式22H") Then
                    If ctlinfo._TableItem.Equals("入力フラグ") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb2_入力フラグ") = 1, Integer)
                    ElseIf ctlinfo._TableItem.Equals("入力フラグ２") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb2_入力フラグ２") = 1, Integer)
                    ElseIf ctlinfo._TableItem.Equals("入力フラグ３") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb2_入力フラグ３") = 1, Integer)
                    End If
                ElseIf ctlinfo._TableNames.Equals("様式23H0") Then
                    If ctlinfo._TableItem.Equals("入力フラグ") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb3_入力フラグ") = 1, Integer)
                    ElseIf ctlinfo._TableItem.Equals("入力フラグ２") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb3_入力フラグ２") = 1, Integer)
                    ElseIf ctlinfo._TableItem.Equals("入力フラグ３") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb3_入力フラグ３") = 1, Integer)
                    End If
                ElseIf ctlinfo._TableNames.Equals("様式24H") Then
                    If ctlinfo._TableItem.Equals("入力フラグ") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb4_入力フラグ") = 1, Integer)
                    End If
                ElseIf ctlinfo._TableNames.Equals("様式21HF32") Then
                    If ctlinfo._TableItem.Equals("入力フラグ") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb5_入力フラグ") = 1, Integer)
                    End If
                ElseIf ctlinfo._TableNames.Equals("様式21HF32N") Then
                    If ctlinfo._TableItem.Equals("入力フラグ") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb6_入力フラグ") = 1, Integer)
                    End If
                ElseIf ctlinfo._TableNames.Equals("様式22HF32") Then
                    If ctlinfo._TableItem.Equals("入力フラグ") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb7_入力フラグ") = 1, Integer)
                    End If
                ElseIf ctlinfo._TableNames.Equals("様式22HF32N") Then
                    If ctlinfo._TableItem.Equals("入力フラグ") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb8_入力フラグ") = 1, Integer)
                    End If
                ElseIf ctlinfo._TableNames.Equals("様式23HF03") Then
                    If ctlinfo._TableItem.Equals("入力フラグ") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb9_入力フラグ") = 1, Integer)
                    End If
                ElseIf ctlinfo._TableNames.Equals("様式23HF03N") Then
                    If ctlinfo._TableItem.Equals("入力フラグ") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb10_入力フラグ") = 1, Integer)
                    End If
                End If
            Next

        ElseIf YoshikiType = 2 Then
            ' Each 様式30 row overwrites the slots, so after Data_Set's loop slot 1 holds the UPDCHK
            ' of the last row read.
            gupdchk(0) = String.Empty
            gupdchk(1) = CType(Rd("tb1_UPDCHK"), String)
            gupdchk(2) = String.Empty
            gupdchk(3) = String.Empty
            gupdchk(4) = String.Empty

            Session("UpdChk") = gupdchk
            Dim ctrl_Info As ControlTargetTableInfo = Nothing

            ' Finds the entry whose _Kbn equals the row's 区分; Rd returns an Object, so the
            ' comparison goes through late binding.
            ctrl_Info = UpdateTableInfoTbl.Find(Function(x) x._YoshikiName.Contains("様式３０") And x._Kbn = Rd("tb1_区分"))

            If Not IsNothing(ctrl_Info) Then
                CType(Me.Page.FindControl(ctrl_Info._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("tb1_入力フラグ") = 1, Integer)
            End If

        ElseIf YoshikiType = 3 Then
            gupdchk(0) = String.Empty
            gupdchk(1) = CType(Rd("Y0Z_UPDCHK"), String)
            gupdchk(2) = String.Empty
            gupdchk(3) = String.Empty
            gupdchk(4) = String.Empty

            Session("UpdChk") = gupdchk

            ' Walks the whole list, not only subsystem 3, but the If chain acts only on 様式X4, 様式2,
            ' 様式Y12 and 様式Z entries.
            For Each ctlinfo In UpdateTableInfoTbl
                If ctlinfo._TableNames.Equals("様式X4") Then
                    If ctlinfo._TableItem.Equals("入力フラグ01") Then
                        ' From the first cutoff onward the YX4 and Y02 columns are not in the
                        ' query. The If operator then yields 0 without evaluating the reader
                        ' branch, and the box is cleared.
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = If(gﾈﾝﾄﾞ < "2018/01/01", CType(Rd("YX4_入力フラグ01") = 1, Integer), 0)
                    ElseIf ctlinfo._TableItem.Equals("入力フラグ02") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = If(gﾈﾝﾄﾞ < "2018/01/01", CType(Rd("YX4_入力フラグ02") = 1, Integer), 0)
                    ElseIf ctlinfo._TableItem.Equals("入力フラグ03") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = If(gﾈﾝﾄﾞ < "2018/01/01", CType(Rd("YX4_入力フラグ03") = 1, Integer), 0)
                    ElseIf ctlinfo._TableItem.Equals("入力フラグ06") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = If(gﾈﾝﾄﾞ < "2018/01/01", CType(Rd("YX4_入力フラグ06") = 1, Integer), 0)
                    ElseIf ctlinfo._TableItem.Equals("入力フラグ04") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = If(gﾈﾝﾄﾞ < "2018/01/01", CType(Rd("YX4_入力フラグ04") = 1, Integer), 0)
                    ElseIf ctlinfo._TableItem.Equals("入力フラグ05") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = If(gﾈﾝﾄﾞ < "2018/01/01", CType(Rd("YX4_入力フラグ05") = 1, Integer), 0)
                    End If
                ElseIf ctlinfo._TableNames.Equals("様式2") Then
                    If ctlinfo._TableItem.Equals("入力フラグ01") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = If(gﾈﾝﾄﾞ < "2018/01/01", CType(Rd("Y02_入力フラグ01") = 1, Integer), 0)
                    ElseIf ctlinfo._TableItem.Equals("入力フラグ02") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = If(gﾈﾝﾄﾞ < "2018/01/01", CType(Rd("Y02_入力フラグ02") = 1, Integer), 0)
                    ElseIf ctlinfo._TableItem.Equals("入力フラグ03") Then
                        CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = If(gﾈﾝﾄﾞ < "2018/01/01", CType(Rd("Y02_入力フラグ03") = 1, Integer), 0)
                    End If
                ElseIf ctlinfo._TableNames.Equals("様式Y12") Then
                    ' The cases cover the six Div values assigned in Page_Load; any other _Kbn
                    ' leaves the box as it was.
                    Select Case ctlinfo._Kbn
                        Case 1
                            CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("YY14_入力フラグ1") = 1, Integer)
                        Case 2
                            CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("YY14_入力フラグ2") = 1, Integer)
                        Case 4
                            CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("YY14_入力フラグ4") = 1, Integer)
                        Case 5
                            CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("YY14_入力フラグ5") = 1, Integer)
                        Case 6
                            CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("YY14_入力フラグ6") = 1, Integer)
                        Case 7
                            CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("YY14_入力フラグ7") = 1, Integer)
                        Case Else
                    End Select
                ElseIf ctlinfo._TableNames.Equals("様式Z") Then
                    ' 様式Z has a single entry, mapped to Y0Z_入力フラグ01.
                    CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(Rd("Y0Z_入力フラグ01") = 1, Integer)
                End If
            Next
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns False and focuses alt_ti only when al is non-zero; 登録ボタン_Click writes data only on
    ''' True.
    ''' </summary>
    Private Function Gamen_Check() As Boolean

        Gamen_Check = True

        Dim al As Integer = 0

        Dim alt_ti As System.Web.UI.WebControls.TextBox = Nothing

        If al <> 0 Then
            alt_ti.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Runs on a postback because Page_Load set AutoPostBack. It copies FlagR6C1's new state to all
    ''' 様式３０ boxes, greyed ones included, using the list restored from Session.
    ''' </summary>
    Protected Sub FlagR6C1_CheckedChanged(sender As Object, e As EventArgs) Handles FlagR6C1.CheckedChanged
        For Each ctlinfo In UpdateTableInfoTbl.Where(Function(x) x._YoshikiName.Contains("様式３０"))
            CType(Me.Page.FindControl(ctlinfo._Id), System.Web.UI.WebControls.CheckBox).Checked = CType(sender, System.Web.UI.WebControls.CheckBox).Checked
        Next
    End Sub

    ''' <summary>
    ''' Runs after Page_Load has restored the list, so removing the Session copy first does not
    ''' affect Data_Update in this request; it makes the next first load rebuild the list.
    ''' </summary>
    Protected Sub 登録ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 登録ボタン.Click

        Session.Remove("UpdateTableInfoTbl")

        If Gamen_Check() = True Then

            ' On failure the user stays on the page; Data_Update has already rolled back and
            ' written an alert.
            If Data_Update() = False Then Exit Sub

            キャンセルボタン.OnClientClick = ""

            ' The target is fixed here, unlike 戻るボタン_Click, which goes to gmenu when it is set.
            Response.Redirect("補助MENU.aspx")

        End If

    End Sub

    ''' <summary>
    ''' Wired to キャンセルボタン, whose client-side confirm from Page_Load must be accepted first; no data
    ''' is written.
    ''' </summary>
    Protected Sub 戻るボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles キャンセルボタン.Click

        Session.Remove("UpdateTableInfoTbl")
        If gmenu = "" Then
            Response.Redirect("補助MENU.aspx")
        Else
            Response.Redirect(gmenu)
        End If

    End Sub

    ''' <summary>
    ''' Registers a startup script that opens pName in a window named pTitle. The key is "Key" plus
    ''' a random number from 0 to 99998 padded to five digits (42 gives Key00042). Repeated calls in
    ''' one request are thus likely to get distinct keys, since RegisterStartupScript ignores a
    ''' second script with the same type and key.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim st As String
        Dim rad As Random = New Random
        Dim key As Integer
        Dim sc As String

        key = rad.Next(99999)
        sc = "<script type='text/javascript'>window.open('" _
           + pName + "','" _
           + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>"
        st = "Key" + key.ToString("00000")
        ClientScript.RegisterStartupScript(Me.GetType, st, sc)
    End Sub

    ''' <summary>
    ''' Writes an alert script straight into the response, ahead of the page markup. CR, LF and both
    ''' quote characters are removed from pMsg2, usually an exception message, so it cannot end the
    ''' JavaScript string early. The \n escape puts pMsg1 and pMsg2 on separate lines of the alert.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim stb As String

        'メッセージ文字列から改行、シングルクォーテーション削除
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        stb = "<script language=javascript>"
        stb = stb + "alert('" + pMsg1 + "\n" + pMsg2 + "');"
        stb = stb + "</script>"

        Response.Write(stb)
    End Sub

    ''' <summary>
    ''' Formats one log line with the client IP, browser name and version, session ID and user, then
    ''' the class, method, exception source and message, and passes it to cm.LogWrite. guserid is
    ''' used unless it is empty, in which case Session("USERID") is tried.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        Dim userIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim browser As String = Request.Browser.Browser & Request.Browser.Version
        Dim ssid As String = String.Empty
        Dim userId As String = guserid
        Dim format As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"

        If String.Empty.Equals(userId) Then
            If Session("USERID") IsNot Nothing Then
                userId = CType(Session("USERID"), String)
            End If
        End If

        If Session IsNot Nothing Then
            ssid = Session.SessionID
        End If

        cm.LogWrite(String.Format(format, userIP, browser, ssid, userId, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub

    ''' <summary>
    ''' Same layout as the exception overload but ending with a plain message; Data_Update uses it
    ''' for updates that matched no row.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal Msg As String)
        Dim userIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim browser As String = Request.Browser.Browser & Request.Browser.Version
        Dim ssid As String = String.Empty
        Dim userId As String = guserid
        Dim format As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}"

        If String.Empty.Equals(userId) Then
            If Session("USERID") IsNot Nothing Then
                userId = CType(Session("USERID"), String)
            End If
        End If

        If Session IsNot Nothing Then
            ssid = Session.SessionID
        End If

        cm.LogWrite(String.Format(format, userIP, browser, ssid, userId, ClassName, FunctionName, Msg))
    End Sub

End Class
