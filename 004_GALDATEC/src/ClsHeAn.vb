''' <summary>
''' 調交 変更決定の有無表（決定有無表・特々有無表・連動有無表）を、様式テーブルに残っているデータで数え直す。
''' 実績削除.JAN更新 と同じ形：保険者マスタの対象保険者ごとに、年度の有無表の行があれば FLG と TOTAL を書き直す。
''' 呼出し側の接続（db）をそのまま使う。
''' </summary>
Public Class ClsHeAn

    ''' <summary>
    ''' The caller's OdbcDbIf; it is used as given and is never connected, disconnected or disposed
    ''' here.
    ''' </summary>
    Private db As OdbcDbIf
    Private cm As New ClsCommon
    Private mNENDO As Date

    '   決定有無表の FLG01～ の順（変決削除の様式 Y2xx～Y5xx）
    Private ReadOnly 決定様式() As String = {
        "様式OF", "様式24", "様式26", "様式31", "様式27", "様式3", "様式32", "様式4", "様式42", "様式5",
        "様式2", "様式21", "様式032", "様式33", "様式22", "様式DE",
        "様式Q", "様式T", "様式U", "様式AC", "様式AD", "様式AE", "様式AF", "様式AG", "様式AI", "様式AJ",
        "様式AL", "様式AM", "様式AM2", "様式AN", "様式AP", "様式AP2",
        "様式AP3", "様式AR", "様式AR2", "様式AS", "様式AT", "様式AU", "様式AV", "様式AW", "様式AY", "様式AZ",
        "様式BA", "様式BB", "様式BC", "様式BD", "様式BE", "様式BF",
        "様式BG", "様式BH", "様式Z", "様式1", "様式BI", "様式BJ", "様式BK", "様式BL", "様式AR3", "様式BM",
        "様式BN", "様式BO", "様式BP", "様式BQ", "様式BR"}

    '   特々有無表の FLG01～ の順（変決削除の様式 Y104～Y113）
    Private ReadOnly 特々様式() As String = {
        "様式M5", "様式M3", "様式M4", "様式X1", "様式X2", "様式X3", "様式X4", "様式Y11", "様式Y12", "様式Y21",
        "様式Y22", "様式Y3"}

    '   連動有無表の FLG01～ の順（変決削除の様式 Y101～Y103）
    Private ReadOnly 連動様式() As String = {"連動基礎表1", "連動基礎表2", "連動基礎表3"}

    Public Sub New(ByVal pDb As OdbcDbIf, ByVal gNENDO As Date)
        db = pDb
        mNENDO = gNENDO
    End Sub

    ''' <summary>
    ''' The three public methods differ only in the table and the 様式 array they pass on; each
    ''' returns True or throws.
    ''' </summary>
    Public Function 変AN更新(ByVal gNENDO As Date, ByVal gTCD As Integer, ByVal gHCD As Integer _
                            , ByVal gSEL As Integer, ByVal gSHCD As Integer, ByVal gEHCD As Integer) As Boolean
        Return AN更新("決定有無表", 決定様式, gNENDO, gTCD, gHCD, gSEL, gSHCD, gEHCD)
    End Function

    Public Function 特AN更新(ByVal gNENDO As Date, ByVal gTCD As Integer, ByVal gHCD As Integer _
                            , ByVal gSEL As Integer, ByVal gSHCD As Integer, ByVal gEHCD As Integer) As Boolean
        Return AN更新("特々有無表", 特々様式, gNENDO, gTCD, gHCD, gSEL, gSHCD, gEHCD)
    End Function

    Public Function 連AN更新(ByVal gNENDO As Date, ByVal gTCD As Integer, ByVal gHCD As Integer _
                            , ByVal gSEL As Integer, ByVal gSHCD As Integer, ByVal gEHCD As Integer) As Boolean
        Return AN更新("連動有無表", 連動様式, gNENDO, gTCD, gHCD, gSEL, gSHCD, gEHCD)
    End Function

    '   gSEL = 0 は保険者 gHCD だけ、それ以外は範囲内の SEL = 1 の保険者すべて
    Private Function AN更新(ByVal p有無表 As String, ByVal p様式() As String, ByVal gNENDO As Date, ByVal gTCD As Integer _
                           , ByVal gHCD As Integer, ByVal gSEL As Integer, ByVal gSHCD As Integer, ByVal gEHCD As Integer) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim dr1 As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim strSQL4 As String
        Dim TOTAL As Integer
        Dim MethodName As String = p有無表 & "更新"

        strSQL = "Select"
        strSQL &= " TCD"
        strSQL &= ",HCD"
        strSQL &= " From 保険者マスタ"
        strSQL &= " Where TCD =" & gTCD
        ' A single insurer must still fall inside gSHCD to gEHCD, or no row is selected and
        ' nothing is updated.
        If gSEL = 0 Then
            strSQL &= " And HCD =" & gHCD
        Else
            strSQL &= " And SEL =1"  ''有効データのみ（SEL=1)
        End If
        strSQL &= " And HCD Between " & gSHCD & " And " & gEHCD
        strSQL &= " Order By HCD"
        strSQL &= ";"

        Try
            dr = db.ExecuteSql2(strSQL, -1)
            Do While dr.Read
                TOTAL = 0
                strSQL = "Select NENDO, TCD, HCD From " & p有無表
                strSQL &= " Where NENDO ='" & gNENDO & "'"
                strSQL &= "   And TCD =" & dr("TCD")
                strSQL &= "   And HCD =" & dr("HCD")
                strSQL &= ";"
                dr1 = db.ExecuteSql2(strSQL, -1)
                ' An insurer with no 有無表 row for the year is skipped; no row is inserted.
                If dr1.HasRows Then
                    strSQL4 = "Update " & p有無表 & " Set NENDO ='" & gNENDO & "'"
                    For II As Integer = 0 To p様式.Length - 1
                        ' Format(II + 1, "00") pads the column number, so index 0 gives FLG01 and
                        ' index 9 gives FLG10.
                        strSQL4 &= ",FLG" & Format(II + 1, "00") & "="
                        ' FLGnn becomes 1 when the 様式 table has any row for the year, prefecture
                        ' and insurer. For example, if only 連動基礎表1 and 連動基礎表3 have rows, 連動有無表
                        ' gets FLG01=1, FLG02=0, FLG03=1 and TOTAL=2.
                        If Exist(1, p様式(II), "保険者番号", "年度 ='" & gNENDO & "' And 都道府県番号 =" & dr("TCD") & " And 保険者番号 =" & dr("HCD")) = True Then
                            strSQL4 &= "1"
                            TOTAL = TOTAL + 1
                        Else
                            strSQL4 &= "0"
                        End If
                    Next
                    strSQL4 &= ",TOTAL = " & TOTAL
                    ' 削除後TOTAL is reset to 0 on every rewrite.
                    strSQL4 &= ",削除後TOTAL = 0"
                    strSQL4 &= " Where NENDO ='" & gNENDO & "'"
                    strSQL4 &= "   And   TCD = " & dr("TCD")
                    strSQL4 &= "   And   HCD = " & dr("HCD")
                    strSQL4 &= ";"
                    db.ExecuteSql(strSQL4, -1)
                End If
                dr1.Dispose()
            Loop
            dr.Dispose()
            Return True

        Catch ex As Exception
            Call cm.LogWrite(String.Format("{0}  {1} ({2})", MethodName, "例外が発生しました", ex.Message))
            ' The error is logged and then rethrown with the table-based method name prefixed,
            ' keeping the original as the inner exception.
            Throw New Exception(String.Format("{0} {1}", MethodName, ex.Message), ex)
        End Try
    End Function

    '   存在チェック　pKbn=1：表がある場合　2：表がない場合
    Private Function Exist(ByVal pKbn As Integer, ByVal pTable As String, ByVal pData As String, Optional ByVal pCond As String = "") As Boolean
        Dim sSql As String = "SELECT " & pData & " FROM " & pTable
        If pCond <> "" Then
            sSql = sSql & " WHERE " & pCond
        End If
        sSql = sSql & ";"
        Dim rs As OdbcDataReader = db.ExecuteSql2(sSql, -1)
        ' pKbn = 1 returns True when the query yields rows; any other pKbn returns True when it
        ' yields none.
        Dim ret As Boolean = If(rs.HasRows, pKbn = 1, pKbn <> 1)
        rs.Dispose()
        Return ret
    End Function

End Class
