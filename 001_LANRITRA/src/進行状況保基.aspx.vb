Option Strict Off

''' <summary>
''' 保険基盤 保険者処理進行状況（一覧）: written after 002_ELNORIX's 進行状況保未. 基menu3's
''' 進行状況一覧 opens it; it prints each insurer's progress (調状況Ｆ, DIV 'K') with its 集計 choice as a PDF.
''' </summary>
Public Class 進行状況保基
    Inherits System.Web.UI.Page

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents ReportViewer1 As Global.Microsoft.Reporting.WebForms.ReportViewer

    ''' <summary>
    ''' Filled from the session in Page_Load before the report call.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Response.Redirect ends the request, so the report below is never built without a session
        ' Param.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' pm goes to 帳票出力 with the query, whose two placeholders are 年度 and prefecture. The
            ' LEFT JOINs keep every DIV 'K' 調状況Ｆ row even without a 県集計保険者 or master match,
            ' leaving 集計SEL01 or the names null.
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        基様印刷.帳票出力(Me, ReportViewer1, "進行状況保基.rdlc",
                     "SELECT tb1.NENDO, tb1.TCD, tb1.HCD, tb1.選択Ｆ, tb1.画面Ｆ, tb1.ﾁｪｯｸＦ, tb1.ﾁｪｯｸ日付, to_char(tb1.ﾁｪｯｸ時間,'HH24:MI:SS') AS ﾁｪｯｸ時間" &
                     ", tb1.印刷日付, to_char(tb1.印刷時間,'HH24:MI:SS') AS 印刷時間, tb1.完了Ｆ, tb2.集計SEL01, hm1.HNM AS hm1_HNM, tm1.TNM AS tm1_TNM" &
                     " FROM 調状況Ｆ AS tb1" &
                     " LEFT JOIN 県集計保険者 AS tb2 ON tb1.NENDO = tb2.NENDO AND tb1.TCD = tb2.TCD AND tb1.HCD = tb2.HCD AND tb1.DIV = tb2.DIV" &
                     " LEFT JOIN 保険者マスタ AS hm1 ON hm1.TCD = tb1.TCD AND hm1.HCD = tb1.HCD" &
                     " LEFT JOIN 都道府県ﾏｽﾀ AS tm1 ON tm1.TCD = tb1.TCD" &
                     " WHERE tb1.NENDO = ? AND tb1.TCD = ? AND tb1.DIV = 'K' ORDER BY tb1.HCD", pm)
    End Sub

End Class
