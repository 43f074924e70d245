Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Linq
Imports System.Text
Imports System.Data.Odbc
Imports System.Web.UI.WebControls

Public Class 入力制御療給
    Inherits System.Web.UI.Page

    '共通クラス
    Dim guserid As String                        'ログインＩＤ
    ''' <summary>
    ''' Copied from the session parameter on every request. It is shown as two digits (7 shows as
    ''' 07) and used as the TCD condition of every SELECT and UPDATE on this page.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                  '共通都道府県
    ''' <summary>
    ''' Shown as three digits (12 shows as 012) and matched against HCD in every query. The name
    ''' lookup in Page_Load pairs it with the TCD value.
    ''' </summary>
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Only its yyyyMM form goes into gchkkey.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As DateTime
    ''' <summary>
    ''' The queries compare NENDO with the default string form of this DateTime, while gchkkey takes
    ''' only its year.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As DateTime
    ''' <summary>
    ''' Adds two digits to gchkkey. The JISY12 queries match DIV to the fixed value 00, not to this
    ''' field.
    ''' </summary>
    Dim gdiv As Integer
    ''' <summary>
    ''' Target page of the cancel handler.
    ''' </summary>
    Dim gmenu As String                     'メニュー画面名
    Dim gikbn1 As Integer                   '１：德　２：後　３：国　
    Dim gikbn2 As Integer                   '１：訪問　２：柔整　
    Dim gikbn3 As Integer                   '１：治療追加　２：施術追加　３：施術再掲
    Dim gskbn1 As String                    'メニュー選択用
    Dim gskbn2 As String                    'メニュー選択用
    Dim gskbn3 As String                    'メニュー選択用
    Dim gchkkey As String                   '排他制御KEY
    ''' <summary>
    ''' Bounds 0 to 8 give nine slots. On postbacks the array saved in the session replaces this
    ''' fresh one.
    ''' </summary>
    Dim gupdchk(8) As String                '排他制御項目
    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct

    ''' <summary>
    ''' One entry ties a CheckBox ID to its subsystem (1 for home-visit, 2 for judo-therapy), its
    ''' display text, its table and its column. An _Id with no matching CheckBox on the page fails
    ''' at the first property access after FindControl.
    ''' </summary>
    Private Structure ControlTargetTableInfo
        ''' <summary>
        ''' Passed to Page.FindControl wherever the entry is used, so it must equal the ID of a
        ''' CheckBox that Page.FindControl can reach from the page.
        ''' </summary>
        Public _Id As String
        ''' <summary>
        ''' When their base row is missing, Data_Set disables the entries with value 1 and Data_SetJ
        ''' disables those with value 2.
        ''' </summary>
        Public _SubSysId As Integer
        ''' <summary>
        ''' Filled from the CheckBox Text at the moment the mapping is built in Page_Load.
        ''' </summary>
        Public _YoshikiName As String
        ''' <summary>
        ''' Picks the UPDATE branch in Data_Update and decides which query aliases Gamen_Set reads
        ''' for the entry.
        ''' </summary>
        Public _TableNames As String
        ''' <summary>
        ''' Inserted into the UPDATE as a column name. Gamen_Set compares it with fixed names to
        ''' choose the result column.
        ''' </summary>
        Public _TableItem As String
        Public _Kbn As Integer
        ''' <summary>
        ''' Every entry built in Page_Load keeps the default Kbn of 0.
        ''' </summary>
        Public Sub New(Id As String, _
                       SubSysId As Integer, _
                       YoshikiName As String, _
                       TableNames As String, _
                       TableItem As String, _
                       Optional Kbn As Integer = 0)
            Me._Id = Id
            Me._SubSysId = SubSysId
            Me._YoshikiName = YoshikiName
            Me._TableNames = TableNames
            Me._TableItem = TableItem
            Me._Kbn = Kbn
        End Sub
    End Structure
    ' 操作対象のDBテーブルと項目の対応
    Private UpdateTableInfoTbl As New List(Of ControlTargetTableInfo)


    ''' <summary>
    ''' Runs on every request. It restores the session values and the control mapping, and only on
    ''' first display fills the header fields and checkboxes from the database.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Session("Param") Is Nothing Then
            ' Response.Redirect ends the response here, so the assignments below never run without
            ' a session parameter.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' The session object must be a ClsCommon.Param_Struct, since it replaces pm and every
            ' field below is read from it.
            pm = Session("Param")
        End If
        ' These copies are refreshed on each request because a new page instance serves every
        ' request. Later methods read only the copies.
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gmenu = pm.gmenu
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3
        ' The key is the four-digit fiscal year, then year and month as yyyyMM, the prefecture in
        ' 2 digits, the insurer in 3 and gdiv in 2. For example, 2024, 202405, 7, 12 and 0 give
        ' "20242024050701200", 17 characters.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") &
                  gﾈﾝｹﾞﾂ.ToString("yyyyMM") &
                  gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") &
                  gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") &
                  gdiv.ToString("d2")
        ' 排他制御項目用
        If Session("UpdChk") IsNot Nothing Then
            ' This keeps the stamp read on first display available to later postbacks.
            gupdchk = Session("UpdChk")
        End If
        ' 操作対象のDBテーブルと項目の対応を設定する
        If Session("UpdateTableInfoTbl") Is Nothing Then
            ' Built only when no cached copy exists. It holds 32 entries: 12 for subsystem 1 (11
            ' HENY13 columns and one HENY01 column) and 20 for subsystem 2 (19 JISY12 columns and
            ' one JISY01 column).
            UpdateTableInfoTbl.Clear()

            '訪問看護
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR1C1", 1, FlagR1C1.Text, "HENY13", "H0901"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR2C1", 1, FlagR2C1.Text, "HENY13", "H0902"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR3C1", 1, FlagR3C1.Text, "HENY13", "H0903"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR4C1", 1, FlagR4C1.Text, "HENY13", "H0904"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR5C1", 1, FlagR5C1.Text, "HENY13", "H0905"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR6C1", 1, FlagR6C1.Text, "HENY13", "H0906"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR7C1", 1, FlagR7C1.Text, "HENY13", "H0907"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR8C1", 1, FlagR8C1.Text, "HENY13", "H0908"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR9C1", 1, FlagR9C1.Text, "HENY13", "H0909"))

            ' These are second-column flags on rows 1 and 2, stored in H0910 and H0911 of HENY13.
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR1C2", 1, FlagR1C1.Text, "HENY13", "H0910"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR2C2", 1, FlagR2C1.Text, "HENY13", "H0911"))

            ' This uses the same column name H0901 as the first HENY13 item, but in table HENY01.
            ' Gamen_Set and Data_Update tell them apart by _TableNames.
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR10C1", 1, FlagR10C1.Text, "HENY01", "H0901"))

            '柔整
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR11C1", 2, FlagR11C1.Text, "JISY12", "J0901"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR12C1", 2, FlagR12C1.Text, "JISY12", "J0902"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR13C1", 2, FlagR13C1.Text, "JISY12", "J0903"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR14C1", 2, FlagR14C1.Text, "JISY12", "J0904"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR15C1", 2, FlagR15C1.Text, "JISY12", "J0905"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR16C1", 2, FlagR16C1.Text, "JISY12", "J0906"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR17C1", 2, FlagR17C1.Text, "JISY12", "J0907"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR18C1", 2, FlagR18C1.Text, "JISY12", "J0908"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR19C1", 2, FlagR19C1.Text, "JISY12", "J0909"))

            ' This is the second flag column of the judo-therapy rows, stored in J0910 to J0919 of
            ' JISY12.
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR11C2", 2, FlagR11C2.Text, "JISY12", "J0910"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR12C2", 2, FlagR12C2.Text, "JISY12", "J0911"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR13C2", 2, FlagR13C2.Text, "JISY12", "J0912"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR14C2", 2, FlagR14C2.Text, "JISY12", "J0913"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR15C2", 2, FlagR15C2.Text, "JISY12", "J0914"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR16C2", 2, FlagR16C2.Text, "JISY12", "J0915"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR17C2", 2, FlagR17C2.Text, "JISY12", "J0916"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR18C2", 2, FlagR18C2.Text, "JISY12", "J0917"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR19C2", 2, FlagR19C2.Text, "JISY12", "J0918"))
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR11C3", 2, FlagR11C3.Text, "JISY12", "J0919"))

            ' Like FlagR10C1, this single JISY01 entry shares its column name J0901 with the first
            ' JISY12 entry and is kept apart by _TableNames. Gamen_Set sets both its Enabled and
            ' Checked from the Y01_J0901 alias.
            UpdateTableInfoTbl.Add(New ControlTargetTableInfo("FlagR20C1", 2, FlagR20C1.Text, "JISY01", "J0901"))
            ' 操作対象のDBテーブルと項目の対応を保存する
            Session("UpdateTableInfoTbl") = UpdateTableInfoTbl
        Else
            ' 操作対象のDBテーブルと項目の対応を復元する
            UpdateTableInfoTbl = DirectCast(Session("UpdateTableInfoTbl"), List(Of ControlTargetTableInfo))
        End If

        ' On postbacks the Checked states come from the posted form, and the Enabled flags set by
        ' Data_Set, Data_SetJ and Gamen_Set come from view state. The database is not read again
        ' before Data_Update.
        If Not IsPostBack Then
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

            ' Fills the home-visit checkboxes from HENY13 and HENY01. Its Boolean result is
            ' discarded here, and a failure is reported by its own message box.
            Call Data_Set()

            ' This runs after Data_Set. When both rows exist, gupdchk(1) and Session("UpdChk") end
            ' up holding the JISY12 UPDCHK.
            Call Data_SetJ()

            ' Only two levels of controls are searched. The hidden 年度 box is skipped because it is
            ' invisible. Exit For leaves only the inner loop.
            For Each ct In Page.Controls
                For Each c In ct.Controls
                    ' ct and c are typed as Object, so Visible and ReadOnly are bound at run time.
                    ' AndAlso reads ReadOnly only after the type test has passed, so other
                    ' controls never hit a missing member. Because Exit For leaves only the inner
                    ' loop, a later container can call Focus again.
                    If c.GetType().ToString() = "System.Web.UI.WebControls.TextBox" AndAlso
                            c.Visible = True AndAlso c.ReadOnly = False Then
                        c.Focus()
                        Exit For
                    End If
                Next
            Next ct
        End If
    End Sub

    ''' <summary>
    ''' Reads one combined HENY13 and HENY01 row for the current year, prefecture and insurer and
    ''' hands it to Gamen_Set. When no HENY13 row exists, it disables all 12 subsystem 1 checkboxes
    ''' instead. Errors are logged and shown in an alert, not rethrown.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Dim SelectStr As String = ""

        Dim cn As New OdbcDbIf
        ' Becomes True only after Connect succeeds, so the Finally block disconnects only a
        ' connection that was opened.
        Dim Database_Open As Boolean = False

        Dim rd As Odbc.OdbcDataReader = Nothing

        Data_Set = False

        SelectStr = Sql_Select_Set_Hs()
        Try
            cn.Connect("kokuho", "kokuho", "kokuho", -1)
            Database_Open = True

            ' Only the first row of the result is read.
            rd = cn.ExecuteSql2(SelectStr, -1)
            If rd.HasRows Then
                rd.Read()

                Call Gamen_Set(rd, 1)

            Else
                ' データがない場合
                ' チェックボックスの状態に応じた設定を行う
                For Each Item In UpdateTableInfoTbl _
                                    .Where(Function(x) x._SubSysId = 1)

                    ' Enabled set here persists across postbacks through view state. Data_Update
                    ' relies on it to leave out every table of this subsystem when its HENY13 row
                    ' is missing.
                    Dim ctrl = DirectCast(Page.FindControl(Item._Id), CheckBox)
                    ctrl.Enabled = False
                    ctrl.ForeColor = Drawing.Color.Gray
                Next Item
            End If

            ' Reached whether or not a row was found. The return value stays False only when an
            ' exception skips this line.
            Data_Set = True

        Catch ex As Exception
            ' The method name from reflection, here Data_Set, is used both as the log tag and as
            ' the first line of the alert.
            Call LogWrite("入力制御療給", Reflection.MethodBase.GetCurrentMethod().Name, ex)
            JMsgBox(Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        Finally
            If Database_Open = True Then cn.Disconnect()
            If rd IsNot Nothing Then rd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Follows the same flow as Data_Set for the judo-therapy side. It reads one JISY12 row with
    ''' DIV 00 joined to JISY01 and passes it to Gamen_Set with type 2, or it disables all 20
    ''' subsystem 2 checkboxes when that row is missing.
    ''' </summary>
    Private Function Data_SetJ() As Boolean

        Dim SelectStr As String = ""

        Dim cn As New OdbcDbIf
        Dim Database_Open As Boolean = False

        Dim rd As Odbc.OdbcDataReader = Nothing

        Data_SetJ = False

        SelectStr = Sql_Select_Set_Jh()
        Try
            cn.Connect("kokuho", "kokuho", "kokuho", -1)
            Database_Open = True

            rd = cn.ExecuteSql2(SelectStr, -1)
            If rd.HasRows Then
                rd.Read()

                Call Gamen_Set(rd, 2)

            Else
                ' データがない場合
                ' チェックボックスの状態に応じた設定を行う
                For Each Item In UpdateTableInfoTbl _
                                    .Where(Function(x) x._SubSysId = 2)

                    ' A missing JISY12 row also disables the JISY01 checkbox FlagR20C1, so
                    ' Data_Update writes neither table of this subsystem.
                    Dim ctrl = DirectCast(Page.FindControl(Item._Id), CheckBox)
                    ctrl.Enabled = False
                    ctrl.ForeColor = Drawing.Color.Gray
                Next Item
            End If

            Data_SetJ = True

        Catch ex As Exception
            Call LogWrite("入力制御療給", Reflection.MethodBase.GetCurrentMethod().Name, ex)
            JMsgBox(Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        Finally
            If Database_Open = True Then cn.Disconnect()
            If rd IsNot Nothing Then rd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Writes the posted checkbox states back in one transaction. It collects the tables that have
    ''' an enabled checkbox, makes a new updchk stamp, runs the UPDATEs table by table, commits, and
    ''' then stores the stamp in gupdchk and the session. It returns True only when every collected
    ''' table was written in full, and False on a partial result or an exception.
    ''' </summary>
    Private Function Data_Update() As Boolean

        ' Each distinct table name is compared with these four. A table outside them gets no
        ' UPDATE and adds nothing to totalUpdateCount, which makes the method return False.
        Const TBL_Y13 As String = "HENY13"
        Const TBL_Y01 As String = "HENY01"
        Const TBL_Y12 As String = "JISY12"
        Const TBL_J01 As String = "JISY01"

        Dim UpdateStr As New System.Text.StringBuilder

        Dim cn As New OdbcDbIf
        Dim Database_Open As Boolean = False

        Data_Update = False


        Try
            ' Holds one name per enabled checkbox. A table whose boxes are all disabled never
            ' appears here, so it gets no UPDATE and is not counted in TableCount.
            Dim tblList As New List(Of String)

            tblList.Clear()
            ' 更新対象のテーブルリストを作成する
            For Each Item In UpdateTableInfoTbl _
                             .Where(Function(x) DirectCast(Page.FindControl(x._Id), CheckBox).Enabled)
                ' One entry is added per enabled checkbox, so tables repeat. The Distinct calls
                ' below reduce them to one pass per table.
                tblList.Add(Item._TableNames)
            Next
            ' 更新日付を取得(排他制御項目)
            Dim nowDate As Date = Date.Now
            ' The stamp is "yyyy/MM/dd HH:mm:ss" (19 characters) followed by the unpadded
            ' millisecond count, cut to 20 characters, so only its first digit survives. For
            ' example, 789 ms keeps "7", and 5 ms and 500 ms both end in "5". Millisecond is never
            ' empty, so the Substring cannot run short.
            gupdchk(0) = nowDate.ToString("yyyy/MM/dd HH:mm:ss") & nowDate.Millisecond
            gupdchk(0) = gupdchk(0).Substring(0, 20)
            'データベース接続
            cn.Connect("kokuho", "kokuho", "kokuho", -1)
            Database_Open = True

            ' Every UPDATE is issued between this call and CommitTransaction. The Catch block
            ' calls RollbackTransaction when any of them throws.
            cn.BeginTransaction()

            ' Example: with every checkbox enabled, tblList holds 32 names but only 4 distinct
            ' ones, so TableCount is 4 and success needs totalUpdateCount to reach 4. With all 12
            ' home-visit boxes disabled, TableCount is 2. With every box disabled, both counts are
            ' 0 and the method returns True after committing a transaction with no statements.
            Dim totalUpdateCount As Integer = 0
            ' 参照のみのフラグはUPDATE対象件数から除いて、UPDATE実行件数と比較する

            Dim TableCount As Integer = tblList.Distinct.Count
            ' テーブル別ループ始点
            For Each tableName In tblList.Distinct
                'if="HENY13"
                If tableName.Equals(TBL_Y13) Then
                    ' cntEnabledNyuryoku counts the enabled items whose UPDATE returned nonzero.
                    ' cntEnabledSousa counts the disabled items, which are skipped.
                    Dim cntEnabledNyuryoku As Integer = 0
                    Dim cntEnabledSousa As Integer = 0

                    ' Walks only the HENY13 entries, 11 of them in the mapping built in Page_Load.
                    For Each Item In UpdateTableInfoTbl _
                                .Where(Function(x) x._TableNames = tableName)

                        ' A disabled checkbox is skipped and counted separately, so its stored
                        ' flag is left as it was.
                        If DirectCast(Page.FindControl(Item._Id), CheckBox).Enabled = False Then
                            ' フラグの区分が参照のみ
                            cntEnabledSousa += 1
                        Else
                            UpdateStr.Clear()
                            ' Each enabled item gets its own UPDATE, and each one also rewrites
                            ' updchk with the same new stamp.
                            UpdateStr.Append(String.Format("Update {0} Set updchk = '{1}'", tableName, gupdchk(0)))
                            ' A checked box is written as 1 and an unchecked one as 0. Gamen_Set
                            ' checks a box only for a stored 1, so a saved state reads back the
                            ' same way.
                            Dim flag As Integer = If(DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = True, 1, 0)
                            UpdateStr.Append(String.Format(", {0} = {1}", Item._TableItem, flag.ToString()))
                            ' NENDO is compared with the default string form of gﾈﾝﾄﾞ, the same
                            ' form Sql_Select_Set_Hs uses, so the UPDATE addresses the row that
                            ' was read.
                            UpdateStr.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2}",
                                                            Me.gﾈﾝﾄﾞ,
                                                            Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                                                            Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))
                            UpdateStr.Append(";")

                            ' SQL実行
                            If cn.ExecuteSql5(UpdateStr.ToString, -1) = 0 Then

                                ' A zero result from ExecuteSql5 is logged with the key values. It
                                ' does not stop the loop or the transaction; the item is only left
                                ' out of cntEnabledNyuryoku.
                                LogWrite("入力制御療給",
                                         Reflection.MethodBase.GetCurrentMethod().Name,
                                         String.Format("{0}テーブルに更新対象レコードがありませんでした [年度:{1} 都道府県番号:{2} 保険者番号:{3}]",
                                            tableName,
                                            Me.gﾈﾝﾄﾞ,
                                            Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                                            Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

                            Else
                                cntEnabledNyuryoku += 1
                            End If
                        End If
                    Next Item
                    ' テーブル別に実行しようとしてフラグが有効件数と、実行後のフラグが有効件数が一致していたら
                    If cntEnabledNyuryoku = UpdateTableInfoTbl.Where(Function(x) x._TableNames = tableName).Count - cntEnabledSousa Then
                        ' Example: with 11 HENY13 items and 2 disabled, 9 remain to write. If all
                        ' 9 UPDATEs return nonzero, 9 = 11 - 2 and the table counts once; a single
                        ' zero makes it 8, and the table does not count.
                        totalUpdateCount += 1
                    End If
                    'if="HENY01"
                ElseIf tableName.Equals(TBL_Y01) Then
                    ' This writes every item mapped to the table, enabled or not. With the single
                    ' item mapped here, the table only reaches this branch when that item is
                    ' enabled.
                    UpdateStr.Clear()
                    UpdateStr.Append(String.Format("Update {0} Set updchk = '{1}'", tableName, gupdchk(0)))
                    For Each Item In UpdateTableInfoTbl _
                             .Where(Function(x) x._TableNames = tableName)
                        Dim flag As Integer = If(DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = True, 1, 0)
                        UpdateStr.Append(String.Format(", {0} = {1}", Item._TableItem, flag.ToString()))
                    Next Item
                    UpdateStr.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2}",
                                         Me.gﾈﾝﾄﾞ,
                                         Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                                         Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))
                    UpdateStr.Append(";")

                    ' SQL実行
                    If cn.ExecuteSql5(UpdateStr.ToString, -1) = 0 Then

                        LogWrite("入力制御療給",
                                 Reflection.MethodBase.GetCurrentMethod().Name,
                                 String.Format("{0}テーブルに更新対象レコードがありませんでした [年度:{1} 都道府県番号:{2} 保険者番号:{3}]",
                                    tableName,
                                    Me.gﾈﾝﾄﾞ,
                                    Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                                    Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

                    Else
                        ' HENY01 counts as written when its one UPDATE returns nonzero.
                        totalUpdateCount += 1
                    End If
                    'if="JISY12"
                ElseIf tableName.Equals(TBL_Y12) Then
                    ' Counts the same way as the HENY13 branch, over the 19 JISY12 items.
                    Dim cntEnabledNyuryoku As Integer = 0
                    Dim cntEnabledSousa As Integer = 0

                    For Each Item In UpdateTableInfoTbl _
                                .Where(Function(x) x._TableNames = tableName)

                        If DirectCast(Page.FindControl(Item._Id), CheckBox).Enabled = False Then
                            ' フラグの区分が参照のみ
                            cntEnabledSousa += 1
                        Else
                            UpdateStr.Clear()
                            UpdateStr.Append(String.Format("Update {0} Set updchk = '{1}'", tableName, gupdchk(0)))
                            Dim flag As Integer = If(DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = True, 1, 0)
                            UpdateStr.Append(String.Format(", {0} = {1}", Item._TableItem, flag.ToString()))

                            ' DIV is matched as 00 here, as in Sql_Select_Set_Jh, so the UPDATE
                            ' hits the same JISY12 row that was shown on screen.
                            UpdateStr.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2} And DIV = {3}",
                                                                   Me.gﾈﾝﾄﾞ,
                                                                   Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                                                                   Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ,
                                                                    "00"))

                            UpdateStr.Append(";")

                            ' SQL実行
                            If cn.ExecuteSql5(UpdateStr.ToString, -1) = 0 Then

                                LogWrite("入力制御療給",
                                         Reflection.MethodBase.GetCurrentMethod().Name,
                                         String.Format("{0}テーブルに更新対象レコードがありませんでした [年度:{1} 都道府県番号:{2} 保険者番号:{3}]",
                                            tableName,
                                            Me.gﾈﾝﾄﾞ,
                                            Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                                            Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

                            Else
                                cntEnabledNyuryoku += 1
                            End If
                        End If
                    Next Item
                    ' テーブル別に実行しようとしてフラグが有効件数と、実行後のフラグが有効件数が一致していたら
                    If cntEnabledNyuryoku = UpdateTableInfoTbl.Where(Function(x) x._TableNames = tableName).Count - cntEnabledSousa Then
                        totalUpdateCount += 1
                    End If
                    'if="JISY01"
                ElseIf tableName.Equals(TBL_J01) Then
                    ' Builds one statement, as the HENY01 branch does. Its WHERE has no DIV
                    ' condition, in line with the JISY01 join in Sql_Select_Set_Jh.
                    UpdateStr.Clear()
                    UpdateStr.Append(String.Format("Update {0} Set updchk = '{1}'", tableName, gupdchk(0)))
                    For Each Item In UpdateTableInfoTbl _
                             .Where(Function(x) x._TableNames = tableName)
                        Dim flag As Integer = If(DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = True, 1, 0)
                        UpdateStr.Append(String.Format(", {0} = {1}", Item._TableItem, flag.ToString()))
                    Next Item
                    UpdateStr.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2}",
                                         Me.gﾈﾝﾄﾞ,
                                         Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                                         Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))
                    UpdateStr.Append(";")

                    ' SQL実行
                    If cn.ExecuteSql5(UpdateStr.ToString, -1) = 0 Then

                        LogWrite("入力制御療給",
                                 Reflection.MethodBase.GetCurrentMethod().Name,
                                 String.Format("{0}テーブルに更新対象レコードがありませんでした [年度:{1} 都道府県番号:{2} 保険者番号:{3}]",
                                    tableName,
                                    Me.gﾈﾝﾄﾞ,
                                    Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                                    Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

                    Else
                        totalUpdateCount += 1
                    End If
                End If
            Next tableName

            ' This commits even when some tables matched no row. The partial result is reported
            ' only by the message below and the False return.
            cn.CommitTransaction()

            ' 更新日付を取得(排他制御項目)
            gupdchk(1) = gupdchk(0)
            ' Slots 1 to 4 all take the stamp just written, and slots 5 to 8 are not touched here.
            ' The array goes back into the session so that Page_Load restores these values on the
            ' next request.
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)
            gupdchk(4) = gupdchk(0)
            Session("UpdChk") = gupdchk

            ' On a False return the button handler does not redirect, so the user stays on this
            ' page and sees the message.
            If TableCount = totalUpdateCount Then
                ' 登録処理一通り終わったら成功でいいかと
                Data_Update = True
            Else
                ' This is shown after the commit, so any table that was written keeps its changes
                ' while the message is displayed.
                JMsgBox(Reflection.MethodBase.GetCurrentMethod().Name, "一部の入力制御設定内容は更新できませんでした。")
            End If

        Catch ex As Exception
            ' Rollback is attempted only once the connection is open. A failure in Connect itself
            ' leaves nothing to undo.
            If Database_Open = True Then cn.RollbackTransaction()
            Call LogWrite("入力制御療給", Reflection.MethodBase.GetCurrentMethod().Name, ex)
            JMsgBox(Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        Finally
            If Database_Open = True Then cn.Disconnect()
        End Try

    End Function

    ''' <summary>
    ''' Builds the single SELECT that Data_Set runs. HENY13 is the driving table, so no row comes
    ''' back when HENY13 has none, even if a matching HENY01 row exists.
    ''' </summary>
    Private Function Sql_Select_Set_Hs() As String

        Dim SelectStr As New System.Text.StringBuilder

        SelectStr.Append("Select")
        SelectStr.Append(" Y13.UPDCHK as Y13_UPDCHK")
        SelectStr.Append(", coalesce(Y13.H0901, 0) as Y13_H0901")
        SelectStr.Append(", coalesce(Y13.H0902, 0) as Y13_H0902")
        SelectStr.Append(", coalesce(Y13.H0903, 0) as Y13_H0903")
        SelectStr.Append(", coalesce(Y13.H0904, 0) as Y13_H0904")
        SelectStr.Append(", coalesce(Y13.H0905, 0) as Y13_H0905")
        SelectStr.Append(", coalesce(Y13.H0906, 0) as Y13_H0906")
        SelectStr.Append(", coalesce(Y13.H0907, 0) as Y13_H0907")
        SelectStr.Append(", coalesce(Y13.H0908, 0) as Y13_H0908")
        SelectStr.Append(", coalesce(Y13.H0909, 0) as Y13_H0909")
        SelectStr.Append(", coalesce(Y13.H0910, 0) as Y13_H0910")
        SelectStr.Append(", coalesce(Y13.H0911, 0) as Y13_H0911")
        ' When HENY01 has no matching row, the left join yields NULL, which becomes 9. Gamen_Set
        ' reads 9 as "disable this checkbox". The HENY13 flags fall back to 0, meaning unchecked.
        SelectStr.Append(", coalesce(Y01.H0901, 9) as Y01_H0901")
        SelectStr.Append(" From HENY13 as Y13")
        ' The join uses only NENDO, TCD and HCD. Several matching HENY01 rows would yield several
        ' result rows, and Data_Set reads just the first.
        SelectStr.Append(" Left Join HENY01 as Y01 On Y13.NENDO = Y01.NENDO And Y13.TCD = Y01.TCD And Y13.HCD = Y01.HCD")
        SelectStr.Append(String.Format(" Where Y13.NENDO='{0}' And Y13.TCD = {1} And Y13.HCD = {2}",
                                       Me.gﾈﾝﾄﾞ,
                                       Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString,
                                       Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
        SelectStr.Append(";")

        Return SelectStr.ToString

    End Function

    ''' <summary>
    ''' Builds the SELECT for Data_SetJ in the same shape, with 19 JISY12 flag columns and the
    ''' JISY01 J0901 column defaulting to 9 when no JISY01 row joins.
    ''' </summary>
    Private Function Sql_Select_Set_Jh() As String

        Dim SelectStr As New System.Text.StringBuilder

        SelectStr.Append("Select")
        SelectStr.Append(" Y12.UPDCHK as Y12_UPDCHK")
        SelectStr.Append(", coalesce(Y12.J0901, 0) as Y12_J0901")
        SelectStr.Append(", coalesce(Y12.J0902, 0) as Y12_J0902")
        SelectStr.Append(", coalesce(Y12.J0903, 0) as Y12_J0903")
        SelectStr.Append(", coalesce(Y12.J0904, 0) as Y12_J0904")
        SelectStr.Append(", coalesce(Y12.J0905, 0) as Y12_J0905")
        SelectStr.Append(", coalesce(Y12.J0906, 0) as Y12_J0906")
        SelectStr.Append(", coalesce(Y12.J0907, 0) as Y12_J0907")
        SelectStr.Append(", coalesce(Y12.J0908, 0) as Y12_J0908")
        SelectStr.Append(", coalesce(Y12.J0909, 0) as Y12_J0909")

        SelectStr.Append(", coalesce(Y12.J0910, 0) as Y12_J0910")
        SelectStr.Append(", coalesce(Y12.J0911, 0) as Y12_J0911")
        SelectStr.Append(", coalesce(Y12.J0912, 0) as Y12_J0912")
        SelectStr.Append(", coalesce(Y12.J0913, 0) as Y12_J0913")
        SelectStr.Append(", coalesce(Y12.J0914, 0) as Y12_J0914")
        SelectStr.Append(", coalesce(Y12.J0915, 0) as Y12_J0915")
        SelectStr.Append(", coalesce(Y12.J0916, 0) as Y12_J0916")
        SelectStr.Append(", coalesce(Y12.J0917, 0) as Y12_J0917")
        SelectStr.Append(", coalesce(Y12.J0918, 0) as Y12_J0918")
        SelectStr.Append(", coalesce(Y12.J0919, 0) as Y12_J0919")

        SelectStr.Append(", coalesce(Y01.J0901, 9) as Y01_J0901")
        SelectStr.Append(" From JISY12 as Y12")
        SelectStr.Append(" Left Join JISY01 as Y01 On Y12.NENDO = Y01.NENDO And Y12.TCD = Y01.TCD And Y12.HCD = Y01.HCD")
        ' JISY12 is filtered on DIV = 00 but HENY13 is not. The JISY01 join does not use DIV.
        SelectStr.Append(String.Format(" Where Y12.NENDO='{0}' And Y12.TCD = {1} And Y12.HCD = {2} And Y12.DIV = {3}",
                                       Me.gﾈﾝﾄﾞ,
                                       Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString,
                                       Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString,
                                       "00"))
        SelectStr.Append(";")

        Return SelectStr.ToString

    End Function

    ''' <summary>
    ''' Copies one query row onto the checkboxes and resets the stamp slots. Type 1 reads the Y13_
    ''' and Y01_ aliases and type 2 reads the Y12_ and Y01_ aliases; any other value changes nothing
    ''' and still returns True. Each call walks the full mapping and acts only on entries whose
    ''' table belongs to the chosen type.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As System.Data.Odbc.OdbcDataReader, ByVal YoshikiType As Integer) As Boolean

        ' 訪問リハ
        If YoshikiType = 1 Then
            gupdchk(0) = String.Empty
            ' Slot 1 takes the UPDCHK just read. Slots 0 and 2 to 4 are cleared until Data_Update
            ' writes a new stamp.
            gupdchk(1) = Rd("Y13_UPDCHK")
            gupdchk(2) = String.Empty
            gupdchk(3) = String.Empty
            gupdchk(4) = String.Empty
            Session("UpdChk") = gupdchk
            For Each Item In UpdateTableInfoTbl

                ' An HENY13 entry whose column is not listed below keeps its current Checked
                ' state.
                If Item._TableNames.Equals("HENY13") Then
                    If Item._TableItem.Equals("H0901") Then
                        ' Each column is read through its alias, which is the table prefix plus
                        ' _TableItem. A new item needs its column in the SELECT and a branch here.
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y13_H0901") = 1, True, False)
                    ElseIf Item._TableItem.Equals("H0902") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y13_H0902") = 1, True, False)
                    ElseIf Item._TableItem.Equals("H0903") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y13_H0903") = 1, True, False)
                    ElseIf Item._TableItem.Equals("H0904") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y13_H0904") = 1, True, False)
                    ElseIf Item._TableItem.Equals("H0905") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y13_H0905") = 1, True, False)
                    ElseIf Item._TableItem.Equals("H0906") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y13_H0906") = 1, True, False)
                    ElseIf Item._TableItem.Equals("H0907") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y13_H0907") = 1, True, False)
                    ElseIf Item._TableItem.Equals("H0908") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y13_H0908") = 1, True, False)
                    ElseIf Item._TableItem.Equals("H0909") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y13_H0909") = 1, True, False)
                    ElseIf Item._TableItem.Equals("H0910") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y13_H0910") = 1, True, False)
                    ElseIf Item._TableItem.Equals("H0911") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y13_H0911") = 1, True, False)
                    End If

                ElseIf Item._TableNames.Equals("HENY01") = True AndAlso
                        Item._TableItem.Equals("H0901") Then
                    ' Only this entry gets its Enabled state from the data. The HENY13 boxes keep
                    ' whatever Enabled state they already had.
                    Dim ctrl = DirectCast(Page.FindControl(Item._Id), CheckBox)
                    ' 9 comes only from the coalesce in the query, when there is no HENY01 row.
                    ' The box is checked only for a stored 1.
                    ctrl.Enabled = If(Rd("Y01_H0901") = 9, False, True)
                    ' Example: a stored 0 gives an enabled, unchecked box; a stored 1 gives an
                    ' enabled, checked box; a missing HENY01 row, read as 9, gives a disabled,
                    ' unchecked box.
                    ctrl.Checked = If(Rd("Y01_H0901") = 1, True, False)
                End If
            Next Item
        End If

        ' 柔整施術
        If YoshikiType = 2 Then
            gupdchk(0) = String.Empty
            gupdchk(1) = Rd("Y12_UPDCHK")
            gupdchk(2) = String.Empty
            gupdchk(3) = String.Empty
            gupdchk(4) = String.Empty
            Session("UpdChk") = gupdchk
            For Each Item In UpdateTableInfoTbl

                ' Mirrors the type 1 branch over the 19 JISY12 columns J0901 to J0919.
                If Item._TableNames.Equals("JISY12") Then
                    If Item._TableItem.Equals("J0901") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0901") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0902") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0902") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0903") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0903") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0904") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0904") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0905") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0905") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0906") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0906") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0907") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0907") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0908") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0908") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0909") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0909") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0910") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0910") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0911") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0911") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0912") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0912") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0913") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0913") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0914") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0914") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0915") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0915") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0916") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0916") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0917") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0917") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0918") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0918") = 1, True, False)
                    ElseIf Item._TableItem.Equals("J0919") Then
                        DirectCast(Page.FindControl(Item._Id), CheckBox).Checked = If(Rd("Y12_J0919") = 1, True, False)
                    End If

                ElseIf Item._TableNames.Equals("JISY01") = True AndAlso
                        Item._TableItem.Equals("J0901") Then
                    Dim ctrl = DirectCast(Page.FindControl(Item._Id), CheckBox)
                    ' A missing JISY01 row makes the coalesce return 9. That disables FlagR20C1
                    ' and leaves the JISY12 boxes as they are.
                    ctrl.Enabled = If(Rd("Y01_J0901") = 9, False, True)
                    ctrl.Checked = If(Rd("Y01_J0901") = 1, True, False)
                End If
            Next Item
        End If

        Gamen_Set = True

    End Function

    Private Function Gamen_Check() As Boolean
        Dim errflg As Integer = 0
        Dim errCtrl As TextBox = Nothing

        If errflg <> 0 Then
            errCtrl.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Gamen_Check runs first, and AndAlso skips Data_Update when it returns False. The redirect
    ''' happens only when both return True.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        ' The mapping already loaded into UpdateTableInfoTbl is still used by Data_Update. Only
        ' the cached copy is dropped.
        Session.Remove("UpdateTableInfoTbl")
        If Gamen_Check() AndAlso
           Data_Update() Then
            キャンセルボタン.OnClientClick = ""
            ' A successful save always returns to 補助MENU.aspx, while the cancel handler goes to
            ' gmenu.
            Response.Redirect("補助MENU.aspx")
        End If
    End Sub

    ''' <summary>
    ''' Bound to キャンセルボタン. The browser posts it back only when the user accepts the confirm dialog
    ''' set up in Page_Load.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles キャンセルボタン.Click
        Session.Remove("UpdateTableInfoTbl")
        ' An empty menu name falls back to the default menu page.
        If gmenu = "" Then
            Response.Redirect("補助MENU.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' 別ウィンドウ表示
        Dim rnd As New Random
        ' ====== 2016/01/05 ADD ======
        Dim strKey As Integer = rnd.Next(99999)
        ClientScript.RegisterStartupScript(
                    Me.GetType(),
                    "Key" & strKey.ToString("00000"),
                    "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "'," & "'scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
        ' ================================
    End Sub
    ''' <summary>
    ''' Shows a browser alert with pMsg1 on the first line and pMsg2 on the second. Every call on
    ''' this page passes the calling method's name as pMsg1.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim script As String

        ' Line breaks and quotes are stripped so the text cannot end the JavaScript string literal
        ' early. pMsg1 is passed as it is.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        script = "<script language=javascript>"
        ' The \n is a JavaScript escape inside the string literal, so the alert shows two lines.
        script += "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        script += "</script>"

        ' This writes directly to the response, ahead of the page markup.
        Response.Write(script)

    End Sub

    ''' <summary>
    ''' Exception出力
    ''' </summary>
    ''' <param name="ClassName">クラス名</param>
    ''' <param name="FunctionName">関数名</param>
    ''' <param name="ex">例外</param>
    ''' <remarks></remarks>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        ' The log line carries the client address, the browser name and version run together, the
        ' session ID and the user. It ends with ex.Source and ex.Message, without the stack trace.
        Dim userHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim browser As String = Request.Browser.Browser & Request.Browser.Version
        Dim sessId As String = String.Empty
        Dim userId As String = guserid

        ' The session user ID is used only when guserid is the empty string.
        If String.Empty.Equals(userId) AndAlso Nothing IsNot Session("USERID") Then
            userId = Session("USERID")
        End If
        If Session IsNot Nothing Then
            sessId = Session.SessionID
        End If
        ' Example: an exception in Data_Set gives a line containing 入力制御療給_Data_Set, two spaces,
        ' the exception source, a colon and the message.
        cm.LogWrite(String.Format("USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}",
                                  userHostAddress, browser, sessId, userId,
                                  ClassName, FunctionName, ex.Source, ex.Message))
    End Sub
    ''' <summary>
    ''' ログ出力
    ''' </summary>
    ''' <param name="ClassName">クラス名</param>
    ''' <param name="FunctionName">関数名</param>
    ''' <param name="Msg">メッセージ</param>
    ''' <remarks></remarks>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal Msg As String)
        ' Writes the same header as the exception overload, followed by free text. Data_Update
        ' uses it for UPDATEs that matched no row.
        Dim userHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim browser As String = Request.Browser.Browser & Request.Browser.Version
        Dim sessId As String = String.Empty
        Dim userId As String = guserid

        If String.Empty.Equals(userId) AndAlso Nothing IsNot Session("USERID") Then
            userId = Session("USERID")
        End If
        If Session IsNot Nothing Then
            sessId = Session.SessionID
        End If
        cm.LogWrite(String.Format("USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}",
                                  userHostAddress, browser, sessId, userId,
                                  ClassName, FunctionName, Msg))
    End Sub

End Class
