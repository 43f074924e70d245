Option Strict Off

''' <summary>
''' 保険基盤 保険者処理様式選択（一覧）: written after 002_ELNORIX's 未様印刷. 基menu3's 様式選択一覧 opens it;
''' it prints each insurer's form choices (基様式選択表) of the year and prefecture as a PDF.
''' </summary>
Public Class 基様印刷
    Inherits System.Web.UI.Page

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents ReportViewer1 As Global.Microsoft.Reporting.WebForms.ReportViewer

    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        帳票出力(Me, ReportViewer1, "基様印刷.rdlc",
                 "SELECT tb1.*, tm1.TNM AS tm1_TNM, hm1.HNM AS hm1_HNM FROM 基様式選択表 AS tb1" &
                 " LEFT JOIN 保険者マスタ AS hm1 ON hm1.TCD = tb1.TCD AND hm1.HCD = tb1.HCD" &
                 " LEFT JOIN 都道府県ﾏｽﾀ AS tm1 ON tm1.TCD = tb1.TCD" &
                 " WHERE tb1.NENDO = ? AND tb1.TCD = ? ORDER BY tb1.HCD", pm)
    End Sub

    ''' <summary>
    ''' Runs pSql (year and prefecture as its two parameters) on the session's database and sends the
    ''' rows as the report's PDF; on an error the window alerts and closes, as the siblings do.
    ''' </summary>
    Public Shared Sub 帳票出力(ByVal pPage As System.Web.UI.Page, ByVal pViewer As Microsoft.Reporting.WebForms.ReportViewer,
                            ByVal pRdlc As String, ByVal pSql As String, ByVal pm As ClsCommon.Param_Struct)
        Dim dsn As String = "kokuho"
        If pPage.Session("DSN") IsNot Nothing Then
            dsn = CType(pPage.Session("DSN"), String)
        End If
        Try
            Dim ds As New System.Data.DataSet("DataSet1")
            Using con As New Odbc.OdbcConnection("DSN=" & dsn & ";UID=kokuho;PWD=kokuho"), cmd As New Odbc.OdbcCommand(pSql, con)
                cmd.Parameters.Add("NENDO", Odbc.OdbcType.Date).Value = pm.gﾈﾝﾄﾞ
                cmd.Parameters.Add("TCD", Odbc.OdbcType.Int).Value = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                Using da As New Odbc.OdbcDataAdapter(cmd)
                    da.Fill(ds)
                End Using
            End Using
            pViewer.Reset()
            pViewer.LocalReport.ReportPath = pPage.Server.MapPath(pPage.Request.ApplicationPath + "/") + pRdlc
            Dim rd1 As New Microsoft.Reporting.WebForms.ReportDataSource
            rd1.Name = "DataSet1"
            rd1.Value = ds.Tables(0)
            pViewer.LocalReport.DataSources.Add(rd1)
            Dim bytes As Byte() = pViewer.LocalReport.Render("PDF")
            pPage.Response.ContentType = "Application/pdf"
            pPage.Response.BinaryWrite(bytes)
            pPage.Response.End()
        Catch taex As System.Threading.ThreadAbortException
        Catch ex As Exception
            Dim cm As New ClsCommon
            cm.LogWrite("USERIP=" & pPage.Request.UserHostAddress & " USER=" & pm.guserid & " " & pRdlc & "_Page_Load  " & ex.Source & ": " & ex.Message)
            pPage.ClientScript.RegisterStartupScript(pPage.GetType(), "ExceptionClose", "alert('Page_Load \n印刷画面起動時にエラーが発生しました。'); window.close();", True)
        End Try
    End Sub

End Class
