' Shows and edits the 算定省令 table rows for the prefecture and insurer held in the session
' parameters, with one row for the current fiscal year and one for the year before. Page_Load
' copies the session parameters into fields on every request. On the first request it fills the
' labels and calls Data_Set. Data_Set selects each year's row, inserts a blank row if none exists,
' and passes it to Gamen_Set, which picks the read-only previous-year boxes or the editable
' current-year boxes by the row's NENDO. The register button runs Gamen_Check and then
' Data_Update, which writes only the current-year boxes back, and redirects to the menu only when
' the update succeeds. Option Strict Off allows the late-bound calls used in the focus loop and in
' Gamen_Set.
Option Strict Off
Imports System.Data.Odbc
Imports System.Web.UI.WebControls

''' <summary>
''' A new page instance is created for each request, so every field below is empty until Page_Load
''' fills it from the session.
''' </summary>
Public Class 算定省令
    Inherits System.Web.UI.Page

    Private guserid As String
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer
    Private gmenu As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    ''' <summary>
    ''' Built in Page_Load from the fiscal year, processing month, prefecture, insurer and gdiv,
    ''' each zero-padded to a fixed width.
    ''' </summary>
    Private gchkkey As String
    ''' <summary>
    ''' Holds indexes 0 to 8; Page_Load replaces it with the session's "UpdChk" array when that
    ''' array exists.
    ''' </summary>
    Private gupdchk(8) As String    '更新チェック配列

    ''' <summary>
    ''' Shared helper used here for era labels, master lookups, length trimming, SQL quoting and log
    ''' writing.
    ''' </summary>
    Private cm As New ClsCommon

    ' パラメータ共通クラス
    Dim pm As New ClsCommon.Param_Struct        ' パラメータ渡し用

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' 共通セッション・パラメータ取得
        If Session("Param") Is Nothing Then
            'タイムアウト
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' Runs on postbacks too, because the fields do not survive between requests; the register
        ' button handler depends on gﾈﾝﾄﾞ, TCD and HCD being set here.
        guserid = pm.guserid                                ' ユーザID
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ          ' 事業主_都道府県（導入都道府県番号）
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ                ' 事業主_保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                                ' システム処理年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                                  ' システム処理年度
        gdiv = pm.gdiv
        gmenu = pm.gmenu
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3
        ' Example: fiscal year yyyy, processing yyyyMM, prefecture 5, insurer 12 and gdiv 1 give
        ' the year digits, the six month digits, then "05", "012" and "01", all joined with no
        ' separators.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        If Session("UpdChk") IsNot Nothing Then
            gupdchk = DirectCast(Session("UpdChk"), String())
        End If
        ' Setup runs only on the first request; on postback the boxes keep their posted values, so
        ' Data_Set does not overwrite user edits.
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ' The previous-year boxes are display-only, and Sql_Update_Set_01 reads only the
            ' current-year boxes, so edits there would never be saved.
            NENDO.ReadOnly = True
            追加前年.ReadOnly = True
            基盤前年.ReadOnly = True
            事業前年.ReadOnly = True
            変更前年.ReadOnly = True
            未就前年.ReadOnly = True
            産前前年.ReadOnly = True

            '文字が選択された状態にする
            NENDO.Attributes.Add("onfocus", "this.select();")
            前年度.Attributes.Add("onfocus", "this.select();")
            当年度.Attributes.Add("onfocus", "this.select();")
            追加前年.Attributes.Add("onfocus", "this.select();")
            追加交付.Attributes.Add("onfocus", "this.select();")
            基盤前年.Attributes.Add("onfocus", "this.select();")
            保険基盤.Attributes.Add("onfocus", "this.select();")
            事業前年.Attributes.Add("onfocus", "this.select();")
            保健事業.Attributes.Add("onfocus", "this.select();")
            変更前年.Attributes.Add("onfocus", "this.select();")
            変更決定.Attributes.Add("onfocus", "this.select();")
            未就前年.Attributes.Add("onfocus", "this.select();")
            未就学児.Attributes.Add("onfocus", "this.select();")
            産前前年.Attributes.Add("onfocus", "this.select();")
            産前産後.Attributes.Add("onfocus", "this.select();")
            ' The code boxes also get select-on-focus, but Gamen_Check resets them from the
            ' session before saving.
            TCD.Attributes.Add("onfocus", "this.select();")
            TNAME.Attributes.Add("onfocus", "this.select();")
            HCD.Attributes.Add("onfocus", "this.select();")
            HNAME.Attributes.Add("onfocus", "this.select();")

            ' For this one fiscal-year value, the date is moved forward five months before
            ' GetWareki so that the label uses the era named in the comment below; every other
            ' year is converted as it is.
            If gﾈﾝﾄﾞ = CDate("2019/01/01") Then
                '2019年度平成31年度 ※平成31年4月～令和1年9月
                NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
            Else
                NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            End If
            ' Zero-pads the session codes: prefecture 7 becomes "07" and insurer 12 becomes "012".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' Refer is given a table, a column and a condition; the insurer name needs both the
            ' prefecture and the insurer code, because insurer numbers are matched within a
            ' prefecture.
            TNAME.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNAME.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & HCD.Text, "")

            ' The previous-year label is normally one year back, but for the special year it is
            ' five months back so that it lands in the era span named below.
            If gﾈﾝﾄﾞ = CDate("2020/01/01") Then
                '2020年度令和2年度 ※令和1年10月～令和2年3月
                前年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.AddMonths(-5).ToString("yyyyMMdd")) & "年度"
            Else
                前年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.AddYears(-1).ToString("yyyyMMdd")) & "年度"
            End If
            ' Matches the NENDO label logic, so the current-year heading and the NENDO box always
            ' show the same text.
            If gﾈﾝﾄﾞ = CDate("2019/01/01") Then
                '2019年度平成31年度 ※平成31年4月～令和1年9月
                当年度.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
            Else
                当年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            End If

            Label1.ForeColor = Drawing.Color.Black
            ' The article number on the heading switches at a fixed fiscal-year threshold; years
            ' before it show article 8.
            If gﾈﾝﾄﾞ >= CDate("2018/01/01") Then
                Label4.Text = "算 定 省 令 第 ９ 条" '2021/03/05修正
            Else
                Label4.Text = "算 定 省 令 第 ８ 条"
            End If

            ' If the user cancels the browser confirm, the script returns false and no postback or
            ' save takes place.
            Me.登録ボタン.OnClientClick = "return confirm('登録してもよろしいですか？');"

            'データのセット
            Data_Set()

            ' Walks the direct children of each top-level control and focuses the first visible,
            ' editable TextBox; read-only boxes such as NENDO are skipped. Exit For leaves only
            ' the inner loop, so each container gets its own check.
            For Each remp In Me.Page.Controls
                '最初のコントロールへフォーカスをあてる 
                For Each objtextbox As Object In remp.Controls
                    If objtextbox.GetType.ToString = "System.Web.UI.WebControls.TextBox" _
                            AndAlso (objtextbox.Visible = True And objtextbox.ReadOnly = False) Then
                        objtextbox.Focus()
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Loads both fiscal years into the screen, creating missing rows first; returns True only if
    ''' the whole loop finishes without an exception.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Dim rs As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim odbc_db As New OdbcDbIf
        Dim bRet As Boolean = False

        Try
            'DB処理共通関数のメソッドを呼び出す
            odbc_db.Connect("kokuho", "kokuho", "kokuho", -1)

            '本年度（2018年度）と去年度（2017年度）の２レコードを処理する 
            For year As Integer = 0 To 1
                ' year 0 selects the row for gﾈﾝﾄﾞ and year 1 selects the row one year earlier,
                ' which Gamen_Set then places in the previous-year boxes.
                sql = Sql_Select_Set(gﾈﾝﾄﾞ.AddYears(-year))
                rs = odbc_db.ExecuteSql2(sql, -1)

                ' Only the first returned row is read, so one row per year, prefecture and insurer
                ' is expected.
                If rs.HasRows Then
                    'データあり
                    rs.Read()
                    'データセット
                    Gamen_Set(rs)
                Else
                    'データがない場合Insertする
                    Data_Insert(gﾈﾝﾄﾞ.AddYears(-year))
                    'データセットのためにSelect処理
                    sql = Sql_Select_Set(gﾈﾝﾄﾞ.AddYears(-year))
                    ' Re-selects after the insert; if the insert failed, no row comes back and
                    ' that year's boxes stay empty.
                    rs = odbc_db.ExecuteSql2(sql, -1)
                    If rs.HasRows Then
                        'データあり
                        rs.Read()
                        'データセット
                        Gamen_Set(rs)
                    End If
                End If
            Next year

            ' Disposes the reader from the final query of the loop.
            rs.Dispose()
            bRet = True
        Catch ex As Exception
            'エラー時処理
            LogWrite("算定省令", Reflection.MethodBase.GetCurrentMethod.Name, ex)
            ' The alert shows the method name and the exception text; JMsgBox removes quotes and
            ' line breaks from that text.
            JMsgBox("Data_Set", ex.Message)
        Finally
            ' Finally closes the connection on both the success path and the error path.
            odbc_db.Disconnect()
        End Try
        Return bRet

    End Function

    ''' <summary>
    ''' Same transaction pattern as the dated overload, but it builds the INSERT for gﾈﾝﾄﾞ and shows
    ''' a fixed message telling the user to go back to the menu.
    ''' </summary>
    Private Function Data_Insert() As Boolean

        Dim sql As String = ""
        Dim odbc_db As New OdbcDbIf
        Dim bBegin As Boolean = False
        Dim bRet As Boolean = False

        '追加
        sql = Sql_Insert_Set_01()

        Try
            'DB処理共通関数のメソッドを呼び出す
            odbc_db.Connect("kokuho", "kokuho", "kokuho", -1)
            ' bBegin is set only after Connect returns, so a failed connect skips the rollback and
            ' disconnect in Catch.
            bBegin = True
            odbc_db.BeginTransaction()
            odbc_db.ExecuteSql(sql, -1)
            odbc_db.CommitTransaction()
            odbc_db.Disconnect()
            bRet = True
        Catch ex As Exception
            If bBegin = True Then
                odbc_db.RollbackTransaction()
                odbc_db.Disconnect()
            End If
            'エラー時処理
            LogWrite("算定省令", Reflection.MethodBase.GetCurrentMethod.Name, ex)
            JMsgBox("Data_Insert", "他のユーザが処理しました。メニューに戻ってください。")
        End Try
        Return bRet

    End Function

    'データInsert
    Private Function Data_Insert(ByVal nendo As Date) As Boolean

        Dim sql As String = ""
        Dim odbc_db As New OdbcDbIf
        Dim bBegin As Boolean = False
        Dim bRet As Boolean = False

        '追加処理
        sql = Sql_Insert_Set_01(nendo)

        Try
            'DB処理共通関数のメソッドを呼び出す
            odbc_db.Connect("kokuho", "kokuho", "kokuho", -1)
            bBegin = True
            odbc_db.BeginTransaction()
            odbc_db.ExecuteSql(sql, -1)
            odbc_db.CommitTransaction()
            odbc_db.Disconnect()
            bRet = True
        Catch ex As Exception
            If bBegin = True Then
                odbc_db.RollbackTransaction()
                odbc_db.Disconnect()
            End If
            'エラー時処理
            LogWrite("算定省令", Reflection.MethodBase.GetCurrentMethod.Name, ex)
            JMsgBox(Reflection.MethodBase.GetCurrentMethod.Name, ex.Message)
        End Try
        Return bRet

    End Function

    ''' <summary>
    ''' Saves the current-year boxes in one transaction. An update count of zero is raised as an
    ''' exception so it is rolled back and reported, and the method returns False, which keeps the
    ''' user on the page.
    ''' </summary>
    Private Function Data_Update() As Boolean

        Dim sql As String = ""
        Dim odbc_db As New OdbcDbIf
        Dim bBegin As Boolean = False
        Dim bRet As Boolean = False

        '更新処理
        Try
            'DB処理共通関数のメソッドを呼び出す
            odbc_db.Connect("kokuho", "kokuho", "kokuho", -1)
            bBegin = True
            odbc_db.BeginTransaction()
            sql = Sql_Update_Set_01()
            If odbc_db.ExecuteSql5(sql, -1) = 0 Then
                Throw New Exception("更新対象レコードがありませんでした。メニューに戻ってください。")
            End If
            odbc_db.CommitTransaction()
            odbc_db.Disconnect()
            bRet = True
        Catch ex As Exception
            If bBegin = True Then
                odbc_db.RollbackTransaction()
                odbc_db.Disconnect()
            End If
            'エラー時処理
            LogWrite("算定省令", Reflection.MethodBase.GetCurrentMethod.Name, ex)
            JMsgBox("Data_Update", ex.Message)
        End Try
        Return bRet

    End Function

    'SELECT文
    Private Function Sql_Select_Set() As String
        Dim Sql_Select_Data As String = ""

        Sql_Select_Data = "select "
        Sql_Select_Data = Sql_Select_Data & " tb1.追加 as tb1_追加"
        Sql_Select_Data = Sql_Select_Data & ",tb1.基盤 as tb1_基盤"
        Sql_Select_Data = Sql_Select_Data & ",tb1.事業 as tb1_事業"
        Sql_Select_Data = Sql_Select_Data & ",tb1.変更 as tb1_変更"
        Sql_Select_Data = Sql_Select_Data & ",tb1.未就 as tb1_未就"
        Sql_Select_Data = Sql_Select_Data & ",tb1.産前 as tb1_産前"
        Sql_Select_Data = Sql_Select_Data & ",tb1.NENDO as tb1_NENDO"
        Sql_Select_Data = Sql_Select_Data & ",tb1.UPDCHK as tb1_UPDCHK"

        Sql_Select_Data = Sql_Select_Data & " from 算定省令 as tb1"
        Sql_Select_Data = Sql_Select_Data & "  where tb1.NENDO = '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and " & " tb1.HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        Sql_Select_Data = Sql_Select_Data & ";"

        Return Sql_Select_Data
    End Function

    'SELECT文
    Private Function Sql_Select_Set(ByVal nendo As Date) As String

        Dim builder As New Text.StringBuilder

        builder.Append("select ")
        builder.Append(" tb1.追加 as tb1_追加")
        builder.Append(",tb1.基盤 as tb1_基盤")
        builder.Append(",tb1.事業 as tb1_事業")
        builder.Append(",tb1.変更 as tb1_変更")
        builder.Append(",tb1.未就 as tb1_未就")
        builder.Append(",tb1.産前 as tb1_産前")
        builder.Append(",tb1.NENDO as tb1_NENDO")
        builder.Append(" from 算定省令 as tb1")
        builder.Append(String.Format(" where tb1.NENDO = '{0}' and tb1.TCD = {1} and tb1.HCD = {2}", nendo, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString(), gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()))
        builder.Append(";")

        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Routes a row by its NENDO: one year before gﾈﾝﾄﾞ fills the read-only boxes, equal to gﾈﾝﾄﾞ
    ''' fills the editable ones, and any other value changes nothing. Database nulls become empty
    ''' text, and the lower-case name "tb1_nendo" still finds the tb1_NENDO alias because the
    ''' reader's name lookup falls back to a case-insensitive match.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        If Rd("tb1_nendo") = gﾈﾝﾄﾞ.AddYears(-1) Then
            '前年度(2017年度)
            追加前年.Text = IIf(IsDBNull(Rd("tb1_追加")) = False, Rd("tb1_追加"), "")
            基盤前年.Text = IIf(IsDBNull(Rd("tb1_基盤")) = False, Rd("tb1_基盤"), "")
            事業前年.Text = IIf(IsDBNull(Rd("tb1_事業")) = False, Rd("tb1_事業"), "")
            変更前年.Text = IIf(IsDBNull(Rd("tb1_変更")) = False, Rd("tb1_変更"), "")
            未就前年.Text = IIf(IsDBNull(Rd("tb1_未就")) = False, Rd("tb1_未就"), "")
            産前前年.Text = IIf(IsDBNull(Rd("tb1_産前")) = False, Rd("tb1_産前"), "")
        ElseIf Rd("tb1_nendo") = gﾈﾝﾄﾞ Then
            '本年度(2018年度)
            追加交付.Text = IIf(IsDBNull(Rd("tb1_追加")) = False, Rd("tb1_追加"), "")
            保険基盤.Text = IIf(IsDBNull(Rd("tb1_基盤")) = False, Rd("tb1_基盤"), "")
            保健事業.Text = IIf(IsDBNull(Rd("tb1_事業")) = False, Rd("tb1_事業"), "")
            変更決定.Text = IIf(IsDBNull(Rd("tb1_変更")) = False, Rd("tb1_変更"), "")
            未就学児.Text = IIf(IsDBNull(Rd("tb1_未就")) = False, Rd("tb1_未就"), "")
            産前産後.Text = IIf(IsDBNull(Rd("tb1_産前")) = False, Rd("tb1_産前"), "")
        End If

        Gamen_Set = True

    End Function

    'チェック処理
    Private Function Gamen_Check() As Boolean
        Dim ercnt As Integer = 0
        Dim focusobj As TextBox = Nothing


        追加交付.Text = cm.StrCut(追加交付.Text, 追加交付.MaxLength)
        保険基盤.Text = cm.StrCut(保険基盤.Text, 保険基盤.MaxLength)
        保健事業.Text = cm.StrCut(保健事業.Text, 保健事業.MaxLength)
        変更決定.Text = cm.StrCut(変更決定.Text, 変更決定.MaxLength)
        未就学児.Text = cm.StrCut(未就学児.Text, 未就学児.MaxLength)
        産前産後.Text = cm.StrCut(産前産後.Text, 産前産後.MaxLength)

        ' Rewrites the code boxes from the session values, so any posted change to them is
        ' discarded.
        TCD.Text = String.Format("{0:00}", gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        HCD.Text = String.Format("{0:000}", gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        If ercnt <> 0 Then
            focusobj.Focus()
            Return False
        End If

        Return True

    End Function

    'INSERT文
    Private Function Sql_Insert_Set_01() As String

        Dim Sql_Insert_Data As String = ""

        Sql_Insert_Data = "INSERT INTO 算定省令 ("
        Sql_Insert_Data = Sql_Insert_Data & " nendo"
        Sql_Insert_Data = Sql_Insert_Data & " tcd"
        Sql_Insert_Data = Sql_Insert_Data & " hcd"
        Sql_Insert_Data = Sql_Insert_Data & ",追加"
        Sql_Insert_Data = Sql_Insert_Data & ",基盤"
        Sql_Insert_Data = Sql_Insert_Data & ",事業"
        Sql_Insert_Data = Sql_Insert_Data & ",変更"
        Sql_Insert_Data = Sql_Insert_Data & ",未就"
        Sql_Insert_Data = Sql_Insert_Data & ",産前"
        Sql_Insert_Data = Sql_Insert_Data & ")"

        Sql_Insert_Data = Sql_Insert_Data & " VALUES("
        Sql_Insert_Data = Sql_Insert_Data & " '" & gﾈﾝﾄﾞ & "'"
        Sql_Insert_Data = Sql_Insert_Data & " "
        Sql_Insert_Data = Sql_Insert_Data & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        Sql_Insert_Data = Sql_Insert_Data & " "
        Sql_Insert_Data = Sql_Insert_Data & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        Sql_Insert_Data = Sql_Insert_Data & ",''"
        Sql_Insert_Data = Sql_Insert_Data & ",''"
        Sql_Insert_Data = Sql_Insert_Data & ",''"
        Sql_Insert_Data = Sql_Insert_Data & ",''"
        Sql_Insert_Data = Sql_Insert_Data & ",''"
        Sql_Insert_Data = Sql_Insert_Data & ",''"
        Sql_Insert_Data = Sql_Insert_Data & ");"

        Return Sql_Insert_Data
    End Function

    'INSERT文
    Private Function Sql_Insert_Set_01(ByVal nendo As Date) As String
        Dim builder As New Text.StringBuilder

        builder.Append("INSERT INTO 算定省令 (")
        builder.Append(" nendo")
        builder.Append(",tcd")
        builder.Append(",hcd")
        builder.Append(",追加")
        builder.Append(",基盤")
        builder.Append(",事業")
        builder.Append(",変更")
        builder.Append(",未就")
        builder.Append(",産前")
        builder.Append(") VALUES( ")
        builder.Append(String.Format("'{0}'", nendo))
        builder.Append(String.Format(",'{0}'", gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()))
        builder.Append(String.Format(",'{0}'", gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()))
        builder.Append(",''")
        builder.Append(",''")
        builder.Append(",''")
        builder.Append(",''")
        builder.Append(",''")
        builder.Append(",''")
        builder.Append(");")

        Return builder.ToString()
    End Function

    'UPDATE文
    Private Function Sql_Update_Set_01() As String
        Dim Sql_Update_Data As String = "UPDATE 算定省令 SET "
        Sql_Update_Data = Sql_Update_Data & " 追加 = '" & cm.SanitizeSQL(追加交付.Text) & "'"
        Sql_Update_Data = Sql_Update_Data & ",基盤 = '" & cm.SanitizeSQL(保険基盤.Text) & "'"
        Sql_Update_Data = Sql_Update_Data & ",事業 = '" & cm.SanitizeSQL(保健事業.Text) & "'"
        Sql_Update_Data = Sql_Update_Data & ",変更 = '" & cm.SanitizeSQL(変更決定.Text) & "'"
        Sql_Update_Data = Sql_Update_Data & ",未就 = '" & cm.SanitizeSQL(未就学児.Text) & "'"
        Sql_Update_Data = Sql_Update_Data & ",産前 = '" & cm.SanitizeSQL(産前産後.Text) & "'"

        Sql_Update_Data = Sql_Update_Data & "  where NENDO = '" & gﾈﾝﾄﾞ & "' " & " and " & " TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and " & " HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        Sql_Update_Data = Sql_Update_Data & ";"

        Return Sql_Update_Data
    End Function

    ''' <summary>
    ''' The redirect happens only when both the check and the update return True; otherwise the page
    ''' re-renders with the alert written by JMsgBox.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        If Gamen_Check() = False Then
            Exit Sub
        End If

        If Data_Update() = False Then
            Exit Sub
        End If

        戻るボタン.OnClientClick = ""
        Response.Redirect("補助MENU.aspx")

    End Sub

    ''' <summary>
    ''' The leave-without-saving confirm set in Page_Load runs in the browser before this postback.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        Response.Redirect("補助MENU.aspx")
    End Sub

    ''' <summary>
    ''' A random number from 0 to 99998 is padded to five digits to make the script key, because a
    ''' second registration with the same type and key would be ignored.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim num As Integer = New Random().Next(99999)
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & num.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    '入力チェック用メッセージボックス表示 
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        pMsg2 = pMsg2.Replace(vbCr, "")    '改行を取り除く
        pMsg2 = pMsg2.Replace(vbLf, "")    '改行を取り除く
        pMsg2 = pMsg2.Replace("'", "")     '「'」を取り除く
        pMsg2 = pMsg2.Replace("""", "")    '「”」を取り除く

        Dim vbs As String = "<script language=javascript>"
        vbs &= "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        vbs &= "</script>"

        Response.Write(vbs)
    End Sub

    ''' <summary>
    ''' Writes one line holding the client host, browser name and version, session ID, user,
    ''' class_method, and the exception source and message.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        Dim IpAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress       ' IP Address
        Dim BrowserType = Request.Browser.Browser & Request.Browser.Version                     ' ブラウザ
        Dim SessionId As String = String.Empty                                                  ' SessionId
        Dim UserName = guserid                                                                  ' ログイン者

        ' Falls back to Session("USERID") only when guserid is an empty string; if guserid is
        ' Nothing, Equals returns False and no fallback happens.
        If String.Empty.Equals(UserName) Then
            If Session("USERID") IsNot Nothing Then
                UserName = Session("USERID")
            End If
        End If

        If Session IsNot Nothing Then
            SessionId = Session.SessionID
        End If

        cm.LogWrite(String.Format("USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}",
                IpAddress, BrowserType, SessionId, UserName, ClassName, FunctionName, ex.Source, ex.Message
            ))
    End Sub

End Class
