Partial Public Class GanClass

    '   月報の様式テーブル（月年有無表 DIV=1 の FLG01～FLG16 の順。NanClass.NS削1 の年報の並びに合わせる）
    Private ReadOnly GETU表() As String = {"GETUA0", "GETUB0", "GETUC0", "GETUD0", "GETUE0", "GETUF0",
                                          "GETUC02", "GETUC03", "GETUC04", "GETUF02", "GETUF03", "GETUF04",
                                          "GETUC05", "GETUF05", "GETUB02", "GETU70_2"}

    '******************************************************************************
    '　機能：月年有無表（月報 DIV=1）の有無フラグを削除後の状態に更新する
    '　　　　TOTAL は読んだ値のまま、削除後TOTAL に残っている様式数を入れる
    '******************************************************************************
    Public Function GS削1(ByVal Db As OdbcDbIf, ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal gSTUKI As Date, ByVal gETUKI As Date, ByVal g選択 As Integer) As Boolean
        Return GS有無更新(Db, gTCD, gSTUKI, gETUKI, g選択, 1, "GS削1")
    End Function

    '******************************************************************************
    '　機能：状況F（DIV='G'）を月年有無表の削除後の状態に合わせる
    '　　　　FLG01 が無くなれば 更新F・ﾁｪｯｸF を 0、TOTAL と 削除後TOTAL が違えば以降の進行状況を 0
    '******************************************************************************
    Public Function GS削2(ByVal Db As OdbcDbIf, ByVal gTCD As Integer, ByVal gSTUKI As Date, ByVal gETUKI As Date, ByVal g選択 As Integer) As Boolean
        Dim SQL As String = ""
        Dim OdbcReader As OdbcDataReader = Nothing
        Dim UmuReader As OdbcDataReader = Nothing

        Try
            SQL = ""
            SQL = SQL & " SELECT * FROM 状況F as t1"
            SQL = SQL & "  WHERE t1.TUKI between '" & gSTUKI & "' AND '" & gETUKI & "'"
            SQL = SQL & "    AND t1.TCD  = " & gTCD
            SQL = SQL & "    AND t1.DIV  = 'G'"
            ' g選択 0 takes every insurer and 1 only insurers whose 保険者マスタ.SEL is 1; any other value
            ' matches no row, since for example 2 makes both branches false.
            SQL = SQL & "    AND ((" & g選択 & " = 0) OR "
            SQL = SQL & "         ((SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)=1 AND " & g選択 & " = 1))"
            ' Each selected 状況F row is read here and then rewritten by the UPDATE inside the loop.
            OdbcReader = Db.ExecuteSql2(SQL, -1)
            If OdbcReader.HasRows = True Then
                Do While OdbcReader.Read
                    ' These zeros stand when no DIV=1 row exists in 月年有無表 or a column is null;
                    ' then total equals 削除後total, so only 更新F and ﾁｪｯｸF are forced to 0.
                    Dim flg As Integer = 0
                    Dim total As Integer = 0
                    Dim 削除後total As Integer = 0
                    SQL = ""
                    SQL = SQL & " SELECT FLG01, TOTAL, 削除後TOTAL FROM 月年有無表"
                    SQL = SQL & "  WHERE TUKI = '" & OdbcReader.Item("TUKI") & "'"
                    SQL = SQL & "    AND TCD  = " & OdbcReader.Item("TCD")
                    SQL = SQL & "    AND HCD  = " & OdbcReader.Item("HCD")
                    SQL = SQL & "    AND DIV  = 1"
                    UmuReader = Db.ExecuteSql2(SQL, -1)
                    ' Only the first matching row is read.
                    If UmuReader.Read Then
                        If Not IsDBNull(UmuReader.Item("FLG01")) Then flg = UmuReader.Item("FLG01")
                        If Not IsDBNull(UmuReader.Item("TOTAL")) Then total = UmuReader.Item("TOTAL")
                        If Not IsDBNull(UmuReader.Item("削除後TOTAL")) Then 削除後total = UmuReader.Item("削除後TOTAL")
                    End If
                    UmuReader.Dispose()

                    SQL = ""
                    SQL = SQL & "UPDATE 状況F"
                    ' 前処理F and 画面F become 1 for every matched row, whatever the counts are.
                    SQL = SQL & "   SET 前処理F = 1"
                    SQL = SQL & "      ,画面F   = 1"
                    ' FLG01 is the flag for GETUA0, the first entry of GETU表; when it is not 1,
                    ' 更新F and ﾁｪｯｸF drop to 0.
                    SQL = SQL & "      ,更新F   = " & GS状況値(OdbcReader, "更新F", flg = 1)
                    SQL = SQL & "      ,ﾁｪｯｸF   = " & GS状況値(OdbcReader, "ﾁｪｯｸF", flg = 1)
                    ' Example: TOTAL 5 and 削除後TOTAL 4 give False, so this flag and the four below
                    ' become 0. If both are 5, the stored values are kept, though a null still
                    ' becomes 0.
                    SQL = SQL & "      ,ﾁｪｯｸ未F = " & GS状況値(OdbcReader, "ﾁｪｯｸ未F", total = 削除後total)
                    SQL = SQL & "      ,印刷F   = " & GS状況値(OdbcReader, "印刷F", total = 削除後total)
                    SQL = SQL & "      ,集計F   = " & GS状況値(OdbcReader, "集計F", total = 削除後total)
                    SQL = SQL & "      ,ﾌﾛｯﾋﾟｨF = " & GS状況値(OdbcReader, "ﾌﾛｯﾋﾟｨF", total = 削除後total)
                    SQL = SQL & "      ,完了F   = " & GS状況値(OdbcReader, "完了F", total = 削除後total)
                    For Each 項目 As String In {"ﾁｪｯｸ日付", "ﾁｪｯｸ時間", "印刷日付", "印刷時間"}
                        ' Dates and times are kept as quoted text only under the same equality;
                        ' otherwise, or when the value is null, they are written as Null.
                        If total = 削除後total And Not IsDBNull(OdbcReader.Item(項目)) Then
                            SQL = SQL & "      ," & 項目 & " = '" & OdbcReader.Item(項目).ToString() & "'"
                        Else
                            SQL = SQL & "      ," & 項目 & " = Null"
                        End If
                    Next
                    SQL = SQL & " WHERE TUKI = '" & OdbcReader.Item("TUKI") & "'"
                    SQL = SQL & "   AND TCD  = " & OdbcReader.Item("TCD")
                    SQL = SQL & "   AND HCD  = " & OdbcReader.Item("HCD")
                    SQL = SQL & "   AND DIV  = 'G'"
                    Db.ExecuteSql5(SQL, -1)
                Loop
            End If

        Catch ex As Exception
            Throw New Exception("GS削2 " & ex.Message, ex)
        Finally
            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()
            If UmuReader IsNot Nothing Then UmuReader.Dispose()
        End Try

        ' True is returned whenever nothing was thrown, including when no row matched.
        Return True
    End Function

    '******************************************************************************
    '　機能：月年有無表（月報 DIV=1）の有無フラグと TOTAL を数え直し、削除後TOTAL を 0 に戻す
    '******************************************************************************
    Public Function GS削4(ByVal Db As OdbcDbIf, ByVal gTCD As Integer, ByVal gSTUKI As Date, ByVal gETUKI As Date, ByVal g選択 As Integer) As Boolean
        ' Passes p区分 4: the FLG columns are rebuilt, TOTAL gets the recount and 削除後TOTAL goes back
        ' to 0. A GS削2 run after this therefore sees the two totals differ unless the recount is
        ' 0.
        Return GS有無更新(Db, gTCD, gSTUKI, gETUKI, g選択, 4, "GS削4")
    End Function

    '   月年有無表（DIV=1）の FLG を様式テーブルの有無で作り直す（p区分 1:削除後TOTAL に数 4:TOTAL に数）
    Private Function GS有無更新(ByVal Db As OdbcDbIf, ByVal gTCD As Integer, ByVal gSTUKI As Date, ByVal gETUKI As Date, ByVal g選択 As Integer, ByVal p区分 As Integer, ByVal p名 As String) As Boolean
        Dim SQL As String = ""
        Dim OdbcReader As OdbcDataReader = Nothing

        Try
            SQL = ""
            SQL = SQL & " SELECT * FROM 月年有無表 as t1"
            SQL = SQL & "  WHERE t1.TUKI between '" & gSTUKI & "' AND '" & gETUKI & "'"
            SQL = SQL & "    AND t1.TCD  = " & gTCD
            SQL = SQL & "    AND t1.DIV  = 1"
            SQL = SQL & "    AND ((" & g選択 & " = 0) OR "
            SQL = SQL & "         ((SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)=1 AND " & g選択 & " = 1))"
            OdbcReader = Db.ExecuteSql2(SQL, -1)
            If OdbcReader.HasRows = True Then
                Do While OdbcReader.Read
                    Dim fcnt As Integer = 0
                    ' 条件 selects the same month, prefecture code and insurer in each template
                    ' table, and it also serves as the UPDATE's WHERE.
                    Dim 条件 As String = "TUKI = '" & OdbcReader.Item("TUKI") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")
                    SQL = ""
                    SQL = SQL & "UPDATE 月年有無表"
                    ' Setting TUKI to its own value gives the SET list a first item, so each FLG
                    ' item after it can begin with a comma.
                    SQL = SQL & "   SET TUKI = '" & OdbcReader.Item("TUKI") & "'"
                    For i As Integer = 0 To GETU表.Length - 1
                        ' i from 0 to 15 gives FLG01 to FLG16, in GETU表 order.
                        SQL = SQL & "      ,FLG" & (i + 1).ToString("00") & " = "
                        ' Exist with pKbn 1 is True when the table has at least one row under 条件;
                        ' for example, rows in three tables give fcnt 3.
                        If Exist(Db, 1, GETU表(i), "HCD", 条件) Then
                            SQL = SQL & "1"
                            fcnt = fcnt + 1
                        Else
                            SQL = SQL & "0"
                        End If
                    Next
                    ' Any p区分 other than 1 takes the second branch, which stores the recount as
                    ' TOTAL.
                    If p区分 = 1 Then
                        SQL = SQL & "      ,TOTAL = " & OdbcReader.Item("TOTAL")
                        ' GS削2 reads this value and compares it with TOTAL to decide which
                        ' progress flags stay.
                        SQL = SQL & "      ,削除後TOTAL = " & fcnt
                    Else
                        SQL = SQL & "      ,TOTAL = " & fcnt
                        SQL = SQL & "      ,削除後TOTAL = 0"
                    End If
                    SQL = SQL & " WHERE " & 条件
                    ' The DIV value repeats the one read, which the SELECT restricts to 1.
                    SQL = SQL & "   AND DIV   = " & OdbcReader.Item("DIV")
                    Db.ExecuteSql5(SQL, -1)
                Loop
            End If

        Catch ex As Exception
            Throw New Exception(p名 & " " & ex.Message, ex)
        Finally
            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()
        End Try

        Return True
    End Function

    '   状況F の値：残す条件が成り立ち値があればその値、でなければ 0
    Private Function GS状況値(ByVal dr As OdbcDataReader, ByVal p項目 As String, ByVal p残す As Boolean) As String
        ' A null gives "0" even when p残す is True, so the UPDATE in GS削2 writes 0 rather than null
        ' for these flags.
        If p残す And Not IsDBNull(dr.Item(p項目)) Then
            Return dr.Item(p項目).ToString()
        End If
        Return "0"
    End Function

    '-------------------------------------------------------------------------------
    ' 存在チェック　pKbn=1：表がある場合　2：表がない場合（接続済みの db を使う）
    '-------------------------------------------------------------------------------
    Public Function Exist(ByVal pKbn As Integer, ByVal pTable As String, ByVal pData As String, Optional ByVal pCond As String = "") As Boolean
        ' Uses the class-level db connection instead of one passed in by the caller.
        Return Exist(db, pKbn, pTable, pData, pCond)
    End Function

    '-------------------------------------------------------------------------------
    ' 存在チェック　pKbn=1：表がある場合　2：表がない場合（呼出し側の接続を使う）
    '-------------------------------------------------------------------------------
    Public Function Exist(ByVal Db As OdbcDbIf, ByVal pKbn As Integer, ByVal pTable As String, ByVal pData As String, Optional ByVal pCond As String = "") As Boolean
        Dim RtnVal As Boolean = False
        Dim StrSql As String = ""

        ' The arguments are joined into the statement as given; for example, table GETUA0, column
        ' HCD and a condition give SELECT HCD FROM GETUA0 WHERE condition;
        StrSql = "SELECT " & pData & " FROM " & pTable
        If pCond <> "" Then
            StrSql &= " WHERE " & pCond
        End If
        StrSql &= ";"

        Try
            Dim RtnReader As OdbcDataReader = Db.ExecuteSql2(StrSql, -1)
            If RtnReader.HasRows Then
                ' pKbn 1 is True when rows exist, and any other pKbn inverts the result, so pKbn 2
                ' on a query with no rows gives True.
                RtnVal = (pKbn = 1)
            Else
                RtnVal = (pKbn <> 1)
            End If
            RtnReader.Dispose()
        Catch ex As Exception
            ' Errors are rethrown with "Exist" in front and the original kept as the inner
            ' exception.
            Throw New Exception("Exist " & ex.Message, ex)
        End Try
        Return RtnVal
    End Function

End Class
