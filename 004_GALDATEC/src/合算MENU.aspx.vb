' Lets the user enter a target insurer number, lists the insurers whose NEWHCD points at it, and
' runs the ClsSummGpig aggregation calls for each month in a chosen range. Page_Load restores the
' session parameters and, on first load, fills the year and month dropdowns. HCD_TextChanged
' checks the typed number, looks up its name and calls Data_Set, which runs the Sql_Select_Set
' query and passes the reader to Gamen_Set to fill twenty fixed text-box pairs. 合算開始_Click
' validates those boxes, then for each month sets gpi's fields, with Prs_ParamSet choosing the
' fiscal year before each group of aggregation calls.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class 合算MENU
    Inherits System.Web.UI.Page
    Private guserid As String
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer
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
    Private gchkkey As String
    Private gupdchk(8) As String
    Private cm As New ClsCommon
    ''' <summary>
    ''' Session parameters copied into the fields below on every request, postbacks included.
    ''' </summary>
    Private pm As New ClsCommon.Param_Struct
    ''' <summary>
    ''' Aggregation object opened once per click, filled with parameters before each call, then
    ''' closed and released in the Finally block.
    ''' </summary>
    Private gpi As New ClsSummGpig
    ''' <summary>
    ''' Walks backwards one year at a time while the year dropdowns are filled; dtNenG is the year
    ''' to preselect.
    ''' </summary>
    Private dtNen As Date
    Private dtNenG As Date
    Private sNen As Integer = 0
    Private eNen As Integer = 0
    Private gNen As Integer = 0
    Private cnt As Integer = 0

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' With no session parameters the request is sent to the login page as a timeout, so the
        ' rest of the page can assume pm is filled.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If

        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ

        gdiv = pm.gdiv
        gmenu = pm.gmenu
        gmenu1 = pm.gmenu1
        gmenu2 = pm.gmenu2
        gmenu3 = pm.gmenu3
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        If IsPostBack = False Then
            Dim i As Integer
            ' The year list runs from the year after the current one down to a fixed lower year,
            ' newest first.
            sNen = Integer.Parse(Now.ToString("yyyy")) + 1
            eNen = Integer.Parse(DateTime.Parse("2015/01/01").ToString("yyyy"))
            gNen = Integer.Parse(gﾈﾝｹﾞﾂ.ToString("yyyy"))

            dtNen = DateTime.Parse(sNen.ToString & "/01/01")
            dtNenG = DateTime.Parse(gNen.ToString & "/01/01")

            NenS.Items.Clear()
            NenE.Items.Clear()
            ' The loop runs sNen - eNen + 1 times, one entry per year. For example, with sNen = Y
            ' + 1 and eNen = Y - 2 it adds four years, Y + 1 down to Y - 2.
            For i = 0 To sNen - eNen
                ' The click handler reads the first four characters of this value as the year, so
                ' the date string must begin with the four-digit year.
                NenS.Items.Add(New ListItem(cm.GetWareki(dtNen) + " 年", dtNen.ToString))
                NenE.Items.Add(New ListItem(cm.GetWareki(dtNen) + " 年", dtNen.ToString))
                ' Both lists preselect the year of gﾈﾝｹﾞﾂ. If that year is outside the listed
                ' range, the default selection stays.
                If dtNen = dtNenG Then
                    NenS.SelectedIndex = i
                    NenE.SelectedIndex = i
                End If
                dtNen = dtNen.AddYears(-1)
            Next
            TukiS.Items.Clear()
            TukiE.Items.Clear()
            For i = 0 To 11
                TukiS.Items.Add(New ListItem((i + 1).ToString + " 月", (i + 1).ToString))
                TukiE.Items.Add(New ListItem((i + 1).ToString + " 月", (i + 1).ToString))
            Next

            Dim mm As Integer
            ' Month list index is month minus one, so month 05 selects index 4.
            mm = Integer.Parse(gﾈﾝｹﾞﾂ.ToString("MM"))
            TukiS.SelectedIndex = mm - 1
            TukiE.SelectedIndex = mm - 1

            Call Data_Clear()
        End If

        合算開始.OnClientClick = "return confirm('合算を行いますか？');"
    End Sub

    ''' <summary>
    ''' Empties and locks HNM and the twenty 合算HCDnn/合算HNMnn pairs, found by two-digit names 01 to
    ''' 20, so that no rows from an earlier lookup remain.
    ''' </summary>
    Private Sub Data_Clear()
        HNM.Text = ""
        HNM.ReadOnly = True
        For i As Integer = 1 To 20
            CType(Page.FindControl("合算HCD" & i.ToString("00")), TextBox).Text = ""
            CType(Page.FindControl("合算HCD" & i.ToString("00")), TextBox).ReadOnly = True
            CType(Page.FindControl("合算HNM" & i.ToString("00")), TextBox).Text = ""
            CType(Page.FindControl("合算HNM" & i.ToString("00")), TextBox).ReadOnly = True
        Next
    End Sub

    Protected Sub HCD_TextChanged(sender As Object, e As EventArgs) Handles HCD.TextChanged
        Dim sSql As String
        Call Data_Clear()
        If HCD.Text <> "" Then
            Try
                ' CInt throws InvalidCastException on non-numeric text and OverflowException on
                ' values beyond Integer. Both end with a message and leave the boxes cleared.
                gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(HCD.Text)
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                JMsgBox("エラー", "合算先の保険者番号に誤りがあります！")
                Exit Sub
            End Try
            ' Normalises the entry to three digits, so "7" becomes "007", before it is used in
            ' both queries.
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")

            ' If no master row matches, HNM stays empty, and the start button later rejects the
            ' run on that basis.
            sSql = "TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD=" & HCD.Text
            HNM.Text = cm.Refer("保険者マスタ", "HNM", sSql, "")
            Call Data_Set() 'データセットに
        End If
    End Sub

    ''' <summary>
    ''' Returns True once the query completes, even with no rows, and False after any exception. The
    ''' only caller ignores the result.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim Da As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sSql As String = ""
        Dim ODB As OdbcDbIf = New OdbcDbIf
        Dim ret As Boolean = False
        '**********************************************************
        'Select文
        '**********************************************************
        sSql = Sql_Select_Set()
        Try
            ODB.Connect("kokuho", "kokuho", "kokuho", -1)
            Da = ODB.ExecuteSql2(sSql, -1)
            ' Gamen_Set is skipped on an empty result, so the boxes keep the blanks set by
            ' Data_Clear.
            If Da.HasRows Then
                '゙表用
                Call Gamen_Set(Da)
            End If
            ODB.Disconnect()
            Da.Dispose()
            ret = True
        Catch e As Exception
            If Da IsNot Nothing Then Da.Dispose()
            ODB.Disconnect()
            JMsgBox("Data_Set", e.Message)
        Finally
            ODB.Dispose()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Selects the insurers whose NEWHCD equals the entered number, in HCD order, which fixes the
    ''' order in which Gamen_Set fills the boxes.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim ret_Str As String
        '***********************************
        'Select （生成）
        '***********************************
        ret_Str = "Select" & _
                    " HCD" & _
                    ",HNM" & _
                    " From 保険者マスタ" & _
                    " Where TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & _
                    "   And NEWHCD = " & HCD.Text & _
                    " Order By HCD" & _
                    ";"
        Return (ret_Str)
    End Function

    ''' <summary>
    ''' Fills box pairs 01, 02 and so on in read order, formatting HCD to three digits.
    ''' </summary>
    Private Function Gamen_Set(Rd As System.Data.Odbc.OdbcDataReader) As Boolean
        Dim i As Integer = 0

        While Rd.Read
            i = i + 1
            CType(Page.FindControl("合算HCD" & i.ToString("00")), TextBox).Text = Format(Rd.Item("HCD"), "000")
            CType(Page.FindControl("合算HNM" & i.ToString("00")), TextBox).Text = Rd.Item("HNM")
            ' Only twenty box pairs exist, so any rows after the twentieth are ignored.
            If i = 20 Then Return (True)
        End While
        Return (True)
    End Function

    ''' <summary>
    ''' Sets gﾈﾝﾄﾞ to January 1 of a fiscal year derived from gﾈﾝｹﾞﾂ and a form code. An unlisted
    ''' code leaves gﾈﾝﾄﾞ unchanged.
    ''' </summary>
    Private Sub Prs_ParamSet(ByVal w様式 As String)
        Select Case w様式
            Case "A", "B", "E", ""
                Select Case gﾈﾝｹﾞﾂ.ToString("MM")
                    ' Month text is zero-padded, so the string range works. For a month 02 in year
                    ' Y, codes A, B and E give (Y-1)/01/01, while month 04 gives Y/01/01.
                    Case "01" To "03"
                        gﾈﾝﾄﾞ = CStr(Left(gﾈﾝｹﾞﾂ, 4) - 1) & "/" & "01" & "/" & "01"
                    Case "04" To "12"
                        gﾈﾝﾄﾞ = Left(gﾈﾝｹﾞﾂ, 4) & "/" & "01" & "/" & "01"
                End Select
            Case "C", "F"
                Select Case gﾈﾝｹﾞﾂ.ToString("MM")
                    ' Codes C and F switch year in June instead: month 05 in year Y gives
                    ' (Y-1)/01/01, and month 06 gives Y/01/01.
                    Case "01" To "05"
                        gﾈﾝﾄﾞ = CStr(Left(gﾈﾝｹﾞﾂ, 4) - 1) & "/" & "01" & "/" & "01"
                    Case "06" To "12"
                        gﾈﾝﾄﾞ = Left(gﾈﾝｹﾞﾂ, 4) & "/" & "01" & "/" & "01"
                End Select
            ' BZ and EZ always use the previous year, whatever the month.
            Case "BZ", "EZ"
                gﾈﾝﾄﾞ = CStr(Left(gﾈﾝｹﾞﾂ, 4) - 1) & "/" & "01" & "/" & "01"
        End Select
    End Sub

    Protected Sub 合算開始_Click(sender As Object, e As EventArgs) Handles 合算開始.Click
        ' Year comes from the first four characters of the selected item value, and month from the
        ' month list, giving day 01 of that month.
        Dim sYm As Date = NenS.Items(NenS.SelectedIndex).Value.Substring(0, 4) & "/" & TukiS.Items(TukiS.SelectedIndex).Value & "/01"
        Dim eYm As Date = NenE.Items(NenE.SelectedIndex).Value.Substring(0, 4) & "/" & TukiE.Items(TukiE.SelectedIndex).Value & "/01"
        If HCD.Text = "" Then
            JMsgBox("エラー", "合算先の保険者番号が未入力です！")
            Exit Sub
        End If
        If HNM.Text = "" Then
            JMsgBox("エラー", "合算先の保険者番号が、保険者マスタに存在しません！")
            Exit Sub
        End If
        ' At least the first source box must be filled, which means HCD_TextChanged found at least
        ' one source row.
        If 合算HCD01.Text = "" Then
            JMsgBox("エラー", "合算元の保険者が存在しません！")
            Exit Sub
        End If
        If IsDate(sYm) = False Then
            JMsgBox("エラー", "開始年月に誤りがあります！")
            Exit Sub
        End If
        If IsDate(eYm) = False Then
            JMsgBox("エラー", "終了年月に誤りがあります！")
            Exit Sub
        End If
        ' A range is accepted only if the start is not later than the end. Equal months run
        ' exactly once.
        If sYm > eYm Then
            JMsgBox("エラー", "年月の範囲に誤りがあります！")
            Exit Sub
        End If

        ' HCD.Text is the three-digit number already parsed in HCD_TextChanged, so this conversion
        ' repeats that parse.
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(HCD.Text)

        Try
            gpi.Open()

            ' Inclusive monthly loop: a range from month 03 to month 05 runs three passes.
            While sYm <= eYm
                gﾈﾝｹﾞﾂ = sYm

                gpi.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                gpi.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                gpi.gikbn1 = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                gpi.gskbn1 = gﾈﾝｹﾞﾂ
                gpi.gskbn2 = gﾈﾝｹﾞﾂ

                ' Each Prs_ParamSet call must come before copying gﾈﾝﾄﾞ into gpi, because the
                ' fiscal year depends on the current gﾈﾝｹﾞﾂ and the form code.
                Call Prs_ParamSet("A")
                gpi.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                gpi.合_GA合()

                Call Prs_ParamSet("B")
                gpi.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                gpi.合_GB合()
                gpi.合_GB合02()

                Call Prs_ParamSet("C")
                gpi.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                gpi.合_GC合01()
                gpi.合_GC合02()
                gpi.合_GC合03()
                gpi.合_GC合04()
                gpi.合_GC合05()

                Call Prs_ParamSet("E")
                gpi.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                gpi.合_GE合()

                Call Prs_ParamSet("F")
                gpi.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                gpi.合_GF合01()
                gpi.合_GF合02()
                gpi.合_GF合03()
                gpi.合_GF合04()
                gpi.合_GF合05()

                ' Only in April and May are B and E run a second time, using the previous fiscal
                ' year.
                If gﾈﾝｹﾞﾂ.ToString("MM") = "04" Or gﾈﾝｹﾞﾂ.ToString("MM") = "05" Then
                    Call Prs_ParamSet("BZ")
                    gpi.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                    gpi.合_GB合()
                    gpi.合_GB合02()

                    Call Prs_ParamSet("EZ")
                    gpi.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                    gpi.合_GE合()
                End If

                ' Steps to the first day of the next month. Any exception stops the loop, so
                ' months already processed are not rolled back here.
                sYm = DateAdd("m", 1, sYm)
            End While
            JMsgBox("終了", "合算処理が終了しました。")
        Catch ex As Exception
            JMsgBox("合算処理", ex.Message)
        Finally
            ' Runs whether or not the loop failed, closing the aggregation object opened above.
            gpi.Close()
            gpi = Nothing
        End Try
    End Sub

    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        Response.Redirect("補助MENU.aspx")
    End Sub

    ''' <summary>
    ''' Opens pName in a 900 by 750 scrollable, resizable browser window at the top left, named by
    ''' pTitle.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "",
                                            "window.open(" & "'" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');",
                                            True)
    End Sub

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and quotes are removed so the message cannot end the JavaScript string
        ' literal in the alert.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' pMsg1 is also the script key, so a second alert with the same title in one response is
        ' not registered again.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, pMsg1,
                                            "alert('" & pMsg1 & "\n" & pMsg2 & "');",
                                            True)
    End Sub

End Class
