Option Explicit On
Imports System.Data.Odbc
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports EXCEL_S


Partial Public Class 基FMENU1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Handles the report upload: it checks the shape of the chosen file name, requires the check
    ''' step for the codes in that name, saves the file under UpPath, logs success, and then stamps
    ''' 調状況Ｆ through 基SFPD1 or 基SFPD1_HYMD. Every outcome sets MSG_STR with MSG_KBN "1".
    ''' </summary>
    Protected Sub 報告ボタン_Click(sender As Object, e As EventArgs) Handles 報告ボタン.Click
        Dim CL As New ClsCommon
        Dim FPD As New FPDCLASSck
        Dim wSysDate As String = System.DateTime.Now.ToString("yyyy/MM/dd")
        Dim FLG_FPD As Boolean = False

        If FileUp市.FileName.Length = 0 Then
            MSG_STR.Value = "報告ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        ' Sixteen characters are exactly "chh", nine digits and ".lzh" (3 + 9 + 4), so the checks
        ' below leave no other room in the name.
        If FileUp市.FileName.Length <> 16 Then
            MSG_STR.Value = "正しい入力ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If


        If FileUp市.FileName.Substring(FileUp市.FileName.Length - 4, 4).ToLower() <> ".lzh" Then
            MSG_STR.Value = "正しい報告ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        If FileUp市.FileName.Substring(0, 3).ToLower() <> "chh" Then
            MSG_STR.Value = "正しい報告ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        If IsNumeric(FileUp市.FileName.Substring(3, 9)) = False Then
            MSG_STR.Value = "正しい報告ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        Dim wrk2 As [String] = FileUp市.FileName
        ' Characters 3–4 give TCD, 5–7 give HCD and 8–11 give the year as a January 1 date, so
        ' "chh131052024.lzh" yields 13, 105 and "2024/01/01".
        Dim wTCD As Decimal = Decimal.Parse(wrk2.Substring(3, 2))
        Dim wHCD As Decimal = Decimal.Parse(wrk2.Substring(5, 3))
        Dim wNENDO触 As [String] = wrk2.Substring(8, 4) & "/01/01"
        ' Reporting goes ahead only when CL.Exist returns True for these parsed codes with DIV
        ' 'K'.
        If CL.Exist(1, 1, "調状況Ｆ", "ﾌﾛｯﾋﾟｨＦ", "TCD=" & Decimal.Parse(wTCD) & " AND HCD=" & Decimal.Parse(wHCD) & " AND NENDO = '" & wNENDO触 & "' AND DIV='K'") = False Then
            MSG_STR.Value = "「チェック処理」を行っていません。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If


        Dim UpPath As String = System.Configuration.ConfigurationManager.AppSettings("UpPath")
        Try
            ' FLG_FPD is set only after Open returns, so Finally closes the connection only when
            ' it was actually opened.
            FPD.Open()
            FLG_FPD = True
            wrk2 = "/" & FileUp市.FileName
            FileUp市.PostedFile.SaveAs((UpPath & wrk2))
            MSG_STR.Value = "県への報告を行いました。"
            MSG_KBN.Value = "1"

            'ログファイル書き込み
            CL.CyouLog_Put(userid.Value, 年度_SV.Value, wSysDate, HNAME.Text, "保険基盤", "都道府県への報告（成功）", "")
            終了.OnClientClick = ""

            ' The choice of stamp uses 年度_SV, TCD_SV and HCD_SV, not the codes parsed from the
            ' file name. When a Y03 selection exists, 基SFPD1 also copies ﾌﾛｯﾋﾟｨＦ into 完了Ｆ.
            If CL.Exist(1, 1, "基様式選択表", "Y03", "NENDO='" & Replace(年度_SV.Value, "'", "''") & "' AND TCD=" & Val(TCD_SV.Value) & " AND HCD=" & Val(HCD_SV.Value)) = True Then
                Call 基SFPD1(FPD, 年度_SV.Value, TCD_SV.Value, HCD_SV.Value)
            Else
                Call 基SFPD1_HYMD(FPD, 年度_SV.Value, TCD_SV.Value, HCD_SV.Value)
            End If

        Catch myEx As Exception
            ' Any failure here, including in the save or the stamping, replaces the success
            ' message. A file that was already saved and a log line that was already written are
            ' not undone.
            MSG_STR.Value = "県への報告に失敗しました。"
            MSG_KBN.Value = "1"
        Finally
            If FLG_FPD Then
                FPD.Close()

            End If
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    ' 機能      : 排他処理確認
    '
    ' 返り値    : 0:他に入力者がいない
    '           : 1:他で入力中
    '
    '-----------------------------------------------------------------------------
    Protected Function SysLock_Get() As Integer
        ' Returns 1 when KLSYSLOCK has a CHKIB = 1 row for this prefecture and the user's insurer
        ' whose CHKIB_YM year falls on or after gﾈﾝﾄﾞ. If gﾈﾝﾄﾞ still holds DateTime.MinValue, any
        ' valid year gives 1.
        Dim cn As New OdbcDbIf
        Dim dr As OdbcDataReader = Nothing
        Dim wstr As String = ""
        Dim wDate As String = ""
        Dim ret As Integer = 0

        Try
            cn.ConnectKyo("klkyo", "kokuho", "YOUR_DB_PASSWORD", -1)

            '-- SQL文
            wstr = ""
            wstr += " select"
            wstr += " CHKIB_YM"      '基盤再チェック
            wstr += " from KLSYSLOCK"
            wstr += " where CHKIB = 1"
            wstr += "   and TCD = " & Val(TCD_SV.Value)
            wstr += "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            wstr += ";"

            '-- ＳＱＬ実行、クローズは呼び元で
            dr = cn.ExecuteSql2(wstr, -1)

            If dr.HasRows = True Then
                dr.Read()
                If Not (IsDBNull(dr("CHKIB_YM"))) Then
                    wDate = dr("CHKIB_YM") & "/01/01"
                Else
                    wDate = ""
                End If

                ' A null or non-date CHKIB_YM counts as not locked. A value such as "2024" becomes
                ' "2024/01/01" and is compared with gﾈﾝﾄﾞ.
                If IsDate(wDate) = False Then        'データなしの場合、日付型に変換できない...
                    ret = 0
                Else
                    If Date.Parse(wDate) >= gﾈﾝﾄﾞ Then
                        ret = 1
                    Else
                        ret = 0
                    End If
                End If
            Else
                ret = 0
            End If

        Catch ex As Exception
            ' Any error is reported as "in use", so a failed check blocks input.
            ret = 1
        Finally
            If Not dr Is Nothing Then
                dr.Dispose()
            End If
            cn.Dispose()
            cn.Disconnect()
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Shifts pDate by KAZU years, months or days when pYM is "Y", "M" or "D". Any other pYM
    ''' returns the parsed date unchanged. An 8-character date such as "20240131" is first rewritten
    ''' as "2024/01/31"; then KAZU "1" with "M" gives 2024/02/29, because AddMonths clamps to the
    ''' end of the month. The result uses DateTime.ToString in the current culture, so it includes
    ''' the time.
    ''' </summary>
    Public Function HIdukeWA(ByVal pDate As String, KAZU As String, pYM As String) As String
        Dim Wstr As String
        Dim W1Str As String
        Wstr = pDate
        Try
            ' An empty input is returned as it is, without parsing.
            If pDate = "" Then
                W1Str = Wstr
                Return Wstr
            End If

            If Len(pDate) = 8 Then
                pDate = modString.Mid(pDate, 1, 4) & "/" & modString.Mid(pDate, 5, 2) & "/" & modString.Mid(pDate, 7, 2)
            End If
            Dim str2 As New DateTime
            str2 = Date.Parse(pDate)
            If pYM = "Y" Then
                str2 = str2.AddYears(CInt(KAZU))
            End If
            If pYM = "M" Then
                str2 = str2.AddMonths(CInt(KAZU))
            End If
            If pYM = "D" Then
                str2 = str2.AddDays(CInt(KAZU))
            End If

            Wstr = str2.ToString
            W1Str = Wstr
            Return Wstr

        Catch ex As Exception
            ' A non-numeric KAZU or a date that cannot be parsed ends up here, with the function
            ' name added to the message.
            Throw New Exception("HizukeWa " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Being a Structure, each assignment copies every field, so changes made to a copy never reach
    ''' the original.
    ''' </summary>
    Public Structure Param_StructF
        Public p年度 As String
        Public pTCD As String
        Public pTNAME As String
        Public pHCD As String
        Public pHNAME As String
        Public p圧縮ファイル As Boolean
        Public pﾈｯﾄﾜｰｸ報告 As Boolean
        Public p処理1 As String
        Public p入出1 As Boolean
        Public p入出2 As Boolean
        Public p種別1 As Boolean
        Public p種別2 As Boolean
        Public p年度_SV As String
        Public pTCD_SV As String
        Public pHCD_SV As String
        Public pHNM_SV As String
        Public p運用 As String
        Public pRITU2 As String
        Public pDWNAME As String
        Public pDWPATH As String
        Public p処理 As String
        Public pYES処理 As String
        Public pNO処理 As String
        Public pupPATH As String
        Public pupNAME As String
        Public pﾈｯﾄ選択 As String
        Public pNETWORK As String
        Public pNETREPORT As String
        Public p出力先1 As Boolean
        Public p出力先2 As Boolean
    End Structure

End Class
