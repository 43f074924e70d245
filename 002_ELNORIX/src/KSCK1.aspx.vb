' Ends a check screen. If the completion box is ticked, it sets the 印刷Ｆ and ﾌﾛｯﾋﾟｨＦ flags on the
' fiscal year's status rows with DIV M, records whether error rows remain and stamps the check
' date and time. It then returns to the menu named in the session. Page_Load copies the session
' parameter block into page fields on every request, and the click handler reads those fields, so
' the load must run first. The update walks the selected insurer master rows in HCD order,
' querying and updating each one's status row over one connection.
Imports System.Data.Odbc
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class KSCK1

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
    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct

    ''' <summary>ページの初期処理</summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' With no parameter block the user goes to the login page in timeout mode; Redirect ends
        ' the response, so the copying below does not run on that path.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If
        ' Fields are refilled on every request because a page instance does not keep them between
        ' postbacks.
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

    End Sub

    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click

        ' Without the tick no status row changes and only the redirect happens; a database failure
        ' raises an exception before the redirect.
        If チェック完了.Checked = True Then
            ' 0 restricts the run to the session's own insurer. After the check of several insurers
            ' (gskbn2 F, whose record leads here as KSCK2) 1 takes those chosen in 複数選択 (SEL = 1).
            ' 1 to 299 is the HCD range applied unless that insurer is 900 to 998.
            保険者CHKnn実施(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, IIf(gskbn2 = "F", 1, 0), 1, 299)
        End If
        ' gmenu also decides below whether 完了Ｆ is set.
        Response.Redirect(gmenu)

    End Sub

    ''' <summary>
    ''' Returns True once every selected insurer is processed; any error is rethrown wrapped, so
    ''' False is never returned.
    ''' </summary>
    Function 保険者CHKnn実施(ByVal gNENDO As Date, ByVal gTCD As Integer, ByVal gHCD As Integer,
               ByVal gSEL As Integer, ByVal gSHCD As Integer, ByVal gEHCD As Integer) As Boolean

        Dim dr, dr2 As OdbcDataReader
        dr = Nothing
        dr2 = Nothing
        Dim dbif As New OdbcDbIf

        保険者CHKnn実施 = False
        Dim sql As String

        ''''保険者マスタ読込
        sql = "Select"
        sql += " TCD"
        sql += ",HCD"
        sql += " From 保険者マスタ"
        sql += " Where TCD =" & gTCD
        If gSEL = 0 Then
            sql += " And HCD =" & gHCD
        Else
            sql += " And SEL =1"
        End If
        ' The empty Then branch means an HCD of 900 to 998 drops the range filter. Example: HCD
        ' 120 with 1 to 299 keeps the Between clause, while HCD 950 reads the matching rows
        ' whatever their HCD.
        If gHCD >= 900 And gHCD <= 998 Then Else sql += " And HCD Between " & gSHCD & " And " & gEHCD
        sql += " Order By HCD"
        sql += ";"

        Try
            dbif.Connect("kokuho", "kokuho", "kokuho", -1)
            dr = dbif.ExecuteSql2(sql, -1)

            '''''調査状況Ｆ更新
            While dr.Read
                Dim sql2 As String
                sql2 = "Select"
                sql2 += " *"
                sql2 += " From 調状況Ｆ"
                ' gNENDO goes in through its default string conversion, so the stored NENDO text
                ' must match that date format.
                sql2 += " Where NENDO ='" & gNENDO & "'"
                sql2 += "   And TCD =" & dr("TCD")
                sql2 += "   And HCD =" & dr("HCD")
                sql2 += "   And DIV ='M'"
                sql2 += ";"

                dr2 = dbif.ExecuteSql2(sql2, -1)
                ' Only an existing row is updated; none is inserted when it is missing.
                If dr2.HasRows = True Then

                    Dim sql3 As String = ""
                    sql3 += " Update 調状況Ｆ"
                    sql3 += "    Set 印刷Ｆ   = 1"
                    sql3 += "       ,ﾌﾛｯﾋﾟｨＦ = 1"
                    ' ﾁｪｯｸ未Ｆ is 1 when cm.Exist returns True for CHERR, 正誤 and × with this year
                    ' and insurer, otherwise 0.
                    If cm.Exist(1, "×", "CHERR", "正誤", "NENDO='" & gNENDO & "' And TCD=" & dr("TCD") & " And HCD=" & dr("HCD")) Then
                        sql3 += "   ,ﾁｪｯｸ未Ｆ = 1"
                    Else
                        sql3 += "   ,ﾁｪｯｸ未Ｆ = 0"
                    End If
                    ' 完了Ｆ is set only when returning to 未MENU2.aspx; from other menus it keeps its
                    ' value.
                    If gmenu = "未MENU2.aspx" Then
                        sql3 += "  ,完了Ｆ = 1"
                    End If
                    sql3 += "   ,ﾁｪｯｸ日付 = '" & Date.Today & "'"
                    sql3 += "   ,ﾁｪｯｸ時間 = '" & System.DateTime.Now.ToLongTimeString & "'"
                    ' The keys come from dr2, so only the status row just found is changed.
                    sql3 += " Where NENDO = '" & dr2("NENDO") & "'"
                    sql3 += "   And TCD   = " & dr2("TCD")
                    sql3 += "   And HCD   = " & dr2("HCD")
                    sql3 += "   And DIV   = '" & dr2("DIV") & "'"
                    dbif.ExecuteSql(sql3, -1)
                End If
                ' The inner reader is closed for each insurer before dr2 is reused.
                dr2.Dispose()
            End While
            dbif.Disconnect()
            dr.Dispose()
            Return True

        Catch ex As Exception
            ' The wrapped exception keeps the original as InnerException; Finally disposes dbif on
            ' both paths.
            Throw New Exception("KSCK1", ex)
        Finally
            dbif.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Opens pName in a new window when the page starts; pTitle is used as the window name.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "", "window.open('" + pName + "','" + pTitle +
                                            "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Quotes and line breaks are removed so pMsg2 cannot end the script string. pMsg1 is also
        ' the script key, so a repeat with the same first text on one request is not registered
        ' again.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ScriptManager.RegisterStartupScript(Me, Me.GetType, pMsg1, "alert('" + pMsg1 + "\n" + pMsg2 + "');", True)
    End Sub

End Class
