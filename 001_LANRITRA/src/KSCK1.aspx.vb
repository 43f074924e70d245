' Closes a yearly check screen for insurers. Page_Load rebuilds the page's fields from the session
' Param_Struct on every request, because each postback gets a new page instance. When the operator
' finishes with チェック完了 ticked, 保険者CHKnn実施 picks insurer rows from 保険者マスタ. For each picked insurer
' that already has a DIV 'K' row in 調状況Ｆ for the year, it sets that row's flags and check stamp.
' The page then redirects to the stored menu.
Imports System.Data.SqlClient
Imports System.Data.Odbc

Public Class KSCK1
    Inherits System.Web.UI.Page

    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gmenu1 As String
    Dim gmenu2 As String
    Dim gmenu3 As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct
    ''' <summary>
    ''' Load runs before click handlers, so 終了_Click sees the fields filled here. Response.Redirect
    ''' without a second argument ends the response, so the copying below runs only when a session
    ''' parameter exists.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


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

    ''' <summary>
    ''' An exception from the update is not caught here, so the redirect is skipped and the error
    ''' propagates. The Boolean result is ignored.
    ''' </summary>
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        If チェック完了.Checked = True Then
            ' gSEL = 0 limits the update to the session insurer. After the check of several insurers
            ' (gskbn2 F, whose record leads here as KSCK2) gSEL = 1 takes those chosen in 複数選択
            ' (SEL = 1). Either way only within the HCD range 1 to 299.
            Call 保険者CHKnn実施(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, IIf(gskbn2 = "F", 1, 0), 1, 299)
        End If
'       ﾒﾆｭｰ表示
        Response.Redirect(gmenu)

    End Sub

    ''' <summary>
    ''' Reads insurers with rs1 and, per insurer, looks up the status row with rs2 on the same
    ''' connection. Only rows that already exist are updated and none are inserted, so an insurer
    ''' without a DIV 'K' row is passed over silently.
    ''' </summary>
    Function 保険者CHKnn実施(ByVal gNENDO As Date, ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal gSEL As Integer, gSHCD As Integer, gEHCD As Integer) As Boolean

        Dim rs1 As Odbc.OdbcDataReader = Nothing
        Dim rs2 As Odbc.OdbcDataReader = Nothing
        Dim db As New OdbcDbIf
        Dim miss As Boolean = False
        Dim sqltxt As String = "Select"
        sqltxt &= " TCD"
        sqltxt &= ",HCD"
        sqltxt &= " From 保険者マスタ"
        sqltxt = sqltxt & " Where TCD =" & gTCD
        If gSEL = 0 Then
            sqltxt = sqltxt & " And HCD =" & gHCD
        Else
            sqltxt &= " And SEL =1"
        End If
        ' The test uses the session gHCD even when gSEL is 1. A code from 900 to 998 lifts the
        ' range limit, so gHCD 950 with gSEL 0 still selects HCD 950, although it lies outside 1
        ' to 299.
        If Not (gHCD >= 900 And gHCD <= 998) Then
            sqltxt = sqltxt & " And HCD Between " & gSHCD & " And " & gEHCD
        End If
        sqltxt &= " Order By HCD"
        sqltxt &= ";"

        Try

            db.Connect("kokuho", "kokuho", "kokuho", -1)

            rs1 = db.ExecuteSql2(sqltxt, -1)
            While rs1.Read
                Dim sqltxt2 As String = "Select"
                sqltxt2 &= " *"
                sqltxt2 &= " From 調状況Ｆ"
                sqltxt2 = sqltxt2 & " Where NENDO ='" & gNENDO & "'"
                sqltxt2 &= "   And TCD =" & rs1("TCD")
                sqltxt2 &= "   And HCD =" & rs1("HCD")
                sqltxt2 &= "   And DIV ='K'"
                sqltxt2 &= ";"

                rs2 = db.ExecuteSql2(sqltxt2, -1)
                If rs2.HasRows = True Then

                    Dim sqltx As String = ""
                    sqltx &= " Update 調状況Ｆ"
                    sqltx &= "    Set 印刷Ｆ   = 1"
                    sqltx &= "       ,ﾌﾛｯﾋﾟｨＦ = 1"

                    ' ﾁｪｯｸ未Ｆ is set to 1 only when cm.Exist reports a match in CHERR for this
                    ' year, TCD and HCD, and to 0 otherwise.
                    If cm.Exist(1, "×", "CHERR", "正誤", "NENDO='" & gNENDO & "' And TCD=" & rs1("TCD") & " And HCD=" & rs1("HCD")) Then
                        sqltx = sqltx & "   ,ﾁｪｯｸ未Ｆ = 1"
                    Else
                        sqltx = sqltx & "   ,ﾁｪｯｸ未Ｆ = 0"
                    End If

                    ' 完了Ｆ is written only when the return menu is 基MENU2.aspx; on other menus it
                    ' keeps its stored value.
                    If gmenu = "基MENU2.aspx" Then
                        sqltx = sqltx & "  ,完了Ｆ = 1"
                    End If
                    ' Date and time are turned into text with the server's current culture.
                    sqltx = sqltx & "   ,ﾁｪｯｸ日付 = '" & Date.Today & "'"
                    sqltx = sqltx & "   ,ﾁｪｯｸ時間 = '" & Date.Now.ToLongTimeString & "'"
                    ' The key values come from the row rs2 found, so exactly that row is matched.
                    sqltx &= " Where NENDO = '" & rs2("NENDO") & "'"
                    sqltx &= "   And TCD   = " & rs2("TCD")
                    sqltx &= "   And HCD   = " & rs2("HCD")
                    sqltx &= "   And DIV   = '" & rs2("DIV") & "'"
                    db.ExecuteSql(sqltx, -1)

                End If
                rs2.Dispose()

            End While
            db.Disconnect()
            rs1.Dispose()
            Return True
        Catch ex As Exception
            ' The original error is kept as the inner exception, and Finally still disposes db.
            Throw New Exception("KSCK1", ex)

        Finally
            db.Dispose()
        End Try

        Return miss
    End Function

    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub
    ''' <summary>
    ''' The second text has CR, LF and both quote marks removed so it fits inside the single-quoted
    ''' script string; for example "it's\r\nok" becomes "itsok". pMsg1 is inserted unchanged and
    ''' also serves as the script key.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim sMsg As String
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        sMsg = "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        ScriptManager.RegisterStartupScript(Me, Me.GetType, pMsg1, sMsg, True)

    End Sub

End Class
