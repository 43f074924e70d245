' Saves and loads one row of a form-selection table for a year, prefecture code and insurer code
' held in page fields. Sql_Select_Set builds the query whose tb1_ aliases Gamen_Set reads to set
' the SELnn checkboxes, their 選択nn labels and the form-name boxes. Data_Insert writes a row either
' on its own connection or on a connection the caller already holds. Data_Update runs all of its
' statements in one transaction: the selection update, a log insert, per-form table preprocessing
' or deletion driven by the checkboxes, and two update-or-insert steps, before it commits and
' writes a change log.
Imports LANRITRA.ClsHoKiban
Imports LANRITRA.common
Imports LANRITRA.ClsCommon
Imports System.Data.SqlClient


Partial Public Class 基様選画
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Key and user values for the page: the user id goes to the change log, and the prefecture
    ''' code, insurer code and year pick the row that Sql_Select_Set reads and the per-form
    ''' preprocessing and DeleteAll calls work on.
    ''' </summary>
    Private guserid As String
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝﾄﾞ As Date
    ''' <summary>
    ''' NewAdditon picks the 新規 or 変更 label for the log insert; ModifiedFlg and DeletedFlg decide
    ''' whether Data_Update touches per-form tables and which 異動区分 it writes.
    ''' </summary>
    Private NewAdditon As Boolean
    Private ModifiedFlg As Boolean
    Private DeletedFlg As Boolean

    'データ追加ボタン:クリック処理
    Private Function Data_Insert() As Boolean
        ' Opens its own connection, runs the insert from Sql_Insert_Set_01 in a transaction and
        ' disconnects. It returns True only when the commit succeeds; otherwise it logs the error
        ' and returns False.
        Dim Strsql As String = ""
        Dim db As New OdbcDbIf
        Dim BeginTransFlg As Boolean = False
        Dim RerurnBoolWK As Boolean = False

        '基様式選択表Insert文
        Strsql = Sql_Insert_Set_01

        Try
            ' BeginTransFlg marks that a connection was opened, so the catch block rolls back and
            ' disconnects only in that case; a failed Connect is just logged.
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            BeginTransFlg = True

            db.BeginTransaction()
            db.ExecuteSql(Strsql, -1)
            db.CommitTransaction()
            db.Disconnect()

            RerurnBoolWK = True
        Catch ex As Exception
            If BeginTransFlg = True Then
                db.RollbackTransaction()
                db.Disconnect()
            End If
            LogWrite("基様選画", Reflection.MethodInfo.GetCurrentMethod.Name, ex)
        End Try

        Return RerurnBoolWK

    End Function

    'データ追加ボタン:クリック処理
    Private Function Data_Insert(ByVal db As OdbcDbIf) As Boolean
        ' Overload for a caller that already holds the connection: it opens and commits its own
        ' transaction on db but never connects or disconnects, so the caller owns the connection's
        ' lifetime.
        Dim Strsql As String = ""
        Dim RerurnBoolWK As Boolean = False

        '基様式選択表Insert文
        Strsql = Sql_Insert_Set_01()

        Try
            db.BeginTransaction()
            db.ExecuteSql(Strsql, -1)
            db.CommitTransaction()

            RerurnBoolWK = True
        Catch ex As Exception
            ' Rollback is called without checking whether BeginTransaction was reached. The result
            ' stays False and the error is only logged, not shown to the user.
            db.RollbackTransaction()
            LogWrite("基様選画", Reflection.MethodInfo.GetCurrentMethod.Name, ex)
        End Try

        Return RerurnBoolWK

    End Function

    '修正ボタン：クリック処理
    Private Function Data_Update() As Boolean
        ' Runs every change in one transaction, so any step that returns zero rows or throws rolls
        ' back all earlier steps. It returns True after the commit and the change log; otherwise
        ' it logs the error, shows a failure message and returns False.
        Dim Strsql As String = ""
        Dim db As New OdbcDbIf
        Dim BeginTransFlg As Boolean = False
        Dim RerurnBoolWK As Boolean = False
        '更新日時（更新チェック用）
        Dim dateNow As Date = Date.Now
        ' Builds the update-check stamp in gupdchk(0): the 19-character date-time plus the raw
        ' millisecond count, cut to 20 characters. Only the first digit of the count survives,
        ' e.g. 345 ms gives 3 and 45 ms gives 4.
        gupdchk(0) = dateNow.ToString("yyyy/MM/dd HH:mm:ss") & dateNow.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            '接続文字列を格納
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            BeginTransFlg = True
            '暗黙のトランザクションを開始する。
            db.BeginTransaction()

            '基様式選択表のUpdate文
            Strsql = Sql_Update_Set_01()

            ' A zero row count is reported as another user having processed the record and aborts
            ' the whole transaction.
            If db.ExecuteSql5(Strsql, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            '様式選択ログのInsert文
            Strsql = Sql_Insert_Set_02(IIf(NewAdditon, "新規", "変更"))

            If db.ExecuteSql5(Strsql, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' The latest work year is read before any per-form work because the insert fallbacks
            ' below need it.
            Dim cvYuSagyoNendo As Integer = Refer2(db, "運用環境", "SYSTEM", "", "") '最新作業年度取得

            ' Per-form table work happens only when one of the flags is set. Inside the loop, each
            ' unchecked form has its tables cleared with DeleteAll even when only DeletedFlg is
            ' set, while checked forms are preprocessed only under ModifiedFlg.
            If ModifiedFlg = True Or DeletedFlg = True Then
                Dim HKiCmnPrcClsObj_01 As New ClsHoKibanCommonProcess(db)
                For Each ObjWK In YoshikiListDef

                    ' Checked forms have each of their tables pre-processed. The table list is every
                    ' PreProcessCtlInfoDef entry whose form name equals the form's name.
                    If ModifiedFlg = True AndAlso CType(Page.FindControl(String.Format("SEL{0}", ObjWK.SetCtlNo)), CheckBox).Checked = True Then
                        For Each PreProcessCtlInfoObj_01 In PreProcessCtlInfoDef.FindAll(Function(x) x._YoshikiName = ObjWK.YoshikiName)
                            Call HKiCmnPrcClsObj_01.PreProcessingHoKiban(PreProcessCtlInfoObj_01._TableName, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
                        Next

                    End If
                    If CType(Page.FindControl(String.Format("SEL{0}", ObjWK.SetCtlNo)), CheckBox).Checked = False Then
                        For Each PreProcessCtlInfoObj_01 In PreProcessCtlInfoDef.FindAll(Function(x) x._YoshikiName = ObjWK.YoshikiName)
                            Call HKiCmnPrcClsObj_01.DeleteAll(PreProcessCtlInfoObj_01._TableName, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
                        Next
                    End If
                Next

            End If

            Strsql = Sql_Update_Set_03(db)

            ' Update-or-insert: when the update hits no row, a row is inserted for the work year
            ' and the same update is run again. A second zero count aborts.
            If db.ExecuteSql5(Strsql, -1) = 0 Then
                Strsql = Sql_Insert_Set_03(cvYuSagyoNendo)
                db.ExecuteSql5(Strsql, -1)
                Strsql = Sql_Update_Set_03(db)
                If db.ExecuteSql5(Strsql, -1) = 0 Then
                    Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
                End If
            End If

            ' For example, DeletedFlg True with ModifiedFlg False gives 2, while both True, or
            ' ModifiedFlg alone, gives 1.
            Dim idoKbn As Integer = IIf(DeletedFlg = True And ModifiedFlg = False, 2, 1) '異動区分：1=対象項目選択時、2=対象項目非選択時

            Strsql = Sql_Update_Set_04(db, idoKbn)
            If db.ExecuteSql5(Strsql, -1) = 0 Then
                Strsql = Sql_Insert_Set_04(cvYuSagyoNendo)
                db.ExecuteSql5(Strsql, -1)
                Strsql = Sql_Update_Set_04(db, idoKbn)
                If db.ExecuteSql5(Strsql, -1) = 0 Then
                    Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
                End If
            End If

            'コミット
            db.CommitTransaction()
            ' The change log is written only after the commit and disconnect.
            db.Disconnect()

            '更新ログを出力
            Call cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNAME.Text, "保険基盤", "様式選択処理", "")

            RerurnBoolWK = True
        Catch ex As Exception
            If BeginTransFlg = True Then
                db.RollbackTransaction()
                db.Disconnect()
            End If
            LogWrite("基様選画", Reflection.MethodInfo.GetCurrentMethod.Name, ex)
            JMsgBox(Reflection.MethodInfo.GetCurrentMethod.Name, "データの更新に失敗しました。")
        End Try
        Return RerurnBoolWK
    End Function

    Private Function Sql_Select_Set() As String
        ' Builds a query for the single selection row matching the year, prefecture code and
        ' insurer code. Each column gets a tb1_ alias, which is the name Gamen_Set reads, so a
        ' column added here must be read there under the same alias.
        Dim Strsql As String = ""

        Strsql = "select "

        Strsql += " tb1.Y021F as tb1_Y021F"
        Strsql += ",tb1.Y03 as tb1_Y03"
        Strsql += ",tb1.Y022F as tb1_Y022F"
        Strsql += ",tb1.Y023F as tb1_Y023F"
        Strsql += ",tb1.Y024F as tb1_Y024F"
        Strsql += ",tb1.Y025F as tb1_Y025F"
        Strsql += ",tb1.Y021FN as tb1_Y021FN"
        Strsql += ",tb1.Y022FN as tb1_Y022FN"
        Strsql += ",tb1.Y023FN as tb1_Y023FN"
        Strsql += ",tb1.Y024FN as tb1_Y024FN"
        Strsql += ",tb1.Y025FN as tb1_Y025FN"
        Strsql += ",tb1.様式合計 as tb1_様式合計"
        Strsql += ",tb1.Y02 as tb1_Y02"
        Strsql += ",tb1.Y022 as tb1_Y022"
        Strsql += ",tb1.Y023 as tb1_Y023"
        Strsql += ",tb1.Y024 as tb1_Y024"
        Strsql += ",tb1.Y025 as tb1_Y025"
        Strsql += ",tb1.Y01 as tb1_Y01"
        Strsql += ",tb1.最終様式 as tb1_最終様式"

        Strsql += " from 基様式選択表 as tb1"

        ' Where条件
        Strsql += "  where tb1.NENDO = '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & _
                  "  and " & " tb1.HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        Strsql += ";"

        Return Strsql

    End Function

    Private Function Gamen_Set(ByVal Rd As Odbc.OdbcDataReader) As Boolean

        '様式合計Label設定
        Me.様式合計.Text = IIf(Not IsDBNull(Rd("tb1_様式合計")), String.Format("{0:00}", Rd("tb1_様式合計")), "0")

        ' Each checkbox is checked only when its column holds exactly 1; DBNull or any other value
        ' leaves it unchecked. The total label above is shown with two digits, e.g. 5 as 05, but a
        ' null total gives a plain 0.
        SEL01.Checked = If(IsDBNull(Rd("tb1_Y021F")), False, IIf(Rd("tb1_Y021F") = 1, True, False))
        SEL02.Checked = If(IsDBNull(Rd("tb1_Y022F")), False, IIf(Rd("tb1_Y022F") = 1, True, False))
        SEL03.Checked = If(IsDBNull(Rd("tb1_Y023F")), False, IIf(Rd("tb1_Y023F") = 1, True, False))
        SEL04.Checked = If(IsDBNull(Rd("tb1_Y024F")), False, IIf(Rd("tb1_Y024F") = 1, True, False))
        SEL05.Checked = If(IsDBNull(Rd("tb1_Y025F")), False, IIf(Rd("tb1_Y025F") = 1, True, False))
        SEL06.Checked = If(IsDBNull(Rd("tb1_Y021FN")), False, IIf(Rd("tb1_Y021FN") = 1, True, False))
        SEL07.Checked = If(IsDBNull(Rd("tb1_Y022FN")), False, IIf(Rd("tb1_Y022FN") = 1, True, False))
        SEL08.Checked = If(IsDBNull(Rd("tb1_Y023FN")), False, IIf(Rd("tb1_Y023FN") = 1, True, False))
        SEL09.Checked = If(IsDBNull(Rd("tb1_Y024FN")), False, IIf(Rd("tb1_Y024FN") = 1, True, False))
        SEL10.Checked = If(IsDBNull(Rd("tb1_Y025FN")), False, IIf(Rd("tb1_Y025FN") = 1, True, False))
        SEL12.Checked = If(IsDBNull(Rd("tb1_Y02")), False, IIf(Rd("tb1_Y02") = 1, True, False))
        SEL13.Checked = If(IsDBNull(Rd("tb1_Y022")), False, IIf(Rd("tb1_Y022") = 1, True, False))
        SEL14.Checked = If(IsDBNull(Rd("tb1_Y023")), False, IIf(Rd("tb1_Y023") = 1, True, False))
        SEL15.Checked = If(IsDBNull(Rd("tb1_Y024")), False, IIf(Rd("tb1_Y024") = 1, True, False))
        SEL16.Checked = If(IsDBNull(Rd("tb1_Y025")), False, IIf(Rd("tb1_Y025") = 1, True, False))
        SEL17.Checked = If(IsDBNull(Rd("tb1_Y01")), False, IIf(Rd("tb1_Y01") = 1, True, False))
        SEL23.Checked = If(IsDBNull(Rd("tb1_Y03")), False, IIf(Rd("tb1_Y03") = 1, True, False))
        '選択ラベル表示
        選択01.Text = IIf(SEL01.Checked = True, "選択", String.Empty)
        選択02.Text = IIf(SEL02.Checked = True, "選択", String.Empty)
        選択03.Text = IIf(SEL03.Checked = True, "選択", String.Empty)
        選択04.Text = IIf(SEL04.Checked = True, "選択", String.Empty)
        選択05.Text = IIf(SEL05.Checked = True, "選択", String.Empty)
        選択06.Text = IIf(SEL06.Checked = True, "選択", String.Empty)
        選択07.Text = IIf(SEL07.Checked = True, "選択", String.Empty)
        選択08.Text = IIf(SEL08.Checked = True, "選択", String.Empty)
        選択09.Text = IIf(SEL09.Checked = True, "選択", String.Empty)
        選択10.Text = IIf(SEL10.Checked = True, "選択", String.Empty)
        選択12.Text = IIf(SEL12.Checked = True, "選択", String.Empty)
        選択13.Text = IIf(SEL13.Checked = True, "選択", String.Empty)
        選択14.Text = IIf(SEL14.Checked = True, "選択", String.Empty)
        選択15.Text = IIf(SEL15.Checked = True, "選択", String.Empty)
        選択16.Text = IIf(SEL16.Checked = True, "選択", String.Empty)
        選択17.Text = IIf(SEL17.Checked = True, "選択", String.Empty)
        選択23.Text = IIf(SEL23.Checked = True, "選択", String.Empty)

        最終様式.Text = IIf(IsDBNull(Rd("tb1_最終様式")) = False, Rd("tb1_最終様式"), "")
        ' CurrentSelList is rebuilt from the checkbox states just read from the database, before
        ' the loop forces forms 12 to 17 on. It therefore keeps the stored selection rather than
        ' the forced one.
        CurrentSelList.Clear()
        For Each ObjWK In Me.YoshikiListDef
            If String.IsNullOrEmpty(ObjWK.YoshikiName) = False Then
                CType(Page.FindControl(String.Format("様式名{0}", ObjWK.SetCtlNo)), TextBox).Text = ObjWK.YoshikiName
                CurrentSelList.Add(New CurrentSelected(ObjWK.SetCtlNo, DirectCast(Page.FindControl(String.Format("SEL{0}", ObjWK.SetCtlNo)), CheckBox).Checked))
                ' SetCtlNo is parsed as a number, so forms 12 through 17 are always selected and
                ' locked. Other named forms stay editable and post back on each change; a
                ' non-numeric SetCtlNo throws here.
                If Decimal.Parse(ObjWK.SetCtlNo) >= 12 And Decimal.Parse(ObjWK.SetCtlNo) <= 17 Then
                    CType(Page.FindControl(String.Format("SEL{0}", ObjWK.SetCtlNo)), CheckBox).Checked = True
                    CType(Page.FindControl(String.Format("SEL{0}", ObjWK.SetCtlNo)), CheckBox).Enabled = False 'Disable
                    CType(Page.FindControl(String.Format("選択{0}", ObjWK.SetCtlNo)), TextBox).Text = "選択"
                Else
                    CType(Page.FindControl(String.Format("SEL{0}", ObjWK.SetCtlNo)), CheckBox).Enabled = True
                    CType(Page.FindControl(String.Format("SEL{0}", ObjWK.SetCtlNo)), CheckBox).AutoPostBack = True
                End If
            Else
                ' A definition with no form name blanks its name box, disables its checkbox and is
                ' left out of CurrentSelList.
                CType(Page.FindControl(String.Format("様式名{0}", ObjWK.SetCtlNo)), TextBox).Text = String.Empty
                CType(Page.FindControl(String.Format("SEL{0}", ObjWK.SetCtlNo)), CheckBox).Enabled = False
            End If
        Next

        ' Always returns True. A missing column, or a FindControl lookup that returns Nothing,
        ' raises an exception instead of returning False.
        Return True

    End Function


End Class
