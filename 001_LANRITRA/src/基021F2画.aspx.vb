' Backs an ASP.NET input page that edits one row of 様式21HF2, selected by gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and
' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ taken from the session entry Param. On the first request Page_Load sets up the
' controls, and Data_Set fills the text boxes through Gamen_Set. The register button normalizes
' input with Gamen_Check, then in one transaction writes it with Data_Update, runs
' ClsKousin.基021F2更 and reloads the row. Concurrent edits are caught through the UPDCHK column,
' whose expected and new stamps travel between requests in gupdchk, kept in the session entry
' UpdChk. The check button runs ClsCheck and opens an error print window, and the back button logs
' the outcome and redirects.
Imports System.Data.OleDb
Imports System.Web.UI.WebControls

Public Class 基021F2画
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' These fields are copied from the session entry Param on every request, because the page
    ''' object is rebuilt for each postback. gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ are the WHERE
    ''' keys used by both the SELECT and the UPDATE.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String
    ''' <summary>
    ''' Of this nine-slot array the page uses only slot 0, the UPDCHK stamp about to be written, and
    ''' slot 1, the stamp the row is expected to hold. Page_Load replaces it with the session copy,
    ''' so this initializer applies only while UpdChk is not yet in the session.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}

    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without Param there is no key to load, so the user is sent to login with mode=timeout,
        ' and Response.Redirect ends the request before the assignments below.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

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

        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")
        ' Restoring the array from the session is what carries the stamp read by Gamen_Set on an
        ' earlier request into the UPDATE built on a later postback.
        If Not Session("UpdChk") Is Nothing Then
            gupdchk = CType(Session("UpdChk"), String())
        End If
        ' The setup below runs only on the first request. On postbacks the controls keep their
        ' state through ViewState. That includes the confirmation text on 戻るボタン, which 戻るボタン_Click
        ' later tests to tell a saved session from a cancelled one.
        If IsPostBack = False Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' When gLock is 1 the page is view-only: the register and check buttons are hidden and
            ' the back button loses its confirmation.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            ' H056I to H060I are shown but not editable. Gamen_Check skips them, and the UPDATE
            ' writes back whatever Gamen_Set loaded into them.
            NENDO.Visible = False
            H056I.ReadOnly = True
            H057I.ReadOnly = True
            H058I.ReadOnly = True
            H059I.ReadOnly = True
            H060I.ReadOnly = True

            ' Selecting the whole content on focus lets the user overwrite a formatted number by
            ' typing, without deleting the old text first.
            H001.Attributes.Add("onfocus", "this.select();")
            H05601.Attributes.Add("onfocus", "this.select();")
            H05701.Attributes.Add("onfocus", "this.select();")
            H05801.Attributes.Add("onfocus", "this.select();")
            H05901.Attributes.Add("onfocus", "this.select();")
            H06001.Attributes.Add("onfocus", "this.select();")
            H01001.Attributes.Add("onfocus", "this.select();")
            H05602.Attributes.Add("onfocus", "this.select();")
            H05702.Attributes.Add("onfocus", "this.select();")
            H05802.Attributes.Add("onfocus", "this.select();")
            H05902.Attributes.Add("onfocus", "this.select();")
            H06002.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H05603.Attributes.Add("onfocus", "this.select();")
            H05703.Attributes.Add("onfocus", "this.select();")
            H05803.Attributes.Add("onfocus", "this.select();")
            H05903.Attributes.Add("onfocus", "this.select();")
            H06003.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H05604.Attributes.Add("onfocus", "this.select();")
            H05704.Attributes.Add("onfocus", "this.select();")
            H05804.Attributes.Add("onfocus", "this.select();")
            H05904.Attributes.Add("onfocus", "this.select();")
            H06004.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H056I.Attributes.Add("onfocus", "this.select();")
            H057I.Attributes.Add("onfocus", "this.select();")
            H058I.Attributes.Add("onfocus", "this.select();")
            H059I.Attributes.Add("onfocus", "this.select();")
            H060I.Attributes.Add("onfocus", "this.select();")
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")

            ' The heading is GetWareki's result for the yyyyMMdd form of gﾈﾝﾄﾞ followed by a fixed
            ' title.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表(医療分･不均一賦課)"

            ' Codes are zero-padded for display; for example, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ 1 becomes 01 and
            ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ 7 becomes 007. The name lookups below pass Refer a condition built from
            ' this padded text, such as TCD = 01.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "") '都道府県ﾏｽﾀを参照し、名称を表示
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            ' If no row matches, Gamen_Set is never called and every box keeps its initial value.
            Data_Set()

            ' Gives focus to the first visible, writable TextBox. Only the page's direct children
            ' and their children are searched. Exit For leaves just the inner loop, so the outer
            ' loop goes on to later containers. The members are reached through Object, so these
            ' calls rely on late binding.
            For Each ctl1 As Object In Page.Controls
                For Each ctl2 As Object In ctl1.Controls
                    If ctl2.GetType.ToString = "System.Web.UI.WebControls.TextBox" Then
                        If ctl2.Visible = True And ctl2.ReadOnly = False Then
                            ctl2.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' データ設定
    ''' </summary>
    Private Function Data_Set() As Boolean
        ' Loads the row on the first request through its own connection: the SELECT from
        ' Sql_Select_Set is run, and only the first row, if any, goes to Gamen_Set. The result is
        ' False only when an exception is caught. In that case the reader and connection are
        ' released and the message is shown as a browser alert instead of being rethrown.
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim db As New OdbcDbIf

        Data_Set = False

        strSQL = Sql_Select_Set()
        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)

            dr = db.ExecuteSql2(strSQL, -1)

            If dr.HasRows = True Then
                dr.Read()
                Call Gamen_Set(dr)
            End If

            db.Disconnect()

            dr.Dispose()

            Return True

        Catch ex As Exception
            ' dr is still Nothing when the failure happened in Connect or ExecuteSql2, hence the
            ' check before disposing it.
            If dr IsNot Nothing Then dr.Dispose()
            db.Disconnect()
            '例外が発生した時の処理
            Call JMsgBox("Data_Set", ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Does the same load as the parameterless overload, but on the caller's connection. This lets
    ''' 登録ボタン_Click re-read the row inside its open transaction and see its own update. The
    ''' connection is left open for the caller, and errors are logged and rethrown so the caller's
    ''' rollback runs.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""

        Data_Set = False

        '処理名
        Dim pc As String = Reflection.MethodBase.GetCurrentMethod.Name

        strSQL = Sql_Select_Set()
        Try
            dr = db.ExecuteSql2(strSQL, -1)

            If dr.HasRows = True Then
                dr.Read()
                Call Gamen_Set(dr)
            End If

            dr.Dispose()

            Return True

        Catch ex As Exception
            '例外が発生した時の処理
            Dim ipaddress As String = Web.HttpContext.Current.Request.UserHostAddress
            '接続元ブラウザ情報はDBには保存しない
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version
            ' The log line combines ErrorLogMessageFormat with the client address, browser, user
            ' id, page name and pc, the method name obtained by reflection.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipaddress, browser, guserid, "基021F2画", pc, ex.Source, ex.Message))
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' データ更新
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        ' Writes the screen values under the concurrency check. gupdchk is changed here before the
        ' later steps of 登録ボタン_Click are known to succeed, which is why that caller keeps its own
        ' copy to restore on failure.
        Dim strSQL As String = ""

        Data_Update = False

        '処理名
        Dim pc As String = Reflection.MethodBase.GetCurrentMethod.Name

        '更新チェック用キー
        Dim dtDate As DateTime = DateTime.Now
        ' The stamp is the 19-character yyyy/MM/dd HH:mm:ss text followed by the unpadded
        ' milliseconds, cut to 20 characters, so only the first millisecond digit survives: 457 ms
        ' and 4 ms both end in 4, and 0 ms ends in 0. Millisecond always adds at least one digit,
        ' so Substring(0, 20) cannot run past the end.
        gupdchk(0) = dtDate.ToString("yyyy/MM/dd HH:mm:ss") & dtDate.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            '更新処理

            strSQL = Sql_Update_Set_01()
            ' The UPDATE matches the row only while its UPDCHK still equals gupdchk(1), the stamp
            ' read earlier. A result of 0 from ExecuteSql5 is treated as another user having saved
            ' first, and the exception aborts the caller's transaction.
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' Only after a successful write does the new stamp become the expected one, so a
            ' second save from the same page compares against the value just written.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            Return True

        Catch ex As Exception
            '例外が発生した時の処理
            Dim ipaddress As String = Web.HttpContext.Current.Request.UserHostAddress
            '接続元ブラウザ情報はDBには保存しない
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipaddress, browser, guserid, "基021F2画", pc, ex.Source, ex.Message))

            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' チェック処理
    ''' </summary>
    Private Function Data_Check() As Boolean

        ' Runs the checks for the current key through ClsCheck and opens the error print window.
        ' It does not call Gamen_Check or write the screen values.
        Data_Check = False

        ' ClsCheck is opened first and closed in the Finally block even when a check throws. The
        ' key fields are copied in before any check method runs.
        Dim clschk As New ClsCheck
        'インスタンス生成
        clschk.Open()
        'ファイルオープン
        clschk.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        clschk.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        clschk.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        clschk.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        clschk.gdiv = gdiv

        Dim focusTextBox As TextBox = Nothing

        Try
            K001MK.Text = ""
            focusTextBox = Nothing

            ' The calls run in a fixed sequence: ERRW削, then 基021F2CHK(0), then ERR作(1). Only
            ' after that is Exist queried on K1F2001 for rows whose 正誤 is ×.
            clschk.ERRW削()
            'エラーワーク削除
            '   基本情報に関するチェック
            clschk.基021F2CHK(0)

            clschk.ERR作(1)
            'エラーワーク作成
            If clschk.Exist(1, "K1F2001", "CHERR", "ERRCD", "正誤='×' ") = True Then
                ' K001MK was cleared above, so it shows ERR only when this run found a matching
                ' row, and H001 is then chosen for focus.
                K001MK.Text = "ERR"
                If focusTextBox Is Nothing Then
                    focusTextBox = H001
                End If
            End If

            If focusTextBox IsNot Nothing Then
                focusTextBox.Focus()
            End If

            ' pm.gskbn1 is set to K and pm is stored back in the session before the popup for
            ' KPRINT.aspx?P=ERR1 is registered. The window opens whether or not errors were found.
            pm.gskbn1 = "K"
            Session("Param") = pm

            Call Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")

            Data_Check = True
        Catch ex As Exception
            '例外が発生した時の処理
            Call JMsgBox("Data_Check", ex.Message)

        Finally
            clschk.Close()
            'ファイルクローズ
        End Try

    End Function

    ''' <summary>
    ''' SQL設定(Select)
    ''' </summary>
    Private Function Sql_Select_Set() As String
        ' Builds the SELECT for the single row keyed by 年度, 都道府県番号 and 保険者番号, aliasing every
        ' column with the tb1_ prefix that Gamen_Set reads. The year is embedded as quoted text
        ' through VB's implicit Date-to-String conversion. Sql_Update_Set_01 builds its key the
        ' same way, so both statements address the same row.
        Dim strSQL As String = ""

        strSQL = "select "

        strSQL += " tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.H001 as tb1_H001"
        strSQL += ",tb1.H01001 as tb1_H01001"
        strSQL += ",tb1.H01002 as tb1_H01002"
        strSQL += ",tb1.H01003 as tb1_H01003"
        strSQL += ",tb1.H01004 as tb1_H01004"
        strSQL += ",tb1.H05601 as tb1_H05601"
        strSQL += ",tb1.H05602 as tb1_H05602"
        strSQL += ",tb1.H05603 as tb1_H05603"
        strSQL += ",tb1.H05604 as tb1_H05604"
        strSQL += ",tb1.H05701 as tb1_H05701"
        strSQL += ",tb1.H05702 as tb1_H05702"
        strSQL += ",tb1.H05703 as tb1_H05703"
        strSQL += ",tb1.H05704 as tb1_H05704"
        strSQL += ",tb1.H05801 as tb1_H05801"
        strSQL += ",tb1.H05802 as tb1_H05802"
        strSQL += ",tb1.H05803 as tb1_H05803"
        strSQL += ",tb1.H05804 as tb1_H05804"
        strSQL += ",tb1.H05901 as tb1_H05901"
        strSQL += ",tb1.H05902 as tb1_H05902"
        strSQL += ",tb1.H05903 as tb1_H05903"
        strSQL += ",tb1.H05904 as tb1_H05904"
        strSQL += ",tb1.H06001 as tb1_H06001"
        strSQL += ",tb1.H06002 as tb1_H06002"
        strSQL += ",tb1.H06003 as tb1_H06003"
        strSQL += ",tb1.H06004 as tb1_H06004"
        strSQL += ",tb1.H056I as tb1_H056I"
        strSQL += ",tb1.H057I as tb1_H057I"
        strSQL += ",tb1.H058I as tb1_H058I"
        strSQL += ",tb1.H059I as tb1_H059I"
        strSQL += ",tb1.H060I as tb1_H060I"
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        ' UPDCHK is fetched so Gamen_Set can record the stamp that a later UPDATE must still find
        ' in the row.
        strSQL += ",tb1.UPDCHK as tb1_UPDCHK"
        strSQL += " from 様式21HF2 as tb1"
        strSQL += "  where tb1.年度 =  " & "'" & gﾈﾝﾄﾞ & "'"
        strSQL += "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        strSQL += "  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        strSQL += ";"

        Return strSQL

    End Function

    ''' <summary>
    ''' 画面項目へ設定
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As Odbc.OdbcDataReader) As Boolean
        ' A NULL numeric column shows as 0. H001 uses {0:0}, which rounds to a whole number; for
        ' example, 12.6 becomes 13.
        H001.Text = IIf(IsDBNull(Rd("tb1_H001")) = False, String.Format("{0:0}", (Rd("tb1_H001"))), "0")

        ' The amount columns use a grouped format with no decimals; for example, 1234567 becomes
        ' 1,234,567 and 0 stays 0.
        H05601.Text = IIf(IsDBNull(Rd("tb1_H05601")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05601"))), "0")
        H05701.Text = IIf(IsDBNull(Rd("tb1_H05701")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05701"))), "0")
        H05801.Text = IIf(IsDBNull(Rd("tb1_H05801")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05801"))), "0")
        H05901.Text = IIf(IsDBNull(Rd("tb1_H05901")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05901"))), "0")
        H06001.Text = IIf(IsDBNull(Rd("tb1_H06001")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H06001"))), "0")
        ' The H010xx columns are text and are shown as stored, with NULL giving an empty box
        ' rather than 0.
        H01001.Text = IIf(IsDBNull(Rd("tb1_H01001")) = False, (Rd("tb1_H01001")), "")
        H05602.Text = IIf(IsDBNull(Rd("tb1_H05602")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05602"))), "0")
        H05702.Text = IIf(IsDBNull(Rd("tb1_H05702")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05702"))), "0")
        H05802.Text = IIf(IsDBNull(Rd("tb1_H05802")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05802"))), "0")
        H05902.Text = IIf(IsDBNull(Rd("tb1_H05902")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05902"))), "0")
        H06002.Text = IIf(IsDBNull(Rd("tb1_H06002")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H06002"))), "0")
        H01002.Text = IIf(IsDBNull(Rd("tb1_H01002")) = False, (Rd("tb1_H01002")), "")
        H05603.Text = IIf(IsDBNull(Rd("tb1_H05603")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05603"))), "0")
        H05703.Text = IIf(IsDBNull(Rd("tb1_H05703")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05703"))), "0")
        H05803.Text = IIf(IsDBNull(Rd("tb1_H05803")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05803"))), "0")
        H05903.Text = IIf(IsDBNull(Rd("tb1_H05903")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05903"))), "0")
        H06003.Text = IIf(IsDBNull(Rd("tb1_H06003")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H06003"))), "0")
        H01003.Text = IIf(IsDBNull(Rd("tb1_H01003")) = False, (Rd("tb1_H01003")), "")
        H05604.Text = IIf(IsDBNull(Rd("tb1_H05604")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05604"))), "0")
        H05704.Text = IIf(IsDBNull(Rd("tb1_H05704")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05704"))), "0")
        H05804.Text = IIf(IsDBNull(Rd("tb1_H05804")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05804"))), "0")
        H05904.Text = IIf(IsDBNull(Rd("tb1_H05904")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H05904"))), "0")
        H06004.Text = IIf(IsDBNull(Rd("tb1_H06004")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H06004"))), "0")
        H01004.Text = IIf(IsDBNull(Rd("tb1_H01004")) = False, (Rd("tb1_H01004")), "")
        H056I.Text = IIf(IsDBNull(Rd("tb1_H056I")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H056I"))), "0")
        H057I.Text = IIf(IsDBNull(Rd("tb1_H057I")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H057I"))), "0")
        H058I.Text = IIf(IsDBNull(Rd("tb1_H058I")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H058I"))), "0")
        H059I.Text = IIf(IsDBNull(Rd("tb1_H059I")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H059I"))), "0")
        H060I.Text = IIf(IsDBNull(Rd("tb1_H060I")) = False, String.Format("{0:###,###,###,##0}", (Rd("tb1_H060I"))), "0")

        ' TCD and HCD are reloaded from the row with the same padding as Page_Load, and the UPDATE
        ' writes them back as numbers.
        TCD.Text = IIf(IsDBNull(Rd("tb1_都道府県番号")) = False, String.Format("{0:00}", (Rd("tb1_都道府県番号"))), "0")
        HCD.Text = IIf(IsDBNull(Rd("tb1_保険者番号")) = False, String.Format("{0:000}", (Rd("tb1_保険者番号"))), "0")
        算定省令.Text = IIf(IsDBNull(Rd("tb1_省令8条")) = False, (Rd("tb1_省令8条")), "")

        ' Reading the row resets the concurrency pair: slot 1 takes the stored UPDCHK and slot 0
        ' is cleared. The session copy is replaced so the next postback compares against this
        ' value. Because 登録ボタン_Click reloads after updating, this also picks up the stamp just
        ' written.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")
        Session("UpdChk") = gupdchk

        Return True

    End Function

    ''' <summary>
    ''' 画面項目チェック
    ''' </summary>
    Private Function Gamen_Check() As Boolean

        ' Normalizes every editable field in place and reports whether all numeric ones were
        ' valid. FF records that a bad value was found, and focusTextBox keeps the first such box
        ' in screen order, so only that one receives focus.
        Gamen_Check = False
        Dim FF As Boolean = False
        Dim focusTextBox As TextBox = Nothing

        ' Each numeric box goes through the same steps. StrConv with Narrow turns full-width
        ' characters into half-width. TryParse with NumberStyles.Any and the current culture
        ' accepts grouping commas and signs, and a valid value is reformatted. For example,
        ' full-width １，２３４ becomes 1,234, while text such as abc is replaced with 0 and flagged.
        H001.Text = StrConv(H001.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H001.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H001
            End If
        Else
            H001.Text = String.Format("{0:0}", (CDec(H001.Text)))
        End If

        ' The free-text fields are not parsed; they only pass through StrCut with the box's
        ' MaxLength before being saved.
        H01001.Text = cm.StrCut(H01001.Text, H01001.MaxLength)

        H05601.Text = StrConv(H05601.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05601.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05601.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05601
            End If
        Else
            H05601.Text = String.Format("{0:###,###,###,##0}", (CDec(H05601.Text)))
        End If
        H05701.Text = StrConv(H05701.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05701.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05701.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05701
            End If
        Else
            H05701.Text = String.Format("{0:###,###,###,##0}", (CDec(H05701.Text)))
        End If
        H05801.Text = StrConv(H05801.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05801.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05801.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05801
            End If
        Else
            H05801.Text = String.Format("{0:###,###,###,##0}", (CDec(H05801.Text)))
        End If
        H05901.Text = StrConv(H05901.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05901.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05901.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05901
            End If
        Else
            H05901.Text = String.Format("{0:###,###,###,##0}", (CDec(H05901.Text)))
        End If
        H06001.Text = StrConv(H06001.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06001.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06001.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H06001
            End If
        Else
            H06001.Text = String.Format("{0:###,###,###,##0}", (CDec(H06001.Text)))
        End If

        H01002.Text = cm.StrCut(H01002.Text, H01002.MaxLength)

        H05602.Text = StrConv(H05602.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05602.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05602.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05602
            End If
        Else
            H05602.Text = String.Format("{0:###,###,###,##0}", (CDec(H05602.Text)))
        End If
        H05702.Text = StrConv(H05702.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05702.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05702.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05702
            End If
        Else
            H05702.Text = String.Format("{0:###,###,###,##0}", (CDec(H05702.Text)))
        End If
        H05802.Text = StrConv(H05802.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05802.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05802.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05802
            End If
        Else
            H05802.Text = String.Format("{0:###,###,###,##0}", (CDec(H05802.Text)))
        End If
        H05902.Text = StrConv(H05902.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05902.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05902.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05902
            End If
        Else
            H05902.Text = String.Format("{0:###,###,###,##0}", (CDec(H05902.Text)))
        End If
        H06002.Text = StrConv(H06002.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06002.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06002.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H06002
            End If
        Else
            H06002.Text = String.Format("{0:###,###,###,##0}", (CDec(H06002.Text)))
        End If

        H01003.Text = cm.StrCut(H01003.Text, H01003.MaxLength)

        H05603.Text = StrConv(H05603.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05603.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05603.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05603
            End If
        Else
            H05603.Text = String.Format("{0:###,###,###,##0}", (CDec(H05603.Text)))
        End If
        H05703.Text = StrConv(H05703.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05703.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05703.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05703
            End If
        Else
            H05703.Text = String.Format("{0:###,###,###,##0}", (CDec(H05703.Text)))
        End If
        H05803.Text = StrConv(H05803.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05803.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05803.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05803
            End If
        Else
            H05803.Text = String.Format("{0:###,###,###,##0}", (CDec(H05803.Text)))
        End If
        H05903.Text = StrConv(H05903.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05903.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05903.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05903
            End If
        Else
            H05903.Text = String.Format("{0:###,###,###,##0}", (CDec(H05903.Text)))
        End If
        H06003.Text = StrConv(H06003.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06003.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06003.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H06003
            End If
        Else
            H06003.Text = String.Format("{0:###,###,###,##0}", (CDec(H06003.Text)))
        End If
        H01004.Text = cm.StrCut(H01004.Text, H01004.MaxLength)

        H05604.Text = StrConv(H05604.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05604.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05604.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05604
            End If
        Else
            H05604.Text = String.Format("{0:###,###,###,##0}", (CDec(H05604.Text)))
        End If
        H05704.Text = StrConv(H05704.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05704.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05704.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05704
            End If
        Else
            H05704.Text = String.Format("{0:###,###,###,##0}", (CDec(H05704.Text)))
        End If
        H05804.Text = StrConv(H05804.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05804.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05804.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05804
            End If
        Else
            H05804.Text = String.Format("{0:###,###,###,##0}", (CDec(H05804.Text)))
        End If
        H05904.Text = StrConv(H05904.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H05904.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H05904.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H05904
            End If
        Else
            H05904.Text = String.Format("{0:###,###,###,##0}", (CDec(H05904.Text)))
        End If
        H06004.Text = StrConv(H06004.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H06004.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H06004.Text = 0
            If FF = False Then
                FF = True
                focusTextBox = H06004
            End If
        Else
            H06004.Text = String.Format("{0:###,###,###,##0}", (CDec(H06004.Text)))
        End If

        ' A bad value has already been replaced by 0 in its box. After the alert the user sees
        ' that 0 with focus on the first offending field, and returning False stops the save.
        If FF = True Then
            Call JMsgBox("データチェック", "入力内容を確認して下さい。")
            focusTextBox.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' SQL設定(Update)
    ''' </summary>
    Private Function Sql_Update_Set_01() As String

        ' Builds the UPDATE for the row keyed like Sql_Select_Set. The numeric boxes hold
        ' comma-grouped text from Gamen_Check or Gamen_Set, and Decimal.Parse accepts the
        ' grouping, so 1,234,567 is written as 1234567. This relies on Gamen_Check having run
        ' first, since unparsed input would throw here. Text fields pass through SanitizeSQL and
        ' are wrapped in single quotes.
        Dim strSQL As String = ""

        strSQL = "UPDATE 様式21HF2 SET "
        strSQL += " H001 =  " & Decimal.Parse(H001.Text).ToString
        strSQL += ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        strSQL += ",H05601 =  " & Decimal.Parse(H05601.Text).ToString
        strSQL += ",H05701 =  " & Decimal.Parse(H05701.Text).ToString
        strSQL += ",H05801 =  " & Decimal.Parse(H05801.Text).ToString
        strSQL += ",H05901 =  " & Decimal.Parse(H05901.Text).ToString
        strSQL += ",H06001 =  " & Decimal.Parse(H06001.Text).ToString
        strSQL += ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        strSQL += ",H05602 =  " & Decimal.Parse(H05602.Text).ToString
        strSQL += ",H05702 =  " & Decimal.Parse(H05702.Text).ToString
        strSQL += ",H05802 =  " & Decimal.Parse(H05802.Text).ToString
        strSQL += ",H05902 =  " & Decimal.Parse(H05902.Text).ToString
        strSQL += ",H06002 =  " & Decimal.Parse(H06002.Text).ToString
        strSQL += ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        strSQL += ",H05603 =  " & Decimal.Parse(H05603.Text).ToString
        strSQL += ",H05703 =  " & Decimal.Parse(H05703.Text).ToString
        strSQL += ",H05803 =  " & Decimal.Parse(H05803.Text).ToString
        strSQL += ",H05903 =  " & Decimal.Parse(H05903.Text).ToString
        strSQL += ",H06003 =  " & Decimal.Parse(H06003.Text).ToString
        strSQL += ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        strSQL += ",H05604 =  " & Decimal.Parse(H05604.Text).ToString
        strSQL += ",H05704 =  " & Decimal.Parse(H05704.Text).ToString
        strSQL += ",H05804 =  " & Decimal.Parse(H05804.Text).ToString
        strSQL += ",H05904 =  " & Decimal.Parse(H05904.Text).ToString
        strSQL += ",H06004 =  " & Decimal.Parse(H06004.Text).ToString
        strSQL += ",H056I =  " & Decimal.Parse(H056I.Text).ToString
        strSQL += ",H057I =  " & Decimal.Parse(H057I.Text).ToString
        strSQL += ",H058I =  " & Decimal.Parse(H058I.Text).ToString
        strSQL += ",H059I =  " & Decimal.Parse(H059I.Text).ToString
        strSQL += ",H060I =  " & Decimal.Parse(H060I.Text).ToString
        strSQL += ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        strSQL += ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        strSQL += ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' The new stamp from gupdchk(0) is written in the same statement whose WHERE requires the
        ' old stamp from gupdchk(1). The data change and the stamp swap therefore succeed or fail
        ' together.
        strSQL += ",UPDCHK = '" & gupdchk(0) & "'"
        strSQL += "  where 年度 =  " & "'" & gﾈﾝﾄﾞ & "'"
        strSQL += "  and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        strSQL += "  and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        strSQL += " AND UPDCHK = '" & gupdchk(1) & "';"

        Return strSQL

    End Function

    ''' <summary>
    ''' ﾁｪｯｸボタンイベント
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click

        ' Only runs the checks; this button validates and saves nothing on screen.
        Call Data_Check()

    End Sub

    ''' <summary>
    ''' 登録ボタンイベント
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        ' Saves the screen, stopping early if Gamen_Check finds an invalid number. The update, the
        ' 基021F2更 call on ClsKousin and the reload all share one connection and transaction, so an
        ' exception in any of them rolls back all three.
        Dim db As New OdbcDbIf
        Dim updchk_buff(8) As String

        '処理名
        Dim pc As String = Reflection.MethodBase.GetCurrentMethod.Name

        If Gamen_Check() = False Then
            Exit Sub
        End If

        ' A copy of gupdchk is taken before Data_Update changes it. If a later step fails after
        ' the UPDATE succeeded, slot 1 would hold a stamp the rolled-back row does not have, so
        ' the catch block restores this copy.
        Array.Copy(gupdchk, updchk_buff, 9)

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            db.BeginTransaction()

            Call Data_Update(db)

            Dim kousin As New ClsKousin(db)
            kousin.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            kousin.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            kousin.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            kousin.基021F2更(0)
            ' Reloading after the update refreshes the boxes with the stored values and, through
            ' Gamen_Set, puts the newly written UPDCHK into gupdchk(1).
            Call Data_Set(db)

            ' After the commit the back button's confirmation is cleared. The empty OnClientClick,
            ' kept in ViewState, is what 戻るボタン_Click uses to tell that data was saved.
            db.CommitTransaction()

            戻るボタン.OnClientClick = ""

            Call JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch ex As Exception
            ' Slot 0 is cleared and the restored array is written to the session, so the next
            ' attempt compares against the stamp the database still holds.
            Array.Copy(updchk_buff, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk

            db.RollbackTransaction()

            '例外が発生した時の処理
            Dim ipaddress As String = Web.HttpContext.Current.Request.UserHostAddress
            '接続元ブラウザ情報はDBには保存しない
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipaddress, browser, guserid, "基021F2画", pc, ex.Source, ex.Message))
            ' The error is logged and then shown as an alert titled with this method's name. The
            ' Finally block closes the connection on both paths.
            Call JMsgBox(pc, ex.Message)

        Finally
            db.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' 仕様ボタンイベント
    ''' </summary>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click

        ' Opens the PDF named after the four-digit year of gﾈﾝﾄﾞ in a new window.
        Window_Open("PDF/K020102F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub

    ''' <summary>
    ''' 戻るボタンイベント
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        ' In view-only mode the user goes straight to gmenu, or to the default menu when gmenu is
        ' empty. The redirect ends the request, so no log entry is written.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick means this page committed a save, so ClsKan.基S画 is called with
        ' the current key and a normal log entry is written. Otherwise the log records the cancel
        ' variant.
        If 戻るボタン.OnClientClick = "" Then
            Dim kan As New ClsKan
            Call kan.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－１号附表（その２））", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－１号附表（その２））（キャンセル）", "")
        End If

        ' Both branches end on a menu: gmenu when set, otherwise the default menu page.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If


    End Sub

    ''' <summary>
    ''' ウィンドウオープン
    ''' </summary>
    ''' <param name="pName">遷移先</param>
    ''' <param name="pTitle">ウィンドウタイトル</param>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' RegisterStartupScript emits only one script per type and key, so the random key keeps
        ' separate popups in one response from being dropped. The key is Key plus a five-digit
        ' number from 00000 to 99998. pTitle becomes the window name, so a later call with the
        ' same title reuses that window.
        Dim RndNum As Integer = New Random().Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & RndNum.ToString("00000"), _
            "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes" & _
            ",width=900,height=750')</script>")
    End Sub

    ''' <summary>
    ''' メッセージボックス表示（改行、シングルクォート、ダブルクォートを除去）
    ''' </summary>
    ''' <param name="pMsg1">タイトル</param>
    ''' <param name="pMsg2">メッセージ本文</param>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Quotes and line breaks are removed so the text can sit inside the single-quoted alert
        ' string. Because the key Mess1 is fixed, only the first message registered in a response
        ' is shown.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub

End Class
