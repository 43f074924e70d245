Option Strict Off

''' <summary>
''' 県集計処理（保険基盤安定）: written after 002_ELNORIX's MSUMM. 基menu3 (県01, 処理1) opens it with
''' P = "K,flag", the flag 1 when every insurer's data is complete. Timer1's first tick starts ClsSumm
''' in the background into 基盤安定表/基盤安定表計; later ticks show the progress from the task file and
''' return to 基MENU3 when it ends.
''' </summary>
Public Class KSUMM
    Inherits System.Web.UI.Page

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents lbMess As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents Timer1 As Global.System.Web.UI.Timer
    Protected WithEvents lbMess2 As Global.System.Web.UI.WebControls.Label

    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝﾄﾞ As Date
    Dim gmenu As String
    Dim cm As New ClsCommon
    Dim cm2 As New ClsCommon2
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Response.Redirect with one argument ends the response, so the copies below run only when
        ' a Param is present.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gmenu = pm.gmenu
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The interval serves as a first-tick flag. Raising it to 10000 means later ticks skip
        ' this block and only poll the task file.
        If Timer1.Interval = 1000 Then
            Timer1.Interval = 10000
            '作業ファイルセット
            Dim ResultFile As String = System.Configuration.ConfigurationManager.AppSettings("WorkPath") & "\" & guserid & Date.Now.ToString("yyyyMMddHHmmssfff") & ".tmp"
            Session("ResultFile") = ResultFile
            Dim DSN As String = "kokuho"
            If Session("DSN") IsNot Nothing Then
                DSN = Session("DSN")
            End If
            Dim Para As String = Request.QueryString.Get("P")
            If Para = "" Then
                Err_Rtn("県集計処理,保険基盤集計処理エラー", "パラメータエラー")
            End If
            ' P must have exactly two comma parts. For example, "K,1" with the default DSN gives
            ' {"K","1","kokuho",file}, and Sum01 reads the flag at 1, the DSN at 2 and the file at
            ' 3.
            Dim pPara() As String = (Para & "," & DSN & "," & ResultFile).Split(","c)
            ' The summing runs in the background, so this postback returns at once and later ticks
            ' watch its progress.
            Task.Run(Sub() Sum01(pPara))
            lbMess2.Text = "処理状況：開始"
        End If

        ' This runs on every tick, the first included. An empty result means no status has been
        ' written yet.
        Dim Sts As String = cm2.TaskRead(CType(Session("ResultFile"), String))
        If Sts <> "" Then
            Dim stsAry() As String = Sts.Split(","c)
            ' A status with fewer than three parts is logged as an error. For example, "9,Timeout"
            ' splits into two parts, so it is handled here rather than by the "9" case.
            If stsAry.Length < 3 Then
                Err_Rtn("県集計処理,保険基盤集計処理エラー", Sts)
            End If
            Select Case stsAry(0)
                Case "0"
                    ' gmenu is updated and stored before the redirect, so the next page sees the
                    ' return target. With "0,県集計処理,基MENU3.aspx" that target is 基MENU3.aspx.
                    pm.gmenu = stsAry(2)
                    Session("Param") = pm
                    Response.Redirect(stsAry(2))
                Case "M"
                    ' "M,1,2" shows as "1 / 2".
                    lbMess2.Text = "処理状況：" & Val(stsAry(1)) & " / " & Val(stsAry(2))
                Case "9"
                    Err_Rtn("県集計処理,保険基盤集計処理エラー", stsAry(1))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Logs only when pErr is non-empty, with the commas in pMsg turned into spaces, then always
    ''' redirects to gmenu.
    ''' </summary>
    Private Sub Err_Rtn(ByVal pMsg As String, Optional pErr As String = "")
        If pErr <> "" Then
            cm.LogWrite("USERIP=" & Request.UserHostAddress & " BROWSER=" & Request.Browser.Browser & Request.Browser.Version & " USER=" & guserid & "  " & pMsg.Replace(",", "  ") & ":" & pErr)
        End If
        Response.Redirect(gmenu & "?msg=" & pMsg)
    End Sub

    ''' <summary>
    ''' pPara: kind ("K"), flag, DSN, task file. Rebuilds 基盤安定表 and 基盤安定表計 for the year and
    ''' prefecture; with flag 1 the prefecture's status row is marked as summed.
    ''' </summary>
    Private Sub Sum01(ByVal pPara() As String)
        Dim sm As New ClsSumm
        Dim OpenFlg As Boolean = False
        ' There are two progress steps: the rebuild, and the status mark that runs only with flag
        ' 1.
        Dim process_cnt As Integer = 2
        sm.gBack = True
        Try
            sm.Open(pPara(2))
            ' OpenFlg lets Finally close the object only when an exception comes between Open and
            ' the Close below.
            OpenFlg = True
            sm.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            sm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            sm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0
            sm.gdiv = 0
            cm2.TaskWrite("M,1," & process_cnt, pPara(3))
            sm.基県削()
            sm.基安作()
            sm.基安更1()
            sm.基安更2()
            sm.基安更3()
            sm.基安更4()
            sm.基安更附1()
            sm.基安更附2()
            sm.基安更附3()
            sm.基安更附4()
            sm.基安集1()
            sm.基安集2()
            sm.基安集3()
            sm.Close()
            OpenFlg = False
            If pPara(1) = "1" Then
                cm2.TaskWrite("M,2," & process_cnt, pPara(3))
                Prs_基SK集(pPara(2))
            End If
            ' This "0" line is what makes the timer redirect to 基MENU3.aspx.
            cm2.TaskWrite("0,県集計処理,基MENU3.aspx", pPara(3))
        Catch ex As Exception
            ' Any failure in either step becomes a "9" status for the timer to report.
            cm2.TaskWrite("9," & ex.Message, pPara(3))
        Finally
            If OpenFlg Then
                sm.Close()
            End If
        End Try
    End Sub

    ''' <summary>調状県Ｆ (DIV 'K') of the year and prefecture: summed, ready for printing and output.</summary>
    Private Sub Prs_基SK集(ByVal pDsn As String)
        Using con As New Odbc.OdbcConnection("DSN=" & pDsn & ";UID=kokuho;PWD=kokuho"),
              cmd As New Odbc.OdbcCommand("UPDATE 調状県Ｆ SET 集計Ｆ = 1, 印刷Ｆ = 1, ﾌﾛｯﾋﾟｨＦ = 1, 完了Ｆ = 0, ﾁｪｯｸ日付 = CURRENT_DATE, ﾁｪｯｸ時間 = LOCALTIME(0)," &
                                          " 印刷日付 = NULL, 印刷時間 = NULL WHERE NENDO = ? AND TCD = ? AND DIV = 'K'", con)
            con.Open()
            ' ODBC binds the ? markers by position, so these Adds must stay in NENDO, TCD order.
            cmd.Parameters.Add("NENDO", Odbc.OdbcType.Date).Value = gﾈﾝﾄﾞ
            cmd.Parameters.Add("TCD", Odbc.OdbcType.Int).Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
