Partial Public Class NanClass

    '******************************************************************************
    '　機能：状況F（DIV='N'）を月年有無表の削除後の状態に合わせる
    '　　　　FLG01 が無くなれば 更新F・ﾁｪｯｸF を 0、TOTAL と 削除後TOTAL が違えば以降の進行状況を 0
    '******************************************************************************
    Public Function NS削2(ByVal Db As OdbcDbIf, ByVal gTCD As Integer, ByVal gSYYYY As Date, ByVal gEYYYY As Date, ByVal g選択 As Integer) As Boolean
        Dim SQL As String = ""
        Dim OdbcReader As OdbcDataReader = Nothing
        Dim UmuReader As OdbcDataReader = Nothing

        Try
            SQL = ""
            SQL = SQL & " SELECT * FROM 状況F as t1"
            SQL = SQL & "  WHERE t1.NENDO between '" & gSYYYY & "' AND '" & gEYYYY & "'"
            SQL = SQL & "    AND t1.TCD  = " & gTCD
            SQL = SQL & "    AND t1.DIV  = 'N'"
            ' Parentheses group the g選択 tests, so 0 takes every 状況F row for the TCD, and 1 keeps
            ' only rows whose insurer has SEL = 1 in 保険者マスタ.
            SQL = SQL & "    AND ((" & g選択 & " = 0) OR "
            SQL = SQL & "         ((SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)=1 AND " & g選択 & " = 1))"
            OdbcReader = Db.ExecuteSql2(SQL, -1)
            If OdbcReader.HasRows = True Then
                Do While OdbcReader.Read
                    ' These reset to 0 for each 状況F row. If no 月年有無表 row is found, flg stays 0 and
                    ' total equals 削除後total (0 = 0), so 更新F and ﾁｪｯｸF become 0 while the later
                    ' flags keep their values.
                    Dim flg As Integer = 0
                    Dim total As Integer = 0
                    Dim 削除後total As Integer = 0
                    SQL = ""
                    SQL = SQL & " SELECT FLG01, TOTAL, 削除後TOTAL FROM 月年有無表"
                    SQL = SQL & "  WHERE NENDO = '" & OdbcReader.Item("NENDO") & "'"
                    SQL = SQL & "    AND TCD  = " & OdbcReader.Item("TCD")
                    SQL = SQL & "    AND HCD  = " & OdbcReader.Item("HCD")
                    SQL = SQL & "    AND DIV  = 2"
                    ' 月年有無表 is matched on numeric DIV 2, while 状況F uses 'N'. Only the first row
                    ' read is used.
                    UmuReader = Db.ExecuteSql2(SQL, -1)
                    If UmuReader.Read Then
                        If Not IsDBNull(UmuReader.Item("FLG01")) Then flg = UmuReader.Item("FLG01")
                        If Not IsDBNull(UmuReader.Item("TOTAL")) Then total = UmuReader.Item("TOTAL")
                        If Not IsDBNull(UmuReader.Item("削除後TOTAL")) Then 削除後total = UmuReader.Item("削除後TOTAL")
                    End If
                    ' The inner reader is closed on each pass, before the update runs, while the
                    ' outer reader stays open.
                    UmuReader.Dispose()

                    SQL = ""
                    SQL = SQL & "UPDATE 状況F"
                    SQL = SQL & "   SET 前処理F = 1"
                    SQL = SQL & "      ,画面F   = 1"
                    ' With flg = 1 the current 更新F is written back. Any other flg value, including
                    ' a missing row, writes 0.
                    SQL = SQL & "      ,更新F   = " & NS状況値(OdbcReader, "更新F", flg = 1)
                    SQL = SQL & "      ,ﾁｪｯｸF   = " & NS状況値(OdbcReader, "ﾁｪｯｸF", flg = 1)
                    ' For example, TOTAL 5 with 削除後TOTAL 3 writes 0 to ﾁｪｯｸ未F through 完了F. Equal
                    ' counts keep them.
                    SQL = SQL & "      ,ﾁｪｯｸ未F = " & NS状況値(OdbcReader, "ﾁｪｯｸ未F", total = 削除後total)
                    SQL = SQL & "      ,印刷F   = " & NS状況値(OdbcReader, "印刷F", total = 削除後total)
                    SQL = SQL & "      ,集計F   = " & NS状況値(OdbcReader, "集計F", total = 削除後total)
                    SQL = SQL & "      ,ﾌﾛｯﾋﾟｨF = " & NS状況値(OdbcReader, "ﾌﾛｯﾋﾟｨF", total = 削除後total)
                    SQL = SQL & "      ,完了F   = " & NS状況値(OdbcReader, "完了F", total = 削除後total)
                    ' The date and time columns are quoted text. When the counts differ or the
                    ' value is null, they are cleared to Null rather than 0.
                    For Each 項目 As String In {"ﾁｪｯｸ日付", "ﾁｪｯｸ時間", "印刷日付", "印刷時間"}
                        If total = 削除後total And Not IsDBNull(OdbcReader.Item(項目)) Then
                            SQL = SQL & "      ," & 項目 & " = '" & OdbcReader.Item(項目).ToString() & "'"
                        Else
                            SQL = SQL & "      ," & 項目 & " = Null"
                        End If
                    Next
                    ' The update is keyed on the row just read, so each 状況F row is rewritten once.
                    SQL = SQL & " WHERE NENDO = '" & OdbcReader.Item("NENDO") & "'"
                    SQL = SQL & "   AND TCD  = " & OdbcReader.Item("TCD")
                    SQL = SQL & "   AND HCD  = " & OdbcReader.Item("HCD")
                    SQL = SQL & "   AND DIV  = 'N'"
                    Db.ExecuteSql5(SQL, -1)
                Loop
            End If

        Catch ex As Exception
            ' Errors are rethrown with the method name prefixed. Otherwise the result is always
            ' True.
            Throw New Exception("NS削2 " & ex.Message, ex)
        Finally
            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()
            If UmuReader IsNot Nothing Then UmuReader.Dispose()
        End Try

        Return True
    End Function

    '   状況F の値：残す条件が成り立ち値があればその値、でなければ 0
    Private Function NS状況値(ByVal dr As OdbcDataReader, ByVal p項目 As String, ByVal p残す As Boolean) As String
        ' The value goes into the SQL unquoted, so it must be a number. A null or dropped value
        ' becomes 0.
        If p残す And Not IsDBNull(dr.Item(p項目)) Then
            Return dr.Item(p項目).ToString()
        End If
        Return "0"
    End Function

End Class
